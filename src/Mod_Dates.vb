' Converts dates between the Gregorian and Umm al-Qura Hijri calendars, and between Date values,
' yyyyMMdd integers and "dd/MM/yyyy" strings. Comparing App_Date_Type with App_Germain or
' App_Hijri decides which calendar an entered string is read in. CheckGeneralDates validates such
' a string, GeneralGetDateMeladdy turns it into a Gregorian Date, and PutDate and
' GeneralGetDateHojri produce display strings. Every string parser splits on "/" and reads the
' parts as day, month and year. Failed validation is reported through InvaliedDates, whose
' language follows App_Defualt_Lanquage from Mod_General.
Imports System.Text
Imports System.Globalization

Public Module Mod_Dates
    Public Enum DisplayType
        DayMonthYear = 0
        MonthDayYear = 1
    End Enum
    Public App_Date_Type As Boolean
    Public App_Germain As Boolean = True
    Public App_Hijri As Boolean = False
    Private UMGura As New UmAlQuraCalendar
    Private Greg As New GregorianCalendar

    ''' <summary>
    ''' Packs a date into a yyyyMMdd integer by padding month and day to two digits and
    ''' concatenating, so 5 March 2024 gives "2024" + "03" + "05" = 20240305.
    ''' </summary>
    Public Function getdate(ByVal dt As Date) As Integer
        Dim YearStr As String = dt.Year
        Dim MonthStr As String = dt.Month
        Dim DayStr As String = dt.Day
        If MonthStr.Length < 2 Then
            MonthStr = "0" + MonthStr
        End If
        If DayStr.Length < 2 Then
            DayStr = "0" + DayStr
        End If
        Dim DateNumberStr As String = YearStr + MonthStr + DayStr
        Return CInt(Val(DateNumberStr))
    End Function

    ''' <summary>
    ''' Builds an "HHmmss" string from the hour, minute and second parts of the span. Whole days are
    ''' dropped, so 1 day 2:03:04 yields "020304".
    ''' </summary>
    Public Function gettime(ByVal dt As TimeSpan) As String
        Dim HourStr As String = dt.Hours
        Dim MinitesStr As String = dt.Minutes
        Dim SecodeStr As String = dt.Seconds
        If HourStr.Length < 2 Then
            HourStr = "0" + HourStr
        End If
        If MinitesStr.Length < 2 Then
            MinitesStr = "0" + MinitesStr
        End If
        If SecodeStr.Length < 2 Then
            SecodeStr = "0" + SecodeStr
        End If
        Dim TimeStr As String = HourStr + MinitesStr + SecodeStr
        Return TimeStr
    End Function

    ''' <summary>
    ''' Reverses getdate. Characters 0 to 3 are the year, 4 and 5 the month, and 6 and 7 the day, so
    ''' 20240305 becomes "05/03/2024". A number with fewer than eight digits makes the indexing
    ''' throw.
    ''' </summary>
    Public Function return_date(ByVal dt As Integer) As String
        'This Funstion will get Date number as intger and will override it to Date String
        'Date Number Will have format as YearStr, MonthStr, DayStr
        ' Format As [/]yyyyMMdd
        Dim DatyNumberSt As New StringBuilder(dt.ToString)
        Dim YearStr, MonthStr, DayStr As String
        YearStr = DatyNumberSt(0) + DatyNumberSt(1) + DatyNumberSt(2) + DatyNumberSt(3)
        MonthStr = DatyNumberSt(4) + DatyNumberSt(5)
        DayStr = DatyNumberSt(6) + DatyNumberSt(7)
        Return DayStr + "/" + MonthStr + "/" + YearStr
    End Function

    ''' <summary>
    ''' Builds the Date from the split parts in the Umm al-Qura calendar, then reads its Gregorian
    ''' day, month and year into a plain Date. A missing part or an out-of-range Hijri day throws.
    ''' </summary>
    Public Function Tranfer_From_Higri_to_Germanin(ByVal dt_Hijri As String) As Date
        Dim dt_split() As String = dt_Hijri.Split("/")
        Dim dt_Higri As Date
        dt_Higri = New Date(dt_split(2), dt_split(1), dt_split(0), New UmAlQuraCalendar)
        Dim DayGermin As Integer = Greg.GetDayOfMonth(dt_Higri)
        Dim MonthGermin As Integer = Greg.GetMonth(dt_Higri)
        Dim YearGermin As Integer = Greg.GetYear(dt_Higri)
        Dim gerdate As New Date(YearGermin, MonthGermin, DayGermin)
        Return gerdate
    End Function

    ''' <summary>
    ''' Builds the Date from a "dd/MM/yyyy" string in the Gregorian calendar, then reports its Umm
    ''' al-Qura parts, padded to two digits, as "dd/MM/yyyy".
    ''' </summary>
    Public Function Transfer_From_Germanin_ToHigri(ByVal dt_German As String) As String
        Dim dt_split() As String = dt_German.Split("/")
        Dim dt_Germanin As Date
        dt_Germanin = New Date(dt_split(2), dt_split(1), dt_split(0), New GregorianCalendar)
        Dim DayHigriStr As String = UMGura.GetDayOfMonth(dt_Germanin).ToString
        Dim MonthHigriStr As String = UMGura.GetMonth(dt_Germanin).ToString
        Dim YearHigriStr As String = UMGura.GetYear(dt_Germanin).ToString
        'add zero at left to all Numbers less than 10
        If DayHigriStr.Length < 2 Then
            DayHigriStr = "0" + DayHigriStr
        End If
        If MonthHigriStr.Length < 2 Then
            MonthHigriStr = "0" + MonthHigriStr
        End If
        If YearHigriStr.Length < 2 Then
            YearHigriStr = "0" + YearHigriStr
        End If
        Return DayHigriStr + "/" + MonthHigriStr + "/" + YearHigriStr
    End Function
    ''' <summary>
    ''' Does the same conversion for an existing DateTime, without string parsing.
    ''' </summary>
    Public Function Transfer_From_Germanin_ToHigri(ByVal dt_German As DateTime) As String

        Dim DayHigriStr As String = UMGura.GetDayOfMonth(dt_German).ToString
        Dim MonthHigriStr As String = UMGura.GetMonth(dt_German).ToString
        Dim YearHigriStr As String = UMGura.GetYear(dt_German).ToString
        If DayHigriStr.Length < 2 Then
            DayHigriStr = "0" + DayHigriStr
        End If
        If MonthHigriStr.Length < 2 Then
            MonthHigriStr = "0" + MonthHigriStr
        End If
        If YearHigriStr.Length < 2 Then
            YearHigriStr = "0" + YearHigriStr
        End If
        Return DayHigriStr + "/" + MonthHigriStr + "/" + YearHigriStr
    End Function
    ''' <summary>
    ''' Validates by trying the same construction as Tranfer_From_Higri_to_Germanin. Any exception
    ''' becomes False, whether from too few parts, a non-numeric part or an out-of-range day.
    ''' </summary>
    Public Function Check_Higri(ByVal dt_Hijri As String) As Boolean
        Try
            Dim dt_split() As String = dt_Hijri.Split("/")
            Dim dt_Higri As Date
            dt_Higri = New Date(dt_split(2), dt_split(1), dt_split(0), New UmAlQuraCalendar)
            Dim DayGerminStr As String = Greg.GetDayOfMonth(dt_Higri).ToString
            Dim MonthGerminStr As String = Greg.GetMonth(dt_Higri).ToString
            Dim YearGerminStr As String = Greg.GetYear(dt_Higri).ToString
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gregorian counterpart of Check_Higri. Reading the Hijri parts also throws for dates outside
    ''' the range UmAlQuraCalendar supports, so such dates count as invalid.
    ''' </summary>
    Private Function check_Germanin(ByVal dt_German As String) As Boolean
        Try
            Dim dt_split() As String = dt_German.Split("/")
            Dim dt_Germanin As Date
            dt_Germanin = New Date(dt_split(2), dt_split(1), dt_split(0), New GregorianCalendar)
            Dim DayHigriStr As String = UMGura.GetDayOfMonth(dt_Germanin).ToString
            Dim MonthHigriStr As String = UMGura.GetMonth(dt_Germanin).ToString
            Dim YearHigriStr As String = UMGura.GetYear(dt_Germanin).ToString
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Picks the validator by comparing App_Date_Type with App_Hijri (False). While ShowMessag
    ''' stays True, a failure also shows a message box before False is returned.
    ''' </summary>
    Public Function CheckGeneralDates(ByVal DateStr As String, Optional ByVal ShowMessag As Boolean = True) As Boolean
        If App_Date_Type = App_Hijri Then
            If Not Check_Higri(DateStr) Then
                If ShowMessag Then
                    InvaliedDates(DateStr)
                End If
                Return False
            Else
                Return True
            End If
        Else
            If Not check_Germanin(DateStr) Then
                If ShowMessag Then
                    InvaliedDates(DateStr)
                End If
                Return False
            Else
                Return True
            End If

        End If
    End Function

    ''' <summary>
    ''' Uses English when App_Defualt_Lanquage equals App_English_Lanquage (True) and Arabic
    ''' otherwise, and appends the rejected text to the message.
    ''' </summary>
    Public Sub InvaliedDates(ByVal DateStr As String)
        If App_Defualt_Lanquage = App_English_Lanquage Then
            MessageBox.Show("Invalie Entry Dates " & DateStr, "Invalied Dates", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Else
            MessageBox.Show("التاريخ الدخل خطا " & DateStr, "خطا التاريخ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Hijri input goes through Tranfer_From_Higri_to_Germanin and returns early. Gregorian input
    ''' is split and read with Val, so "05/03/2024" becomes 5 March 2024; a non-numeric part reads
    ''' as 0 and the Date constructor throws.
    ''' </summary>
    Public Function GeneralGetDateMeladdy(ByVal DatesStr As String) As DateTime
        Dim DateDownloadStr As String = ""
        If Mod_Dates.App_Date_Type = Mod_Dates.App_Germain Then
            DateDownloadStr = DatesStr
        Else
            Dim DagerminDates As Date = Tranfer_From_Higri_to_Germanin(DatesStr)
            Return DagerminDates

        End If
        Dim DateMeladyArray() As String = DateDownloadStr.Split("/")
        Dim DateMeladdyDownload As New Date(CInt(Val(DateMeladyArray(2))), CInt(Val(DateMeladyArray(1))), CInt(Val(DateMeladyArray(0))), New GregorianCalendar)
        Return DateMeladdyDownload
    End Function

    ''' <summary>
    ''' Converts only when the app works in Gregorian; Hijri input is returned unchanged.
    ''' </summary>
    Public Function GeneralGetDateHojri(ByVal DatesStr As String) As String
        Dim DateDownloadStr As String = ""
        If Mod_Dates.App_Date_Type = Mod_Dates.App_Germain Then
            DateDownloadStr = Transfer_From_Germanin_ToHigri(DatesStr)
        Else
            DateDownloadStr = DatesStr
        End If
        Return DateDownloadStr
    End Function

    ''' <summary>
    ''' Formats a Date in the app's calendar. Gregorian mode gives a padded "dd/MM/yyyy", such as
    ''' "05/03/2024".
    ''' </summary>
    Public Function PutDate(ByVal dt As DateTime) As String
        Dim DateGergoryStr As String = ""
        Dim YearStr As String = ""
        Dim MonthStr As String = ""
        Dim DayStr As String = ""
        DayStr = dt.Day.ToString
        MonthStr = dt.Month.ToString
        YearStr = dt.Year.ToString
        If Mod_Dates.App_Date_Type = Mod_Dates.App_Germain Then
            If DayStr.Length < 2 Then
                DayStr = "0" & DayStr
            End If
            If MonthStr.Length < 2 Then
                MonthStr = "0" & MonthStr
            End If
            If YearStr.Length < 2 Then
                YearStr = "0" & YearStr
            End If
            DateGergoryStr = DayStr & "/" & MonthStr & "/" & YearStr
            Return DateGergoryStr
        Else
            ' Unpadded parts are enough here because Transfer_From_Germanin_ToHigri parses them
            ' back to numbers.
            Return Transfer_From_Germanin_ToHigri(DayStr & "/" & MonthStr & "/" & YearStr)
        End If

    End Function
End Module
