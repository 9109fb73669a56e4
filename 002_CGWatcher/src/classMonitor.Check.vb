Partial Class classMonitor

    ''' <summary>
    ''' Performs the configured monitor checks for the active profile one time.
    ''' </summary>
    Friend Function Check(Optional SkipIsMinerBusyCheck As Boolean = False) As Boolean

        ' Do not return. On error, resume.
        On Error GoTo ErrHandler
        ' Return True means the pass was skipped or ended after a restart was started; False means
        ' the checks ran to the end.
        Check = True

        ' Prevent monitor activity until CGWatcher is done starting up.
        If (CGWATCHER_IS_LOADING = True) Then
            Log("[D] Monitor.Check skipped because CGWatcher has not yet finished loading.")
            Return True
        End If

        ' Prevent monitor activity within a moment of the miner starting (simultaneous check).
        If (Miner.ProcessID > 0) AndAlso (Miner.ElapsedRunningTime < 30) Then
            ' Skips only when the miner started under 30 seconds ago and the previous monitor pass
            ' was also under 30 seconds ago.
            If (DateDiff(DateInterval.Second, LastMonitorCheckTime, Now) < 30) Then
                Log("[D] Monitor.Check skipped due to being within 30 seconds of miner start.")
                Return True
            End If
        End If

        ' Prevent monitor checks within 180 seconds (3 mins) of a prior monitor check.
        If (SkipIsMinerBusyCheck = False) AndAlso (DateDiff(DateInterval.Second, LastCheckTime, Now) < 180) Then

            ' Inside 180 seconds of the last check, only a miner in restart, start or stop mode
            ' causes a skip; SkipIsMinerBusyCheck bypasses this.
            If (Miner.IN_RESTART_MODE = True) Then
                Log("[D] Monitor.Check skipped due to miner being restarted. Last check was performed at " & FormatDateTime(LastCheckTime) & ".")
                Return True
            ElseIf (Miner.IN_START_MODE = True) Then
                Log("[D] Monitor.Check skipped due to miner starting. Last check was performed at " & FormatDateTime(LastCheckTime) & ".")
                Return True
            ElseIf (Miner.IN_STOP_MODE = True) Then
                Log("[D] Monitor.Check skipped due to miner stopping. Last check was performed at " & FormatDateTime(LastCheckTime) & ".")
                Return True
            End If

        End If

        ' Avoid simultaneously performing the banned method with the autolaunch delay.
        Dim MinElapsedSeconds As Integer = 30
        If (Miner.RunAtLaunch = True) AndAlso (AutoLaunchDelay > MinElapsedSeconds) AndAlso (Miner.AutoLaunchPerformed = False) Then
            ' Scheduled actions wait 10 seconds past a long autolaunch delay, e.g. a delay of 60
            ' gives 70 seconds after startup.
            MinElapsedSeconds = AutoLaunchDelay + 10
        End If

        ' Check scheduled actions as long as we are not within 30 seconds of CGWatcher startup,
        ' and as long as we are not in a hardware refresh.
        ' Also as long there is no autolaunch delay (30 sec), but if there is,
        ' only check scheduled actions if the delay has passed.
        ' Actively mining check is occurring inside CheckScheduledActions.
        If (DateDiff(DateInterval.Second, CGWATCHER_START_TIME, Now) >= MinElapsedSeconds) AndAlso
            (Hardware.RefreshCompleted = True) AndAlso
                ((Miner.RunAtLaunch = False) OrElse (Miner.RunAtLaunch = True AndAlso Miner.AutoLaunchPerformed = True)) Then
            CheckScheduledActions(-1)
        Else
            Log("[D] Monitor.CheckScheduledActions skipped due to one of the following: inside CGWatcher startup period, hardware refresh incomplete, or waiting for miner auto-launch to complete.")
        End If

        ' Each check that starts a restart ends the pass, so later checks never judge a miner that
        ' is being restarted.
        If (Miner.IsRunning = True) Then

            ' Required as of v1.1.11 to accomodate the runUntil savagery.
            If (Miner.ElapsedRunningTime <= MINER_PROCESS_START_CUSHION_SECONDS) AndAlso
                (DateDiff(DateInterval.Second, LastMonitorCheckTime, Now) < (MINER_PROCESS_START_CUSHION_SECONDS * 1.25)) Then
                ' Inside the start cushion a repeat pass is dropped, e.g. a cushion of 40 blocks
                ' passes for 50 seconds after the last one.
                Return True
            End If

            ' Update the check time IMMEDIATELY to overwrite any time lost
            ' in case one of the checks exits prematurely.
            LastMonitorCheckTime = Now

            ' Ensure the miner process is still active. This check will force-stop
            ' and restart the miner if possible, and will therefore occur first.
            If (CheckMinerProcessStatus() = False) Then
                Log("Monitor check aborted after restart initiated: Unresponsive miner.")
                Return True
            End If

            ' Check GPU temperatures.
            CheckGPUTemperatures()

            ' Check for privilege loss. Will force-stop and restart the miner.
            If (APIAccessRestart = True) AndAlso (CheckForPrivilegeLoss() = False) Then
                Log("Monitor check aborted after restart initiated: Privilege Loss.")
                Return True
            End If

            ' Check for hash rate above minimum. Will force-stop and restart the miner if possible.
            If (Miner.HasAPIAccess = False) Then
                Log("[D] Monitor.Check performed without API access!")
            End If

            If (CheckHashRate() = False) Then
                Log("Monitor check aborted after restart initiated: Low Hashrate.")
                Return True
            End If

            ' Check share count change. Will force-stop and restart the miner if possible.
            If (CheckShareCountChanges() = False) Then
                Log("Monitor check aborted after restart initiated: No share count change.")
                Return True
            End If

            ' Check for sick or dead devices. Will force-stop and restart the miner if possible.
            If (CheckDeviceStatus(SickOrDeadRestart) = False) Then
                Log("Monitor check aborted after restart initiated: Sick or dead device.")
                Return True
            End If

            ' Check per-hour restart parameter. Will force-stop and restart the miner if possible.
            If (PerXHoursRestart = True) AndAlso (CheckRestartPerHours() = False) Then
                Log("Monitor check aborted after restart initiated: Regular restart.")
                Return True
            End If

            ' Adjust intensities when the workload is idle. Will force-stop and restart the miner if possible.
            If (AdjustIntensityOnIdle = True) Then
                CheckAdjustIntensityOnIdle()
            End If

        Else

            ' The miner is either stopped, has not yet started, or is in debugger mode.
            LastMonitorCheckTime = Now

            ' Start the miner after it was stopped due to GPU overheating.
            If (Miner.StoppedByOverheat = True) Then
                ' The miner is retried on the first pass at least this many minutes after the
                ' overheat stop, e.g. 10 minutes after it.
                Dim CheckTime As DateTime = DateAdd(DateInterval.Minute, OVERHEAT_BREAK_ON_READONLY_ACCESS, Miner.StoppedByOverheatTime)
                If (CheckTime <= Now) Then
                    Log("I will now attempt to restart the miner after stopping it due to a device overheating...")
                    If Miner.StartMining(-1, True, StartMinerMethod.MonitorStarted, -1) <> StartMiningResult.Success Then
                        Log("I was not able to restart the miner after stopping it due to a device overheating. Check that the active profile's settings are correct.")
                    End If
                    ' Cleared even when the start fails, so this branch never retries; only the
                    ' ensured-mining check can start it again.
                    Miner.StoppedByOverheat = False
                    Miner.StoppedByOverheatTime = Nothing
                End If
            End If

            ' Ensure the miner stays running when it is not running.
            If (EnsureMinerStaysRunning = True) AndAlso (CheckEnsuredMining() = False) Then
                Return True
            End If

        End If

        ' Check auto-donation mining time in monitor check. 
        CheckDonationMining()

        Return False ' Successful completion.

ErrHandler:
        ' This error handler resumes execution at the following code.
        Log("[D] Monitor.Check Error " & Err.Number & ": " & Err.Description & " (Resuming).")
        Err.Clear()
        ' Execution continues at the statement after the one that failed, so one failing check
        ' does not end the pass.
        Resume Next

    End Function

End Class
