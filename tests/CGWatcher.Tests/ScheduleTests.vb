Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports Xunit

''' <summary>
''' Scheduled actions: schedule.ini loaded at start-up, each action kind run by the monitor's
''' CheckScheduledActions against the stand-in miner, the frequencies, re-apply after a miner
''' restart and the failure limit; and the run-time rules of classSchedule.
''' </summary>
Public Class ScheduleTests

    ''' <summary>schedule.ini with one section per action (ID = position); each action is "key=value;key=value".</summary>
    Private Shared Function ScheduleIni(ByVal ParamArray actions() As String) As String
        ' Sections are named Action1, Action2 and so on, with an ID equal to that position, and
        ' each semicolon becomes a line break. For example, ("Action=StartMiner",
        ' "Action=SwitchPool;Value=1") gives [Action1] ID=1 Action=StartMiner, then [Action2] ID=2
        ' Action=SwitchPool Value=1, one pair per line.
        Dim ini As String = ""
        For i As Integer = 0 To actions.Length - 1
            ini &= "[Action" & (i + 1) & "]" & vbLf & "ID=" & (i + 1) & vbLf & actions(i).Replace(";", vbLf) & vbLf
        Next
        Return ini
    End Function

    ''' <summary>";Frequency=Daily;Time=..." for a time of day this many seconds from now.</summary>
    Private Shared Function DailyIn(ByVal seconds As Integer) As String
        ' The leading semicolon lets the result be appended to an action string for ScheduleIni.
        ' Only the invariant HH:mm:ss time of day is kept; the date is dropped.
        Return ";Frequency=Daily;Time=" & Now.AddSeconds(seconds).ToString("HH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Counts non-overlapping occurrences from the length lost when every occurrence is removed.
    ''' For example, "abab" with "ab" gives (4 - 0) \ 2 = 2. An empty part would divide by zero.
    ''' </summary>
    Private Shared Function Count(ByVal text As String, ByVal part As String) As Integer
        Return (text.Length - text.Replace(part, "").Length) \ part.Length
    End Function

    ''' <summary>
    ''' The sections cover a run-once action, a second ID 1, a section with no ID, the numeric
    ''' action "2", the lower-case action "stopminer", and two sections with an unknown action or
    ''' frequency.
    ''' </summary>
    <Fact>
    Public Sub StartUp_LoadsScheduleIni_GivesFreeIDs_IgnoresUnknownNames_RunOnceActionIsRemovedAndFileSaved()
        Using run As New CGWatcherRun()
            File.WriteAllText(Path.Combine(run.Dir, "schedule.ini"),
                "[First]" & vbLf & "ID=1" & vbLf & "Action=RunProgram" & vbLf & "Value=/bin/touch" & vbLf & "Value2=" & Path.Combine(run.Dir, "loaded.txt") & vbLf & "RunOnce=True" & vbLf &
                "[Second]" & vbLf & "ID=1" & vbLf & "Action=2" & vbLf & "Frequency=Daily" & vbLf & "Time=12:00" & vbLf & "Enabled=False" & vbLf &
                "[Third]" & vbLf & "Action=stopminer" & vbLf & "Frequency=WeeklyDays" & vbLf & "Days=Mon" & vbLf &
                "[Typo]" & vbLf & "Action=DisableGPU" & vbLf & "[Typo2]" & vbLf & "Action=StopMiner" & vbLf & "Frequency=Hourly" & vbLf)
            run.Start()
            ' Three sections load (First, Second and Third) while Typo and Typo2 are dropped. Only
            ' two are enabled because Second has Enabled=False.
            Assert.True(run.WaitFor("cgwatcher.log", "Scheduler: loaded 3 scheduled action(s), 2 enabled."), run.FileText("cgwatcher.log"))
            ' First runs /bin/touch with Value2 as its argument, so loaded.txt existing shows the
            ' program really ran.
            Assert.True(run.WaitFor("cgwatcher.log", "Scheduler: run {Run /bin/touch"), run.FileText("cgwatcher.log"))
            Assert.Contains("Scheduler: ignored scheduled action Typo: unknown action 'DisableGPU'.", run.FileText("cgwatcher.log"))
            Assert.Contains("Scheduler: ignored scheduled action Typo2: unknown frequency 'Hourly'.", run.FileText("cgwatcher.log"))
            Assert.True(File.Exists(Path.Combine(run.Dir, "loaded.txt")))
            ' The run-once action is gone and the file is saved with the IDs the others were given.
            Assert.True(run.WaitFor("schedule.ini", "[Action3]", 10), run.FileText("schedule.ini"))
            ' The saved file is expected in "key = value" form, with IDs given out in order after
            ' the removed run-once action.
            Dim saved As String = run.FileText("schedule.ini")
            ' First was removed after its single run, so ID 1 is not written back even though two
            ' sections asked for it.
            Assert.DoesNotContain("[Action1]", saved)
            ' CR is stripped before matching. Second's duplicate ID 1 became 2, and its numeric
            ' action "2" is written back as the name RestartMiner.
            Assert.Contains("[Action2]" & vbLf & "ID = 2" & vbLf & "Enabled = False" & vbLf & "Action = RestartMiner", saved.Replace(vbCr, ""))
            Assert.Contains("Action = StopMiner", saved)
            ' No fourth section means the two ignored sections are not saved.
            Assert.DoesNotContain("[Action4]", saved)
            ' Neither the schedule parsing nor the next-run-time calculation may have logged an
            ' exception.
            Assert.DoesNotContain("Schedule exception", run.FileText("cgwatcher.log"))
            Assert.DoesNotContain("NextRunTimes exception", run.FileText("cgwatcher.log"))
        End Using
    End Sub

    <Fact>
    Public Sub EachActionKind_RunsAgainstStandInMiner_AndComputerActionsReachShutdownStandIn()
        ' The API port of the miner at the profile's path; both profiles point their --api-port at
        ' it.
        Dim port As Integer = CGWatcherRun.FreePort()
        ' The recorded shutdown requests are read before the run, so the Substring below keeps
        ' only what this run added.
        Dim requestsBefore As Integer = CGWatcherRun.ShutdownRequests().Length
        Using run As New CGWatcherRun()
            run.WriteProfile(port, "-o stratum+tcp://127.0.0.1:3334 -u w2 -p x")
            ' Profile 2, named Second, uses the same miner and API port but another pool port.
            ' SwitchProfile with ProfileID=2 must pick it and log its name.
            File.AppendAllText(Path.Combine(run.Dir, "profiles.dat"), "[Profile2]" & vbLf & "ID = 2" & vbLf & "Name = Second" & vbLf &
                "MinerPath = " & Path.Combine(run.Dir, "miner") & vbLf & "Arguments = --api-port " & port & " -o stratum+tcp://127.0.0.1:3335 -u w -p x" & vbLf)
            ' The first actions run on the first passes (from 30 s after the start); the timed ones together later.
            Dim later As String = DailyIn(75)
            ' Twelve actions: seven with no frequency and five sharing one Daily time 75 seconds
            ' ahead.
            File.WriteAllText(Path.Combine(run.Dir, "schedule.ini"), ScheduleIni("Action=StartMiner", "Action=SwitchPool;Value=1",
                "Action=SetIntensity;Value=12;Devices=0", "Action=SetGPUClocks;Value=900;Value2=1200", "Action=SetGPUFanSpeed;Value=70;Devices=1",
                "Action=SendCommandToMinerAPI;Value=gpufan|0,44", "Action=RunProgram;Value=/bin/touch;Value2=" & Path.Combine(run.Dir, "ran.txt"),
                "Action=RestartMiner" & later, "Action=SwitchProfile;ProfileID=2" & later, "Action=StopMiner" & later,
                "Action=ShutdownComputer" & later, "Action=RestartComputer" & later))
            run.Start()
            ' Each expected log line gets up to 150 seconds, so later lines may arrive long after
            ' earlier ones.
            For Each line As String In {"Scheduler: started miner.", "Scheduler: switched to pool 1.", "Scheduler: intensity set on GPU 0.",
                                        "Scheduler: engine clock/memory clock set on GPU 0,1.", "Scheduler: fan speed set on GPU 1.",
                                        "Scheduler: the miner accepted 'gpufan|0,44' (GPU 0 fan set to 44).", "Scheduler: started /bin/touch",
                                        "Scheduler: restarted miner.", "Scheduler: switched to profile 'Second' and restarted miner.",
                                        "Scheduler: stopped miner.", "Scheduler: shutting down the computer in 30 seconds.",
                                        "Attempting to restart computer, initiated CGWatcher is restarting your computer as scheduled."}
                Assert.True(run.WaitFor("cgwatcher.log", line, 150), line & vbLf & run.FileText("cgwatcher.log"))
            Next
            ' RunProgram passed Value2 as the argument to /bin/touch, creating ran.txt.
            Assert.True(File.Exists(Path.Combine(run.Dir, "ran.txt")))
            ' Allows a second for the last computer action's request to be recorded before it is
            ' read.
            Thread.Sleep(1000)
            Dim requests As String = CGWatcherRun.ShutdownRequests().Substring(requestsBefore)
            ' Shutdown is requested with a 30-second delay and restart with none, both forced and
            ' carrying the scheduled message.
            Assert.Contains("shutdown /s /t 30 /c CGWatcher is shutting down your computer as scheduled /f", requests)
            Assert.Contains("shutdown /r /t 0 /c CGWatcher is restarting your computer as scheduled /f", requests)
        End Using
    End Sub

    <Fact>
    Public Sub Frequencies_ProgramAndEvent_ReapplyAfterRestart_FailLimitUntilRestart()
        Dim port As Integer = CGWatcherRun.FreePort()
        Dim prog As Process = Nothing
        ' A fail threshold of 2 makes the SwitchPool 5 action stop after its second failure in a
        ' row.
        Using run As New CGWatcherRun("[Monitor]" & vbLf & "ScheduledActionFailThreshold=2" & vbLf)
            Try
                ' A random name keeps any other process from matching the target program.
                Dim progName As String = "sch" & Guid.NewGuid().ToString("N").Substring(0, 8)
                ' A copy of /bin/sleep under that name runs for 600 seconds, so the target program
                ' stays running for the whole test.
                File.Copy("/bin/sleep", Path.Combine(run.Dir, progName))
                prog = Process.Start(Path.Combine(run.Dir, progName), "600")
                ' The --state file lets the test change what the miner reports; writing gpu1=sick
                ' below marks GPU 1 sick.
                run.WriteProfile(port, "--state " & Path.Combine(run.Dir, "miner.state"))
                ' The not-running action watches the name plus "x", which never runs, so it fires.
                ' SwitchPool 5 keeps failing, and the daily restart 85 seconds ahead clears its
                ' failure count.
                File.WriteAllText(Path.Combine(run.Dir, "schedule.ini"), ScheduleIni("Action=StartMiner",
                    "Action=SetIntensity;Value=9;PersistAfterRestart=True;Frequency=WhileTargetProgramIsRunning;FrequencyOption=" & progName,
                    "Action=SendCommandToMinerAPI;Value=gpufan|0,55;Frequency=WhileTargetProgramIsNotRunning;FrequencyOption=" & progName & "x",
                    "Action=SwitchPool;Value=5",
                    "Action=SendCommandToMinerAPI;Value=gpufan|1,99;Frequency=WhenEventOccurs;FrequencyOption=Device_SickOrDead",
                    "Action=RestartMiner" & DailyIn(85)))
                run.Start()
                ' Success is logged only while the renamed sleep process is running.
                Assert.True(run.WaitFor("cgwatcher.log", "Scheduler: run {Set all GPUs intensity to 9 (while " & progName & " is running)} scheduled action success!", 90), run.FileText("cgwatcher.log"))
                Assert.True(run.WaitFor("cgwatcher.log", "(GPU 0 fan set to 55)", 10), run.FileText("cgwatcher.log"))
                File.WriteAllText(Path.Combine(run.Dir, "miner.state"), "gpu1=sick" & vbLf)
                ' The Device_SickOrDead event names the GPU whose state changed, and the action
                ' tied to it then runs.
                Assert.True(run.WaitFor("cgwatcher.log", "on event Device_SickOrDead (GPU1)...", 40), run.FileText("cgwatcher.log"))
                Assert.True(run.WaitFor("cgwatcher.log", "(GPU 1 fan set to 99)", 5), run.FileText("cgwatcher.log"))
                ' Two failures in a row reach the limit of 2; then the action is skipped until the miner restarts.
                Assert.True(run.WaitFor("cgwatcher.log", "Scheduler: skipping {Switch to pool 5 (now)}", 60), run.FileText("cgwatcher.log"))
                Assert.True(run.WaitFor("cgwatcher.log", "Scheduler: restarted miner.", 90), run.FileText("cgwatcher.log"))
                Dim log As String = run.FileText("cgwatcher.log")
                ' Exactly two failures before the restart: the threshold stopped a third.
                Assert.Equal(2, Count(log, "unable to switch to pool 5"))
                Assert.Contains("temporarily disabled after failing 2 consecutive times", log)
                ' PersistAfterRestart makes the intensity action run again after the scheduled
                ' restart.
                Assert.True(run.WaitFor("cgwatcher.log", "Scheduler: re-apply {Set all GPUs intensity to 9", 60), run.FileText("cgwatcher.log"))
                ' After the restart the failure count is cleared, so SwitchPool 5 is tried again.
                ' A third failure must appear within 40 seconds.
                Dim until As Date = Now.AddSeconds(40)
                Do While Count(run.FileText("cgwatcher.log"), "unable to switch to pool 5") < 3 AndAlso Now < until
                    Thread.Sleep(500)
                Loop
                Assert.True(Count(run.FileText("cgwatcher.log"), "unable to switch to pool 5") >= 3, run.FileText("cgwatcher.log"))
            Finally
                ' Killed in Finally so the 600-second sleep copy does not outlive a failed
                ' assertion.
                If prog IsNot Nothing AndAlso Not prog.HasExited Then prog.Kill()
            End Try
        End Using
    End Sub

    ' The idle frequencies on the X server's idle time, with MinutesBeforeIdle 1: neither runs within a minute of input;
    ' a minute without input runs both.
    <Fact>
    Public Sub IdleFrequencies_RunAfterAMinuteWithoutInput_NotBefore()
        ' MinutesBeforeIdle=1 makes one minute without X input count as idle.
        Using run As New CGWatcherRun("[Monitor]" & vbLf & "MinutesBeforeIdle=1" & vbLf)
            run.WriteProfile(CGWatcherRun.FreePort())
            File.WriteAllText(Path.Combine(run.Dir, "schedule.ini"), ScheduleIni("Action=StartMiner",
                "Action=SendCommandToMinerAPI;Value=gpufan|0,44;Frequency=WhileComputerIsIdle",
                "Action=SendCommandToMinerAPI;Value=gpufan|0,33;Frequency=EveryXMinutes;FrequencyDuration=1"))
            ' Input resets the X server's idle time; lastInput marks that moment for the check
            ' below.
            CGWatcherRun.Input()
            Dim lastInput As Date = Now
            run.Start()
            Assert.True(run.WaitFor("cgwatcher.log", "Scheduler: started miner.", 90), run.FileText("cgwatcher.log"))
            ' When the miner has just started, neither fan command may have run yet.
            Assert.DoesNotContain("fan set to", run.FileText("cgwatcher.log"))
            Assert.True(run.WaitFor("cgwatcher.log", "(GPU 0 fan set to 44)", 60), run.FileText("cgwatcher.log"))
            ' 58 rather than 60 seconds leaves slack between the input and the recorded time.
            Assert.True(Now - lastInput > TimeSpan.FromSeconds(58), "ran " & (Now - lastInput).ToString & " after input")
            ' The every-minute action's first run is expected within 10 seconds of the idle one.
            Assert.True(run.WaitFor("cgwatcher.log", "(GPU 0 fan set to 33)", 10), run.FileText("cgwatcher.log"))
        End Using
    End Sub

    ''' <summary>
    ''' Parses the text with IniParser and builds a schedule from the first section only, with 0 as
    ''' the second argument. Text without sections gives Nothing.
    ''' </summary>
    Private Shared Function FromIni(ByVal ini As String) As CGWatcher.classSchedule
        Dim data As IniParser.Model.IniData = New IniParser.Parser.IniDataParser().Parse(ini)
        For Each section As IniParser.Model.SectionData In data.Sections
            Return CGWatcher.classSchedule.FromIni(section, 0)
        Next
        Return Nothing
    End Function

    <Theory>
    <InlineData("Once", "", "2030-01-01 10:00:00")>
    <InlineData("Daily", "", "2030-01-01 10:00:00")>
    <InlineData("WeeklyDays", "Fri", "2030-01-04 10:00:00")>
    <InlineData("WeeklyDays", "0,6", "2030-01-05 10:00:00")>
    <InlineData("MonthlyDates", "31", "2030-01-31 10:00:00")>
    <InlineData("MonthlyDates", "L", "2030-01-31 10:00:00")>
    <InlineData("WeeklyDaysOfMonth", "2:Mon", "2030-01-14 10:00:00")>
    <InlineData("WeeklyDaysOfMonth", "L:Fri", "2030-01-25 10:00:00")>
    Public Sub NextRunTime_FromDatedStart_FollowsFrequencyAndDays(ByVal frequency As String, ByVal days As String, ByVal expected As String)
        ' 2030-01-01 is a Tuesday; a start time with a date means "not before that day".
        Dim s As CGWatcher.classSchedule = FromIni("[A]" & vbLf & "ID=1" & vbLf & "Frequency=" & frequency & vbLf & "Days=" & days & vbLf & "Time=2030-01-01 10:00" & vbLf)
        ' From Tuesday 1 January: Fri is the 4th; "0,6" is Sunday or Saturday, and Saturday the
        ' 5th comes first; "L" is the 31st; "2:Mon" is the second Monday, the 14th (after the
        ' 7th); "L:Fri" is the last Friday, the 25th.
        Assert.Equal(Date.ParseExact(expected, "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture), s.NextRunTime)
    End Sub

    <Fact>
    Public Sub NextRunTime_MonthlyDateTheMonthLacks_FallsOnItsLastDay()
        ' February 2030 has 28 days, so day 31 falls on the 28th.
        Dim s As CGWatcher.classSchedule = FromIni("[A]" & vbLf & "Frequency=MonthlyDates" & vbLf & "Days=31" & vbLf & "Time=2030-02-01 08:00" & vbLf)
        Assert.Equal(New Date(2030, 2, 28, 8, 0, 0), s.NextRunTime)
    End Sub

    <Theory>
    <InlineData("06:00", "2030-01-02 06:00:00")>
    <InlineData("23:00", "2030-01-01 23:00:00")>
    <InlineData("2030-01-03 12:00", "2030-01-03 12:00:00")>
    Public Sub StopTime_TimeOfDayIsTheFirstSuchMomentAfterTheRun_DatedIsKept(ByVal stopTime As String, ByVal expected As String)
        ' The run is at 22:00 on 1 January. A 06:00 stop is next reached on the 2nd, 23:00 on the
        ' same day, and a dated stop is kept as written.
        Dim s As CGWatcher.classSchedule = FromIni("[A]" & vbLf & "Frequency=Once" & vbLf & "Time=2030-01-01 22:00" & vbLf & "StopTime=" & stopTime & vbLf)
        Assert.True(s.HasStopTime)
        Assert.Equal(Date.ParseExact(expected, "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture), s.StopTime)
    End Sub

    <Theory>
    <InlineData("SwitchPool", "Daily", True)>
    <InlineData("SetGPUClocks", "WhileTargetProgramIsRunning", True)>
    <InlineData("SendCommandToMinerAPI", "None", True)>
    <InlineData("SetIntensity", "WhenEventOccurs", False)>
    <InlineData("SwitchProfile", "Daily", False)>
    <InlineData("StopMiner", "Daily", False)>
    Public Sub ReapplyAfterRestart_OnlyForPersistableActionsAndFrequencies(ByVal action As String, ByVal frequency As String, ByVal reapplied As Boolean)
        Dim s As CGWatcher.classSchedule = FromIni("[A]" & vbLf & "Action=" & action & vbLf & "Frequency=" & frequency & vbLf)
        ' Both checks must hold. SwitchPool under Daily passes but StopMiner under Daily fails, so
        ' Daily qualifies while StopMiner does not.
        Assert.Equal(reapplied, CGWatcher.collectionSchedules.IsPersistableAction(s.Action) AndAlso CGWatcher.collectionSchedules.IsPersistableFrequency(s.Frequency))
    End Sub

End Class
