' Startup and logging code for the main form. The three helpers re-invoke themselves on the UI
' thread when called from another thread, then write to the log box, the remote log box or the
' connection count label. LoadCGWatcher runs the launch in a fixed order: splash and date
' patterns, validity check, OpenCL detection and background hardware detection, coin data,
' settings, the window, restoring saved miner IDs, profiles and schedule, reporting and
' auto-launching the miner, then waiting for hardware detection before starting timers and
' workers. CGWATCHER_IS_LOADING stays True for the whole sequence, and errors are logged and
' skipped so loading carries on.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Data.OleDb
Imports System.Management
Imports System.Security.Principal
Imports System.IO
Imports System.net
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Linq
Imports System.Runtime.InteropServices
Imports CGWatcher.CGRemote.RemoteModule
Imports CGWatcher.Hardware
Imports CGWatcher.Config


Partial Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the append on the UI thread by calling itself through Invoke, which waits for it to
    ''' finish. Unlike the other two helpers, it ignores any exception without logging it.
    ''' </summary>
    Friend Sub AppendToLog(ByVal message As String)
        Try
            If InvokeRequired Then
                Dim d As New AppendToLogDelegate(AddressOf AppendToLog)
                Invoke(d, New Object() {message})
            Else
                ' Each message goes on its own line, and scrolling to the caret keeps the newest
                ' line in view.
                rtbLog.AppendText(message & vbCrLf)
                rtbLog.ScrollToCaret()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Friend Sub AppendToRemoteLog(ByVal message As String)
        Try
            If InvokeRequired Then
                Dim d As New AppendToRemoteLogDelegate(AddressOf AppendToRemoteLog)
                Invoke(d, New Object() {message})
            Else
                ' The timestamp plus colon is passed to Pad with a space and a width of 25, so
                ' message text starts in a common column.
                Dim strTime As String = FormatDateTime(Now, DateFormat.GeneralDate)
                strTime &= ":"
                strTime = Pad(strTime, " "c, 25, True)
                txtReceiveData.AppendText(strTime & " " & message & vbCrLf)
                txtReceiveData.ScrollToCaret()
            End If
        Catch ex As Exception
            Log("[D] Form.Main.AppendToRemoteLog exception: " & GetExceptionText(ex))
        End Try
    End Sub

    Friend Sub UpdateConnectionCount()
        Try
            If InvokeRequired Then
                Dim d As New UpdateConnectionCountDelegate(AddressOf UpdateConnectionCount)
                Invoke(d)
            Else
                ' The count comes straight from Remote.Controller.Sockets, so the label is only as
                ' current as the last call.
                lblConnectionCount.Text = String.Format("{0} Connections", Remote.Controller.Sockets.Count)
            End If
        Catch ex As Exception
            Log("[D] Form.Main.UpdateConnectionCount exception: " & GetExceptionText(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Uses On Error with Resume Next, so a failing step is logged and loading continues at the
    ''' next statement.
    ''' </summary>
    Friend Sub LoadCGWatcher()
        Dim intCPUOpenCLDeviceCount As Integer = 0
        Dim intGPUOpenCLDeviceCount As Integer = 0
        On Error GoTo ErrorHandler
        ' Compared later with the miner's start time to tell a miner that was already running from
        ' one started during loading.
        CGWATCHER_START_TIME = Now
        CGWATCHER_IS_LOADING = True
        frmSplash.lblVersion.Text = "version " & CGWatcher.Update.GetVersion()
        frmSplash.Show()
        frmSplash.Refresh()
        ' Lets the splash paint before the long blocking work that follows.
        Application.DoEvents()

        'Set the DateTimePattern for when we display formatted date and time values.
        CheckIfFirstVersionRun()
        CGW.MyCulture = System.Globalization.CultureInfo.CurrentCulture
        ' A culture with no PM designator gets 24-hour patterns; any other culture gets 12-hour
        ' patterns with tt.
        If CGW.MyCulture.DateTimeFormat.PMDesignator = Nothing OrElse CGW.MyCulture.DateTimeFormat.PMDesignator = "" Then
            CGW.DateTimePattern = "ddd MMM d, yyyy HH:mm:ss"
            CGW.TimePattern = "HH:mm:ss"
        Else
            CGW.DateTimePattern = "ddd MMM d, yyyy h:mm:ss tt"
            CGW.TimePattern = "h:mm:ss tt"
        End If

        Log("-- Begin CGWatcher v" & CGWatcher.Update.GetVersion() & " Process -------------------------------------------------------")
        ' Debug mode follows whether a debugger is attached, and TEST_MODE is forced off only when
        ' none is.
        If Not Debugger.IsAttached Then
            IS_DEBUG = False
            TEST_MODE = False
        Else
            IS_DEBUG = True
        End If

        If Not IS_DEBUG Then
            ' Outside a debugger, controls touched from worker threads no longer throw
            ' cross-thread exceptions; under a debugger the check stays on.
            Control.CheckForIllegalCrossThreadCalls = False
        End If

        ' End stops the process at once, without running the rest of loading.
        If Not CGW.IsValid() Then
            End
        End If

        UseBackupMode = CBool(GetSetting("CGWatcher", "UseBackupHardwareMode", False))
        ' Writing the value back means the key is stored even when the default False was used.
        SaveSetting("CGWatcher", "UseBackupHardwareMode", UseBackupMode)

        ' Miner event logging is held off until the saved process and profile IDs are restored
        ' below.
        Miner.SkipLogEvent = True

        SetStatus("Detecting OpenCL devices...")
        OpenCL.OpenCLModule.Initialize()

        SetStatus("Detecting hardware...")
        HardwareModule.Open()
        ' Hardware detection runs in the background; HardwareModule.RefreshCompleted is polled
        ' near the end of loading.
        workerHardware.RunWorkerAsync()

        'Load CPU and GPU lists
        intCPUOpenCLDeviceCount = OpenCL.OpenCLModule.CPUs.Count
        ' Captured right after OpenCL initialization, and checked against the detected GPU count
        ' later.
        intGPUOpenCLDeviceCount = OpenCL.OpenCLModule.GPUs.Count

        'Load COIN DATA
        LoadDataFields()
        Coins.LoadFromINI()

        'Load CGWATCHER SETTINGS
        SetStatus("Loading settings...")
        LoadSettingsFromINIFile()
        If Monitor.AllowDisableWERUI Then
            SetStatus("Disabling WER UI...")
            Monitor.DisableWERUI()
        End If

        'MAIN SCREEN
        SetStatus("Loading main window...")
        txtCGWatcherPath.Text = Application.ExecutablePath
        ' Starts minimized if either the setting or blnStartMinimized asks for it, and goes to the
        ' tray only when MINIMIZE_TO_TRAY is set.
        If START_MINIMIZED OrElse blnStartMinimized Then
            WindowState = FormWindowState.Minimized
            If MINIMIZE_TO_TRAY Then
                Hide()
                Me.TrayIcon.Visible = True
                Me.ShowInTaskbar = False
            Else
                Me.ShowInTaskbar = True
            End If
        Else
            WindowState = FormWindowState.Normal
            Visible = True
            Refresh()
            Me.ShowInTaskbar = True
        End If
        frmSplash.Close()
        Opacity = 100

        ' Paired with ResumeLayout(True) further down, which applies the deferred layout in one
        ' pass.
        SuspendLayout()

        'Read the last saved process ID for the miner
        Dim intMyProcessID As Integer = CInt(GetSetting("Miner", "MyProcessID", 0))
        ' Zero means no process was saved, and -1 means no profile was saved. MyProcessID is
        ' compared to ProcessID below to tell whether CGWatcher launched the saved process.
        Dim intProcessID As Integer = CInt(GetSetting("Miner", "ProcessID", 0))
        Dim intProfileID As Integer = CInt(GetSetting("Miner", "ProfileID", -1))

        ' Defaults to 15 and is written back below, so the key always exists afterwards.
        Coins.RefreshInterval = CInt(GetSetting("CGWatcher", "CoinRefreshInterval", 15))

        'CGMINER
        'Prepare before loading profiles
        Dim strLastCoinsUpdate As String = CStr(GetSetting("CGWatcher", "LastCoinsUpdate", Date.MinValue))
        ' IsDate guards CDate, so an unparsable stored value falls back to Date.MinValue instead
        ' of raising an error.
        If IsDate(strLastCoinsUpdate) Then
            Coins.LastUpdateTime = CDate(strLastCoinsUpdate)
        Else
            Coins.LastUpdateTime = Date.MinValue
        End If
        SaveSetting("CGWatcher", "CoinRefreshInterval", Coins.RefreshInterval)
        LoadExchanges()

        Miner.MyProcessID = intMyProcessID
        Miner.ProcessID = intProcessID
        Miner.ProfileID = intProfileID

        Miner.SkipLogEvent = False

        SetStatus("Loading profiles...")
        InitialLoadProfiles()

        'Switch to startup profile
        If strActivateProfileOnLaunch.Length > 0 Then
            ' The lookup is done first so a missing name gets its own message instead of a failed
            ' activation.
            If Profiles.ItemByName(strActivateProfileOnLaunch) IsNot Nothing Then
                If Profiles.Activate(Profiles.ItemByName(strActivateProfileOnLaunch).ID) Then
                    Log("""" & strActivateProfileOnLaunch & """ profile activated.")
                    RefreshProfileControls()
                Else
                    Log("Failed to activate """ & strActivateProfileOnLaunch & """ profile.")
                End If
            Else
                Log("Unable to activate """ & strActivateProfileOnLaunch & """ profile: No profile by the name was found.")
            End If
        End If

        'Setting Default Miner Path
        If DefaultMinerPath = "" OrElse Not File.Exists(DefaultMinerPath) Then
            ' Used when no default miner is set or the file is gone; the result is saved under the
            ' Remote section.
            DefaultMinerPath = GetMostUsedMinerExecutable()
            SaveSetting("Remote", "DefaultMiner", DefaultMinerPath)
        End If

        'Load Schedule
        Schedule.Load()
        ReloadSchedule()

        lblCurrentActiveProfile.Text = "Current active profile: " & Profiles.ActiveProfile.Name
        Log("Active profile is """ & Profiles.ActiveProfile.Name & """")
        ' Logs one of three wordings: none, more than one with the count, or exactly one.
        If Miner.Instances = 0 Then
            Log("No " & Miner.Name & " instance found.")
        Else
            If Miner.Instances > 1 Then
                Log(Miner.Instances & " instances of " & Miner.Name & " found.")
            Else
                Log(Miner.Name & " instance found.")
            End If
        End If
        Refresh()
        ' Miner.ProcessID was seeded from the saved ID but is compared to it again here, so the
        ' process event is logged only when the same process is still running.
        If Miner.ProcessID > 0 Then 'We've detected the miner running
            If Miner.ProcessID = intProcessID Then
                ' A start time before CGWATCHER_START_TIME means the miner was already running
                ' when CGWatcher opened; otherwise it started while loading.
                If Miner.ProcessStartTime < CGWATCHER_START_TIME Then
                    Miner.LogEvent("Process found; started at " & IIf(Miner.ProcessStartTime = Nothing, "(unknown time)",
                                                                    FormatDateTime(Miner.ProcessStartTime, DateFormat.GeneralDate)) &
                                " using """ & Profiles.ItemByID(Miner.ProfileID).Name & """ profile.", False, False)
                Else
                    Miner.LogEvent("Process started using """ & Profiles.ItemByID(Miner.ProfileID).Name & """ profile.", False, False)
                End If
            End If
            Miner.StartMethod = StartMinerMethod.UnknownStarted
            ' Launched by CGWatcher, if it matches the last launched ID. Last monitored, if it
            ' matches the saved ID. Launched elsewhere, if a different nonzero ID was saved.
            ' Nothing is logged when no ID was saved.
            If Miner.MyProcessID = Miner.ProcessID Then
                Log("The miner running is the last miner I launched and monitored.")
            Else
                If intProcessID = Miner.ProcessID Then
                    'This miner is still running
                    Log("The miner running is the last miner I monitored.")
                Else
                    If intProcessID > 0 Then
                        Log("The miner running was launched outside of CGWatcher and was not the last miner I monitored.")
                    Else
                        'no debug message
                    End If
                End If
            End If
            Log("The current running miner's profile is """ & Profiles.ItemByID(Miner.ProfileID).Name & """.")
            ' The tooltip tells whether the shown profile is in use now or takes effect on the
            ' next restart.
            If Miner.ProfileID = Profiles.ActiveProfile.ID Then
                TTip.SetToolTip(lblCurrentActiveProfile, "The active profile currently in use by the miner.")
            Else
                TTip.SetToolTip(lblCurrentActiveProfile, "The active profile that will be used when the miner is restarted.")
            End If
        Else
            TTip.SetToolTip(lblCurrentActiveProfile, "The active profile that will be used when the miner is started.")
        End If

        SetStatus("Checking active profile...")
        ' Uses And rather than AndAlso, so the file check runs even when the option is already
        ' off.
        If Monitor.EnsureMinerStaysRunning And Not File.Exists(Profiles.ActiveProfile.MinerPath) Then
            Log("Disabling 'Ensure miner stays running' option because the active profile's miner path is not valid.")
            Monitor.EnsureMinerStaysRunning = False
        End If
        ' Auto-launch happens only when no miner is running. A delay of 2 or more goes through the
        ' timer (5 gives 5000 ms); shorter delays launch at once.
        If (Miner.RunAtLaunch OrElse blnLaunchMinerOnStart) AndAlso Miner.ProcessID = 0 Then
            If Monitor.AutoLaunchDelay >= 2 Then
                If blnLaunchMinerOnStart Then Log("Found -s command argument to launch miner when started.")
                Log("Preparing to launch " & Miner.Name & " in " & Monitor.AutoLaunchDelay & " second(s)...")
                SetStatus("Set to launch miner in " & Monitor.AutoLaunchDelay & " second(s)")
                ShowAlert(Miner.Name & " set to launch in " & Monitor.AutoLaunchDelay & " second(s)",
                          5, AlertTypes.GoodAlert)
                tmrAutoLaunch.Interval = Monitor.AutoLaunchDelay * 1000
                If tmrAutoLaunch.Interval = 0 Then tmrAutoLaunch.Interval = 1
                tmrAutoLaunch.Enabled = True
            Else
                AutoLaunchMiner()
            End If
        Else
            ' Launch was requested but a miner was already running, so it is only reported.
            If Miner.RunAtLaunch OrElse blnLaunchMinerOnStart Then
                Log(Miner.Name & " was already running so I did not launch it upon starting as requested.")
            End If
        End If

        CGWatcher.Update.CheckUpdaterUpdate()

        Refresh()
        If CGWatcher.Update.AUTO_CHECK_FOR_UPDATE Then
            ' The update check runs on a worker so loading isn't blocked by it.
            workerUpdate.RunWorkerAsync()
        End If
        ResumeLayout(True)
        If Alerts.Count > 0 Then
            ' Only the first queued alert is shown here.
            Alerts(0).Show()
        End If

        Dim i As Integer = 0
        WaitStatus("Waiting for hardware detection to complete")
        ' Polls up to 10 times with Wait(0.5). If detection hasn't finished by then, the GPUs are
        ' reloaded from whatever data exists and loading continues.
        Do While Not HardwareModule.RefreshCompleted
            WaitStatus("Waiting for hardware detection to complete")
            Wait(0.5)
            i += 1
            If i >= 10 Then
                Log("[D] Wait for initial hardware detection expired. Hardware data may not have completely loaded yet.")
                ReloadGPUs()
                Exit Do
            End If
        Loop

        ' GPUs found by hardware detection but none by OpenCL only produce a log notice.
        If intGPUOpenCLDeviceCount = 0 AndAlso GPUs.Count > 0 Then
            'Some motherboards have GPUs on board which are not capable of OpenCL and miners will miss those.
            'This is an initial debug notice to log to alert the user that no OpenCL GPUs were detected.
            Log("No OpenCL GPUs were detected. This may not present a problem unless you are GPU mining and the miner is also unable to detect OpenCL GPUs.")
        End If

        ' Warns once per install location. The flag is reset when outside a protected folder, so
        ' moving back into one warns again.
        If InProtectedDirectory("") AndAlso Not IsAdministrator() AndAlso Not CBoolean(GetSetting("CGWatcher", "WarnedOfProtectedDirectory", False)) Then
            Log("Warning: I strongly recommend you place me in a folder outside of the Program Files, Program Files (x86), ProgramData, Windows, and Desktop folders. Otherwise I may not have permission to write to files unless you run me as Administrator.")
            ShowAlert("Warning: It is strongly recommended that you not store CGWatcher, the miner, or config files in the Program Files, Program Files (x86), ProgramData, Windows, or Desktop folders because CGWatcher may need to be ran as Administrator in order to write to files inside these directories.", 20, AlertTypes.BadAlert)
            SaveSetting("CGWatcher", "WarnedOfProtectedDirectory", True)
        ElseIf Not InProtectedDirectory("") Then
            SaveSetting("CGWatcher", "WarnedOfProtectedDirectory", False)
        End If

        SetStatus("Checking for running miner data...")
        RefreshMinerData(False)
        If Not IS_DEBUG Then
            ' The per-second worker is started only outside a debugger.
            workerSecond.RunWorkerAsync()
        End If
        tabStatistics.Enabled = True
        Monitor.Unpause()
        tmrHourly.Enabled = True
        tmrMinute.Enabled = True
        ' Shows a waiting status while the auto-launch timer is still pending.
        If Miner.RunAtLaunch And Miner.ProcessID = 0 AndAlso Not Miner.AutoLaunchPerformed Then
            SetStatus("Waiting to auto-launch " & Miner.Name & "...")
        Else
            SetStatus("")
        End If
        ' Cleared before the IDs are saved and the status is logged, so later steps run as normal
        ' operation.
        CGWATCHER_IS_LOADING = False

        'Save process ID
        If Miner.ProcessID > 0 Then
            ' Saved so the next start can compare the running miner with this one.
            SaveSetting("Miner", "ProcessID", Miner.ProcessID)
            SaveSetting("Miner", "ProfileID", Miner.ProfileID)
        End If

        'Log data to miner log
        LogMinerStatusToMinerLog()
        If Monitor.Enabled Then Log("Monitoring is turned on at " & Monitor.Interval & " second intervals.")

        ' Change logging is switched on only at the end of loading.
        Monitor.WriteChangesToLog = True

        If Miner.ProcessID > 0 Then
            If Miner.IsDonationMining Then
                Log("Donation mining resumed.")
            End If
        End If


        RefreshDonationMiningStatus()
        chkEnableRemoteMonitor.Checked = Remote.Enabled

        If blnShowProfileManagerOnStart Then
            ' Cleared so the profile manager opens only once per start; the current profile is set
            ' before the list is reloaded.
            blnShowProfileManagerOnStart = False
            frmProfile.CurrentProfileID = Profiles.ActiveProfile.ID
            frmProfile.ReloadProfiles()
            If Not frmProfile.Visible Then
                frmProfile.Show(Me)
            Else
                frmProfile.BringToFront()
                frmProfile.Activate()
            End If
        End If
        ' Keeps the normal path out of the error handler below.
        Exit Sub
ErrorHandler:
        ' Names the failing step from the status text without its dots, e.g. "Loading settings..."
        ' gives "during Loading settings."
        Dim strFullMessage As String = "Load CGWatcher Error " & Err.Number & ": " & Err.Description &
            " during " & ReplaceStr(lblStatus.Text, "...", "", 1, -1, Microsoft.VisualBasic.CompareMethod.Binary) & "."
        ' No message box when the miner is set to launch on start, so the modal box doesn't halt
        ' that start.
        If Not blnLaunchMinerOnStart AndAlso Not Miner.RunAtLaunch Then
            MsgBox(strFullMessage, MsgBoxStyle.Exclamation, "Load CGWatcher")
        End If
        Log("[D] " & strFullMessage)
        Err.Clear()
        ' Clears the error and continues at the statement after the one that failed.
        Resume Next

    End Sub

End Class
