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

    ''' <summary>
    ''' Test images are made here; the program's own folders (~/Pictures, ~/Outbox, the Trash) are
    ''' the user's.
    ''' </summary>
    Public ReadOnly Pictures As String = Path.Combine(Path.GetTempPath(), "pvp-tests")

    ''' <summary>
    ''' In the test run, starts this assembly as a program for the calling test and fails with what
    ''' it printed unless it ends well. In that program, starts Picture Viewer Pro (with Arguments
    ''' as its command line), answers the nag with OnNag (Continue Trial by default) and runs Body
    ''' once the main window is up.
    ''' </summary>
    Public Sub Run(ByVal Body As Action, Optional ByVal OnNag As Action(Of TrialForm) = Nothing, Optional ByVal Arguments As String = "")
        If Environment.GetEnvironmentVariable(TestVariable) Is Nothing Then
            Dim Test As MethodBase = New StackFrame(1).GetMethod()
            Dim Output As String = RunProgram(Test.DeclaringType.FullName & "." & Test.Name, Arguments)
            Return
        End If
        If OnNag Is Nothing Then OnNag = Sub(Nag) Nag.OK_Button.PerformClick()
        WhenShown(Of TrialForm)(OnNag)
        Dim Window As MainForm = Picture_Viewer_Pro.My.MyProject.Forms.MainForm
        WhenTrue(Function() Window.Visible AndAlso Application.OpenForms.Count = 1,
                 Sub()
                     Try
                         Body()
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
    ''' of stubs/ on PATH as the README's start command puts them; gives back what it printed.
    ''' </summary>
    Public Function RunProgram(ByVal TestName As String, ByVal Arguments As String) As String
        Dim Start As New ProcessStartInfo("mono", """" & New Uri(Assembly.GetExecutingAssembly().CodeBase).LocalPath & """ " & Arguments)
        Start.UseShellExecute = False
        Start.RedirectStandardOutput = True
        Start.RedirectStandardError = True
        Start.EnvironmentVariables(TestVariable) = TestName
        Start.EnvironmentVariables("PATH") = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(New Uri(Assembly.GetExecutingAssembly().CodeBase).LocalPath), "..", "..", "..", "..", "stubs")) & ":" & Environment.GetEnvironmentVariable("PATH")
        Using Program As Process = Process.Start(Start)
            Dim Errors As String = ""
            AddHandler Program.ErrorDataReceived, Sub(sender, e) Errors &= e.Data & vbLf
            Program.BeginErrorReadLine()
            Dim Output As String = Program.StandardOutput.ReadToEnd()
            If Not Program.WaitForExit(120000) Then
                Program.Kill()
                Throw New TimeoutException("The program did not end: a dialog was left open." & vbLf & Output & Errors)
            End If
            Program.WaitForExit()
            Assert.True(Program.ExitCode = 0, "The program ended with " & Program.ExitCode & ":" & vbLf & Output & Errors)
            Return Output
        End Using
    End Function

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
    ''' Answers the next message box with the button of that text; the function gives its message.
    ''' </summary>
    Public Function WhenMessageShown(ByVal ButtonText As String) As Func(Of String)
        Dim Message As String = Nothing
        WhenShown(Function(OpenForm) OpenForm.GetType().Name = "MessageBoxForm",
                  Sub(Box)
                      Message = CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
                      Box.Controls.OfType(Of Button)().First(Function(BoxButton) BoxButton.Text = ButtonText).PerformClick()
                  End Sub)
        Return Function() Message
    End Function

    ''' <summary>
    ''' A key pressed on a form, raised as Windows Forms raises it.
    ''' </summary>
    Public Sub Press(ByVal Target As Form, ByVal Key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {New KeyEventArgs(Key)})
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

End Module
