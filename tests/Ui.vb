Imports System.Reflection
Imports System.Threading
Imports Picture_Viewer_Pro

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test runs the program in a process of its own, as a user starts it: My.Application.Run
''' with no file (so MainForm_Load sees no command line but its own), the trial nag passed. The test
''' then does what a user would: presses keys, clicks, and answers the dialogs that open.
''' </summary>
Public Module Ui

    Private Const TestVariable As String = "PVP_TEST"
    Private Const StageVariable As String = "PVP_STAGE"
    Private Stage As Integer = 0
    Private LastTest As String = ""

    ''' <summary>
    ''' Test images are made here; the program's own folders (~/Pictures, ~/Outbox, the Trash) are
    ''' the user's.
    ''' </summary>
    Public ReadOnly Pictures As String = Path.Combine(Path.GetTempPath(), "pvp-tests")

    ''' <summary>
    ''' Where explorer.exe and hh.exe, the stand-ins, log what they print.
    ''' </summary>
    Public ReadOnly StandInLog As String = Path.Combine(Path.GetTempPath(), "pvp-tests-stand-ins.log")

    ''' <summary>
    ''' The main window, as My.Forms gives it to the program.
    ''' </summary>
    Public ReadOnly Property Window As MainForm
        Get
            Return Picture_Viewer_Pro.My.MyProject.Forms.MainForm
        End Get
    End Property

    ''' <summary>
    ''' In the test run, starts this assembly as a program for the calling test and fails with what
    ''' it printed unless it ends well. In that program, starts Picture Viewer Pro (with Arguments
    ''' as its command line) after BeforeStart, answers the nag with OnNag (Continue Trial by
    ''' default) and runs Body once the main window is up. A test that calls Run twice restarts the
    ''' program in between.
    ''' </summary>
    Public Sub Run(ByVal Body As Action, Optional ByVal OnNag As Action(Of TrialForm) = Nothing, Optional ByVal Arguments As String = "", Optional ByVal BeforeStart As Action = Nothing)
        If Environment.GetEnvironmentVariable(TestVariable) Is Nothing Then
            Dim Test As MethodBase = New StackFrame(1).GetMethod()
            Dim TestName As String = Test.DeclaringType.FullName & "." & Test.Name
            If TestName <> LastTest Then Stage = 0
            LastTest = TestName
            Stage += 1
            RunProgram(TestName, Arguments)
            Return
        End If
        Stage += 1
        If Stage <> CInt(Environment.GetEnvironmentVariable(StageVariable)) Then Return
        If Stage = 1 Then ForgetSettings()
        If BeforeStart IsNot Nothing Then BeforeStart()
        If OnNag Is Nothing Then OnNag = Sub(Nag) Nag.OK_Button.PerformClick()
        WhenShown(Of TrialForm)(OnNag)
        WhenTrue(Function() Window.Visible AndAlso Application.OpenForms.Count = 1,
                 Sub()
                     Try
                         Body()
                         ' The program ends as a user ends it, through its own exit.
                         Press(Window, Keys.Escape)
                         Environment.Exit(0)
                     Catch ex As Exception
                         Console.Error.WriteLine(ex)
                         Environment.Exit(1)
                     End Try
                 End Sub)
        Picture_Viewer_Pro.My.MyProject.Application.Run(Environment.GetCommandLineArgs().Skip(1).ToArray())
        Environment.Exit(0)
    End Sub

    ''' <summary>
    ''' Runs this assembly with Arguments for the test named, on this display, with the stand-ins
    ''' of stubs/ on PATH as the README's start command puts them.
    ''' </summary>
    Private Sub RunProgram(ByVal TestName As String, ByVal Arguments As String)
        Dim Program As String = New Uri(Assembly.GetExecutingAssembly().CodeBase).LocalPath
        Dim Start As New ProcessStartInfo("mono", """" & Program & """ " & Arguments)
        Start.UseShellExecute = False
        Start.RedirectStandardOutput = True
        Start.RedirectStandardError = True
        Start.EnvironmentVariables(TestVariable) = TestName
        Start.EnvironmentVariables(StageVariable) = CStr(Stage)
        Start.EnvironmentVariables("STANDIN_LOG") = StandInLog
        Start.EnvironmentVariables("PATH") = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(Program), "..", "..", "..", "..", "stubs")) & ":" & Environment.GetEnvironmentVariable("PATH")
        File.Delete(StandInLog)
        Using Running As New Process()
            Dim Output As New Text.StringBuilder()
            AddHandler Running.OutputDataReceived, Sub(sender, e) Output.AppendLine(e.Data)
            AddHandler Running.ErrorDataReceived, Sub(sender, e) Output.AppendLine(e.Data)
            Running.StartInfo = Start
            Running.Start()
            Running.BeginOutputReadLine()
            Running.BeginErrorReadLine()
            If Not Running.WaitForExit(120000) Then
                Running.Kill()
                Throw New TimeoutException("The program did not end: a dialog was left open." & vbLf & Output.ToString())
            End If
            Running.WaitForExit()
            Assert.True(Running.ExitCode = 0, "The program ended with " & Running.ExitCode & ":" & vbLf & Output.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' The test program's entry: runs the test named in PVP_TEST, which calls Run above.
    ''' </summary>
    <STAThread>
    Public Sub Main()
        Dim TestName As String = Environment.GetEnvironmentVariable(TestVariable)
        Dim Split As Integer = TestName.LastIndexOf("."c)
        Dim TestClass As Type = Assembly.GetExecutingAssembly().GetType(TestName.Substring(0, Split))
        TestClass.GetMethod(TestName.Substring(Split + 1)).Invoke(Activator.CreateInstance(TestClass), Nothing)
    End Sub

    ''' <summary>
    ''' Each test starts with the program's default settings; the registration is left alone.
    ''' </summary>
    Private Sub ForgetSettings()
        Using Settings As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(MainForm.RegNameEntry, True)
            If Settings Is Nothing Then Return
            For Each Setting As String In {"ColourScheme", "RAWFileFormat", "DateFormat"}
                Settings.DeleteValue(Setting, False)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Once a form of type T is up, Answer runs on it.
    ''' </summary>
    Public Sub WhenShown(Of T As Form)(ByVal Answer As Action(Of T))
        WhenShown(Function(OpenForm) TypeOf OpenForm Is T, Sub(OpenForm) Answer(DirectCast(OpenForm, T)))
    End Sub

    Private Sub WhenShown(ByVal IsWanted As Func(Of Form, Boolean), ByVal Answer As Action(Of Form))
        Dim Found As Form = Nothing
        WhenTrue(Function()
                     Found = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(OpenForm) OpenForm.Visible AndAlso IsWanted(OpenForm))
                     Return Found IsNot Nothing
                 End Function,
                 Sub() Answer(Found))
    End Sub

    ''' <summary>
    ''' Once IsReady holds, Action runs, on the UI thread, from whichever message loop is running.
    ''' </summary>
    Public Sub WhenTrue(ByVal IsReady As Func(Of Boolean), ByVal Action As Action)
        Dim Poll As New System.Windows.Forms.Timer() With {.Interval = 150}
        AddHandler Poll.Tick, Sub()
                                  If IsReady() Then
                                      Poll.Stop()
                                      Poll.Dispose()
                                      Action()
                                  End If
                              End Sub
        Poll.Start()
    End Sub

    ''' <summary>
    ''' Answers the message boxes that come next, in turn, with the buttons of these texts; the list
    ''' fills with their messages.
    ''' </summary>
    Public Function WhenMessagesShown(ParamArray ButtonTexts() As String) As List(Of String)
        Dim Messages As New List(Of String)
        Dim Answered As Form = Nothing
        Dim AnswerNext As Action = Nothing
        AnswerNext = Sub() WhenShown(Function(OpenForm) OpenForm.GetType().Name = "MessageBoxForm" AndAlso OpenForm IsNot Answered,
                                     Sub(Box)
                                         Answered = Box
                                         Messages.Add(CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)))
                                         Dim ButtonText As String = ButtonTexts(Messages.Count - 1)
                                         If Messages.Count < ButtonTexts.Length Then AnswerNext()
                                         Box.Controls.OfType(Of Button)().First(Function(BoxButton) BoxButton.Text = ButtonText).PerformClick()
                                     End Sub)
        AnswerNext()
        Return Messages
    End Function

    ''' <summary>
    ''' Answers the next Open dialog with FileName, as a user types it and clicks Open.
    ''' </summary>
    Public Sub WhenOpenDialogShown(ByVal FileName As String)
        WhenShown(Function(OpenForm) OpenForm.GetType().Name = "DialogForm",
                  Sub(Dialog)
                      Dialog.Controls.OfType(Of ComboBox)().First(Function(Box) Box.Text = "").Text = FileName
                      Dialog.Controls.OfType(Of Button)().First(Function(DialogButton) DialogButton.Text = "Open").PerformClick()
                  End Sub)
    End Sub

    ''' <summary>
    ''' A key pressed on a form, raised as Windows Forms raises it.
    ''' </summary>
    Public Sub Press(ByVal Target As Form, ByVal Key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {New KeyEventArgs(Key)})
    End Sub

    ''' <summary>
    ''' A key posted to a form's message queue, as the keyboard sends it: an error it raises goes to
    ''' the application's handler, as a user's key's would.
    ''' </summary>
    Public Sub PostKey(ByVal Target As Form, ByVal Key As Keys)
        Dim WindowsForms As Assembly = GetType(Control).Assembly
        Dim Message As Type = WindowsForms.GetType("System.Windows.Forms.Msg")
        WindowsForms.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage", BindingFlags.NonPublic Or BindingFlags.Static, Nothing, {GetType(IntPtr), Message, GetType(IntPtr), GetType(IntPtr)}, Nothing).Invoke(Nothing, {Target.Handle, [Enum].ToObject(Message, &H100), New IntPtr(Key), IntPtr.Zero})
    End Sub

    ''' <summary>
    ''' Lets the program run until Condition holds; fails after Seconds.
    ''' </summary>
    Public Sub WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 10)
        Dim Deadline As Date = Date.Now.AddSeconds(Seconds)
        Do Until Condition()
            If Date.Now > Deadline Then Throw New TimeoutException("Waited in vain.")
            Application.DoEvents()
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' A folder of test images: a name with an image extension gives an image, any other a small
    ''' file.
    ''' </summary>
    Public Function MakeFolder(ByVal Name As String, ParamArray Files() As String) As String
        Dim Folder As String = Path.Combine(Pictures, Name)
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Folder)
        For Each FileName As String In Files
            Dim FullName As String = Path.Combine(Folder, FileName)
            Directory.CreateDirectory(Path.GetDirectoryName(FullName))
            Select Case Path.GetExtension(FileName).ToUpper()
                Case ".JPG" : NewImage().Save(FullName, Imaging.ImageFormat.Jpeg)
                Case ".PNG" : NewImage().Save(FullName, Imaging.ImageFormat.Png)
                Case ".BMP" : NewImage().Save(FullName, Imaging.ImageFormat.Bmp)
                Case Else : File.WriteAllText(FullName, "RAW")
            End Select
        Next
        Return Folder
    End Function

    Private Function NewImage() As Bitmap
        Dim Picture As New Bitmap(1200, 800)
        Using Painter As Graphics = Graphics.FromImage(Picture)
            Painter.Clear(Color.SteelBlue)
        End Using
        Return Picture
    End Function

    ''' <summary>
    ''' Gives a JPEG file the EXIF tags a camera writes: the model (0x0110), the date the shot was
    ''' taken (0x9003, as "2004:01:26 17:25:05"), the metering mode (0x9207) and the flash (0x9209).
    ''' </summary>
    Public Sub AddExif(ByVal FileName As String, ByVal Model As String, ByVal Taken As String, Optional ByVal MeteringMode As Integer = 0, Optional ByVal Flash As Integer = 0)
        Dim Data As New List(Of Byte)
        Dim Entry As Action(Of Integer, Integer, Integer, Integer) =
            Sub(Tag, Type, Count, Value)
                Data.AddRange(BitConverter.GetBytes(CUShort(Tag)))
                Data.AddRange(BitConverter.GetBytes(CUShort(Type)))
                Data.AddRange(BitConverter.GetBytes(Count))
                Data.AddRange(BitConverter.GetBytes(Value))
            End Sub
        ' The TIFF header, IFD0 (the model and the Exif IFD's place) at 8, the Exif IFD at 38, then
        ' the texts from 80.
        Data.AddRange(New Byte() {73, 73, 42, 0, 8, 0, 0, 0, 2, 0})
        Entry(&H110, 2, Model.Length + 1, 80)
        Entry(&H8769, 4, 1, 38)
        Data.AddRange(New Byte() {0, 0, 0, 0, 3, 0})
        Entry(&H9003, 2, Taken.Length + 1, 80 + Model.Length + 1)
        Entry(&H9207, 3, 1, MeteringMode)
        Entry(&H9209, 3, 1, Flash)
        Data.AddRange(New Byte() {0, 0, 0, 0})
        Data.AddRange(Text.Encoding.ASCII.GetBytes(Model & vbNullChar & Taken & vbNullChar))
        Dim Segment As New List(Of Byte)(New Byte() {&HFF, &HE1, CByte((Data.Count + 8) \ 256), CByte((Data.Count + 8) Mod 256), 69, 120, 105, 102, 0, 0})
        Segment.AddRange(Data)
        Dim Jpeg() As Byte = File.ReadAllBytes(FileName)
        File.WriteAllBytes(FileName, Jpeg.Take(2).Concat(Segment).Concat(Jpeg.Skip(2)).ToArray())
    End Sub

End Module
