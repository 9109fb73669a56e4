Imports Microsoft.Win32

Partial Friend Class classMonitor

#Region "Enums"
    Friend Enum CheckShareCountType
        AcceptedShares
        TotalShares
    End Enum

    Friend Enum DonationMiningFrequencyType
        Daily
        Weekly
        Monthly
    End Enum

    Friend Enum HashrateType
        Khs
        Mhs
        Ghs
        Percent
    End Enum

    Friend Enum MonitorRestartItemType
        RestartMiner
        RestartComputer
    End Enum

    Friend Enum ScheduleActions
        StartScheduledMining
        StopScheduledMining
    End Enum

    Friend Enum AlertTypes
        GoodAlert
        NeutralAlert
        BadAlert
        ScheduleAlert
    End Enum
#End Region

#Region "Custom Types"
    ''' <summary>
    ''' This matches the Win32 LASTINPUTINFO layout. cbSize must be set to the structure size, 8
    ''' bytes for two Integers, before it is passed to GetLastInputInfo. dwTime is the tick count of
    ''' the last input.
    ''' </summary>
    Friend Structure LASTINPUTINFO
        Friend cbSize As Integer
        Friend dwTime As Integer
    End Structure
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' This holds the DontShowUI registry DWORD as text.
    ''' </summary>
    Private mvarWERShowUIValue As String
    Private mvarWERUIDisabled As Boolean
#End Region

#Region "Internal Variables"
    ''' <summary>
    ''' Other code can set this during the countdown. It is only checked after the countdown ends.
    ''' </summary>
    Friend AbortShutdown As Boolean
    Friend AllowDisableWERUI As Boolean
    Friend ForceCloseProgramsOnRestart As Boolean
#End Region

#Region "Private Variables"
    Private LastCheckComputerWasIdle As Boolean
    Private LastScheduleCheckProcessID As Integer
#End Region

#Region "Scheduler"
    ''' <summary>
    ''' Checks for scheduled actions that need to be taken and takes them.
    ''' </summary>
    ''' <returns>Boolean: True if successful, false otherwise.</returns>
    Friend Function CheckScheduledActions(Optional SkipScheduledActionID As Integer = -1) As Boolean
        If LastCheckTime = Nothing Then LastCheckTime = CGWATCHER_START_TIME
        ' PreviousCheckTime must be read before LastCheckTime is overwritten. The window (PreviousCheckTime, dtNow] is how time
        ' and stop triggers fire exactly once. For example, with PreviousCheckTime at 10:00:00 and dtNow at
        ' 10:00:30, a run time of 10:00:15 fires now. On the next check PreviousCheckTime is 10:00:30, so it does
        ' not fire again.
        Dim PreviousCheckTime As DateTime = LastCheckTime

        Dim bScheduleUpdateNeeded As Boolean = False
        Dim advanceIndex As Boolean = True
        Dim bContinue As Boolean = True
        Dim bSuccess As Boolean = True
        Dim MinerRestarted As Boolean = False
        Dim bRestartAction As Boolean = False
        Dim bStopAction As Boolean = False
        Dim bComputerIsIdle As Boolean
        Dim lIdleSeconds As Long = GetIdleSeconds()


        Dim lFrequencySeconds As Long
        Dim NextRunTime As Date
        Dim isMinerRunning As Boolean

        Dim dtNow As DateTime
        Dim IdleExpectedByTime As DateTime

        Dim AttemptNumber As Integer = 0

        On Error GoTo ErrHandler

        dtNow = Now
        LastCheckTime = dtNow
        ' This looks ahead by two check intervals, measured in seconds. With Interval = 30 it is
        ' 60 seconds past now. A stop time that falls before this is treated as already reached,
        ' so the action is not re-applied or retried only to be stopped right away.
        IdleExpectedByTime = DateAdd(DateInterval.Second, Interval * 2, dtNow)

        ' compare active miner to last, in case restart occurred
        isMinerRunning = Miner.IsRunning
        ' LastScheduleCheckProcessID holds the miner process ID seen by the previous check and starts at 0. A new positive
        ' ID counts as a restart only for these start methods, or for Resume when the miner is
        ' paused. This is what triggers re-applying persisted actions below.
        If Miner.ProcessID <> LastScheduleCheckProcessID Then
            If Miner.ProcessID > 0 Then
                Select Case Miner.StartMethod
                    Case StartMethodType.Automatic, StartMethodType.Minimized, StartMethodType.Scheduled
                        MinerRestarted = True
                        ' update gpu engine status and shares etc
                        Miner.Refresh()
                        Hardware.HardwareModule.UpdateMinerDevicesGPU(False)
                        Hardware.HardwareModule.UpdateMinerDevicesUSB()
                    Case StartMethodType.Resume
                        If Miner.IsPaused Then
                            MinerRestarted = True
                            ' update gpu engine status and shares etc
                            Miner.Refresh()
                            Hardware.HardwareModule.UpdateMinerDevicesGPU(False)
                            Hardware.HardwareModule.UpdateMinerDevicesUSB()
                        End If
                End Select
            End If
        End If
        ' This must come after the comparison above. Otherwise the same restart would be detected
        ' on every check.
        LastScheduleCheckProcessID = Miner.ProcessID

        ' Idle state is sampled once per check and saved after the loop along with the idle
        ' seconds.
        bComputerIsIdle = IsComputerIdleActual
        Dim scheduleIndex As Integer = 0
        ' loop all scheduled actions
        Dim ScheduleActionFailReason As String = ""
        Dim bActionDue As Boolean = False

        ' we sort the scheduled actions here to ensure the actions are run in the order that was saved
        ' (in case an action was edited, it may no longer be in the original order)
        Schedule.Sort()

        ' A While loop with a manual index is used instead of For Each because RemoveByID shrinks
        ' the list during the loop. When an item is removed, advanceIndex is cleared so the index is
        ' not advanced, and the item that moved into this slot is checked next.
        While scheduleIndex < Schedule.Count
            ' reset these flags
            advanceIndex = True
            bContinue = True
            bSuccess = True
            bRestartAction = False
            bStopAction = False
            bActionDue = False

            AttemptNumber = 0

            ' get the next scheduled action in chronological order
            Dim tScheduledAction As classSchedule = Schedule.Item(scheduleIndex)

            ' ensure this action is enabled
            If tScheduledAction.Enabled AndAlso (SkipScheduledActionID <> tScheduledAction.ID) Then
                ' check for go times
                Select Case tScheduledAction.Frequency
                    Case ScheduleFrequency.None
                        bContinue = True
                    Case ScheduleFrequency.EveryXMinutes
                        bContinue = True
                    Case ScheduleFrequency.WhileComputerIsIdle
                        bContinue = True
                    Case ScheduleFrequency.WhileTargetProgramIsRunning, ScheduleFrequency.WhileTargetProgramIsNotRunning
                        bContinue = True
                    Case ScheduleFrequency.Daily
                        ' The dates are compared as long-date strings, so this matches when
                        ' NextRunTime falls on today's date, whatever its time.
                        If FormatDateTime(tScheduledAction.NextRunTime, DateFormat.LongDate) = FormatDateTime(Now, DateFormat.LongDate) Then
                            bContinue = True
                        End If

                    Case Else
                        ' This covers weekly and monthly frequencies by checking whether today is
                        ' one of the action's days.
                        bContinue = Schedule.DayMatchesFrequency(Today, tScheduledAction.Frequency, Nothing)

                End Select

                ' As the skip and disable messages say, failures counted toward the limit are forgotten after a miner restart.
                If MinerRestarted Then
                    tScheduledAction.ConsecutiveFailCount = 0
                    tScheduledAction.Failed = False
                End If

                Select Case tScheduledAction.Action
                    Case ScheduleAction.RestartMiner, ScheduleAction.RestartComputer, ScheduleAction.RunProgram
                        ' these actions are not re-applied after a miner restart
                    Case Else
                        If MinerRestarted Then
                            ' determine if we should preserve the state of a restart action
                            If (tScheduledAction.HasRan AndAlso tScheduledAction.PersistAfterRestart) AndAlso collectionSchedules.IsPersistableAction(tScheduledAction.Action) AndAlso collectionSchedules.IsPersistableFrequency(tScheduledAction.Frequency) Then
                                If tScheduledAction.IsActive Then
                                    ' consider whether this restart action has a stop time
                                    If tScheduledAction.HasStopTime Then
                                        ' A stop time inside the look-ahead window counts as
                                        ' passed, so the action is deactivated instead of
                                        ' re-applied.
                                        If tScheduledAction.StopTime <= IdleExpectedByTime Then
                                            ' this action's stop time is already past, assume it should stop
                                            tScheduledAction.IsActive = False
                                        Else
                                            ' this action's stop time is still in the future
                                            bRestartAction = True
                                            bContinue = True
                                        End If
                                    Else
                                        ' this action has no stop time defined so it should persist for as long as the miner is restarted
                                        bRestartAction = True
                                        bContinue = True
                                    End If
                                End If
                            Else
                                ' determine which actions should not be persisted after restarts
                                If tScheduledAction.PersistAfterRestart AndAlso tScheduledAction.HasRan Then
                                    ' treat as presisted
                                Else
                                    ' reset action states of restart actions since this was not set to persist (or marked active but never ran, e.g. skipped while the miner was stopped)
                                    tScheduledAction.IsActive = False
                                End If
                            End If
                        End If
                End Select

                If bContinue Then
                    ' From here on, bContinue means "run now". Only a restart re-apply is presumed
                    ' due. Each frequency case below must set it True itself, and the reason
                    ' string is only a default that later cases overwrite.
                    bContinue = bRestartAction
                    If bContinue = False Then ScheduleActionFailReason = "Action is not in restart persistance mode."

                    ' check frequency option
                    Select Case tScheduledAction.Frequency
                        Case ScheduleFrequency.None
                            Dim dFreqSeconds As Double = tScheduledAction.FrequencyDuration * 60
                            If tScheduledAction.Time = Nothing Then
                                tScheduledAction.Time = tScheduledAction.NextRunTime
                            Else
                                tScheduledAction.Time = DateAdd(DateInterval.Second, dFreqSeconds, tScheduledAction.LastRunTime)
                                NextRunTime = tScheduledAction.NextRunTime
                            End If

                            ' don't wait, just run as soon as the start condition is met
                            If tScheduledAction.NextRunTime <= Now Then
                                bContinue = True
                            End If
                        Case ScheduleFrequency.EveryXMinutes
                            lFrequencySeconds = CLong(tScheduledAction.FrequencyDuration)
                            ' FrequencyDuration is in minutes and is compared with idle seconds.
                            ' For example, 10 minutes requires 600 idle seconds.
                            lFrequencySeconds = lFrequencySeconds * 60
                            ' Idle time is re-read for each action because earlier actions in this
                            ' loop may take time to run.
                            lIdleSeconds = GetIdleSeconds()

                            If lIdleSeconds >= lFrequencySeconds Then
                                ' The action fires only on the edge from inactive to active.
                                ' IsActive stays True while the condition holds, so the action is
                                ' not re-run on every check. Clearing it when the condition ends
                                ' lets it fire again next time. A restart re-apply keeps it
                                ' active.
                                If tScheduledAction.IsActive = False Then
                                    bContinue = True
                                    tScheduledAction.IsActive = True
                                ElseIf bRestartAction Then
                                    tScheduledAction.IsActive = True
                                End If
                            Else
                                tScheduledAction.IsActive = False
                                bContinue = False
                                ScheduleActionFailReason = "Computer is not in idle mode."
                            End If
                        Case ScheduleFrequency.WhileComputerIsIdle
                            If IsComputerIdleActual Then
                                If tScheduledAction.IsActive = False Then
                                    bContinue = True
                                    tScheduledAction.IsActive = True
                                ElseIf bRestartAction Then
                                    tScheduledAction.IsActive = True
                                End If
                            Else
                                ' the computer is not idle, so do not start the action
                                bContinue = False
                                tScheduledAction.IsActive = False
                                ScheduleActionFailReason = "Computer is not in idle mode."
                            End If
                        Case ScheduleFrequency.WhileTargetProgramIsRunning
                            If IsProgramRunning(tScheduledAction.FrequencyOption) Then
                                If tScheduledAction.IsActive = False Then
                                    bContinue = True
                                    tScheduledAction.IsActive = True
                                ElseIf bRestartAction Then
                                    tScheduledAction.IsActive = True
                                End If
                            Else
                                ' the program is not running, or is showing as not resonsive because it is being monitored (profiles in use...)
                                bContinue = False
                                tScheduledAction.IsActive = False
                                ScheduleActionFailReason = "Program is not running."
                            End If
                        Case ScheduleFrequency.WhileTargetProgramIsNotRunning
                            If IsProgramRunning(tScheduledAction.FrequencyOption) Then
                                tScheduledAction.IsActive = False
                                bContinue = False
                                ScheduleActionFailReason = "Program is running."
                            Else
                                If tScheduledAction.IsActive = False Then
                                    bContinue = True
                                    tScheduledAction.IsActive = True
                                ElseIf bRestartAction Then
                                    tScheduledAction.IsActive = True
                                End If
                            End If

                        Case ScheduleFrequency.WhenEventOccurs
                            bContinue = False
                            ScheduleActionFailReason = "Action is event-triggered and not handled by monitor."

                        Case Else
                            ' Once, Daily, WeeklyDays, MonthlyDates, WeeklyDaysOfMonth,

                            NextRunTime = tScheduledAction.Time

                            If isMinerRunning Then
                                ' when action start time is in the past compared with current miner start time, re-update the time
                                If tScheduledAction.NextRunTime < DateAdd(DateInterval.Minute, -1, Miner.ProcessStartTime) Then
                                    tScheduledAction.NextRunTime = tScheduledAction.GetNextRunTime(False)
                                End If
                            End If
                            ' A stale run time is moved forward before the window test below.
                            ' Otherwise a missed time would stay in the past and never fire.
                            If tScheduledAction.NextRunTime < PreviousCheckTime Then
                                tScheduledAction.NextRunTime = tScheduledAction.GetNextRunTime(False)
                            End If
                            ' when action start time nears current time
                            If tScheduledAction.NextRunTime > PreviousCheckTime AndAlso tScheduledAction.NextRunTime <= dtNow Then
                                bContinue = True
                            ElseIf tScheduledAction.IsActive Then
                                bContinue = bRestartAction
                                If bContinue = False Then
                                    ScheduleActionFailReason = "Action is already active."
                                End If
                            End If

                    End Select


                    ' check stop time (really ought to use an event-based timer for this instead of polling)
                    If tScheduledAction.HasStopTime AndAlso (tScheduledAction.IsActive OrElse tScheduledAction.Action = ScheduleAction.SwitchProfile) Then
                        ' If the stop time passed, then we should stop here and also re-start accordingly
                        If tScheduledAction.StopTime > PreviousCheckTime AndAlso tScheduledAction.StopTime <= dtNow Then
                            bStopAction = True
                            bContinue = True
                            bRestartAction = False
                        End If
                    End If

                    ' execute action if needed
                    If bContinue Then bActionDue = True
                    If bContinue Then

                        Select Case tScheduledAction.Action

                            Case ScheduleAction.StartMiner
                                ' The action is skipped when the miner is already in the requested
                                ' state. The reason is kept so a debug line can report it.
                                If isMinerRunning Then
                                    ' miner is running
                                    bContinue = False
                                    ScheduleActionFailReason = "The miner is already running."
                                    Log("Scheduler: Ignored {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} because the miner is already running.")
                                End If

                            Case ScheduleAction.StopMiner
                                If isMinerRunning = False Then
                                    ' miner is not running
                                    bContinue = False
                                    ScheduleActionFailReason = "The miner is already stopped."
                                    Log("Scheduler: Ignored {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} because the miner is not running.")
                                End If

                            Case ScheduleAction.SendCommandToMinerAPI
                                If isMinerRunning = False Then
                                    ' miner is not running
                                    bContinue = False
                                    ScheduleActionFailReason = "The miner is not running or able to receive API commands."
                                    Log("Scheduler: Ignored {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} because the miner is not running.")
                                End If

                            Case ScheduleAction.RestartMiner
                                If isMinerRunning = False Then
                                    ' miner is not running
                                    If tScheduledAction.StartMinerIfNotRunning Then
                                        ' start the miner
                                        Dim retStartMiner As Scheduler.SchedulerActionResult = Scheduler.ScheduleStartMiner(tScheduledAction)
                                        If retStartMiner = Scheduler.SchedulerActionResult.Success Then
                                            Log("Scheduler: Miner started as requested to complete {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "}.")
                                        ElseIf retStartMiner = Scheduler.SchedulerActionResult.Aborted Then
                                            Log("Scheduler: Aborted {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "}.")
                                            ' Aborted ends the whole check at once. The remaining
                                            ' actions, the idle snapshot and the schedule reload
                                            ' or refresh are all skipped.
                                            Return False
                                        Else
                                            ' A failed start does not clear bContinue, so the
                                            ' scheduled action is still attempted afterwards.
                                            ScheduleActionFailReason = "Failed to start miner successfully."
                                            Log("Scheduler: Failed to start miner successfully as requested to complete {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "}.")
                                        End If
                                    Else
                                        bContinue = False
                                        ScheduleActionFailReason = "Ignored because the miner is not running."
                                        Log("Scheduler: Ignored {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} because the miner is not running.")
                                    End If
                                End If

                            Case ScheduleAction.SwitchProfile, ScheduleAction.SwitchPool, ScheduleAction.SetGPUClocks, ScheduleAction.SetGPUFanSpeed, ScheduleAction.SetIntensity
                                If isMinerRunning = False Then
                                    ' miner is not running
                                    If tScheduledAction.StartMinerIfNotRunning Then
                                        ' start the miner
                                        Dim retStartMiner As Scheduler.SchedulerActionResult = Scheduler.ScheduleStartMiner(tScheduledAction)
                                        If retStartMiner = Scheduler.SchedulerActionResult.Success Then
                                            Log("Scheduler: Miner started as requested to complete {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "}.")
                                        ElseIf retStartMiner = Scheduler.SchedulerActionResult.Aborted Then
                                            Log("Scheduler: Aborted {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "}.")
                                            Return False
                                        Else
                                            ScheduleActionFailReason = "Failed to start miner successfully."
                                            Log("Scheduler: Failed to start miner successfully as requested to complete {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "}.")
                                        End If
                                    Else
                                        bContinue = False
                                        ScheduleActionFailReason = "Ignored because the miner is not running."
                                        Log("Scheduler: Ignored {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} because the miner is not running.")
                                    End If
                                End If

                            Case ScheduleAction.RestartComputer
                                ' not required here

                            Case ScheduleAction.ShutdownComputer
                                ' not required here

                            Case ScheduleAction.RunProgram
                                ' not required here

                        End Select

                    End If

                    ' This is the attempt number used in the alert text. For example, two previous
                    ' failures give 3. It is at least 1 whenever the count is non-negative, so the
                    ' attempt suffix is always shown.
                    AttemptNumber = tScheduledAction.ConsecutiveFailCount + 1

                    If Not bStopAction Then
                        If bContinue = False Then
                            ' see if action fail reason may cancel this action for a short while (ie if someone is running another miner)
                            If tScheduledAction.ConsecutiveFailCount > 0 Then
                                If (tScheduledAction.HasStopTime = False OrElse (tScheduledAction.HasStopTime AndAlso tScheduledAction.StopTime > IdleExpectedByTime)) Then
                                    bContinue = True
                                End If
                            End If
                        End If
                        If bStopAction = False AndAlso bContinue Then
                            ' A threshold of 0 or less turns off the count limit here. The Failed
                            ' flag alone still causes the action to be skipped.
                            If tScheduledAction.Failed OrElse (tScheduledAction.ConsecutiveFailCount >= Monitor.ScheduledActionFailThreshold AndAlso Monitor.ScheduledActionFailThreshold > 0) Then
                                If tScheduledAction.ConsecutiveFailCount = 1 Then
                                    Log("Scheduler: skipping {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} because its consecutive failures have reached the limit of " & CStr(Monitor.ScheduledActionFailThreshold) & ". This will be reset after the next miner restart.")
                                ElseIf tScheduledAction.ConsecutiveFailCount >= Monitor.ScheduledActionFailThreshold Then
                                    Log("Scheduler: skipping {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} because it has " & CStr(tScheduledAction.ConsecutiveFailCount) & " consecutive failures, more than the limit of " & CStr(Monitor.ScheduledActionFailThreshold) & ". This will be reset after the next miner restart.")
                                End If
                                tScheduledAction.Failed = True
                                ' the limit has been reached for failed attempts for this action, so skip it
                                bContinue = False
                                ScheduleActionFailReason = "This action's consecutive failures (" & CStr(tScheduledAction.ConsecutiveFailCount) & " has exceeded the limit (" & CStr(Monitor.ScheduledActionFailThreshold) & ")."
                                tScheduledAction.IsActive = False
                            Else
                                ' it has failed before, but the limit has not been reached, so you can try again
                                If tScheduledAction.Failed AndAlso tScheduledAction.ConsecutiveFailCount < Monitor.ScheduledActionFailThreshold AndAlso Monitor.ScheduledActionFailThreshold > 0 Then tScheduledAction.Failed = False
                            End If
                        End If
                    End If

                    ' special case
                    If tScheduledAction.Frequency = ScheduleFrequency.WhenEventOccurs Then
                        bContinue = False
                        ScheduleActionFailReason = "The action is event triggered and not handled by monitor."
                    End If

                    ' the schedule list needs to be reloaded when an action is run
                    If bContinue Then
                        bScheduleUpdateNeeded = True
                    End If

                    ' update active state
                    If bContinue Then
                        ' Marking a persistable action active is what makes the restart check at
                        ' the top re-apply it after the next miner restart.
                        If collectionSchedules.IsPersistableAction(tScheduledAction.Action) AndAlso tScheduledAction.PersistAfterRestart Then
                            tScheduledAction.IsActive = True
                        End If

                        If tScheduledAction.HasStopTime Then
                            If bStopAction = False Then
                                ' mark this action as active, because it will be stopped
                                tScheduledAction.IsActive = True
                            End If
                        End If

                        Dim attemptText As String = ""
                        If AttemptNumber > 0 Then
                            attemptText = " (" & GetNumberWord(AttemptNumber) & " attempt)"
                        End If

                        ' Profile switches get debug log lines only. They produce no alerts here.
                        If tScheduledAction.Action <> ScheduleAction.SwitchProfile Then
                            If bStopAction Then
                                ' stopping this scheduled action
                                CGW.formMainInstance.ShowAlert("Scheduler preparing to stop scheduled action" & vbNewLine & _
                                                                "{" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "}" & vbNewLine & _
                                                                "as requested" & attemptText, 5, Global.CGWatcher.AlertTypes.ScheduleAlert)
                                Log("Scheduler: Preparing to stop {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} scheduled action...")
                            ElseIf bRestartAction Then
                                ' re-applying this action because it needs to persist and the miner restarted
                                CGW.formMainInstance.ShowAlert("Scheduler preparing to re-apply scheduled action" & vbNewLine & _
                                                                "{" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "}" & vbNewLine & _
                                                                "to persist after miner restart" & attemptText, 5, Global.CGWatcher.AlertTypes.ScheduleAlert)
                                Log("Scheduler: Preparing to re-apply {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} scheduled action after a restart occurred...")
                            Else
                                ' running action for the first time (or it was stopped and hasn't yet persisted over a miner restart)
                                CGW.formMainInstance.ShowAlert("Scheduler preparing to run scheduled action" & vbNewLine & _
                                                                "{" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "}" & vbNewLine & _
                                                                "as requested" & attemptText, 5, Global.CGWatcher.AlertTypes.ScheduleAlert)
                                Log("Scheduler: Preparing to run {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} scheduled action...")
                            End If
                        Else
                            If bRestartAction Then
                                ' avoid scheduled actions to switch profiles from getting called twice
                                Log("[D] Scheduler says {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} should be considered to re-run after restart.")
                            ElseIf bStopAction Then
                                Log("[D] Scheduler says {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} should be considered to stop.")
                            Else
                                Log("[D] Scheduler says {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} should be considered to run.")
                            End If
                        End If

                        ' An Aborted result returns at once, with the same effect as an aborted
                        ' miner start. All other results fall through to the success and failure
                        ' handling below.
                        Dim RunActionResult As Scheduler.SchedulerActionResult = tScheduledAction.RunAction(bStopAction, bRestartAction, Nothing, Nothing)
                        Select Case RunActionResult
                            Case Scheduler.SchedulerActionResult.Success
                                bSuccess = True
                            Case Scheduler.SchedulerActionResult.Failed
                                bSuccess = False
                            Case Scheduler.SchedulerActionResult.Aborted
                                Log("[D] Scheduler says mission aborted.")
                                Return False
                            Case Scheduler.SchedulerActionResult.Ignored
                                bSuccess = True

                        End Select
                        If bSuccess Then
                            ' Ignored counts as success for the fail counter, but the action is
                            ' marked inactive so its trigger can fire it again.
                            If RunActionResult <> Scheduler.SchedulerActionResult.Ignored Then
                                If bStopAction Then
                                    ' the scheduled action is stopped
                                    CGW.formMainInstance.ShowAlert("Scheduler: stop scheduled action" & vbNewLine & _
                                                                    "{" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "}" & vbNewLine & _
                                                                    "success!", 5, Global.CGWatcher.AlertTypes.GoodAlert)
                                    Log("Scheduler: stop {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} scheduled action success!")
                                    tScheduledAction.IsActive = False
                                ElseIf bRestartAction Then
                                    ' re-applied a scheduled action that persists while the miner is restarted
                                    CGW.formMainInstance.ShowAlert("Scheduler: re-apply scheduled action" & vbNewLine & _
                                                                    "{" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "}" & vbNewLine & _
                                                                    "success!", 5, Global.CGWatcher.AlertTypes.GoodAlert)
                                    Log("Scheduler: re-apply {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} scheduled action success!")
                                Else
                                    CGW.formMainInstance.ShowAlert("Scheduler: run scheduled action" & vbNewLine & _
                                                                   "{" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "}" & vbNewLine & _
                                                                   "success!", 5, Global.CGWatcher.AlertTypes.GoodAlert)
                                    Log("Scheduler: run {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} scheduled action success!")
                                End If
                            Else
                                tScheduledAction.IsActive = False
                            End If
                            ' remove non-repeat actions after they have been run
                            If tScheduledAction.RunOnce AndAlso (tScheduledAction.HasStopTime = False OrElse bStopAction) Then
                                If Schedule.RemoveByID(tScheduledAction.ID) Then
                                    advanceIndex = False
                                End If
                            End If
                        End If
                    Else
                        ' not to run action now
                        If bActionDue Then
                            Log("[D] Scheduler skipped {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "}. Reason: " & ScheduleActionFailReason)
                        End If
                    End If

                End If

                ' set active state according to success of action
                If bSuccess = False Then
                    tScheduledAction.ConsecutiveFailCount = tScheduledAction.ConsecutiveFailCount + 1
                    ' The consecutive count is only mentioned after the second failure in a row.
                    CGW.formMainInstance.ShowAlert("Unable to perform scheduled action" & IIf(tScheduledAction.ConsecutiveFailCount > 1, " (" & GetNumberWord(tScheduledAction.ConsecutiveFailCount) & " consecutive failure)", "") & vbNewLine & _
                                                "{" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "}" & vbNewLine & _
                                                "See log for more information", 10, Global.CGWatcher.AlertTypes.BadAlert)
                    tScheduledAction.IsActive = False
                    ' When the stop time is within the look-ahead window, the Failed flag is left
                    ' as it was because the action is about to end anyway.
                    If Not (tScheduledAction.HasStopTime AndAlso tScheduledAction.StopTime < IdleExpectedByTime) Then
                        If tScheduledAction.ConsecutiveFailCount >= Monitor.ScheduledActionFailThreshold Then
                            tScheduledAction.Failed = True
                            Log("Scheduler: scheduled action {" & tScheduledAction(ScheduledActionTriggerReason.ActionTriggered) & "} temporarily disabled after failing " & CStr(tScheduledAction.ConsecutiveFailCount) & " consecutive times. It will be re-enabled after the next miner restart, or you can re-enable it manually.")
                        Else
                            tScheduledAction.Failed = False
                        End If
                    End If
                ElseIf bContinue Then
                    ' success (an action that was not run, e.g. skipped at the limit, keeps its count)
                    tScheduledAction.ConsecutiveFailCount = 0
                    tScheduledAction.Failed = False
                End If

            End If

            ' clean up
            tScheduledAction = Nothing
            ' The index only advances when the current item stayed in the list. Advancing after a
            ' removal would skip the following action.
            If advanceIndex Then scheduleIndex += 1
        End While

        LastCheckComputerWasIdle = bComputerIsIdle
        LastCheckIdleSeconds = GetIdleSeconds()

        If bScheduleUpdateNeeded Then
            CGW.formMainInstance.ReloadSchedule()
        Else
            CGW.formMainInstance.UpdateScheduleNextRunTimes()
        End If
        Return True

' Resume Next continues at the statement after the one that raised the error. A failing step
' inside the loop is logged and the remaining actions are still processed.
ErrHandler:
        Log("Monitor.CheckScheduledActions Error " & Err.Number & ": " & Err.Description)
        Err.Clear()
        Resume Next

    End Function
#End Region

#Region "WER Window"
    Friend Sub DisableWERUI()
        On Error GoTo ErrHandler

        ' The registry is left untouched when the monitor is not enabled.
        If AllowDisableWERUI = False Or Enabled = False Then Return

        ' get existing WERShowUI value
        mvarWERShowUIValue =
            My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\Windows Error Reporting", "DontShowUI", Nothing)
        If mvarWERShowUIValue Is Nothing Then
            ' no value exists so create it
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\Windows Error Reporting", "DontShowUI", 1)
            WriteToLog("[D] WER DontShowUI value was created and set to 1 (disabled).")
            ' no value to restore: kept empty, so restoring deletes the value
            SaveSetting("CGWatcher", "WERUIDefault", "")
        Else
            ' save existing ShowWERUI value
            SaveSetting("CGWatcher", "WERUIDefault", mvarWERShowUIValue)
            ' write value to registry in case it changed (affecting default value??)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\Windows Error Reporting", "DontShowUI", 1)
            WriteToLog("[D] WER DontShowUI value exists (" & mvarWERShowUIValue & ") and was set to 1 (disabled).")

        End If
        ' save a flag in memory for quick checks
        mvarWERUIDisabled = True

        Exit Sub

' Errors are logged and swallowed. The flag above stays unchanged when the write fails part way.
ErrHandler:
        Log("[D] Monitor.DisableWERUI Error " & Err.Number & ": " & Err.Description)
        Err.Clear()

    End Sub

    Friend Sub RestoreWERUI()
        On Error GoTo ErrHandler

        If AllowDisableWERUI = False Or mvarWERUIDisabled = False Then Return

        ' restore previously saved WER Key DontShowUI value
        mvarWERShowUIValue = GetSetting("CGWatcher", "WERUIDefault", 0)
        If mvarWERShowUIValue = "" Then
            ' just delete it from the registry to restore it to its default state
            My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\Windows Error Reporting", True).DeleteValue("DontShowUI", False)
            WriteToLog("[D] WER DontShowUI value was deleted because it did not previously exist.")
        Else
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\Windows Error Reporting", "DontShowUI", CInteger(mvarWERShowUIValue, 0))
            WriteToLog("[D] WER DontShowUI value was restored to " & mvarWERShowUIValue & ".")
        End If

        Exit Sub

ErrHandler:
        Log("[D] Monitor.RestoreWERUI Error " & Err.Number & ": " & Err.Description)
        Err.Clear()

    End Sub
#End Region

#Region "Lauch Monitor Utilities"
    Friend Function PerformComputerRestart(Optional ByVal Countdown As Integer = 30, Optional ByVal RestartReason As String = "CGWatcher is restarting your computer as you requested after a sick or dead GPU") As Boolean
        On Error GoTo ErrHandler

        ' The flag is cleared first so a cancel from an earlier countdown does not block this one.
        AbortShutdown = False

        ' The reason is capped at 127 characters before it is shown and passed to RestartComputer.
        If RestartReason.Length > 127 Then
            RestartReason = GetLeft(RestartReason, 127)
        End If

        ' An already visible dialog is reused and brought forward rather than shown a second time.
        If frmShutdown.Visible Then
            frmShutdown.BringToFront()
            frmShutdown.Activate()
            frmShutdown.Focus()
        Else
            frmShutdown.Show(frmMain)
        End If
        Log("Preparing to perform computer restart in " & Countdown & " seconds...")
        frmShutdown.lblMessage.Text = RestartReason & "..."
        Dim i As Integer
        ' With the default of 30 this counts 30 down to 1, about one second per step. A countdown
        ' of 0 or less skips the loop and restarts at once unless AbortShutdown is set.
        For i = Countdown To 1 Step -1
            ' Hiding the dialog is the cancel signal. It is checked before and after each
            ' one-second wait, so a cancel is seen within about a second.
            If frmShutdown.Visible = False Then
                ' user clicked "Cancel" to abort shutdown
                Log("Restart canceled by user.")
                Return False
            Else
                If i = 1 Then
                    frmShutdown.lblCountDown.Text = "Your computer will be restarted in:   " & CStr(i) & " second."
                Else
                    frmShutdown.lblCountDown.Text = "Your computer will be restarted in:   " & CStr(i) & " seconds."
                End If
                frmShutdown.lblCountDown.Refresh()
                Wait(1)
                If frmShutdown.Visible = False Then
                    ' user clicked "Cancel" to abort shutdown
                    Log("Restart canceled by user.")
                    Return False
                End If
            End If
        Next
        If AbortShutdown = False Then
            Log("Attempting to restart computer, initiated " & RestartReason & ".")
            ' A delay of 0 is passed because the countdown has already been shown.
            CommonModule.RestartComputer(0, RestartReason, ForceCloseProgramsOnRestart)
            Return True
        Else
            Log("Restart computer canceled.")
            Return False
        End If

' The handler falls through to End Function, so an error returns False.
ErrHandler:
        Log("Monitor.RestartComputer Error " & Err.Number & ": " & Err.Description & "! The computer may not have been restarted successfully.")
        Err.Clear()

    End Function
#End Region

End Class
