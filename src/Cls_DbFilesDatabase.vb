' Declares Cls_DbFilesDatabase with no members, importing the OleDb and SqlClient namespaces.
Imports System.Data.OleDb



Imports System.Data.SqlClient
Public Class Cls_DbFilesDatabase

End Class
