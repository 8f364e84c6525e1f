Imports System.Windows.Forms
Imports System.Threading
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Begins behind the licence check: a temporary application data folder, the program's registry
''' section, the folders SqrotInit makes, then the steps SqrotInit takes after the check.
''' It never creates userinfo.mdb or a key. Modal boxes that a job raises are answered with their
''' default (closed) and recorded in Dialogs, so a test can see them and never hangs.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Public Shared ReadOnly Dialogs As New List(Of String)
    Private Shared Started As Boolean
    Private Shared Watcher As Threading.Timer
    Private Shared SeenTicks As New Dictionary(Of Form, Integer)

    Public Sub New()
        If Started Then Return
        Started = True
        Watcher = New Threading.Timer(AddressOf CloseModalBoxes, Nothing, 300, 300)
        ' Idle web connections are let go after a second, so their timers are gone by the end of the run.
        Net.ServicePointManager.MaxServicePointIdleTime = 1000
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "sqrot-tests-" & Guid.NewGuid.ToString("N")) & "\"
        Directory.CreateDirectory(Folder)
        RegistryX.RegistryInitialize("SQROT2", "Startup")
        AppDataFolder = Folder
        For I = 1 To MAX_NUMBER_OF_TIPS
            TipDataRec(I).Initialize()
        Next
        DatabaseFolder = FolderAndFilename(AppDataFolder, PROGRAM_NAME) & "\"
        FolderCreate(DatabaseFolder)
        MdbFolder = FolderAndFilename(AppDataFolder, "MDB\")
        FolderCreate(MdbFolder)
        FaqDatabase = New clsFaqDatabase
        FaqDatabase.DatabaseOpen(FolderAndFilename(MdbFolder, FAQ_DATABASE_FILENAME))
        ExceptionLogFileInitialize(FolderAndFilename(AppDataFolder, "SqrotErrorLog.txt"))
        BarCodeInitData()
        CardPathname = FolderAndFilename(AppDataFolder, CARD_FILENAME)
        DateFormatGrid = "MM/dd/yyyy"
        TimeFormatGrid = "HH:mm"
        GenTipMaxOptimizationNumberOfSeconds = 3
        ' The main window is loaded (not shown, so SqrotInit never runs) before the database opens, as at start.
        GetType(Form).GetMethod("OnLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(MainWindow(), {EventArgs.Empty})
        RotationDatabaseOpen("")
        DancerFlags = New clsDancerFlags
    End Sub

    ''' <summary>The program's own main window (the default frmMain that RotationDatabaseOpen updates).</summary>
    Friend Shared Function MainWindow() As frmMain
        Dim Forms As Object = GetType(frmMain).Assembly.GetType("My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Return CType(Forms.GetType().GetProperty("frmMain").GetValue(Forms), frmMain)
    End Function

    ''' <summary>Closes each modal box a job opened, keeping its caption and text.</summary>
    Private Shared Sub CloseModalBoxes(State As Object)
        Try
            Dim Current As New Dictionary(Of Form, Integer)
            For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                If F.Modal AndAlso F.Visible Then
                    Dim Ticks As Integer = 0
                    SeenTicks.TryGetValue(F, Ticks)
                    Current(F) = Ticks + 1
                    ' A box is left up for about a second first, so a test's own answer comes before this
                    ' one, also when that answer loads the box and pumps messages meanwhile.
                    If Ticks < 3 Then Continue For
                    Dim Text As String = F.Text & ": " & String.Join(" ", F.Controls.Cast(Of Control).Select(Function(C) C.Text))
                    SyncLock Dialogs
                        Dialogs.Add(Text)
                    End SyncLock
                    F.BeginInvoke(New MethodInvoker(Sub() F.Close()))
                End If
            Next
            SeenTicks = Current
        Catch
        End Try
    End Sub

    ''' <summary>The error log the program writes through ExceptionMessage.</summary>
    Public Shared Function ErrorLog() As String
        Dim P As String = FolderAndFilename(AppDataFolder, "SqrotErrorLog.txt")
        Return If(File.Exists(P), File.ReadAllText(P), "")
    End Function

    ''' <summary>
    ''' At the end of the run the watcher ticks once more and stops, and the registry's pending
    ''' flushes and idle web connections' timers are let run, so the timer thread has no re-sort
    ''' left: Mono aborting it mid-sort as the test domain unloads hangs the run.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Watcher.Change(0, Timeout.Infinite)
        Thread.Sleep(3500)
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class
