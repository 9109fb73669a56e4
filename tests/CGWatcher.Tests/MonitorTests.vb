Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Xunit
Imports CGWatcher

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

    ' CGWatcher started with -s, the monitor on every 2 s (30 s start grace); the stand-in reads miner.state beside it.
    Private Shared Function Start(ByVal monitorIni As String, Optional ByVal state As String = "", Optional ByVal minerArgs As String = "", Optional ByVal ini As String = "", Optional ByVal args As String = "-s") As CGWatcherRun
        Dim run As New CGWatcherRun("[Settings]" & vbLf & "NoPromptOnExit=True" & vbLf & ini & "[Monitor]" & vbLf & "MonitorOn=True" & vbLf &
                                    "Interval=2" & vbLf & "AutoLaunchDelay=1" & vbLf & "RestartGracePeriod=30" & vbLf & monitorIni)
        SetState(run, state)
        run.WriteProfile(CGWatcherRun.FreePort(), "--state """ & Path.Combine(run.Dir, "miner.state") & """ " & minerArgs)
        run.Start(args)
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

    ' Job 1: paused at once, the monitor holds its checks while the miner runs past its restart time (restart every
    ' 0.01 hour, i.e. after a whole minute); resumed, the next check restarts the miner, logs the reason, and the report
    ' counts the restart. Job 8's restart every X hours.
    <Fact>
    Public Sub Cycle_PauseHoldsChecks_ResumedCheckRestartsAndCounts()
        Using run As CGWatcherRun = Start("HoursRestart=True" & vbLf & "HoursRestartValue=0.01" & vbLf)
            AssertLog(run, "Monitoring is turned on at 2 second intervals.")
            run.ShowTab("Status")
            run.ClickAt(302, 518)
            Assert.NotEmpty(Find("^CGWatcher - .*\[monitor paused\]$"))
            Thread.Sleep(64000)
            Assert.DoesNotContain("continuously mining", run.FileText("cgwatcher.log"))
            run.ClickAt(302, 518)
            AssertLog(run, "has been continuously mining for", 20)
            AssertLog(run, "Monitor check aborted after restart initiated: Regular restart.")
            run.ShowTab("Report")
            Assert.True(CGWatcherRun.WaitFor(Function() Find("Restarts performed\.+ 1\b").Length > 0, 20), "report: restart not counted")
        End Using
    End Sub

    ' Job 2: a stopped (SIGSTOP) miner process does not respond; after NotRespondingRestartChecks checks it is killed
    ' and started again.
    <Fact>
    Public Sub UnresponsiveMinerProcess_KilledAndStartedAgain()
        Using run As CGWatcherRun = Start("NotRespondingRestartChecks=2" & vbLf)
            ' A running miner responds: the first check passes, and the next ones wait out the 30 s after its start.
            AssertLog(run, "Monitor.Check skipped due to being within 30 seconds of miner start.")
            Assert.DoesNotContain("is not responding", run.FileText("cgwatcher.log"))
            Dim pid As Integer = MinerPids(run).Single
            Exec("kill", "-STOP " & pid)
            ' Each check of the stopped miner also waits out its API timeouts.
            AssertLog(run, "is not responding for the first consecutive check", 90)
            AssertLog(run, "The miner's process had failed to respond for the last 2 checks, so I restarted it.", 150)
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

    ' Job 4: the miner stops answering its API (noapi) after CGWatcher had access; past the grace period it is restarted.
    <Fact>
    Public Sub ApiAccessLost_MinerRestarted()
        Using run As CGWatcherRun = Start("PrivilegeLoss=True" & vbLf)
            Dim pid As Integer = MinerPids(run).Single
            SetState(run, "noapi=1")
            AssertLog(run, "I lost API access to a process in which I had it (PID: " & pid & "). Attempting to restart miner...")
            Assert.True(CGWatcherRun.WaitFor(Function() Not MinerPids(run).Contains(pid), 20))
        End Using
    End Sub

    Private Shared Function RequestsSince(ByVal length As Integer) As String
        Return CGWatcherRun.ShutdownRequests().Substring(length)
    End Function

    ' Jobs 5 and 10: the hashrate stays under the cutoff (100 Mh/s) past the grace period and the setting restarts the
    ' computer: frmShutdown counts down 10 s with its message, then Windows' restart program (the stand-in) is asked.
    <Fact>
    Public Sub LowHashrate_ComputerRestartCountsDownThenAsksShutdown()
        Dim before As Integer = CGWatcherRun.ShutdownRequests().Length
        Using run As CGWatcherRun = Start("HashRateRestart=True" & vbLf & "HashRateType=1" & vbLf & "HashRateCutoff=100" & vbLf &
                                          "HashRateCounter=2" & vbLf & "HashrateCutoffRestartType=1" & vbLf, "hashrate_factor=0.01")
            AssertLog(run, "but am inside the miner's startup grace period", 20)
            AssertLog(run, "Total hashrate was below 100 Mh/s (")
            AssertLog(run, "Preparing to perform computer restart in 10 seconds...", 5)
            Assert.True(CGWatcherRun.WaitFor(Function() Find("^Your computer will be restarted in: +[0-9]+ seconds\.$").Length > 0, 5), "no countdown")
            Assert.NotEmpty(Find("^Total hashrate was below 100 Mh/s .* for at least 4 seconds\.\.\.\.$"))
            Assert.DoesNotContain("shutdown", RequestsSince(before))
            AssertLog(run, "Attempting to restart computer, initiated Total hashrate", 15)
            Assert.True(CGWatcherRun.WaitFor(Function() RequestsSince(before).Contains("shutdown /r /t 0 /c Total hashrate was below 100 Mh/s ("), 5), RequestsSince(before))
            Assert.Contains(" /f", RequestsSince(before))
        End Using
    End Sub

    ' Job 10: a dead GPU with the computer-restart setting shows the 30 s countdown. Cancel hides it, no restart is
    ' asked, monitoring resumes and the miner is restarted instead. Let run, the restart is asked once, though a second
    ' GPU is dead too.
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub ComputerRestart_CanceledRestartsMinerInstead_AcceptedAskedOnce(ByVal cancel As Boolean)
        Dim before As Integer = CGWatcherRun.ShutdownRequests().Length
        Using run As CGWatcherRun = Start("AutoRestart=True" & vbLf & "SickDeadGPURestartType=1" & vbLf, If(cancel, "gpu1=dead", "gpu0=dead" & vbLf & "gpu1=dead"))
            AssertLog(run, "Preparing to perform computer restart in 30 seconds...")
            If cancel Then
                Assert.True(CGWatcherRun.WaitFor(Function() Find("^&Cancel$").Length > 0, 5))
                Exec("xdotool", "mousemove --window " & Find("^&Cancel$")(0) & " 10 10 click 1")
                AssertLog(run, "Restart canceled by user.", 5)
                AssertLog(run, "User canceled computer restart; restarting miner to resolve DEAD GPU1 issue...", 5)
                AssertLog(run, "Monitor check aborted after restart initiated: Sick or dead device.", 30)
                Assert.DoesNotContain("shutdown", RequestsSince(before))
            Else
                AssertLog(run, "Attempting to restart computer, initiated CGWatcher is restarting your computer as you requested because GPU0", 40)
                Thread.Sleep(5000)
                Assert.Single(Regex.Matches(run.FileText("cgwatcher.log"), "Preparing to perform computer restart"))
                Assert.Single(Regex.Matches(RequestsSince(before), "shutdown /r"))
            End If
        End Using
    End Sub

    ' Job 6: no share accepted (hashrate 0) for CheckShareCountMinutes (0.5) past the grace period restarts the miner.
    <Fact>
    Public Sub ShareCountStalled_MinerRestarted()
        Using run As CGWatcherRun = Start("CheckShareCount=True" & vbLf & "CheckShareCountMinutes=0.5" & vbLf, "hashrate_factor=0")
            AssertLog(run, "Accepted shares have not changed for ")
            AssertLog(run, "Monitor check aborted after restart initiated: No share count change.", 30)
        End Using
    End Sub

    ' Job 7: a GPU turning sick raises the Device_SickOrDead event once, and past the grace period restarts the miner.
    <Fact>
    Public Sub SickGpu_EventRaisedOnce_MinerRestarted()
        Using run As CGWatcherRun = Start("AutoRestart=True" & vbLf)
            AssertLog(run, "Monitoring is turned on")
            SetState(run, "gpu1=sick")
            AssertLog(run, "GPU1 (Simulated GPU 1) is SICK! Attempting to restart miner...")
            AssertLog(run, "Monitor check aborted after restart initiated: Sick or dead device.", 30)
            Assert.Single(Regex.Matches(run.FileText("cgwatcher.log"), "Event Device_SickOrDead raised by GPU1\."))
        End Using
    End Sub

    ' An ASIC turning sick restarts the miner past the grace period when RestartOnSickDeadUSBDevices is on; with it off,
    ' nothing is restarted. (The first run of a version older than 1.2.8.0 turns it on, so the ini names this version.)
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub SickAsic_MinerRestartedOnlyWithTheUsbDeviceCheck(ByVal usbCheck As Boolean)
        Dim version As String = GetType(Global.CGWatcher.classDevice).Assembly.GetName().Version.ToString()
        Using run As CGWatcherRun = Start("AutoRestart=True" & vbLf & "RestartOnSickDeadUSBDevices=" & usbCheck & vbLf, "asc1=sick", "--ascs 2",
                                          "[CGWatcher]" & vbLf & "Version=" & version & vbLf)
            Dim pid As Integer = MinerPids(run).Single
            If usbCheck Then
                AssertLog(run, "BAS1 - Simulated ASIC 1 (1:6) is SICK! Attempting to restart miner...")
                AssertLog(run, "Monitor check aborted after restart initiated: Sick or dead device.", 30)
            Else
                ' Past the 30 s grace period the checks run every 2 s.
                Thread.Sleep(40000)
                Assert.DoesNotContain("SICK", run.FileText("cgwatcher.log"))
                Assert.Equal(pid, MinerPids(run).Single)
            End If
        End Using
    End Sub

    ' Idle: a minute without input (the X server's idle time) sets both GPUs to the idle intensity; the report's idle
    ' seconds count up, and input restores the intensities and drops them.
    <Fact>
    Public Sub Idle_IntensityLoweredAfterAMinuteWithoutInput_RestoredOnInput_ReportCountsIdleSeconds()
        Using run As CGWatcherRun = Start("AdjustIntensityOnIdle=True" & vbLf & "IdleIntensity=5" & vbLf & "MinutesBeforeIdle=1" & vbLf)
            run.ShowTab("Report")
            AssertLog(run, "The computer has been idle for 1 minute(s); intensity set to 5 on 2 GPU(s).", 90)
            Thread.Sleep(6000)
            run.ClickAt(87, 521)
            AssertLog(run, "The computer is no longer idle; intensity restored on 2 GPU(s).", 10)
            Assert.Matches(" System idle seconds\.+ 1 minute", MinerDataTests.Copy(run, 300, 150))
            run.ClickAt(87, 521)
            Dim report As String = MinerDataTests.WaitCopy(run, 300, 150, Function(t) Regex.IsMatch(t, " System idle seconds\.+ [0-9.]+ seconds?" & vbLf))
            Assert.Matches(" System idle seconds\.+ [0-9.]+ seconds?" & vbLf, report)
        End Using
    End Sub

    ' Job 8: a miner closed outside CGWatcher is started again when EnsureStaysRunning is set.
    <Fact>
    Public Sub MinerClosedOutside_StartedAgain()
        Using run As CGWatcherRun = Start("EnsureStaysRunning=True" & vbLf)
            AssertLog(run, "Monitoring is turned on")
            Dim pid As Integer = MinerPids(run).Single
            Exec("kill", "-9 " & pid)
            AssertLog(run, "The miner is closed outside of CGWatcher and you've requested for me to ensure it stays running. Attempting to start...", 30)
            Assert.True(CGWatcherRun.WaitFor(Function() MinerPids(run).Length = 1 AndAlso MinerPids(run)(0) <> pid, 20))
        End Using
    End Sub

    ' Job 9: enabled donation mining that is due starts the stopped miner (StartMiner), runs for Duration (0.005 h =
    ' 18 s) and stops it again; start and stop times are saved. No pool is added: the code names none.
    <Fact>
    Public Sub DonationMining_StartsMinerForItsDurationThenStops()
        Using run As CGWatcherRun = Start("", ini:="[DonationMining]" & vbLf & "Enabled=True" & vbLf & "Duration=0.005" & vbLf & "StartMiner=True" & vbLf, args:="")
            AssertLog(run, "Donation mining started for 18 seconds. Thank you!", 10)
            run.ShowTab("Schedule")
            Assert.True(CGWatcherRun.WaitFor(Function() Find("^Donation mining in progress \(").Length > 0, 10), "status label")
            AssertLog(run, "Donation mining ended. Thank you!")
            Assert.True(CGWatcherRun.WaitFor(Function() MinerPids(run).Length = 0, 20), "miner left running")
            Assert.Equal("False", run.Setting("DonationMining", "MinerWasStarted"))
            Assert.True(CDate(run.Setting("DonationMining", "LastStopTime")) > CDate(run.Setting("DonationMining", "LastStartTime")))
            Assert.DoesNotContain("addpool", run.FileText("cgwatcher.log"))
            Assert.NotEmpty(Find("^Donation mining last ended "))
        End Using
    End Sub

    ' Job 11: the Windows error dialog value (Mono's registry under HOME) is set to 1 at start-up and put back when
    ' CGWatcher closes.
    <Fact>
    Public Sub WindowsErrorDialogs_DisabledAtStart_RestoredOnClose()
        Dim oldHome As String = Environment.GetEnvironmentVariable("HOME")
        Using run As New CGWatcherRun("[Settings]" & vbLf & "NoPromptOnExit=True" & vbLf)
            Dim values As String = Path.Combine(run.Dir, "home/.mono/registry/CurrentUser/software/microsoft/windows/windows error reporting/values.xml")
            Directory.CreateDirectory(Path.GetDirectoryName(values))
            File.WriteAllText(values, "<values>" & vbLf & "<value name=""DontShowUI""" & vbLf & "type=""int"">0</value>" & vbLf & "</values>" & vbLf)
            Try
                Environment.SetEnvironmentVariable("HOME", Path.Combine(run.Dir, "home"))
                run.Start()
            Finally
                Environment.SetEnvironmentVariable("HOME", oldHome)
            End Try
            Assert.True(run.WaitFor("cgwatcher.log", "Active profile is"), run.FileText("cgwatcher.log"))
            Assert.Contains("WER DontShowUI value exists (0) and was set to 1 (disabled).", run.FileText("cgwatcher.log"))
            Assert.True(CGWatcherRun.WaitFor(Function() File.ReadAllText(values).Contains(">1</value>"), 15), File.ReadAllText(values))
            Assert.Equal("0", run.Setting("CGWatcher", "WERUIDefault"))
            CloseWindow(Find("^CGWatcher - ")(0))
            Assert.True(run.Proc.WaitForExit(20000), "CGWatcher did not close")
            Assert.Contains("WER DontShowUI value was restored to 0.", run.FileText("cgwatcher.log"))
            Assert.Contains(">0</value>", File.ReadAllText(values))
        End Using
    End Sub

    ' Job 3, the rule for a card CGWatcher protects (an AMD card; its limits are the miner's defaults 75/85/95): above
    ' temp-overheat for the wait its intensity steps down by one, below the SHA256 floor of -10 the card is disabled;
    ' back in range for the wait it is enabled and its intensity raised to the original; above temp-cutoff it is
    ' disabled at once. The other card, left to the miner, is not touched.
    <Fact>
    Public Sub Overheat_CGWatcherProtectedCard_StepsDownDisablesRestoresAndCutsOff()
        Using run As New CGWatcherRun()
            Dim port As Integer = CGWatcherRun.FreePort()
            Dim state As String = Path.Combine(run.Dir, "miner.state")
            Using miner As Process = Process.Start(New ProcessStartInfo(Path.Combine(run.Dir, "miner"), "--api-port " & port & " --state """ & state & """ -I -9") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Try
                    ' The checks report through the main window's alerts; with notifications hidden no window is needed.
                    CGW.HIDE_NOTIFICATIONS = True
                    If CGW.formMainInstance Is Nothing Then CGW.formMainInstance = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frmMain)), frmMain)
                    MinerModule.Miner.SkipLogEvent = True
                    MinerModule.Miner.rpcIPAddress = "127.0.0.1"
                    MinerModule.Miner.rpcPort = port
                    MinerModule.Miner.ProcessID = miner.Id
                    MinerModule.Miner.ArgumentedConfigFile = New classConfigFile
                    Assert.True(CGWatcherRun.WaitFor(Function()
                                            MinerModule.Miner.RunPrivilegedCommand()
                                            Return MinerModule.Miner.HasFullAPIAccess
                                        End Function, 10))
                    GPUs.Clear()
                    Dim gpu As Func(Of Integer, classGPU) = Function(id)
                                                                Hardware.HardwareModule.UpdateMinerDevicesGPU(False)
                                                                Return GPUs.ItemByID(id)
                                                            End Function
                    gpu(0).ChipSet = classGPU.GPUChipset.AMD
                    ' Each check at a temperature: the first one starts the card's timer, the second acts as if the
                    ' wait (30 s overheat, 60 s back in range) had passed.
                    Dim check As Action(Of String) = Sub(temps)
                                                         File.WriteAllText(state, temps)
                                                         gpu(0)
                                                         Monitor.CheckGPUTemperatures()
                                                         Dim g As classGPU = GPUs.ItemByID(0)
                                                         If g.TempOverheatStartTime <> Nothing Then g.TempOverheatStartTime = Now.AddSeconds(-31)
                                                         If g.TempTargetStartTime <> Nothing Then g.TempTargetStartTime = Now.AddSeconds(-61)
                                                         Monitor.CheckGPUTemperatures()
                                                     End Sub
                    check("gpu0.temp=90")
                    Assert.Equal("-10", gpu(0).Intensity)
                    check("gpu0.temp=90")
                    Assert.False(gpu(0).Enabled)
                    check("gpu0.temp=60")
                    Assert.True(gpu(0).Enabled)
                    Assert.Equal("-9", gpu(0).Intensity)
                    Assert.False(gpu(0).IntensityLowered)
                    File.WriteAllText(state, "gpu0.temp=99" & vbLf & "gpu1.temp=99")
                    gpu(0)
                    Assert.Equal(1, Monitor.CheckGPUTemperatures())
                    Assert.False(gpu(0).Enabled)
                    Assert.True(gpu(1).Enabled)
                Finally
                    MinerModule.Miner.ProcessID = 0
                    GPUs.Clear()
                    miner.Kill()
                End Try
            End Using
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
