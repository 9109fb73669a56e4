Imports System.Globalization
Imports IniParser.Model

''' <summary>
''' One scheduled action, read from a section of schedule.ini. The monitor's
''' CheckScheduledActions (classMonitor.ScheduledActions.vb) decides when it is due and calls RunAction; the
''' action's settings are read-only here, the run state (IsActive, Failed, counts and times) is
''' kept in memory only. An action that changes something (a profile, a pool, GPU values, a
''' stopped miner) remembers what it replaced, and its stop action puts that back.
''' </summary>
Friend Class classSchedule

#Region "Settings (schedule.ini)"
    ''' <summary>
    ''' -1 until FromIni reads a number from the "ID" key; SetID replaces it when it was missing or
    ''' taken. WriteTo builds the section name from it ("Action" &amp; ID), so two actions with the
    ''' same ID would write the same section name.
    ''' </summary>
    Private mvarID As Integer = -1
    ''' <summary>
    ''' The Order argument given to FromIni. It is not read from or written to schedule.ini.
    ''' </summary>
    Private mvarOrder As Integer
    Private mvarEnabled As Boolean
    Private mvarAction As ScheduleAction
    Private mvarFrequency As ScheduleFrequency
    ''' <summary>
    ''' Parsed with the invariant culture, so "1.5" reads as one and a half minutes. A value that
    ''' does not parse, such as "1,5", becomes 0. For None, 0 means "run once, do not repeat".
    ''' </summary>
    Private mvarFrequencyDuration As Double
    Private mvarFrequencyOption As String = ""
    ''' <summary>
    ''' Text handed to collectionSchedules.DayMatches. It is passed as Nothing when blank, so the
    ''' day list's format and defaults are DayMatches' rules, not this class's.
    ''' </summary>
    Private mvarDays As String = ""
    ''' <summary>
    ''' For a time of day, ParseTime stamps today's date at load. The daily patterns use only its
    ''' TimeOfDay; None and Once use the full value. Date.MinValue means no time was set.
    ''' </summary>
    Private mvarStartTime As Date
    ''' <summary>
    ''' True when Time carried a date. In the day patterns that date is the earliest day the action
    ''' may run.
    ''' </summary>
    Private mvarStartHasDate As Boolean
    ''' <summary>
    ''' False when StopTime was empty or unreadable. StopTime then returns Date.MinValue, and
    ''' FrequencyText adds no "until".
    ''' </summary>
    Private mvarHasStopTime As Boolean
    Private mvarStopTime As Date
    Private mvarStopHasDate As Boolean
    Private mvarPersistAfterRestart As Boolean
    Private mvarRunOnce As Boolean
    Private mvarStartMinerIfNotRunning As Boolean
    Private mvarProfileID As Integer = -1
    Private mvarValue As String = ""
    Private mvarValue2 As String = ""
    Private mvarDevices As String = ""

    Private Const DATE_TIME_FORMAT As String = "yyyy-MM-dd HH:mm:ss"
    Private Const TIME_FORMAT As String = "HH:mm:ss"
#End Region

#Region "Run state"
    ''' <summary>
    ''' Set only by a successful (non-stop) RunAction. It decides whether GetNextRunTime and
    ''' StopTime count from LastRunTime.
    ''' </summary>
    Private mvarHasRan As Boolean
    Private mvarLastRunTime As Date
    ' What the action replaced, put back by its stop action.
    Private mvarPreviousProfileID As Integer = -1
    ''' <summary>
    ''' -1 means nothing to restore. RunActual(SwitchPool) sets it only when the current
    ''' top-priority pool is known (&gt;= 0).
    ''' </summary>
    Private mvarPreviousPool As Integer = -1
    ''' <summary>
    ''' GPU ID to the value the first command (engine clock, fan speed or intensity) had before the
    ''' action set it. Only successful sends with a known old value are stored.
    ''' </summary>
    Private mvarPreviousValues As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Same as mvarPreviousValues for the second command, which only SetGPUClocks uses (the memory
    ''' clock).
    ''' </summary>
    Private mvarPreviousValues2 As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Lets the StopMiner stop action restart the miner only when this action was what stopped it.
    ''' A miner stopped by the user stays stopped.
    ''' </summary>
    Private mvarMinerStoppedByAction As Boolean
    ''' <summary>
    ''' The process RunProgram launched, closed by the stop action. It stays Nothing when
    ''' Process.Start started no new process (for example a document opened in an already running
    ''' program), so there is then nothing to close.
    ''' </summary>
    Private mvarStartedProcess As Process

    ''' <summary>
    ''' Failures in a row; reset by a success.
    ''' </summary>
    Friend ConsecutiveFailCount As Integer
    ''' <summary>
    ''' Set when ConsecutiveFailCount reached the monitor's ScheduledActionFailThreshold; the
    ''' action is skipped while it is set.
    ''' </summary>
    Friend Failed As Boolean
    ''' <summary>
    ''' The action is in effect (its condition holds, or it ran and has not been stopped yet).
    ''' </summary>
    Friend IsActive As Boolean
    ''' <summary>
    ''' The action's time as the monitor last worked it out; starts as the configured time.
    ''' </summary>
    Friend Time As Date
    ''' <summary>
    ''' When the action is next due. Date.MinValue for actions that follow a condition or an event.
    ''' </summary>
    Friend NextRunTime As Date
#End Region

#Region "Properties"
    ''' <summary>
    ''' -1 for the empty action that stands for "none".
    ''' </summary>
    Friend ReadOnly Property ID As Integer
        Get
            Return mvarID
        End Get
    End Property

    ''' <summary>
    ''' Position in schedule.ini; Schedule.Sort orders by it.
    ''' </summary>
    Friend ReadOnly Property Order As Integer
        Get
            Return mvarOrder
        End Get
    End Property

    Friend ReadOnly Property Enabled As Boolean
        Get
            Return mvarEnabled
        End Get
    End Property

    Friend ReadOnly Property Action As ScheduleAction
        Get
            Return mvarAction
        End Get
    End Property

    Friend ReadOnly Property Frequency As ScheduleFrequency
        Get
            Return mvarFrequency
        End Get
    End Property

    ''' <summary>
    ''' Minutes: idle minutes for EveryXMinutes, the repeat interval for None.
    ''' </summary>
    Friend ReadOnly Property FrequencyDuration As Double
        Get
            Return mvarFrequencyDuration
        End Get
    End Property

    ''' <summary>
    ''' The program for WhileTargetProgramIs(Not)Running, the event for WhenEventOccurs.
    ''' </summary>
    Friend ReadOnly Property FrequencyOption As String
        Get
            Return mvarFrequencyOption
        End Get
    End Property

    ''' <summary>
    ''' The event a WhenEventOccurs action waits for (from FrequencyOption).
    ''' </summary>
    Friend ReadOnly Property TriggerEvent As ScheduleEvent
        Get
            ' A blank option gives the default, and an unknown name makes ParseEnum return
            ' Nothing. GetValueOrDefault turns that into Event_Unknown too, so this never returns
            ' Nothing.
            Return ParseEnum(Of ScheduleEvent)(mvarFrequencyOption, ScheduleEvent.Event_Unknown).GetValueOrDefault(ScheduleEvent.Event_Unknown)
        End Get
    End Property

    Friend ReadOnly Property ProfileID As Integer
        Get
            Return mvarProfileID
        End Get
    End Property

    Friend ReadOnly Property HasStopTime As Boolean
        Get
            Return mvarHasStopTime
        End Get
    End Property

    ''' <summary>
    ''' When the action is to be stopped. A stop time with a date is used as it is; a time of day
    ''' means the first such moment after the action last ran (or, before it ran, after its next
    ''' run time), so "22:00 until 06:00" stops at 06:00 the next morning.
    ''' </summary>
    Friend ReadOnly Property StopTime As Date
        Get
            If Not mvarHasStopTime Then Return Date.MinValue
            ' A stop time with a date is absolute: it does not move with runs, and once it has
            ' passed it stays in the past.
            If mvarStopHasDate Then Return mvarStopTime
            ' Counting from the last run ties a time-of-day stop to the occurrence that is in
            ' effect. Before any run, NextRunTime stands in for it.
            Dim dtBase As Date = If(mvarHasRan, mvarLastRunTime, NextRunTime)
            ' Returns MinValue (condition or event actions) and MaxValue (not due again)
            ' unchanged. The MaxValue check also keeps AddDays(1) below from overflowing.
            If dtBase = Date.MinValue OrElse dtBase.Date >= Date.MaxValue.Date Then Return dtBase
            Dim dtStop As Date = dtBase.Date.Add(mvarStopTime.TimeOfDay)
            ' Example: the action ran on day D at 22:00 with stop 06:00. D 06:00 <= D 22:00, so
            ' one day is added and it stops on D+1 at 06:00. With stop 23:00 it stops on D at
            ' 23:00. An equal time also moves to the next day.
            If dtStop <= dtBase Then dtStop = dtStop.AddDays(1)
            Return dtStop
        End Get
    End Property

    ''' <summary>
    ''' The action has run successfully at least once since it was loaded.
    ''' </summary>
    Friend ReadOnly Property HasRan As Boolean
        Get
            Return mvarHasRan
        End Get
    End Property

    Friend ReadOnly Property LastRunTime As Date
        Get
            Return mvarLastRunTime
        End Get
    End Property

    ''' <summary>
    ''' Re-apply the action after the miner restarts while it is in effect.
    ''' </summary>
    Friend ReadOnly Property PersistAfterRestart As Boolean
        Get
            Return mvarPersistAfterRestart
        End Get
    End Property

    ''' <summary>
    ''' Remove the action from the schedule after it has run (after its stop, when it has a stop time).
    ''' </summary>
    Friend ReadOnly Property RunOnce As Boolean
        Get
            Return mvarRunOnce
        End Get
    End Property

    ''' <summary>
    ''' Start the miner first when the action needs it and it is not running.
    ''' </summary>
    Friend ReadOnly Property StartMinerIfNotRunning As Boolean
        Get
            Return mvarStartMinerIfNotRunning
        End Get
    End Property

    ''' <summary>
    ''' The action's description for logs and alerts: what it does (or, for StoppingAction, what
    ''' stopping it does) and when.
    ''' </summary>
    Default Friend ReadOnly Property Item(ByVal Reason As ScheduledActionTriggerReason) As String
        Get
            ' StoppingAction describes the undo (StopText) and PersistingRestart prefixes
            ' "Re-apply: ". Every other reason, ActionTriggered included, describes the action
            ' itself.
            Select Case Reason
                Case ScheduledActionTriggerReason.StoppingAction
                    Return StopText() & " (" & FrequencyText() & ")"
                Case ScheduledActionTriggerReason.PersistingRestart
                    Return "Re-apply: " & ActionText() & " (" & FrequencyText() & ")"
                Case Else
                    Return ActionText() & " (" & FrequencyText() & ")"
            End Select
        End Get
    End Property
#End Region

#Region "Next run time"
    ''' <summary>
    ''' Works out when the action is next due, from now on. SkipCurrent also skips the run time
    ''' held in NextRunTime (used after a run, so the same occurrence cannot come round again).
    ''' Returns Date.MaxValue when the action is not due again and Date.MinValue for actions that
    ''' follow a condition or an event.
    ''' </summary>
    Friend Function GetNextRunTime(ByVal SkipCurrent As Boolean) As Date
        ' Everything is measured from the moment of the call, so a result in the past can only
        ' come from the None and Once branches, which return configured times.
        Dim dtFrom As Date = Now
        If SkipCurrent Then
            ' NextRunTime is only used as the base when it still lies ahead. A run that came
            ' before its own scheduled time then skips that time rather than landing on it again.
            If NextRunTime > dtFrom AndAlso NextRunTime < Date.MaxValue Then dtFrom = NextRunTime
            ' The extra second drops the occurrence that just ran. Example: daily at 08:00, run at
            ' 08:00:00.3. dtFrom becomes 08:00:01.3, today's 08:00 < dtFrom, and the result is
            ' tomorrow at 08:00.
            dtFrom = dtFrom.AddSeconds(1)
        End If

        Select Case mvarFrequency
            Case ScheduleFrequency.None
                ' As soon as possible, then again every FrequencyDuration minutes when that is set.
                Dim dtLast As Date = Date.MinValue
                ' A run that was Ignored (SkipCurrent without HasRan) still counts from now.
                ' Without a repeat interval it stops there, rather than retrying at once on every
                ' check.
                If mvarHasRan Then
                    dtLast = mvarLastRunTime
                ElseIf SkipCurrent Then
                    dtLast = Now
                End If
                If dtLast <> Date.MinValue Then
                    ' Example: FrequencyDuration 30 and the last run at 14:10 give 14:40.
                    If mvarFrequencyDuration > 0 Then Return dtLast.AddMinutes(mvarFrequencyDuration)
                    Return Date.MaxValue
                End If
                ' Before its first run the action is due now, or at Time. A time of day set for
                ' today that has already passed is returned as it stands.
                If mvarStartTime = Date.MinValue Then Return Now
                Return mvarStartTime

            Case ScheduleFrequency.Once
                ' After a run, or an Ignored one (SkipCurrent), a Once action is never due again.
                If mvarHasRan OrElse SkipCurrent Then Return Date.MaxValue
                Return mvarStartTime

            Case ScheduleFrequency.Daily, ScheduleFrequency.WeeklyDays, ScheduleFrequency.MonthlyDates, ScheduleFrequency.WeeklyDaysOfMonth
                ' Only the date of dtFrom is used to step through days. The time comparison below
                ' decides whether today's occurrence is already past.
                Dim dtDay As Date = dtFrom.Date
                ' A start time with a date means "not before that day".
                If mvarStartHasDate AndAlso mvarStartTime.Date > dtDay Then dtDay = mvarStartTime.Date
                Dim days As Object = Nothing
                ' Days is handed over as Nothing when blank, so DayMatches applies its own default
                ' for an empty list.
                If mvarDays.Trim <> "" Then days = mvarDays
                ' A year and a month cover every pattern (e.g. the 31st or a fifth weekday).
                For i As Integer = 0 To 400
                    If collectionSchedules.DayMatches(dtDay, mvarFrequency, days) Then
                        Dim dtRun As Date = dtDay.Add(mvarStartTime.TimeOfDay)
                        ' Example: Daily at 08:00, called at 09:15. Today's 08:00 is before
                        ' dtFrom, so the loop moves on and returns tomorrow at 08:00.
                        If dtRun >= dtFrom Then Return dtRun
                    End If
                    dtDay = dtDay.AddDays(1)
                Next
                ' Reached only when DayMatches accepted no day in 401 days. MaxValue then keeps
                ' the action from being due.
                Return Date.MaxValue

            Case Else
                ' The frequencies not listed above get no clock time. The monitor decides their
                ' moment from its condition or event instead.
                Return Date.MinValue
        End Select
    End Function
#End Region

#Region "Run"
    ''' <summary>
    ''' Performs the action, or with StopAction undoes it (puts back what it replaced, stops a
    ''' miner it started, starts a miner it stopped, closes a program it started). RestartAction
    ''' marks a re-apply after a miner restart. TriggerEvent and TriggerData name the event (and
    ''' its device) for event-triggered actions; the monitor passes Nothing. Each outcome is logged
    ''' ("Scheduler: ...") and shown as an alert.
    ''' </summary>
    Friend Function RunAction(ByVal StopAction As Boolean, ByVal RestartAction As Boolean, ByVal TriggerEvent As Object, ByVal TriggerData As Object) As Scheduler.SchedulerActionResult
        ' Starts as Failed, so an exception caught below leaves a failure even before any
        ' assignment.
        Dim result As Scheduler.SchedulerActionResult = Scheduler.SchedulerActionResult.Failed
        Dim strTrigger As String = ""

        ' The trigger text is used only in the "running ..." log line below. Stop runs do not log
        ' it.
        If TriggerEvent IsNot Nothing Then
            strTrigger = " on event " & TriggerEvent.ToString
            If TriggerData IsNot Nothing AndAlso TriggerData.ToString <> "" Then strTrigger &= " (" & TriggerData.ToString & ")"
        End If

        Try
            If StopAction Then
                result = StopActual()
            Else
                ' Only event-triggered runs log a "running" line first. RunActual's own Report
                ' gives the outcome either way.
                If strTrigger <> "" Then Log("Scheduler: running {" & Me.Item(ScheduledActionTriggerReason.ActionTriggered) & "}" & strTrigger & "...")
                result = RunActual(RestartAction)
            End If
        Catch ex As Exception
            ' Exceptions, for example from Process.Start on a missing program, become a reported
            ' failure instead of reaching the monitor.
            Report(False, "error in {" & Me.Item(If(StopAction, ScheduledActionTriggerReason.StoppingAction, ScheduledActionTriggerReason.ActionTriggered)) & "}: " & GetExceptionText(ex))
            result = Scheduler.SchedulerActionResult.Failed
        End Try

        ' Stop runs never touch HasRan, LastRunTime or NextRunTime. Only starting the action moves
        ' its schedule.
        If Not StopAction Then
            If result = Scheduler.SchedulerActionResult.Success Then
                mvarHasRan = True
                mvarLastRunTime = Now
            End If
            ' Failed and Aborted leave NextRunTime as it was, so the same occurrence stays due.
            ' Ignored moves on like a success, but without recording a run.
            If result = Scheduler.SchedulerActionResult.Success OrElse result = Scheduler.SchedulerActionResult.Ignored Then
                Select Case mvarFrequency
                    ' Condition and event frequencies are left out, since GetNextRunTime would
                    ' only return MinValue for them.
                    Case ScheduleFrequency.None, ScheduleFrequency.Once, ScheduleFrequency.Daily, ScheduleFrequency.WeeklyDays, ScheduleFrequency.MonthlyDates, ScheduleFrequency.WeeklyDaysOfMonth
                        NextRunTime = GetNextRunTime(True)
                End Select
            End If
        End If
        Return result
    End Function

    Private Function RunActual(ByVal RestartAction As Boolean) As Scheduler.SchedulerActionResult
        Dim strReply As String = ""

        Select Case mvarAction
            Case ScheduleAction.StartMiner
                ' Ignored rather than Failed, so an already running miner does not count as a
                ' failure and the schedule moves on.
                If Miner.IsRunning Then
                    Report(True, Miner.Name & " is already running.")
                    Return Scheduler.SchedulerActionResult.Ignored
                End If
                Return StartMiner()

            Case ScheduleAction.StopMiner
                If Not Miner.IsRunning Then
                    Report(True, Miner.Name & " is already stopped.")
                    Return Scheduler.SchedulerActionResult.Ignored
                End If
                ' The flag is set only on a successful stop. It is what lets StopActual start the
                ' miner again at the end of the pause.
                If Miner.StopMining(True, False, StopMinerMethod.ScheduleStopped, False, False) Then
                    mvarMinerStoppedByAction = True
                    Report(True, "stopped " & Miner.Name & ".")
                    Return Scheduler.SchedulerActionResult.Success
                End If
                Report(False, "unable to stop " & Miner.Name & ".")
                Return Scheduler.SchedulerActionResult.Failed

            Case ScheduleAction.RestartMiner
                ' A restart on a stopped miner simply starts it, through StartMiner.
                If Not Miner.IsRunning Then Return StartMiner()
                If Miner.Restart(True, False, False, StartMinerMethod.ScheduleStarted) Then
                    Report(True, "restarted " & Miner.Name & ".")
                    Return Scheduler.SchedulerActionResult.Success
                End If
                Report(False, "unable to restart " & Miner.Name & ".")
                Return Scheduler.SchedulerActionResult.Failed

            Case ScheduleAction.RestartComputer
                Report(True, "restarting the computer in " & Monitor.RESTART_COMPUTER_COUNTDOWN_SECONDS & " seconds...")
                ' The monitor is paused during the countdown. When the restart is not performed it
                ' is unpaused again, and the result is Ignored rather than Failed.
                Monitor.Pause()
                If Monitor.PerformComputerRestart(Monitor.RESTART_COMPUTER_COUNTDOWN_SECONDS, "CGWatcher is restarting your computer as scheduled") Then
                    Return Scheduler.SchedulerActionResult.Success
                End If
                Monitor.Unpause()
                Report(True, "the scheduled computer restart was canceled.")
                Return Scheduler.SchedulerActionResult.Ignored

            Case ScheduleAction.ShutdownComputer
                ' Max keeps the shutdown delay from going negative. /f (force-close programs) is
                ' added only when the monitor's ForceCloseProgramsOnRestart is set.
                Dim intDelay As Integer = Math.Max(Monitor.RESTART_COMPUTER_COUNTDOWN_SECONDS, 0)
                Dim startInfo As New ProcessStartInfo("shutdown", "/s /t " & intDelay & " /c ""CGWatcher is shutting down your computer as scheduled""" & IIf(Monitor.ForceCloseProgramsOnRestart, " /f", ""))
                startInfo.UseShellExecute = False
                startInfo.CreateNoWindow = True
                ' Success only means shutdown.exe was launched. Its exit code is not checked.
                Process.Start(startInfo)
                Report(True, "shutting down the computer in " & intDelay & " seconds.")
                Return Scheduler.SchedulerActionResult.Success

            Case ScheduleAction.RunProgram
                ' Spaces and surrounding quotes are removed: a Value of "C:\Tools\app.exe" in
                ' quotes becomes C:\Tools\app.exe. Value2 is passed as the arguments.
                Dim strPath As String = mvarValue.Trim.Trim(""""c)
                If strPath = "" Then
                    Report(False, "no program is set for {" & Me.Item(ScheduledActionTriggerReason.ActionTriggered) & "}.")
                    Return Scheduler.SchedulerActionResult.Failed
                End If
                Dim programInfo As New ProcessStartInfo(strPath, mvarValue2)
                ' Shell execution lets Value name a document or a program found on the path, not
                ' only an executable file.
                programInfo.UseShellExecute = True
                ' A rooted path also gives the program its own folder as working directory. A bare
                ' name keeps the default one.
                If IO.Path.IsPathRooted(strPath) Then programInfo.WorkingDirectory = IO.Path.GetDirectoryName(strPath)
                mvarStartedProcess = Process.Start(programInfo)
                Report(True, "started " & strPath & If(mvarValue2.Trim <> "", " " & mvarValue2.Trim, "") & ".")
                Return Scheduler.SchedulerActionResult.Success

            Case ScheduleAction.SwitchProfile
                If Not Profiles.IdExists(mvarProfileID) Then
                    Report(False, "profile " & mvarProfileID & " does not exist.")
                    Return Scheduler.SchedulerActionResult.Failed
                End If
                Dim active As classProfile = Profiles.ActiveProfile
                ' Switching to the profile that is already active is Ignored, and
                ' mvarPreviousProfileID is left as it was.
                If active IsNot Nothing AndAlso active.ID = mvarProfileID Then
                    Report(True, "profile '" & active.Name & "' is already active.")
                    Return Scheduler.SchedulerActionResult.Ignored
                End If
                ' Remembered before the switch, so the stop action can switch back. Without an
                ' active profile nothing is remembered, and the stop action is then Ignored.
                If active IsNot Nothing Then mvarPreviousProfileID = active.ID
                Return SwitchToProfile(mvarProfileID, "switched to")

            Case ScheduleAction.SwitchPool
                ' An unreadable or negative pool number gives -1 and fails. Pool numbers are the
                ' miner's own, from 0.
                Dim intPool As Integer = CInteger(mvarValue, -1)
                If intPool < 0 Then
                    Report(False, "no valid pool number is set (" & mvarValue & ").")
                    Return Scheduler.SchedulerActionResult.Failed
                End If
                Dim intCurrent As Integer = Scheduler.GetTopPriorityPool()
                If intCurrent = intPool Then
                    Report(True, "the miner is already on pool " & intPool & ".")
                    Return Scheduler.SchedulerActionResult.Ignored
                End If
                ' Only a known current pool (>= 0) is remembered for the stop action.
                If intCurrent >= 0 Then mvarPreviousPool = intCurrent
                ' The miner API command is "switchpool|N"; the miner's reply message, if any, is
                ' added to the report.
                If Scheduler.SendMinerCommand("switchpool|" & intPool, strReply) Then
                    Report(True, "switched to pool " & intPool & ".")
                    Return Scheduler.SchedulerActionResult.Success
                End If
                Report(False, "unable to switch to pool " & intPool & ReplyText(strReply))
                Return Scheduler.SchedulerActionResult.Failed

            Case ScheduleAction.SetGPUClocks
                ' Value is the engine clock and Value2 the memory clock. Either may be empty, but
                ' not both.
                Return SetGPUValues("gpuengine", mvarValue, "gpumem", mvarValue2, False)

            Case ScheduleAction.SetGPUFanSpeed
                Return SetGPUValues("gpufan", mvarValue, "", "", False)

            Case ScheduleAction.SetIntensity
                Return SetGPUValues("gpuintensity", mvarValue, "", "", False)

            Case ScheduleAction.SendCommandToMinerAPI
                If mvarValue.Trim = "" Then
                    Report(False, "no API command is set.")
                    Return Scheduler.SchedulerActionResult.Failed
                End If
                If Scheduler.SendMinerCommand(mvarValue.Trim, strReply) Then
                    Report(True, "the miner accepted '" & mvarValue.Trim & "'" & ReplyText(strReply))
                    Return Scheduler.SchedulerActionResult.Success
                End If
                Report(False, "the miner did not accept '" & mvarValue.Trim & "'" & ReplyText(strReply))
                Return Scheduler.SchedulerActionResult.Failed
        End Select

        ' Reached only by an action value that no Case above handles.
        Report(False, "unknown action " & CInt(mvarAction) & ".")
        Return Scheduler.SchedulerActionResult.Failed
    End Function

    Private Function StopActual() As Scheduler.SchedulerActionResult
        Dim strReply As String = ""

        Select Case mvarAction
            ' The stop of a StartMiner action ends the mining period. It stops the miner whoever
            ' started it.
            Case ScheduleAction.StartMiner
                ' End of a mining period.
                If Not Miner.IsRunning Then
                    Report(True, Miner.Name & " is already stopped.")
                    Return Scheduler.SchedulerActionResult.Ignored
                End If
                If Miner.StopMining(True, False, StopMinerMethod.ScheduleStopped, False, False) Then
                    Report(True, "stopped " & Miner.Name & " at the end of {" & Me.Item(ScheduledActionTriggerReason.ActionTriggered) & "}.")
                    Return Scheduler.SchedulerActionResult.Success
                End If
                Report(False, "unable to stop " & Miner.Name & ".")
                Return Scheduler.SchedulerActionResult.Failed

            Case ScheduleAction.StopMiner
                ' End of a pause: mining resumes, if this action was what stopped it.
                If Not mvarMinerStoppedByAction Then Return Scheduler.SchedulerActionResult.Ignored
                ' Cleared before the start attempt, so a failed start is not retried by a later
                ' stop.
                mvarMinerStoppedByAction = False
                If Miner.IsRunning Then
                    Report(True, Miner.Name & " is already running.")
                    Return Scheduler.SchedulerActionResult.Ignored
                End If
                Return StartMiner()

            Case ScheduleAction.RunProgram
                If mvarStartedProcess Is Nothing Then Return Scheduler.SchedulerActionResult.Ignored
                Dim p As Process = mvarStartedProcess
                ' Cleared before closing, so a second stop call finds nothing and returns Ignored.
                mvarStartedProcess = Nothing
                If p.HasExited Then
                    p.Dispose()
                    Report(True, "the program started by {" & Me.Item(ScheduledActionTriggerReason.ActionTriggered) & "} has already closed.")
                    Return Scheduler.SchedulerActionResult.Ignored
                End If
                ' The program first gets a polite close request. It is killed only if it is still
                ' running after 10 seconds.
                p.CloseMainWindow()
                If Not p.WaitForExit(10000) Then p.Kill()
                p.Dispose()
                Report(True, "closed " & mvarValue.Trim & ".")
                Return Scheduler.SchedulerActionResult.Success

            Case ScheduleAction.SwitchProfile
                If mvarPreviousProfileID < 0 OrElse Not Profiles.IdExists(mvarPreviousProfileID) Then Return Scheduler.SchedulerActionResult.Ignored
                Dim intPrevious As Integer = mvarPreviousProfileID
                ' The remembered profile is forgotten before the switch back, so a failed switch
                ' back is not retried.
                mvarPreviousProfileID = -1
                ' When the previous profile is already active again, there is nothing to undo.
                If Profiles.ActiveProfile IsNot Nothing AndAlso Profiles.ActiveProfile.ID = intPrevious Then Return Scheduler.SchedulerActionResult.Ignored
                Return SwitchToProfile(intPrevious, "switched back to")

            Case ScheduleAction.SwitchPool
                ' With the miner stopped, the remembered pool is kept (not reset to -1), so it can
                ' still be restored later.
                If mvarPreviousPool < 0 OrElse Not Miner.IsRunning Then Return Scheduler.SchedulerActionResult.Ignored
                Dim intPrevious As Integer = mvarPreviousPool
                mvarPreviousPool = -1
                If Scheduler.SendMinerCommand("switchpool|" & intPrevious, strReply) Then
                    Report(True, "switched back to pool " & intPrevious & ".")
                    Return Scheduler.SchedulerActionResult.Success
                End If
                Report(False, "unable to switch back to pool " & intPrevious & ReplyText(strReply))
                Return Scheduler.SchedulerActionResult.Failed

            Case ScheduleAction.SetGPUClocks
                ' With Restore set, the values come from mvarPreviousValues and
                ' mvarPreviousValues2. Only the command names are needed.
                Return SetGPUValues("gpuengine", "", "gpumem", "", True)

            Case ScheduleAction.SetGPUFanSpeed
                Return SetGPUValues("gpufan", "", "", "", True)

            Case ScheduleAction.SetIntensity
                Return SetGPUValues("gpuintensity", "", "", "", True)

            Case ScheduleAction.SendCommandToMinerAPI
                ' Value2 is the command that undoes Value, when there is one.
                If mvarValue2.Trim = "" OrElse Not Miner.IsRunning Then Return Scheduler.SchedulerActionResult.Ignored
                If Scheduler.SendMinerCommand(mvarValue2.Trim, strReply) Then
                    Report(True, "the miner accepted '" & mvarValue2.Trim & "'" & ReplyText(strReply))
                    Return Scheduler.SchedulerActionResult.Success
                End If
                Report(False, "the miner did not accept '" & mvarValue2.Trim & "'" & ReplyText(strReply))
                Return Scheduler.SchedulerActionResult.Failed

            Case Else
                ' A restart or shutdown has nothing to undo.
                Return Scheduler.SchedulerActionResult.Ignored
        End Select
    End Function

    ''' <summary>
    ''' Makes the profile the active one and, when the miner runs, restarts it on that profile; a
    ''' stopped miner starts on it next time.
    ''' </summary>
    Private Function SwitchToProfile(ByVal NewProfileID As Integer, ByVal Verb As String) As Scheduler.SchedulerActionResult
        ' When activation fails, nothing else changes: the form is not refreshed and the miner is
        ' not restarted.
        If Not Profiles.Activate(NewProfileID) Then
            Report(False, "unable to activate profile '" & ProfileName(NewProfileID) & "'.")
            Return Scheduler.SchedulerActionResult.Failed
        End If
        ' Refreshes the main form's profile controls so they show the newly active profile.
        CGW.formMainInstance.RefreshProfileControls()
        If Not Miner.IsRunning Then
            Report(True, Verb & " profile '" & ProfileName(NewProfileID) & "'; it applies when " & Miner.Name & " starts.")
            Return Scheduler.SchedulerActionResult.Success
        End If
        If Miner.Restart(True, False, False, StartMinerMethod.ScheduleStarted) Then
            Report(True, Verb & " profile '" & ProfileName(NewProfileID) & "' and restarted " & Miner.Name & ".")
            Return Scheduler.SchedulerActionResult.Success
        End If
        Report(False, "profile '" & ProfileName(NewProfileID) & "' is active but " & Miner.Name & " did not restart on it.")
        Return Scheduler.SchedulerActionResult.Failed
    End Function

    Private Function StartMiner() As Scheduler.SchedulerActionResult
        ' Aborted is passed on as Aborted with only a log line and no alert. RunAction then leaves
        ' NextRunTime unchanged, as for a failure.
        Select Case Miner.StartMining(-1, True, StartMinerMethod.ScheduleStarted, -1)
            Case StartMiningResult.Success
                Report(True, "started " & Miner.Name & ".")
                Return Scheduler.SchedulerActionResult.Success
            Case StartMiningResult.Aborted
                Log("Scheduler: the miner start was canceled.")
                Return Scheduler.SchedulerActionResult.Aborted
            Case Else
                Report(False, "unable to start " & Miner.Name & ".")
                Return Scheduler.SchedulerActionResult.Failed
        End Select
    End Function

    ''' <summary>
    ''' Sends "command|GPU,value" to each target GPU (Command2 with Value2 as well, for the memory
    ''' clock), remembering each card's value first. With Restore the remembered values are sent
    ''' back instead. Intensity goes through Miner.ChangeIntensity.
    ''' </summary>
    Private Function SetGPUValues(ByVal Command As String, ByVal Value As String, ByVal Command2 As String, ByVal Value2 As String, ByVal Restore As Boolean) As Scheduler.SchedulerActionResult
        Dim intDone As Integer = 0
        Dim intFailed As Integer = 0
        ' Example: "gpuengine" with "gpumem" gives "engine clock/memory clock" for the messages.
        Dim strWhat As String = GPUCommandName(Command) & If(Command2 <> "", "/" & GPUCommandName(Command2), "")

        If Restore Then
            ' Stale values are dropped when there is nothing to restore or the miner is stopped,
            ' so a later restore cannot send old values.
            If (mvarPreviousValues.Count = 0 AndAlso mvarPreviousValues2.Count = 0) OrElse Not Miner.IsRunning Then
                mvarPreviousValues.Clear()
                mvarPreviousValues2.Clear()
                Return Scheduler.SchedulerActionResult.Ignored
            End If
            For Each kv As KeyValuePair(Of Integer, String) In mvarPreviousValues
                ' Every remembered value is one "setting". Two GPUs with engine and memory clocks
                ' remembered make 4 settings.
                If SendGPUCommand(Command, kv.Key, kv.Value, "to restore it after the scheduled action") Then intDone += 1 Else intFailed += 1
            Next
            For Each kv As KeyValuePair(Of Integer, String) In mvarPreviousValues2
                If SendGPUCommand(Command2, kv.Key, kv.Value, "to restore it after the scheduled action") Then intDone += 1 Else intFailed += 1
            Next
            ' Cleared even after failures, so a failed restore is not attempted again.
            mvarPreviousValues.Clear()
            mvarPreviousValues2.Clear()
            If intFailed = 0 Then
                Report(True, strWhat & " restored on " & intDone & " setting(s).")
                Return Scheduler.SchedulerActionResult.Success
            End If
            Report(False, "unable to restore " & strWhat & " on " & intFailed & " setting(s).")
            Return Scheduler.SchedulerActionResult.Failed
        End If

        ' For fan speed and intensity Value2 is always empty, so only Value decides this.
        If Value.Trim = "" AndAlso Value2.Trim = "" Then
            Report(False, "no " & strWhat & " value is set.")
            Return Scheduler.SchedulerActionResult.Failed
        End If

        ' An empty target list fails before anything is sent or forgotten.
        Dim targets As List(Of classGPU) = TargetGPUs()
        If targets.Count = 0 Then
            Report(False, "no mining GPU matches '" & If(mvarDevices.Trim = "", "all", mvarDevices.Trim) & "'.")
            Return Scheduler.SchedulerActionResult.Failed
        End If

        ' Cleared before each new run, so running the action twice without a stop remembers the
        ' values current at the second run.
        mvarPreviousValues.Clear()
        mvarPreviousValues2.Clear()
        For Each gpu As classGPU In targets
            If Value.Trim <> "" Then
                ' The old value is read before sending. It is stored only after the send succeeded
                ' and only when known, so a card reading 0 is not restored.
                Dim strOld As String = CurrentGPUValue(gpu, Command)
                If SendGPUCommand(Command, gpu.ID, Value.Trim, "as scheduled") Then
                    intDone += 1
                    If strOld <> "" Then mvarPreviousValues(gpu.ID) = strOld
                Else
                    intFailed += 1
                End If
            End If
            If Command2 <> "" AndAlso Value2.Trim <> "" Then
                Dim strOld As String = CurrentGPUValue(gpu, Command2)
                If SendGPUCommand(Command2, gpu.ID, Value2.Trim, "as scheduled") Then
                    intDone += 1
                    If strOld <> "" Then mvarPreviousValues2(gpu.ID) = strOld
                Else
                    intFailed += 1
                End If
            End If
        Next

        If intFailed = 0 Then
            Report(True, strWhat & " set on GPU " & GPUList(targets) & ".")
            Return Scheduler.SchedulerActionResult.Success
        End If
        ' Example: 3 GPUs with both clocks make 6 settings. One failed send reports "1 of 6
        ' setting(s)".
        Report(False, "unable to set " & strWhat & " on " & intFailed & " of " & (intDone + intFailed) & " setting(s) (GPU " & GPUList(targets) & ").")
        Return Scheduler.SchedulerActionResult.Failed
    End Function

    Private Function SendGPUCommand(ByVal Command As String, ByVal GPUID As Integer, ByVal Value As String, ByVal Reason As String) As Boolean
        ' Intensity is sent through Miner.ChangeIntensity, not as a raw command. A reply whose
        ' first letter is S or I (case ignored) counts as accepted.
        If Command = "gpuintensity" Then
            Dim strReply As String = Miner.ChangeIntensity(GPUID, Value, Reason)
            If String.IsNullOrEmpty(strReply) Then Return False
            Return "SI".Contains(strReply.Substring(0, 1).ToUpper)
        End If
        ' The other commands go out as "command|GPU,value", for example "gpufan|1,70" for fan
        ' speed 70 on GPU 1.
        Return Scheduler.SendMinerCommand(Command & "|" & GPUID & "," & Value)
    End Function

    ''' <summary>
    ''' "" means the current value is unknown (0 or no intensity). SetGPUValues then does not
    ''' remember it, so there is nothing to restore for that card.
    ''' </summary>
    Private Shared Function CurrentGPUValue(ByVal gpu As classGPU, ByVal Command As String) As String
        Select Case Command
            Case "gpuengine"
                If gpu.Clock > 0 Then Return gpu.Clock.ToString
            Case "gpumem"
                If gpu.Memory > 0 Then Return gpu.Memory.ToString
            Case "gpufan"
                If gpu.FanPercent > 0 Then Return gpu.FanPercent.ToString
            Case "gpuintensity"
                If gpu.Intensity IsNot Nothing Then Return gpu.Intensity.Trim
        End Select
        Return ""
    End Function

    Private Shared Function GPUCommandName(ByVal Command As String) As String
        Select Case Command
            Case "gpuengine"
                Return "engine clock"
            Case "gpumem"
                Return "memory clock"
            Case "gpufan"
                Return "fan speed"
            Case "gpuintensity"
                Return "intensity"
            Case Else
                ' An unknown command name is shown as it is.
                Return Command
        End Select
    End Function

    ''' <summary>
    ''' The GPUs the action applies to: the IDs listed in Devices, or every mining GPU for "" or "all".
    ''' </summary>
    Private Function TargetGPUs() As List(Of classGPU)
        Dim targets As New List(Of classGPU)
        Dim strDevices As String = mvarDevices.Trim
        Dim ids As New List(Of Integer)
        ' "" or "all" (any case) selects only GPUs that are mining. Listed IDs select those GPUs
        ' whether they mine or not.
        Dim blnAll As Boolean = (strDevices = "" OrElse strDevices.ToLower = "all")
        If Not blnAll Then
            For Each strID As String In strDevices.Split(New Char() {","c, ";"c, " "c}, StringSplitOptions.RemoveEmptyEntries)
                ' "GPU0, gpu2;3" gives IDs 0, 2 and 3. An entry that does not read as a number of
                ' 0 or more is dropped.
                Dim intID As Integer = CInteger(strID.Trim.ToUpper.Replace("GPU", ""), -1)
                If intID >= 0 Then ids.Add(intID)
            Next
        End If
        ' Targets follow the order of the GPUs collection, not the order in Devices. IDs with no
        ' matching GPU are dropped.
        For x As Integer = 0 To GPUs.Count - 1
            If blnAll Then
                If GPUs(x).IsMining Then targets.Add(GPUs(x))
            ElseIf ids.Contains(GPUs(x).ID) Then
                targets.Add(GPUs(x))
            End If
        Next
        Return targets
    End Function

    Private Shared Function GPUList(ByVal gpus As List(Of classGPU)) As String
        Dim ids As New List(Of String)
        For Each gpu As classGPU In gpus
            ids.Add(gpu.ID.ToString)
        Next
        Return String.Join(",", ids.ToArray)
    End Function

    Private Function ReplyText(ByVal Reply As String) As String
        ' No reply at all is reported as such. A reply without a Msg field just ends the sentence.
        If String.IsNullOrEmpty(Reply) Then Return " (no answer from the miner)."
        Dim strMsg As String = Miner.GetMinerValue(Reply, "Msg")
        If String.IsNullOrEmpty(strMsg) Then Return "."
        Return " (" & strMsg & ")."
    End Function

    ''' <summary>
    ''' Logs "Scheduler: message" and shows it as an alert (a failure as a bad alert).
    ''' </summary>
    Private Sub Report(ByVal Success As Boolean, ByVal Message As String)
        Log("Scheduler: " & Message)
        ' Every Report also shows an alert on the main form: ScheduleAlert for a success and
        ' BadAlert for a failure, with 5 or 10 as the second argument respectively.
        CGW.formMainInstance.ShowAlert("Scheduler: " & Message, If(Success, 5, 10), If(Success, AlertTypes.ScheduleAlert, AlertTypes.BadAlert))
    End Sub
#End Region

#Region "Descriptions"
    ''' <summary>
    ''' The short action text used by Item for log lines and alerts.
    ''' </summary>
    Private Function ActionText() As String
        Select Case mvarAction
            Case ScheduleAction.StartMiner
                Return "Start miner"
            Case ScheduleAction.StopMiner
                Return "Stop miner"
            Case ScheduleAction.RestartMiner
                Return "Restart miner"
            Case ScheduleAction.RestartComputer
                Return "Restart computer"
            Case ScheduleAction.ShutdownComputer
                Return "Shut down computer"
            Case ScheduleAction.RunProgram
                Return "Run " & mvarValue.Trim & If(mvarValue2.Trim <> "", " " & mvarValue2.Trim, "")
            Case ScheduleAction.SwitchProfile
                Return "Switch to profile '" & ProfileName(mvarProfileID) & "'"
            Case ScheduleAction.SwitchPool
                Return "Switch to pool " & mvarValue.Trim
            Case ScheduleAction.SetGPUClocks
                Dim strClocks As String = ""
                If mvarValue.Trim <> "" Then strClocks = "engine " & mvarValue.Trim & " MHz"
                ' Example: Value 1000 and Value2 1500 give "engine 1000 MHz, memory 1500 MHz".
                ' Only Value2 gives "memory 1500 MHz".
                If mvarValue2.Trim <> "" Then strClocks &= If(strClocks <> "", ", ", "") & "memory " & mvarValue2.Trim & " MHz"
                Return "Set " & DevicesText() & " clocks to " & strClocks
            Case ScheduleAction.SetGPUFanSpeed
                Return "Set " & DevicesText() & " fan speed to " & mvarValue.Trim & "%"
            Case ScheduleAction.SetIntensity
                Return "Set " & DevicesText() & " intensity to " & mvarValue.Trim
            Case ScheduleAction.SendCommandToMinerAPI
                Return "Send '" & mvarValue.Trim & "' to the miner API"
            Case Else
                Return "Action " & CInt(mvarAction)
        End Select
    End Function

    ''' <summary>
    ''' Describes what StopActual does for the action. Actions without a specific undo text fall
    ''' back to "End of" plus the action text.
    ''' </summary>
    Private Function StopText() As String
        Select Case mvarAction
            Case ScheduleAction.StartMiner
                Return "Stop miner started by schedule"
            Case ScheduleAction.StopMiner
                Return "Start miner stopped by schedule"
            Case ScheduleAction.RunProgram
                Return "Close " & mvarValue.Trim
            Case ScheduleAction.SwitchProfile
                Return "Switch back from profile '" & ProfileName(mvarProfileID) & "'"
            Case ScheduleAction.SwitchPool
                Return "Switch back from pool " & mvarValue.Trim
            Case ScheduleAction.SetGPUClocks
                Return "Restore " & DevicesText() & " clocks"
            Case ScheduleAction.SetGPUFanSpeed
                Return "Restore " & DevicesText() & " fan speed"
            Case ScheduleAction.SetIntensity
                Return "Restore " & DevicesText() & " intensity"
            Case ScheduleAction.SendCommandToMinerAPI
                If mvarValue2.Trim <> "" Then Return "Send '" & mvarValue2.Trim & "' to the miner API"
                Return "End of " & ActionText()
            Case Else
                Return "End of " & ActionText()
        End Select
    End Function

    Private Function FrequencyText() As String
        Dim strText As String
        ' Shown with the 24-hour "HH:mm" pattern; the date part is ignored by the day patterns.
        Dim strTime As String = mvarStartTime.ToString("HH:mm")
        Select Case mvarFrequency
            Case ScheduleFrequency.None
                If mvarFrequencyDuration > 0 Then
                    strText = "now, then every " & mvarFrequencyDuration & " minute(s)"
                Else
                    strText = "now"
                End If
                ' The "g" format (short date and time) follows the current culture, so this text
                ' differs between systems.
                If mvarStartTime <> Date.MinValue Then strText &= ", from " & mvarStartTime.ToString("g")
            Case ScheduleFrequency.Once
                strText = "once at " & mvarStartTime.ToString("g")
            Case ScheduleFrequency.Daily
                strText = "daily at " & strTime
            Case ScheduleFrequency.WeeklyDays
                strText = "every " & If(mvarDays.Trim = "", "day", mvarDays.Trim) & " at " & strTime
            Case ScheduleFrequency.MonthlyDates
                strText = "monthly on day " & If(mvarDays.Trim = "", "any", mvarDays.Trim) & " at " & strTime
            Case ScheduleFrequency.WeeklyDaysOfMonth
                strText = "monthly on " & If(mvarDays.Trim = "", "any day", mvarDays.Trim) & " at " & strTime
            Case ScheduleFrequency.EveryXMinutes
                strText = "after " & mvarFrequencyDuration & " idle minute(s)"
            Case ScheduleFrequency.WhileComputerIsIdle
                strText = "while the computer is idle"
            Case ScheduleFrequency.WhileTargetProgramIsRunning
                strText = "while " & mvarFrequencyOption & " is running"
            Case ScheduleFrequency.WhileTargetProgramIsNotRunning
                strText = "while " & mvarFrequencyOption & " is not running"
            Case ScheduleFrequency.WhenEventOccurs
                ' An event name that could not be read shows as Event_Unknown.
                strText = "when " & TriggerEvent.ToString & " occurs"
            Case Else
                strText = "frequency " & CInt(mvarFrequency)
        End Select
        If mvarHasStopTime Then
            ' Example: Daily at 22:00 with stop time 06:00 gives "daily at 22:00 until 06:00".
            strText &= " until " & If(mvarStopHasDate, mvarStopTime.ToString("g"), mvarStopTime.ToString("HH:mm"))
        End If
        Return strText
    End Function

    Private Function DevicesText() As String
        ' Matches TargetGPUs' rule for "" and "all", so the text and the targets agree.
        If mvarDevices.Trim = "" OrElse mvarDevices.Trim.ToLower = "all" Then Return "all GPUs"
        Return "GPU " & mvarDevices.Trim
    End Function

    Private Shared Function ProfileName(ByVal ProfileID As Integer) As String
        If Profiles IsNot Nothing AndAlso Profiles.IdExists(ProfileID) Then
            Dim profile As classProfile = Profiles.ItemByID(ProfileID)
            If profile IsNot Nothing Then Return profile.Name
        End If
        ' A missing profile shows as its number, for example "#5", so descriptions still work
        ' after a profile was deleted.
        Return "#" & ProfileID
    End Function
#End Region

#Region "schedule.ini"
    ''' <summary>
    ''' Reads an action from its schedule.ini section. Keys: ID, Enabled, Action, Frequency, Time,
    ''' StopTime, FrequencyDuration, FrequencyOption, Days, RunOnce, PersistAfterRestart,
    ''' StartMinerIfNotRunning, ProfileID, Value, Value2, Devices. Action and Frequency take a name
    ''' or a number; Time and StopTime a date and time ("2014-01-31 22:00") or a time of day ("22:00").
    ''' </summary>
    Friend Shared Function FromIni(ByVal section As SectionData, ByVal Order As Integer) As classSchedule
        Dim s As New classSchedule
        Dim keys As KeyDataCollection = section.Keys
        Dim strValue As String

        s.mvarOrder = Order
        s.mvarID = CInteger(KeyValue(keys, "ID"), -1)
        ' A missing Enabled key counts as enabled.
        s.mvarEnabled = CBoolean(KeyValue(keys, "Enabled", "True"), True)
        ' An empty Action or Frequency takes the default (StartMiner, None). An unknown one makes
        ' ParseEnum return Nothing, and the whole section is rejected.
        Dim action As ScheduleAction? = ParseEnum(Of ScheduleAction)(KeyValue(keys, "Action"), ScheduleAction.StartMiner)
        Dim frequency As ScheduleFrequency? = ParseEnum(Of ScheduleFrequency)(KeyValue(keys, "Frequency"), ScheduleFrequency.None)
        If Not action.HasValue OrElse Not frequency.HasValue Then
            ' Names whichever key failed; when both fail, only the action is named.
            strValue = If(action.HasValue, "frequency '" & KeyValue(keys, "Frequency"), "action '" & KeyValue(keys, "Action"))
            Log("Scheduler: ignored scheduled action " & section.SectionName & ": unknown " & strValue & "'.")
            Return Nothing
        End If
        s.mvarAction = action.Value
        s.mvarFrequency = frequency.Value
        If Not Double.TryParse(KeyValue(keys, "FrequencyDuration", "0"), NumberStyles.Float, CultureInfo.InvariantCulture, s.mvarFrequencyDuration) Then s.mvarFrequencyDuration = 0
        s.mvarFrequencyOption = KeyValue(keys, "FrequencyOption")
        s.mvarDays = KeyValue(keys, "Days")
        s.mvarRunOnce = CBoolean(KeyValue(keys, "RunOnce", "False"))
        s.mvarPersistAfterRestart = CBoolean(KeyValue(keys, "PersistAfterRestart", "False"))
        s.mvarStartMinerIfNotRunning = CBoolean(KeyValue(keys, "StartMinerIfNotRunning", "False"))
        s.mvarProfileID = CInteger(KeyValue(keys, "ProfileID"), -1)
        s.mvarValue = KeyValue(keys, "Value")
        s.mvarValue2 = KeyValue(keys, "Value2")
        s.mvarDevices = KeyValue(keys, "Devices")

        strValue = KeyValue(keys, "Time")
        ' An unreadable Time is logged and cleared. An empty one is cleared silently, making None
        ' due at once.
        If Not ParseTime(strValue, s.mvarStartTime, s.mvarStartHasDate) Then
            If strValue.Trim <> "" Then Log("Scheduler: ignored the time '" & strValue & "' of scheduled action " & section.SectionName & ".")
            s.mvarStartTime = Date.MinValue
            s.mvarStartHasDate = False
        End If
        strValue = KeyValue(keys, "StopTime")
        ' The stop time counts as set only when it parses. Unreadable text is logged, not kept.
        s.mvarHasStopTime = ParseTime(strValue, s.mvarStopTime, s.mvarStopHasDate)
        If Not s.mvarHasStopTime AndAlso strValue.Trim <> "" Then Log("Scheduler: ignored the stop time '" & strValue & "' of scheduled action " & section.SectionName & ".")

        ' Time starts as the configured time. NextRunTime is worked out without skipping, so a
        ' None action without a Time is due at once.
        s.Time = s.mvarStartTime
        s.NextRunTime = s.GetNextRunTime(False)
        Return s
    End Function

    ''' <summary>
    ''' Writes the action's settings as a section of schedule.ini (run state is not saved).
    ''' </summary>
    Friend Sub WriteTo(ByVal data As IniData)
        Dim strSection As String = "Action" & mvarID
        data.Sections.AddSection(strSection)
        ' Keys are then added to the new section, in the same order FromIni reads them.
        Dim keys As KeyDataCollection = data(strSection)
        keys.AddKey("ID", mvarID.ToString)
        keys.AddKey("Enabled", mvarEnabled.ToString)
        keys.AddKey("Action", mvarAction.ToString)
        keys.AddKey("Frequency", mvarFrequency.ToString)
        ' Written as a date and time or a time of day, depending on how it was read, so it reads
        ' back the same way.
        keys.AddKey("Time", FormatTime(mvarStartTime, mvarStartHasDate, True))
        ' A stop time that is not set is written as an empty value.
        keys.AddKey("StopTime", FormatTime(mvarStopTime, mvarStopHasDate, mvarHasStopTime))
        ' The invariant culture matches the parsing in FromIni, so "1.5" round-trips on every
        ' system.
        keys.AddKey("FrequencyDuration", mvarFrequencyDuration.ToString(CultureInfo.InvariantCulture))
        keys.AddKey("FrequencyOption", mvarFrequencyOption)
        keys.AddKey("Days", mvarDays)
        keys.AddKey("RunOnce", mvarRunOnce.ToString)
        keys.AddKey("PersistAfterRestart", mvarPersistAfterRestart.ToString)
        keys.AddKey("StartMinerIfNotRunning", mvarStartMinerIfNotRunning.ToString)
        keys.AddKey("ProfileID", mvarProfileID.ToString)
        keys.AddKey("Value", mvarValue)
        keys.AddKey("Value2", mvarValue2)
        keys.AddKey("Devices", mvarDevices)
    End Sub

    ''' <summary>
    ''' Gives a loaded action a new ID when its own was missing or already taken.
    ''' </summary>
    Friend Sub SetID(ByVal NewID As Integer)
        mvarID = NewID
    End Sub

    Private Shared Function KeyValue(ByVal keys As KeyDataCollection, ByVal Key As String, Optional ByVal DefaultValue As String = "") As String
        ' A present but empty key returns "", not DefaultValue. The caller's conversion then
        ' decides.
        If keys.ContainsKey(Key) AndAlso keys(Key) IsNot Nothing Then Return keys(Key).Trim
        Return DefaultValue
    End Function

    ''' <summary>
    ''' The member a name or number gives, DefaultValue for an empty text, Nothing for an unknown one.
    ''' </summary>
    Private Shared Function ParseEnum(Of T As Structure)(ByVal Text As String, ByVal DefaultValue As T) As T?
        Dim value As T = DefaultValue
        ' Empty text takes the default; only non-empty unknown text yields Nothing.
        If Text Is Nothing OrElse Text.Trim = "" Then Return DefaultValue
        ' TryParse ignores case and accepts numbers; IsDefined then rejects a number with no
        ' member (such as "99") and combined values.
        If [Enum].TryParse(Of T)(Text.Trim, True, value) AndAlso [Enum].IsDefined(GetType(T), value) Then Return value
        Return Nothing
    End Function

    ''' <summary>
    ''' A time of day ("22:00", "10:30 PM") gives today at that time and HasDate False; a date and
    ''' time gives that moment and HasDate True. False for an empty or unreadable text.
    ''' </summary>
    Private Shared Function ParseTime(ByVal Text As String, ByRef Value As Date, ByRef HasDate As Boolean) As Boolean
        Dim dt As Date
        ' One-digit hours are accepted, as in "9:30", along with 12-hour forms such as "10:30 PM".
        Dim timeFormats() As String = {"H:mm", "H:mm:ss", "HH:mm", "HH:mm:ss", "h:mm tt", "h:mm:ss tt"}
        If Text Is Nothing OrElse Text.Trim = "" Then Return False
        Text = Text.Trim
        ' NoCurrentDateDefault leaves the parsed date at its minimum, so only its TimeOfDay is
        ' used.
        If Date.TryParseExact(Text, timeFormats, CultureInfo.InvariantCulture, DateTimeStyles.NoCurrentDateDefault, dt) Then
            Value = Today.Add(dt.TimeOfDay)
            HasDate = False
            Return True
        End If
        ' Tried in order: the written format, then any invariant text ("2014-01-31 22:00", which
        ' lacks seconds), then the current culture. Texts that are a time alone were already taken
        ' above.
        If Date.TryParseExact(Text, DATE_TIME_FORMAT, CultureInfo.InvariantCulture, DateTimeStyles.None, dt) OrElse
           Date.TryParse(Text, CultureInfo.InvariantCulture, DateTimeStyles.None, dt) OrElse
           Date.TryParse(Text, CultureInfo.CurrentCulture, DateTimeStyles.None, dt) Then
            Value = dt
            HasDate = True
            Return True
        End If
        Return False
    End Function

    Private Shared Function FormatTime(ByVal Value As Date, ByVal HasDate As Boolean, ByVal IsSet As Boolean) As String
        ' A time that is not set, or is Date.MinValue, is written as "". ParseTime reads that back
        ' as "not set".
        If Not IsSet OrElse Value = Date.MinValue Then Return ""
        If HasDate Then Return Value.ToString(DATE_TIME_FORMAT, CultureInfo.InvariantCulture)
        ' "HH:mm:ss" is one of ParseTime's time-of-day formats, so a saved time of day reads back
        ' with HasDate False.
        Return Value.ToString(TIME_FORMAT, CultureInfo.InvariantCulture)
    End Function
#End Region

End Class
