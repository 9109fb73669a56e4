' Reads persisted settings through CGWatcher.GetSetting into the shared Miner, Monitor, Coins and
' update objects and into the form's global flags, and mirrors most of them onto the settings
' controls. The one method first moves itself onto the form's thread, calls FixSettings, then
' reads section by section; out-of-range values are clamped and often written back with
' SaveSetting. With IsReload set, it skips named config files, the monitor's enabled flag and
' interval, and the last profile, and always rewrites autorun entries. On the first run of a new
' version (IS_FIRST_VERSION_RUN) it applies version-based migrations and saves defaults. Any
' failing line is logged and skipped.
Imports System.Windows.Forms.DataVisualization.Charting
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.ComponentModel
Imports System.IO
Imports CGWatcher.CGRemote
Imports System.Management

Partial Class frmMain

#Region "Base Methods"

#Region "Load Settings from INI files"
    'Load settings from all INI files
    Sub LoadSettingsFromINIFile(Optional IsReload As Boolean = False)
        ' With On Error GoTo here and Resume Next in the handler, a statement that throws is
        ' logged and skipped, so that member keeps its previous value and loading continues with
        ' the next line instead of stopping.
        On Error GoTo ErrorHandler
        'if the form is on a different thread then we need to delegate the method call
        If (Me.InvokeRequired) Then
            ' Calls this same method again through a delegate on the form's own thread, passing
            ' IsReload through; Invoke blocks until that call returns, so a background caller
            ' still finds the settings loaded when it continues.
            Dim d As New LoadSettingsFromINIFileDelegate(AddressOf LoadSettingsFromINIFile)
            Me.Invoke(d, New Object() {IsReload})
        Else
            ' Start-up and a reload alike load numbers brought into their boxes' ranges.
            FixSettings()

            'Miner
            Miner.rpcIPAddress = CGWatcher.CString(CGWatcher.GetSetting("Miner", "Address", "127.0.0.1"), "")
            ' An empty stored address falls back to the loopback address, and the fallback is
            ' saved so the INI holds a usable value next time.
            If Miner.rpcIPAddress = "" Then
                Miner.rpcIPAddress = "127.0.0.1"
                SaveSetting("Miner", "Address", Miner.rpcIPAddress)
            End If

            'CGMiner version
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
            Miner.Version = CGWatcher.CString(CGWatcher.GetSetting("Miner", "Version", ""), "")
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.

#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
            Miner.APIversion = CGWatcher.CString(CGWatcher.GetSetting("Miner", "APIVersion", ""), "")
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.

            'CGMiner default API port
#Disable Warning BC42016 ' Conversion from 'Object' to 'Integer' may be null.
            ' The Object result is converted implicitly to Integer; a stored 0 is replaced with
            ' 4028 and saved back.
            DEFAULT_MINER_API_PORT = CGWatcher.GetSetting("Miner", "Port", 4028)
#Enable Warning BC42016 ' Conversion from 'Object' to 'Integer' may be null.
            If DEFAULT_MINER_API_PORT = 0 Then
                DEFAULT_MINER_API_PORT = 4028
                SaveSetting("Miner", "Port", DEFAULT_MINER_API_PORT)
            End If
            ' The live RPC port is reset to the stored port only when no miner process is tracked
            ' (ProcessID 0); a miner that is already running keeps the port it was started with.
            If Miner.ProcessID = 0 Then
                Miner.rpcPort = DEFAULT_MINER_API_PORT
            End If

            txtMinerAddress.Text = Miner.rpcIPAddress
            ' The box shows Miner.rpcPort, not DEFAULT_MINER_API_PORT, so while a miner runs it
            ' can differ from the stored port.
            txtMinerPort.Text = Miner.rpcPort.ToString

            'Diagnostic
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
            txtDiagnostic.Text = CGWatcher.CString(CGWatcher.GetSetting("Diagnostic", "Messages", ""), "")
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.

            'Settings
            'Autorun
            AUTORUN_ME_ON_WINDOWS_STARTUP = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "Autorun", False))
            chkAutoRun.Checked = AUTORUN_ME_ON_WINDOWS_STARTUP

            ' StartupDelay is read from the CGWatcher section, not Settings. Setting a
            ' NumericUpDown Value outside its Minimum..Maximum throws, and the handler would then
            ' skip this line.
            nudStartupDelay.Value = CGWatcher.CInteger(CGWatcher.GetSetting("CGWatcher", "StartupDelay", 0), 0)

            'Autorun for all users or not
            AUTORUN_ALL_USERS = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "StartupAllUsers", False))
            optAutoRunAllUsers.Checked = AUTORUN_ALL_USERS
            ' Both radio buttons are set explicitly so exactly one of them reflects the stored
            ' flag.
            optAutoRunCurrentUser.Checked = Not AUTORUN_ALL_USERS

            CGWATCHER_STARTUP_METHOD = CGWatcher.CInteger(CGWatcher.GetSetting("Settings", "AutorunMethod", 0), 0)
            ' The stored method number is used directly as a combo index; an index outside the
            ' item list throws, and the handler leaves the previous selection in place.
            cboStartupMethod.SelectedIndex = CGWatcher.CInteger(CGWATCHER_STARTUP_METHOD, 0)

            'Run miner at startup
            Miner.RunAtLaunch = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "Autolaunch", False))
            chkAutoRunCGMiner.Checked = Miner.RunAtLaunch

            'Share total calculation difficulty
            Miner.ShareCountDifficulty = CType(CGWatcher.CInteger(CGWatcher.GetSetting("Miner", "ShareTotalsDifficulty", 0), 0), ShareCountDifficultyType)

            'Custom statistics
            Miner.CustomStatName = CGWatcher.GetSetting("CGWatcher", "CustomStatName", "Efficiency")
            Miner.CustomStatExpression = CGWatcher.GetSetting("CGWatcher", "CustomStatExpression", "E")

            'Miner start threshold
            Miner.StartupThresholdSeconds = CGWatcher.GetSetting("Miner", "StartupThresholdSeconds", 60)
            ' One number drives both controls: any positive threshold checks the box, and 0 or
            ' less clears it, so "off" is stored as a non-positive threshold rather than as a
            ' separate flag.
            nudMinerStartThreshold.Value = Miner.StartupThresholdSeconds
            If Miner.StartupThresholdSeconds > 0 Then
                chkStartMinerThreshold.Checked = True
            Else
                chkStartMinerThreshold.Checked = False
            End If

            KILL_PROCESS_DURING_RESTART = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "KillMinerDuringRestart", True))
            ' Each restart flag is read with its own default (only KillMinerDuringRestart defaults
            ' to True) and copied to its checkbox.
            chkKillMinerOnRestart.Checked = KILL_PROCESS_DURING_RESTART
            ALWAYS_KILL_PROCESS = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "AlwaysKillMinerProcess", False))
            chkAlwaysKillMiner.Checked = ALWAYS_KILL_PROCESS
            SWITCH_PROFILE_WITHOUT_RESTART = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "SwitchProfileWithoutRestart", False))
            chkSwitchProfileWithoutRestart.Checked = SWITCH_PROFILE_WITHOUT_RESTART

            'Include beta updates
            CGWatcher.Update.INCLUDE_BETA_BUILD_UPDATES = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "IncludeBetaUpdates", False))
            chkIncludeBetaBuilds.Checked = CGWatcher.Update.INCLUDE_BETA_BUILD_UPDATES

            'Use config additions in 1.2.1.0 so wipe out autolaunch after first update
            If (CGWatcher.Update.VersionToLong(PREVIOUS_VERSION) < CGWatcher.Update.VersionToLong("1.2.1.0") AndAlso IS_FIRST_VERSION_RUN) OrElse IsReload Then
                'Wipe out from startup info and use new config additions
                CGW.ClearAutoRunEntries(False, False, False)
                If AUTORUN_ME_ON_WINDOWS_STARTUP Then CGW.WindowsAutoRun(True, 0)
            End If

            'Coin symbols
            CoinsModule.COINS_REMOVE_MISSING = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "RemoveMissingCoins", True))
            ' Both coin flags default to True when the INI has no value; no control on this form
            ' is set from them here.
            CoinsModule.COINS_SHOW_NEW = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "NotifyOnNewCoins", True))

            'Miminize to tray
            MINIMIZE_TO_TRAY = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "MinimizeToTray", False))
            chkMinimizeToTray.Checked = MINIMIZE_TO_TRAY

            'Start minimized
            START_MINIMIZED = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "StartMinimized", False))
            chkStartMinimized.Checked = START_MINIMIZED

            'Turn off prompt on exit
            NO_PROMPT_ON_EXIT = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "NoPromptOnExit", False))
            chkNoExitPrompt.Checked = NO_PROMPT_ON_EXIT

            'Ensure autrun on event-restart
            ENSURE_WINDOWS_STARTUP_ON_RESTART = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "EnsureStartupOnRestart", True))
            chkEnsureWindowsStartup.Checked = ENSURE_WINDOWS_STARTUP_ON_RESTART

            'Overriding CGMiner api port
            OVERRIDE_API_PORT = CGWatcher.CBoolean(CGWatcher.GetSetting("Miner", "OverrideAPIPort", False))
            chkOverrideAPIPort.Checked = OVERRIDE_API_PORT
            ' A port given by command (intOverrideAPIPortByCommand > 0) takes precedence over the
            ' stored override flag and port, in memory only. This runs after rpcPort and
            ' txtMinerPort were set, so those still show the INI port.
            If intOverrideAPIPortByCommand > 0 Then
                OVERRIDE_API_PORT = True
                chkOverrideAPIPort.Checked = True
                DEFAULT_MINER_API_PORT = intOverrideAPIPortByCommand
            End If

            'Automatically check for CGWatcher updates
            CGWatcher.Update.AUTO_CHECK_FOR_UPDATE = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "AutoCheckForUpdate", False))
            chkAutoUpdateCheck.Checked = CGWatcher.Update.AUTO_CHECK_FOR_UPDATE

            'Automatically download and execute updates
            CGWatcher.Update.AUTO_UPDATE = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "AutoUpdate", False))
            ' Auto-update depends on auto-check: with checking off, auto-update is forced off and
            ' its checkbox is disabled. The stored AutoUpdate value itself is not changed.
            If Not CGWatcher.Update.AUTO_CHECK_FOR_UPDATE Then CGWatcher.Update.AUTO_UPDATE = False
            chkAutoUpdate.Enabled = CGWatcher.Update.AUTO_CHECK_FOR_UPDATE
            chkAutoUpdate.Checked = CGWatcher.Update.AUTO_UPDATE

            'Hide notifications
            HIDE_NOTIFICATIONS = CGWatcher.CBoolean(CGWatcher.GetSetting("Settings", "HideNotifications", False))
            chkHideNotifications.Checked = HIDE_NOTIFICATIONS

            'LAST_UPDATE_CHECK_TIME
            Dim strLastUpdateCheckTime As String = CGWatcher.GetSetting("CGWatcher", "LastUpdateCheckTime", Date.MinValue.ToString)
            ' Only text that IsDate accepts replaces LAST_UPDATE_CHECK_TIME; otherwise the current
            ' value stays. The default is Date.MinValue as text.
            If IsDate(strLastUpdateCheckTime) Then CGWatcher.Update.LAST_UPDATE_CHECK_TIME = strLastUpdateCheckTime

            ' Clamped to 25..250 and saved back every time: a stored 10 becomes 25, 400 becomes
            ' 250, and 100 stays 100 but is still re-saved.
            MAX_LOG_ENTRIES_IN_COLLECTION = CGWatcher.GetSetting("Settings", "MaxAvailableLogEntries", 100)
            If MAX_LOG_ENTRIES_IN_COLLECTION < 25 Then MAX_LOG_ENTRIES_IN_COLLECTION = 25
            If MAX_LOG_ENTRIES_IN_COLLECTION > 250 Then
                MAX_LOG_ENTRIES_IN_COLLECTION = 250
            End If
            SaveSetting("Settings", "MaxAvailableLogEntries", MAX_LOG_ENTRIES_IN_COLLECTION)

            ' Same pattern over 15..60 seconds; if CInteger gives 0 for an unreadable value, the
            ' clamp raises it to 15. Example: 90 becomes 60 and is saved.
            MINER_PROCESS_START_CUSHION_SECONDS = CGWatcher.CInteger(CGWatcher.GetSetting("Miner", "ProcessStartCushionSeconds", 15), 0)
            If MINER_PROCESS_START_CUSHION_SECONDS < 15 Then MINER_PROCESS_START_CUSHION_SECONDS = 15
            If MINER_PROCESS_START_CUSHION_SECONDS > 60 Then
                MINER_PROCESS_START_CUSHION_SECONDS = 60
            End If
            SaveSetting("Miner", "ProcessStartCushionSeconds", MINER_PROCESS_START_CUSHION_SECONDS)

            'Profiles Data File
            Profiles.DataFilePath = CGWatcher.GetSetting("Settings", "ProfilesDataFile", "")
            VARIABLES_FILE_PATH = CGWatcher.GetSetting("Settings", "VariablesDataFile", "")

            ' An empty or invalid stored path is cleared in the INI, and the in-memory path falls
            ' back to profiles.dat beside the executable. An empty INI entry therefore means the
            ' default location.
            If Profiles.DataFilePath = "" OrElse Not CommonModule.IsValidFilePath(Profiles.DataFilePath) Then
                SaveSetting("Settings", "ProfilesDataFile", "")
                Profiles.DataFilePath = Path.GetDirectoryName(Application.ExecutablePath) & "\profiles.dat"
            End If

            ' Variables file path follows the same rule as the profiles path: empty or invalid
            ' means variables.ini beside the executable.
            If VARIABLES_FILE_PATH = "" OrElse Not CommonModule.IsValidFilePath(VARIABLES_FILE_PATH) Then
                SaveSetting("Settings", "VariablesDataFile", "")
                VARIABLES_FILE_PATH = Path.GetDirectoryName(Application.ExecutablePath) & "\variables.ini"
            End If

            txtProfileDataPath.Text = Profiles.DataFilePath
            txtVariableDataPath.Text = VARIABLES_FILE_PATH


            ' This runs only at start-up. On reload the named config files, the monitor's enabled
            ' state and interval, and the last profile keep their running values.
            If Not IsReload Then
                'Load Config named files
                NamedConfigFiles.Load()

                'Monitor Settings
                Monitor.Enabled = CGWatcher.CBoolean(CGWatcher.GetSetting("Monitor", "MonitorOn", True))
                Monitor.Pause()
                Monitor.Interval = CGWatcher.CSingle(CGWatcher.GetSetting("Monitor", "Interval", 10))
                ' A zero or negative interval is raised to 1 and saved only while monitoring is
                ' enabled. With monitoring off, the non-positive value is kept. And evaluates both
                ' sides, which is harmless here.
                If Monitor.Interval <= 0 And Monitor.Enabled Then Monitor.Interval = 1 : SaveSetting("Monitor", "Interval", 1)

                'Set current profile as last current profile
                Miner.LastSuccessfulProfileID = CGWatcher.GetSetting("Miner", "LastSuccessfulProfile", Profiles.Item(0).ID)
            End If

            'Coin settings
            Coins.AutoRefresh = CGWatcher.CBoolean(CGWatcher.GetSetting("CGWatcher", "CoinAutoRefresh", True))
            Coins.DataSource = CGWatcher.CInteger(CGWatcher.GetSetting("CGWatcher", "CoinDataSource", 0), 0)
            ' The API key is trimmed, so leading or trailing spaces in the INI are not kept.
            Coins.APIKey = CGWatcher.GetSetting("CGWatcher", "CoinDataAPIKey", "").trim
            Coins.UseCustomValue = CGWatcher.CBoolean(CGWatcher.GetSetting("CGWatcher", "CoinUseCustom", False))
            Coins.CustomValueExpression = CGWatcher.GetSetting("CGWatcher", "CoinCustomExpression", "")
            Coins.AutoRevertToCoinChoose = CGWatcher.CBoolean(CGWatcher.GetSetting("CGWatcher", "CoinAutoRevertDataSource", True))
            Coins.UseFormatting = CGWatcher.CBoolean(CGWatcher.GetSetting("CGWatcher", "CoinUseFormatting", True))

            Monitor.CoinDataUpdateThreshold = CGWatcher.CInteger(CGWatcher.GetSetting("Monitor", "CoinDataUpdateThreshold", 1), 0)
            Monitor.AdjustIntensityOnIdle = CGWatcher.CBoolean(CGWatcher.GetSetting("Monitor", "AdjustIntensityOnIdle", False))
            ' The idle intensity is held as a string even though its default is the number 10.
            Monitor.AdjustIdleIntensityValue = CGWatcher.CString(CGWatcher.GetSetting("Monitor", "IdleIntensity", 10), "")
            Monitor.MinutesBeforeIdle = CGWatcher.CSingle(CGWatcher.GetSetting("Monitor", "MinutesBeforeIdle", 30))
            Monitor.OverheatProtection = CGWatcher.CBoolean(CGWatcher.GetSetting("Monitor", "EnableOverheatProtection", True))
            Monitor.NotRespondingChecksBeforeRestart = CGWatcher.CInteger(CGWatcher.GetSetting("Monitor", "NotRespondingRestartChecks", 3), 0)
            Monitor.AllowDisableWERUI = CGWatcher.CBoolean(CGWatcher.GetSetting("Monitor", "AllowDisableWERUI", True))
            Monitor.ForceCloseProgramsOnRestart = CGWatcher.CBoolean(CGWatcher.GetSetting("Monitor", "ForceCloseProgramsOnRestart", True))
            'Adjust the monitor for changes to defaults in this version
            If IS_FIRST_VERSION_RUN Then
                ' On a first run of a new version, this flag is forced True whatever the INI says.
                ' The first-run block further down saves it.
                Monitor.ForceCloseProgramsOnRestart = True
            End If

            Miner.FailedStartThreshold = CGWatcher.CInteger(CGWatcher.GetSetting("Miner", "FailedStartThreshold", 3), 0)
            Miner.FailedStartAction = CGWatcher.CInteger(CGWatcher.GetSetting("Miner", "FailedStartAction", 0), 0)
            Monitor.ScheduledActionFailThreshold = CGWatcher.CInteger(CGWatcher.GetSetting("Monitor", "ScheduledActionFailThreshold", 1), 0)

            Monitor.AutoLaunchDelay = CGWatcher.CInteger(CGWatcher.GetSetting("Monitor", "AutoLaunchDelay", 10), 0)
            Monitor.SickOrDeadRestart = CGWatcher.CBoolean(CGWatcher.GetSetting("Monitor", "AutoRestart", False))
            Monitor.SickDeadGPURestartType = CInt(CGWatcher.GetSetting("Monitor", "SickDeadGPURestartType", classMonitor.MonitorRestartItemType.RestartMiner))
            Monitor.RestartOnSickDeadDevices = CGWatcher.CBoolean(CGWatcher.GetSetting("Monitor", "RestartOnSickDeadUSBDevices", True))

            Monitor.HashRateRestart = CGWatcher.CBoolean(CGWatcher.GetSetting("Monitor", "HashRateRestart", False))
            Monitor.HashrateCutoffType = CType(CGWatcher.GetSetting("Monitor", "HashRateType", classMonitor.HashrateType.Mhs), classMonitor.HashrateType)
            Monitor.HashRateCutoff = CGWatcher.CSingle(CGWatcher.GetSetting("Monitor", "HashRateCutoff", 0))
            Monitor.HashrateCutoffRestartItem = CType(CGWatcher.GetSetting("Monitor", "HashrateCutoffRestartType", classMonitor.MonitorRestartItemType.RestartMiner), classMonitor.MonitorRestartItemType)
            Monitor.HashrateCutoffTypeScrypt = CType(CGWatcher.GetSetting("Monitor", "HashRateTypeScrypt", classMonitor.HashrateType.Mhs), classMonitor.HashrateType)
            Monitor.HashRateCutoffScrypt = CGWatcher.CSingle(CGWatcher.GetSetting("Monitor", "HashRateCutoffScrypt", 0))

            Monitor.RestartOnLowDeviceCount = CGWatcher.CBoolean(CGWatcher.GetSetting("Monitor", "LowDeviceCountRestart", False))
            Monitor.RestartOnLowDeviceCountThreshold = CGWatcher.CInteger(CGWatcher.GetSetting("Monitor", "LowDeviceCountRestartThreshold", 1), 0)

            Monitor.RestartComputerOnKillFails = CGWatcher.CBoolean(CGWatcher.GetSetting("Monitor", "RestartComputerOnKillFails", False))
            Monitor.RestartComputerKillFailCount = CGWatcher.CInteger(CGWatcher.GetSetting("Monitor", "RestartComputerKillFailLimit", 3), 0)
            ' The kill-fail limit is capped at FailedStartThreshold, which must already be loaded
            ' above. A limit of 5 with a threshold of 3 becomes 3. The capped value is not saved.
            If Monitor.RestartComputerKillFailCount > Miner.FailedStartThreshold Then Monitor.RestartComputerKillFailCount = Miner.FailedStartThreshold

            'adjust for scrypt cutoff changes
            If IS_FIRST_VERSION_RUN AndAlso CGWatcher.Update.VersionToLong(PREVIOUS_VERSION) < CGWatcher.Update.VersionToLong("1.2.6.0") Then
                Monitor.HashRateCutoffScrypt = Monitor.HashRateCutoff
                Monitor.HashrateCutoffTypeScrypt = classMonitor.HashrateType.Khs
            End If

            ' Clamped to 1..120. Unlike the log-entry limit, the value is saved only when it was
            ' corrected.
            Monitor.HashrateRefreshCount = CGWatcher.GetSetting("Monitor", "HashRateCounter", 3)
            If Monitor.HashrateRefreshCount < 1 Then
                Monitor.HashrateRefreshCount = 1
                SaveSetting("Monitor", "HashRateCounter", 1)
            ElseIf Monitor.HashrateRefreshCount > 120 Then
                Monitor.HashrateRefreshCount = 120
                SaveSetting("Monitor", "HashRateCounter", 120)
            End If

            ' Grace period clamped to 30..600 seconds (default 180); it is saved only when
            ' corrected.
            Monitor.MinerStartGracePeriod = CGWatcher.GetSetting("Monitor", "RestartGracePeriod", 180)
            If Monitor.MinerStartGracePeriod < 30 Then
                Monitor.MinerStartGracePeriod = 30
                SaveSetting("Monitor", "RestartGracePeriod", 30)
            ElseIf Monitor.MinerStartGracePeriod > 600 Then
                Monitor.MinerStartGracePeriod = 600
                SaveSetting("Monitor", "RestartGracePeriod", 600)
            End If

            Monitor.PerXHoursRestart = CGWatcher.CBoolean(CGWatcher.GetSetting("Monitor", "HoursRestart", False))
            Monitor.PerXHoursHours = CGWatcher.CSingle(CGWatcher.GetSetting("Monitor", "HoursRestartValue", 24))
            ' A zero or negative hour count turns the periodic restart off and saves the flag. The
            ' hour value itself is kept as read.
            If Monitor.PerXHoursHours <= 0 Then
                Monitor.PerXHoursRestart = False
                SaveSetting("Monitor", "HoursRestart", False)
            End If

            Monitor.ShareTotalsRestart = CGWatcher.CBoolean(CGWatcher.GetSetting("Monitor", "CheckShareCount", False))
            Monitor.ShareTotalsMinutes = CGWatcher.CSingle(CGWatcher.GetSetting("Monitor", "CheckShareCountMinutes", 10))
            Monitor.ShareTotalsRestartType = CType(CGWatcher.GetSetting("Monitor", "CheckShareCountRestartType", classMonitor.MonitorRestartItemType.RestartMiner), classMonitor.MonitorRestartItemType)

            ' Same rule as the hourly restart: a non-positive minute count disables the
            ' share-count restart and saves the flag.
            If Monitor.ShareTotalsMinutes <= 0 Then
                Monitor.ShareTotalsRestart = False
                SaveSetting("Monitor", "CheckShareCount", False)
            End If
            Monitor.ShareTotalsType = CType(CGWatcher.GetSetting("Monitor", "CheckShareCountType", classMonitor.CheckShareCountType.AcceptedShares), classMonitor.CheckShareCountType)

            Monitor.APIAccessRestart = CGWatcher.CBoolean(CGWatcher.GetSetting("Monitor", "PrivilegeLoss", False))
            Monitor.EnsureMinerStaysRunning = CGWatcher.CBoolean(CGWatcher.GetSetting("Monitor", "EnsureStaysRunning", False))

            'Load Donation Mining settings
            Monitor.DonationMiningEnabled = CGWatcher.CBoolean(CGWatcher.GetSetting("DonationMining", "Enabled", False))
            Monitor.DonationMiningHours = CGWatcher.CSingle(CGWatcher.GetSetting("DonationMining", "Duration", 0.5))
            Monitor.DonationMiningFrequency = CType(CGWatcher.GetSetting("DonationMining", "Frequency", classMonitor.DonationMiningFrequencyType.Daily), classMonitor.DonationMiningFrequencyType)
            Monitor.DonationMiningStartMiner = CGWatcher.CBoolean(CGWatcher.GetSetting("DonationMining", "StartMiner", False))
            Monitor.DonationMinerWasStarted = CGWatcher.CBoolean(CGWatcher.GetSetting("DonationMining", "MinerWasStarted", False))
            Monitor.DonationMiningPoolAdded = CGWatcher.CBoolean(CGWatcher.GetSetting("DonationMining", "PoolAdded", False))
            Miner.DonationMiningStartTime = CGWatcher.GetSetting("DonationMining", "LastStartTime", Date.MinValue)
            Miner.DonationMiningStopTime = CGWatcher.GetSetting("DonationMining", "LastStopTime", Date.MinValue)

            Dim intMinerWindowMode As Integer = CGWatcher.GetSetting("Miner", "WindowMode", 0)
            ' The stored mode is checked against the combo's item count, so the items must be in
            ' MinerWindowMode order. With 3 items, a stored 5 falls back to wNormal and index 0.
            If intMinerWindowMode >= 0 And intMinerWindowMode <= cboShowCGMiner.Items.Count - 1 Then
                Miner.WindowMode = CType(intMinerWindowMode, MinerWindowMode)
                cboShowCGMiner.SelectedIndex = intMinerWindowMode
            Else
                Miner.WindowMode = MinerWindowMode.wNormal
                cboShowCGMiner.SelectedIndex = 0
            End If

            'Data settings
            DATA_OUTPUT = CGWatcher.CBoolean(CGWatcher.GetSetting("Data", "Output", False))
            chkOutputData.Checked = DATA_OUTPUT
            DATA_OUTPUT_FILE = CGWatcher.GetSetting("Data", "OutputFile", Path.GetDirectoryName(Application.ExecutablePath) & "\data_output.txt")
            txtOutputPath.Text = DATA_OUTPUT_FILE
            DATA_DELIMITER = CGWatcher.GetSetting("Data", "OutputDelimiter", "|")
            txtOutputDelimiter.Text = DATA_DELIMITER

            ' The default is Monitor.Interval, which at start-up is the value read above and on
            ' reload is the running interval; CInteger turns it into a whole number.
            DATA_INTERVAL = CGWatcher.CInteger(CGWatcher.GetSetting("Data", "OutputInterval", Monitor.Interval), 0)
            nudOutputInterval.Value = DATA_INTERVAL

            'Load output data columns
            Dim strSettings() As String = CGWatcher.GetSectionSettingNames("DataFields")
            ' Every field is unchecked first, so on reload a key removed from the DataFields
            ' section also clears its box.
            For i As Integer = 0 To lstOutputFields.Items.Count - 1
                lstOutputFields.SetItemChecked(i, False)
            Next
            If strSettings IsNot Nothing Then
                ' Only key names are used, not their values. Each one is matched
                ' case-insensitively against the item text, the first match is checked, and names
                ' with no matching item are ignored.
                For i As Integer = strSettings.GetLowerBound(0) To strSettings.GetUpperBound(0)
                    For n As Integer = 0 To lstOutputFields.Items.Count - 1
                        If lstOutputFields.Items(n).ToString.ToLower = strSettings(i).ToLower Then
                            lstOutputFields.SetItemChecked(n, True)
                            Exit For
                        End If
                    Next
                Next
            End If
            ' Runs only after the checklist reflects the INI, so the output values are built from
            ' the restored selection.
            UpdateDataOutputValues()

            'Default remote miner
            RemoteModule.DefaultMinerPath = CGWatcher.GetSetting("Remote", "DefaultMiner", "")

            ' Must come after VARIABLES_FILE_PATH is resolved above, since the variables are read
            ' from that path.
            LoadVariablesFromINIFile()

            ' This runs only on the first run of a new version, and not on reload. It writes
            ' current values back so the INI holds them explicitly.
            If IS_FIRST_VERSION_RUN AndAlso Not IsReload Then 'save settings for first version run
                SaveSetting("Monitor", "AllowDisableWERUI", Monitor.AllowDisableWERUI.ToString)
                SaveSetting("Monitor", "ForceCloseProgramsOnRestart", Monitor.ForceCloseProgramsOnRestart)
                SaveSetting("Monitor", "AutoLaunchDelay", Monitor.AutoLaunchDelay)
                SaveSetting("Monitor", "RestartOnSickDeadUSBDevices", Monitor.RestartOnSickDeadDevices)
                SaveSetting("Monitor", "NotRespondingRestartChecks", Monitor.NotRespondingChecksBeforeRestart)
                SaveSetting("Settings", "NotifyOnNewCoins", COINS_SHOW_NEW)

                'Set any updates needed now
                If CGWatcher.Update.VersionToLong(PREVIOUS_VERSION) < CGWatcher.Update.VersionToLong("1.2.8.0") Then
                    Monitor.RestartOnSickDeadDevices = True
                    SaveSetting("Monitor", "RestartOnSickDeadUSBDevices", Monitor.RestartOnSickDeadDevices)
                End If

                ' A default profiles path is stored as empty, keeping the rule that empty means
                ' "beside the executable".
                If Profiles.DataFilePath = Path.GetDirectoryName(Application.ExecutablePath) & "\profiles.dat" Then
                    SaveSetting("Settings", "ProfilesDataFile", "")
                End If

                If VARIABLES_FILE_PATH = Path.GetDirectoryName(Application.ExecutablePath) & "\variables.ini" Then
                    SaveSetting("Settings", "VariablesDataFile", "")
                End If
                ' Variables are saved last, after both data paths have been settled.
                SaveVariables()
            End If
        End If

        ' Exit Sub keeps normal flow from falling into the handler below.
        Exit Sub
ErrorHandler:
        ' Logs the error number and description under a [D] tag. Err.Clear and Resume Next then
        ' continue after the failing statement, so the remaining settings still load.
        Log("[D] Form.Main.LoadSettingsFromINI Error " & Err.Number & ": " & Err.Description)
        Err.Clear()
        Resume Next
    End Sub
#End Region

#End Region

End Class
