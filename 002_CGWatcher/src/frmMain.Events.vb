Imports System.ComponentModel

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A start within this many seconds (plus the delay) of Windows starting counts as a start
    ''' with Windows, which [CGWatcher] StartupDelay applies to.
    ''' </summary>
    Private Const WINDOWS_STARTUP_SECONDS As Integer = 600

    Private blnInWatchTick As Boolean
    Private blnLoadStarted As Boolean

#Region "Form"
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Start-up runs once, even if the window handle is recreated (ShowInTaskbar changes) and
        ' Load is raised again.
        If blnLoadStarted Then Exit Sub
        blnLoadStarted = True
        CGW.formMainInstance = Me
        ApplyCommandLine()

        ' LoadCGWatcher runs from tmrLoad once the window exists. At Windows start-up it waits the
        ' configured delay first.
        tmrLoad.Interval = 100
        Dim intDelay As Integer = CInteger(GetSetting("CGWatcher", "StartupDelay", 0), 0)
        If intDelay > 0 AndAlso intDelay <= 1800 AndAlso Environment.TickCount >= 0 AndAlso
            Environment.TickCount < (WINDOWS_STARTUP_SECONDS + intDelay) * 1000 Then
            WriteToLog("[D] Started with Windows; start-up delayed by " & intDelay & " second(s).")
            tmrLoad.Interval = intDelay * 1000
        End If
        tmrLoad.Start()
    End Sub

    ''' <summary>
    ''' The command line's only switch is -s, which launches the miner after start-up.
    ''' </summary>
    Private Sub ApplyCommandLine()
        For Each arg As String In Environment.GetCommandLineArgs()
            If arg.ToLower = "-s" Then blnLaunchMinerOnStart = True
        Next
    End Sub

    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        blnWindowHasBeenShown = True
        ' An alert raised before the window existed is shown now.
        If Alerts.Count > 0 AndAlso Not Alerts(0).Visible Then Alerts(0).Show()
    End Sub

    Private Sub tmrLoad_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrLoad.Tick
        tmrLoad.Stop()
        LoadCGWatcher()
        If IsClosing Then Exit Sub
        RestoreStatusTabStacking()
        InitialSetChartLegend(GPUs.Count)

        tmrWatch.Interval = MonitorIntervalMilliseconds()
        tmrWatch.Start()
        tmrUI.Start()
        tmrHardware.Start()
        tmrValidate.Start()
        RefreshUI(True)
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        If Not NO_PROMPT_ON_EXIT AndAlso e.CloseReason = CloseReason.UserClosing Then
            If MsgBox("Exit CGWatcher?" & vbCrLf & vbCrLf & "The miner keeps running, but it is not monitored until CGWatcher is started again.",
                      MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Exit CGWatcher") <> MsgBoxResult.Yes Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        IsClosing = True
        For Each tmr As Timer In New Timer() {tmrLoad, tmrWatch, tmrUI, tmrHardware, tmrValidate, tmrAutoLaunch, tmrHourly, tmrMinute, tmrHideAd}
            tmr.Stop()
        Next
        ' workerSecond ends its loop on IsClosing.
        If workerStats.IsBusy Then workerStats.CancelAsync()

        Try
            Dim blnRemoteEnabled As Boolean = CGRemote.RemoteModule.Remote.Enabled
            CGRemote.RemoteModule.Remote.StopListening()
            ' StopListening also records remote monitoring as switched off; it stays on for the
            ' next start.
            If blnRemoteEnabled Then SaveSetting("Remote", "Enabled", True)
        Catch ex As Exception
            Log("[D] frmMain.FormClosing StopListening exception: " & GetExceptionText(ex))
        End Try
        Monitor.RestoreWERUI()

        ' The miner keeps running. Its process is saved so the next start attaches to it again.
        SaveSetting("Miner", "ProcessID", Miner.ProcessID)
        SaveSetting("Miner", "ProfileID", Miner.ProfileID)
        SaveSetting("Miner", "MyProcessID", Miner.MyProcessID)

        For Each alert As frmAlert In Alerts.ToArray
            alert.Close()
            alert.Dispose()
        Next
        Alerts.Clear()
        TrayIcon.Visible = False
        Log("-- End CGWatcher Process ---")
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        If CGWATCHER_IS_LOADING OrElse IsClosing Then Exit Sub
        If WindowState = FormWindowState.Minimized AndAlso MINIMIZE_TO_TRAY Then
            Hide()
            ShowInTaskbar = False
            TrayIcon.Visible = True
        End If
    End Sub

    Private Sub TrayIcon_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TrayIcon.MouseDoubleClick
        Show()
        WindowState = FormWindowState.Normal
        ShowInTaskbar = True
        TrayIcon.Visible = False
        Activate()
    End Sub
#End Region

#Region "Timers and workers"
    ''' <summary>
    ''' The monitor interval in milliseconds, at least one second.
    ''' </summary>
    Private Function MonitorIntervalMilliseconds() As Integer
        Dim dblMilliseconds As Double = Monitor.Interval * 1000.0
        If dblMilliseconds < 1000 Then Return 1000
        If dblMilliseconds > Integer.MaxValue Then Return Integer.MaxValue
        Return CInt(dblMilliseconds)
    End Function

    ''' <summary>
    ''' Every Monitor.Interval seconds: read the miner's data, then run the monitor checks unless
    ''' monitoring is off or paused.
    ''' </summary>
    Private Sub tmrWatch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrWatch.Tick
        If blnInWatchTick OrElse IsClosing Then Exit Sub
        blnInWatchTick = True
        ' Stopped while the checks run: a restart inside them can take longer than the interval.
        tmrWatch.Stop()
        Try
            RefreshMinerData(False)
            If Monitor.Enabled AndAlso Not Monitor.IsPaused Then
                picMonitor.Visible = True
                Monitor.Check()
            End If
        Catch ex As Exception
            Log("[D] frmMain.tmrWatch exception: " & GetExceptionText(ex))
        Finally
            picMonitor.Visible = False
            blnInWatchTick = False
            If Not IsClosing Then
                tmrWatch.Interval = MonitorIntervalMilliseconds()
                tmrWatch.Start()
            End If
        End Try
    End Sub

    Private Sub tmrUI_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrUI.Tick
        RefreshUI(False)
    End Sub

    Private Sub tmrHardware_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrHardware.Tick
        If IsClosing OrElse workerHardware.IsBusy Then Exit Sub
        picHardware.Visible = True
        workerHardware.RunWorkerAsync()
    End Sub

    Private Sub workerHardware_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles workerHardware.DoWork
        Hardware.HardwareModule.UpdateMinerDevicesGPU(False)
        Hardware.HardwareModule.UpdateMinerDevicesUSB()
    End Sub

    Private Sub workerHardware_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles workerHardware.RunWorkerCompleted
        picHardware.Visible = False
        If e.Error IsNot Nothing Then Log("[D] Hardware refresh exception: " & GetExceptionText(e.Error))
        If IsClosing Then Exit Sub
        ReloadGPUs()
    End Sub

    Private Sub tmrAutoLaunch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrAutoLaunch.Tick
        tmrAutoLaunch.Enabled = False
        AutoLaunchMiner()
    End Sub

    Private Sub tmrValidate_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrValidate.Tick
        If Not CGW.IsValid() Then
            End
        End If
    End Sub

    ''' <summary>
    ''' Once a second until CGWatcher closes: writes a data output row every [Data] OutputInterval
    ''' seconds when data output is on, and updates the clock and elapsed-time labels.
    ''' </summary>
    Private Sub workerSecond_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles workerSecond.DoWork
        Do While Not IsClosing
            Try
                If DATA_OUTPUT AndAlso DateDiff(DateInterval.Second, DATA_LAST_OUTPUT, Now) >= Math.Max(DATA_INTERVAL, 1) Then
                    ' Marked now so the next second does not queue a second row.
                    DATA_LAST_OUTPUT = Now
                    BeginInvoke(New Action(AddressOf OutputData))
                End If
                BeginInvoke(New Action(AddressOf UpdateSecondLabels))
            Catch ex As Exception
                If Not IsClosing Then Log("[D] frmMain.workerSecond exception: " & GetExceptionText(ex))
            End Try
            ' Wakes on the next whole second.
            System.Threading.Thread.Sleep(1000 - Now.Millisecond)
        Loop
    End Sub

    Private Sub UpdateSecondLabels()
        If IsClosing Then Exit Sub
        lblNow.Text = Now.ToString(CGW.DateTimePattern)
        If Miner.ProcessID > 0 Then lblElapsedMiningTime.Text = "Elapsed: " & Miner.ElapsedRunningTimeString
    End Sub

    ''' <summary>
    ''' Rebuilds the report (UpdateReportWork hands the work to the window's thread).
    ''' </summary>
    Private Sub workerStats_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles workerStats.DoWork
        If workerStats.CancellationPending OrElse IsClosing Then
            e.Cancel = True
            Exit Sub
        End If
        UpdateReportWork(e.Argument)
    End Sub

    ''' <summary>
    ''' Listens for CGRemote connections until the listener is stopped.
    ''' </summary>
    Private Sub workerRemote_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles workerRemote.DoWork
        CGRemote.RemoteModule.Remote.Listen()
    End Sub

    Private Sub workerRemote_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles workerRemote.RunWorkerCompleted
        If e.Error IsNot Nothing Then Log("[D] CGRemote listener exception: " & GetExceptionText(e.Error))
        ' A listener that could not start leaves remote monitoring off; the check box follows.
        If Not IsClosing AndAlso chkEnableRemoteMonitor.Checked <> CGRemote.RemoteModule.Remote.Enabled Then
            chkEnableRemoteMonitor.Checked = CGRemote.RemoteModule.Remote.Enabled
        End If
    End Sub
#End Region

#Region "Buttons"
    Private Sub cmdLaunch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLaunch.Click
        cmdLaunch.Enabled = False
        Miner.StartMining(-1, True, StartMinerMethod.UserStarted, -1)
        RefreshMinerData(True)
    End Sub

    Private Sub cmdStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdStop.Click
        cmdStop.Enabled = False
        cmdRestart.Enabled = False
        Miner.StopMining(True, False, StopMinerMethod.UserStopped, False, False)
        RefreshMinerData(True)
    End Sub

    Private Sub cmdRestart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRestart.Click
        cmdStop.Enabled = False
        cmdRestart.Enabled = False
        Miner.Restart(True, False, False, StartMinerMethod.UserStarted)
        RefreshMinerData(True)
    End Sub

    ''' <summary>
    ''' Refreshes the miner data shown, without monitor checks.
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRefresh.Click
        RefreshMinerData(True)
    End Sub

    Private Sub cmdPause_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPause.Click
        If Monitor.IsPaused Then
            Monitor.Unpause()
            Log("Monitoring resumed.")
        Else
            Monitor.Pause()
            Log("Monitoring paused.")
        End If
        UpdateMinerStatus()
        UpdateTitleBar()
    End Sub

    Private Sub cmdCancelStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancelStart.Click
        Miner.CancelWaitForStart = True
        SetStatus("Canceling miner start...")
    End Sub

    ''' <summary>
    ''' Discards changes on the Settings tab by loading the saved settings again.
    ''' </summary>
    Private Sub cmdSettings_Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSettings_Cancel.Click
        LoadSettingsFromINIFile(True)
    End Sub

    Private Sub chkEnableRemoteMonitor_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEnableRemoteMonitor.CheckedChanged
        ' Listen switches remote monitoring on (Remote.Enabled), StopListening switches it off.
        If chkEnableRemoteMonitor.Checked Then
            If Not workerRemote.IsBusy Then workerRemote.RunWorkerAsync()
        Else
            CGRemote.RemoteModule.Remote.StopListening()
        End If
    End Sub

    Private Sub cboShowGPU_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboShowGPU.SelectedIndexChanged
        ShowGPU(cboShowGPU.SelectedIndex)
    End Sub

    Private Sub cmdTools_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTools.Click
        menuTools.Show(cmdTools, New Point(0, cmdTools.Height))
    End Sub

    Private Sub cmdManageProfiles_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdManageProfiles.Click, menuProfileManager.Click
        frmProfile.CurrentProfileID = Profiles.ActiveProfile.ID
        frmProfile.ReloadProfiles()
        If frmProfile.Visible Then
            frmProfile.BringToFront()
            frmProfile.Activate()
        Else
            frmProfile.ShowDialog(Me)
            ' Profiles may have been added, renamed or activated.
            RefreshProfileControls()
        End If
    End Sub
#End Region

End Class
