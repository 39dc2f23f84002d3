''' <summary>
''' Base of the table classes: one shared command that each builds its SQL in, and the
''' CLS_Connect that runs it over CLS_Connect's shared connection.
''' </summary>
Public Class cls_general
    Public Shared cmd As New SqlClient.SqlCommand
    Public cls_excute As New CLS_Connect
End Class
