Imports System.Collections.Generic

''' <summary>
''' The monitor's settings and state. The settings are filled by LoadSettingsFromINIFile
''' (frmMain.Settings.vb) from the [Monitor] and [DonationMining] sections; the checks that use them are
''' in the other classMonitor files. Once WriteChangesToLog is set (after loading), every setting
''' that changes value is logged.
''' </summary>
Partial Friend Class classMonitor

#Region "Settings"
    Private mvarEnabled As Boolean
    Private mvarInterval As Single = 10
    Private mvarAPIAccessRestart As Boolean
    Private mvarAdjustIntensityOnIdle As Boolean
    Private mvarAdjustIdleIntensityValue As String = "10"
    Private mvarMinutesBeforeIdle As Single = 30
    Private mvarAutoLaunchDelay As Integer = 10
    Private mvarCoinDataUpdateThreshold As Integer = 1
    Private mvarEnsureMinerStaysRunning As Boolean
    Private mvarHashRateCutoff As Single
    Private mvarHashRateCutoffScrypt As Single
    Private mvarHashRateRestart As Boolean
    Private mvarHashrateCutoffRestartItem As MonitorRestartItemType = MonitorRestartItemType.RestartMiner
    Private mvarHashrateCutoffType As HashrateType = HashrateType.Mhs
    Private mvarHashrateCutoffTypeScrypt As HashrateType = HashrateType.Mhs
    Private mvarHashrateRefreshCount As Integer = 3
    Private mvarMinerStartGracePeriod As Integer = 180
    Private mvarOverheatProtection As Boolean = True
    Private mvarPerXHoursHours As Single = 24
    Private mvarPerXHoursRestart As Boolean
    Private mvarRestartComputerKillFailCount As Integer = 3
    Private mvarRestartComputerOnKillFails As Boolean
    Private mvarRestartOnLowDeviceCount As Boolean
    Private mvarRestartOnLowDeviceCountThreshold As Integer = 1
    Private mvarRestartOnSickDeadDevices As Boolean = True
    Private mvarScheduledActionFailThreshold As Integer = 1
    Private mvarShareTotalsMinutes As Single = 10
    Private mvarShareTotalsRestart As Boolean
    Private mvarShareTotalsRestartType As MonitorRestartItemType = MonitorRestartItemType.RestartMiner
    Private mvarShareTotalsType As CheckShareCountType = CheckShareCountType.AcceptedShares
    Private mvarSickDeadGPURestartType As MonitorRestartItemType = MonitorRestartItemType.RestartMiner
    Private mvarSickOrDeadRestart As Boolean
    Private mvarDonationMiningEnabled As Boolean
    Private mvarDonationMiningFrequency As DonationMiningFrequencyType = DonationMiningFrequencyType.Daily
    Private mvarDonationMiningHours As Single = 0.5
    Private mvarDonationMiningStartMiner As Boolean

    ''' <summary>
    ''' Set once the settings have been loaded at start-up; from then on each setting that changes
    ''' value is written to the log.
    ''' </summary>
    Friend WriteChangesToLog As Boolean

    ''' <summary>
    ''' Turning the monitor on stamps StartTime; turning it off stamps StopTime.
    ''' </summary>
    Friend Property Enabled As Boolean
        Get
            Return mvarEnabled
        End Get
        Set(value As Boolean)
            LogSettingChange("Monitor enabled", mvarEnabled, value)
            If value AndAlso Not mvarEnabled Then
                mvarStartTime = Now
            ElseIf mvarEnabled AndAlso Not value Then
                mvarStopTime = Now
            End If
            mvarEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Seconds between monitor checks.
    ''' </summary>
    Friend Property Interval As Single
        Get
            Return mvarInterval
        End Get
        Set(value As Single)
            LogSettingChange("Monitor interval (seconds)", mvarInterval, value)
            mvarInterval = value
        End Set
    End Property

    ''' <summary>
    ''' Restart the miner when full API access turns read-only or API access is lost.
    ''' </summary>
    Friend Property APIAccessRestart As Boolean
        Get
            Return mvarAPIAccessRestart
        End Get
        Set(value As Boolean)
            LogSettingChange("Restart on API access loss", mvarAPIAccessRestart, value)
            mvarAPIAccessRestart = value
        End Set
    End Property

    Friend Property AdjustIntensityOnIdle As Boolean
        Get
            Return mvarAdjustIntensityOnIdle
        End Get
        Set(value As Boolean)
            LogSettingChange("Change intensity on idle", mvarAdjustIntensityOnIdle, value)
            mvarAdjustIntensityOnIdle = value
        End Set
    End Property

    ''' <summary>
    ''' Intensity sent to every mining GPU while the computer is idle (text, as the miner takes it).
    ''' </summary>
    Friend Property AdjustIdleIntensityValue As String
        Get
            Return mvarAdjustIdleIntensityValue
        End Get
        Set(value As String)
            If value Is Nothing Then value = ""
            LogSettingChange("Idle intensity", mvarAdjustIdleIntensityValue, value)
            mvarAdjustIdleIntensityValue = value
        End Set
    End Property

    ''' <summary>
    ''' Minutes without user input after which the computer counts as idle.
    ''' </summary>
    Friend Property MinutesBeforeIdle As Single
        Get
            Return mvarMinutesBeforeIdle
        End Get
        Set(value As Single)
            LogSettingChange("Idle minutes required", mvarMinutesBeforeIdle, value)
            mvarMinutesBeforeIdle = value
        End Set
    End Property

    ''' <summary>
    ''' Seconds after CGWatcher starts before the miner is auto-launched.
    ''' </summary>
    Friend Property AutoLaunchDelay As Integer
        Get
            Return mvarAutoLaunchDelay
        End Get
        Set(value As Integer)
            LogSettingChange("Auto-launch delay (seconds)", mvarAutoLaunchDelay, value)
            mvarAutoLaunchDelay = value
        End Set
    End Property

    Friend Property CoinDataUpdateThreshold As Integer
        Get
            Return mvarCoinDataUpdateThreshold
        End Get
        Set(value As Integer)
            LogSettingChange("Coin data update threshold", mvarCoinDataUpdateThreshold, value)
            mvarCoinDataUpdateThreshold = value
        End Set
    End Property

    Friend Property EnsureMinerStaysRunning As Boolean
        Get
            Return mvarEnsureMinerStaysRunning
        End Get
        Set(value As Boolean)
            LogSettingChange("Ensure miner stays running", mvarEnsureMinerStaysRunning, value)
            mvarEnsureMinerStaysRunning = value
        End Set
    End Property

    ''' <summary>
    ''' Hashrate cutoff for every hash method except Scrypt, in the unit HashrateCutoffType.
    ''' </summary>
    Friend Property HashRateCutoff As Single
        Get
            Return mvarHashRateCutoff
        End Get
        Set(value As Single)
            LogSettingChange("Hashrate cutoff (SHA256)", mvarHashRateCutoff, value)
            mvarHashRateCutoff = value
        End Set
    End Property

    ''' <summary>
    ''' Hashrate cutoff for Scrypt, in the unit HashrateCutoffTypeScrypt.
    ''' </summary>
    Friend Property HashRateCutoffScrypt As Single
        Get
            Return mvarHashRateCutoffScrypt
        End Get
        Set(value As Single)
            LogSettingChange("Hashrate cutoff (Scrypt)", mvarHashRateCutoffScrypt, value)
            mvarHashRateCutoffScrypt = value
        End Set
    End Property

    Friend Property HashRateRestart As Boolean
        Get
            Return mvarHashRateRestart
        End Get
        Set(value As Boolean)
            LogSettingChange("Restart on low hashrate", mvarHashRateRestart, value)
            mvarHashRateRestart = value
        End Set
    End Property

    ''' <summary>
    ''' What a low hashrate restarts: the miner or the computer.
    ''' </summary>
    Friend Property HashrateCutoffRestartItem As MonitorRestartItemType
        Get
            Return mvarHashrateCutoffRestartItem
        End Get
        Set(value As MonitorRestartItemType)
            LogSettingChange("Low hashrate restarts", mvarHashrateCutoffRestartItem, value)
            mvarHashrateCutoffRestartItem = value
        End Set
    End Property

    Friend Property HashrateCutoffType As HashrateType
        Get
            Return mvarHashrateCutoffType
        End Get
        Set(value As HashrateType)
            LogSettingChange("Hashrate cutoff unit (SHA256)", mvarHashrateCutoffType, value)
            mvarHashrateCutoffType = value
        End Set
    End Property

    Friend Property HashrateCutoffTypeScrypt As HashrateType
        Get
            Return mvarHashrateCutoffTypeScrypt
        End Get
        Set(value As HashrateType)
            LogSettingChange("Hashrate cutoff unit (Scrypt)", mvarHashrateCutoffTypeScrypt, value)
            mvarHashrateCutoffTypeScrypt = value
        End Set
    End Property

    ''' <summary>
    ''' Unit text of HashRateCutoff, e.g. "Mh/s" or "%".
    ''' </summary>
    Friend ReadOnly Property HashrateCutoffTypeString As String
        Get
            Return GetHashrateTypeString(mvarHashrateCutoffType)
        End Get
    End Property

    ''' <summary>
    ''' Unit text of HashRateCutoffScrypt, e.g. "Kh/s" or "%".
    ''' </summary>
    Friend ReadOnly Property HashrateCutoffTypeStringScrypt As String
        Get
            Return GetHashrateTypeString(mvarHashrateCutoffTypeScrypt)
        End Get
    End Property

    ''' <summary>
    ''' Consecutive low-hashrate checks needed before a restart.
    ''' </summary>
    Friend Property HashrateRefreshCount As Integer
        Get
            Return mvarHashrateRefreshCount
        End Get
        Set(value As Integer)
            LogSettingChange("Low hashrate checks before restart", mvarHashrateRefreshCount, value)
            mvarHashrateRefreshCount = value
        End Set
    End Property

    ''' <summary>
    ''' Seconds a freshly started miner is left alone by the restart checks.
    ''' </summary>
    Friend Property MinerStartGracePeriod As Integer
        Get
            Return mvarMinerStartGracePeriod
        End Get
        Set(value As Integer)
            LogSettingChange("Miner start grace period (seconds)", mvarMinerStartGracePeriod, value)
            mvarMinerStartGracePeriod = value
        End Set
    End Property

    Friend Property OverheatProtection As Boolean
        Get
            Return mvarOverheatProtection
        End Get
        Set(value As Boolean)
            LogSettingChange("Overheat protection", mvarOverheatProtection, value)
            mvarOverheatProtection = value
        End Set
    End Property

    Friend Property PerXHoursHours As Single
        Get
            Return mvarPerXHoursHours
        End Get
        Set(value As Single)
            LogSettingChange("Restart every X hours (hours)", mvarPerXHoursHours, value)
            mvarPerXHoursHours = value
        End Set
    End Property

    Friend Property PerXHoursRestart As Boolean
        Get
            Return mvarPerXHoursRestart
        End Get
        Set(value As Boolean)
            LogSettingChange("Restart every X hours", mvarPerXHoursRestart, value)
            mvarPerXHoursRestart = value
        End Set
    End Property

    Friend Property RestartComputerKillFailCount As Integer
        Get
            Return mvarRestartComputerKillFailCount
        End Get
        Set(value As Integer)
            LogSettingChange("Failed miner kills before computer restart", mvarRestartComputerKillFailCount, value)
            mvarRestartComputerKillFailCount = value
        End Set
    End Property

    Friend Property RestartComputerOnKillFails As Boolean
        Get
            Return mvarRestartComputerOnKillFails
        End Get
        Set(value As Boolean)
            LogSettingChange("Restart computer when miner kills fail", mvarRestartComputerOnKillFails, value)
            mvarRestartComputerOnKillFails = value
        End Set
    End Property

    Friend Property RestartOnLowDeviceCount As Boolean
        Get
            Return mvarRestartOnLowDeviceCount
        End Get
        Set(value As Boolean)
            LogSettingChange("Restart on low device count", mvarRestartOnLowDeviceCount, value)
            mvarRestartOnLowDeviceCount = value
        End Set
    End Property

    Friend Property RestartOnLowDeviceCountThreshold As Integer
        Get
            Return mvarRestartOnLowDeviceCountThreshold
        End Get
        Set(value As Integer)
            LogSettingChange("Low device count threshold", mvarRestartOnLowDeviceCountThreshold, value)
            mvarRestartOnLowDeviceCountThreshold = value
        End Set
    End Property

    ''' <summary>
    ''' Also check the non-GPU (USB) devices for SICK/DEAD status.
    ''' </summary>
    Friend Property RestartOnSickDeadDevices As Boolean
        Get
            Return mvarRestartOnSickDeadDevices
        End Get
        Set(value As Boolean)
            LogSettingChange("Check sick/dead USB devices", mvarRestartOnSickDeadDevices, value)
            mvarRestartOnSickDeadDevices = value
        End Set
    End Property

    ''' <summary>
    ''' Consecutive failures after which a scheduled action is skipped (0 or less: no limit).
    ''' </summary>
    Friend Property ScheduledActionFailThreshold As Integer
        Get
            Return mvarScheduledActionFailThreshold
        End Get
        Set(value As Integer)
            LogSettingChange("Scheduled action failure limit", mvarScheduledActionFailThreshold, value)
            mvarScheduledActionFailThreshold = value
        End Set
    End Property

    ''' <summary>
    ''' Minutes the share count may stay unchanged before a restart.
    ''' </summary>
    Friend Property ShareTotalsMinutes As Single
        Get
            Return mvarShareTotalsMinutes
        End Get
        Set(value As Single)
            LogSettingChange("Unchanged share count minutes", mvarShareTotalsMinutes, value)
            mvarShareTotalsMinutes = value
        End Set
    End Property

    Friend Property ShareTotalsRestart As Boolean
        Get
            Return mvarShareTotalsRestart
        End Get
        Set(value As Boolean)
            LogSettingChange("Restart on unchanged share count", mvarShareTotalsRestart, value)
            mvarShareTotalsRestart = value
        End Set
    End Property

    Friend Property ShareTotalsRestartType As MonitorRestartItemType
        Get
            Return mvarShareTotalsRestartType
        End Get
        Set(value As MonitorRestartItemType)
            LogSettingChange("Unchanged share count restarts", mvarShareTotalsRestartType, value)
            mvarShareTotalsRestartType = value
        End Set
    End Property

    Friend Property ShareTotalsType As CheckShareCountType
        Get
            Return mvarShareTotalsType
        End Get
        Set(value As CheckShareCountType)
            LogSettingChange("Share count checked", mvarShareTotalsType, value)
            mvarShareTotalsType = value
        End Set
    End Property

    ''' <summary>
    ''' "accepted" or "total": the share count ShareTotalsType watches.
    ''' </summary>
    Friend ReadOnly Property ShareTotalsTypeString As String
        Get
            If mvarShareTotalsType = CheckShareCountType.TotalShares Then Return "total"
            Return "accepted"
        End Get
    End Property

    ''' <summary>
    ''' What a sick or dead device restarts: the miner or the computer.
    ''' </summary>
    Friend Property SickDeadGPURestartType As MonitorRestartItemType
        Get
            Return mvarSickDeadGPURestartType
        End Get
        Set(value As MonitorRestartItemType)
            LogSettingChange("Sick/dead device restarts", mvarSickDeadGPURestartType, value)
            mvarSickDeadGPURestartType = value
        End Set
    End Property

    Friend Property SickOrDeadRestart As Boolean
        Get
            Return mvarSickOrDeadRestart
        End Get
        Set(value As Boolean)
            LogSettingChange("Restart on sick/dead device", mvarSickOrDeadRestart, value)
            mvarSickOrDeadRestart = value
        End Set
    End Property

    Friend Property DonationMiningEnabled As Boolean
        Get
            Return mvarDonationMiningEnabled
        End Get
        Set(value As Boolean)
            LogSettingChange("Donation mining", mvarDonationMiningEnabled, value)
            mvarDonationMiningEnabled = value
        End Set
    End Property

    Friend Property DonationMiningFrequency As DonationMiningFrequencyType
        Get
            Return mvarDonationMiningFrequency
        End Get
        Set(value As DonationMiningFrequencyType)
            LogSettingChange("Donation mining frequency", mvarDonationMiningFrequency, value)
            mvarDonationMiningFrequency = value
        End Set
    End Property

    ''' <summary>
    ''' Hours of donation mining per DonationMiningFrequency period.
    ''' </summary>
    Friend Property DonationMiningHours As Single
        Get
            Return mvarDonationMiningHours
        End Get
        Set(value As Single)
            LogSettingChange("Donation mining hours", mvarDonationMiningHours, value)
            mvarDonationMiningHours = value
        End Set
    End Property

    ''' <summary>
    ''' Start the miner for donation mining when it is not running.
    ''' </summary>
    Friend Property DonationMiningStartMiner As Boolean
        Get
            Return mvarDonationMiningStartMiner
        End Get
        Set(value As Boolean)
            LogSettingChange("Donation mining starts the miner", mvarDonationMiningStartMiner, value)
            mvarDonationMiningStartMiner = value
        End Set
    End Property

    ''' <summary>
    ''' Seconds a GPU must stay above temp-cutoff before it is disabled. The cut-off is the
    ''' hardware's danger line, so the card is disabled on the first check that sees it.
    ''' </summary>
    Friend ReadOnly Property SecondsOfTempCutoffBeforeAction As Integer
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Seconds a GPU must stay above temp-overheat before its intensity is lowered by one step;
    ''' each further step waits as long again, so the fans get time to catch up between steps.
    ''' </summary>
    Friend ReadOnly Property SecondsOfTempOverheatBeforeAction As Integer
        Get
            Return 30
        End Get
    End Property

    ''' <summary>
    ''' Seconds a throttled or disabled GPU must stay back in range before it is re-enabled or its
    ''' intensity is raised again, twice the overheat wait so a card does not bounce at the line.
    ''' </summary>
    Friend ReadOnly Property SecondsOfTempTargetBeforeAction As Integer
        Get
            Return 60
        End Get
    End Property

    ''' <summary>
    ''' Set by the GPU tab's freeze option: while True the GPU fields are not reloaded from the
    ''' hardware, so values being edited are kept.
    ''' </summary>
    Friend StopGPUUpdate As Boolean
#End Region

#Region "State"
    Private mvarIsPaused As Boolean
    Private mvarLastPausedDateTime As Date
    Private mvarStartTime As Date
    Private mvarStopTime As Date
    Private mvarCheckCount As Long
    Private mvarLastMonitorCheckTime As Date

    ''' <summary>
    ''' Miner restarts (and restart attempts) made by the monitor since CGWatcher started.
    ''' </summary>
    Friend RestartCount As Integer
    Friend LastRestartReason As String = ""

    ''' <summary>
    ''' When CheckScheduledActions last ran; its time window starts here.
    ''' </summary>
    Friend LastCheckTime As Date

    ''' <summary>
    ''' Loaded from and saved to [DonationMining]: the miner was started for donation mining and
    ''' is stopped again when it ends.
    ''' </summary>
    Friend DonationMinerWasStarted As Boolean
    ''' <summary>
    ''' Loaded from [DonationMining] PoolAdded. The code names no donation pool, so none is ever added.
    ''' </summary>
    Friend DonationMiningPoolAdded As Boolean

    ''' <summary>
    ''' The most recent log lines; MinerModule.Log adds to it and trims it to
    ''' MAX_LOG_ENTRIES_IN_COLLECTION.
    ''' </summary>
    Friend ReadOnly LastLogEntries As New List(Of String)

    ''' <summary>
    ''' When the current run of the monitor was turned on; Date.MinValue if never.
    ''' </summary>
    Friend ReadOnly Property StartTime As Date
        Get
            Return mvarStartTime
        End Get
    End Property

    ''' <summary>
    ''' When the monitor was last turned off; Date.MinValue if never.
    ''' </summary>
    Friend ReadOnly Property StopTime As Date
        Get
            Return mvarStopTime
        End Get
    End Property

    ''' <summary>
    ''' Monitor passes that got past Check's skip gates; each such pass stamps
    ''' LastMonitorCheckTime.
    ''' </summary>
    Friend ReadOnly Property CheckCount As Long
        Get
            Return mvarCheckCount
        End Get
    End Property

    Friend Property LastMonitorCheckTime As Date
        Get
            Return mvarLastMonitorCheckTime
        End Get
        Set(value As Date)
            mvarLastMonitorCheckTime = value
            mvarCheckCount += 1
        End Set
    End Property

    Friend ReadOnly Property IsPaused As Boolean
        Get
            Return mvarIsPaused
        End Get
    End Property

    Friend ReadOnly Property LastPausedDateTime As Date
        Get
            Return mvarLastPausedDateTime
        End Get
    End Property

    ''' <summary>
    ''' Holds monitor checks (the timer skips Check while paused), e.g. while settings load or a
    ''' computer restart counts down.
    ''' </summary>
    Friend Sub Pause()
        If Not mvarIsPaused Then
            mvarIsPaused = True
            mvarLastPausedDateTime = Now
            Log("[D] Monitor paused.")
        End If
    End Sub

    Friend Sub Unpause()
        If mvarIsPaused Then
            mvarIsPaused = False
            Log("[D] Monitor resumed.")
        End If
    End Sub
#End Region

#Region "Idle"
    ''' <summary>
    ''' Seconds since the last keyboard or mouse input on the computer, from GetLastInputInfo; 0
    ''' when it cannot be asked.
    ''' </summary>
    Friend Function GetIdleSeconds() As Long
        Dim lii As New LASTINPUTINFO
        lii.cbSize = Runtime.InteropServices.Marshal.SizeOf(lii)
        If Not GetLastInputInfo(lii) Then Return 0
        ' Both are tick counts in milliseconds that wrap around together.
        Return ((CLng(Environment.TickCount) - lii.dwTime) And &HFFFFFFFFL) \ 1000
    End Function

    ''' <summary>
    ''' True when the computer has had no input for at least MinutesBeforeIdle minutes.
    ''' </summary>
    Friend ReadOnly Property IsComputerIdleActual As Boolean
        Get
            If mvarMinutesBeforeIdle <= 0 Then Return False
            Return GetIdleSeconds() >= CLng(mvarMinutesBeforeIdle * 60)
        End Get
    End Property

    ' Intensities the idle change replaced, by GPU ID, and the miner process they belong to.
    Private mvarIdleRestoreIntensities As New Dictionary(Of Integer, String)
    Private mvarIdleIntensityApplied As Boolean
    Private mvarIdleIntensityProcessID As Integer

    ''' <summary>
    ''' While the computer is idle, sets every mining GPU to AdjustIdleIntensityValue; when input
    ''' returns, puts back the intensity each card had before. Needs full API access.
    ''' </summary>
    Friend Sub CheckAdjustIntensityOnIdle()
        Dim strReply As String
        Dim intChanged As Integer = 0
        Dim intFailed As Integer = 0

        On Error GoTo ErrHandler

        ' A restarted miner runs its configured intensities again, so nothing is left to restore.
        If mvarIdleIntensityApplied AndAlso Miner.ProcessID <> mvarIdleIntensityProcessID Then
            mvarIdleIntensityApplied = False
            mvarIdleRestoreIntensities.Clear()
        End If

        If Not Miner.IsRunning OrElse Not Miner.HasFullAPIAccess Then Return
        If mvarAdjustIdleIntensityValue.Trim = "" Then Return

        If IsComputerIdleActual Then
            If mvarIdleIntensityApplied Then Return
            mvarIdleRestoreIntensities.Clear()
            For x As Integer = 0 To GPUs.Count - 1
                If Not GPUs(x).IsMining Then Continue For
                If GPUs(x).Intensity = mvarAdjustIdleIntensityValue.Trim Then Continue For
                strReply = Miner.ChangeIntensity(GPUs(x).ID, mvarAdjustIdleIntensityValue.Trim, "because the computer has been idle for " & mvarMinutesBeforeIdle & " minute(s)")
                If ReplySucceeded(strReply) Then
                    mvarIdleRestoreIntensities(GPUs(x).ID) = GPUs(x).Intensity
                    intChanged += 1
                Else
                    intFailed += 1
                End If
            Next
            mvarIdleIntensityApplied = True
            mvarIdleIntensityProcessID = Miner.ProcessID
            If intChanged > 0 Then
                Log("The computer has been idle for " & mvarMinutesBeforeIdle & " minute(s); intensity set to " & mvarAdjustIdleIntensityValue.Trim & " on " & intChanged & " GPU(s).")
                formMainInstance.ShowAlert("Idle: GPU intensity set to " & mvarAdjustIdleIntensityValue.Trim, 5, AlertTypes.NeutralAlert)
            End If
            If intFailed > 0 Then
                Log("Unable to set the idle intensity on " & intFailed & " GPU(s).")
            End If
        ElseIf mvarIdleIntensityApplied Then
            For Each kv As KeyValuePair(Of Integer, String) In mvarIdleRestoreIntensities
                strReply = Miner.ChangeIntensity(kv.Key, kv.Value, "because the computer is no longer idle")
                If ReplySucceeded(strReply) Then
                    intChanged += 1
                Else
                    intFailed += 1
                End If
            Next
            mvarIdleRestoreIntensities.Clear()
            mvarIdleIntensityApplied = False
            If intChanged > 0 Then
                Log("The computer is no longer idle; intensity restored on " & intChanged & " GPU(s).")
                formMainInstance.ShowAlert("GPU intensity restored after idle", 5, AlertTypes.NeutralAlert)
            End If
            If intFailed > 0 Then
                Log("Unable to restore the intensity on " & intFailed & " GPU(s) after idle.")
            End If
        End If
        Return

ErrHandler:
        Log("[D] Monitor.CheckAdjustIntensityOnIdle Error " & Err.Number & ": " & Err.Description)
        Err.Clear()
    End Sub
#End Region

#Region "Programs"
    ''' <summary>
    ''' True when a process of the given program runs. A bare name ("game" or "game.exe") matches
    ''' by process name; a path must also match the process's executable, where that can be read.
    ''' </summary>
    Friend Function IsProgramRunning(ByVal ProgramPath As String) As Boolean
        If ProgramPath Is Nothing Then Return False
        Dim strTarget As String = ProgramPath.Trim.Trim(""""c)
        If strTarget = "" Then Return False

        Dim strName As String = IO.Path.GetFileNameWithoutExtension(strTarget)
        Dim blnHasDirectory As Boolean = (strTarget.IndexOfAny(New Char() {"\"c, "/"c}) >= 0)
        Dim strFullTarget As String = strTarget
        If blnHasDirectory Then
            Try
                strFullTarget = IO.Path.GetFullPath(strTarget)
            Catch ex As Exception
            End Try
        End If

        Dim processes() As Process
        Try
            processes = Process.GetProcessesByName(strName)
        Catch ex As Exception
            Log("[D] Monitor.IsProgramRunning(" & strTarget & ") " & GetExceptionText(ex))
            Return False
        End Try

        Dim blnFound As Boolean = False
        For Each p As Process In processes
            If Not blnFound Then
                If Not blnHasDirectory Then
                    blnFound = True
                Else
                    Try
                        blnFound = String.Equals(IO.Path.GetFullPath(p.MainModule.FileName), strFullTarget, StringComparison.OrdinalIgnoreCase)
                    Catch ex As Exception
                        ' The path of another user's or an elevated process cannot be read; the
                        ' name match has to do.
                        blnFound = True
                    End Try
                End If
            End If
            p.Dispose()
        Next
        Return blnFound
    End Function
#End Region

#Region "Donation Mining"
    ''' <summary>
    ''' Runs donation mining for DonationMiningHours once per DonationMiningFrequency period, and
    ''' records its start and end ([DonationMining] LastStartTime, LastStopTime). With
    ''' DonationMiningStartMiner a stopped miner is started for it and stopped again at the end
    ''' ([DonationMining] MinerWasStarted). The code names no donation pool, so none is added and
    ''' the miner keeps mining its profile's pools.
    ''' </summary>
    Friend Sub CheckDonationMining()
        On Error GoTo ErrHandler

        If Miner.IN_START_MODE OrElse Miner.IN_RESTART_MODE OrElse Miner.IN_STOP_MODE Then Return

        If Miner.IsDonationMining Then
            ' Under way: it ends when its time is up, when it was turned off, or when the miner stopped.
            If Not mvarDonationMiningEnabled OrElse Not Miner.IsRunning OrElse Now >= Miner.DonationMiningStartTime.AddSeconds(mvarDonationMiningHours * 3600.0) Then
                EndDonationMining()
            End If
            Return
        End If

        If Not mvarDonationMiningEnabled OrElse mvarDonationMiningHours <= 0 Then Return
        If Now < NextDonationMiningStartTime() Then Return

        DonationMinerWasStarted = False
        If Not Miner.IsRunning Then
            If Not mvarDonationMiningStartMiner Then Return
            Log("Donation mining: starting " & Miner.Name & "...")
            If Miner.StartMining(-1, True, StartMinerMethod.MonitorStarted, -1) <> StartMiningResult.Success Then
                Log("Donation mining could not start because the miner failed to start.")
                formMainInstance.ShowAlert("Donation mining: the miner failed to start", 5, AlertTypes.BadAlert)
                Return
            End If
            DonationMinerWasStarted = True
        End If

        Miner.DonationMiningStartTime = Now
        SaveDonationMiningState()
        Log("Donation mining started for " & FormatSeconds(mvarDonationMiningHours * 3600.0) & ". Thank you!")
        formMainInstance.ShowAlert("Donation mining started for " & FormatSeconds(mvarDonationMiningHours * 3600.0), 5, AlertTypes.GoodAlert)
        formMainInstance.RefreshDonationMiningStatus()
        Return

ErrHandler:
        Log("[D] Monitor.CheckDonationMining Error " & Err.Number & ": " & Err.Description)
        Err.Clear()
    End Sub

    ''' <summary>
    ''' When the next donation period is due: one period (day, week or month) after the last one
    ''' started, or now if none ever started.
    ''' </summary>
    Private Function NextDonationMiningStartTime() As Date
        Dim dtLast As Date = Miner.DonationMiningStartTime
        If dtLast = Date.MinValue Then Return Now
        Select Case mvarDonationMiningFrequency
            Case DonationMiningFrequencyType.Weekly
                Return dtLast.AddDays(7)
            Case DonationMiningFrequencyType.Monthly
                Return dtLast.AddMonths(1)
            Case Else
                Return dtLast.AddDays(1)
        End Select
    End Function

    ''' <summary>
    ''' Ends donation mining: stops the miner if it was started for donation mining, and records
    ''' the stop time.
    ''' </summary>
    Private Sub EndDonationMining()
        If DonationMinerWasStarted AndAlso Miner.IsRunning Then
            Log("Donation mining: stopping " & Miner.Name & ", which was started for donation mining...")
            Miner.StopMining(True, False, StopMinerMethod.MonitorStopped, False, False)
        End If

        DonationMinerWasStarted = False
        Miner.DonationMiningStopTime = Now
        SaveDonationMiningState()
        Log("Donation mining ended. Thank you!")
        formMainInstance.ShowAlert("Donation mining ended", 5, AlertTypes.GoodAlert)
        formMainInstance.RefreshDonationMiningStatus()
    End Sub

    Private Sub SaveDonationMiningState()
        SaveSetting("DonationMining", "MinerWasStarted", DonationMinerWasStarted)
        SaveSetting("DonationMining", "LastStartTime", Miner.DonationMiningStartTime)
        SaveSetting("DonationMining", "LastStopTime", Miner.DonationMiningStopTime)
    End Sub
#End Region

#Region "Helpers"
    Private Shared Function GetHashrateTypeString(ByVal value As HashrateType) As String
        Select Case value
            Case HashrateType.Khs
                Return "Kh/s"
            Case HashrateType.Mhs
                Return "Mh/s"
            Case HashrateType.Ghs
                Return "Gh/s"
            Case HashrateType.Percent
                Return "%"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' A GPU command wrapper's reply (its STATUS letter) means success when it is S or I.
    ''' </summary>
    Private Shared Function ReplySucceeded(ByVal Reply As String) As Boolean
        If String.IsNullOrEmpty(Reply) Then Return False
        Dim strFirst As String = Reply.Substring(0, 1).ToUpper
        Return strFirst = "S" OrElse strFirst = "I"
    End Function

    Private Sub LogSettingChange(ByVal Name As String, ByVal OldValue As Object, ByVal NewValue As Object)
        If Not WriteChangesToLog Then Return
        If Object.Equals(OldValue, NewValue) Then Return
        Log("Setting changed: " & Name & " from " & OldValue.ToString & " to " & NewValue.ToString & ".")
    End Sub
#End Region

End Class
