Imports System.Globalization

Module GlobalVariables
    Public SQLstr_w As String = ""
    Public SQLstr_s As String = ""
    Public us As String ' user id 
    Public up As String ' password 
    Public tyear As String ' transaction year
    Public w_a, w_kh, s_a, s_s, s_kh As Boolean
    ''' <summary>
    ''' The ar-SA culture uses the Um al-Qura calendar. The True argument applies the user's
    ''' overridden regional settings.
    ''' </summary>
    Public HijriDTF As System.Globalization.DateTimeFormatInfo = New Globalization.CultureInfo("ar-sa", True).DateTimeFormat
    Public form_kind As String = ""
    Public morfak_nom As String = "" 'lawyer name

    ''' <summary>
    ''' The upper bound is 1, so this array holds two entries, at indexes 0 and 1.
    ''' </summary>
    Public emailFrom(1) As String 'to use in copy many messages for users
    Public emailMessages(1) As String 'to save message that sent for court inform sign the user that copy the message
    Public tempCounter As Short = 0 'to use in copy many messages for users
    Public mailCount As Short = 0 'to sign that when send new message
    Public emplo_name_in As String 'to save employee that recive message
    Public esh_w, esh_s, esh_email, esh_fax, s_outlook As Boolean
    Public SmtpServerHost As String 'for email
    Public SmtpServerPort As Integer 'for email
    Public SmtpServerEnableSsl As Boolean 'for email
    Public faxpathto As String

    Private UMGura As UmAlQuraCalendar = New UmAlQuraCalendar
    Private Greg As GregorianCalendar = New GregorianCalendar
    Private IChangeDate As Boolean = True
End Module
