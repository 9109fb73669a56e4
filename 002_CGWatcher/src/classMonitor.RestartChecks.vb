' Runs the monitor's periodic health checks on the miner. The hashrate check restarts the miner or
' the computer when hashrate stays below a cutoff. Other checks restart after a set number of
' running hours, or when share counts stop changing, and one starts the miner again when it closes
' outside CGWatcher. True means no action was taken or an error was caught. False follows a
' restart or start attempt, except on the share check's computer-restart path. Process-ID fields
' make each grace-period notice log once per miner process. LowHashrateCheckCount persists between
' calls, so low readings must come in a row.
Imports CGWatcher.MinerModule
Imports System
Imports System.IO
Imports System.Threading
Imports System.ComponentModel
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Xml.XPath
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.Security.AccessControl
Imports System.Text.UTF8Encoding
Imports System.Security.Permissions
Imports System.Management
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Microsoft.Win32
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Security.Principal
Imports System.Globalization.CultureInfo

Partial Class classMonitor
    ''' <summary>
    ''' Minutes added to the miner's overheat stop time to give the resume time that
    ''' CheckEnsuredMining logs. For example, a stop at 12:00 is logged as resuming at 12:10.
    ''' </summary>
    Friend OVERHEAT_BREAK_ON_READONLY_ACCESS As Integer = 10
    Private LastCheckIdleSeconds As Long
    ''' <summary>
    ''' Process ID of the miner that last received the hashrate grace-period log line. A new process
    ''' has a different ID, so it gets one notice of its own.
    ''' </summary>
    Private LastHashrateNoticeProcessID As Integer
    ''' <summary>
    ''' Same role as LastHashrateNoticeProcessID, for the running-hours grace-period notice.
    ''' </summary>
    Private LastPerXHoursNoticeProcessID As Integer
    ''' <summary>
    ''' Same role as LastHashrateNoticeProcessID, for the share-count grace-period notice.
    ''' </summary>
    Private LastShareCountNoticeProcessID As Integer
    ''' <summary>
    ''' Number of consecutive checks after the grace period with hashrate below the cutoff. It is
    ''' reset to 0 on recovery, during the grace period and after a restart attempt.
    ''' </summary>
    Private LowHashrateCheckCount As Integer

    ''' <summary>
    ''' Brings the configured cutoff and the miner's hashrate to one scale, the Khs unit, and
    ''' compares them. A restart happens only after enough consecutive low readings past the startup
    ''' grace period. Fixed-unit cutoffs are scaled by powers of 1000. A Percent cutoff is taken
    ''' from the average hashrate instead.
    ''' </summary>
    Function CheckHashRate() As Boolean
        Dim hr As Double
        Dim HashRateCutoffQualified_Khs As Double
        Dim totalHashrateString As String = ""
        Dim totalAvgHr As Double
        On Error GoTo ErrHandler
        ' Without API access there is no hashrate reading to judge, so the check reports no
        ' action.
        If Not Miner.IsRunning Then Return True
        If Not Miner.HasAPIAccess Then Return True
        ' Current and average readings are both multiplied by 1000, so a Percent cutoff uses the
        ' same scale as a fixed Khs cutoff.
        hr = Miner.HashrateTotal * 1000
        totalAvgHr = Miner.HashrateAverage * 1000
        ' Scrypt miners use their own cutoff value and unit. Every other hash method uses the
        ' general cutoff settings.
        Select Case Miner.HashMethod
            Case MinerHashMethod.Scrypt
                ' If the unit matches none of the four branches, the cutoff stays 0 and the hr <
                ' cutoff test below can never pass.
                If Monitor.HashrateCutoffTypeScrypt = HashrateType.Khs Then
                    HashRateCutoffQualified_Khs = Monitor.HashRateCutoffScrypt
                ElseIf Monitor.HashrateCutoffTypeScrypt = HashrateType.Mhs Then
                    ' Example: a cutoff of 2 Mhs becomes 2000 here.
                    HashRateCutoffQualified_Khs = Monitor.HashRateCutoffScrypt * 1000
                ElseIf Monitor.HashrateCutoffTypeScrypt = HashrateType.Ghs Then
                    HashRateCutoffQualified_Khs = Monitor.HashRateCutoffScrypt * 1000 * 1000
                ElseIf Monitor.HashrateCutoffTypeScrypt = HashrateType.Percent Then
                    ' Example: an average reading of 0.5 becomes 500, and an 80 percent cutoff
                    ' gives 400. A current reading below 0.4 (400 after scaling) then counts as
                    ' low.
                    HashRateCutoffQualified_Khs = totalAvgHr * (Monitor.HashRateCutoffScrypt / 100)
                End If
            Case Else
                If Monitor.HashrateCutoffType = HashrateType.Khs Then
                    HashRateCutoffQualified_Khs = Monitor.HashRateCutoff
                ElseIf Monitor.HashrateCutoffType = HashrateType.Mhs Then
                    HashRateCutoffQualified_Khs = Monitor.HashRateCutoff * 1000
                ElseIf Monitor.HashrateCutoffType = HashrateType.Ghs Then
                    HashRateCutoffQualified_Khs = Monitor.HashRateCutoff * 1000 * 1000
                ElseIf Monitor.HashrateCutoffType = HashrateType.Percent Then
                    HashRateCutoffQualified_Khs = totalAvgHr * (Monitor.HashRateCutoff / 100)
                End If
        End Select

        If hr < HashRateCutoffQualified_Khs Then
            ' Low readings inside the startup grace period are not counted, so a freshly started
            ' miner is not restarted while it ramps up.
            If Miner.ElapsedRunningTime >= Monitor.MinerStartGracePeriod Then
                LowHashrateCheckCount += 1
                ' If HashRateRestart is off, the counter keeps growing and nothing happens.
                ' Example: a refresh count of 3 at a 30-second interval acts on the third low
                ' check, and the reason text says "at least 90 seconds".
                If Monitor.HashRateRestart AndAlso LowHashrateCheckCount >= Monitor.HashrateRefreshCount Then
                    totalHashrateString = Miner.HashrateTotalString
                    Monitor.RestartCount += 1
                    ' HashrateCutoffRestartItem chooses between restarting the whole computer and
                    ' restarting only the miner. RestartCount has already been incremented for
                    ' either choice.
                    If HashrateCutoffRestartItem = MonitorRestartItemType.RestartComputer Then
                        If Miner.HashMethod = MinerHashMethod.Scrypt Then
                            Monitor.LastRestartReason = "Total hashrate was below " & Monitor.HashRateCutoffScrypt & " " & Monitor.HashrateCutoffTypeStringScrypt & " (" & totalHashrateString & ") for at least " & Monitor.HashrateRefreshCount * Monitor.Interval & " seconds."
                            Call Log(Monitor.LastRestartReason & " Attempting to restart computer...")
                            ' A False result from PerformComputerRestart is reported to the user
                            ' as a canceled restart.
                            If PerformComputerRestart(10, Monitor.LastRestartReason) Then
                                formMainInstance.ShowAlert("Computer restarted after " & totalHashrateString & " hashrate fell below " & Monitor.HashRateCutoffScrypt & " " & Monitor.HashrateCutoffTypeStringScrypt & " scrypt cutoff", 5, AlertTypes.NeutralAlert)
                            Else
                                formMainInstance.ShowAlert("User canceled restart computer after " & totalHashrateString & " hashrate fell below cutoff", 5, AlertTypes.BadAlert)
                            End If
                        Else
                            Monitor.LastRestartReason = "Total hashrate was below " & Monitor.HashRateCutoff & " " & Monitor.HashrateCutoffTypeString & " (" & totalHashrateString & ") for at least " & Monitor.HashrateRefreshCount * Monitor.Interval & " seconds."
                            Call Log(Monitor.LastRestartReason & " Attempting to restart computer...")
                            If PerformComputerRestart(10, Monitor.LastRestartReason) Then
                                formMainInstance.ShowAlert("Computer restarted after " & totalHashrateString & " hashrate fell below " & Monitor.HashRateCutoff & " " & Monitor.HashrateCutoffTypeString & " sha256 cutoff", 5, AlertTypes.NeutralAlert)
                            Else
                                formMainInstance.ShowAlert("User canceled restart computer after " & totalHashrateString & " hashrate fell below cutoff", 5, AlertTypes.BadAlert)
                            End If
                        End If
                    Else
                        If Miner.HashMethod = MinerHashMethod.Scrypt Then
                            Monitor.LastRestartReason = "Total hashrate was below " & Monitor.HashRateCutoffScrypt & " " & Monitor.HashrateCutoffTypeStringScrypt & " (" & totalHashrateString & ") for at least " & Monitor.HashrateRefreshCount * Monitor.Interval & " seconds."
                            Call Log(Monitor.LastRestartReason & " Attempting to restart miner...")
                            ' A failed miner restart still ends the check with False below, after
                            ' a bad-type alert.
                            If Miner.Restart(True, False, False, StartMinerMethod.MonitorStarted) Then
                                formMainInstance.ShowAlert(Miner.Name & " restarted after " & totalHashrateString & " hashrate fell below " & Monitor.HashRateCutoffScrypt & " " & Monitor.HashrateCutoffTypeStringScrypt & " scrypt cutoff", 5, AlertTypes.NeutralAlert)
                            Else
                                formMainInstance.ShowAlert("Failed to restart miner after " & totalHashrateString & " hashrate fell below cutoff", 5, AlertTypes.BadAlert)
                            End If
                        Else
                            Monitor.LastRestartReason = "Total hashrate was below " & Monitor.HashRateCutoff & " " & Monitor.HashrateCutoffTypeString & " (" & totalHashrateString & ") for at least " & Monitor.HashrateRefreshCount * Monitor.Interval & " seconds."
                            Call Log(Monitor.LastRestartReason & " Attempting to restart miner...")
                            If Miner.Restart(True, False, False, StartMinerMethod.MonitorStarted) Then
                                formMainInstance.ShowAlert(Miner.Name & " restarted after " & totalHashrateString & " hashrate fell below " & Monitor.HashRateCutoff & " " & Monitor.HashrateCutoffTypeString & " SHA256 cutoff", 5, AlertTypes.NeutralAlert)
                            Else
                                formMainInstance.ShowAlert("Failed to restart miner after " & totalHashrateString & " hashrate fell below cutoff", 5, AlertTypes.BadAlert)
                            End If
                        End If
                    End If
                    ' Starts the count over, so the next restart needs a fresh run of
                    ' HashrateRefreshCount low readings.
                    LowHashrateCheckCount = 0
                    Return False
                End If
            Else
                ' Logs the grace-period notice once per miner process, not on every check.
                If Miner.ProcessID <> LastHashrateNoticeProcessID Then
                    If Miner.HashMethod = MinerHashMethod.Scrypt Then
                        Call Log("Total hashrate is below Scrypt cutoff " & Monitor.HashRateCutoffScrypt & " " & Monitor.HashrateCutoffTypeStringScrypt & " (" & GetHashrateString(Miner.HashrateTotal) & "); but am inside the miner's startup grace period (Elapsed:" & Miner.ElapsedRunningTimeString & ";GracePeriod:" & FormatSeconds(Monitor.MinerStartGracePeriod) & ") so did not attempt to restart yet, but I will if the condition exists after the grace period expires.")
                    Else
                        Call Log("Total hashrate is below SHA256 cutoff " & Monitor.HashRateCutoff & " " & Monitor.HashrateCutoffTypeString & " (" & GetHashrateString(Miner.HashrateTotal) & "); but am inside the miner's startup grace period (Elapsed:" & Miner.ElapsedRunningTimeString & ";GracePeriod:" & FormatSeconds(Monitor.MinerStartGracePeriod) & ") so did not attempt to restart yet, but I will if the condition exists after the grace period expires.")
                    End If
                    LastHashrateNoticeProcessID = Miner.ProcessID
                End If
                ' Clears the count so low readings during startup never add toward the restart
                ' threshold.
                LowHashrateCheckCount = 0
            End If
        Else
            ' A reading at or above the cutoff breaks the run, so only consecutive low checks can
            ' trigger a restart.
            LowHashrateCheckCount = 0
        End If

        Return True

' Errors are logged and cleared, and the check reports no action instead of propagating.
ErrHandler:
        Log("[D] Monitor.CheckHashRate Error " & Err.Number & ": " & Err.Description)
        Err.Clear()
        Return True
    End Function
    ''' <summary>
    ''' Restarts the miner once its current process has run for at least PerXHoursHours hours and is
    ''' past the startup grace period. A grace-period notice is logged once per process.
    ''' </summary>
    Function CheckRestartPerHours() As Boolean
        On Error GoTo ErrHandler
        If Not Miner.IsRunning Then Return True
        ' A start time of Nothing means there is no running time to measure, so the check does
        ' nothing.
        If Miner.ProcessStartTime = Nothing Then Return True
        If Not Monitor.PerXHoursRestart Or Monitor.PerXHoursHours <= 0 Then Return True
        ' Whole minutes divided by 60 give fractional hours. For example, 150 minutes gives 2.5,
        ' which passes a limit of 2 hours.
        Dim RunningTime As Single = (DateDiff(DateInterval.Minute, Miner.ProcessStartTime, Now) / 60.0F)
        If RunningTime >= Monitor.PerXHoursHours Then
            ' This test is strictly greater than the grace period, while CheckHashRate uses
            ' greater-or-equal.
            If Miner.ElapsedRunningTime > Monitor.MinerStartGracePeriod Then
                Monitor.RestartCount += 1
                Monitor.LastRestartReason = Miner.Name & " has been continuously mining for " & RunningTime & " hour(s), you've requested to restart after " & Monitor.PerXHoursHours & " hour(s)."
                Log(Monitor.LastRestartReason & " Attempting to restart...")
                If Miner.Restart(True, False, False, StartMinerMethod.MonitorStarted) Then
                    formMainInstance.ShowAlert(Miner.Name & " restarted after " & RunningTime & " hour(s) of continuous mining", 5, AlertTypes.NeutralAlert)
                Else
                    formMainInstance.ShowAlert("Failed to restart miner after " & RunningTime & " hour(s) of continuous mining", 5, AlertTypes.BadAlert)
                End If
                ' Returns False after the attempt whether the restart succeeded or not.
                Return False
            Else
                If Miner.ProcessID <> LastPerXHoursNoticeProcessID Then
                    Log(Miner.Name & " has been continuously mining for " & RunningTime & " hour(s) and you've requested to restart after " & Monitor.PerXHoursHours & " hour(s); but am inside the miner's startup grace period (" & FormatSeconds(Monitor.MinerStartGracePeriod) & ") so did not attempt to restart yet, but I will if the condition exists after the grace period expires.")
                    LastPerXHoursNoticeProcessID = Miner.ProcessID
                End If
            End If
        End If

        Return True

ErrHandler:
        Log("[D] Monitor.CheckRestartPerHours Error " & Err.Number & ": " & Err.Description)
        Err.Clear()
        Return True
    End Function

    ''' <summary>
    ''' Measures how long the chosen share count has gone unchanged. Past the configured minutes and
    ''' the grace period, it restarts the miner or the computer, depending on
    ''' ShareTotalsRestartType.
    ''' </summary>
    Function CheckShareCountChanges() As Boolean
        Dim TimeSinceLastChange As Single
        Dim CountTypeString As String = ""
        Dim LastChangedDurationString As String = ""
        Dim ShareTotalsMinutesString As String = ""

        On Error GoTo ErrHandler

        If Not Miner.IsRunning Then Return True
        If Not Miner.HasAPIAccess Then Return True
        If Not Monitor.ShareTotalsRestart Or Monitor.ShareTotalsMinutes <= 0 Then Return True
        ' The check needs both change timestamps, even though only one of them is read for the
        ' chosen count type.
        If Miner.AcceptedSharesLastChangedDateTime = Nothing Then Return True
        If Miner.LastShareChangeTime = Nothing Then Return True

        ' The total-shares type uses LastShareChangeTime, and every other type uses the
        ' accepted-shares timestamp. Seconds over 60 give fractional minutes, so 90 seconds
        ' becomes 1.5.
        If Monitor.ShareTotalsType = CheckShareCountType.TotalShares Then
            TimeSinceLastChange = DateDiff(DateInterval.Second, Miner.LastShareChangeTime, Now) / 60
            CountTypeString = "Total"
        Else
            TimeSinceLastChange = DateDiff(DateInterval.Second, Miner.AcceptedSharesLastChangedDateTime, Now) / 60
        End If
        ' Builds the label from the type string with only the first letter capitalized. For
        ' example, "ACCEPTED" becomes "Accepted". This overwrites the value set in the branch
        ' above.
        CountTypeString = GetLeft(Monitor.ShareTotalsTypeString.ToUpper, 1) & Mid(Monitor.ShareTotalsTypeString.ToLower, 2)
        ' Durations under a minute are shown through FormatSeconds; longer ones are shown in
        ' minutes.
        If TimeSinceLastChange < 1 Then
            LastChangedDurationString = FormatSeconds(TimeSinceLastChange * 60)
        Else
            LastChangedDurationString = TimeSinceLastChange.ToString & " minutes"
        End If
        If Monitor.ShareTotalsMinutes < 1 Then
            ShareTotalsMinutesString = FormatSeconds(Monitor.ShareTotalsMinutes * 60)
        Else
            ShareTotalsMinutesString = Monitor.ShareTotalsMinutes.ToString & " minutes"
        End If
        If TimeSinceLastChange >= Monitor.ShareTotalsMinutes And Monitor.ShareTotalsRestart Then
            If Miner.ElapsedRunningTime > Monitor.MinerStartGracePeriod Then
                If ShareTotalsRestart Then
                    If ShareTotalsRestartType = MonitorRestartItemType.RestartComputer Then
                        Monitor.LastRestartReason = CountTypeString & " shares have not changed for " & LastChangedDurationString & ", longer than the threshold of " & ShareTotalsMinutesString & "."
                        Log(Monitor.LastRestartReason & " Attempting to restart the computer...")
                        ' The monitor is paused before the countdown so other checks don't act
                        ' meanwhile. It is unpaused only when the user cancels.
                        Monitor.Pause()
                        If Not Monitor.PerformComputerRestart(RESTART_COMPUTER_COUNTDOWN_SECONDS, "CGWatcher is restarting your computer as you requested because " & CountTypeString & " shares have not changed for " & LastChangedDurationString & ", longer than the threshold of " & ShareTotalsMinutesString & ".") Then
                            formMainInstance.ShowAlert("User canceled computer restart so I am setting share counts last-changed time to now so another restart won't be initiated unless shares still don't change for " & ShareTotalsMinutesString & " more", 20, AlertTypes.NeutralAlert)
                            ' Setting both timestamps to now makes the full threshold pass again
                            ' before another computer restart is offered.
                            Miner.LastShareChangeTime = Now
                            Miner.AcceptedSharesLastChangedDateTime = Now
                            Monitor.Unpause()
                        End If
                    Else
                        ' RestartCount is incremented only on this miner-restart path, not when
                        ' the computer is restarted.
                        Monitor.RestartCount += 1
                        Monitor.LastRestartReason = CountTypeString & " shares have not changed for " & LastChangedDurationString & ", longer than the threshold of " & ShareTotalsMinutesString & "."
                        Log(Monitor.LastRestartReason & " Attempting to restart...")
                        If Miner.Restart(True, False, False, StartMinerMethod.MonitorStarted) Then
                            formMainInstance.ShowAlert(Miner.Name & " restarted after share count hasn't increased for " & LastChangedDurationString & "", 5, AlertTypes.NeutralAlert)
                        Else
                            formMainInstance.ShowAlert("Failed to restart miner after share count hasn't increased for " & LastChangedDurationString & "", 5, AlertTypes.BadAlert)
                        End If
                        ' The computer-restart path above does not return here and falls through
                        ' to True.
                        Return False
                    End If
                End If
            Else
                ' Logs the grace-period notice once per miner process.
                If Miner.ProcessID <> LastShareCountNoticeProcessID Then
                    Log(CountTypeString & " shares have not changed for " & LastChangedDurationString & ", longer than the threshold of " & ShareTotalsMinutesString & ", but am inside the miner's startup grace period (Elapsed:" & Miner.ElapsedRunningTimeString & ";GracePeriod:" & FormatSeconds(Monitor.MinerStartGracePeriod) & ") so did not attempt to restart, but I will if the condition exists after the grace period expires.")
                    LastShareCountNoticeProcessID = Miner.ProcessID
                End If
            End If
        End If

        Return True

ErrHandler:
        Log("[D] Monitor.CheckShareCountChanges Error " & Err.Number & ": " & Err.Description)
        Err.Clear()
        Return True
    End Function
    ''' <summary>
    ''' Starts the miner again when it is not running, was not stopped by the user or CGWatcher, and
    ''' no start, restart or stop is underway. Every path returns a Boolean despite the Object
    ''' return type.
    ''' </summary>
    Function CheckEnsuredMining() As Object
        On Error GoTo ErrHandler

        If Miner.IsRunning Then Return True
        ' While a start, restart or stop is in progress, a non-running miner is expected, so
        ' nothing is done.
        If Miner.IN_START_MODE OrElse Miner.IN_RESTART_MODE OrElse Miner.IN_STOP_MODE Then Return True

        If Monitor.EnsureMinerStaysRunning Then
            ' With RunAtLaunch set, the check waits for the auto-launch delay plus 60 seconds
            ' after CGWatcher starts. For example, a 30-second delay skips the first 90 seconds.
            If (Miner.RunAtLaunch AndAlso DateDiff(DateInterval.Second, CGWATCHER_START_TIME, Now) < Monitor.AutoLaunchDelay + 60) OrElse Miner.IN_START_MODE OrElse Miner.IN_RESTART_MODE Then
                Log("Ensure miner is running check skipped because miner is set to start or is being restarted by another option.")
                Return True
            End If
            If Not Miner.UserStoppedMiner AndAlso Not Miner.CGWatcherStoppedMiner Then
                ' The miner gets at least 15 seconds after its process stopped before being
                ' treated as closed.
                If DateDiff(DateInterval.Second, Miner.ProcessStopTime, Now) < 15 Then
                    Log("[D] Monitor.EnsureMinerRunning found miner stopped; I will wait at least 15 seconds to ensure miner is running...")
                    Return True
                End If

                ' An overheat stop is left alone here, and only the expected resume time is
                ' logged.
                If Miner.StoppedByOverheat Then
                    Log("The miner is closed outside of CGWatcher and you've requested for me to ensure it stays running, but it was stopped due to a device overheating and mining will resume in: " & FormatDateTime(DateAdd(DateInterval.Minute, OVERHEAT_BREAK_ON_READONLY_ACCESS, Miner.StoppedByOverheatTime), DateFormat.GeneralDate) & ".")
                Else
                    ' Reloads the active profile before starting, so FullFilePath reflects that
                    ' profile.
                    Miner.ProfileLoad(Profiles.ActiveProfile.ID, 0, False, False)
                    ' A missing executable shows a modal box and returns True without counting a
                    ' restart, so the same result repeats on later checks.
                    If Not IO.File.Exists(Miner.FullFilePath) Then
                        Log("Ensure mining failed to start miner because miner path is not valid (" & Miner.FullFilePath & ").")
                        MsgBox("You have asked me to ensure that the miner stays running but the miner path specified for the current profile is not valid. Check that the file exists and has not been removed by your antivirus software.", vbExclamation, "Ensure Mining")
                        Return True
                    End If
                    Monitor.RestartCount += 1
                    Monitor.LastRestartReason = "Miner is closed outside of CGWatcher and the 'Ensure miner stays running' option is enabled."
                    Log("The miner is closed outside of CGWatcher and you've requested for me to ensure it stays running. Attempting to start...")
                    ' Both a successful and a failed start return False, because a start was
                    ' attempted.
                    If Miner.StartMining(-1, True, StartMinerMethod.MonitorStarted, -1) = StartMiningResult.Success Then
                        formMainInstance.ShowAlert(Miner.Name & " started to ensure miner stays running", 5, AlertTypes.NeutralAlert)
                        Return False
                    Else
                        formMainInstance.ShowAlert("Start miner failed, unable to ensure miner stays running", 5, AlertTypes.BadAlert)
                        Return False
                    End If
                End If
            End If
        End If

        Return True

ErrHandler:
        Log("[D] Monitor.CheckEnsureMining Error " & Err.Number & ": " & Err.Description)
        Err.Clear()
        Return True
    End Function

End Class
