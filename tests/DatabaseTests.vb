Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO

''' <summary>
''' The data operations through cls_Tb_Files, Cls_Tb_Users.cls_Tb_Users and CLS_Connect, against the
''' SQL Server stand-in that run.sh starts on a fresh database, reached through the program's
''' own encrypted contodb setting.
''' </summary>
Public Class DatabaseTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so these helpers are new each time. CLS_Connect.cn
    ''' is shared and outlives them.
    ''' </summary>
    Private ReadOnly connection As New CLS_Connect
    Private ReadOnly Files As New cls_Tb_Files
    Private ReadOnly Users As New Cls_Tb_Users.cls_Tb_Users

    Public Sub New()
        ' The connect happens only when the shared connection is not open yet, so later tests
        ' reuse it; a failed connect fails the test during construction.
        If CLS_Connect.cn.State <> ConnectionState.Open Then
            Assert.True(connection.connect(ConnectionString()))
        End If
    End Sub

    Private Shared Function ConnectionString() As String
        ' The connection string comes from the program's own contodb setting and is decrypted the
        ' same way as in CoreTests.
        Return DecryptConnection(Global.Scanner.My.MySettings.Default.contodb)
    End Function

    Private Function Query(ByVal sql As String, ParamArray values() As Object) As DataTable
        Dim cmd As New SqlCommand(sql)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return connection.datatabel_excute(cmd)
    End Function

    Private Function SaveUser(ByVal login As String, Optional ByVal readBack As Boolean = True) As Integer
        ' Every field of the shared Users object is set before save, so no value is left over from
        ' an earlier call. The alternating True/False permissions let a swapped pair of columns
        ' show up as a mismatch.
        Users.UsrName = "User " & login
        Users.User_Id = login
        Users.User_Pwd = "secret"
        Users.AllowAdd = True
        Users.AlowUpdate = False
        Users.EditImages = True
        Users.allowdelete = False
        Assert.True(Users.save())
        ' With readBack False the lookup is skipped; otherwise the first row with that login gives
        ' the new Id.
        If Not readBack Then Return 0
        Return CInt(Query("SELECT Id FROM Tb_Users WHERE User_Id = @p0", login).Rows(0)("Id"))
    End Function

    Private Function InsertFile(ByVal unique As String, ByVal bytes As Byte()) As Integer
        ' As FileIsSavedWithItsImageByteForByte reads back, "contract" lands in FileName, "signed
        ' copy" in Descriptions, "clerk" in Add_user, True in atten, and the text "12" in emplo_id
        ' as the number 12. The unique name is then used to find the row's autoId.
        Assert.True(Files.Insert_Files("kind", "kind2", 7, ".png", bytes, "contract", unique, "signed copy", "1", "2", "3", "f1", "f2", "f3",
                                       "in", New Date(2026, 12, 15), "clerk", "k", True, 3, "12", "p", "b", "fo", "m", "k9", "subject", "letter", "open", "memo"))
        Return CInt(Query("SELECT autoId FROM Tb_Files WHERE FileNameUnique = @p0", unique).Rows(0)("autoId"))
    End Function

    Private Shared Function NoiseImage() As Byte()
        ' A fixed seed gives the same pixels on every run. Random colours compress badly, so the
        ' PNG stays over 8000 bytes, far larger than the small byte arrays in other tests.
        Dim random As New Random(5)
        Using picture As New Bitmap(80, 80), stream As New MemoryStream
            For x As Integer = 0 To 79
                For y As Integer = 0 To 79
                    picture.SetPixel(x, y, Color.FromArgb(random.Next(256), random.Next(256), random.Next(256)))
                Next
            Next
            ' ToArray copies the bytes out before Using disposes the stream.
            picture.Save(stream, ImageFormat.Png)
            Return stream.ToArray()
        End Using
    End Function

    <Fact>
    Public Sub UserIsSavedWithItsPermissions()
        Dim id As Integer = SaveUser("saved")
        Dim row As DataRow = Query("SELECT * FROM Tb_Users WHERE Id = @p0", id).Rows(0)
        Assert.Equal({"User saved", "secret", True, False, True, False},
                     {row("UsrName"), row("User_Pwd"), row("AllowAdd"), row("AlowUpdate"), row("EditImages"), row("allowdelete")})
    End Sub

    <Fact>
    Public Sub UserIsEditedByTheIdItIsGiven()
        Dim id As Integer = SaveUser("edited")
        ' A second user is saved and its Id put into Users.Id. This shows that update and
        ' Update_users act on the id argument, not on Users.Id.
        Users.Id = SaveUser("untouched")
        Users.UsrName = "Renamed"
        Users.User_Id = "edited2"
        Users.User_Pwd = "other"
        ' update writes name, login and password. Update_users then writes AllowAdd, AlowUpdate,
        ' EditImages and allowdelete in that order, as the row read back shows.
        Assert.True(Users.update(id))
        Assert.True(Users.Update_users(id, False, True, False, True))
        Dim row As DataRow = Query("SELECT * FROM Tb_Users WHERE Id = @p0", id).Rows(0)
        Assert.Equal({"Renamed", "edited2", "other", False, True, False, True},
                     {row("UsrName"), row("User_Id"), row("User_Pwd"), row("AllowAdd"), row("AlowUpdate"), row("EditImages"), row("allowdelete")})
        ' The user whose Id sat in Users.Id keeps its name.
        Assert.Equal("User untouched", Query("SELECT UsrName FROM Tb_Users WHERE User_Id = @p0", "untouched").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub PasswordIsChangedForAUserOrForTheAdmin()
        Dim id As Integer = SaveUser("password")
        Assert.True(Users.Update_password("n3w", id))
        ' An id of 0 writes the admin password into Tb_Setting instead of a user row.
        Assert.True(Users.Update_password("admin!", 0))
        Assert.Equal("n3w", Query("SELECT User_Pwd FROM Tb_Users WHERE Id = @p0", id).Rows(0)(0))
        Assert.Equal("admin!", Query("SELECT Adim_Password FROM Tb_Setting").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub StampAndWatermarkSettingsAreSaved()
        ' The arguments pair in order with the column list asserted below, from users_add_Groups
        ' through imageStamp_hight. Only the first Tb_Setting row is read.
        Assert.True(Users.Update_Tb_Setting(2, 1, "/stamps/seal.png", 10, 20, 1, "CONFIDENTIAL", 30, 40, 50, 60))
        Dim row As DataRow = Query("SELECT * FROM Tb_Setting").Rows(0)
        Assert.Equal({2, 1, "/stamps/seal.png", 10, 20, 1, "CONFIDENTIAL", 30, 40, 50, 60},
                     {row("users_add_Groups"), row("ImageStamp"), row("imageStamp_Path"), row("imageStamp_PX"), row("imageStamp_PY"), row("watermark"),
                      row("watermarktext"), row("watermark_PX"), row("watermark_PY"), row("imageStamp_Width"), row("imageStamp_hight")})
    End Sub

    <Fact>
    Public Sub FileIsSavedWithItsImageByteForByte()
        Dim image As Byte() = NoiseImage()
        Assert.True(image.Length > 8000)
        Dim row As DataRow = Query("SELECT * FROM Tb_Files WHERE autoId = @p0", InsertFile("image-file", image)).Rows(0)
        ' The bytes read back from files2 must equal the written image element by element.
        Assert.Equal(image, DirectCast(row("files2"), Byte()))
        Assert.Equal({"contract", "signed copy", "clerk", True, 12, New Date(2026, 12, 15)},
                     {row("FileName"), row("Descriptions"), row("Add_user"), row("atten"), row("emplo_id"), row("Date_Add")})
    End Sub

    <Fact>
    Public Sub RecordIsSavedWithoutAFile()
        ' Insert_Files2 takes no byte array, so the row is stored without an image.
        Assert.True(Files.Insert_Files2("", "", 8, "", "no scan", "record-only", "typed in", "", "", "", "", "", "", "", New Date(2026, 1, 2), "clerk", "", False, 0, "0", "", "", "", "", "", "", "", "", ""))
        Dim row As DataRow = Query("SELECT * FROM Tb_Files WHERE FileNameUnique = @p0", "record-only").Rows(0)
        Assert.Equal({8, "no scan", New Date(2026, 1, 2)}, {row("doc_Id"), row("FileName"), row("Date_Add")})
        ' With no image, files2 holds DBNull, not an empty array.
        Assert.IsType(Of DBNull)(row("files2"))
    End Sub

    <Fact>
    Public Sub SavedFileIsUpdatedWithOrWithoutANewImage()
        Dim autoId As Integer = InsertFile("to-update", {1, 2, 3})
        Dim image As Byte() = NoiseImage()
        ' UpdateFiles writes the new image into the Files column, not files2. It sets Update_User
        ' from the user_name setting, not from an argument.
        Assert.True(Files.UpdateFiles(".jpg", image, "renamed", "new scan", "5", "a", "b", "c", autoId))
        Dim row As DataRow = Query("SELECT * FROM Tb_Files WHERE autoId = @p0", autoId).Rows(0)
        Assert.Equal(image, DirectCast(row("Files"), Byte()))
        Dim user As String = Global.Scanner.My.MySettings.Default.user_name
        Assert.Equal({".jpg", "renamed", "new scan", "5", "c", user}, {row("exctenseions"), row("FileName"), row("Descriptions"), row("lvl"), row("folder3"), row("Update_User")})
        ' UpdateFiles2 changes only the text fields, so the image from the previous update must
        ' still be there.
        Assert.True(Files.UpdateFiles2(".tif", "again", "text only", "6", "x", "y", "z", autoId))
        row = Query("SELECT * FROM Tb_Files WHERE autoId = @p0", autoId).Rows(0)
        Assert.Equal({".tif", "again", "text only", "z", user}, {row("exctenseions"), row("FileName"), row("Descriptions"), row("folder3"), row("Update_User")})
        Assert.Equal(image, DirectCast(row("Files"), Byte()))
    End Sub

    <Fact>
    Public Sub SavedFileIsDeleted()
        Dim autoId As Integer = InsertFile("to-delete", {9})
        Assert.True(Files.Delete_files(autoId))
        Assert.Equal(0, Query("SELECT * FROM Tb_Files WHERE autoId = @p0", autoId).Rows.Count)
    End Sub

    <Fact>
    Public Sub ConnectRefusesAWrongPasswordAndReconnects()
        ' Only the password differs from the working string, so a refused connect is down to the
        ' password. The shared connection is closed first, so the wrong password is tried on a new
        ' open.
        Dim wrong As New SqlConnectionStringBuilder(ConnectionString()) With {.Password = "wrong"}
        connection.disconnect()
        ' A failed connect returns False rather than throwing.
        Assert.False(connection.connect(wrong.ConnectionString))
        Assert.True(connection.connect(ConnectionString()))
        ' Connecting while already open must still return True and leave the connection open.
        Assert.True(connection.connect(ConnectionString()))
        Assert.Equal(ConnectionState.Open, CLS_Connect.cn.State)
    End Sub

    <Fact>
    Public Sub TransactionalCommandRunsInTheTransactionAndIsRolledBack()
        Dim insert As New SqlCommand("INSERT INTO Tb_Users (User_Id) VALUES (@login)")
        insert.Parameters.AddWithValue("@login", "rolled-back")
        Dim done As Boolean
        ' begin_transaction puts the transaction in CLS_Connect.trans. The Finally rolls it back
        ' even when the assertion inside fails.
        connection.begin_transaction()
        Try
            ' With True, bool_excute must run the insert inside the open transaction and show no
            ' message box.
            Assert.Empty(CoreTests.CaptionsOfMessageBoxes(Sub() done = connection.bool_excute(insert, True)))
        Finally
            CLS_Connect.trans.Rollback()
        End Try
        ' done being True means the insert succeeded before the rollback removed it.
        Assert.True(done)
        Assert.Equal(0, Query("SELECT * FROM Tb_Users WHERE User_Id = @p0", "rolled-back").Rows.Count)
    End Sub

    <Fact>
    Public Sub DataReaderReadsOneRow()
        SaveUser("reader")
        Dim cmd As New SqlCommand("SELECT UsrName FROM Tb_Users WHERE User_Id = @login")
        cmd.Parameters.AddWithValue("@login", "reader")
        ' An open reader keeps its connection busy, so Using disposes it before other commands use
        ' the shared connection.
        Using reader As SqlDataReader = connection.dataReaderExcute(cmd)
            Assert.True(reader.Read())
            Assert.Equal("User reader", reader("UsrName"))
            Assert.False(reader.Read())
        End Using
    End Sub
End Class
