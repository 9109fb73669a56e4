Imports System.IO

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Private Variables"
    ''' <summary>
    ''' Section of variables.ini that holds the name=value lines replaced as %name%.
    ''' </summary>
    Private Const VARIABLES_SECTION As String = "Variables"

    ''' <summary>
    ''' Text of the variables file as last loaded. SaveVariables writes it back.
    ''' </summary>
    Private mvarVariablesText As String = ""

    ''' <summary>
    ''' Number of dots (1 to 3) shown after the last WaitStatus message.
    ''' </summary>
    Private mvarWaitStatusDots As Integer

    ''' <summary>
    ''' Selection start, selection length and first visible character of each text box, kept by
    ''' RecordSelection until RestoreSelection.
    ''' </summary>
    Private mvarSelections As New Dictionary(Of TextBoxBase, Integer())

    Private Const SCHEDULE_ROW_HEIGHT As Integer = 20
    ''' <summary>
    ''' The schedule table rows: the ID of the action in each row, and the row's "next run" and
    ''' "state" labels.
    ''' </summary>
    Private mvarScheduleRowIDs As New List(Of Integer)
    Private mvarScheduleRowLabels As New List(Of Label())

    ''' <summary>
    ''' Time of the last miner data poll and of the last chart point. A chart point is added once
    ''' per poll, however often the window is refreshed.
    ''' </summary>
    Private mvarLastMinerDataRefresh As Date
    Private mvarLastChartUpdate As Date
    Private blnRefreshingMinerData As Boolean

    Private blnGPUTabFixed As Boolean
#End Region

#Region "Alerts"
    ''' <summary>
    ''' Alert windows not yet closed, oldest first. Alerts(0) is the one on screen; the others wait
    ''' until the ones before them have closed.
    ''' </summary>
    Friend Alerts As New List(Of frmAlert)

    ''' <summary>
    ''' Shows a pop-up alert near the bottom right of the screen for the given seconds, unless
    ''' notifications are hidden. Can be called from any thread.
    ''' </summary>
    Friend Sub ShowAlert(ByVal message As String, ByVal seconds As Integer, ByVal alertType As AlertTypes)
        Try
            If HIDE_NOTIFICATIONS OrElse IsClosing OrElse IsDisposed Then Exit Sub
            If InvokeRequired Then
                ' Posted rather than sent, so a worker thread never waits for the window.
                BeginInvoke(New Action(Of String, Integer, AlertTypes)(AddressOf ShowAlert), message, seconds, alertType)
                Exit Sub
            End If

            Dim alert As New frmAlert
            alert.SetAlert(message, seconds, alertType)
            AddHandler alert.FormClosed, AddressOf Alert_FormClosed
            Alerts.Add(alert)
            If Alerts.Count = 1 AndAlso blnWindowHasBeenShown Then alert.Show()
        Catch ex As Exception
            Log("[D] frmMain.ShowAlert exception: " & GetExceptionText(ex))
        End Try
    End Sub

    Private Sub Alert_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Dim alert As frmAlert = TryCast(sender, frmAlert)
        If alert IsNot Nothing Then
            RemoveHandler alert.FormClosed, AddressOf Alert_FormClosed
            Alerts.Remove(alert)
        End If
        ' The next waiting alert takes the closed one's place.
        If Not IsClosing AndAlso Alerts.Count > 0 AndAlso Not Alerts(0).Visible Then Alerts(0).Show()
    End Sub
#End Region

#Region "Miner data and window refresh"
    ''' <summary>
    ''' Reads the miner's data over its API (summary, pools, devices) and then refreshes the window.
    ''' While the miner is being started, stopped or restarted, those routines read the API
    ''' themselves, so only a forced refresh reads it then.
    ''' </summary>
    Friend Sub RefreshMinerData(Optional ByVal ForceRefresh As Boolean = False)
        If IsClosing Then Exit Sub
        ' A call made while a read is under way (a timer firing during a wait) is dropped.
        If blnRefreshingMinerData Then Exit Sub
        blnRefreshingMinerData = True
        Try
            If ForceRefresh OrElse Not (Miner.IN_START_MODE OrElse Miner.IN_STOP_MODE OrElse Miner.IN_RESTART_MODE) Then
                Miner.Refresh()
                Hardware.HardwareModule.UpdateMinerDevicesGPU(False)
                Hardware.HardwareModule.UpdateMinerDevicesUSB()
                mvarLastMinerDataRefresh = Now
            End If
        Catch ex As Exception
            Log("[D] frmMain.RefreshMinerData exception: " & GetExceptionText(ex))
        Finally
            blnRefreshingMinerData = False
        End Try
        RefreshUI(ForceRefresh)
    End Sub

    ''' <summary>
    ''' Shows the current miner data: status, Statistics tab, title bar, chart (once per data
    ''' read), GPU tab and, when it is the open tab or ForceRefresh is set, the report. Can be
    ''' called from any thread.
    ''' </summary>
    Friend Sub RefreshUI(Optional ByVal ForceRefresh As Boolean = False)
        Try
            If IsClosing OrElse IsDisposed Then Exit Sub
            If InvokeRequired Then
                Invoke(New Action(Of Boolean)(AddressOf RefreshUI), ForceRefresh)
                Exit Sub
            End If

            UpdateMinerStatus()
            UpdateStatistics()
            UpdateTitleBar()

            If cboShowGPU.Items.Count <> GPUs.Count Then
                ReloadGPUs()
            Else
                ShowGPU(cboShowGPU.SelectedIndex)
            End If

            ' The report is long, so it is only rebuilt while it can be seen or when asked for.
            If ForceRefresh OrElse tabStatistics.SelectedTab Is tabReport Then
                If Not workerStats.IsBusy Then workerStats.RunWorkerAsync()
            End If

            ' One chart point (and hashrate labels and tray tip) per miner data read.
            If ForceRefresh OrElse mvarLastMinerDataRefresh > mvarLastChartUpdate Then
                mvarLastChartUpdate = Now
                UpdateHashrates()
            End If
        Catch ex As Exception
            Log("[D] frmMain.RefreshUI exception: " & GetExceptionText(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Under Mono a recreated window handle (ShowInTaskbar changes) stacks the Status tab's child
    ''' windows in reverse order: the chart hides the hashrate boxes and the custom statistic's name
    ''' cuts off the new block average. Raising them from the last to the first restores the
    ''' designer's order.
    ''' </summary>
    Private Sub RestoreStatusTabStacking()
        For Each parent As Control In New Control() {tabStats, rgbStatus}
            For Each c As Control In parent.Controls.Cast(Of Control).Reverse.ToList
                c.BringToFront()
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fills the Statistics tab from the miner's counters. With no miner running it shows zeros;
    ''' with a miner but no API access it shows "...".
    ''' </summary>
    Private Sub UpdateStatistics()
        Dim blnRunning As Boolean = Miner.IsRunningSafe
        Dim txtCounters() As TextBox = {txtStats_Accepted, txtStats_Rejected, txtStats_Stale, txtStats_Discarded,
                                        txtStats_Errors, txtStats_Getworks, txtStats_GetworkFailures, txtStats_RemoteFailures,
                                        txtStats_BestShare, txtStats_NewBlocks, txtStats_FoundBlocks, txtStats_Utility,
                                        txtStats_WorkUtility, txtStats_Custom}
        Dim lblPercents() As Label = {lblPercentAccepted, lblPercentRejected, lblPercentStale, lblPercentDiscarded,
                                      lblPercentHardwareErrors}

        lblCustomStat.Text = Miner.CustomStatName & ":"

        If blnRunning Then
            If Profiles.IdExists(Miner.ProfileID) Then
                lblStats_Profile.Text = Profiles.ItemByID(Miner.ProfileID).Name
            Else
                lblStats_Profile.Text = "Unknown"
            End If
        Else
            lblStats_Profile.Text = ActiveProfileName()
        End If

        If Not blnRunning Then
            For Each tb As TextBox In txtCounters
                tb.Text = "0"
            Next
            For Each lbl As Label In lblPercents
                lbl.Text = "0%"
            Next
            txtStats_Privilege.Text = "N/A"
            lblElapsedMiningTime.Text = "Elapsed: not running"
            lblTimePerShare.Text = "Time per share: N/A"
            lblNewBlockAverage.Text = "(0 min avg)"
            lblFoundBlockAverage.Text = "(0 min avg)"
            Exit Sub
        End If

        lblElapsedMiningTime.Text = "Elapsed: " & Miner.ElapsedRunningTimeString

        If Not Miner.HasAPIAccess Then
            For Each tb As TextBox In txtCounters
                tb.Text = "..."
            Next
            For Each lbl As Label In lblPercents
                lbl.Text = ""
            Next
            txtStats_Privilege.Text = "None"
            lblTimePerShare.Text = "Time per share: unknown"
            lblNewBlockAverage.Text = ""
            lblFoundBlockAverage.Text = ""
            Exit Sub
        End If

        If Miner.HasFullAPIAccess Then
            txtStats_Privilege.Text = "Full"
        Else
            txtStats_Privilege.Text = "Read-only"
        End If

        ' Shares are counted either as the number of shares or in difficulty-1 units, as chosen
        ' in the settings.
        Dim dblAccepted, dblRejected, dblStale As Double
        If Miner.ShareCountDifficulty = ShareCountDifficultyType.Difficulty1 Then
            dblAccepted = Miner.DifficultyAccepted
            dblRejected = Miner.DifficultyRejected
            dblStale = Miner.DifficultyStale
        Else
            dblAccepted = Miner.AcceptedShares
            dblRejected = Miner.RejectedShares
            dblStale = Miner.StaleShares
        End If
        Dim dblShareTotal As Double = dblAccepted + dblRejected + dblStale
        txtStats_Accepted.Text = FormatNumber(dblAccepted, 0)
        txtStats_Rejected.Text = FormatNumber(dblRejected, 0)
        txtStats_Stale.Text = FormatNumber(dblStale, 0)
        lblPercentAccepted.Text = PercentOf(dblAccepted, dblShareTotal)
        lblPercentRejected.Text = PercentOf(dblRejected, dblShareTotal)
        lblPercentStale.Text = PercentOf(dblStale, dblShareTotal)

        ' Discarded work and hardware errors are counts, so they are measured against the share
        ' counts.
        Dim dblShareCount As Double = Miner.AcceptedShares + Miner.RejectedShares + Miner.StaleShares
        txtStats_Discarded.Text = FormatNumber(Miner.DiscardedShares, 0)
        lblPercentDiscarded.Text = PercentOf(Miner.DiscardedShares, dblShareCount + Miner.DiscardedShares)
        txtStats_Errors.Text = FormatNumber(Miner.HardwareErrors, 0)
        lblPercentHardwareErrors.Text = PercentOf(Miner.HardwareErrors, dblShareCount + Miner.HardwareErrors)

        txtStats_Getworks.Text = FormatNumber(Miner.Getworks, 0)
        txtStats_GetworkFailures.Text = FormatNumber(Miner.GetworkFailures, 0)
        txtStats_RemoteFailures.Text = FormatNumber(Miner.RemoteFailures, 0)
        txtStats_BestShare.Text = FormatNumber(Miner.BestShare, 0)
        txtStats_NewBlocks.Text = FormatNumber(Miner.NewBlocks, 0)
        txtStats_FoundBlocks.Text = FormatNumber(Miner.FoundBlocks, 0)
        lblNewBlockAverage.Text = "(" & FormatNumber(Miner.NewBlockAverageSeconds / 60, 1) & " min avg)"
        lblFoundBlockAverage.Text = "(" & FormatNumber(Miner.FoundBlockAverageSeconds / 60, 1) & " min avg)"
        txtStats_Utility.Text = FormatNumber(Miner.Utility, 2)
        If Miner.WorkUtilityHasValue Then
            txtStats_WorkUtility.Text = FormatNumber(Miner.WorkUtility, 2)
        Else
            txtStats_WorkUtility.Text = "N/A"
        End If
        txtStats_Custom.Text = FormatNumber(Miner.CustomStatValue, 2)

        If Miner.AcceptedShares > 0 Then
            lblTimePerShare.Text = "Time per share: " & FormatSeconds(Miner.ElapsedRunningTime / Miner.AcceptedShares)
        Else
            lblTimePerShare.Text = "Time per share: N/A"
        End If
    End Sub

    ''' <summary>
    ''' Part as a percentage of Total with two decimals, for example "1.25%". "0%" when Total is 0.
    ''' </summary>
    Private Function PercentOf(ByVal Part As Double, ByVal Total As Double) As String
        If Total <= 0 Then Return "0%"
        Return FormatNumber(Part / Total * 100, 2) & "%"
    End Function

    ''' <summary>
    ''' Name of the active profile, "" while there is none.
    ''' </summary>
    Private Function ActiveProfileName() As String
        If Profiles.ActiveProfile Is Nothing Then Return ""
        Return Profiles.ActiveProfile.Name
    End Function

    ''' <summary>
    ''' The miner's name for messages, "miner" while no profile has given it one. SentenceStart
    ''' capitalises the first letter.
    ''' </summary>
    Private Function MinerDisplayName(Optional ByVal SentenceStart As Boolean = False) As String
        Dim strName As String = CString(Miner.Name, "").Trim
        If strName = "" Then strName = "miner"
        If SentenceStart Then strName = Char.ToUpper(strName(0)) & strName.Substring(1)
        Return strName
    End Function

    ''' <summary>
    ''' Shows whether the miner is starting, stopping, running or stopped in the status bar and the
    ''' Miner Control group, and enables the Start, Stop, Restart and monitor pause buttons to
    ''' match. Can be called from any thread.
    ''' </summary>
    Friend Sub UpdateMinerStatus()
        Try
            If IsClosing OrElse IsDisposed Then Exit Sub
            If InvokeRequired Then
                Invoke(New Action(AddressOf UpdateMinerStatus))
                Exit Sub
            End If

            Dim blnBusy As Boolean = Miner.IN_START_MODE OrElse Miner.IN_STOP_MODE OrElse Miner.IN_RESTART_MODE
            Dim blnRunning As Boolean = Miner.IsRunningSafe
            Dim strName As String = MinerDisplayName(True)
            Dim strStatus As String
            Dim clrStatus As Color
            Dim strControl As String

            If Miner.IN_RESTART_MODE Then
                strStatus = strName & " is restarting..."
                clrStatus = Color.DarkOrange
                strControl = strStatus
            ElseIf Miner.IN_START_MODE Then
                strStatus = strName & " is starting..."
                clrStatus = Color.DarkOrange
                strControl = strStatus
            ElseIf Miner.IN_STOP_MODE Then
                strStatus = strName & " is stopping..."
                clrStatus = Color.DarkOrange
                strControl = strStatus
            ElseIf blnRunning Then
                If Miner.HasFullAPIAccess Then
                    strStatus = strName & " is running"
                    clrStatus = Color.Green
                ElseIf Miner.HasAPIAccess Then
                    strStatus = strName & " is running (read-only API)"
                    clrStatus = Color.OliveDrab
                Else
                    strStatus = strName & " is running (no API access)"
                    clrStatus = Color.OrangeRed
                End If
                strControl = strName & " is running (process " & Miner.ProcessID & ")"
                If Profiles.IdExists(Miner.ProfileID) Then strControl &= " using the """ & Profiles.ItemByID(Miner.ProfileID).Name & """ profile"
                strControl &= "."
            Else
                strStatus = strName & " is not running"
                clrStatus = Color.Maroon
                strControl = strName & " is not running. Start uses the """ & ActiveProfileName() & """ profile."
            End If

            lblCGMinerStatus.Text = strStatus
            lblCGMinerStatus.ForeColor = clrStatus
            lblMinerControlStatus.Text = strControl

            cmdLaunch.Enabled = Not blnBusy AndAlso Not blnRunning
            cmdStop.Enabled = Not blnBusy AndAlso blnRunning
            cmdRestart.Enabled = Not blnBusy AndAlso blnRunning

            If CGWATCHER_IS_LOADING Then
                cmdPause.Text = "Wait..."
                cmdPause.Enabled = False
            ElseIf Monitor.IsPaused Then
                cmdPause.Text = "Resume Monitoring"
                cmdPause.ForeColor = Color.DarkOrange
                cmdPause.Enabled = Monitor.Enabled
            Else
                cmdPause.Text = "Pause Monitoring"
                cmdPause.ForeColor = Color.Navy
                cmdPause.Enabled = Monitor.Enabled
            End If
        Catch ex As Exception
            Log("[D] frmMain.UpdateMinerStatus exception: " & GetExceptionText(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Puts the current hashrate and profile (or "not running") in the window title and the tray
    ''' icon tip.
    ''' </summary>
    Friend Sub UpdateTitleBar()
        Try
            If IsClosing OrElse IsDisposed Then Exit Sub
            If InvokeRequired Then
                Invoke(New Action(AddressOf UpdateTitleBar))
                Exit Sub
            End If

            Dim strTitle As String = "CGWatcher"
            If Miner.IsRunningSafe Then
                If Miner.HasAPIAccess Then strTitle &= " - " & Miner.HashrateTotalString
                If Profiles.IdExists(Miner.ProfileID) Then strTitle &= " (" & Profiles.ItemByID(Miner.ProfileID).Name & ")"
            Else
                strTitle &= " - " & MinerDisplayName() & " not running"
            End If
            If Not CGWATCHER_IS_LOADING AndAlso Monitor.Enabled AndAlso Monitor.IsPaused Then strTitle &= " [monitor paused]"

            If Text <> strTitle Then Text = strTitle
            ' A tray icon tip may hold at most 63 characters.
            TrayIcon.Text = GetLeft(strTitle, 63)
        Catch ex As Exception
            Log("[D] frmMain.UpdateTitleBar exception: " & GetExceptionText(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Shows a "please wait" message in the status bar. Repeated calls add one to three dots so
    ''' the user sees the wait is still going on.
    ''' </summary>
    Friend Sub WaitStatus(ByVal message As String)
        mvarWaitStatusDots = (mvarWaitStatusDots Mod 3) + 1
        SetStatus(message & New String("."c, mvarWaitStatusDots))
    End Sub

    ''' <summary>
    ''' Writes the miner's state at CGWatcher start-up into the miner log.
    ''' </summary>
    Friend Sub LogMinerStatusToMinerLog()
        Dim strMessage As String = "CGWatcher v" & CGWatcher.Update.GetVersion() & " started; "
        If Miner.ProcessID > 0 Then
            strMessage &= MinerDisplayName() & " is running (process " & Miner.ProcessID & ")"
            If Profiles.IdExists(Miner.ProfileID) Then strMessage &= " using the """ & Profiles.ItemByID(Miner.ProfileID).Name & """ profile"
            If Miner.ProcessStartTime <> Date.MinValue Then strMessage &= ", started " & FormatDateTime(Miner.ProcessStartTime, DateFormat.GeneralDate)
            strMessage &= "."
        Else
            strMessage &= MinerDisplayName() & " is not running."
        End If
        Miner.LogEvent(strMessage, False, False)
    End Sub
#End Region

#Region "Schedule"
    ''' <summary>
    ''' Rebuilds the Schedule tab's table from the scheduled actions: number, description, next
    ''' run time and state, one row per action (disabled actions in gray).
    ''' </summary>
    Friend Sub ReloadSchedule()
        Try
            If IsClosing OrElse IsDisposed Then Exit Sub
            If InvokeRequired Then
                Invoke(New Action(AddressOf ReloadSchedule))
                Exit Sub
            End If

            tableSchedule.SuspendLayout()
            Dim oldControls As New List(Of Control)
            For Each c As Control In tableSchedule.Controls
                oldControls.Add(c)
            Next
            tableSchedule.Controls.Clear()
            For Each c As Control In oldControls
                c.Dispose()
            Next
            tableSchedule.RowStyles.Clear()
            mvarScheduleRowIDs.Clear()
            mvarScheduleRowLabels.Clear()

            ' The table keeps its width and grows one row height per action; the panel around it
            ' scrolls.
            tableSchedule.RowCount = Math.Max(Schedule.Count, 1)
            tableSchedule.Height = tableSchedule.RowCount * SCHEDULE_ROW_HEIGHT + 2

            For i As Integer = 0 To Schedule.Count - 1
                Dim action As classSchedule = Schedule(i)
                Dim strDescription As String = action.Item(ScheduledActionTriggerReason.ActionTriggered)
                Dim lblNumber As Label = NewScheduleLabel((i + 1).ToString & ".")
                Dim lblAction As Label = NewScheduleLabel(strDescription)
                Dim lblNext As Label = NewScheduleLabel("")
                Dim lblState As Label = NewScheduleLabel("")
                TTip.SetToolTip(lblAction, strDescription)
                If Not action.Enabled Then
                    lblNumber.ForeColor = Color.Gray
                    lblAction.ForeColor = Color.Gray
                    lblNext.ForeColor = Color.Gray
                End If

                tableSchedule.RowStyles.Add(New RowStyle(SizeType.Absolute, SCHEDULE_ROW_HEIGHT))
                tableSchedule.Controls.Add(lblNumber, 0, i)
                tableSchedule.Controls.Add(lblAction, 1, i)
                tableSchedule.Controls.Add(lblNext, 2, i)
                tableSchedule.Controls.Add(lblState, 3, i)
                mvarScheduleRowIDs.Add(action.ID)
                mvarScheduleRowLabels.Add(New Label() {lblNext, lblState})
            Next
            tableSchedule.ResumeLayout(True)

            UpdateScheduleNextRunTimes()
        Catch ex As Exception
            Log("[D] frmMain.ReloadSchedule exception: " & GetExceptionText(ex))
        End Try
    End Sub

    Private Function NewScheduleLabel(ByVal text As String) As Label
        Dim lbl As New Label
        lbl.AutoSize = False
        lbl.AutoEllipsis = True
        lbl.Dock = DockStyle.Fill
        lbl.Margin = New Padding(1)
        lbl.TextAlign = ContentAlignment.MiddleLeft
        lbl.ForeColor = Color.Black
        lbl.Text = text
        Return lbl
    End Function

    ''' <summary>
    ''' Updates the next run time and state of each row of the schedule table and the summary
    ''' line. A changed list of actions rebuilds the table.
    ''' </summary>
    Friend Sub UpdateScheduleNextRunTimes()
        Try
            If IsClosing OrElse IsDisposed Then Exit Sub
            If InvokeRequired Then
                Invoke(New Action(AddressOf UpdateScheduleNextRunTimes))
                Exit Sub
            End If

            ' Actions added, removed or reordered since the table was built: rebuild it.
            Dim blnSameList As Boolean = (mvarScheduleRowIDs.Count = Schedule.Count)
            If blnSameList Then
                For i As Integer = 0 To Schedule.Count - 1
                    If Schedule(i).ID <> mvarScheduleRowIDs(i) Then
                        blnSameList = False
                        Exit For
                    End If
                Next
            End If
            If Not blnSameList Then
                ReloadSchedule()
                Exit Sub
            End If

            For i As Integer = 0 To Schedule.Count - 1
                Dim action As classSchedule = Schedule(i)
                Dim lblNext As Label = mvarScheduleRowLabels(i)(0)
                Dim lblState As Label = mvarScheduleRowLabels(i)(1)

                If Not action.Enabled OrElse action.NextRunTime = Date.MinValue OrElse action.NextRunTime = Date.MaxValue Then
                    lblNext.Text = "-"
                    TTip.SetToolTip(lblNext, "")
                Else
                    If action.NextRunTime.Date = Today Then
                        lblNext.Text = action.NextRunTime.ToString("t")
                    Else
                        lblNext.Text = action.NextRunTime.ToString("MMM d")
                    End If
                    TTip.SetToolTip(lblNext, "Next run: " & action.NextRunTime.ToString(CGW.DateTimePattern))
                End If

                If Not action.Enabled Then
                    lblState.Text = "Off"
                    lblState.ForeColor = Color.Gray
                ElseIf action.Failed Then
                    lblState.Text = "Failed"
                    lblState.ForeColor = Color.Red
                ElseIf action.IsActive Then
                    lblState.Text = "Active"
                    lblState.ForeColor = Color.Green
                Else
                    lblState.Text = "On"
                    lblState.ForeColor = Color.Black
                End If
            Next

            If Schedule.EnabledCount = 0 Then
                lblScheduleMessage.Text = "There are no scheduled actions enabled"
            Else
                lblScheduleMessage.Text = Schedule.EnabledCount & " of " & Schedule.Count & " scheduled action(s) enabled"
            End If
            lblMonitorScheduleReminder.Visible = (Schedule.EnabledCount > 0 AndAlso Not Monitor.Enabled)
        Catch ex As Exception
            Log("[D] frmMain.UpdateScheduleNextRunTimes exception: " & GetExceptionText(ex))
        End Try
    End Sub
#End Region

#Region "GPU tab"
    ''' <summary>
    ''' Fills the GPU list (cboShowGPU) from the detected GPUs, keeping the selected GPU, and shows
    ''' the selected one. The list is only rebuilt when the GPUs changed, so an open drop-down is
    ''' not disturbed by the regular refresh.
    ''' </summary>
    Friend Sub ReloadGPUs()
        Try
            If IsClosing OrElse IsDisposed Then Exit Sub
            If InvokeRequired Then
                Invoke(New Action(AddressOf ReloadGPUs))
                Exit Sub
            End If

            Dim names As New List(Of String)
            For i As Integer = 0 To GPUs.Count - 1
                With GPUs.Item(i)
                    If .ID >= 0 Then
                        names.Add("GPU" & .ID & ": " & .Model)
                    Else
                        names.Add("(not used by the miner) " & .Model)
                    End If
                End With
            Next
            txtGPUsFound.Text = GPUs.Count.ToString

            Dim blnChanged As Boolean = (names.Count <> cboShowGPU.Items.Count)
            If Not blnChanged Then
                For i As Integer = 0 To names.Count - 1
                    If cboShowGPU.Items(i).ToString <> names(i) Then
                        blnChanged = True
                        Exit For
                    End If
                Next
            End If

            If blnChanged Then
                Dim intSelected As Integer = cboShowGPU.SelectedIndex
                cboShowGPU.BeginUpdate()
                cboShowGPU.Items.Clear()
                cboShowGPU.Items.AddRange(names.ToArray)
                cboShowGPU.EndUpdate()
                If names.Count > 0 Then
                    If intSelected < 0 OrElse intSelected >= names.Count Then intSelected = 0
                    ' Selecting shows the GPU (cboShowGPU.SelectedIndexChanged).
                    cboShowGPU.SelectedIndex = intSelected
                    Exit Sub
                End If
            End If

            ShowGPU(cboShowGPU.SelectedIndex)
        Catch ex As Exception
            Log("[D] frmMain.ReloadGPUs exception: " & GetExceptionText(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Empties the GPU tab and shows the message in its statistics box.
    ''' </summary>
    Friend Sub ShowGPU_ShowBlank(ByVal message As String)
        picGPUchipset.Image = Nothing
        TTip.SetToolTip(picGPUchipset, "")
        picOverheatProtection.Image = Nothing
        TTip.SetToolTip(picOverheatProtection, "")

        For Each tb As TextBox In New TextBox() {txtGPUintensity, txtGPUclock, txtGPUmemory, txtGPUvoltage, txtGPUfanspeed,
                                                 txtGPUpowertune, txtGPUtemp, txtGPUactivity, txtGPUstatus}
            tb.Text = ""
            tb.ReadOnly = True
            tb.ForeColor = Color.Gray
        Next
        blnUserModifiedEngine = False
        blnUserModifiedMemory = False
        blnUserModifiedVoltage = False
        blnUserModifiedFanSpeed = False
        blnUserModifiedFanPercent = False

        lblGPU5sHash.Text = ""
        lblGPUavgHash.Text = ""
        lblGPUActivityPercent.Text = ""
        pbGPUActivity.Value = 0
        tbGPUFanPercent.Value = tbGPUFanPercent.Minimum
        tbGPUFanPercent.Enabled = False
        lblGPUFanPercentValue.Text = ""

        chkGPUFreeze.Enabled = False
        cmdGPUapply.Enabled = False
        cmdGPUenable.Enabled = False
        cmdGPUrestart.Enabled = False

        txtGPUStats.Text = message
    End Sub

    ''' <summary>
    ''' Shows the GPU's miner status in a colour (alive green, sick orange, dead red, disabled
    ''' gray) and sets the Enable/Disable and Restart buttons, which need full API access.
    ''' </summary>
    Friend Sub ShowGPU_ShowStatus(ByVal GPUIndex As Integer)
        With GPUs.Item(GPUIndex)
            Dim strStatus As String = CString(.Status, "").Trim
            Dim clrStatus As Color = Color.Black

            If strStatus = "" Then
                txtGPUstatus.Text = "Not mining"
                clrStatus = Color.Gray
            Else
                txtGPUstatus.Text = strStatus
                Select Case strStatus.ToUpper
                    Case "ALIVE"
                        clrStatus = Color.Green
                    Case "SICK", "INITIALISING"
                        clrStatus = Color.DarkOrange
                    Case "DEAD", "NOSTART"
                        clrStatus = Color.Red
                    Case "DISABLED", "INACTIVE", "OVERHEAT (DISABLED)"
                        clrStatus = Color.Gray
                End Select
            End If
            txtGPUstatus.ForeColor = clrStatus
            TTip.SetToolTip(txtGPUstatus, "Previous status: " & CString(.LastStatus, ""))

            Dim blnCanControl As Boolean = Miner.ProcessID > 0 AndAlso Miner.HasFullAPIAccess AndAlso .ID >= 0
            If .Enabled Then
                cmdGPUenable.Text = "Disable"
            Else
                cmdGPUenable.Text = "Enable"
            End If
            cmdGPUenable.Enabled = blnCanControl
            cmdGPUrestart.Enabled = blnCanControl AndAlso .IsMining
        End With
    End Sub

    ''' <summary>
    ''' Colours the GPU's temperature against its limits: green up to temp-target, orange above
    ''' it, orange-red from temp-overheat and red from temp-cutoff.
    ''' </summary>
    Friend Sub ShowGPU_ColorTemperature(ByVal GPUIndex As Integer)
        With GPUs.Item(GPUIndex)
            Dim clrTemperature As Color = Color.Black
            If .Temperature > 0 Then
                If .TempCutoff > 0 AndAlso .Temperature >= .TempCutoff Then
                    clrTemperature = Color.Red
                ElseIf .TempOverheat > 0 AndAlso .Temperature >= .TempOverheat Then
                    clrTemperature = Color.OrangeRed
                ElseIf .TempTarget > 0 AndAlso .Temperature > .TempTarget Then
                    clrTemperature = Color.DarkOrange
                Else
                    clrTemperature = Color.Green
                End If
            End If
            txtGPUtemp.ForeColor = clrTemperature
            TTip.SetToolTip(txtGPUtemp, "Temp-target " & .TempTarget & "°C, temp-overheat " & .TempOverheat & "°C, temp-cutoff " & .TempCutoff & "°C")
        End With
    End Sub

    ''' <summary>
    ''' Lays out the GPU tab once, before its values are first set. Its controls' windows are left
    ''' to be created when the page is first shown: under Mono, creating them earlier leaves the
    ''' page blank.
    ''' </summary>
    Friend Sub FixGPUTabBug()
        If blnGPUTabFixed OrElse Not IsHandleCreated Then Exit Sub
        blnGPUTabFixed = True
        tabGPU.PerformLayout()
    End Sub

    ''' <summary>
    ''' Remembers the text box's selection and scroll position before its text is replaced.
    ''' </summary>
    Friend Sub RecordSelection(ByVal tb As TextBoxBase)
        Try
            Dim intFirstVisible As Integer = 0
            If tb.IsHandleCreated AndAlso tb.TextLength > 0 Then intFirstVisible = tb.GetCharIndexFromPosition(New Point(1, 1))
            mvarSelections(tb) = New Integer() {tb.SelectionStart, tb.SelectionLength, intFirstVisible}
            ' Mono reads a selection across the old lines while it replaces the text, and fails.
            tb.SelectionLength = 0
        Catch ex As Exception
            mvarSelections.Remove(tb)
        End Try
    End Sub

    ''' <summary>
    ''' Puts back the selection and scroll position RecordSelection kept, within the new text.
    ''' </summary>
    Friend Sub RestoreSelection(ByVal tb As TextBoxBase)
        Dim state As Integer() = Nothing
        If Not mvarSelections.TryGetValue(tb, state) Then Exit Sub
        mvarSelections.Remove(tb)
        Try
            Dim intLength As Integer = tb.TextLength
            If state(2) > 0 AndAlso tb.IsHandleCreated Then
                ' Scrolling from the end back to the first visible character puts it at the top
                ' again.
                tb.Select(intLength, 0)
                tb.ScrollToCaret()
                tb.Select(Math.Min(state(2), intLength), 0)
                tb.ScrollToCaret()
            End If
            Dim intStart As Integer = Math.Min(state(0), intLength)
            tb.Select(intStart, Math.Min(state(1), intLength - intStart))
        Catch ex As Exception
            Log("[D] frmMain.RestoreSelection exception: " & GetExceptionText(ex))
        End Try
    End Sub
#End Region

#Region "Settings"
    ''' <summary>
    ''' Sets IS_FIRST_VERSION_RUN when this version runs for the first time ([CGWatcher] Version
    ''' differs from it), keeps the version run before in PREVIOUS_VERSION, and saves this
    ''' version.
    ''' </summary>
    Friend Sub CheckIfFirstVersionRun()
        Dim strVersion As String = CGWatcher.Update.GetVersion()
        PREVIOUS_VERSION = CString(GetSetting("CGWatcher", "Version", ""), "")
        IS_FIRST_VERSION_RUN = (PREVIOUS_VERSION <> strVersion)
        If IS_FIRST_VERSION_RUN Then
            SaveSetting("CGWatcher", "Version", strVersion)
        End If
    End Sub

    ''' <summary>
    ''' Brings stored numbers that are shown in number boxes into the boxes' ranges before the
    ''' settings are loaded, since loading a value out of range fails.
    ''' </summary>
    Friend Sub FixSettings()
        FixNumericSetting("CGWatcher", "StartupDelay", nudStartupDelay, False)
        ' 0 turns the start threshold off.
        FixNumericSetting("Miner", "StartupThresholdSeconds", nudMinerStartThreshold, True)
        FixNumericSetting("Data", "OutputInterval", nudOutputInterval, False)
    End Sub

    Private Sub FixNumericSetting(ByVal Section As String, ByVal Key As String, ByVal nud As NumericUpDown, ByVal ZeroMeansOff As Boolean)
        Dim strValue As String = CString(GetSetting(Section, Key, ""), "").Trim
        ' A missing key gets its default on load; text that is not a number is left to the load.
        If strValue = "" OrElse Not IsNumeric(strValue) Then Exit Sub

        Dim dblValue As Double = CDbl(strValue)
        Dim dblFixed As Double = Math.Round(dblValue)
        If ZeroMeansOff AndAlso dblFixed <= 0 Then
            dblFixed = 0
        ElseIf dblFixed < nud.Minimum Then
            dblFixed = nud.Minimum
        ElseIf dblFixed > nud.Maximum Then
            dblFixed = nud.Maximum
        End If

        If dblFixed <> dblValue Then
            SaveSetting(Section, Key, CLng(dblFixed))
            Log("[D] Setting [" & Section & "] " & Key & " changed from " & strValue & " to " & dblFixed & " (allowed " & nud.Minimum & " to " & nud.Maximum & ").")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list of data output columns (DATA_VALUES) from the fields checked in
    ''' lstOutputFields, in list order. A changed list writes a new header line before the next
    ''' row.
    ''' </summary>
    Friend Sub UpdateDataOutputValues()
        Dim lstFields As New List(Of String)
        For Each item As Object In lstOutputFields.CheckedItems
            lstFields.Add(item.ToString)
        Next
        If Not lstFields.SequenceEqual(DATA_VALUES) Then HEADER_ADDED = False
        DATA_VALUES.Clear()
        DATA_VALUES.AddRange(lstFields)
    End Sub

    ''' <summary>
    ''' Reads the variables file (VARIABLES_FILE_PATH, an INI file whose [Variables] section holds
    ''' name=value lines, replaced as %name% by Config.ReplaceVariables). A missing or empty file
    ''' gives an empty [Variables] section.
    ''' </summary>
    Friend Sub LoadVariablesFromINIFile()
        Try
            If VARIABLES_FILE_PATH = "" Then Exit Sub
            If File.Exists(VARIABLES_FILE_PATH) Then
                mvarVariablesText = File.ReadAllText(VARIABLES_FILE_PATH, System.Text.Encoding.UTF8)
            Else
                mvarVariablesText = ""
            End If
            If mvarVariablesText.Trim = "" Then mvarVariablesText = "[" & VARIABLES_SECTION & "]" & vbCrLf

            Dim data As IniParser.Model.IniData = New IniParser.Parser.IniDataParser().Parse(mvarVariablesText)
            ' Lines above any section count as variables too.
            Dim intCount As Integer = data.Global.Count
            If data.Sections.ContainsSection(VARIABLES_SECTION) Then intCount += data(VARIABLES_SECTION).Count
            Log("[D] " & intCount & " variable(s) loaded from '" & VARIABLES_FILE_PATH & "'.")
        Catch ex As Exception
            Log("[D] frmMain.LoadVariablesFromINIFile exception reading '" & VARIABLES_FILE_PATH & "': " & GetExceptionText(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Writes the variables text back to VARIABLES_FILE_PATH (UTF-8, as Config.ReplaceVariables
    ''' reads it), with an empty [Variables] section when there is none.
    ''' </summary>
    Friend Sub SaveVariables()
        If VARIABLES_FILE_PATH = "" Then Exit Sub
        If mvarVariablesText Is Nothing OrElse mvarVariablesText.Trim = "" Then mvarVariablesText = "[" & VARIABLES_SECTION & "]" & vbCrLf
        Try
            File.WriteAllText(VARIABLES_FILE_PATH, mvarVariablesText, New System.Text.UTF8Encoding(False))
            Log("[D] Variables saved to '" & VARIABLES_FILE_PATH & "'.")
        Catch ex As Exception
            Log("Unable to save the variables file '" & VARIABLES_FILE_PATH & "': " & GetExceptionText(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Fills the Donation Mining group from the monitor's donation settings and shows whether
    ''' donation mining is under way.
    ''' </summary>
    Friend Sub RefreshDonationMiningStatus()
        Try
            If IsClosing OrElse IsDisposed Then Exit Sub
            If InvokeRequired Then
                Invoke(New Action(AddressOf RefreshDonationMiningStatus))
                Exit Sub
            End If

            Dim blnEnabled As Boolean = Monitor.DonationMiningEnabled
            chkDonationMining.Checked = blnEnabled
            txtDonationMiningHours.Text = Monitor.DonationMiningHours.ToString
            txtDonationMiningHours.Enabled = blnEnabled
            Dim intFrequency As Integer = CInt(Monitor.DonationMiningFrequency)
            If intFrequency >= 0 AndAlso intFrequency < cboDonationMining.Items.Count Then cboDonationMining.SelectedIndex = intFrequency
            cboDonationMining.Enabled = blnEnabled
            chkDonationMiningStartMiner.Checked = Monitor.DonationMiningStartMiner
            chkDonationMiningStartMiner.Enabled = blnEnabled

            If Miner.IsDonationMining Then
                cmdDonationMining.Text = "&Stop"
                TTip.SetToolTip(cmdDonationMining, "Stop donation mining")
                lblDonationMining.Text = "Donation mining in progress (" & Miner.DonationMiningDurationString & ")."
            Else
                cmdDonationMining.Text = "&Start"
                TTip.SetToolTip(cmdDonationMining, "Start mining as a donation to support CGWatcher development")
                If Miner.DonationMiningStopTime <> Date.MinValue Then
                    lblDonationMining.Text = "Donation mining last ended " & FormatDateTime(Miner.DonationMiningStopTime, DateFormat.GeneralDate) & "."
                ElseIf blnEnabled Then
                    lblDonationMining.Text = "Donation mining has not been performed yet."
                Else
                    lblDonationMining.Text = ""
                End If
            End If
        Catch ex As Exception
            Log("[D] frmMain.RefreshDonationMiningStatus exception: " & GetExceptionText(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Exchange rates would convert coin profitability, but the code has no exchange data source,
    ''' so nothing is loaded.
    ''' </summary>
    Friend Sub LoadExchanges()
        Log("[D] No currency exchange data source is configured, so no exchange rates were loaded.")
    End Sub
#End Region

#Region "Profiles"
    ''' <summary>
    ''' First profile load at start-up: reads the profiles file, forgets a saved miner process that
    ''' no longer exists, loads the profile of the running miner (or the active profile) into the
    ''' miner and fills the profile controls.
    ''' </summary>
    Friend Sub InitialLoadProfiles()
        If Not Profiles.Load() Then
            Log("Unable to read the profiles from '" & Profiles.DataFilePath & "'.")
        End If

        If Miner.ProcessID > 0 AndAlso Not Miner.IsProcessAlive(Miner.ProcessID) Then
            Log("[D] The saved miner process " & Miner.ProcessID & " is no longer running.")
            Miner.ProcessID = 0
        End If

        Dim intProfileID As Integer
        If Miner.ProcessID > 0 AndAlso Profiles.IdExists(Miner.ProfileID) Then
            intProfileID = Miner.ProfileID
        Else
            intProfileID = Profiles.ActiveProfile.ID
        End If
        ' A miner still running is polled on its profile's API port.
        Miner.ProfileLoad(intProfileID, If(Miner.ProcessID > 0 AndAlso Not OVERRIDE_API_PORT, Profiles.ItemByID(intProfileID).ArgumentedConfigFile.api_port, 0), False, False)

        RefreshProfileControls()
    End Sub

    ''' <summary>
    ''' Fills the profile list and the active profile's details on the Settings tab.
    ''' </summary>
    Friend Sub RefreshProfileControls()
        Dim profActive As classProfile = Profiles.ActiveProfile
        If profActive Is Nothing Then Exit Sub

        cboProfile.BeginUpdate()
        cboProfile.Items.Clear()
        For i As Integer = 0 To Profiles.Count - 1
            cboProfile.Items.Add(Profiles.Item(i).Name)
            If Profiles.Item(i).ID = profActive.ID Then cboProfile.SelectedIndex = i
        Next
        cboProfile.EndUpdate()
        lblSaveSettingsNote.Visible = False

        txtProfileMiner.Text = profActive.MinerPath
        txtProfileArguments.Text = profActive.Arguments
        If profActive.ConfigFile Is Nothing Then
            txtProfileConfigFile.Text = ""
        Else
            txtProfileConfigFile.Text = profActive.ConfigFile.Path
        End If
        txtProfileCoin.Text = profActive.CoinSymbol
        lblCurrentActiveProfile.Text = "Current active profile: " & profActive.Name
    End Sub

    ''' <summary>
    ''' Path of the miner executable used by the most profiles (for a .bat/.cmd profile, the
    ''' executable it runs). Only existing files count; "" when there is none.
    ''' </summary>
    Friend Function GetMostUsedMinerExecutable() As String
        Dim counts As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Dim strBest As String = ""
        Dim intBest As Integer = 0

        For i As Integer = 0 To Profiles.Count - 1
            Dim strPath As String
            If Profiles.Item(i).IsBatCmdPath Then
                strPath = CString(Profiles.Item(i).RealMinerPath, "")
            Else
                strPath = CString(Profiles.Item(i).MinerPath, "")
            End If
            If strPath <> "" AndAlso File.Exists(strPath) Then
                If counts.ContainsKey(strPath) Then
                    counts(strPath) += 1
                Else
                    counts(strPath) = 1
                End If
                ' The first path to reach the highest count wins a tie.
                If counts(strPath) > intBest Then
                    intBest = counts(strPath)
                    strBest = strPath
                End If
            End If
        Next
        Return strBest
    End Function
#End Region

#Region "Auto-launch"
    ''' <summary>
    ''' Starts the miner once when CGWatcher starts ([Settings] Autolaunch or the -s switch),
    ''' unless it is already running or was already launched.
    ''' </summary>
    Friend Sub AutoLaunchMiner()
        If Miner.AutoLaunchPerformed Then Exit Sub
        If Miner.IsRunning Then
            Log(MinerDisplayName(True) & " is already running, so it was not launched again.")
            Miner.AutoLaunchPerformed = True
            Exit Sub
        End If

        Log("Launching " & MinerDisplayName() & "...")
        Dim result As StartMiningResult = Miner.StartMining(-1, True, StartMinerMethod.MonitorStarted, -1)
        ' Set after the attempt: starting clears the flag, and scheduled actions wait for it.
        Miner.AutoLaunchPerformed = True
        If result <> StartMiningResult.Success Then
            Log("Launching " & MinerDisplayName() & " when CGWatcher started did not succeed.")
        End If
        UpdateMinerStatus()
    End Sub
#End Region

End Class
