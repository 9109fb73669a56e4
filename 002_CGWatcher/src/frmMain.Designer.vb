Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.cmdRPC = New System.Windows.Forms.Button()
        Me.rtbMiner = New System.Windows.Forms.RichTextBox()
        Me.AutoVerbMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Undo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Cut = New System.Windows.Forms.ToolStripMenuItem()
        Me.Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.Paste = New System.Windows.Forms.ToolStripMenuItem()
        Me.Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabStatistics = New System.Windows.Forms.TabControl()
        Me.tabStats = New System.Windows.Forms.TabPage()
        Me.rgbAverageTotalHashrate = New CGWatcher.RoundedGroupBox()
        Me.lblStats_HashRateAverage = New System.Windows.Forms.Label()
        Me.rgbCurrentTotalHashrate = New CGWatcher.RoundedGroupBox()
        Me.lblStats_HashRate = New System.Windows.Forms.Label()
        Me.chartHashRate = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.rgbStatus = New CGWatcher.RoundedGroupBox()
        Me.txtStats_Stale = New System.Windows.Forms.TextBox()
        Me.txtStats_WorkUtility = New System.Windows.Forms.TextBox()
        Me.txtStats_Privilege = New System.Windows.Forms.TextBox()
        Me.txtStats_Accepted = New System.Windows.Forms.TextBox()
        Me.txtStats_Rejected = New System.Windows.Forms.TextBox()
        Me.txtStats_FoundBlocks = New System.Windows.Forms.TextBox()
        Me.txtStats_Getworks = New System.Windows.Forms.TextBox()
        Me.txtStats_Custom = New System.Windows.Forms.TextBox()
        Me.txtStats_RemoteFailures = New System.Windows.Forms.TextBox()
        Me.txtStats_Errors = New System.Windows.Forms.TextBox()
        Me.txtStats_Utility = New System.Windows.Forms.TextBox()
        Me.txtStats_GetworkFailures = New System.Windows.Forms.TextBox()
        Me.txtStats_NewBlocks = New System.Windows.Forms.TextBox()
        Me.txtStats_BestShare = New System.Windows.Forms.TextBox()
        Me.linkEditCustomValue = New System.Windows.Forms.LinkLabel()
        Me.lblElapsedMiningTime = New System.Windows.Forms.Label()
        Me.lblFoundBlockAverage = New System.Windows.Forms.Label()
        Me.lblPercentDiscarded = New System.Windows.Forms.Label()
        Me.lblNewBlockAverage = New System.Windows.Forms.Label()
        Me.lblPercentHardwareErrors = New System.Windows.Forms.Label()
        Me.txtStats_Discarded = New System.Windows.Forms.TextBox()
        Me.lblDiscarded = New System.Windows.Forms.Label()
        Me.lblStats_Profile = New System.Windows.Forms.Label()
        Me.picStatusName = New System.Windows.Forms.PictureBox()
        Me.lblMiner = New System.Windows.Forms.Label()
        Me.lblWorkUtilitySuffix = New System.Windows.Forms.Label()
        Me.cmdPause = New System.Windows.Forms.Button()
        Me.lblUtilitySuffix = New System.Windows.Forms.Label()
        Me.lblPrivilege = New System.Windows.Forms.Label()
        Me.lblPercentAccepted = New System.Windows.Forms.Label()
        Me.lblWorkUtility = New System.Windows.Forms.Label()
        Me.lblAccepted = New System.Windows.Forms.Label()
        Me.lblRejected = New System.Windows.Forms.Label()
        Me.lblPercentStale = New System.Windows.Forms.Label()
        Me.lblPercentRejected = New System.Windows.Forms.Label()
        Me.lblFoundBlocks = New System.Windows.Forms.Label()
        Me.lblGetworks = New System.Windows.Forms.Label()
        Me.lblStale = New System.Windows.Forms.Label()
        Me.lblCustomStat = New System.Windows.Forms.Label()
        Me.lblErrors = New System.Windows.Forms.Label()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.lblUtility = New System.Windows.Forms.Label()
        Me.lblRemoteFailures = New System.Windows.Forms.Label()
        Me.lblNewBlocks = New System.Windows.Forms.Label()
        Me.lblGetworkFailures = New System.Windows.Forms.Label()
        Me.lblBestShare = New System.Windows.Forms.Label()
        Me.tabMonitor = New System.Windows.Forms.TabPage()
        Me.tabSubMonitor = New System.Windows.Forms.TabControl()
        Me.tabMonitor1 = New System.Windows.Forms.TabPage()
        Me.grpMonitor = New System.Windows.Forms.GroupBox()
        Me.cboHashrateRestartItem = New System.Windows.Forms.ComboBox()
        Me.lblTimePerShare = New System.Windows.Forms.Label()
        Me.nudLowDeviceCount = New System.Windows.Forms.NumericUpDown()
        Me.chkRestartOnLowDeviceCount = New System.Windows.Forms.CheckBox()
        Me.lblMonitorDevices = New System.Windows.Forms.Label()
        Me.lblCutoffScrypt = New System.Windows.Forms.Label()
        Me.lblCutoffSHA256 = New System.Windows.Forms.Label()
        Me.cboHashrateCutoffScrypt = New System.Windows.Forms.ComboBox()
        Me.txtHashrateCutoffScrypt = New System.Windows.Forms.TextBox()
        Me.lblDontChangeFor = New System.Windows.Forms.Label()
        Me.lblIf = New System.Windows.Forms.Label()
        Me.cboRestartShareTotals = New System.Windows.Forms.ComboBox()
        Me.cboRestartSickDeadGPU = New System.Windows.Forms.ComboBox()
        Me.cboShareCountType = New System.Windows.Forms.ComboBox()
        Me.chkEnsureMinerRunning = New System.Windows.Forms.CheckBox()
        Me.lblCheckShareCountMinutes = New System.Windows.Forms.Label()
        Me.txtCheckShareCountMinutes = New System.Windows.Forms.TextBox()
        Me.chkRestartOnShareStop = New System.Windows.Forms.CheckBox()
        Me.chkRestartOnAPILoss = New System.Windows.Forms.CheckBox()
        Me.cboHashrateCutoff = New System.Windows.Forms.ComboBox()
        Me.txtRestartEveryXHours = New System.Windows.Forms.TextBox()
        Me.txtHashrateCutoff = New System.Windows.Forms.TextBox()
        Me.txtMonitorInterval = New System.Windows.Forms.TextBox()
        Me.chkRestartEveryXHours = New System.Windows.Forms.CheckBox()
        Me.chkRestartOnLowHashrate = New System.Windows.Forms.CheckBox()
        Me.chkRestartSickDeadGPUs = New System.Windows.Forms.CheckBox()
        Me.chkEnableMonitor = New System.Windows.Forms.CheckBox()
        Me.lblRestartTimesPerDay = New System.Windows.Forms.Label()
        Me.lblMonitoringDescription = New System.Windows.Forms.Label()
        Me.lblSeconds = New System.Windows.Forms.Label()
        Me.tabMonitorOverheat = New System.Windows.Forms.TabPage()
        Me.grpOverheatProtection = New System.Windows.Forms.GroupBox()
        Me.lblOverheatProtection = New System.Windows.Forms.Label()
        Me.chkEnableOverheatProtection = New System.Windows.Forms.CheckBox()
        Me.tabMonitorOther = New System.Windows.Forms.TabPage()
        Me.grpContinuousMining = New System.Windows.Forms.GroupBox()
        Me.chkEnsureWindowsStartup = New System.Windows.Forms.CheckBox()
        Me.grpStartFailures = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.chkStartMinerThreshold = New System.Windows.Forms.CheckBox()
        Me.nudMinerStartThreshold = New System.Windows.Forms.NumericUpDown()
        Me.lblKillFailTimes = New System.Windows.Forms.Label()
        Me.chkRestartOnKillFails = New System.Windows.Forms.CheckBox()
        Me.nudKillFailCount = New System.Windows.Forms.NumericUpDown()
        Me.lblStartMinerFailures = New System.Windows.Forms.Label()
        Me.nudScheduledActionFailThreshold = New System.Windows.Forms.NumericUpDown()
        Me.lblScheduledActionFailThreshold = New System.Windows.Forms.Label()
        Me.cboFailedStartAction = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudStartFailuresBeforeTakingAction = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tabDevices = New System.Windows.Forms.TabPage()
        Me.tabDevice = New System.Windows.Forms.TabControl()
        Me.tabGPU = New System.Windows.Forms.TabPage()
        Me.picGPUchipset = New System.Windows.Forms.PictureBox()
        Me.chkGPUFreeze = New System.Windows.Forms.CheckBox()
        Me.cboShowGPU = New System.Windows.Forms.ComboBox()
        Me.grpGPUInfo = New System.Windows.Forms.GroupBox()
        Me.linkMapGPU = New System.Windows.Forms.LinkLabel()
        Me.txtGPUfanspeed = New System.Windows.Forms.TextBox()
        Me.txtGPUpowertune = New System.Windows.Forms.TextBox()
        Me.tbGPUFanPercent = New System.Windows.Forms.TrackBar()
        Me.pbGPUActivity = New System.Windows.Forms.ProgressBar()
        Me.txtGPUmemory = New System.Windows.Forms.TextBox()
        Me.txtGPUtemp = New System.Windows.Forms.TextBox()
        Me.txtGPUintensity = New System.Windows.Forms.TextBox()
        Me.txtGPUvoltage = New System.Windows.Forms.TextBox()
        Me.txtGPUclock = New System.Windows.Forms.TextBox()
        Me.lblGPUfanpercent = New System.Windows.Forms.Label()
        Me.lblGPUFanPercentValue = New System.Windows.Forms.Label()
        Me.lblGPUActivityPercent = New System.Windows.Forms.Label()
        Me.picOverheatProtection = New System.Windows.Forms.PictureBox()
        Me.grpAverageDeviceHashrate = New CGWatcher.RoundedGroupBox()
        Me.lblGPUavgHash = New System.Windows.Forms.Label()
        Me.rgbCurrentDeviceHashrate = New CGWatcher.RoundedGroupBox()
        Me.lblGPU5sHash = New System.Windows.Forms.Label()
        Me.lblGPUFanRPM = New System.Windows.Forms.Label()
        Me.lblGPUVoltageVolts = New System.Windows.Forms.Label()
        Me.lblGPUMemoryMHz = New System.Windows.Forms.Label()
        Me.lblGPUClockMhz = New System.Windows.Forms.Label()
        Me.cmdGPUrestart = New System.Windows.Forms.Button()
        Me.cmdGPUapply = New System.Windows.Forms.Button()
        Me.cmdGPUenable = New System.Windows.Forms.Button()
        Me.txtGPUfanpercent = New System.Windows.Forms.TextBox()
        Me.lblGPUfanspeed = New System.Windows.Forms.Label()
        Me.lblGPUpowertune = New System.Windows.Forms.Label()
        Me.lblGPUmemory = New System.Windows.Forms.Label()
        Me.txtGPUstatus = New System.Windows.Forms.TextBox()
        Me.lblGPUstatus = New System.Windows.Forms.Label()
        Me.lblGPUtemp = New System.Windows.Forms.Label()
        Me.txtGPUactivity = New System.Windows.Forms.TextBox()
        Me.lblGPUactivity = New System.Windows.Forms.Label()
        Me.lblGPUIntensity = New System.Windows.Forms.Label()
        Me.lblGPUvoltage = New System.Windows.Forms.Label()
        Me.lblGPUclock = New System.Windows.Forms.Label()
        Me.txtGPUStats = New System.Windows.Forms.TextBox()
        Me.txtGPUsFound = New System.Windows.Forms.TextBox()
        Me.lblGPUselect = New System.Windows.Forms.Label()
        Me.lblGPUsFound = New System.Windows.Forms.Label()
        Me.tabFPGA = New System.Windows.Forms.TabPage()
        Me.lblFPGA = New System.Windows.Forms.Label()
        Me.txtFPGACount = New System.Windows.Forms.TextBox()
        Me.lblFPGACount = New System.Windows.Forms.Label()
        Me.panelFPGA = New System.Windows.Forms.Panel()
        Me.tableFPGA = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdTestFPGA = New System.Windows.Forms.Button()
        Me.tabASIC = New System.Windows.Forms.TabPage()
        Me.lblASIC = New System.Windows.Forms.Label()
        Me.txtASICCount = New System.Windows.Forms.TextBox()
        Me.lblASICCount = New System.Windows.Forms.Label()
        Me.panelASIC = New System.Windows.Forms.Panel()
        Me.tableASIC = New System.Windows.Forms.TableLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdTestASIC = New System.Windows.Forms.Button()
        Me.tabPools = New System.Windows.Forms.TabPage()
        Me.lblPoolsProfile = New System.Windows.Forms.Label()
        Me.lblPoolsNote = New System.Windows.Forms.Label()
        Me.cboShowPool = New System.Windows.Forms.ComboBox()
        Me.cmdAddPool = New System.Windows.Forms.Button()
        Me.grpPoolInfo = New System.Windows.Forms.GroupBox()
        Me.lblToChangePoolSettings = New System.Windows.Forms.Label()
        Me.txtPoolPassword = New System.Windows.Forms.TextBox()
        Me.txtPoolPriority = New System.Windows.Forms.NumericUpDown()
        Me.txtPoolStatus = New System.Windows.Forms.TextBox()
        Me.txtPoolUsername = New System.Windows.Forms.TextBox()
        Me.txtPoolURLPort = New System.Windows.Forms.TextBox()
        Me.cmdPoolEnable = New System.Windows.Forms.Button()
        Me.lblPoolChangePriority = New System.Windows.Forms.Label()
        Me.txtPoolStats = New System.Windows.Forms.TextBox()
        Me.lblPoolPriority = New System.Windows.Forms.Label()
        Me.cmdPoolSwitchTo = New System.Windows.Forms.Button()
        Me.lblPoolStatus = New System.Windows.Forms.Label()
        Me.lblPoolPassword = New System.Windows.Forms.Label()
        Me.lblPoolUsername = New System.Windows.Forms.Label()
        Me.lblPoolURLPort = New System.Windows.Forms.Label()
        Me.txtPoolsFound = New System.Windows.Forms.TextBox()
        Me.lblPoolsFound = New System.Windows.Forms.Label()
        Me.lblPoolSelect = New System.Windows.Forms.Label()
        Me.tabReport = New System.Windows.Forms.TabPage()
        Me.grpReport = New System.Windows.Forms.GroupBox()
        Me.cmdSaveReport = New System.Windows.Forms.Button()
        Me.cmdCopyReport = New System.Windows.Forms.Button()
        Me.chkFreezeReport = New System.Windows.Forms.CheckBox()
        Me.txtReport = New System.Windows.Forms.TextBox()
        Me.tabRemote = New System.Windows.Forms.TabPage()
        Me.picCGRemote = New System.Windows.Forms.PictureBox()
        Me.grpRemoteInfo = New System.Windows.Forms.GroupBox()
        Me.grpRemoteSettings = New System.Windows.Forms.GroupBox()
        Me.cmdRemoteSettings = New System.Windows.Forms.Button()
        Me.grpUPnPMapping = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmdUPnPPortMap = New System.Windows.Forms.Button()
        Me.cmdClearUPnPMaps = New System.Windows.Forms.Button()
        Me.cmdShowUPnPMaps = New System.Windows.Forms.Button()
        Me.lblPortForwardNote = New System.Windows.Forms.Label()
        Me.lblMinerInfoInstructions = New System.Windows.Forms.Label()
        Me.cmdGetPublicIP = New System.Windows.Forms.Button()
        Me.lblMinerName = New System.Windows.Forms.Label()
        Me.txtMinerName = New System.Windows.Forms.TextBox()
        Me.lblPublicIPAddress = New System.Windows.Forms.Label()
        Me.txtPublicIPAddress = New System.Windows.Forms.TextBox()
        Me.lblCGRemotePort = New System.Windows.Forms.Label()
        Me.lblLocalIPAddress = New System.Windows.Forms.Label()
        Me.txtServerPort = New System.Windows.Forms.TextBox()
        Me.txtLocalIPAddress = New System.Windows.Forms.TextBox()
        Me.lblConnectionCount = New System.Windows.Forms.Label()
        Me.chkEnableRemoteMonitor = New System.Windows.Forms.CheckBox()
        Me.txtReceiveData = New System.Windows.Forms.TextBox()
        Me.cmdServerSend = New System.Windows.Forms.Button()
        Me.txtSendData = New System.Windows.Forms.TextBox()
        Me.lblSendMessage = New System.Windows.Forms.Label()
        Me.tabSchedule = New System.Windows.Forms.TabPage()
        Me.cmdRefreshSchedule = New System.Windows.Forms.Button()
        Me.lblNow = New System.Windows.Forms.Label()
        Me.lblMonitorScheduleReminder = New System.Windows.Forms.Label()
        Me.lblScheduleMessage = New System.Windows.Forms.Label()
        Me.panelSchedule = New System.Windows.Forms.Panel()
        Me.tableSchedule = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdAdvancedScheduler = New System.Windows.Forms.Button()
        Me.grpDonationMining = New System.Windows.Forms.GroupBox()
        Me.chkDonationMiningStartMiner = New System.Windows.Forms.CheckBox()
        Me.lblDonationMining = New System.Windows.Forms.Label()
        Me.cboDonationMining = New System.Windows.Forms.ComboBox()
        Me.lblDonationMiningHoursPer = New System.Windows.Forms.Label()
        Me.txtDonationMiningHours = New System.Windows.Forms.TextBox()
        Me.chkDonationMining = New System.Windows.Forms.CheckBox()
        Me.cmdDonationMining = New System.Windows.Forms.Button()
        Me.grpIdleIntensity = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblAdjustIdleIntensityNote = New System.Windows.Forms.Label()
        Me.txtIdleMinutes = New System.Windows.Forms.TextBox()
        Me.lblAdjustIntensityLabel1 = New System.Windows.Forms.Label()
        Me.txtIdleIntensityValue = New System.Windows.Forms.TextBox()
        Me.chkAdjustIdleIntensity = New System.Windows.Forms.CheckBox()
        Me.tabSettings = New System.Windows.Forms.TabPage()
        Me.grpMinerControls = New System.Windows.Forms.GroupBox()
        Me.lblMinerControlStatus = New System.Windows.Forms.Label()
        Me.cmdRestart = New System.Windows.Forms.Button()
        Me.cmdStop = New System.Windows.Forms.Button()
        Me.cmdLaunch = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.pageProfiles = New System.Windows.Forms.TabPage()
        Me.grpActiveProfile = New System.Windows.Forms.GroupBox()
        Me.lblSaveSettingsNote = New System.Windows.Forms.Label()
        Me.grpSelectedProfile = New System.Windows.Forms.GroupBox()
        Me.cmdOpenBatCmdFileNotepad = New System.Windows.Forms.Button()
        Me.cmdOpenDirectory = New System.Windows.Forms.Button()
        Me.cmdOpenConfigDirectory = New System.Windows.Forms.Button()
        Me.cmdOpenConfigFileEditor = New System.Windows.Forms.Button()
        Me.cmdOpenConfigFileNotepad = New System.Windows.Forms.Button()
        Me.cmdProfitability = New System.Windows.Forms.Button()
        Me.txtProfileCoin = New System.Windows.Forms.TextBox()
        Me.lblProfileCoin = New System.Windows.Forms.Label()
        Me.lblSelectedProfileSettings = New System.Windows.Forms.Label()
        Me.txtProfileMiner = New System.Windows.Forms.TextBox()
        Me.lblProfileMiner = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtProfileArguments = New System.Windows.Forms.TextBox()
        Me.txtProfileConfigFile = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdManageProfiles = New System.Windows.Forms.Button()
        Me.cboProfile = New System.Windows.Forms.ComboBox()
        Me.lblProfile = New System.Windows.Forms.Label()
        Me.lblCurrentActiveProfile = New System.Windows.Forms.Label()
        Me.pageDisplay = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optDiffActualShares = New System.Windows.Forms.RadioButton()
        Me.chkHideNotifications = New System.Windows.Forms.CheckBox()
        Me.optDiff1Shares = New System.Windows.Forms.RadioButton()
        Me.lblShareCountDiff = New System.Windows.Forms.Label()
        Me.pageData = New System.Windows.Forms.TabPage()
        Me.grpData = New System.Windows.Forms.GroupBox()
        Me.lblDataInstruction = New System.Windows.Forms.Label()
        Me.lblDataNote = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmdBrowseOutputPath = New System.Windows.Forms.Button()
        Me.txtOutputDelimiter = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.nudOutputInterval = New System.Windows.Forms.NumericUpDown()
        Me.chkOutputData = New System.Windows.Forms.CheckBox()
        Me.lstOutputFields = New System.Windows.Forms.CheckedListBox()
        Me.txtOutputPath = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pageMiner = New System.Windows.Forms.TabPage()
        Me.grpCGMinerControl = New System.Windows.Forms.GroupBox()
        Me.chkAlwaysKillMiner = New System.Windows.Forms.CheckBox()
        Me.lblBeta = New System.Windows.Forms.Label()
        Me.chkSwitchProfileWithoutRestart = New System.Windows.Forms.CheckBox()
        Me.chkKillMinerOnRestart = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtMinerPort = New System.Windows.Forms.TextBox()
        Me.chkOverrideAPIPort = New System.Windows.Forms.CheckBox()
        Me.txtMinerAddress = New System.Windows.Forms.TextBox()
        Me.lblMinerAddress = New System.Windows.Forms.Label()
        Me.cboShowCGMiner = New System.Windows.Forms.ComboBox()
        Me.lblRunCGMiner = New System.Windows.Forms.Label()
        Me.pageStorage = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmdBrowseVariablesDataPath = New System.Windows.Forms.Button()
        Me.cmdBrowseProfileDataPath = New System.Windows.Forms.Button()
        Me.txtVariableDataPath = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtProfileDataPath = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pageCGWatcher = New System.Windows.Forms.TabPage()
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.lblStartupDelay = New System.Windows.Forms.Label()
        Me.lblStartupDelaySeconds = New System.Windows.Forms.Label()
        Me.nudStartupDelay = New System.Windows.Forms.NumericUpDown()
        Me.cboStartupMethod = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.optAutoRunAllUsers = New System.Windows.Forms.RadioButton()
        Me.optAutoRunCurrentUser = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkNoExitPrompt = New System.Windows.Forms.CheckBox()
        Me.chkStartMinimized = New System.Windows.Forms.CheckBox()
        Me.nudAutoLaunchDelay = New System.Windows.Forms.NumericUpDown()
        Me.chkAutoRun = New System.Windows.Forms.CheckBox()
        Me.chkMinimizeToTray = New System.Windows.Forms.CheckBox()
        Me.chkAutoRunCGMiner = New System.Windows.Forms.CheckBox()
        Me.pageUpdates = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkIncludeBetaBuilds = New System.Windows.Forms.CheckBox()
        Me.chkAutoUpdate = New System.Windows.Forms.CheckBox()
        Me.chkAutoUpdateCheck = New System.Windows.Forms.CheckBox()
        Me.cmdTools = New System.Windows.Forms.Button()
        Me.cmdSettings_Cancel = New System.Windows.Forms.Button()
        Me.cmdSettings_Save = New System.Windows.Forms.Button()
        Me.tabLog = New System.Windows.Forms.TabPage()
        Me.cmdOpenMinerLog = New System.Windows.Forms.Button()
        Me.chkLogShowDebug = New System.Windows.Forms.CheckBox()
        Me.cmdClearLogText = New System.Windows.Forms.Button()
        Me.cmdClearLogFile = New System.Windows.Forms.Button()
        Me.cmdOpenLogFile = New System.Windows.Forms.Button()
        Me.rtbLog = New System.Windows.Forms.RichTextBox()
        Me.tabTests = New System.Windows.Forms.TabPage()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdRunDebug = New System.Windows.Forms.Button()
        Me.cboDebug = New System.Windows.Forms.ComboBox()
        Me.cmdCreateDebugReport = New System.Windows.Forms.Button()
        Me.cmdCopyResultsToClipboard = New System.Windows.Forms.Button()
        Me.lblPrivilegeWarning = New System.Windows.Forms.Label()
        Me.cboMessage = New System.Windows.Forms.ComboBox()
        Me.grpDiagnostic = New System.Windows.Forms.GroupBox()
        Me.txtDiagnostic = New System.Windows.Forms.TextBox()
        Me.lblDiagnosticInstruction = New System.Windows.Forms.Label()
        Me.cmdDiagnostic = New System.Windows.Forms.Button()
        Me.chkConvertCommas = New System.Windows.Forms.CheckBox()
        Me.lblRunning = New System.Windows.Forms.Label()
        Me.lblResults = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.tabAbout = New System.Windows.Forms.TabPage()
        Me.txtCGWatcherPath = New System.Windows.Forms.TextBox()
        Me.cmdDonate = New System.Windows.Forms.Button()
        Me.cmdCredits = New System.Windows.Forms.Button()
        Me.pnlUpdate = New System.Windows.Forms.Panel()
        Me.lblUpdateVersion = New System.Windows.Forms.Label()
        Me.lblUpdateCheck = New System.Windows.Forms.Label()
        Me.lblUpdateURL = New System.Windows.Forms.LinkLabel()
        Me.cmdCheckUpdate = New System.Windows.Forms.Button()
        Me.lblURL = New System.Windows.Forms.LinkLabel()
        Me.lblAuthor = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.picAboutName = New System.Windows.Forms.PictureBox()
        Me.picAboutLogo = New System.Windows.Forms.PictureBox()
        Me.lblSmallFont = New System.Windows.Forms.Label()
        Me.tmrWatch = New System.Windows.Forms.Timer(Me.components)
        Me.dlgFile = New System.Windows.Forms.OpenFileDialog()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblCGMinerStatus = New System.Windows.Forms.Label()
        Me.TTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancelStart = New System.Windows.Forms.Button()
        Me.txtDeviceRejected = New System.Windows.Forms.TextBox()
        Me.txtDeviceAccepted = New System.Windows.Forms.TextBox()
        Me.txtDeviceHardwareErrors = New System.Windows.Forms.TextBox()
        Me.txtDeviceUtility = New System.Windows.Forms.TextBox()
        Me.txtDeviceBaud = New System.Windows.Forms.TextBox()
        Me.txtDeviceTemperature = New System.Windows.Forms.TextBox()
        Me.cmdDeviceEnable = New System.Windows.Forms.Button()
        Me.txtDeviceStatus = New System.Windows.Forms.TextBox()
        Me.cmdDeviceIdentify = New System.Windows.Forms.Button()
        Me.lblDevicePath = New System.Windows.Forms.Label()
        Me.lblDeviceFullName = New System.Windows.Forms.Label()
        Me.lblDeviceItemName = New System.Windows.Forms.Label()
        Me.cmdFreezeDevice = New System.Windows.Forms.Button()
        Me.lblCloseDeviceDetail = New System.Windows.Forms.Label()
        Me.cmdResetLinkedMiner = New System.Windows.Forms.Button()
        Me.linkEditDevice = New System.Windows.Forms.LinkLabel()
        Me.linkHideDevice = New System.Windows.Forms.LinkLabel()
        Me.picHardware = New System.Windows.Forms.PictureBox()
        Me.picCloseBrowser = New System.Windows.Forms.PictureBox()
        Me.picMonitor = New System.Windows.Forms.PictureBox()
        Me.rgbAlert = New CGWatcher.RoundedGroupBox()
        Me.lblCloseAlert = New System.Windows.Forms.Label()
        Me.lblAlert = New System.Windows.Forms.Label()
        Me.TrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.tmrLoad = New System.Windows.Forms.Timer(Me.components)
        Me.tmrValidate = New System.Windows.Forms.Timer(Me.components)
        Me.saveFile = New System.Windows.Forms.SaveFileDialog()
        Me.workerHardware = New System.ComponentModel.BackgroundWorker()
        Me.tmrHardware = New System.Windows.Forms.Timer(Me.components)
        Me.panelDeviceDetail = New System.Windows.Forms.Panel()
        Me.lblDeviceBaudSuffix = New System.Windows.Forms.Label()
        Me.lblDeviceUtilitySuffix = New System.Windows.Forms.Label()
        Me.lblDeviceHardwareErrorsPercent = New System.Windows.Forms.Label()
        Me.lblDeviceRejectedPercent = New System.Windows.Forms.Label()
        Me.lblDeviceAcceptedPercent = New System.Windows.Forms.Label()
        Me.txtDeviceDetails = New System.Windows.Forms.TextBox()
        Me.lblDeviceStatus = New System.Windows.Forms.Label()
        Me.lblDeviceBaud = New System.Windows.Forms.Label()
        Me.lblDeviceHardwareErrors = New System.Windows.Forms.Label()
        Me.lblDeviceUtility = New System.Windows.Forms.Label()
        Me.lblDeviceRejected = New System.Windows.Forms.Label()
        Me.lblDeviceAccepted = New System.Windows.Forms.Label()
        Me.lblDeviceTemperature = New System.Windows.Forms.Label()
        Me.rgbDeviceCurrentHashrate = New CGWatcher.RoundedGroupBox()
        Me.lblDeviceCurrentHashrate = New System.Windows.Forms.Label()
        Me.rgbDeviceAverageHashrate = New CGWatcher.RoundedGroupBox()
        Me.lblDeviceAverageHashrate = New System.Windows.Forms.Label()
        Me.tmrUI = New System.Windows.Forms.Timer(Me.components)
        Me.tmrHourly = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAutoLaunch = New System.Windows.Forms.Timer(Me.components)
        Me.workerRemote = New System.ComponentModel.BackgroundWorker()
        Me.workerCoins = New System.ComponentModel.BackgroundWorker()
        Me.workerSecond = New System.ComponentModel.BackgroundWorker()
        Me.menuTools = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuConfigFileEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuCoinProfitability = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuGPUMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuProfileManager = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuVariables = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuCoins = New System.Windows.Forms.ToolStripMenuItem()
        Me.workerUpdate = New System.ComponentModel.BackgroundWorker()
        Me.panelBrowser = New System.Windows.Forms.Panel()
        Me.workerBrowser = New System.ComponentModel.BackgroundWorker()
        Me.workerStats = New System.ComponentModel.BackgroundWorker()
        Me.tmrHideAd = New System.Windows.Forms.Timer(Me.components)
        Me.tmrMinute = New System.Windows.Forms.Timer(Me.components)
        Me.folderSelect = New System.Windows.Forms.FolderBrowserDialog()
        Me.panelStatus = New System.Windows.Forms.Panel()
        Me.lblMainPool = New System.Windows.Forms.Label()
        Me.rgbMain = New CGWatcher.RoundedGroupBox()
        Me.lblMainCoin = New System.Windows.Forms.Label()
        Me.AutoVerbMenu.SuspendLayout()
        Me.tabStatistics.SuspendLayout()
        Me.tabStats.SuspendLayout()
        Me.rgbAverageTotalHashrate.SuspendLayout()
        Me.rgbCurrentTotalHashrate.SuspendLayout()
        CType(Me.chartHashRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.rgbStatus.SuspendLayout()
        CType(Me.picStatusName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMonitor.SuspendLayout()
        Me.tabSubMonitor.SuspendLayout()
        Me.tabMonitor1.SuspendLayout()
        Me.grpMonitor.SuspendLayout()
        CType(Me.nudLowDeviceCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMonitorOverheat.SuspendLayout()
        Me.grpOverheatProtection.SuspendLayout()
        Me.tabMonitorOther.SuspendLayout()
        Me.grpContinuousMining.SuspendLayout()
        Me.grpStartFailures.SuspendLayout()
        CType(Me.nudMinerStartThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudKillFailCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudScheduledActionFailThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStartFailuresBeforeTakingAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDevices.SuspendLayout()
        Me.tabDevice.SuspendLayout()
        Me.tabGPU.SuspendLayout()
        CType(Me.picGPUchipset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGPUInfo.SuspendLayout()
        CType(Me.tbGPUFanPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOverheatProtection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAverageDeviceHashrate.SuspendLayout()
        Me.rgbCurrentDeviceHashrate.SuspendLayout()
        Me.tabFPGA.SuspendLayout()
        Me.panelFPGA.SuspendLayout()
        Me.tabASIC.SuspendLayout()
        Me.panelASIC.SuspendLayout()
        Me.tabPools.SuspendLayout()
        Me.grpPoolInfo.SuspendLayout()
        CType(Me.txtPoolPriority, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabReport.SuspendLayout()
        Me.grpReport.SuspendLayout()
        Me.tabRemote.SuspendLayout()
        CType(Me.picCGRemote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRemoteInfo.SuspendLayout()
        Me.grpRemoteSettings.SuspendLayout()
        Me.grpUPnPMapping.SuspendLayout()
        Me.tabSchedule.SuspendLayout()
        Me.panelSchedule.SuspendLayout()
        Me.grpDonationMining.SuspendLayout()
        Me.grpIdleIntensity.SuspendLayout()
        Me.tabSettings.SuspendLayout()
        Me.grpMinerControls.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.pageProfiles.SuspendLayout()
        Me.grpActiveProfile.SuspendLayout()
        Me.grpSelectedProfile.SuspendLayout()
        Me.pageDisplay.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pageData.SuspendLayout()
        Me.grpData.SuspendLayout()
        CType(Me.nudOutputInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pageMiner.SuspendLayout()
        Me.grpCGMinerControl.SuspendLayout()
        Me.pageStorage.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.pageCGWatcher.SuspendLayout()
        Me.grpOptions.SuspendLayout()
        CType(Me.nudStartupDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAutoLaunchDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pageUpdates.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tabLog.SuspendLayout()
        Me.tabTests.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpDiagnostic.SuspendLayout()
        Me.tabAbout.SuspendLayout()
        Me.pnlUpdate.SuspendLayout()
        CType(Me.picAboutName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAboutLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHardware, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCloseBrowser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMonitor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.rgbAlert.SuspendLayout()
        Me.panelDeviceDetail.SuspendLayout()
        Me.rgbDeviceCurrentHashrate.SuspendLayout()
        Me.rgbDeviceAverageHashrate.SuspendLayout()
        Me.menuTools.SuspendLayout()
        Me.panelBrowser.SuspendLayout()
        Me.panelStatus.SuspendLayout()
        Me.rgbMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdRPC
        '
        Me.cmdRPC.AccessibleDescription = "Send command to miner"
        Me.cmdRPC.AccessibleName = "Send"
        Me.cmdRPC.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRPC.ForeColor = System.Drawing.Color.Black
        Me.cmdRPC.Location = New System.Drawing.Point(307, 54)
        Me.cmdRPC.Name = "cmdRPC"
        Me.cmdRPC.Size = New System.Drawing.Size(66, 23)
        Me.cmdRPC.TabIndex = 2
        Me.cmdRPC.Text = "S&ubmit"
        Me.cmdRPC.UseVisualStyleBackColor = True
        '
        'rtbMiner
        '
        Me.rtbMiner.AccessibleDescription = "Miner Results"
        Me.rtbMiner.AccessibleName = "Results"
        Me.rtbMiner.BackColor = System.Drawing.Color.White
        Me.rtbMiner.ContextMenuStrip = Me.AutoVerbMenu
        Me.rtbMiner.EnableAutoDragDrop = True
        Me.rtbMiner.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbMiner.HideSelection = False
        Me.rtbMiner.Location = New System.Drawing.Point(20, 103)
        Me.rtbMiner.Name = "rtbMiner"
        Me.rtbMiner.Size = New System.Drawing.Size(513, 157)
        Me.rtbMiner.TabIndex = 3
        Me.rtbMiner.Text = ""
        '
        'AutoVerbMenu
        '
        Me.AutoVerbMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Undo, Me.ToolStripSeparator1, Me.Cut, Me.Copy, Me.Paste, Me.Delete, Me.ToolStripSeparator2, Me.SelectAll})
        Me.AutoVerbMenu.Name = "AutoVerbMenu"
        Me.AutoVerbMenu.ShowImageMargin = False
        Me.AutoVerbMenu.Size = New System.Drawing.Size(140, 148)
        '
        'Undo
        '
        Me.Undo.Name = "Undo"
        Me.Undo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.Undo.Size = New System.Drawing.Size(139, 22)
        Me.Undo.Text = "Undo"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(136, 6)
        '
        'Cut
        '
        Me.Cut.Name = "Cut"
        Me.Cut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.Cut.Size = New System.Drawing.Size(139, 22)
        Me.Cut.Text = "Cut"
        '
        'Copy
        '
        Me.Copy.Name = "Copy"
        Me.Copy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.Copy.Size = New System.Drawing.Size(139, 22)
        Me.Copy.Text = "Copy"
        '
        'Paste
        '
        Me.Paste.Name = "Paste"
        Me.Paste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.Paste.Size = New System.Drawing.Size(139, 22)
        Me.Paste.Text = "Paste"
        '
        'Delete
        '
        Me.Delete.Name = "Delete"
        Me.Delete.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.Delete.Size = New System.Drawing.Size(139, 22)
        Me.Delete.Text = "Delete"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(136, 6)
        '
        'SelectAll
        '
        Me.SelectAll.Name = "SelectAll"
        Me.SelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.SelectAll.Size = New System.Drawing.Size(139, 22)
        Me.SelectAll.Text = "Select All"
        '
        'tabStatistics
        '
        Me.tabStatistics.Controls.Add(Me.tabStats)
        Me.tabStatistics.Controls.Add(Me.tabMonitor)
        Me.tabStatistics.Controls.Add(Me.tabDevices)
        Me.tabStatistics.Controls.Add(Me.tabPools)
        Me.tabStatistics.Controls.Add(Me.tabReport)
        Me.tabStatistics.Controls.Add(Me.tabRemote)
        Me.tabStatistics.Controls.Add(Me.tabSchedule)
        Me.tabStatistics.Controls.Add(Me.tabSettings)
        Me.tabStatistics.Controls.Add(Me.tabLog)
        Me.tabStatistics.Controls.Add(Me.tabTests)
        Me.tabStatistics.Controls.Add(Me.tabAbout)
        Me.tabStatistics.Enabled = False
        Me.tabStatistics.Location = New System.Drawing.Point(15, 51)
        Me.tabStatistics.Multiline = True
        Me.tabStatistics.Name = "tabStatistics"
        Me.tabStatistics.SelectedIndex = 0
        Me.tabStatistics.Size = New System.Drawing.Size(563, 490)
        Me.tabStatistics.TabIndex = 0
        '
        'tabStats
        '
        Me.tabStats.AutoScroll = True
        Me.tabStats.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabStats.Controls.Add(Me.rgbAverageTotalHashrate)
        Me.tabStats.Controls.Add(Me.rgbCurrentTotalHashrate)
        Me.tabStats.Controls.Add(Me.chartHashRate)
        Me.tabStats.Controls.Add(Me.rgbStatus)
        Me.tabStats.ForeColor = System.Drawing.Color.Black
        Me.tabStats.Location = New System.Drawing.Point(4, 22)
        Me.tabStats.Name = "tabStats"
        Me.tabStats.Padding = New System.Windows.Forms.Padding(3)
        Me.tabStats.Size = New System.Drawing.Size(555, 464)
        Me.tabStats.TabIndex = 0
        Me.tabStats.Text = "Status"
        '
        'rgbAverageTotalHashrate
        '
        Me.rgbAverageTotalHashrate.BackColor = System.Drawing.Color.Transparent
        Me.rgbAverageTotalHashrate.BackgroundColor = System.Drawing.Color.White
        Me.rgbAverageTotalHashrate.BackgroundColorGradient = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rgbAverageTotalHashrate.BackgroundGradientMode = CGWatcher.RoundedGroupBox.GroupBoxGradientMode.Vertical
        Me.rgbAverageTotalHashrate.BorderColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.rgbAverageTotalHashrate.BorderWidth = 1.0!
        Me.rgbAverageTotalHashrate.Caption = "Average Total Hashrate"
        Me.rgbAverageTotalHashrate.CaptionAlignment = CGWatcher.RoundedGroupBox.CaptionAlignmentEnum.Center
        Me.rgbAverageTotalHashrate.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.rgbAverageTotalHashrate.CaptionHeight = 16
        Me.rgbAverageTotalHashrate.CaptionVisible = True
        Me.rgbAverageTotalHashrate.Controls.Add(Me.lblStats_HashRateAverage)
        Me.rgbAverageTotalHashrate.CornerRadius = 5
        Me.rgbAverageTotalHashrate.Corners = CGWatcher.RoundedGroupBox.GroupBoxCorners.All
        Me.rgbAverageTotalHashrate.DropShadowThickness = 1
        Me.rgbAverageTotalHashrate.DropShadowVisible = True
        Me.rgbAverageTotalHashrate.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rgbAverageTotalHashrate.ForeColor = System.Drawing.Color.Black
        Me.rgbAverageTotalHashrate.Location = New System.Drawing.Point(298, 9)
        Me.rgbAverageTotalHashrate.Name = "rgbAverageTotalHashrate"
        Me.rgbAverageTotalHashrate.Size = New System.Drawing.Size(150, 54)
        Me.rgbAverageTotalHashrate.TabIndex = 128
        '
        'lblStats_HashRateAverage
        '
        Me.lblStats_HashRateAverage.AccessibleDescription = "Average Total HashRate"
        Me.lblStats_HashRateAverage.AccessibleName = "Average Total HashRate"
        Me.lblStats_HashRateAverage.BackColor = System.Drawing.Color.Transparent
        Me.lblStats_HashRateAverage.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStats_HashRateAverage.Location = New System.Drawing.Point(3, 23)
        Me.lblStats_HashRateAverage.Name = "lblStats_HashRateAverage"
        Me.lblStats_HashRateAverage.Size = New System.Drawing.Size(140, 28)
        Me.lblStats_HashRateAverage.TabIndex = 0
        Me.lblStats_HashRateAverage.Text = "0 Mh/s"
        Me.lblStats_HashRateAverage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.TTip.SetToolTip(Me.lblStats_HashRateAverage, "Average Total Hashrate")
        '
        'rgbCurrentTotalHashrate
        '
        Me.rgbCurrentTotalHashrate.BackColor = System.Drawing.Color.Transparent
        Me.rgbCurrentTotalHashrate.BackgroundColor = System.Drawing.Color.White
        Me.rgbCurrentTotalHashrate.BackgroundColorGradient = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.rgbCurrentTotalHashrate.BackgroundGradientMode = CGWatcher.RoundedGroupBox.GroupBoxGradientMode.Vertical
        Me.rgbCurrentTotalHashrate.BorderColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.rgbCurrentTotalHashrate.BorderWidth = 1.0!
        Me.rgbCurrentTotalHashrate.Caption = "Current Total Hashrate"
        Me.rgbCurrentTotalHashrate.CaptionAlignment = CGWatcher.RoundedGroupBox.CaptionAlignmentEnum.Center
        Me.rgbCurrentTotalHashrate.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.rgbCurrentTotalHashrate.CaptionHeight = 16
        Me.rgbCurrentTotalHashrate.CaptionVisible = True
        Me.rgbCurrentTotalHashrate.Controls.Add(Me.lblStats_HashRate)
        Me.rgbCurrentTotalHashrate.CornerRadius = 5
        Me.rgbCurrentTotalHashrate.Corners = CGWatcher.RoundedGroupBox.GroupBoxCorners.All
        Me.rgbCurrentTotalHashrate.DropShadowThickness = 1
        Me.rgbCurrentTotalHashrate.DropShadowVisible = True
        Me.rgbCurrentTotalHashrate.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rgbCurrentTotalHashrate.ForeColor = System.Drawing.Color.Black
        Me.rgbCurrentTotalHashrate.Location = New System.Drawing.Point(104, 9)
        Me.rgbCurrentTotalHashrate.Name = "rgbCurrentTotalHashrate"
        Me.rgbCurrentTotalHashrate.Size = New System.Drawing.Size(150, 54)
        Me.rgbCurrentTotalHashrate.TabIndex = 127
        '
        'lblStats_HashRate
        '
        Me.lblStats_HashRate.AccessibleDescription = "Current Total HashRate"
        Me.lblStats_HashRate.AccessibleName = "Current Total HashRate"
        Me.lblStats_HashRate.BackColor = System.Drawing.Color.Transparent
        Me.lblStats_HashRate.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStats_HashRate.Location = New System.Drawing.Point(3, 24)
        Me.lblStats_HashRate.Name = "lblStats_HashRate"
        Me.lblStats_HashRate.Size = New System.Drawing.Size(140, 28)
        Me.lblStats_HashRate.TabIndex = 0
        Me.lblStats_HashRate.Text = "0 Mh/s"
        Me.lblStats_HashRate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.TTip.SetToolTip(Me.lblStats_HashRate, "Current Total Hashrate")
        '
        'chartHashRate
        '
        Me.chartHashRate.BackColor = System.Drawing.Color.Transparent
        Me.chartHashRate.BorderlineColor = System.Drawing.Color.Black
        Me.chartHashRate.BorderSkin.BorderDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        Me.chartHashRate.BorderSkin.PageColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        ChartArea1.AxisX.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount
        ChartArea1.AxisX.IsLabelAutoFit = False
        ChartArea1.AxisX.LabelAutoFitMaxFontSize = 7
        ChartArea1.AxisX.LabelStyle.Angle = 45
        ChartArea1.AxisX.LabelStyle.Font = New System.Drawing.Font("Segoe UI", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.AxisX.LabelStyle.Interval = 5.0R
        ChartArea1.AxisX.MinorGrid.LineWidth = 0
        ChartArea1.AxisX.TitleFont = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.AxisX2.TitleFont = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.AxisY.TextOrientation = System.Windows.Forms.DataVisualization.Charting.TextOrientation.Rotated270
        ChartArea1.AxisY.Title = "Mh/s"
        ChartArea1.AxisY.TitleFont = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.AxisY2.MajorGrid.LineWidth = 0
        ChartArea1.AxisY2.Maximum = 120.0R
        ChartArea1.AxisY2.Minimum = 30.0R
        ChartArea1.AxisY2.TitleFont = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.BackColor = System.Drawing.Color.White
        ChartArea1.BackSecondaryColor = System.Drawing.Color.White
        ChartArea1.Name = "chartA"
        ChartArea1.Position.Auto = False
        ChartArea1.Position.Height = 68.0!
        ChartArea1.Position.Width = 82.0!
        ChartArea1.Position.X = 1.0!
        ChartArea1.Position.Y = 32.0!
        Me.chartHashRate.ChartAreas.Add(ChartArea1)
        Legend1.Alignment = System.Drawing.StringAlignment.Center
        Legend1.AutoFitMinFontSize = 6
        Legend1.BackColor = System.Drawing.Color.Transparent
        Legend1.BorderColor = System.Drawing.Color.Black
        Legend1.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend1.IsEquallySpacedItems = True
        Legend1.IsTextAutoFit = False
        Legend1.ItemColumnSpacing = 25
        Legend1.MaximumAutoSize = 20.0!
        Legend1.Name = "chartLegend"
        Legend1.Position.Auto = False
        Legend1.Position.Height = 100.0!
        Legend1.Position.Width = 17.0!
        Legend1.Position.X = 82.0!
        Legend1.TitleFont = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chartHashRate.Legends.Add(Legend1)
        Me.chartHashRate.Location = New System.Drawing.Point(3, 22)
        Me.chartHashRate.Margin = New System.Windows.Forms.Padding(0)
        Me.chartHashRate.Name = "chartHashRate"
        Series2.ChartArea = "chartA"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Series2.Legend = "chartLegend"
        Series2.Name = "Hashrate"
        Series3.ChartArea = "chartA"
        Series3.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Series3.Legend = "chartLegend"
        Series3.Name = "GPU0"
        Series3.YAxisType = System.Windows.Forms.DataVisualization.Charting.AxisType.Secondary
        Me.chartHashRate.Series.Add(Series2)
        Me.chartHashRate.Series.Add(Series3)
        Me.chartHashRate.Size = New System.Drawing.Size(549, 152)
        Me.chartHashRate.SuppressExceptions = True
        Me.chartHashRate.TabIndex = 39
        '
        'rgbStatus
        '
        Me.rgbStatus.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.rgbStatus.BackgroundColorGradient = System.Drawing.Color.Gray
        Me.rgbStatus.BackgroundGradientMode = CGWatcher.RoundedGroupBox.GroupBoxGradientMode.Vertical
        Me.rgbStatus.BorderColor = System.Drawing.Color.Transparent
        Me.rgbStatus.BorderWidth = 1.0!
        Me.rgbStatus.Caption = ""
        Me.rgbStatus.CaptionAlignment = CGWatcher.RoundedGroupBox.CaptionAlignmentEnum.Center
        Me.rgbStatus.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.rgbStatus.CaptionHeight = 25
        Me.rgbStatus.CaptionVisible = False
        Me.rgbStatus.Controls.Add(Me.txtStats_Stale)
        Me.rgbStatus.Controls.Add(Me.txtStats_WorkUtility)
        Me.rgbStatus.Controls.Add(Me.txtStats_Privilege)
        Me.rgbStatus.Controls.Add(Me.txtStats_Accepted)
        Me.rgbStatus.Controls.Add(Me.txtStats_Rejected)
        Me.rgbStatus.Controls.Add(Me.txtStats_FoundBlocks)
        Me.rgbStatus.Controls.Add(Me.txtStats_Getworks)
        Me.rgbStatus.Controls.Add(Me.txtStats_Custom)
        Me.rgbStatus.Controls.Add(Me.txtStats_RemoteFailures)
        Me.rgbStatus.Controls.Add(Me.txtStats_Errors)
        Me.rgbStatus.Controls.Add(Me.txtStats_Utility)
        Me.rgbStatus.Controls.Add(Me.txtStats_GetworkFailures)
        Me.rgbStatus.Controls.Add(Me.txtStats_NewBlocks)
        Me.rgbStatus.Controls.Add(Me.txtStats_BestShare)
        Me.rgbStatus.Controls.Add(Me.linkEditCustomValue)
        Me.rgbStatus.Controls.Add(Me.lblElapsedMiningTime)
        Me.rgbStatus.Controls.Add(Me.lblFoundBlockAverage)
        Me.rgbStatus.Controls.Add(Me.lblPercentDiscarded)
        Me.rgbStatus.Controls.Add(Me.lblNewBlockAverage)
        Me.rgbStatus.Controls.Add(Me.lblPercentHardwareErrors)
        Me.rgbStatus.Controls.Add(Me.txtStats_Discarded)
        Me.rgbStatus.Controls.Add(Me.lblDiscarded)
        Me.rgbStatus.Controls.Add(Me.lblStats_Profile)
        Me.rgbStatus.Controls.Add(Me.picStatusName)
        Me.rgbStatus.Controls.Add(Me.lblMiner)
        Me.rgbStatus.Controls.Add(Me.lblWorkUtilitySuffix)
        Me.rgbStatus.Controls.Add(Me.cmdPause)
        Me.rgbStatus.Controls.Add(Me.lblUtilitySuffix)
        Me.rgbStatus.Controls.Add(Me.lblPrivilege)
        Me.rgbStatus.Controls.Add(Me.lblPercentAccepted)
        Me.rgbStatus.Controls.Add(Me.lblWorkUtility)
        Me.rgbStatus.Controls.Add(Me.lblAccepted)
        Me.rgbStatus.Controls.Add(Me.lblRejected)
        Me.rgbStatus.Controls.Add(Me.lblPercentStale)
        Me.rgbStatus.Controls.Add(Me.lblPercentRejected)
        Me.rgbStatus.Controls.Add(Me.lblFoundBlocks)
        Me.rgbStatus.Controls.Add(Me.lblGetworks)
        Me.rgbStatus.Controls.Add(Me.lblStale)
        Me.rgbStatus.Controls.Add(Me.lblCustomStat)
        Me.rgbStatus.Controls.Add(Me.lblErrors)
        Me.rgbStatus.Controls.Add(Me.cmdRefresh)
        Me.rgbStatus.Controls.Add(Me.lblUtility)
        Me.rgbStatus.Controls.Add(Me.lblRemoteFailures)
        Me.rgbStatus.Controls.Add(Me.lblNewBlocks)
        Me.rgbStatus.Controls.Add(Me.lblGetworkFailures)
        Me.rgbStatus.Controls.Add(Me.lblBestShare)
        Me.rgbStatus.CornerRadius = 5
        Me.rgbStatus.Corners = CGWatcher.RoundedGroupBox.GroupBoxCorners.All
        Me.rgbStatus.DropShadowThickness = 1
        Me.rgbStatus.DropShadowVisible = False
        Me.rgbStatus.Location = New System.Drawing.Point(10, 176)
        Me.rgbStatus.Name = "rgbStatus"
        Me.rgbStatus.Size = New System.Drawing.Size(534, 278)
        Me.rgbStatus.TabIndex = 129
        '
        'txtStats_Stale
        '
        Me.txtStats_Stale.AccessibleDescription = "Stale Shares"
        Me.txtStats_Stale.AccessibleName = "Stale Shares"
        Me.txtStats_Stale.BackColor = System.Drawing.Color.White
        Me.txtStats_Stale.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtStats_Stale.Location = New System.Drawing.Point(381, 37)
        Me.txtStats_Stale.Name = "txtStats_Stale"
        Me.txtStats_Stale.ReadOnly = True
        Me.txtStats_Stale.Size = New System.Drawing.Size(93, 22)
        Me.txtStats_Stale.TabIndex = 104
        Me.txtStats_Stale.TabStop = False
        Me.txtStats_Stale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtStats_Stale, resources.GetString("txtStats_Stale.ToolTip"))
        '
        'txtStats_WorkUtility
        '
        Me.txtStats_WorkUtility.AccessibleDescription = "Work Utility"
        Me.txtStats_WorkUtility.AccessibleName = "Work Utility"
        Me.txtStats_WorkUtility.BackColor = System.Drawing.Color.White
        Me.txtStats_WorkUtility.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtStats_WorkUtility.Location = New System.Drawing.Point(120, 63)
        Me.txtStats_WorkUtility.Name = "txtStats_WorkUtility"
        Me.txtStats_WorkUtility.ReadOnly = True
        Me.txtStats_WorkUtility.Size = New System.Drawing.Size(93, 22)
        Me.txtStats_WorkUtility.TabIndex = 105
        Me.txtStats_WorkUtility.TabStop = False
        Me.txtStats_WorkUtility.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtStats_WorkUtility, "Work Utility (Rate of difficulty 1 shares solved per minute)")
        '
        'txtStats_Privilege
        '
        Me.txtStats_Privilege.AccessibleDescription = "API Access"
        Me.txtStats_Privilege.AccessibleName = "API Access"
        Me.txtStats_Privilege.BackColor = System.Drawing.Color.White
        Me.txtStats_Privilege.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtStats_Privilege.Location = New System.Drawing.Point(381, 167)
        Me.txtStats_Privilege.Name = "txtStats_Privilege"
        Me.txtStats_Privilege.ReadOnly = True
        Me.txtStats_Privilege.Size = New System.Drawing.Size(93, 22)
        Me.txtStats_Privilege.TabIndex = 114
        Me.txtStats_Privilege.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TTip.SetToolTip(Me.txtStats_Privilege, "API privilege level to the miner. If this does not report " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FULL ACC" & _
        "ESS, see the ReadMe for help on enabling full" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "API access.")
        '
        'txtStats_Accepted
        '
        Me.txtStats_Accepted.AccessibleDescription = "Accepted Shares"
        Me.txtStats_Accepted.AccessibleName = "Accepted Shares"
        Me.txtStats_Accepted.BackColor = System.Drawing.Color.White
        Me.txtStats_Accepted.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtStats_Accepted.Location = New System.Drawing.Point(120, 11)
        Me.txtStats_Accepted.Name = "txtStats_Accepted"
        Me.txtStats_Accepted.ReadOnly = True
        Me.txtStats_Accepted.Size = New System.Drawing.Size(93, 22)
        Me.txtStats_Accepted.TabIndex = 101
        Me.txtStats_Accepted.TabStop = False
        Me.txtStats_Accepted.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtStats_Accepted, resources.GetString("txtStats_Accepted.ToolTip"))
        InitializeStatusMonitorTabs()
        InitializeMonitorDeviceTabs()
        InitializeDevicePoolRemoteTabs()
        InitializeScheduleSettingsTabs()
        InitializeSettingsPages()
        InitializeAboutDeviceDetail()
        InitializeFormLayout()
    End Sub

End Class
