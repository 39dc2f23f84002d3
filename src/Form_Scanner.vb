Imports System.Data.SqlClient
Imports System.IO

Public Class Form_Scanner
    Private ReadOnly Files As New cls_Tb_Files
    Private ReadOnly Users As New Cls_Tb_Users.cls_Tb_Users
    Private ReadOnly Errors As New cls_handerrors
    Private ReadOnly Images As New ScanedImages
    Private SelectedFileId As Integer
    Private SelectedFileExtension As String = ""
    Private SelectedUserId As Integer

    Private Sub Form_Scanner_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf Errors.GlobalUnhandledException
        txtDate.Text = PutDate(Now)
        Try
            If Not Files.cls_excute.connect(DecryptConnection(My.Settings.contodb)) Then
                MsgBox("Can not connect to the database.")
                Return
            End If
            LoadFiles()
            LoadUsers()
            LoadSettings()
        Catch ex As Exception
            Dim log As New cls_handerrors(ex)
        End Try
    End Sub

    Private Sub Form_Scanner_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Files.cls_excute.disconnect()
    End Sub

    Private Sub LoadFiles()
        gridFiles.DataSource = Files.cls_excute.datatabel_excute(New SqlCommand("SELECT autoId, doc_Id, FileName, Descriptions, exctenseions, Date_Add, Add_user FROM Tb_Files"))
    End Sub

    Private Sub LoadUsers()
        gridUsers.DataSource = Files.cls_excute.datatabel_excute(New SqlCommand("SELECT Id, UsrName, User_Id, User_Pwd, AllowAdd, AlowUpdate, EditImages, allowdelete FROM Tb_Users"))
        gridUsers.Columns("User_Pwd").Visible = False
    End Sub

    Private Sub LoadSettings()
        Dim reader As SqlDataReader = Files.cls_excute.dataReaderExcute(New SqlCommand("SELECT * FROM Tb_Setting"))
        If reader.Read() Then
            txtUsersAddGroups.Text = reader("users_add_Groups").ToString()
            txtImageStamp.Text = reader("ImageStamp").ToString()
            txtImageStampPath.Text = reader("imageStamp_Path").ToString()
            txtImageStampPX.Text = reader("imageStamp_PX").ToString()
            txtImageStampPY.Text = reader("imageStamp_PY").ToString()
            txtImageStampWidth.Text = reader("imageStamp_Width").ToString()
            txtImageStampHight.Text = reader("imageStamp_hight").ToString()
            txtWatermark.Text = reader("watermark").ToString()
            txtWatermarkText.Text = reader("watermarktext").ToString()
            txtWatermarkPX.Text = reader("watermark_PX").ToString()
            txtWatermarkPY.Text = reader("watermark_PY").ToString()
        End If
        reader.Close()
    End Sub

    Private Sub btnScan_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnScan.Click
        Try
            Using dialog As New OpenFileDialog With {.Multiselect = True, .Filter = "Images|*.jpg;*.jpeg;*.png;*.bmp;*.gif;*.tif;*.tiff"}
                If dialog.ShowDialog(Me) = DialogResult.OK Then AddImages(dialog.FileNames)
            End Using
        Catch ex As Exception
            Dim log As New cls_handerrors(ex)
        End Try
    End Sub

    ''' <summary>
    ''' No scanner device is driven here: the file dialog stands in for it, and each chosen file
    ''' becomes a scanned image.
    ''' </summary>
    Friend Sub AddImages(ByVal fileNames As String())
        For Each fileName As String In fileNames
            Dim scanned As New SingleScanImage(Image.FromStream(New MemoryStream(File.ReadAllBytes(fileName))), Path.GetFileName(fileName))
            Images.Add(scanned)
            lstImages.Items.Add(New ListItem(scanned.Caption, scanned))
        Next
        If lstImages.SelectedIndex < 0 AndAlso lstImages.Items.Count > 0 Then lstImages.SelectedIndex = 0
    End Sub

    Private Sub lstImages_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstImages.SelectedIndexChanged
        Try
            Dim item As ListItem = TryCast(lstImages.SelectedItem, ListItem)
            picPreview.Image = If(item Is Nothing, Nothing, DirectCast(item.Value, SingleScanImage).Image)
        Catch ex As Exception
            Dim log As New cls_handerrors(ex)
        End Try
    End Sub

    Private Sub btnRemoveImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveImage.Click
        Try
            Dim item As ListItem = TryCast(lstImages.SelectedItem, ListItem)
            If item Is Nothing Then Return
            Dim index As Integer = Images.GetIndex(item.Value)
            Images.RemoveAt(index)
            lstImages.Items.RemoveAt(index)
        Catch ex As Exception
            Dim log As New cls_handerrors(ex)
        End Try
    End Sub

    Private Shared Function ImageBytes(ByVal scanned As SingleScanImage) As Byte()
        Using stream As New MemoryStream
            scanned.Image.Save(stream, scanned.Image.RawFormat)
            Return stream.ToArray()
        End Using
    End Function

    ''' <summary>Checks the operation (0 add, 1 update, 2 delete) and tells the user when it is refused.</summary>
    Private Shared Function Permitted(ByVal OperationId As Integer) As Boolean
        If CheckPermsions(OperationId, "") Then Return True
        showErrorMeasssagePermssion(OperationId)
        Return False
    End Function

    Private Sub btnSaveFiles_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveFiles.Click
        Try
            If Not Permitted(0) Then Return
            If Not CheckGeneralDates(txtDate.Text) Then Return
            Dim Date_Add As DateTime = GeneralGetDateMeladdy(txtDate.Text)
            Dim doc_Id As Integer = CInt(Val(txtDocNo.Text))
            If Images.Count = 0 Then
                Files.Insert_Files2("", "", doc_Id, "", txtFileName.Text, Guid.NewGuid().ToString(), txtDescription.Text, "", "", "", "", "", "", "", Date_Add, My.Settings.user_name, "", False, 0, "0", "", "", "", "", "", "", "", "", "")
            End If
            For Each scanned As SingleScanImage In Images
                Files.Insert_Files("", "", doc_Id, Path.GetExtension(scanned.Caption), ImageBytes(scanned), txtFileName.Text, Guid.NewGuid().ToString(), txtDescription.Text, "", "", "", "", "", "", "", Date_Add, My.Settings.user_name, "", False, 0, "0", "", "", "", "", "", "", "", "", "")
            Next
            LoadFiles()
        Catch ex As Exception
            Dim log As New cls_handerrors(ex)
        End Try
    End Sub

    Private Sub gridFiles_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles gridFiles.SelectionChanged
        Try
            If gridFiles.CurrentRow Is Nothing Then Return
            Dim row As DataGridViewRow = gridFiles.CurrentRow
            SelectedFileId = CInt(row.Cells("autoId").Value)
            SelectedFileExtension = row.Cells("exctenseions").Value.ToString()
            txtFileName.Text = row.Cells("FileName").Value.ToString()
            txtDescription.Text = row.Cells("Descriptions").Value.ToString()
            txtDocNo.Text = row.Cells("doc_Id").Value.ToString()
        Catch ex As Exception
            Dim log As New cls_handerrors(ex)
        End Try
    End Sub

    Private Sub btnUpdateFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpdateFile.Click
        Try
            If SelectedFileId = 0 Then Return
            If Not Permitted(1) Then Return
            Dim item As ListItem = TryCast(lstImages.SelectedItem, ListItem)
            If item Is Nothing Then
                Files.UpdateFiles2(SelectedFileExtension, txtFileName.Text, txtDescription.Text, "", "", "", "", SelectedFileId)
            Else
                Files.UpdateFiles(Path.GetExtension(item.Text), ImageBytes(item.Value), txtFileName.Text, txtDescription.Text, "", "", "", "", SelectedFileId)
            End If
            LoadFiles()
        Catch ex As Exception
            Dim log As New cls_handerrors(ex)
        End Try
    End Sub

    Private Sub btnDeleteFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteFile.Click
        Try
            If SelectedFileId = 0 Then Return
            If Not Permitted(2) Then Return
            Files.Delete_files(SelectedFileId)
            SelectedFileId = 0
            LoadFiles()
        Catch ex As Exception
            Dim log As New cls_handerrors(ex)
        End Try
    End Sub

    Private Sub gridUsers_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles gridUsers.SelectionChanged
        Try
            If gridUsers.CurrentRow Is Nothing Then Return
            Dim row As DataGridViewRow = gridUsers.CurrentRow
            SelectedUserId = CInt(row.Cells("Id").Value)
            txtUsrName.Text = row.Cells("UsrName").Value.ToString()
            txtUserId.Text = row.Cells("User_Id").Value.ToString()
            txtUserPwd.Text = row.Cells("User_Pwd").Value.ToString()
            chkAllowAdd.Checked = CBool(row.Cells("AllowAdd").Value)
            chkAlowUpdate.Checked = CBool(row.Cells("AlowUpdate").Value)
            chkEditImages.Checked = CBool(row.Cells("EditImages").Value)
            chkAllowDelete.Checked = CBool(row.Cells("allowdelete").Value)
        Catch ex As Exception
            Dim log As New cls_handerrors(ex)
        End Try
    End Sub

    Private Sub btnAddUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddUser.Click
        Try
            Users.UsrName = txtUsrName.Text
            Users.User_Id = txtUserId.Text
            Users.User_Pwd = txtUserPwd.Text
            Users.AllowAdd = chkAllowAdd.Checked
            Users.AlowUpdate = chkAlowUpdate.Checked
            Users.EditImages = chkEditImages.Checked
            Users.allowdelete = chkAllowDelete.Checked
            Users.save()
            LoadUsers()
        Catch ex As Exception
            Dim log As New cls_handerrors(ex)
        End Try
    End Sub

    Private Sub btnEditUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEditUser.Click
        Try
            If SelectedUserId = 0 Then Return
            Users.Id = SelectedUserId
            Users.UsrName = txtUsrName.Text
            Users.User_Id = txtUserId.Text
            Users.User_Pwd = txtUserPwd.Text
            Users.update(SelectedUserId)
            Users.Update_users(SelectedUserId, chkAllowAdd.Checked, chkAlowUpdate.Checked, chkEditImages.Checked, chkAllowDelete.Checked)
            LoadUsers()
        Catch ex As Exception
            Dim log As New cls_handerrors(ex)
        End Try
    End Sub

    Private Sub btnChangePassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnChangePassword.Click
        Try
            If SelectedUserId = 0 AndAlso Not chkAdminPassword.Checked Then Return
            Users.Update_password(txtUserPwd.Text, If(chkAdminPassword.Checked, 0, SelectedUserId))
            LoadUsers()
        Catch ex As Exception
            Dim log As New cls_handerrors(ex)
        End Try
    End Sub

    Private Sub btnSaveSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveSettings.Click
        Try
            Users.Update_Tb_Setting(CInt(Val(txtUsersAddGroups.Text)), CInt(Val(txtImageStamp.Text)), txtImageStampPath.Text,
                                    CInt(Val(txtImageStampPX.Text)), CInt(Val(txtImageStampPY.Text)),
                                    CInt(Val(txtWatermark.Text)), txtWatermarkText.Text,
                                    CInt(Val(txtWatermarkPX.Text)), CInt(Val(txtWatermarkPY.Text)), CInt(Val(txtImageStampWidth.Text)), CInt(Val(txtImageStampHight.Text)))
            LoadSettings()
        Catch ex As Exception
            Dim log As New cls_handerrors(ex)
        End Try
    End Sub
End Class
