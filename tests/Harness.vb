' Test runner: runs every Public Sub named Test* of the modules in this assembly against the
' program's own forms, in-process, and ends with the line "N passed, N failed".
' An argument runs only the tests whose module or name contains it.
Imports System.Reflection
Imports System.Threading

Public Module Harness
    ' Text of every message box shown during the current test, in order.
    Public Messages As New List(Of String)
    ' Chooses the button for a message box from its text; the default presses OK / Yes.
    Public Answer As Func(Of String, DialogResult)
    ' Called on every tick for each other open form (file dialogs, input boxes).
    Public FormHandler As Action(Of Form)
    Private WithEvents Watcher As System.Windows.Forms.Timer
    Private TestStarted As Date
    Private CurrentTest As String = ""
    Private Passed As Integer
    Private Failed As Integer

    <STAThread>
    Function Main(args As String()) As Integer
        Watcher = New System.Windows.Forms.Timer With {.Interval = 100}
        Watcher.Start()
        Dim dog As New Thread(AddressOf WatchDog) With {.IsBackground = True}
        dog.Start()
        For Each t In Assembly.GetExecutingAssembly().GetTypes().OrderBy(Function(x) x.Name)
            For Each m In t.GetMethods(BindingFlags.Public Or BindingFlags.Static).Where(Function(x) x.Name.StartsWith("Test")).OrderBy(Function(x) x.MetadataToken)
                Dim name As String = t.Name & "." & m.Name
                If args.Length > 0 AndAlso Not args.Any(Function(a) name.Contains(a)) Then Continue For
                Messages.Clear()
                Answer = Nothing
                FormHandler = Nothing
                CurrentTest = name
                TestStarted = Now
                Try
                    m.Invoke(Nothing, Nothing)
                    Passed += 1
                    Console.WriteLine("PASS " & name)
                Catch ex As Exception
                    Dim e As Exception = If(ex.InnerException, ex)
                    Failed += 1
                    Console.WriteLine("FAIL " & name & ": " & e.Message & vbLf & e.StackTrace)
                    If Messages.Count > 0 Then Console.WriteLine("  messages: " & String.Join(" | ", Messages))
                End Try
                CloseApp()
            Next
        Next
        StopLogger()
        Console.WriteLine(Passed & " passed, " & Failed & " failed")
        ' Mono's shutdown now and then aborts in libgdiplus while it finalizes fonts ("free(): invalid
        ' next size"); the result is known by now, so the process ends at once with it.
        Console.Out.Flush()
        ExitNow(If(Failed = 0, 0, 1))
        Return If(Failed = 0, 0, 1)
    End Function

    Private Declare Sub ExitNow Lib "libc" Alias "_exit" (ByVal status As Integer)

    ' Ends the run when one test hangs in a modal loop that nothing answers.
    Private Sub WatchDog()
        Do
            Thread.Sleep(1000)
            If CurrentTest <> "" AndAlso (Now - TestStarted).TotalSeconds > 300 Then
                Console.WriteLine("FAIL " & CurrentTest & ": hung; messages: " & String.Join(" | ", Messages))
                Console.WriteLine(Passed & " passed, " & (Failed + 1) & " failed")
                StopLogger()
                Environment.Exit(1)
            End If
        Loop
    End Sub

    Private Sub Watcher_Tick(sender As Object, e As EventArgs) Handles Watcher.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                If f.Tag IsNot Nothing Then Continue For
                f.Tag = "answered"
                Dim text As String = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                Messages.Add(text)
                Dim r As DialogResult = If(Answer Is Nothing, DialogResult.OK, Answer(text))
                Dim buttons = CType(f.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), MessageBoxButtons)
                If r = DialogResult.OK AndAlso buttons = MessageBoxButtons.YesNo Then r = DialogResult.Yes
                f.DialogResult = r
            ElseIf FormHandler IsNot Nothing Then
                FormHandler(f)
            End If
        Next
    End Sub

    ' Answers Yes to the message boxes whose text contains yes, No to the others.
    Public Function YesTo(yes As String) As Func(Of String, DialogResult)
        Return Function(t) If(t.Contains(yes), DialogResult.Yes, DialogResult.No)
    End Function

    Public Sub Pump(ms As Integer)
        Dim sw = Stopwatch.StartNew()
        While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Thread.Sleep(5)
        End While
    End Sub

    Public Sub WaitFor(cond As Func(Of Boolean), seconds As Integer, what As String)
        Dim sw = Stopwatch.StartNew()
        While Not cond()
            If sw.Elapsed.TotalSeconds > seconds Then Throw New Exception("timed out waiting for " & what)
            Application.DoEvents()
            Thread.Sleep(5)
        End While
    End Sub

    Public Sub Check(cond As Boolean, what As String)
        If Not cond Then Throw New Exception("check failed: " & what)
    End Sub

    Public Sub WaitMessage(part As String, seconds As Integer)
        WaitFor(Function() Messages.Any(Function(m) m.Contains(part)), seconds, "message " & part)
    End Sub

    Public ReadOnly Property IniPath As String
        Get
            Return Path.Combine(Application.CommonAppDataPath, "setting.ini")
        End Get
    End Property

    Public ReadOnly Property RepoRoot As String
        Get
            Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), ".."))
        End Get
    End Property

    ' The program's end of the cradle link; CRADLE_PORT lets runs side by side use their own.
    Public ReadOnly Property CradlePort As String
        Get
            Return If(Environment.GetEnvironmentVariable("CRADLE_PORT"), "/dev/ttyUSB0")
        End Get
    End Property

    ' setting.ini pointing the program at the cradle link (manual search).
    Public Sub WriteSettings(Optional port As String = Nothing, Optional dir As String = "/tmp")
        If port Is Nothing Then port = CradlePort
        File.WriteAllText(IniPath, "[Setting]" & vbLf & "HowPortSearch=1" & vbLf & "DeviceName=USB Serial Port" & vbLf &
                          "ComPort=" & port & vbLf & "DeltaAirRun=0" & vbLf & "Baurate=1200" & vbLf & "BaurateCheck=0" & vbLf &
                          "IniDirectory=" & dir & vbLf)
    End Sub

    ' Starts the cradle link and the logger stand-in with the given options, and points setting.ini at it.
    Public Sub StartLogger(ParamArray options As String())
        Shell("stubs/cradle.sh start " & String.Join(" ", options))
        WriteSettings()
    End Sub

    ' The stand-in's notes (the frames it received) from its cradle folder.
    Public Function LoggerLog() As String
        Dim dir = If(Environment.GetEnvironmentVariable("CRADLE_DIR"), "/tmp/cradle-" & Path.GetFileName(CradlePort))
        Return File.ReadAllText(Path.Combine(dir, "logger.log"))
    End Function

    Public Sub StopLogger()
        Shell("stubs/cradle.sh stop")
    End Sub

    Private Sub Shell(command As String)
        Dim p = Process.Start(New ProcessStartInfo("bash", command) With {.WorkingDirectory = RepoRoot, .UseShellExecute = False})
        p.WaitForExit()
    End Sub

    ' Shows the program's main form, its own default instance, as the start does.
    Public Function StartMain() As frmMain
        Dim main = EVNOTRO.My.MyProject.Forms.frmMain
        main.Show()
        Pump(300)
        Return main
    End Function

    ' Clicks 接続 and waits until polling shows the logger's serial number.
    Public Function Connect() As frmMain
        Dim main = StartMain()
        main.mnuConnect.PerformClick()
        WaitFor(Function() main.mnuConnect.Text = "切断" AndAlso main.lblSerial.Text <> "-" AndAlso main.lblNowPress.Text <> "-", 60, "connect")
        Return main
    End Function

    ' Drops every form of the program, so that the next test starts it afresh.
    Public Sub CloseApp()
        Answer = Function(t) DialogResult.Yes
        Dim main = EVNOTRO.My.MyProject.Forms.m_frmMain
        If main IsNot Nothing AndAlso Not main.IsDisposed Then
            If main.FM_SD IsNot Nothing AndAlso main.FM_SD.srlSenser.IsOpen Then main.FM_SD.srlSenser.Close()
        End If
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        If main IsNot Nothing Then
            For Each f As Form In {main.FM_SD, main.FM_PC, main.FM_MS, main.FM_SC, main.FM_SDIG}
                If f IsNot Nothing Then f.Dispose()
            Next
        End If
        EVNOTRO.My.MyProject.Forms.frmMain = Nothing
        Pump(100)
    End Sub
End Module
