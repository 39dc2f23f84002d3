Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.IO

''' <summary>
''' The user's actions through Form_Scanner as the program opens it, under Xvfb, against the SQL
''' Server stand-in; what each action changed is read back from the form's own grids.
''' </summary>
Public Class FormTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit makes a new FormTests for each test, so each test gets its own Form_Scanner, shown
    ''' here and closed in Dispose.
    ''' </summary>
    Private ReadOnly form As New Form_Scanner

    Public Sub New()
        form.Show()
        ' Show loads the form, and DoEvents runs its pending messages before any test touches the
        ' controls.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the form also closes the shared connection, as
        ' OpeningConnectsAndClosingDisconnects checks. Tests that already closed the form reach
        ' this Close a second time.
        form.Close()
    End Sub

    ''' <summary>A picture file, as the scanner stand-in (the file dialog) would hand it in.</summary>
    Private Shared Function ScannedFile(ByVal name As String) As String
        ' Each call writes the PNG into the temp folder under the given name. The red pixel at (3,
        ' 4) is the marker later looked for in the preview and in the stored bytes.
        Dim file As String = Path.Combine(Path.GetTempPath(), name)
        Using picture As New Bitmap(40, 30)
            picture.SetPixel(3, 4, Color.Red)
            picture.Save(file, ImageFormat.Png)
        End Using
        Return file
    End Function

    Private Shared Function RowOf(ByVal grid As DataGridView, ByVal column As String, ByVal value As Object) As DataGridViewRow
        ' Equals compares boxed cell values by value, so strings and numbers match. Nothing comes
        ' back when no row matches.
        Return grid.Rows.Cast(Of DataGridViewRow)().FirstOrDefault(Function(row) Equals(row.Cells(column).Value, value))
    End Function

    Private Sub SaveFile(ByVal name As String)
        form.txtFileName.Text = name
        form.txtDescription.Text = "first draft"
        form.txtDocNo.Text = "41"
        ' Saving refreshes gridFiles, so the new row is found again by FileName and made current.
        ' The update and delete buttons act on that current row.
        form.btnSaveFiles.PerformClick()
        form.gridFiles.CurrentCell = RowOf(form.gridFiles, "FileName", name).Cells("FileName")
    End Sub

    <Fact>
    Public Sub OpeningConnectsAndClosingDisconnects()
        Assert.Equal(ConnectionState.Open, CLS_Connect.cn.State)
        ' Opening fills the date box with today in the current mode and fills the watermark box
        ' from Tb_Setting.
        Assert.Equal(PutDate(Now), form.txtDate.Text)
        Dim saved As DataTable = New CLS_Connect().datatabel_excute(New SqlCommand("SELECT watermark_PX FROM Tb_Setting"))
        Assert.Equal(saved.Rows(0)(0).ToString(), form.txtWatermarkPX.Text)
        form.Close()
        Assert.Equal(ConnectionState.Closed, CLS_Connect.cn.State)
    End Sub

    <Fact>
    Public Sub ScannedImagesAreListedPreviewedAndRemoved()
        ' Each file is listed by its file name, and the preview shows a listed image, checked by
        ' its red marker pixel.
        form.AddImages({ScannedFile("page1.png"), ScannedFile("page2.png")})
        Assert.Equal({"page1.png", "page2.png"}, form.lstImages.Items.Cast(Of Object).Select(Function(item) item.ToString()))
        Assert.Equal(Color.Red.ToArgb(), DirectCast(form.picPreview.Image, Bitmap).GetPixel(3, 4).ToArgb())
        ' Selecting index 1 and removing it drops page2.png and leaves page1.png.
        form.lstImages.SelectedIndex = 1
        form.btnRemoveImage.PerformClick()
        Assert.Equal({"page1.png"}, form.lstImages.Items.Cast(Of Object).Select(Function(item) item.ToString()))
    End Sub

    <Fact>
    Public Sub DocumentIsSavedWithEachImageOrAsARecordAlone()
        ' The first save has no image listed, so it stores a record alone. After scan.png is
        ' added, the second save stores it with a .png extension.
        SaveFile("record alone")
        form.AddImages({ScannedFile("scan.png")})
        SaveFile("with image")
        Dim alone As DataGridViewRow = RowOf(form.gridFiles, "FileName", "record alone")
        Dim scanned As DataGridViewRow = RowOf(form.gridFiles, "FileName", "with image")
        ' The document number text "41" comes back as the integer 41, and Date_Add as today.
        Assert.Equal({"", "first draft", 41, Today}, {alone.Cells("exctenseions").Value, alone.Cells("Descriptions").Value, alone.Cells("doc_Id").Value, alone.Cells("Date_Add").Value})
        Assert.Equal({".png", "1"}, {scanned.Cells("exctenseions").Value, scanned.Cells("Add_user").Value})
        Dim cmd As New SqlCommand("SELECT files2 FROM Tb_Files WHERE autoId = @id")
        cmd.Parameters.AddWithValue("@id", scanned.Cells("autoId").Value)
        ' The stored files2 bytes decode to a bitmap whose marker pixel is still red, so the
        ' picture survived the save.
        Dim image As New Bitmap(New MemoryStream(DirectCast(New CLS_Connect().datatabel_excute(cmd).Rows(0)(0), Byte())))
        Assert.Equal(Color.Red.ToArgb(), image.GetPixel(3, 4).ToArgb())
    End Sub

    <Fact>
    Public Sub PickedFileIsUpdated()
        SaveFile("to update")
        ' Only the description changes, and the update acts on the row that SaveFile made current.
        form.txtDescription.Text = "final"
        form.btnUpdateFile.PerformClick()
        Assert.Equal("final", RowOf(form.gridFiles, "FileName", "to update").Cells("Descriptions").Value)
    End Sub

    <Fact>
    Public Sub PickedFileIsDeleted()
        SaveFile("to delete")
        ' Delete acts on the row that SaveFile made current, and the refreshed grid must no longer
        ' have it.
        form.btnDeleteFile.PerformClick()
        Assert.Null(RowOf(form.gridFiles, "FileName", "to delete"))
    End Sub

    <Fact>
    Public Sub UserIsAddedEditedAndGivenANewPassword()
        ' The user is added on tabUsers, then found by login in gridUsers and made current before
        ' editing.
        form.Tabs.SelectedTab = form.tabUsers
        form.txtUsrName.Text = "Huda"
        form.txtUserId.Text = "huda"
        form.txtUserPwd.Text = "one"
        form.chkAllowAdd.Checked = True
        form.btnAddUser.PerformClick()
        form.gridUsers.CurrentCell = RowOf(form.gridUsers, "User_Id", "huda").Cells("UsrName")
        form.txtUsrName.Text = "Huda A."
        ' The edit changes the name and turns on delete. AllowAdd stays True from the add, and
        ' AlowUpdate stays False.
        form.chkAllowDelete.Checked = True
        form.btnEditUser.PerformClick()
        Dim row As DataGridViewRow = RowOf(form.gridUsers, "User_Id", "huda")
        Assert.Equal({"Huda A.", True, False, True}, {row.Cells("UsrName").Value, row.Cells("AllowAdd").Value, row.Cells("AlowUpdate").Value, row.Cells("allowdelete").Value})
        ' The current cell is set again from the row just found, so the password change acts on
        ' this user.
        form.gridUsers.CurrentCell = row.Cells("UsrName")
        form.txtUserPwd.Text = "two"
        form.btnChangePassword.PerformClick()
        Assert.Equal("two", RowOf(form.gridUsers, "User_Id", "huda").Cells("User_Pwd").Value)
    End Sub

    <Fact>
    Public Sub StampAndWatermarkSettingsAreSaved()
        ' The settings are saved and the form closed. A new Form_Scanner must then load the
        ' watermark text and stamp height from the database.
        form.Tabs.SelectedTab = form.tabSettings
        form.txtWatermarkText.Text = "COPY"
        form.txtImageStampHight.Text = "77"
        form.btnSaveSettings.PerformClick()
        form.Close()
        Using reopened As New Form_Scanner
            reopened.Show()
            Assert.Equal({"COPY", "77"}, {reopened.txtWatermarkText.Text, reopened.txtImageStampHight.Text})
        End Using
    End Sub
End Class
