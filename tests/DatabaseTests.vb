Imports System.Data.SqlClient

''' <summary>
''' The data jobs through cls_Tb_Files, Cls_Tb_Users.cls_Tb_Users and CLS_Connect, against the
''' SQL Server stand-in that run.sh starts on a fresh database, reached through the program's
''' own encrypted contodb setting.
''' </summary>
Public Class DatabaseTests
    Private ReadOnly connection As New CLS_Connect

    Public Sub New()
        If CLS_Connect.cn.State <> ConnectionState.Open Then
            Assert.True(connection.connect(DecryptConnection(Global.Scanner.My.MySettings.Default.contodb)))
        End If
    End Sub

    Private Function Query(ByVal sql As String, ParamArray values() As Object) As DataTable
        Dim cmd As New SqlCommand(sql)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return connection.datatabel_excute(cmd)
    End Function

    <Fact>
    Public Sub Probe()
        Dim users As New Cls_Tb_Users.cls_Tb_Users With {.UsrName = "Probe", .User_Id = "probe", .User_Pwd = "x", .AllowAdd = True}
        Assert.True(users.save())
        Dim t = Query("SELECT * FROM Tb_Users WHERE User_Id = @p0", "probe")
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal(True, t.Rows(0)("AllowAdd"))
    End Sub
End Class
