Imports System.Drawing
Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>What needs no database: dates, the connection string, the error log, the image list.</summary>
Public Class CoreTests
    ''' <summary>
    ''' Each conversion is checked in both directions: 15/12/2026 becomes 06/07/1448, and that Hijri
    ''' text converts back to the same Date.
    ''' </summary>
    <Fact>
    Public Sub GregorianDateGoesToHijriAndBack()
        Dim hijri As String = Transfer_From_Germanin_ToHigri("15/12/2026")
        Assert.Equal("06/07/1448", hijri)
        Assert.Equal(New Date(2026, 12, 15), Tranfer_From_Higri_to_Germanin(hijri))
        ' The Date overload is given 18:30 on the same day and must still yield the same Hijri
        ' text, so the time of day has no effect on the result.
        Assert.Equal(hijri, Transfer_From_Germanin_ToHigri(New Date(2026, 12, 15, 18, 30, 0)))
    End Sub

    <Fact>
    Public Sub ImpossibleDatesAreRefusedInEachMode()
        Assert.True(Check_Higri("01/07/1448"))
        ' Check_Higri reads day/month/year; month 13 is refused, and so is text with only two
        ' parts.
        Assert.False(Check_Higri("01/13/1448"))
        Assert.False(Check_Higri("01/1448"))
        ' App_Date_Type is shared state that CheckGeneralDates reads, so the Finally puts Hijri
        ' mode back for later tests; the assembly attribute above turns off parallel test runs, so
        ' no two tests change this state at once.
        Try
            App_Date_Type = App_Hijri
            ' In Hijri mode, day 31 is refused in month 7 of 1448 and day 6 passes.
            Assert.False(CheckGeneralDates("31/07/1448", False))
            Assert.True(CheckGeneralDates("06/07/1448", False))
            App_Date_Type = App_Germain
            ' In Gregorian mode, 2027 is not a leap year, so 29 February fails and 28 February
            ' passes.
            Assert.False(CheckGeneralDates("29/02/2027", False))
            Assert.True(CheckGeneralDates("28/02/2027", False))
        Finally
            App_Date_Type = App_Hijri
        End Try
    End Sub

    <Fact>
    Public Sub TheFormsDateTurnsBackIntoTodayInEachMode()
        Try
            ' In each mode, PutDate writes Now as text and GeneralGetDateMeladdy must read that
            ' text back as today's date.
            For Each mode As Boolean In {App_Hijri, App_Germain}
                App_Date_Type = mode
                Assert.Equal(Today, GeneralGetDateMeladdy(PutDate(Now)))
            Next
            ' After the loop the mode is still Gregorian, so PutDate gives Gregorian text, and
            ' GeneralGetDateHojri turns it into the same Hijri date as the first test.
            Assert.Equal("15/12/2026", PutDate(New Date(2026, 12, 15)))
            Assert.Equal("06/07/1448", GeneralGetDateHojri("15/12/2026"))
        Finally
            App_Date_Type = App_Hijri
        End Try
    End Sub

    <Fact>
    Public Sub DatesAndTimesArePacked()
        ' getdate packs a date into an Integer as yyyymmdd (2024-03-05 gives 20240305), and
        ' return_date unpacks it as dd/MM/yyyy. gettime writes hours, minutes and seconds as two
        ' digits each, so the TimeSpan of 1 day, 1 h, 5 min, 9 s gives 010509 with no day part.
        Assert.Equal(20240305, getdate(New Date(2024, 3, 5)))
        Assert.Equal("05/03/2024", return_date(20240305))
        Assert.Equal("010509", gettime(New TimeSpan(1, 1, 5, 9)))
    End Sub

    <Fact>
    Public Sub StoredConnectionStringIsDecrypted()
        ' The stored Base64 text decrypts to the plain connection string. Input that is not Base64
        ' comes out as a FormatException; it is not caught.
        Assert.Equal("Data Source=127.0.0.1;User ID=u;Password=p", DecryptConnection("j36NQ0z8YokbkwVulkydp9yNc0koqgZwvZDUuIq1JTi25jf2tBmO80G6Cy0dXXQb"))
        Assert.Throws(Of FormatException)(Function() DecryptConnection("not base64!"))
    End Sub

    ''' <summary>
    ''' NoInlining keeps this method in its own stack frame, so the log names ScannerFails and not
    ''' the test that called it.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Shared Sub ScannerFails()
        Throw New InvalidOperationException("disk full on scanner")
    End Sub

    <Fact>
    Public Sub ErrorIsAppendedToTheLogWhereItWasThrown()
        ' The log keeps entries from earlier runs, so only the text added after its current length
        ' is checked.
        Dim log As String = Path.Combine(Application.StartupPath, "Test.txt")
        Dim before As Long = If(File.Exists(log), New FileInfo(log).Length, 0)
        Try
            ScannerFails()
        Catch ex As Exception
            ' Making a cls_handerrors from an exception with False appends an entry to Test.txt.
            ' The entry must name the method that threw, never the constructor's own frame.
            Dim entry As New cls_handerrors(ex, False)
        End Try
        Dim added As String = File.ReadAllText(log).Substring(CInt(before))
        Assert.Contains("error discrption         :  disk full on scanner", added)
        Assert.Contains("error method             :  ScannerFails", added)
        Assert.DoesNotContain(".ctor", added)
        before = New FileInfo(log).Length
        Try
            ' A throw inside the test method itself must be logged with that test's name.
            Throw New InvalidOperationException("lid open")
        Catch ex As Exception
            Dim entry As New cls_handerrors(ex, False)
        End Try
        Assert.Contains("error method             :  ErrorIsAppendedToTheLogWhereItWasThrown", File.ReadAllText(log).Substring(CInt(before)))
    End Sub

    <Fact>
    Public Sub ScannedImagesAreFoundByIndex()
        Dim images As New ScanedImages
        Dim first As New SingleScanImage(New Bitmap(2, 2), "a.png")
        Dim second As New SingleScanImage(New Bitmap(2, 2), "b.png")
        images.Add(first)
        images.Add(second)
        ' GetIndex does not match by caption: a new image with the same size and caption gives -1.
        Assert.Equal(1, images.GetIndex(second))
        Assert.Equal(-1, images.GetIndex(New SingleScanImage(New Bitmap(2, 2), "b.png")))
        ' ListItem.ToString returns the caption, and that is the text a list box shows for the
        ' item.
        Assert.Equal("b.png", New ListItem(second.Caption, second).ToString())
    End Sub

    ''' <summary>Runs the action, closing each message box it shows; returns their captions.</summary>
    Friend Shared Function CaptionsOfMessageBoxes(ByVal action As Action) As List(Of String)
        Dim captions As New List(Of String)
        ' A WinForms Timer ticks on the UI message loop, so its handler still runs while a modal
        ' message box pumps messages. Every 200 ms it records the caption of each modal form and
        ' closes it.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(open) open.Modal).ToList()
                                       captions.Add(box.Text)
                                       box.Close()
                                   Next
                               End Sub
        timer.Start()
        ' The action runs on this thread, and a message box it shows blocks here until a tick
        ' closes it.
        action()
        timer.Stop()
        Return captions
    End Function

    <Fact>
    Public Sub UnhandledExceptionIsLoggedAndShown()
        Dim log As String = Path.Combine(Application.StartupPath, "Test.txt")
        Dim before As Long = If(File.Exists(log), New FileInfo(log).Length, 0)
        Dim thrown As Exception = Nothing
        Try
            ScannerFails()
        Catch ex As Exception
            thrown = ex
        End Try
        ' The handler is called directly with the caught exception. It must log under the un
        ' handle exception=== marker and show exactly one message box.
        Dim shown As List(Of String) = CaptionsOfMessageBoxes(Sub() Call New cls_handerrors().GlobalUnhandledException(Nothing, New UnhandledExceptionEventArgs(thrown, True)))
        Dim added As String = File.ReadAllText(log).Substring(CInt(before))
        Assert.Contains("un handle exception===", added)
        Assert.Contains("error discrption         :  disk full on scanner", added)
        Assert.Contains("error method             :  ScannerFails", added)
        Assert.Single(shown)
    End Sub

    <Fact>
    Public Sub EveryOperationIsPermittedAndARefusalIsShownInTheAppLanguage()
        ' Operations 0 to 2, each with an empty second argument, all pass CheckPermsions.
        For operation As Integer = 0 To 2
            Assert.True(CheckPermsions(operation, ""))
        Next
        ' App_Defualt_Lanquage is shared, so the Finally sets it back to Arabic. The refusal
        ' caption follows the language whatever operation number is passed.
        Try
            Assert.Equal({"خطا الصلاحيات"}, CaptionsOfMessageBoxes(Sub() showErrorMeasssagePermssion(2)))
            App_Defualt_Lanquage = App_English_Lanquage
            Assert.Equal({"Error Permission"}, CaptionsOfMessageBoxes(Sub() showErrorMeasssagePermssion(5)))
        Finally
            App_Defualt_Lanquage = App_Arabic_Lanquage
        End Try
    End Sub
End Class
