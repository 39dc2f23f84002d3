Imports System.Data.SqlClient
Public Class CLS_Connect

    ''' <summary>
    ''' Shared: every instance and every caller use this one connection and one pending transaction,
    ''' so calling connect on any instance replaces the connection for all of them.
    ''' </summary>
    Public Shared cn As New SqlClient.SqlConnection
    Public Shared trans As SqlTransaction


    Public Function connect(ByVal strconncetion As String) As Boolean
        Try

            ' ConnectionString cannot be set while the connection is open, so reconnecting first
            ' closes the old session and any transaction begun on it.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
            cn.ConnectionString = strconncetion
            cn.Open()
            connect = True
        Catch ex As Exception
            connect = False
        End Try
    End Function
    Public Sub disconnect()

        If cn.State = ConnectionState.Open And Not cn Is Nothing Then
            cn.Close()
        End If

    End Sub

    Public Function bool_excute(ByVal cmd As SqlClient.SqlCommand, Optional ByVal transactoinal As Boolean = False) As Boolean

        Try
            cmd.Connection = cn
            If transactoinal Then cmd.Transaction = trans
            cmd.ExecuteNonQuery()
            bool_excute = True
        Catch ex As Exception
            ' Failures are shown to the user and reported as False; they are not rethrown to the
            ' caller.
            MsgBox(ex.Message)
            bool_excute = False
        End Try
    End Function

    Public Function datatabel_excute(ByVal cmd As SqlClient.SqlCommand) As DataTable
        cmd.Connection = cn
        Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter
        Dim ds As DataTable = New DataTable
        da.SelectCommand = cmd
        da.SelectCommand.CommandTimeout = 200
        da.Fill(ds)
        datatabel_excute = ds
    End Function
    Public Sub begin_transaction()

        ' Needs an open connection from connect. A command joins this transaction only when
        ' bool_excute is given transactional True.
        trans = cn.BeginTransaction
    End Sub
    Public Function dataReaderExcute(ByVal cmd As SqlCommand) As SqlDataReader
        cmd.Connection = cn
        Dim ds As SqlDataReader
        ' SingleRow hints that only the first row is wanted. The caller must close the returned
        ' reader.
        ds = cmd.ExecuteReader(CommandBehavior.SingleRow)
        dataReaderExcute = ds
    End Function


End Class
