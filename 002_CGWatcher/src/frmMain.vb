' Declares the main window's designer-managed members: every control, tab page, menu item, dialog,
' timer, tray icon, chart and background worker is held in a Friend WithEvents field. The
' DesignerGenerated attribute marks the class for the Windows Forms Designer, which creates and
' lays out these objects. Because each of these fields is WithEvents, any method of this class
' that names one in a Handles clause is wired to that object's events when the field is assigned,
' and unwired when the field is replaced or set to Nothing. After the controls come plain fields
' for window position, startup options, user-edit flags and display state; unless an initializer
' says otherwise, objects start as Nothing, Booleans as False and integers as zero.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend lets any code in this assembly reach each control, not only the form itself.
    ''' WithEvents turns each field into a hidden property whose setter detaches Handles-bound
    ''' handlers from the old object and attaches them to the new one. Assigning a different Button
    ''' here therefore moves its Click handling along with it, and reading a member while the field
    ''' is still Nothing throws NullReferenceException.
    ''' </summary>
    Friend WithEvents cmdRPC As System.Windows.Forms.Button
    ''' <summary>
    ''' Calling AppendText on a RichTextBox adds to the end and keeps the formatting already in the
    ''' box. Assigning Text replaces the whole content with plain text, so colours or fonts applied
    ''' earlier are lost.
    ''' </summary>
    Friend WithEvents rtbMiner As System.Windows.Forms.RichTextBox
    ''' <summary>
    ''' A TabPage shows only once it is added to a TabControl's TabPages collection. Several
    ''' TabControls are declared below (tabStatistics, tabDevice, tabSubMonitor, TabControl1), so a
    ''' page's name alone does not tell which control owns it.
    ''' </summary>
    Friend WithEvents tabStats As System.Windows.Forms.TabPage
    Friend WithEvents lblMiner As System.Windows.Forms.Label
    Friend WithEvents tabDevices As System.Windows.Forms.TabPage
    Friend WithEvents txtStats_Privilege As System.Windows.Forms.TextBox
    Friend WithEvents lblPrivilege As System.Windows.Forms.Label
    Friend WithEvents txtStats_Rejected As System.Windows.Forms.TextBox
    Friend WithEvents lblRejected As System.Windows.Forms.Label
    Friend WithEvents txtStats_Accepted As System.Windows.Forms.TextBox
    Friend WithEvents lblAccepted As System.Windows.Forms.Label
    Friend WithEvents tabLog As System.Windows.Forms.TabPage
    Friend WithEvents rtbLog As System.Windows.Forms.RichTextBox
    Friend WithEvents tabMonitor As System.Windows.Forms.TabPage
    Friend WithEvents cmdRestart As System.Windows.Forms.Button
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread through the message loop. A
    ''' handler that runs longer than Interval delays later ticks rather than running them side by
    ''' side, and the timer does nothing until Enabled is True or Start is called.
    ''' </summary>
    Friend WithEvents tmrWatch As System.Windows.Forms.Timer
    Friend WithEvents txtStats_FoundBlocks As System.Windows.Forms.TextBox
    Friend WithEvents lblFoundBlocks As System.Windows.Forms.Label
    Friend WithEvents tabTests As System.Windows.Forms.TabPage
    Friend WithEvents txtStats_Getworks As System.Windows.Forms.TextBox
    Friend WithEvents lblGetworks As System.Windows.Forms.Label
    Friend WithEvents txtStats_Stale As System.Windows.Forms.TextBox
    Friend WithEvents lblStale As System.Windows.Forms.Label
    Friend WithEvents cmdLaunch As System.Windows.Forms.Button
    Friend WithEvents tabSettings As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A ComboBox reports SelectedIndex = -1 and SelectedItem = Nothing when no entry is selected.
    ''' This is the case before the list is filled or after Items.Clear, and code reading the
    ''' selection has to allow for it.
    ''' </summary>
    Friend WithEvents cboMessage As System.Windows.Forms.ComboBox
    Friend WithEvents lblMinerAddress As System.Windows.Forms.Label
    Friend WithEvents txtMinerAddress As System.Windows.Forms.TextBox
    Friend WithEvents cmdSettings_Save As System.Windows.Forms.Button
    Friend WithEvents lblResults As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents txtStats_Errors As System.Windows.Forms.TextBox
    Friend WithEvents lblErrors As System.Windows.Forms.Label
    ''' <summary>
    ''' ShowDialog blocks until the user closes the dialog and returns a DialogResult. FileName is
    ''' meaningful only when that result is OK; on Cancel it keeps whatever value it held before.
    ''' </summary>
    Friend WithEvents dlgFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtStats_RemoteFailures As System.Windows.Forms.TextBox
    Friend WithEvents lblRemoteFailures As System.Windows.Forms.Label
    Friend WithEvents txtStats_GetworkFailures As System.Windows.Forms.TextBox
    Friend WithEvents lblGetworkFailures As System.Windows.Forms.Label
    Friend WithEvents txtStats_BestShare As System.Windows.Forms.TextBox
    Friend WithEvents lblBestShare As System.Windows.Forms.Label
    Friend WithEvents txtStats_NewBlocks As System.Windows.Forms.TextBox
    Friend WithEvents lblNewBlocks As System.Windows.Forms.Label
    Friend WithEvents txtStats_Discarded As System.Windows.Forms.TextBox
    Friend WithEvents lblDiscarded As System.Windows.Forms.Label
    Friend WithEvents txtStats_Utility As System.Windows.Forms.TextBox
    Friend WithEvents lblUtility As System.Windows.Forms.Label
    Friend WithEvents txtStats_Custom As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomStat As System.Windows.Forms.Label
    Friend WithEvents cmdStop As System.Windows.Forms.Button
    ''' <summary>
    ''' CheckedChanged fires whenever Checked changes, including when code sets it. Loading saved
    ''' settings into these check boxes therefore runs their handlers just as a user click would.
    ''' </summary>
    Friend WithEvents chkAutoRunCGMiner As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoRun As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSettings_Cancel As System.Windows.Forms.Button
    Friend WithEvents lblRunning As System.Windows.Forms.Label
    Friend WithEvents grpDiagnostic As System.Windows.Forms.GroupBox
    Friend WithEvents txtDiagnostic As System.Windows.Forms.TextBox
    Friend WithEvents lblDiagnosticInstruction As System.Windows.Forms.Label
    Friend WithEvents cmdDiagnostic As System.Windows.Forms.Button
    Friend WithEvents chkConvertCommas As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A ContextMenuStrip appears when it is assigned to a control's ContextMenuStrip property or
    ''' shown through Show. Its items (Undo through SelectAll below) raise their own Click events
    ''' through these WithEvents fields.
    ''' </summary>
    Friend WithEvents AutoVerbMenu As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Inside this class, an unqualified Undo, Cut, Copy, Paste, Delete or SelectAll refers to
    ''' these menu-item fields. To reach a same-named method on a control, the call has to be
    ''' qualified with that control, for example rtbLog.Copy().
    ''' </summary>
    Friend WithEvents Undo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Cut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Paste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpMonitor As System.Windows.Forms.GroupBox
    Friend WithEvents chkRestartSickDeadGPUs As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableMonitor As System.Windows.Forms.CheckBox
    Friend WithEvents lblSeconds As System.Windows.Forms.Label
    Friend WithEvents txtMonitorInterval As System.Windows.Forms.TextBox
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents tabPools As System.Windows.Forms.TabPage
    Friend WithEvents txtPoolsFound As System.Windows.Forms.TextBox
    Friend WithEvents lblPoolsFound As System.Windows.Forms.Label
    Friend WithEvents lblPoolSelect As System.Windows.Forms.Label
    Friend WithEvents cboShowPool As System.Windows.Forms.ComboBox
    Friend WithEvents grpPoolInfo As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAddPool As System.Windows.Forms.Button
    Friend WithEvents lblPoolStatus As System.Windows.Forms.Label
    Friend WithEvents txtPoolPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPoolPassword As System.Windows.Forms.Label
    Friend WithEvents txtPoolUsername As System.Windows.Forms.TextBox
    Friend WithEvents lblPoolUsername As System.Windows.Forms.Label
    Friend WithEvents lblPoolURLPort As System.Windows.Forms.Label
    Friend WithEvents txtPoolURLPort As System.Windows.Forms.TextBox
    Friend WithEvents txtPoolStatus As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Despite its txt prefix, this is a NumericUpDown, so its Value is a Decimal clamped to
    ''' Minimum..Maximum. Assigning a value outside that range in code throws
    ''' ArgumentOutOfRangeException, while text typed out of range is clamped when the control
    ''' validates it.
    ''' </summary>
    Friend WithEvents txtPoolPriority As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPoolPriority As System.Windows.Forms.Label
    Friend WithEvents cmdPoolSwitchTo As System.Windows.Forms.Button
    Friend WithEvents txtPoolStats As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblPoolChangePriority As System.Windows.Forms.Label
    Friend WithEvents txtHashrateCutoff As System.Windows.Forms.TextBox
    Friend WithEvents chkRestartOnLowHashrate As System.Windows.Forms.CheckBox
    Friend WithEvents lblMonitoringDescription As System.Windows.Forms.Label
    Friend WithEvents grpGPUInfo As System.Windows.Forms.GroupBox
    Friend WithEvents txtGPUsFound As System.Windows.Forms.TextBox
    Friend WithEvents lblGPUsFound As System.Windows.Forms.Label
    Friend WithEvents lblGPUselect As System.Windows.Forms.Label
    Friend WithEvents cboShowGPU As System.Windows.Forms.ComboBox
    Friend WithEvents txtGPUStats As System.Windows.Forms.TextBox
    Friend WithEvents cmdPoolEnable As System.Windows.Forms.Button
    Friend WithEvents txtGPUfanpercent As System.Windows.Forms.TextBox
    Friend WithEvents lblGPUfanpercent As System.Windows.Forms.Label
    Friend WithEvents txtGPUfanspeed As System.Windows.Forms.TextBox
    Friend WithEvents lblGPUfanspeed As System.Windows.Forms.Label
    Friend WithEvents txtGPUpowertune As System.Windows.Forms.TextBox
    Friend WithEvents lblGPUpowertune As System.Windows.Forms.Label
    Friend WithEvents txtGPUmemory As System.Windows.Forms.TextBox
    Friend WithEvents lblGPUmemory As System.Windows.Forms.Label
    Friend WithEvents txtGPUstatus As System.Windows.Forms.TextBox
    Friend WithEvents lblGPUstatus As System.Windows.Forms.Label
    Friend WithEvents txtGPUtemp As System.Windows.Forms.TextBox
    Friend WithEvents lblGPUtemp As System.Windows.Forms.Label
    Friend WithEvents txtGPUactivity As System.Windows.Forms.TextBox
    Friend WithEvents lblGPUactivity As System.Windows.Forms.Label
    Friend WithEvents txtGPUintensity As System.Windows.Forms.TextBox
    Friend WithEvents lblGPUIntensity As System.Windows.Forms.Label
    Friend WithEvents txtGPUvoltage As System.Windows.Forms.TextBox
    Friend WithEvents lblGPUvoltage As System.Windows.Forms.Label
    Friend WithEvents txtGPUclock As System.Windows.Forms.TextBox
    Friend WithEvents lblGPUclock As System.Windows.Forms.Label
    Friend WithEvents cmdGPUenable As System.Windows.Forms.Button
    Friend WithEvents cmdGPUapply As System.Windows.Forms.Button
    Friend WithEvents cmdGPUrestart As System.Windows.Forms.Button
    Friend WithEvents txtRestartEveryXHours As System.Windows.Forms.TextBox
    Friend WithEvents lblRestartTimesPerDay As System.Windows.Forms.Label
    Friend WithEvents chkRestartEveryXHours As System.Windows.Forms.CheckBox
    Friend WithEvents grpCGMinerControl As System.Windows.Forms.GroupBox
    Friend WithEvents lblCGMinerStatus As System.Windows.Forms.Label
    ''' <summary>
    ''' One ToolTip component serves many controls: each control's text is registered with
    ''' SetToolTip(control, text). Passing Nothing or an empty string for a control removes its tip.
    ''' </summary>
    Friend WithEvents TTip As System.Windows.Forms.ToolTip
    Friend WithEvents cmdPause As System.Windows.Forms.Button
    Friend WithEvents tabAbout As System.Windows.Forms.TabPage
    Friend WithEvents picAboutLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    ''' <summary>
    ''' A LinkLabel only raises LinkClicked when clicked; opening a browser or changing the link's
    ''' Visited state happens only in the handler. lblUpdateURL, linkMapGPU and the other LinkLabels
    ''' declared here behave the same way.
    ''' </summary>
    Friend WithEvents lblURL As System.Windows.Forms.LinkLabel
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    ''' <summary>
    ''' This Chart comes from System.Windows.Forms.DataVisualization, so the project must reference
    ''' that assembly. Points added to a series stay in its Points collection until they are
    ''' removed, and each added point is kept and drawn.
    ''' </summary>
    Friend WithEvents chartHashRate As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents lblPrivilegeWarning As System.Windows.Forms.Label
    Friend WithEvents cboShowCGMiner As System.Windows.Forms.ComboBox
    Friend WithEvents lblRunCGMiner As System.Windows.Forms.Label
    Friend WithEvents chkMinimizeToTray As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A NotifyIcon shows in the notification area only while Visible is True and an Icon is set.
    ''' If the process ends without hiding or disposing it, the icon can linger in the tray until
    ''' the mouse passes over it.
    ''' </summary>
    Friend WithEvents TrayIcon As System.Windows.Forms.NotifyIcon
    ''' <summary>
    ''' Despite the tab prefix shared with the pages, tabStatistics is a TabControl, and so are
    ''' tabDevice, tabSubMonitor and TabControl1. SelectedTab and SelectedIndex on these report
    ''' which page is in front.
    ''' </summary>
    Friend WithEvents tabStatistics As System.Windows.Forms.TabControl
    Friend WithEvents tabReport As System.Windows.Forms.TabPage
    Friend WithEvents grpReport As System.Windows.Forms.GroupBox
    Friend WithEvents txtReport As System.Windows.Forms.TextBox
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOpenLogFile As System.Windows.Forms.Button
    Friend WithEvents cmdClearLogFile As System.Windows.Forms.Button
    Friend WithEvents lblUpdateCheck As System.Windows.Forms.Label
    Friend WithEvents tabRemote As System.Windows.Forms.TabPage
    Friend WithEvents cmdServerSend As System.Windows.Forms.Button
    Friend WithEvents txtSendData As System.Windows.Forms.TextBox
    Friend WithEvents lblSendMessage As System.Windows.Forms.Label
    Friend WithEvents txtServerPort As System.Windows.Forms.TextBox
    Friend WithEvents txtLocalIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtReceiveData As System.Windows.Forms.TextBox
    Friend WithEvents chkEnableRemoteMonitor As System.Windows.Forms.CheckBox
    Friend WithEvents lblConnectionCount As System.Windows.Forms.Label
    Friend WithEvents lblLocalIPAddress As System.Windows.Forms.Label
    Friend WithEvents grpRemoteInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lblPublicIPAddress As System.Windows.Forms.Label
    Friend WithEvents txtPublicIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblCGRemotePort As System.Windows.Forms.Label
    Friend WithEvents lblMinerName As System.Windows.Forms.Label
    Friend WithEvents txtMinerName As System.Windows.Forms.TextBox
    Friend WithEvents cmdGetPublicIP As System.Windows.Forms.Button
    Friend WithEvents cmdCheckUpdate As System.Windows.Forms.Button
    Friend WithEvents pnlUpdate As System.Windows.Forms.Panel
    Friend WithEvents lblUpdateURL As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUpdateVersion As System.Windows.Forms.Label
    Friend WithEvents lblPercentDiscarded As System.Windows.Forms.Label
    Friend WithEvents lblPercentStale As System.Windows.Forms.Label
    Friend WithEvents lblPercentRejected As System.Windows.Forms.Label
    Friend WithEvents lblPercentAccepted As System.Windows.Forms.Label
    Friend WithEvents cboHashrateCutoff As System.Windows.Forms.ComboBox
    Friend WithEvents chkRestartOnAPILoss As System.Windows.Forms.CheckBox
    Friend WithEvents txtCheckShareCountMinutes As System.Windows.Forms.TextBox
    Friend WithEvents chkRestartOnShareStop As System.Windows.Forms.CheckBox
    Friend WithEvents lblCheckShareCountMinutes As System.Windows.Forms.Label
    Friend WithEvents chkStartMinimized As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A Forms Timer's Interval is in milliseconds and must be greater than zero; setting zero or
    ''' less throws ArgumentOutOfRangeException. Like tmrWatch, this timer and the other timers
    ''' declared here stay idle until they are enabled.
    ''' </summary>
    Friend WithEvents tmrLoad As System.Windows.Forms.Timer
    Friend WithEvents chkFreezeReport As System.Windows.Forms.CheckBox
    Friend WithEvents tmrValidate As System.Windows.Forms.Timer
    Friend WithEvents txtStats_WorkUtility As System.Windows.Forms.TextBox
    Friend WithEvents lblWorkUtility As System.Windows.Forms.Label
    Friend WithEvents cmdTestASIC As System.Windows.Forms.Button
    Friend WithEvents cmdTestFPGA As System.Windows.Forms.Button
    Friend WithEvents cmdCopyReport As System.Windows.Forms.Button
    Friend WithEvents chkEnsureMinerRunning As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' tabGPU, tabFPGA and tabASIC are pages of this control. Removing a page from TabPages hides
    ''' it without disposing its child controls, which still exist and can be added back.
    ''' </summary>
    Friend WithEvents tabDevice As System.Windows.Forms.TabControl
    Friend WithEvents tabGPU As System.Windows.Forms.TabPage
    Friend WithEvents tabFPGA As System.Windows.Forms.TabPage
    Friend WithEvents tabASIC As System.Windows.Forms.TabPage
    Friend WithEvents lblUtilitySuffix As System.Windows.Forms.Label
    Friend WithEvents cmdManageProfiles As System.Windows.Forms.Button
    Friend WithEvents lblProfile As System.Windows.Forms.Label
    Friend WithEvents cboProfile As System.Windows.Forms.ComboBox
    Friend WithEvents grpActiveProfile As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOpenConfigFileNotepad As System.Windows.Forms.Button
    Friend WithEvents cmdOpenConfigFileEditor As System.Windows.Forms.Button
    Friend WithEvents cmdSaveReport As System.Windows.Forms.Button
    ''' <summary>
    ''' SaveFileDialog has OverwritePrompt True by default, so picking an existing file asks before
    ''' returning OK. It only returns a path; the write itself happens afterward, where it can still
    ''' fail with an IO exception.
    ''' </summary>
    Friend WithEvents saveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lblProfileMiner As System.Windows.Forms.Label
    Friend WithEvents cmdOpenDirectory As System.Windows.Forms.Button
    Friend WithEvents txtProfileMiner As System.Windows.Forms.TextBox
    Friend WithEvents cmdOpenConfigDirectory As System.Windows.Forms.Button
    Friend WithEvents txtProfileArguments As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtProfileConfigFile As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpSelectedProfile As System.Windows.Forms.GroupBox
    Friend WithEvents chkNoExitPrompt As System.Windows.Forms.CheckBox
    Friend WithEvents cmdClearLogText As System.Windows.Forms.Button
    Friend WithEvents lblGPUVoltageVolts As System.Windows.Forms.Label
    Friend WithEvents lblGPUMemoryMHz As System.Windows.Forms.Label
    Friend WithEvents lblGPUClockMhz As System.Windows.Forms.Label
    Friend WithEvents chkGPUFreeze As System.Windows.Forms.CheckBox
    Friend WithEvents chkLogShowDebug As System.Windows.Forms.CheckBox
    Friend WithEvents lblGPUFanRPM As System.Windows.Forms.Label
    Friend WithEvents lblCurrentActiveProfile As System.Windows.Forms.Label
    Friend WithEvents cmdCopyResultsToClipboard As System.Windows.Forms.Button
    Friend WithEvents cmdOpenBatCmdFileNotepad As System.Windows.Forms.Button
    Friend WithEvents cboShareCountType As System.Windows.Forms.ComboBox
    Friend WithEvents cboRestartSickDeadGPU As System.Windows.Forms.ComboBox
    Friend WithEvents lblSelectedProfileSettings As System.Windows.Forms.Label
    Friend WithEvents picGPUchipset As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A BackgroundWorker runs DoWork on a thread-pool thread. ProgressChanged and
    ''' RunWorkerCompleted are raised back on the thread that called RunWorkerAsync when that thread
    ''' has a synchronization context, as the UI thread does. Controls must not be touched from
    ''' DoWork, and an exception thrown there surfaces as e.Error in RunWorkerCompleted rather than
    ''' reaching the caller.
    ''' </summary>
    Friend WithEvents workerHardware As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' RunWorkerAsync throws InvalidOperationException while the same worker is still busy.
    ''' Starting a worker from a timer tick therefore depends on IsBusy being False at that moment.
    ''' </summary>
    Friend WithEvents tmrHardware As System.Windows.Forms.Timer
    Friend WithEvents lblWorkUtilitySuffix As System.Windows.Forms.Label
    ''' <summary>
    ''' RoundedGroupBox is a type of this project's CGWatcher namespace. As a WithEvents field, its
    ''' events bind through Handles exactly as a standard control's would.
    ''' </summary>
    Friend WithEvents rgbCurrentTotalHashrate As CGWatcher.RoundedGroupBox
    Friend WithEvents lblStats_HashRate As System.Windows.Forms.Label
    Friend WithEvents rgbAverageTotalHashrate As CGWatcher.RoundedGroupBox
    Friend WithEvents lblStats_HashRateAverage As System.Windows.Forms.Label
    Friend WithEvents rgbCurrentDeviceHashrate As CGWatcher.RoundedGroupBox
    Friend WithEvents lblGPU5sHash As System.Windows.Forms.Label
    Friend WithEvents grpAverageDeviceHashrate As CGWatcher.RoundedGroupBox
    Friend WithEvents lblGPUavgHash As System.Windows.Forms.Label
    Friend WithEvents picOverheatProtection As System.Windows.Forms.PictureBox
    Friend WithEvents rgbStatus As CGWatcher.RoundedGroupBox
    Friend WithEvents lblStats_Profile As System.Windows.Forms.Label
    Friend WithEvents picStatusName As System.Windows.Forms.PictureBox
    Friend WithEvents picAboutName As System.Windows.Forms.PictureBox
    Friend WithEvents lblToChangePoolSettings As System.Windows.Forms.Label
    Friend WithEvents tabSchedule As System.Windows.Forms.TabPage
    ''' <summary>
    ''' ProgressBar.Value must lie within Minimum..Maximum (0..100 unless changed). A value outside
    ''' that range throws ArgumentOutOfRangeException, so a percentage above 100 has to be capped
    ''' before it is assigned.
    ''' </summary>
    Friend WithEvents pbGPUActivity As System.Windows.Forms.ProgressBar
    Friend WithEvents lblGPUActivityPercent As System.Windows.Forms.Label
    ''' <summary>
    ''' TrackBar.Value is likewise limited to Minimum..Maximum and throws
    ''' ArgumentOutOfRangeException outside it. Setting Value in code also raises ValueChanged, the
    ''' same as a user dragging the slider.
    ''' </summary>
    Friend WithEvents tbGPUFanPercent As System.Windows.Forms.TrackBar
    Friend WithEvents lblGPUFanPercentValue As System.Windows.Forms.Label
    Friend WithEvents picHardware As System.Windows.Forms.PictureBox
    Friend WithEvents picMonitor As System.Windows.Forms.PictureBox
    Friend WithEvents linkMapGPU As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdCredits As System.Windows.Forms.Button
    Friend WithEvents chkOverrideAPIPort As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOpenMinerLog As System.Windows.Forms.Button
    Friend WithEvents cmdCancelStart As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFPGACount As System.Windows.Forms.TextBox
    Friend WithEvents lblFPGACount As System.Windows.Forms.Label
    Friend WithEvents panelFPGA As System.Windows.Forms.Panel
    ''' <summary>
    ''' A TableLayoutPanel places children by cell through Controls.Add(control, column, row). Rows
    ''' or columns added at run time need matching RowStyles or ColumnStyles entries, or their sizes
    ''' fall back to the panel's defaults.
    ''' </summary>
    Friend WithEvents tableFPGA As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtASICCount As System.Windows.Forms.TextBox
    Friend WithEvents lblASICCount As System.Windows.Forms.Label
    Friend WithEvents panelASIC As System.Windows.Forms.Panel
    Friend WithEvents tableASIC As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblFPGA As System.Windows.Forms.Label
    Friend WithEvents lblASIC As System.Windows.Forms.Label
    Friend WithEvents lblPercentHardwareErrors As System.Windows.Forms.Label
    Friend WithEvents chkEnableOverheatProtection As System.Windows.Forms.CheckBox
    Friend WithEvents panelDeviceDetail As System.Windows.Forms.Panel
    Friend WithEvents lblDeviceFullName As System.Windows.Forms.Label
    Friend WithEvents lblDeviceItemName As System.Windows.Forms.Label
    Friend WithEvents txtDeviceDetails As System.Windows.Forms.TextBox
    Friend WithEvents cmdDeviceIdentify As System.Windows.Forms.Button
    Friend WithEvents cmdDeviceEnable As System.Windows.Forms.Button
    Friend WithEvents txtDeviceStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblDeviceStatus As System.Windows.Forms.Label
    Friend WithEvents txtDeviceBaud As System.Windows.Forms.TextBox
    Friend WithEvents txtDeviceTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lblDeviceBaud As System.Windows.Forms.Label
    Friend WithEvents txtDeviceHardwareErrors As System.Windows.Forms.TextBox
    Friend WithEvents txtDeviceUtility As System.Windows.Forms.TextBox
    Friend WithEvents lblDeviceHardwareErrors As System.Windows.Forms.Label
    Friend WithEvents lblDeviceUtility As System.Windows.Forms.Label
    Friend WithEvents lblDevicePath As System.Windows.Forms.Label
    Friend WithEvents txtDeviceRejected As System.Windows.Forms.TextBox
    Friend WithEvents txtDeviceAccepted As System.Windows.Forms.TextBox
    Friend WithEvents lblDeviceRejected As System.Windows.Forms.Label
    Friend WithEvents lblDeviceAccepted As System.Windows.Forms.Label
    Friend WithEvents lblDeviceTemperature As System.Windows.Forms.Label
    Friend WithEvents rgbDeviceCurrentHashrate As CGWatcher.RoundedGroupBox
    Friend WithEvents lblDeviceCurrentHashrate As System.Windows.Forms.Label
    Friend WithEvents rgbDeviceAverageHashrate As CGWatcher.RoundedGroupBox
    Friend WithEvents lblDeviceAverageHashrate As System.Windows.Forms.Label
    Friend WithEvents lblDeviceHardwareErrorsPercent As System.Windows.Forms.Label
    Friend WithEvents lblDeviceRejectedPercent As System.Windows.Forms.Label
    Friend WithEvents lblDeviceAcceptedPercent As System.Windows.Forms.Label
    Friend WithEvents linkEditDevice As System.Windows.Forms.LinkLabel
    Friend WithEvents lblDeviceUtilitySuffix As System.Windows.Forms.Label
    Friend WithEvents cmdFreezeDevice As System.Windows.Forms.Button
    Friend WithEvents lblCloseDeviceDetail As System.Windows.Forms.Label
    Friend WithEvents lblSmallFont As System.Windows.Forms.Label
    Friend WithEvents lblDeviceBaudSuffix As System.Windows.Forms.Label
    Friend WithEvents lblSaveSettingsNote As System.Windows.Forms.Label
    Friend WithEvents rgbAlert As CGWatcher.RoundedGroupBox
    Friend WithEvents lblAlert As System.Windows.Forms.Label
    Friend WithEvents tmrUI As System.Windows.Forms.Timer
    Friend WithEvents chkAutoUpdateCheck As System.Windows.Forms.CheckBox
    Friend WithEvents tmrHourly As System.Windows.Forms.Timer
    Friend WithEvents cmdDonate As System.Windows.Forms.Button
    Friend WithEvents grpIdleIntensity As System.Windows.Forms.GroupBox
    Friend WithEvents lblAdjustIdleIntensityNote As System.Windows.Forms.Label
    Friend WithEvents txtIdleMinutes As System.Windows.Forms.TextBox
    Friend WithEvents lblAdjustIntensityLabel1 As System.Windows.Forms.Label
    Friend WithEvents txtIdleIntensityValue As System.Windows.Forms.TextBox
    Friend WithEvents chkAdjustIdleIntensity As System.Windows.Forms.CheckBox
    Friend WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents lblCloseAlert As System.Windows.Forms.Label
    Friend WithEvents chkHideNotifications As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCreateDebugReport As System.Windows.Forms.Button
    Friend WithEvents lblPoolsNote As System.Windows.Forms.Label
    Friend WithEvents grpDonationMining As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDonationMining As System.Windows.Forms.Button
    Friend WithEvents cboDonationMining As System.Windows.Forms.ComboBox
    Friend WithEvents lblDonationMiningHoursPer As System.Windows.Forms.Label
    Friend WithEvents txtDonationMiningHours As System.Windows.Forms.TextBox
    Friend WithEvents chkDonationMining As System.Windows.Forms.CheckBox
    Friend WithEvents lblDonationMining As System.Windows.Forms.Label
    Friend WithEvents chkDonationMiningStartMiner As System.Windows.Forms.CheckBox
    Friend WithEvents tmrAutoLaunch As System.Windows.Forms.Timer
    Friend WithEvents cmdResetLinkedMiner As System.Windows.Forms.Button
    ''' <summary>
    ''' Each BackgroundWorker runs independently, so several can be in DoWork at the same time. Any
    ''' field they all read or write is then shared across threads without the UI thread's ordering.
    ''' </summary>
    Friend WithEvents workerRemote As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmdAdvancedScheduler As System.Windows.Forms.Button
    Friend WithEvents panelSchedule As System.Windows.Forms.Panel
    Friend WithEvents tableSchedule As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblScheduleMessage As System.Windows.Forms.Label
    Friend WithEvents lblMonitorScheduleReminder As System.Windows.Forms.Label
    Friend WithEvents lblMinerInfoInstructions As System.Windows.Forms.Label
    Friend WithEvents workerCoins As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtProfileCoin As System.Windows.Forms.TextBox
    Friend WithEvents lblProfileCoin As System.Windows.Forms.Label
    Friend WithEvents cmdProfitability As System.Windows.Forms.Button
    Friend WithEvents lblNow As System.Windows.Forms.Label
    Friend WithEvents workerSecond As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Unlike AutoVerbMenu, a ContextMenuStrip not assigned to any control appears only when code
    ''' calls Show, for example positioned beside cmdTools. Its items raise Click through the menu*
    ''' fields.
    ''' </summary>
    Friend WithEvents menuTools As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menuConfigFileEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuCoinProfitability As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuGPUMap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdTools As System.Windows.Forms.Button
    Friend WithEvents workerUpdate As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmdRefreshSchedule As System.Windows.Forms.Button
    Friend WithEvents menuProfileManager As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblPortForwardNote As System.Windows.Forms.Label
    Friend WithEvents picCGRemote As System.Windows.Forms.PictureBox
    Friend WithEvents chkAutoUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents lblDontChangeFor As System.Windows.Forms.Label
    Friend WithEvents lblIf As System.Windows.Forms.Label
    Friend WithEvents cboRestartShareTotals As System.Windows.Forms.ComboBox
    Friend WithEvents lblCutoffScrypt As System.Windows.Forms.Label
    Friend WithEvents lblCutoffSHA256 As System.Windows.Forms.Label
    Friend WithEvents cboHashrateCutoffScrypt As System.Windows.Forms.ComboBox
    Friend WithEvents txtHashrateCutoffScrypt As System.Windows.Forms.TextBox
    Friend WithEvents menuVariables As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblNewBlockAverage As System.Windows.Forms.Label
    Friend WithEvents lblFoundBlockAverage As System.Windows.Forms.Label
    Friend WithEvents linkHideDevice As System.Windows.Forms.LinkLabel
    Friend WithEvents lblPoolsProfile As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal, so using it where an Integer is expected needs a
    ''' conversion. If it has Increment 1 and DecimalPlaces 0, the value can still only be a whole
    ''' number within Minimum..Maximum.
    ''' </summary>
    Friend WithEvents nudStartFailuresBeforeTakingAction As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpStartFailures As System.Windows.Forms.GroupBox
    Friend WithEvents cboFailedStartAction As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents nudScheduledActionFailThreshold As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblScheduledActionFailThreshold As System.Windows.Forms.Label
    Friend WithEvents menuCoins As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdUPnPPortMap As System.Windows.Forms.Button
    Friend WithEvents cmdShowUPnPMaps As System.Windows.Forms.Button
    Friend WithEvents cmdClearUPnPMaps As System.Windows.Forms.Button
    ''' <summary>
    ''' RadioButtons with AutoCheck on clear each other only within the same parent container.
    ''' optDiffActualShares and optDiff1Shares, like optAutoRunAllUsers and optAutoRunCurrentUser,
    ''' must share a parent to act as one choice.
    ''' </summary>
    Friend WithEvents optDiffActualShares As System.Windows.Forms.RadioButton
    Friend WithEvents optDiff1Shares As System.Windows.Forms.RadioButton
    Friend WithEvents lblShareCountDiff As System.Windows.Forms.Label
    Friend WithEvents cmdRemoteSettings As System.Windows.Forms.Button
    Friend WithEvents grpUPnPMapping As System.Windows.Forms.GroupBox
    Friend WithEvents grpRemoteSettings As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A PictureBox raises Click like a button but cannot take focus by Tab or respond to the
    ''' keyboard. An action wired to its Click is therefore reachable only by mouse.
    ''' </summary>
    Friend WithEvents picCloseBrowser As System.Windows.Forms.PictureBox
    Friend WithEvents panelBrowser As System.Windows.Forms.Panel
    Friend WithEvents workerBrowser As System.ComponentModel.BackgroundWorker
    Friend WithEvents workerStats As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmrHideAd As System.Windows.Forms.Timer
    Friend WithEvents tmrMinute As System.Windows.Forms.Timer
    Friend WithEvents tabSubMonitor As System.Windows.Forms.TabControl
    Friend WithEvents tabMonitor1 As System.Windows.Forms.TabPage
    Friend WithEvents tabMonitorOther As System.Windows.Forms.TabPage
    Friend WithEvents grpOverheatProtection As System.Windows.Forms.GroupBox
    Friend WithEvents chkRestartOnLowDeviceCount As System.Windows.Forms.CheckBox
    Friend WithEvents lblMonitorDevices As System.Windows.Forms.Label
    Friend WithEvents nudLowDeviceCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblOverheatProtection As System.Windows.Forms.Label
    Friend WithEvents lblStartMinerFailures As System.Windows.Forms.Label
    Friend WithEvents chkRestartOnKillFails As System.Windows.Forms.CheckBox
    Friend WithEvents nudKillFailCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblKillFailTimes As System.Windows.Forms.Label
    Friend WithEvents lblTimePerShare As System.Windows.Forms.Label
    Friend WithEvents lblElapsedMiningTime As System.Windows.Forms.Label
    Friend WithEvents linkEditCustomValue As System.Windows.Forms.LinkLabel
    Friend WithEvents cboDebug As System.Windows.Forms.ComboBox
    Friend WithEvents cmdRunDebug As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tabMonitorOverheat As System.Windows.Forms.TabPage
    Friend WithEvents grpContinuousMining As System.Windows.Forms.GroupBox
    Friend WithEvents chkEnsureWindowsStartup As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents nudAutoLaunchDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpMinerControls As System.Windows.Forms.GroupBox
    Friend WithEvents lblMinerControlStatus As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents pageProfiles As System.Windows.Forms.TabPage
    Friend WithEvents pageDisplay As System.Windows.Forms.TabPage
    Friend WithEvents pageData As System.Windows.Forms.TabPage
    Friend WithEvents pageMiner As System.Windows.Forms.TabPage
    Friend WithEvents pageCGWatcher As System.Windows.Forms.TabPage
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtMinerPort As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pageUpdates As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdBrowseVariablesDataPath As System.Windows.Forms.Button
    Friend WithEvents txtVariableDataPath As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmdBrowseProfileDataPath As System.Windows.Forms.Button
    Friend WithEvents txtProfileDataPath As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents grpData As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A CheckedListBox keeps checks (CheckedItems, GetItemChecked) separate from selection
    ''' (SelectedItems). With CheckOnClick False, the default, the first click selects an item and a
    ''' second click toggles its check.
    ''' </summary>
    Friend WithEvents lstOutputFields As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdBrowseOutputPath As System.Windows.Forms.Button
    Friend WithEvents txtOutputPath As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtOutputDelimiter As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents nudOutputInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkOutputData As System.Windows.Forms.CheckBox
    Friend WithEvents pageStorage As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The FolderBrowserDialog returns the chosen folder in SelectedPath only when ShowDialog
    ''' returns OK. It chooses an existing folder and does not create or check write access to it.
    ''' </summary>
    Friend WithEvents folderSelect As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents chkStartMinerThreshold As System.Windows.Forms.CheckBox
    Friend WithEvents nudMinerStartThreshold As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkKillMinerOnRestart As System.Windows.Forms.CheckBox
    Friend WithEvents lblMainCoin As System.Windows.Forms.Label
    Friend WithEvents panelStatus As System.Windows.Forms.Panel
    Friend WithEvents lblMainPool As System.Windows.Forms.Label
    Friend WithEvents rgbMain As CGWatcher.RoundedGroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents optAutoRunAllUsers As System.Windows.Forms.RadioButton
    Friend WithEvents optAutoRunCurrentUser As System.Windows.Forms.RadioButton
    Friend WithEvents chkSwitchProfileWithoutRestart As System.Windows.Forms.CheckBox
    Friend WithEvents lblBeta As System.Windows.Forms.Label
    Friend WithEvents chkAlwaysKillMiner As System.Windows.Forms.CheckBox
    Friend WithEvents cboStartupMethod As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblDataNote As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lblDataInstruction As System.Windows.Forms.Label
    Friend WithEvents txtCGWatcherPath As System.Windows.Forms.TextBox
    Friend WithEvents cboHashrateRestartItem As System.Windows.Forms.ComboBox
    Friend WithEvents lblStartupDelay As System.Windows.Forms.Label
    Friend WithEvents lblStartupDelaySeconds As System.Windows.Forms.Label
    Friend WithEvents nudStartupDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkIncludeBetaBuilds As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' A Const without an access modifier in a class is Private, and its value is fixed at compile
    ''' time. Branches testing SHOW_TIME always take the True path until the constant is edited and
    ''' the code is rebuilt.
    ''' </summary>
    Const SHOW_TIME As Boolean = True

    'Form Positioning
    Private mvarPositionX As Integer
    Private mvarPositionY As Integer

    'Miner API
    Private blnLoadingPoolData As Boolean
    Private blnStartMiner As Boolean
    'User Modified non-custom profile values on GPUs
    Private blnUserModifiedFanSpeed As Boolean
    Private blnUserModifiedVoltage As Boolean
    Private blnUserModifiedEngine As Boolean
    Private blnUserModifiedMemory As Boolean
    Private blnUserModifiedFanPercent As Boolean
    ''' <summary>
    ''' Like the flags above, these three startup options start False, so each has to be set
    ''' explicitly for its behaviour to be turned on.
    ''' </summary>
    Private blnShowProfileManagerOnStart As Boolean
    Private blnStartMinimized As Boolean
    Private blnLaunchMinerOnStart As Boolean
    ''' <summary>
    ''' Starts as an empty string, not Nothing: LoadCGWatcher reads its .Length, and .Length on
    ''' Nothing throws NullReferenceException.
    ''' </summary>
    Private strActivateProfileOnLaunch As String = ""
    ''' <summary>
    ''' An Int32 field starts at 0, which is the value present whenever nothing has assigned a port
    ''' override.
    ''' </summary>
    Private intOverrideAPIPortByCommand As Int32

    'Display
    Private mvarDisplayedDevice As Integer

    ''' <summary>
    ''' Being Friend and not ReadOnly, IsClosing can be set from any code in the assembly, including
    ''' handlers of the BackgroundWorkers declared above. It carries no locking of its own.
    ''' </summary>
    Friend IsClosing As Boolean

    ''' <summary>
    ''' TimerAction holds UITimerAction's default value until something assigns it, and as a Friend
    ''' field it can be changed from anywhere in the assembly.
    ''' </summary>
    Friend TimerAction As UITimerAction

    ''' <summary>
    ''' Starts False and stays so until code sets it, letting one toggle record whether a text-size
    ''' change has already been made.
    ''' </summary>
    Private blnTextSizeIncreased As Boolean

    'Prevent certain actions until window has been loaded and displayed
    Private blnWindowHasBeenShown As Boolean

    ''' <summary>
    ''' A DateTime field starts at DateTime.MinValue. Any elapsed-time comparison against it, such
    ''' as Now minus this value, reads as very long ago until the first real time is stored.
    ''' </summary>
    Private mvarLastTimeUserSelectedPool As DateTime

End Class
