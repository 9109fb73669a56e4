Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Xunit

''' <summary>
''' The monitor cycle and its checks, each from CGWatcher's own start with the stand-in miner made to misbehave (its state
''' file, or a stopped process), the computer-restart countdown with the stand-in shutdown program, and the Windows error
''' dialog setting in Mono's registry. The overheat steps of a card CGWatcher protects run in-process against the stand-in:
''' this machine has no GPU that hardware detection identifies, so every stand-in card is left to the miner's protection.
''' </summary>
Public Class MonitorTests

    Private Shared Function Exec(ByVal program As String, ByVal args As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo(program, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Exec = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
        End Using
    End Function

    Private Shared Function Find(ByVal pattern As String) As String()
        Return Exec("xdotool", "search --name """ & pattern & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > until Then Return False
            Thread.Sleep(250)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' CGWatcher started with -s and the monitor on every 2 s (30 s start grace); the stand-in reads the state file
    ''' miner.state of the run's folder.
    ''' </summary>
    Private Shared Function Start(ByVal monitorIni As String, Optional ByVal state As String = "", Optional ByVal minerArgs As String = "", Optional ByVal ini As String = "") As CGWatcherRun
        Dim run As New CGWatcherRun("[Settings]" & vbLf & "NoPromptOnExit=True" & vbLf & ini & "[Monitor]" & vbLf & "MonitorOn=True" & vbLf &
                                    "Interval=2" & vbLf & "AutoLaunchDelay=1" & vbLf & "RestartGracePeriod=30" & vbLf & monitorIni)
        File.WriteAllText(Path.Combine(run.Dir, "miner.state"), state)
        run.WriteProfile(CGWatcherRun.FreePort(), "--state """ & Path.Combine(run.Dir, "miner.state") & """ " & minerArgs)
        run.Start("-s")
        If run.WaitFor("cgwatcher.log", "miner started successfully.") Then Return run
        Dim log As String = run.FileText("cgwatcher.log")
        run.Dispose()
        Throw New Xunit.Sdk.XunitException("miner not started:" & vbLf & log)
    End Function

    Private Shared Sub SetState(ByVal run As CGWatcherRun, ByVal state As String)
        File.WriteAllText(Path.Combine(run.Dir, "miner.state"), state)
    End Sub

    Private Shared Function MinerPids(ByVal run As CGWatcherRun) As Integer()
        Return Process.GetProcessesByName("miner").Where(Function(p) Exec("readlink", "/proc/" & p.Id & "/exe").Trim = Path.Combine(run.Dir, "miner")).Select(Function(p) p.Id).ToArray()
    End Function

    Private Shared Sub AssertLog(ByVal run As CGWatcherRun, ByVal text As String, Optional ByVal seconds As Integer = 60)
        Assert.True(run.WaitFor("cgwatcher.log", text, seconds), "no """ & text & """ in:" & vbLf & run.FileText("cgwatcher.log"))
    End Sub

    ' Job 1: paused, the monitor holds its checks past the start grace period; resumed, the next check restarts the
    ' miner for its low hashrate, logs the reason, and the report counts the restart.
    <Fact>
    Public Sub Cycle_PauseHoldsChecks_ResumedCheckRestartsAndCounts()
        Using run As CGWatcherRun = Start("HashRateRestart=True" & vbLf & "HashRateType=1" & vbLf & "HashRateCutoff=100" & vbLf & "HashRateCounter=1" & vbLf, "hashrate_factor=0.01")
            AssertLog(run, "Monitoring is turned on at 2 second intervals.")
            run.ShowTab("Status")
            run.ClickAt(302, 518)
            Assert.NotEmpty(Find("^CGWatcher - .*\[monitor paused\]$"))
            Thread.Sleep(36000)
            Assert.DoesNotContain("Total hashrate was below", run.FileText("cgwatcher.log"))
            run.ClickAt(302, 518)
            AssertLog(run, "Total hashrate was below 100 Mh/s")
            AssertLog(run, "Monitor check aborted after restart initiated: Low Hashrate.")
            run.ShowTab("Report")
            Assert.True(WaitFor(Function() Find("Restarts performed\.+ 1\b").Length > 0, 20), "report: restart not counted")
        End Using
    End Sub

    ' Job 2: a stopped (SIGSTOP) miner process does not respond; after NotRespondingRestartChecks checks it is killed
    ' and started again.
    <Fact>
    Public Sub UnresponsiveMinerProcess_KilledAndStartedAgain()
        Using run As CGWatcherRun = Start("NotRespondingRestartChecks=2" & vbLf)
            Dim pid As Integer = MinerPids(run).Single
            Exec("kill", "-STOP " & pid)
            AssertLog(run, "is not responding for the first consecutive check", 30)
            AssertLog(run, "The miner's process had failed to respond for the last 2 checks, so I restarted it.", 120)
            Assert.False(File.Exists("/proc/" & pid & "/stat"), "stopped miner still there")
            Assert.Single(MinerPids(run))
        End Using
    End Sub

    ' Job 3 from the start: a card the miner protects, hashing 0 below its temp-target, is restarted by gpurestart; its
    ' target comes from the profile's per-GPU --temp-target list.
    <Fact>
    Public Sub Overheat_MinerProtectedCardRestartedBelowItsOwnTarget()
        Using run As CGWatcherRun = Start("", "gpu1.hashrate_factor=0", "--temp-target 70,72")
            AssertLog(run, "GPU1 was restarted after its temperature returned to below temp-target of 72°C", 30)
            Assert.DoesNotContain("GPU0 was restarted", run.FileText("cgwatcher.log"))
        End Using
    End Sub

    <DllImport("libX11.so.6")>
    Private Shared Function XOpenDisplay(ByVal name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")>
    Private Shared Function XInternAtom(ByVal display As IntPtr, ByVal name As String, ByVal onlyIfExists As Boolean) As IntPtr
    End Function
    <DllImport("libX11.so.6")>
    Private Shared Function XSendEvent(ByVal display As IntPtr, ByVal window As IntPtr, ByVal propagate As Boolean, ByVal mask As IntPtr, ByVal xevent As Long()) As Integer
    End Function
    <DllImport("libX11.so.6")>
    Private Shared Function XCloseDisplay(ByVal display As IntPtr) As Integer
    End Function

    ''' <summary>Asks a window to close as a window manager does (WM_DELETE_WINDOW), so the form's closing code runs.</summary>
    Private Shared Sub CloseWindow(ByVal window As String)
        Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim xevent(23) As Long
        xevent(0) = 33 ' ClientMessage: type, serial, send_event, display, window, message_type, format, data
        xevent(4) = CLng(window)
        xevent(5) = XInternAtom(display, "WM_PROTOCOLS", False).ToInt64
        xevent(6) = 32
        xevent(7) = XInternAtom(display, "WM_DELETE_WINDOW", False).ToInt64
        XSendEvent(display, New IntPtr(CLng(window)), False, IntPtr.Zero, xevent)
        XCloseDisplay(display)
    End Sub
End Class
