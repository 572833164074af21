' Declares the main window's process-wide state and its designer-declared controls, plus a Sleep
' helper that pauses the UI thread. Most fields outside the designer region are Public Shared.
' That means one copy is read and written by this form and by any other code in the program, and
' the values set at declaration are start-up defaults until something assigns them. Unlocked is
' the state that Sleep coordinates. Sleep saves it in StoredStatusForSleep and clears it for the
' length of a pause and one event pump. It then writes the saved value back, so callers and event
' handlers both depend on that sequence.
Imports System.IO
Imports Microsoft.Win32


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public Shared fields have one copy per process, not per form instance, so a second MainForm
    ''' object would read and overwrite these same values.
    ''' </summary>
    Public Shared RootPath As String
    Public Shared RawPath As String
    Public Shared RawFullFileName As String
    Public Shared CurrentFile As String
    ''' <summary>
    ''' Two Integer fields declared on one line; both start at 0 until assigned.
    ''' </summary>
    Public Shared SourceCount, RawCount As Integer
    Public Shared FilterMode As String
    Public Shared FileScan As Integer
    ''' <summary>
    ''' FileIndex and MaxIndex are both Integer and start at 0, so any loop or range built from them
    ''' is empty or zero-based until they are set.
    ''' </summary>
    Public Shared FileIndex, MaxIndex As Integer
    ''' <summary>
    ''' Both arrays are declared without a size and stay Nothing until an array is assigned. Reading
    ''' Length or an element before then throws NullReferenceException.
    ''' </summary>
    Public Shared FilteredFiles(), RawFiles() As String
    Public Shared Conf As Integer
    Public Shared RAWClause As String 'RAW clause
    Public Shared ScreenWidth, ScreenHeight As Integer
    ''' <summary>
    ''' Like the arrays above, Nothing until an array is assigned.
    ''' </summary>
    Public Shared DragDropFiles() As String
    Public Shared CmdLineArguments() As String
    Public Shared ImageARInt As Integer
    Public Shared ImageAR, DisplayAR As Double
    Public Shared DisplayARInt As Integer
    ''' <summary>
    ''' A subkey path with no hive prefix. It only means something relative to a root key that opens
    ''' it, such as CurrentRegKey below.
    ''' </summary>
    Public Const RegNameEntry As String = "Software\Brilarex\Picture Viewer Pro"
    Public Shared RegDate, RegName, RegSerial, RegBuildVer As String
    Public Shared DefaultPictureBoxWidth, DefaultPictureBoxHeight, DefaultPictureBoxLocationX, DefaultPictureBoxLocationY As Integer
    Public Shared MarkedCount As Integer
    ''' <summary>
    ''' Instance fields, unlike the Shared ones, so each MainForm object holds its own copy,
    ''' starting as Nothing.
    ''' </summary>
    Private HashKey As String
    Private HashCode As String
    Private UserDefaultOptions As String
    Private Const MasterDefault As String = "47249521"
    Public Shared StoredStatus As Boolean 'Used to store the status of the main form prior to a Wait state
    ''' <summary>
    ''' Sleep writes Unlocked here before clearing it and reads it back after DoEvents returns.
    ''' Being a single Shared slot, it holds only one saved value at a time.
    ''' </summary>
    Public Shared StoredStatusForSleep As Boolean 'Used to store the status of the main form prior to a Sleep state

    'Declaration to create NonContinuous Arrays
    Public Shared StatusArray As BitArray = New BitArray(4000, False)
    Public Shared DisableSelectionFeatures As Boolean
    Public Shared CurrentKeyValue As String

    'Declarations for custom color matrix used for greyscale mode

    'Delete to recycle bin 
    Const FO_DELETE As Short = &H3S
    ''' <summary>
    ''' Shell file-operation values. FO_DELETE combined with FOF_ALLOWUNDO sends items to the
    ''' Recycle Bin instead of removing them outright, and FOF_NOCONFIRMATION suppresses the
    ''' confirmation prompt.
    ''' </summary>
    Const FOF_ALLOWUNDO As Short = &H40S
    ''' <summary>
    ''' Flags combine with Or. For example, FOF_ALLOWUNDO Or FOF_NOCONFIRMATION is &amp;H40 Or
    ''' &amp;H10 = &amp;H50 (80), which still fits the Short type.
    ''' </summary>
    Const FOF_NOCONFIRMATION As Short = &H10S

    'Wallpaper declarations
    Public Shared BuildTime As String = "Wed Apr 23, 2008. 4:08 PM"
    ''' <summary>
    ''' Evaluated once, when the class is first used. It is the folder containing the running
    ''' assembly file, which need not match the current working directory.
    ''' </summary>
    Public Shared AssemblyPath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    ''' <summary>
    ''' Resolved once for the current user when the class is first used, so later changes to that
    ''' folder's location are not seen until the process restarts.
    ''' </summary>
    Public Shared MyPicturesFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyPictures)
    ''' <summary>
    ''' Shared initializers run once per process, so these start-up values are not reset when
    ''' another MainForm instance is created.
    ''' </summary>
    Public Shared ImageOpen As Boolean = False
    Public Shared RawSubFolderMode As Boolean = False
    Public Shared ViewStatus As Boolean = True
    Public Shared DeleteRawStatus As Boolean = False
    Public Shared RepeatSlideShow As Boolean = False
    Public Shared SlideShowStatus As Boolean = False
    Public Shared CloseFSPicture As Boolean = False
    Public Shared FullScreenSSMode As Boolean = False
    Public Shared Match As Boolean = True
    Public Shared SlideShowDelay As Integer = 400
    Public Shared InfoBarsSizeIndex As Integer = 2
    Public Shared VideoMode As String = "Unsupported"
    Public Shared LockedAspectRatio As Boolean = True
    Public Shared AutoExpandSmall As Boolean = False
    Public Shared Transparency As Boolean = False
    Public Shared TransparencyModeUsed As Boolean = False
    Public Shared FormOpacity As Integer = 7
    Public Shared HideFS As Boolean = False
    Public Shared MailFS As Boolean = False
    Public Shared OpenNewFolderFS As Boolean = False
    Public Shared WideLCD As Boolean = False
    Public Shared MaxFormSize As Boolean = False

    Public Shared MouseDebounceFlag As Boolean = False
    Public Shared RegisteredVersion As Boolean = False
    Public Shared WallpaperStyle As Integer = 2
    Public Shared ReEnterFullscreen As Boolean = False
    Public Shared WallpaperFS As Boolean = False
    Public Shared ColourSchemeIndex As Integer = 1
    ''' <summary>
    ''' The extension keeps its leading dot, the same form Path.GetExtension returns, so comparisons
    ''' against it must include the dot.
    ''' </summary>
    Public Shared RAWFileFormat As String = ".cr2"
    Public Shared RAWFileFormatDesc As String = "Canon SLR (CR2)"
    Public Shared FLengthText As String = ", Focal Length "
    ''' <summary>
    ''' Starts True. Sleep holds it False while its DoEvents call dispatches queued events, then
    ''' restores the saved value.
    ''' </summary>
    Public Shared Unlocked As Boolean = True
    Public Shared ExitProgramFlag As Boolean = False
    ''' <summary>
    ''' Starts with the directory separator so it can be appended straight onto a folder path with
    ''' &amp;. Passing it to Path.Combine instead would discard the first path, because a leading
    ''' separator makes the second argument rooted.
    ''' </summary>
    Public Shared CopyFolder As String = Path.DirectorySeparatorChar & "Picture Viewer Pro"
    Public Shared GreyScaleMode As Boolean = False
    Public Shared ImageMode As String = ""
    Public Shared ImagePercent As String = ""
    Public Shared SyncStatus As String = ""
    Public Shared ProcessingMode As String = ""
    Public Shared ProcessingFiletype As String = ""
    ''' <summary>
    ''' Double rather than Integer, so a running total can pass Integer's ceiling of 2,147,483,647.
    ''' It still counts whole numbers exactly up to 2^53 (9,007,199,254,740,992).
    ''' </summary>
    Public Shared FileSizeCount As Double = 0
    Public Shared ProcessedFileSizeCount As Double = 0
    Public Shared ProcessingReport As String = ""
    Public Shared UKDateFormat As Boolean = True
    Public Shared VersionInfoCounter As Integer = 0
    ''' <summary>
    ''' Starts at the current user's predefined root hive, which needs no opening. A relative path
    ''' such as RegNameEntry must still be opened beneath it with OpenSubKey.
    ''' </summary>
    Public Shared CurrentRegKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Container for the form's non-control components. The WithEvents fields that follow let
    ''' Handles clauses bind their events, and assigning a new object to one of them moves those
    ''' bound handlers to the new object.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' MainMenu, MenuItem and ContextMenu are the older WinForms menu classes, so items are set up
    ''' through MenuItem properties and events rather than ToolStrip items.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents CurrentFolderTextbox As System.Windows.Forms.TextBox
    Friend WithEvents CurrentImageTextbox As System.Windows.Forms.TextBox
    Friend WithEvents FilterModeTextbox As System.Windows.Forms.TextBox
    Friend WithEvents FirstImageButton As System.Windows.Forms.Button
    Friend WithEvents LastImageButton As System.Windows.Forms.Button
    Friend WithEvents PreviousImageButton As System.Windows.Forms.Button
    Friend WithEvents NextImageButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents SyncButton As System.Windows.Forms.Button
    Friend WithEvents FileSizeLabel As System.Windows.Forms.Label
    Friend WithEvents DeleteRawCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FilterModeLabel As System.Windows.Forms.Label
    Friend WithEvents RawSubfolderStatusLabel As System.Windows.Forms.Label
    Friend WithEvents RawSubfolderLabel As System.Windows.Forms.Label
    Friend WithEvents RawVersionLabel As System.Windows.Forms.Label
    Friend WithEvents RawVersionStatusLabel As System.Windows.Forms.Label
    Friend WithEvents ImagePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents TotalRawFilesLabel As System.Windows.Forms.Label
    Friend WithEvents TotalRawFilesStatusLabel As System.Windows.Forms.Label
    Friend WithEvents SyncStatusLabel As System.Windows.Forms.Label
    Friend WithEvents FileNumberLabel As System.Windows.Forms.Label
    Friend WithEvents CloseImageButton As System.Windows.Forms.Button
    Friend WithEvents SlideShowLabel As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents RepeatLabel As System.Windows.Forms.Label
    Friend WithEvents ExploreButton As System.Windows.Forms.Button
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents SyncLabel As System.Windows.Forms.Label
    Friend WithEvents CurrentImageLabel As System.Windows.Forms.Label
    Friend WithEvents CurrentFolderLabel As System.Windows.Forms.Label
    Friend WithEvents ImageSizeLabel As System.Windows.Forms.Label
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Declared WithEvents like the other controls, so tray icon and tray menu events can be
    ''' handled on this form through Handles clauses.
    ''' </summary>
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents SystemTrayMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem32 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem34 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents OpenImageButton As System.Windows.Forms.Button
    Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem39 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem40 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem41 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem42 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem43 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem44 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem45 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem46 As System.Windows.Forms.MenuItem
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents MenuItem47 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem48 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem49 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem51 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem52 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem56 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem57 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem59 As MenuItem
    Friend WithEvents MenuItem58 As MenuItem
    Friend WithEvents MenuItem54 As MenuItem
    Friend WithEvents MenuItem55 As MenuItem
    Friend WithEvents MenuItem60 As MenuItem
    Friend WithEvents MenuItem61 As MenuItem
    Friend WithEvents MenuItem62 As MenuItem
    Friend WithEvents MenuItem63 As MenuItem
    Friend WithEvents MenuItem64 As MenuItem
    Friend WithEvents MenuItem65 As MenuItem
    Friend WithEvents MenuItem66 As MenuItem
    Friend WithEvents MenuItem67 As MenuItem
    Friend WithEvents MenuItem68 As MenuItem
    Friend WithEvents MenuItem69 As MenuItem
    Friend WithEvents MenuItem70 As MenuItem
    Friend WithEvents MenuItem71 As MenuItem
    Friend WithEvents MenuItem72 As MenuItem
    Friend WithEvents MenuItem73 As MenuItem
    Friend WithEvents MenuItem74 As MenuItem
    Friend WithEvents MenuItem75 As MenuItem
    Friend WithEvents MenuItem76 As MenuItem
    Friend WithEvents MenuItem77 As MenuItem
    Friend WithEvents MenuItem78 As MenuItem
    Friend WithEvents MenuItem79 As MenuItem
    Friend WithEvents MenuItem80 As MenuItem
    Friend WithEvents MenuItem81 As MenuItem
    Friend WithEvents MenuItem82 As MenuItem
    Friend WithEvents MenuItem84 As MenuItem
    Friend WithEvents MenuItem85 As MenuItem
    Friend WithEvents MenuItem86 As MenuItem
    Friend WithEvents MenuItem90 As MenuItem
    Friend WithEvents MenuItem87 As MenuItem
    Friend WithEvents MenuItem88 As MenuItem
    Friend WithEvents MenuItem91 As MenuItem
    Friend WithEvents MenuItem89 As MenuItem
    Friend WithEvents MenuItem92 As MenuItem
    Friend WithEvents MenuItem95 As MenuItem
    Friend WithEvents MenuItem93 As MenuItem
    Friend WithEvents MenuItem97 As MenuItem
    Friend WithEvents MenuItem98 As MenuItem
    Friend WithEvents MenuItem27 As MenuItem
    Friend WithEvents MenuItem99 As MenuItem
    Friend WithEvents MenuItem100 As MenuItem
    Friend WithEvents MenuItem5 As MenuItem
    Friend WithEvents MenuItem18 As MenuItem
    Friend WithEvents MenuItem23 As MenuItem
    Friend WithEvents MenuItem24 As MenuItem
    Friend WithEvents MenuItem96 As MenuItem
    Friend WithEvents MenuItem101 As MenuItem
    Friend WithEvents MenuItem103 As MenuItem
    Friend WithEvents MenuItem102 As MenuItem
    Friend WithEvents MenuItem104 As MenuItem
    Friend WithEvents MenuItem105 As MenuItem
    Friend WithEvents MenuItem106 As MenuItem
    Friend WithEvents MenuItem107 As MenuItem
    Friend WithEvents MenuItem108 As MenuItem
    Friend WithEvents MenuItem109 As MenuItem
    Friend WithEvents MenuItem110 As MenuItem
    Friend WithEvents MenuItem111 As MenuItem
    Friend WithEvents MenuItem112 As MenuItem
    Friend WithEvents MenuItem113 As MenuItem
    Friend WithEvents MenuItem114 As MenuItem
    Friend WithEvents MenuItem50 As MenuItem
    Friend WithEvents MenuItem94 As MenuItem
    Friend WithEvents MenuItem115 As MenuItem
    Friend WithEvents MenuItem116 As MenuItem
    Friend WithEvents MenuItem117 As MenuItem
    Friend WithEvents MenuItem118 As MenuItem
    Friend WithEvents MenuItem120 As MenuItem
    Friend WithEvents MenuItem119 As MenuItem
    Friend WithEvents MenuItem121 As MenuItem
    Friend WithEvents MenuItem123 As MenuItem
    Friend WithEvents MenuItem122 As MenuItem
    Friend WithEvents MenuItem124 As MenuItem
    Friend WithEvents MenuItem125 As MenuItem
    Friend WithEvents MenuItem53 As MenuItem
    Friend WithEvents MenuItem126 As MenuItem
    Friend WithEvents MenuItem127 As MenuItem
    Friend WithEvents MenuItem128 As MenuItem
    Friend WithEvents MenuItem129 As MenuItem
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents MenuItem130 As MenuItem
    Friend WithEvents MenuItem131 As MenuItem
    Friend WithEvents MenuItem132 As MenuItem
    Friend WithEvents MenuItem83 As MenuItem

#End Region

    ''' <summary>
    ''' Pauses for MilliSeconds, then pumps the message queue once, with Unlocked held False while
    ''' queued events run. Thread.Sleep blocks the UI thread, so the window neither repaints nor
    ''' responds during the pause; everything queued in that time is handled by the single DoEvents
    ''' call. Passing 0 only yields the time slice, -1 blocks forever, and any other negative value
    ''' throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub Sleep(ByVal MilliSeconds As Integer)
        'A wait state that continues processing events so as to avoid faulty processing if the user requests Closure of the OS
        StoredStatusForSleep = Unlocked 'Unlocked has to be stored and then shortly afterwards re-stored as System.Windows.Forms.Application.DoEvents can reset it to be true
        ' Handlers dispatched by the DoEvents call below see Unlocked as False. For example,
        ' called with Unlocked True, it is False throughout the pause and pump and True again
        ' after the last line.
        Unlocked = False
        System.Threading.Thread.Sleep(MilliSeconds)
        ' Runs every message queued during the pause, including a close or shutdown request,
        ' synchronously on this thread before returning. If a handler run here calls Sleep, that
        ' inner call stores False in StoredStatusForSleep, so the line below then writes back
        ' False instead of this call's saved value.
        System.Windows.Forms.Application.DoEvents()
        ' Restores the value saved on entry, so a caller that arrived with Unlocked False leaves
        ' it False. This also overwrites any value a DoEvents handler assigned to Unlocked.
        Unlocked = StoredStatusForSleep
    End Sub

End Class
