''' <summary>
''' Appends exception details to Test.txt in the application's startup folder, one block per stack
''' frame, with a separator line before and after each exception's entries. The constructor that
''' takes an exception and GlobalUnhandledException both walk a StackTrace of that exception. For
''' each frame they copy the method, declaring type, line and column, plus the message and current
''' time, into the class's properties, then call write_entry, which formats those properties into
''' one entry and appends it. The properties are the only link between the callers and write_entry,
''' so each frame overwrites the values of the one before. After logging, a message box is shown;
''' the constructor lets the caller turn it off.
''' </summary>
Public Class cls_handerrors
    Sub New()

    End Sub
    ''' <summary>
    ''' Logs the stack stored in ex: frame 0 is where it was thrown, frame 1 that method's caller.
    ''' </summary>
    Sub New(ByVal ex As Exception, Optional ByVal show_message As Boolean = True)
        ' The same text is written before and after the frame entries, so each logged exception
        ' appears framed by identical lines in the file.
        Dim separator As String = vbCrLf & "=======================================================================================" & vbCrLf
        ' With append set to True, WriteAllText adds to the end of the file and creates it if it
        ' does not exist yet.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Test.txt", separator, True)
        ' Passing True asks for source file details; without debug symbols the line and column
        ' come back as 0.
        Dim myStackTrace As New StackTrace(ex, True)
        Dim i As Integer = myStackTrace.FrameCount

        ' With more than two frames only frames 0 and 1 are logged, otherwise every frame.
        If myStackTrace.FrameCount > 2 Then
            i = 0
            Do While i < 2
                Dim myStackFrame As StackFrame = myStackTrace.GetFrame(i)
                Dim mymethod As String = myStackFrame.GetMethod.Name
                Dim mycolumn As String = myStackFrame.GetFileColumnNumber.ToString
                ' The declaring class's name is what gets logged under the file name heading.
                Dim myfilename As String = myStackFrame.GetMethod.DeclaringType.Name
                Dim myline As String = myStackFrame.GetFileLineNumber
                ' write_entry() takes its values from these properties, so all of them must be set
                ' before it is called.
                disper = ex.Message
                columnper = mycolumn
                lineper = myline
                filenameper = myfilename
                methodper = mymethod
                ' Now() passes through the Object property into a String field, so the time is
                ' stored as text in the current culture's format.
                numberper = Now()
                write_entry()
                i = i + 1
            Loop
        Else
            ' With two or fewer frames every frame is written: one frame gives one entry, and zero
            ' frames gives none, leaving only the two separators.
            i = 0
            Do While i < myStackTrace.FrameCount
                Dim myStackFrame As StackFrame = myStackTrace.GetFrame(i)
                Dim mymethod As String = myStackFrame.GetMethod.Name
                Dim mycolumn As String = myStackFrame.GetFileColumnNumber.ToString
                Dim myfilename As String = myStackFrame.GetMethod.DeclaringType.Name
                Dim myline As String = myStackFrame.GetFileLineNumber
                disper = ex.Message
                columnper = mycolumn
                lineper = myline
                filenameper = myfilename
                methodper = mymethod
                numberper = Now()
                write_entry()
                i = i + 1
            Loop
        End If

        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Test.txt", separator, True)
        ' show_message defaults to True, so a caller must pass False to log without a dialog.
        If show_message = True Then
            MsgBox(ex.Message)
        End If
    End Sub
    Private method As String
    Public Property methodper() As String
        Get
            Return method
        End Get
        Set(ByVal Value As String)
            method = Value
        End Set
    End Property

    Private column As String
    Public Property columnper() As String
        Get
            Return column
        End Get
        Set(ByVal Value As String)
            column = Value
        End Set
    End Property

    Private line As String
    ''' <summary>
    ''' Typed Object but backed by a String field, so an Integer line number is converted to text
    ''' when assigned.
    ''' </summary>
    Public Property lineper() As Object
        Get
            Return line
        End Get
        Set(ByVal Value As Object)
            line = Value
        End Set
    End Property

    Private filename As String
    Public Property filenameper() As String
        Get
            Return filename
        End Get
        Set(ByVal Value As String)
            filename = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the exception message, which is repeated in every frame's entry.
    ''' </summary>
    Private dis As String
    Public Property disper() As String
        Get
            Return dis
        End Get
        Set(ByVal Value As String)
            dis = Value
        End Set
    End Property

    Private number As String
    Public Property numberper() As Object
        Get
            Return number
        End Get
        Set(ByVal Value As Object)
            number = Value
        End Set
    End Property

    ''' <summary>
    ''' Its signature matches an AppDomain.UnhandledException handler. It logs the stack of the
    ''' exception.
    ''' </summary>
    Sub GlobalUnhandledException(ByVal sender As System.Object, ByVal args As _
System.UnhandledExceptionEventArgs)
        Dim ex As Exception = CType(args.ExceptionObject, Exception)
        ' This banner opens and closes the block, so entries from this path can be told apart from
        ' those the constructor writes.
        Dim message As String = vbCrLf & "un handle exception=======================================================================================" & vbCrLf
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Test.txt", message, True)
        Dim myStackTrace As New StackTrace(ex, True)
        Dim index As Integer = myStackTrace.FrameCount

        ' Same selection as the constructor: a trace of five frames writes entries only for frames
        ' 0 and 1.
        If myStackTrace.FrameCount > 2 Then
            index = 0
            Do While index < 2
                Dim myStackFrame As StackFrame = myStackTrace.GetFrame(index)
                Dim mymethod As String = myStackFrame.GetMethod.Name
                Dim mycolumn As String = myStackFrame.GetFileColumnNumber.ToString
                Dim myfilename As String = myStackFrame.GetMethod.DeclaringType.Name
                Dim myline As String = myStackFrame.GetFileLineNumber
                disper = ex.Message
                columnper = mycolumn
                lineper = myline
                filenameper = myfilename
                methodper = mymethod
                numberper = Now()
                write_entry()
                index = index + 1
            Loop
        Else
            index = 0
            Do While index < myStackTrace.FrameCount
                Dim myStackFrame As StackFrame = myStackTrace.GetFrame(index)
                Dim mymethod As String = myStackFrame.GetMethod.Name
                Dim mycolumn As String = myStackFrame.GetFileColumnNumber.ToString
                Dim myfilename As String = myStackFrame.GetMethod.DeclaringType.Name
                Dim myline As String = myStackFrame.GetFileLineNumber
                disper = ex.Message
                columnper = mycolumn
                lineper = myline
                filenameper = myfilename
                methodper = mymethod
                numberper = Now()
                write_entry()
                index = index + 1
            Loop
        End If

        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Test.txt", message, True)
        ' Unlike the constructor, this path always shows the message box, with fixed text instead
        ' of the exception message.
        MsgBox("ÍÏË ÎØÇ ãá ÈÇáÈÑäÇãÌ")
    End Sub
    ''' <summary>
    ''' Reads only the properties, so an entry reflects whatever values were assigned last.
    ''' </summary>
    Sub write_entry()
        Dim things As String

        ' The date comes from Now.Date at write time, while the time is numberper as captured by
        ' the caller; each entry ends with a dashed line.
        things = vbCrLf & "errro date               :  " & Now.Date & vbCrLf & "error discrption         :  " & disper & vbCrLf & "error time               :  " & _
        numberper & vbCrLf & "error column             :  " & columnper & vbCrLf & "error method             :  " & methodper & vbCrLf & "error file name          :  " & filenameper & vbCrLf & "error line number        :  " & lineper & vbCrLf & "--------------------------------------------------------------------------------------"

        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Test.txt", things, True)
    End Sub
End Class
