Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Xunit

''' <summary>
''' Starting, stopping, restarting and re-attaching the stand-in miner from CGWatcher's own start (Settings tab buttons,
''' -s, [Settings] Autolaunch), the failed-start rules, variables and profile activation. Mono names the X window of every
''' control after its text, so xdotool finds the status labels and alerts.
''' </summary>
Public Class MinerControlTests

    ''' <summary>
    ''' Counts the X windows whose name matches the extended regex; xdotool prints one window id per
    ''' line, and dropping empty entries makes no match count as 0. Standard output is read to the
    ''' end before WaitForExit, so a full pipe cannot stall xdotool.
    ''' </summary>
    Private Shared Function WindowCount(ByVal pattern As String) As Integer
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", "search --name """ & pattern & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            WindowCount = p.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length
            p.WaitForExit()
        End Using
    End Function

    Private Shared Function WaitWindow(ByVal pattern As String, Optional ByVal seconds As Integer = 20) As Boolean
        ' Polls every 250 ms and returns True at the first matching window. It returns False once
        ' the deadline passes, which is 20 seconds unless the caller gives another time.
        Dim until As Date = Now.AddSeconds(seconds)
        Do While Now < until
            If WindowCount(pattern) > 0 Then Return True
            Thread.Sleep(250)
        Loop
        Return False
    End Function

    ''' <summary>The process runs (a zombie has ended).</summary>
    Private Shared Function Alive(ByVal pid As Integer) As Boolean
        Try
            ' The command name in /proc/<pid>/stat sits in parentheses and may hold spaces, so the
            ' text after the last ")" starts with the state letter. "Z" counts as not running, a
            ' pid of 0 or less is False without a read, and a vanished /proc entry throws an
            ' IOException, which also gives False.
            Return pid > 0 AndAlso Not File.ReadAllText("/proc/" & pid & "/stat").Split(")"c).Last.TrimStart.StartsWith("Z")
        Catch ex As IOException
            Return False
        End Try
    End Function

    Private Shared Function CommandLine(ByVal pid As Integer) As String
        ' cmdline separates arguments with NUL bytes; turning them into spaces gives one string
        ' that Contains can search, e.g. for "-I 13".
        Return File.ReadAllText("/proc/" & pid & "/cmdline").Replace(vbNullChar, " ")
    End Function

    Private Shared Function MinerPid(ByVal run As CGWatcherRun) As Integer
        ' Val takes the leading number of the saved ini value and gives 0 for text that is not a
        ' number. A ProcessID that is not a number therefore reads as 0, which Alive treats as not
        ' running.
        Return CInt(Val(run.Setting("Miner", "ProcessID")))
    End Function

    Private Shared Function Log(ByVal run As CGWatcherRun) As String
        Return run.FileText("cgwatcher.log")
    End Function

    Private Shared Sub StartLoaded(ByVal run As CGWatcherRun, Optional ByVal args As String = "")
        run.Start(args)
        ' The log text is the failure message, so a timeout (60 s by default) shows what CGWatcher
        ' did get to.
        Assert.True(run.WaitFor("cgwatcher.log", "Monitoring is turned on"), Log(run))
    End Sub

    ''' <summary>CGWatcher started, then the miner started with the Start button; the miner's process id.</summary>
    Private Shared Function StartedByButton(ByVal run As CGWatcherRun) As Integer
        StartLoaded(run)
        run.ClickMinerButton("Start")
        ' ProcessID is read only after miner.log records the start, so the value saved for this
        ' launch is the one returned.
        Assert.True(run.WaitFor("miner.log", "Process started by the user using ""Stand-in"" profile."), Log(run))
        Return MinerPid(run)
    End Function

    ''' <summary>Time of the first log line holding the text.</summary>
    Private Shared Function LogTime(ByVal log As String, ByVal text As String) As Date
        ' With Multiline, ^ matches at each line start, and [^\n]* keeps the match on one line.
        ' Group 1 is the bracketed stamp that opens the line, and Escape makes dots in texts such
        ' as "Launching miner..." literal.
        Dim m As Match = Regex.Match(log, "^\[([^\]]+)\][^\n]*" & Regex.Escape(text), RegexOptions.Multiline)
        Assert.True(m.Success, text)
        ' The stamp is parsed with the invariant culture; a stamp that is not a date throws and
        ' fails the test.
        Return Date.Parse(m.Groups(1).Value, CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Public Sub StartButton_LaunchesMiner_WithVariablesReplacedInArgumentsAndConfig()
        Using run As New CGWatcherRun()
            Dim port As Integer = CGWatcherRun.FreePort()
            ' variables.ini defines WORKER and INT; %INT% appears in the miner arguments and
            ' %WORKER% inside the config file, so replacement is checked in both places.
            File.WriteAllText(Path.Combine(run.Dir, "variables.ini"), "[Variables]" & vbLf & "WORKER=rig7" & vbLf & "INT=13" & vbLf)
            File.WriteAllText(Path.Combine(run.Dir, "miner.conf"), "{""pools"":[{""url"":""stratum+tcp://127.0.0.1:3334"",""user"":""%WORKER%.1"",""pass"":""x""}]}")
            run.WriteProfile(port, "-c miner.conf -I %INT%")
            Dim pid As Integer = StartedByButton(run)

            Assert.True(Alive(pid), Log(run))
            Assert.Contains("-I 13", CommandLine(pid))
            Assert.Contains(Path.Combine(run.Dir, "temp.conf"), CommandLine(pid))
            Assert.Contains("""rig7.1""", run.FileText("temp.conf"))
            Assert.Contains("Miner API access on 127.0.0.1:" & port & " is now full.", Log(run))
            Assert.Contains("miner started successfully.", Log(run))
            Assert.True(WaitWindow("^Miner is running \(process " & pid & "\) using the .Stand-in. profile"), "status")
        End Using
    End Sub

    <Theory>
    <InlineData(False, "[D] Sent 'quit' to miner (process {0}), reply: BYE", "[D] Killed process {0}.")>
    <InlineData(True, "[D] Killed process {0}.", "[D] Sent 'quit'")>
    Public Sub StopButton_EndsMiner_ByQuitOrByKill(ByVal alwaysKill As Boolean, ByVal used As String, ByVal notUsed As String)
        Using run As New CGWatcherRun("[Settings]" & vbLf & "AlwaysKillMinerProcess = " & alwaysKill & vbLf)
            run.WriteProfile(CGWatcherRun.FreePort())
            Dim pid As Integer = StartedByButton(run)
            run.ClickMinerButton("Stop")

            Assert.True(run.WaitFor("miner.log", "Process " & pid & " stopped by the user."), Log(run))
            ' Each row's texts hold {0}, filled with the miner's pid so the check applies to this
            ' process only.
            Assert.Contains(String.Format(used, pid), Log(run))
            Assert.DoesNotContain(String.Format(notUsed, pid), Log(run))
            Assert.False(Alive(pid))
            ' After a stop the saved ProcessID is "0", not the old pid.
            Assert.Equal("0", run.Setting("Miner", "ProcessID"))
            Assert.True(WaitWindow("^Miner is not running. Start uses"), "status")
        End Using
    End Sub

    <Fact>
    Public Sub RestartButton_KillsAndStartsAgain_SavingTheNewProcessID()
        Using run As New CGWatcherRun()
            run.WriteProfile(CGWatcherRun.FreePort())
            Dim pid As Integer = StartedByButton(run)
            run.ClickMinerButton("Restart")

            Assert.True(run.WaitFor("miner.log", "Process restarted by the user."), Log(run))
            ' Restart must save the new process's id, so the value read here differs from the pid
            ' returned by StartedByButton, and only the new process is alive.
            Dim newPid As Integer = MinerPid(run)
            Assert.NotEqual(pid, newPid)
            Assert.True(Alive(newPid))
            Assert.False(Alive(pid))
            Assert.Contains("[D] Killed process " & pid & ".", Log(run))
            Assert.Contains("Process " & pid & " stopped by the user for a restart.", run.FileText("miner.log"))
        End Using
    End Sub

    <Fact>
    Public Sub SwitchS_LaunchesMiner_AfterAutoLaunchDelay()
        Using run As New CGWatcherRun("[Monitor]" & vbLf & "AutoLaunchDelay = 3" & vbLf)
            run.WriteProfile(CGWatcherRun.FreePort())
            run.Start("-s")

            Assert.True(run.WaitFor("miner.log", "Process started by the monitor using ""Stand-in"" profile."), Log(run))
            Assert.Contains("Found -s command argument to launch miner when started.", Log(run))
            ' The gap between the two log stamps should be near the configured 3 seconds; the 2 to
            ' 6 range leaves slack for stamp resolution and scheduling.
            Dim waited As Double = (LogTime(Log(run), "Launching miner...") - LogTime(Log(run), "Preparing to launch miner in 3 second(s)...")).TotalSeconds
            Assert.InRange(waited, 2, 6)
            Assert.True(Alive(MinerPid(run)))
        End Using
    End Sub

    <Fact>
    Public Sub StartButton_MissingMinerPath_AlertsAndStartsNothing()
        Using run As New CGWatcherRun()
            ' The miner path points into a "gone" folder that is never created.
            run.WriteProfile(CGWatcherRun.FreePort(), "", Path.Combine(run.Dir, "gone", "miner"))
            StartLoaded(run)
            run.ClickMinerButton("Start")

            Assert.True(WaitWindow("^The active profile's miner path does not exist$"), Log(run))
            Assert.Contains("Unable to start miner because the active profile's miner path does not exist (" & Path.Combine(run.Dir, "gone", "miner") & ")", Log(run))
            ' A missing path is refused before any start attempt, so neither StartMining nor the
            ' failed-start counter appears in the log.
            Assert.DoesNotContain("StartMining called", Log(run))
            Assert.DoesNotContain("start attempt failed", Log(run))
        End Using
    End Sub

    ''' <summary>
    ''' A miner that never answers its API is killed after [Miner] StartupThresholdSeconds (30, the lowest allowed); with
    ''' FailedStartThreshold 1 the first failure applies FailedStartAction: give up, or start the last working profile.
    ''' </summary>
    <Theory>
    <InlineData(0, "miner failed to start 1 times in a row, so I gave up starting it.")>
    <InlineData(2, "miner failed to start 1 times with profile ""Stand-in"", switching to the last working profile ""Working"".")>
    Public Sub MinerWithoutAPI_IsKilledAtStartThreshold_ThenFailedStartActionApplies(ByVal action As Integer, ByVal expected As String)
        Using run As New CGWatcherRun("[Miner]" & vbLf & "StartupThresholdSeconds = 30" & vbLf & "FailedStartThreshold = 1" & vbLf &
                                      "FailedStartAction = " & action & vbLf & "LastSuccessfulProfile = 2" & vbLf)
            File.WriteAllText(Path.Combine(run.Dir, "miner.state"), "noapi=1" & vbLf)
            run.WriteProfile(CGWatcherRun.FreePort(), "--state " & Path.Combine(run.Dir, "miner.state"))
            ' Profile2 is the LastSuccessfulProfile named in the ini and uses its own free port,
            ' so switching to it starts a miner that does answer.
            File.AppendAllText(Path.Combine(run.Dir, "profiles.dat"), "[Profile2]" & vbLf & "ID = 2" & vbLf & "Name = Working" & vbLf &
                "MinerPath = " & Path.Combine(run.Dir, "miner") & vbLf & "Arguments = --api-port " & CGWatcherRun.FreePort() & " -o stratum+tcp://127.0.0.1:3333 -u w -p x" & vbLf)
            StartLoaded(run)
            run.ClickMinerButton("Start")

            ' The 90-second wait covers the 30-second startup threshold plus CGWatcher's start and
            ' kill.
            Assert.True(run.WaitFor("cgwatcher.log", "Miner start attempt failed (1 consecutive failure(s)).", 90), Log(run))
            ' CInt of an empty group throws, so a missing "killed on first attempt" line fails the
            ' test here.
            Dim killed As Integer = CInt(Regex.Match(Log(run), "Miner process (\d+) killed on first attempt").Groups(1).Value)
            Assert.False(Alive(killed))
            Assert.True(run.WaitFor("cgwatcher.log", expected, 5), Log(run))
            ' Action 0 gives up and alerts with no new start in miner.log. Action 2 starts
            ' "Working" and saves ProfileID 2.
            If action = 0 Then
                Assert.True(WaitWindow("^Gave up starting the miner after 1 failed attempts$"), "alert")
                Assert.DoesNotContain("Process started", run.FileText("miner.log"))
            Else
                Assert.True(run.WaitFor("miner.log", "Process started by the user using ""Working"" profile."), Log(run))
                Assert.Equal("2", run.Setting("Miner", "ProfileID"))
            End If
        End Using
    End Sub

    <Fact>
    Public Sub RestartedCGWatcher_ReattachesToItsRunningMiner_AndDoesNotAutolaunchAnother()
        ' The port is chosen before the run so the reattach check at the end can name the same API
        ' address.
        Dim port As Integer = CGWatcherRun.FreePort()
        Using run As New CGWatcherRun("[Settings]" & vbLf & "Autolaunch = True" & vbLf & "[Monitor]" & vbLf & "AutoLaunchDelay = 2" & vbLf)
            run.WriteProfile(port)
            run.Start()
            Assert.True(run.WaitFor("miner.log", "Process started by the monitor using ""Stand-in"" profile."), Log(run))
            Dim pid As Integer = MinerPid(run)
            ' Only the mono process is killed; the miner it launched keeps running for the next
            ' start to find.
            run.Proc.Kill()
            run.Proc.WaitForExit(10000)
            ' Deleting the log leaves only the second start's lines, so the assertions below
            ' cannot match text from the first launch.
            File.Delete(Path.Combine(run.Dir, "cgwatcher.log"))
            StartLoaded(run)

            Dim text As String = Log(run)
            Assert.Contains("The miner running is the last miner I launched and monitored.", text)
            Assert.Contains("miner was already running so I did not launch it upon starting as requested.", text)
            Assert.True(run.WaitFor("cgwatcher.log", "Miner API access on 127.0.0.1:" & port & " is now full.", 15), Log(run))
            Assert.Contains("Process found; started at ", run.FileText("miner.log"))
            Assert.DoesNotContain("(unknown time)", run.FileText("miner.log"))
            Assert.True(Alive(pid))
            ' The saved ProcessID still names the original miner, so no second miner was launched.
            Assert.Equal(pid.ToString, run.Setting("Miner", "ProcessID"))
        End Using
    End Sub

    <Fact>
    Public Sub ProfilesActivate_MakesTheOtherProfileActive_AndSavesIt_UnknownIDRefused()
        Dim file As String = Path.GetTempFileName()
        Try
            IO.File.WriteAllText(file, "[Profiles]" & vbLf & "ActiveProfileID = 1" & vbLf & "[Profile1]" & vbLf & "ID = 1" & vbLf & "Name = One" & vbLf &
                                 "[Profile2]" & vbLf & "ID = 2" & vbLf & "Name = Two" & vbLf)
            ' collectionProfiles is used in-process on a temporary file, without starting
            ' CGWatcher.
            Dim profiles As New collectionProfiles With {.DataFilePath = file}
            Assert.True(profiles.Load())
            Assert.Equal(1, profiles.ActiveProfile.ID)
            Assert.True(profiles.Activate(2))
            ' Activating an ID that no profile has returns False.
            Assert.False(profiles.Activate(3))
            ' A fresh instance reads the file again, which shows that Activate(2) was saved and
            ' not only kept in memory.
            Dim reread As New collectionProfiles With {.DataFilePath = file}
            reread.Load()
            Assert.Equal("Two", reread.ActiveProfile.Name)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>[Variables] and section-less name=value lines count, names match in any case, unknown %names% stay.</summary>
    <Theory>
    <InlineData("-u %worker% -p %Pass%", "-u rig7 -p x")>
    <InlineData("cd %~dp0 & %PATH% %WORKER", "cd %~dp0 & %PATH% %WORKER")>
    Public Sub ReplaceVariables_ReplacesKnownNamesOnly(ByVal text As String, ByVal expected As String)
        Dim file As String = Path.GetTempFileName()
        ' VARIABLES_FILE_PATH is shared global state, so it is saved here and restored in Finally,
        ' leaving other tests with the path they expect.
        Dim saved As String = VARIABLES_FILE_PATH
        Try
            ' PASS sits before any section header, and the texts use %worker% and %Pass% in other
            ' cases. In the second row, %~dp0, the undefined %PATH% and the unclosed %WORKER stay
            ' unchanged.
            IO.File.WriteAllText(file, "PASS=x" & vbLf & "[Variables]" & vbLf & "WORKER=rig7" & vbLf)
            VARIABLES_FILE_PATH = file
            Assert.Equal(expected, Config.ReplaceVariables(text))
        Finally
            VARIABLES_FILE_PATH = saved
            IO.File.Delete(file)
        End Try
    End Sub
End Class
