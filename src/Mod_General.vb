''' <summary>
''' Holds app-wide state: the current user's record in userinfo, settings rows in recSetting, the
''' precision selector and the language flags. Messages use English when App_Defualt_Lanquage equals
''' App_English_Lanquage (True) and Arabic otherwise. CheckPermsions returns True for any operation
''' id and tag. showErrorMeasssagePermssion maps operation ids 0, 1 and 2 to add, update and delete
''' in the chosen language and shows a permission error. For any other id the operation text stays
''' empty.
''' </summary>
Module Mod_General
    Public Structure UserInformations
        Public User_ID As Integer
        Public user_UId As String
        Public User_Pwd As String
        Public users_add_Groups As Integer
        Public AllowAdd As Boolean
        Public AlowUpdate As Boolean
        Public EditImages As Boolean
        Public UsrName As String
        Public allowdelete As String
    End Structure
    Public userinfo As UserInformations
    Public recSetting() As System.Data.DataRow
    Public Enum Precisio
        QuantityPrecsion = 0
        MonyPrecision = 1
        CurrencyPrecision = 2
    End Enum
    Public App_Defualt_Lanquage As Boolean
    Public Precisioc As Precisio
    Public App_English_Lanquage As Boolean = True
    Public App_Arabic_Lanquage As Boolean = False
    Public Function CheckPermsions(ByVal OperationId As Integer, ByVal Tages As String, Optional ByVal ShowMessage As Boolean = True) As Boolean
        Try
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub showErrorMeasssagePermssion(ByVal OperationId As Integer)
        Dim OperTypeStr As String = ""
        Select Case OperationId
            Case 0
                OperTypeStr = CStr(IIf(App_Defualt_Lanquage = App_English_Lanquage, "Add", "الاضافة"))
            Case 1
                OperTypeStr = CStr(IIf(App_Defualt_Lanquage = App_English_Lanquage, "Update", "التعديل"))
            Case 2
                OperTypeStr = CStr(IIf(App_Defualt_Lanquage = App_English_Lanquage, "Delete", "الحذف"))
        End Select
        If App_Defualt_Lanquage = App_English_Lanquage Then
            MessageBox.Show("Sorry : You Do not Have Permission To " & OperTypeStr, "Error Permission")
        Else
            MessageBox.Show("أســـف : انت لا تملك صلاحية " & OperTypeStr, "خطا الصلاحيات")
        End If
    End Sub
End Module
