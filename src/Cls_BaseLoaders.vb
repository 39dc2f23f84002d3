' Holds a staff id string and two integer settings, each kept in a private field behind a property
' that reads and writes it with no checks; every instance also builds its own Cls_Messages and
' cls_general object.
Imports System.Data.SqlClient

Public Class Cls_BaseLoaders
    Dim cls_massges As New Cls_Messages
    Dim cls_general As New cls_general


    ''' <summary>
    ''' Stays Nothing until a caller sets StrStaffId, since no constructor assigns it.
    ''' </summary>
    Private _StrStaffId As String
    Public Property StrStaffId() As String
        Get
            Return _StrStaffId
        End Get
        Set(ByVal Value As String)
            _StrStaffId = Value
        End Set
    End Property

    Private _UseWebSetting As Integer
    Public Property UseWebSetting() As Integer
        Get
            Return _UseWebSetting
        End Get
        Set(ByVal Value As Integer)
            _UseWebSetting = Value
        End Set
    End Property


    Private _MedicaPlucLanguage As Integer
    Public Property MedicaPlucLanguage() As Integer
        Get
            Return _MedicaPlucLanguage
        End Get
        Set(ByVal Value As Integer)
            _MedicaPlucLanguage = Value
        End Set
    End Property


End Class
