Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeMonitorDeviceTabs()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        '
        'chkRestartEveryXHours
        '
        Me.chkRestartEveryXHours.Location = New System.Drawing.Point(20, 147)
        Me.chkRestartEveryXHours.Name = "chkRestartEveryXHours"
        Me.chkRestartEveryXHours.Size = New System.Drawing.Size(278, 17)
        Me.chkRestartEveryXHours.TabIndex = 10
        Me.chkRestartEveryXHours.Text = "Restart miner every: (hours of continuous mining)"
        Me.TTip.SetToolTip(Me.chkRestartEveryXHours, resources.GetString("chkRestartEveryXHours.ToolTip"))
        Me.chkRestartEveryXHours.UseVisualStyleBackColor = True
        '
        'chkRestartOnLowHashrate
        '
        Me.chkRestartOnLowHashrate.AccessibleDescription = "Restart miner if total hashrate falls below a specified value"
        Me.chkRestartOnLowHashrate.AccessibleName = "Restart on low hashrate"
        Me.chkRestartOnLowHashrate.AutoSize = True
        Me.chkRestartOnLowHashrate.Enabled = False
        Me.chkRestartOnLowHashrate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkRestartOnLowHashrate.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRestartOnLowHashrate.ForeColor = System.Drawing.Color.Black
        Me.chkRestartOnLowHashrate.Location = New System.Drawing.Point(19, 94)
        Me.chkRestartOnLowHashrate.Name = "chkRestartOnLowHashrate"
        Me.chkRestartOnLowHashrate.Size = New System.Drawing.Size(291, 17)
        Me.chkRestartOnLowHashrate.TabIndex = 5
        Me.chkRestartOnLowHashrate.Text = "Restart                             if total hashrate falls below:"
        Me.TTip.SetToolTip(Me.chkRestartOnLowHashrate, resources.GetString("chkRestartOnLowHashrate.ToolTip"))
        Me.chkRestartOnLowHashrate.UseVisualStyleBackColor = True
        '
        'chkRestartSickDeadGPUs
        '
        Me.chkRestartSickDeadGPUs.AccessibleDescription = "Automatically restart miner when sick or dead devices are detected"
        Me.chkRestartSickDeadGPUs.AccessibleName = "Automatically restart miner on sick or dead devices"
        Me.chkRestartSickDeadGPUs.AutoSize = True
        Me.chkRestartSickDeadGPUs.Enabled = False
        Me.chkRestartSickDeadGPUs.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkRestartSickDeadGPUs.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRestartSickDeadGPUs.ForeColor = System.Drawing.Color.Black
        Me.chkRestartSickDeadGPUs.Location = New System.Drawing.Point(20, 229)
        Me.chkRestartSickDeadGPUs.Name = "chkRestartSickDeadGPUs"
        Me.chkRestartSickDeadGPUs.Size = New System.Drawing.Size(351, 17)
        Me.chkRestartSickDeadGPUs.TabIndex = 16
        Me.chkRestartSickDeadGPUs.Text = "Restart                              when sick or dead devices are detected"
        Me.TTip.SetToolTip(Me.chkRestartSickDeadGPUs, resources.GetString("chkRestartSickDeadGPUs.ToolTip"))
        Me.chkRestartSickDeadGPUs.UseVisualStyleBackColor = True
        '
        'chkEnableMonitor
        '
        Me.chkEnableMonitor.AccessibleDescription = "Enable or disable Monitor"
        Me.chkEnableMonitor.AccessibleName = "Enable or disable Monitor"
        Me.chkEnableMonitor.AutoSize = True
        Me.chkEnableMonitor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkEnableMonitor.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableMonitor.ForeColor = System.Drawing.Color.Black
        Me.chkEnableMonitor.Location = New System.Drawing.Point(19, 66)
        Me.chkEnableMonitor.Name = "chkEnableMonitor"
        Me.chkEnableMonitor.Size = New System.Drawing.Size(299, 17)
        Me.chkEnableMonitor.TabIndex = 3
        Me.chkEnableMonitor.Text = "Enable Monitor, refresh and check miner status every:"
        Me.TTip.SetToolTip(Me.chkEnableMonitor, resources.GetString("chkEnableMonitor.ToolTip"))
        Me.chkEnableMonitor.UseVisualStyleBackColor = True
        '
        'lblRestartTimesPerDay
        '
        Me.lblRestartTimesPerDay.AutoSize = True
        Me.lblRestartTimesPerDay.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRestartTimesPerDay.Location = New System.Drawing.Point(434, 149)
        Me.lblRestartTimesPerDay.Name = "lblRestartTimesPerDay"
        Me.lblRestartTimesPerDay.Size = New System.Drawing.Size(43, 13)
        Me.lblRestartTimesPerDay.TabIndex = 42
        Me.lblRestartTimesPerDay.Text = "hour(s)"
        '
        'lblMonitoringDescription
        '
        Me.lblMonitoringDescription.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMonitoringDescription.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblMonitoringDescription.Location = New System.Drawing.Point(14, 24)
        Me.lblMonitoringDescription.Name = "lblMonitoringDescription"
        Me.lblMonitoringDescription.Size = New System.Drawing.Size(495, 34)
        Me.lblMonitoringDescription.TabIndex = 3
        Me.lblMonitoringDescription.Text = "Monitor must be enabled to use the options below and to automatically refresh min" & _
    "ing data. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "*These options require API access and apply to al" & _
    "l profiles."
        '
        'lblSeconds
        '
        Me.lblSeconds.AutoSize = True
        Me.lblSeconds.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSeconds.Location = New System.Drawing.Point(433, 68)
        Me.lblSeconds.Name = "lblSeconds"
        Me.lblSeconds.Size = New System.Drawing.Size(55, 13)
        Me.lblSeconds.TabIndex = 38
        Me.lblSeconds.Text = "second(s)"
        '
        'tabMonitorOverheat
        '
        Me.tabMonitorOverheat.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabMonitorOverheat.Controls.Add(Me.grpOverheatProtection)
        Me.tabMonitorOverheat.Location = New System.Drawing.Point(4, 22)
        Me.tabMonitorOverheat.Name = "tabMonitorOverheat"
        Me.tabMonitorOverheat.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMonitorOverheat.Size = New System.Drawing.Size(541, 429)
        Me.tabMonitorOverheat.TabIndex = 2
        Me.tabMonitorOverheat.Text = "Overheat Protection"
        '
        'grpOverheatProtection
        '
        Me.grpOverheatProtection.Controls.Add(Me.lblOverheatProtection)
        Me.grpOverheatProtection.Controls.Add(Me.chkEnableOverheatProtection)
        Me.grpOverheatProtection.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpOverheatProtection.Location = New System.Drawing.Point(10, 10)
        Me.grpOverheatProtection.Name = "grpOverheatProtection"
        Me.grpOverheatProtection.Size = New System.Drawing.Size(521, 137)
        Me.grpOverheatProtection.TabIndex = 78
        Me.grpOverheatProtection.TabStop = False
        Me.grpOverheatProtection.Text = "Overheat Protection"
        '
        'lblOverheatProtection
        '
        Me.lblOverheatProtection.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOverheatProtection.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblOverheatProtection.Location = New System.Drawing.Point(17, 18)
        Me.lblOverheatProtection.Name = "lblOverheatProtection"
        Me.lblOverheatProtection.Size = New System.Drawing.Size(495, 54)
        Me.lblOverheatProtection.TabIndex = 26
        Me.lblOverheatProtection.Text = resources.GetString("lblOverheatProtection.Text")
        '
        'chkEnableOverheatProtection
        '
        Me.chkEnableOverheatProtection.AutoSize = True
        Me.chkEnableOverheatProtection.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkEnableOverheatProtection.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableOverheatProtection.ForeColor = System.Drawing.Color.Black
        Me.chkEnableOverheatProtection.Location = New System.Drawing.Point(81, 91)
        Me.chkEnableOverheatProtection.Name = "chkEnableOverheatProtection"
        Me.chkEnableOverheatProtection.Size = New System.Drawing.Size(353, 17)
        Me.chkEnableOverheatProtection.TabIndex = 25
        Me.chkEnableOverheatProtection.Text = "Enable overheat protection for GPUs not protected by the miner"
        Me.TTip.SetToolTip(Me.chkEnableOverheatProtection, resources.GetString("chkEnableOverheatProtection.ToolTip"))
        Me.chkEnableOverheatProtection.UseVisualStyleBackColor = True
        '
        'tabMonitorOther
        '
        Me.tabMonitorOther.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabMonitorOther.Controls.Add(Me.grpContinuousMining)
        Me.tabMonitorOther.Controls.Add(Me.grpStartFailures)
        Me.tabMonitorOther.Location = New System.Drawing.Point(4, 22)
        Me.tabMonitorOther.Name = "tabMonitorOther"
        Me.tabMonitorOther.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMonitorOther.Size = New System.Drawing.Size(541, 429)
        Me.tabMonitorOther.TabIndex = 1
        Me.tabMonitorOther.Text = "Other"
        '
        'grpContinuousMining
        '
        Me.grpContinuousMining.Controls.Add(Me.chkEnsureWindowsStartup)
        Me.grpContinuousMining.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpContinuousMining.Location = New System.Drawing.Point(10, 267)
        Me.grpContinuousMining.Name = "grpContinuousMining"
        Me.grpContinuousMining.Size = New System.Drawing.Size(521, 151)
        Me.grpContinuousMining.TabIndex = 78
        Me.grpContinuousMining.TabStop = False
        Me.grpContinuousMining.Text = "Continuous Mining"
        '
        'chkEnsureWindowsStartup
        '
        Me.chkEnsureWindowsStartup.AutoSize = True
        Me.chkEnsureWindowsStartup.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkEnsureWindowsStartup.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnsureWindowsStartup.ForeColor = System.Drawing.Color.Black
        Me.chkEnsureWindowsStartup.Location = New System.Drawing.Point(22, 29)
        Me.chkEnsureWindowsStartup.Name = "chkEnsureWindowsStartup"
        Me.chkEnsureWindowsStartup.Size = New System.Drawing.Size(344, 17)
        Me.chkEnsureWindowsStartup.TabIndex = 30
        Me.chkEnsureWindowsStartup.Text = "Ensure mining resumes after CGWatcher restarts the computer"
        Me.TTip.SetToolTip(Me.chkEnsureWindowsStartup, resources.GetString("chkEnsureWindowsStartup.ToolTip"))
        Me.chkEnsureWindowsStartup.UseVisualStyleBackColor = True
        '
        'grpStartFailures
        '
        Me.grpStartFailures.Controls.Add(Me.Label17)
        Me.grpStartFailures.Controls.Add(Me.chkStartMinerThreshold)
        Me.grpStartFailures.Controls.Add(Me.nudMinerStartThreshold)
        Me.grpStartFailures.Controls.Add(Me.lblKillFailTimes)
        Me.grpStartFailures.Controls.Add(Me.chkRestartOnKillFails)
        Me.grpStartFailures.Controls.Add(Me.nudKillFailCount)
        Me.grpStartFailures.Controls.Add(Me.lblStartMinerFailures)
        Me.grpStartFailures.Controls.Add(Me.nudScheduledActionFailThreshold)
        Me.grpStartFailures.Controls.Add(Me.lblScheduledActionFailThreshold)
        Me.grpStartFailures.Controls.Add(Me.cboFailedStartAction)
        Me.grpStartFailures.Controls.Add(Me.Label7)
        Me.grpStartFailures.Controls.Add(Me.nudStartFailuresBeforeTakingAction)
        Me.grpStartFailures.Controls.Add(Me.Label6)
        Me.grpStartFailures.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpStartFailures.Location = New System.Drawing.Point(10, 10)
        Me.grpStartFailures.Name = "grpStartFailures"
        Me.grpStartFailures.Size = New System.Drawing.Size(521, 251)
        Me.grpStartFailures.TabIndex = 77
        Me.grpStartFailures.TabStop = False
        Me.grpStartFailures.Text = "Failure Handling"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(462, 82)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(55, 13)
        Me.Label17.TabIndex = 85
        Me.Label17.Text = "second(s)"
        '
        'chkStartMinerThreshold
        '
        Me.chkStartMinerThreshold.AutoSize = True
        Me.chkStartMinerThreshold.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkStartMinerThreshold.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStartMinerThreshold.ForeColor = System.Drawing.Color.Black
        Me.chkStartMinerThreshold.Location = New System.Drawing.Point(22, 78)
        Me.chkStartMinerThreshold.Name = "chkStartMinerThreshold"
        Me.chkStartMinerThreshold.Size = New System.Drawing.Size(301, 17)
        Me.chkStartMinerThreshold.TabIndex = 83
        Me.chkStartMinerThreshold.Text = "Kill miner and try again if mining hasn't started within"
        Me.TTip.SetToolTip(Me.chkStartMinerThreshold, "If the miner hasn't started mining within this number of seconds" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "after being launched, CGWatcher will kill " & _
        "the miner process and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "re-launch the miner to try again.")
        Me.chkStartMinerThreshold.UseVisualStyleBackColor = True
        '
        'nudMinerStartThreshold
        '
        Me.nudMinerStartThreshold.BackColor = System.Drawing.Color.White
        Me.nudMinerStartThreshold.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudMinerStartThreshold.ForeColor = System.Drawing.Color.Black
        Me.nudMinerStartThreshold.Location = New System.Drawing.Point(392, 74)
        Me.nudMinerStartThreshold.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nudMinerStartThreshold.Minimum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudMinerStartThreshold.Name = "nudMinerStartThreshold"
        Me.nudMinerStartThreshold.Size = New System.Drawing.Size(64, 22)
        Me.nudMinerStartThreshold.TabIndex = 84
        Me.nudMinerStartThreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.nudMinerStartThreshold, "If the miner hasn't started mining within this number of seconds" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "after being launched, CGWatcher will kill " & _
        "the miner process and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "re-launch the miner to try again.")
        Me.nudMinerStartThreshold.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'lblKillFailTimes
        '
        Me.lblKillFailTimes.AutoSize = True
        Me.lblKillFailTimes.BackColor = System.Drawing.Color.Transparent
        Me.lblKillFailTimes.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKillFailTimes.ForeColor = System.Drawing.Color.Black
        Me.lblKillFailTimes.Location = New System.Drawing.Point(462, 191)
        Me.lblKillFailTimes.Name = "lblKillFailTimes"
        Me.lblKillFailTimes.Size = New System.Drawing.Size(40, 13)
        Me.lblKillFailTimes.TabIndex = 82
        Me.lblKillFailTimes.Text = "time(s)"
        Me.lblKillFailTimes.Visible = False
        '
        'chkRestartOnKillFails
        '
        Me.chkRestartOnKillFails.AutoSize = True
        Me.chkRestartOnKillFails.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkRestartOnKillFails.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRestartOnKillFails.ForeColor = System.Drawing.Color.Black
        Me.chkRestartOnKillFails.Location = New System.Drawing.Point(22, 187)
        Me.chkRestartOnKillFails.Name = "chkRestartOnKillFails"
        Me.chkRestartOnKillFails.Size = New System.Drawing.Size(325, 17)
        Me.chkRestartOnKillFails.TabIndex = 29
        Me.chkRestartOnKillFails.Text = "Restart computer if unable to kill previous miner processes"
        Me.TTip.SetToolTip(Me.chkRestartOnKillFails, resources.GetString("chkRestartOnKillFails.ToolTip"))
        Me.chkRestartOnKillFails.UseVisualStyleBackColor = True
        '
        'nudKillFailCount
        '
        Me.nudKillFailCount.BackColor = System.Drawing.Color.White
        Me.nudKillFailCount.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudKillFailCount.ForeColor = System.Drawing.Color.Black
        Me.nudKillFailCount.Location = New System.Drawing.Point(392, 183)
        Me.nudKillFailCount.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nudKillFailCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudKillFailCount.Name = "nudKillFailCount"
        Me.nudKillFailCount.Size = New System.Drawing.Size(64, 22)
        Me.nudKillFailCount.TabIndex = 30
        Me.nudKillFailCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.nudKillFailCount, resources.GetString("nudKillFailCount.ToolTip"))
        Me.nudKillFailCount.Value = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudKillFailCount.Visible = False
        '
        'lblStartMinerFailures
        '
        Me.lblStartMinerFailures.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartMinerFailures.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblStartMinerFailures.Location = New System.Drawing.Point(17, 24)
        Me.lblStartMinerFailures.Name = "lblStartMinerFailures"
        Me.lblStartMinerFailures.Size = New System.Drawing.Size(495, 48)
        Me.lblStartMinerFailures.TabIndex = 81
        Me.lblStartMinerFailures.Text = resources.GetString("lblStartMinerFailures.Text")
        '
        'nudScheduledActionFailThreshold
        '
        Me.nudScheduledActionFailThreshold.BackColor = System.Drawing.Color.White
        Me.nudScheduledActionFailThreshold.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudScheduledActionFailThreshold.ForeColor = System.Drawing.Color.Black
        Me.nudScheduledActionFailThreshold.Location = New System.Drawing.Point(392, 155)
        Me.nudScheduledActionFailThreshold.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudScheduledActionFailThreshold.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudScheduledActionFailThreshold.Name = "nudScheduledActionFailThreshold"
        Me.nudScheduledActionFailThreshold.Size = New System.Drawing.Size(64, 22)
        Me.nudScheduledActionFailThreshold.TabIndex = 28
        Me.nudScheduledActionFailThreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.nudScheduledActionFailThreshold, resources.GetString("nudScheduledActionFailThreshold.ToolTip"))
        Me.nudScheduledActionFailThreshold.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblScheduledActionFailThreshold
        '
        Me.lblScheduledActionFailThreshold.AutoSize = True
        Me.lblScheduledActionFailThreshold.BackColor = System.Drawing.Color.Transparent
        Me.lblScheduledActionFailThreshold.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScheduledActionFailThreshold.ForeColor = System.Drawing.Color.Black
        Me.lblScheduledActionFailThreshold.Location = New System.Drawing.Point(19, 161)
        Me.lblScheduledActionFailThreshold.Name = "lblScheduledActionFailThreshold"
        Me.lblScheduledActionFailThreshold.Size = New System.Drawing.Size(265, 13)
        Me.lblScheduledActionFailThreshold.TabIndex = 80
        Me.lblScheduledActionFailThreshold.Text = "Maximum attempts to perform a scheduled action:"
        Me.TTip.SetToolTip(Me.lblScheduledActionFailThreshold, resources.GetString("lblScheduledActionFailThreshold.ToolTip"))
        '
        'cboFailedStartAction
        '
        Me.cboFailedStartAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFailedStartAction.DropDownWidth = 200
        Me.cboFailedStartAction.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFailedStartAction.FormattingEnabled = True
        Me.cboFailedStartAction.Items.AddRange(New Object() {"give up", "keep trying indefinitely", "switch to last working profile"})
        Me.cboFailedStartAction.Location = New System.Drawing.Point(324, 128)
        Me.cboFailedStartAction.Name = "cboFailedStartAction"
        Me.cboFailedStartAction.Size = New System.Drawing.Size(178, 21)
        Me.cboFailedStartAction.TabIndex = 27
        Me.TTip.SetToolTip(Me.cboFailedStartAction, "Action to take if the miner's consecutive failed attempts" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to start reach the limit specified above.")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(19, 134)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(254, 13)
        Me.Label7.TabIndex = 77
        Me.Label7.Text = "Action to take if failed start attempts reach limit:"
        Me.TTip.SetToolTip(Me.Label7, "Action to take if the miner's consecutive failed attempts" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to start reach the limit specified above.")
        '
        'nudStartFailuresBeforeTakingAction
        '
        Me.nudStartFailuresBeforeTakingAction.BackColor = System.Drawing.Color.White
        Me.nudStartFailuresBeforeTakingAction.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudStartFailuresBeforeTakingAction.ForeColor = System.Drawing.Color.Black
        Me.nudStartFailuresBeforeTakingAction.Location = New System.Drawing.Point(392, 102)
        Me.nudStartFailuresBeforeTakingAction.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nudStartFailuresBeforeTakingAction.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudStartFailuresBeforeTakingAction.Name = "nudStartFailuresBeforeTakingAction"
        Me.nudStartFailuresBeforeTakingAction.Size = New System.Drawing.Size(64, 22)
        Me.nudStartFailuresBeforeTakingAction.TabIndex = 26
        Me.nudStartFailuresBeforeTakingAction.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.nudStartFailuresBeforeTakingAction, resources.GetString("nudStartFailuresBeforeTakingAction.ToolTip"))
        Me.nudStartFailuresBeforeTakingAction.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(19, 106)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(287, 13)
        Me.Label6.TabIndex = 76
        Me.Label6.Text = "Maximum attempts to start miner before taking action:"
        Me.TTip.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'tabDevices
        '
        Me.tabDevices.AutoScroll = True
        Me.tabDevices.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabDevices.Controls.Add(Me.tabDevice)
        Me.tabDevices.Location = New System.Drawing.Point(4, 22)
        Me.tabDevices.Name = "tabDevices"
        Me.tabDevices.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDevices.Size = New System.Drawing.Size(555, 464)
        Me.tabDevices.TabIndex = 1
        Me.tabDevices.Text = "Devices"
        '
        'tabDevice
        '
        Me.tabDevice.AccessibleDescription = "Devices tab"
        Me.tabDevice.AccessibleName = "Devices"
        Me.tabDevice.Controls.Add(Me.tabGPU)
        Me.tabDevice.Controls.Add(Me.tabFPGA)
        Me.tabDevice.Controls.Add(Me.tabASIC)
        Me.tabDevice.Location = New System.Drawing.Point(6, 6)
        Me.tabDevice.Name = "tabDevice"
        Me.tabDevice.SelectedIndex = 0
        Me.tabDevice.Size = New System.Drawing.Size(543, 452)
        Me.tabDevice.TabIndex = 0
        '
        'tabGPU
        '
        Me.tabGPU.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabGPU.Controls.Add(Me.picGPUchipset)
        Me.tabGPU.Controls.Add(Me.chkGPUFreeze)
        Me.tabGPU.Controls.Add(Me.cboShowGPU)
        Me.tabGPU.Controls.Add(Me.grpGPUInfo)
        Me.tabGPU.Controls.Add(Me.txtGPUsFound)
        Me.tabGPU.Controls.Add(Me.lblGPUselect)
        Me.tabGPU.Controls.Add(Me.lblGPUsFound)
        Me.tabGPU.Location = New System.Drawing.Point(4, 22)
        Me.tabGPU.Name = "tabGPU"
        Me.tabGPU.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGPU.Size = New System.Drawing.Size(535, 426)
        Me.tabGPU.TabIndex = 0
        Me.tabGPU.Text = "GPU"
        '
        'picGPUchipset
        '
        Me.picGPUchipset.Location = New System.Drawing.Point(384, 29)
        Me.picGPUchipset.Name = "picGPUchipset"
        Me.picGPUchipset.Size = New System.Drawing.Size(70, 21)
        Me.picGPUchipset.TabIndex = 117
        Me.picGPUchipset.TabStop = False
        '
        'chkGPUFreeze
        '
        Me.chkGPUFreeze.AccessibleDescription = "Freeze GPU updates of editable fields to allow changes to be made"
        Me.chkGPUFreeze.AccessibleName = "Freeze GPU updates"
        Me.chkGPUFreeze.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkGPUFreeze.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGPUFreeze.Location = New System.Drawing.Point(462, 29)
        Me.chkGPUFreeze.Name = "chkGPUFreeze"
        Me.chkGPUFreeze.Size = New System.Drawing.Size(65, 21)
        Me.chkGPUFreeze.TabIndex = 4
        Me.chkGPUFreeze.Text = "Freeze"
        Me.chkGPUFreeze.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TTip.SetToolTip(Me.chkGPUFreeze, "Freeze any GPU fields that are editable, allowing you to " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "make changes without interruption from monito" & _
        "r refreshes." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Frozen fields will be shown with blue text)")
        Me.chkGPUFreeze.UseVisualStyleBackColor = True
        '
        'cboShowGPU
        '
        Me.cboShowGPU.AccessibleDescription = "Select GPU"
        Me.cboShowGPU.AccessibleName = "Select GPU"
        Me.cboShowGPU.BackColor = System.Drawing.Color.White
        Me.cboShowGPU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShowGPU.ForeColor = System.Drawing.Color.Black
        Me.cboShowGPU.FormattingEnabled = True
        Me.cboShowGPU.Location = New System.Drawing.Point(77, 29)
        Me.cboShowGPU.Name = "cboShowGPU"
        Me.cboShowGPU.Size = New System.Drawing.Size(296, 21)
        Me.cboShowGPU.TabIndex = 3
        '
        'grpGPUInfo
        '
        Me.grpGPUInfo.Controls.Add(Me.linkMapGPU)
        Me.grpGPUInfo.Controls.Add(Me.txtGPUfanspeed)
        Me.grpGPUInfo.Controls.Add(Me.txtGPUpowertune)
        Me.grpGPUInfo.Controls.Add(Me.tbGPUFanPercent)
        Me.grpGPUInfo.Controls.Add(Me.pbGPUActivity)
        Me.grpGPUInfo.Controls.Add(Me.txtGPUmemory)
        Me.grpGPUInfo.Controls.Add(Me.txtGPUtemp)
        Me.grpGPUInfo.Controls.Add(Me.txtGPUintensity)
        Me.grpGPUInfo.Controls.Add(Me.txtGPUvoltage)
        Me.grpGPUInfo.Controls.Add(Me.txtGPUclock)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUfanpercent)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUFanPercentValue)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUActivityPercent)
        Me.grpGPUInfo.Controls.Add(Me.picOverheatProtection)
        Me.grpGPUInfo.Controls.Add(Me.grpAverageDeviceHashrate)
        Me.grpGPUInfo.Controls.Add(Me.rgbCurrentDeviceHashrate)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUFanRPM)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUVoltageVolts)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUMemoryMHz)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUClockMhz)
        Me.grpGPUInfo.Controls.Add(Me.cmdGPUrestart)
        Me.grpGPUInfo.Controls.Add(Me.cmdGPUapply)
        Me.grpGPUInfo.Controls.Add(Me.cmdGPUenable)
        Me.grpGPUInfo.Controls.Add(Me.txtGPUfanpercent)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUfanspeed)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUpowertune)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUmemory)
        Me.grpGPUInfo.Controls.Add(Me.txtGPUstatus)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUstatus)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUtemp)
        Me.grpGPUInfo.Controls.Add(Me.txtGPUactivity)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUactivity)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUIntensity)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUvoltage)
        Me.grpGPUInfo.Controls.Add(Me.lblGPUclock)
        Me.grpGPUInfo.Controls.Add(Me.txtGPUStats)
        Me.grpGPUInfo.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpGPUInfo.ForeColor = System.Drawing.Color.DimGray
        Me.grpGPUInfo.Location = New System.Drawing.Point(9, 51)
        Me.grpGPUInfo.Name = "grpGPUInfo"
        Me.grpGPUInfo.Size = New System.Drawing.Size(518, 369)
        Me.grpGPUInfo.TabIndex = 8
        Me.grpGPUInfo.TabStop = False
        Me.grpGPUInfo.Text = "GPU Info"
        '
        'linkMapGPU
        '
        Me.linkMapGPU.AutoSize = True
        Me.linkMapGPU.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkMapGPU.Location = New System.Drawing.Point(359, 76)
        Me.linkMapGPU.Name = "linkMapGPU"
        Me.linkMapGPU.Size = New System.Drawing.Size(132, 12)
        Me.linkMapGPU.TabIndex = 118
        Me.linkMapGPU.TabStop = True
        Me.linkMapGPU.Text = "Incorrect hashrates for this GPU?"
        Me.TTip.SetToolTip(Me.linkMapGPU, "If the hashrates displayed for this GPU are incorrect, click " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "here to manually map" & _
        " detected GPUs to miner hashrates.")
        '
        'txtGPUfanspeed
        '
        Me.txtGPUfanspeed.AccessibleDescription = "GPU Fan Speed"
        Me.txtGPUfanspeed.AccessibleName = "GPU Fan Speed"
        Me.txtGPUfanspeed.BackColor = System.Drawing.Color.White
        Me.txtGPUfanspeed.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPUfanspeed.ForeColor = System.Drawing.Color.Black
        Me.txtGPUfanspeed.Location = New System.Drawing.Point(362, 127)
        Me.txtGPUfanspeed.MaxLength = 5
        Me.txtGPUfanspeed.Name = "txtGPUfanspeed"
        Me.txtGPUfanspeed.Size = New System.Drawing.Size(100, 22)
        Me.txtGPUfanspeed.TabIndex = 8
        Me.TTip.SetToolTip(Me.txtGPUfanspeed, "GPU Fan Speed (RPM) (editable)")
        '
        'txtGPUpowertune
        '
        Me.txtGPUpowertune.AccessibleDescription = "GPU PowerTune"
        Me.txtGPUpowertune.AccessibleName = "GPU PowerTune"
        Me.txtGPUpowertune.BackColor = System.Drawing.Color.White
        Me.txtGPUpowertune.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPUpowertune.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtGPUpowertune.Location = New System.Drawing.Point(362, 183)
        Me.txtGPUpowertune.MaxLength = 2
        Me.txtGPUpowertune.Name = "txtGPUpowertune"
        Me.txtGPUpowertune.ReadOnly = True
        Me.txtGPUpowertune.Size = New System.Drawing.Size(100, 22)
        Me.txtGPUpowertune.TabIndex = 12
        Me.TTip.SetToolTip(Me.txtGPUpowertune, "GPU AMD PowerTune")
        '
        'tbGPUFanPercent
        '
        Me.tbGPUFanPercent.Location = New System.Drawing.Point(355, 154)
        Me.tbGPUFanPercent.Maximum = 100
        Me.tbGPUFanPercent.Minimum = 20
        Me.tbGPUFanPercent.Name = "tbGPUFanPercent"
        Me.tbGPUFanPercent.Size = New System.Drawing.Size(115, 45)
        Me.tbGPUFanPercent.TabIndex = 10
        Me.tbGPUFanPercent.TickFrequency = 5
        Me.tbGPUFanPercent.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TTip.SetToolTip(Me.tbGPUFanPercent, "Change fan speed. Minimum is 20% of maximum fan speed." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Fan speed minimum and maximum are calculated" & _
        " based on" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "current RPM and fan speed %, so they may fluctuate slightly" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "over time.")
        Me.tbGPUFanPercent.Value = 20
        '
        'pbGPUActivity
        '
        Me.pbGPUActivity.Location = New System.Drawing.Point(119, 154)
        Me.pbGPUActivity.Name = "pbGPUActivity"
        Me.pbGPUActivity.Size = New System.Drawing.Size(100, 23)
        Me.pbGPUActivity.TabIndex = 131
        Me.TTip.SetToolTip(Me.pbGPUActivity, "GPU Activity")
        '
        'txtGPUmemory
        '
        Me.txtGPUmemory.AccessibleDescription = "GPU Memory Clock"
        Me.txtGPUmemory.AccessibleName = "GPU Memory Clock"
        Me.txtGPUmemory.BackColor = System.Drawing.Color.White
        Me.txtGPUmemory.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPUmemory.ForeColor = System.Drawing.Color.Black
        Me.txtGPUmemory.Location = New System.Drawing.Point(362, 99)
        Me.txtGPUmemory.MaxLength = 4
        Me.txtGPUmemory.Name = "txtGPUmemory"
        Me.txtGPUmemory.Size = New System.Drawing.Size(100, 22)
        Me.txtGPUmemory.TabIndex = 6
        Me.TTip.SetToolTip(Me.txtGPUmemory, "GPU memory frequency (editable)")
        '
        'txtGPUtemp
        '
        Me.txtGPUtemp.AccessibleDescription = "GPU Temperature"
        Me.txtGPUtemp.AccessibleName = "GPU Temperature"
        Me.txtGPUtemp.BackColor = System.Drawing.Color.White
        Me.txtGPUtemp.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPUtemp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtGPUtemp.Location = New System.Drawing.Point(119, 183)
        Me.txtGPUtemp.MaxLength = 5
        Me.txtGPUtemp.Name = "txtGPUtemp"
        Me.txtGPUtemp.ReadOnly = True
        Me.txtGPUtemp.Size = New System.Drawing.Size(100, 22)
        Me.txtGPUtemp.TabIndex = 11
        Me.TTip.SetToolTip(Me.txtGPUtemp, "GPU Temperature")
        '
        'txtGPUintensity
        '
        Me.txtGPUintensity.AccessibleDescription = "GPU Intensity"
        Me.txtGPUintensity.AccessibleName = "GPU Intensity"
        Me.txtGPUintensity.BackColor = System.Drawing.Color.White
        Me.txtGPUintensity.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPUintensity.ForeColor = System.Drawing.Color.Black
        Me.txtGPUintensity.Location = New System.Drawing.Point(119, 211)
        Me.txtGPUintensity.MaxLength = 2
        Me.txtGPUintensity.Name = "txtGPUintensity"
        Me.txtGPUintensity.Size = New System.Drawing.Size(100, 22)
        Me.txtGPUintensity.TabIndex = 13
        Me.TTip.SetToolTip(Me.txtGPUintensity, "GPU Mining Intensity (editable)")
        '
        'txtGPUvoltage
        '
        Me.txtGPUvoltage.AccessibleDescription = "GPU Voltage"
        Me.txtGPUvoltage.AccessibleName = "GPU Voltage"
        Me.txtGPUvoltage.BackColor = System.Drawing.Color.White
        Me.txtGPUvoltage.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPUvoltage.ForeColor = System.Drawing.Color.Black
        Me.txtGPUvoltage.Location = New System.Drawing.Point(119, 127)
        Me.txtGPUvoltage.MaxLength = 5
        Me.txtGPUvoltage.Name = "txtGPUvoltage"
        Me.txtGPUvoltage.Size = New System.Drawing.Size(100, 22)
        Me.txtGPUvoltage.TabIndex = 7
        Me.TTip.SetToolTip(Me.txtGPUvoltage, "GPU voltage (editable)")
        '
        'txtGPUclock
        '
        Me.txtGPUclock.AccessibleDescription = "GPU Engine Clock"
        Me.txtGPUclock.AccessibleName = "GPU Engine Clock"
        Me.txtGPUclock.BackColor = System.Drawing.Color.White
        Me.txtGPUclock.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPUclock.ForeColor = System.Drawing.Color.Black
        Me.txtGPUclock.Location = New System.Drawing.Point(119, 99)
        Me.txtGPUclock.MaxLength = 4
        Me.txtGPUclock.Name = "txtGPUclock"
        Me.txtGPUclock.Size = New System.Drawing.Size(100, 22)
        Me.txtGPUclock.TabIndex = 5
        Me.TTip.SetToolTip(Me.txtGPUclock, "GPU clock frequency (editable)")
        '
        'lblGPUfanpercent
        '
        Me.lblGPUfanpercent.AutoSize = True
        Me.lblGPUfanpercent.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUfanpercent.ForeColor = System.Drawing.Color.Black
        Me.lblGPUfanpercent.Location = New System.Drawing.Point(315, 158)
        Me.lblGPUfanpercent.Name = "lblGPUfanpercent"
        Me.lblGPUfanpercent.Size = New System.Drawing.Size(41, 13)
        Me.lblGPUfanpercent.TabIndex = 22
        Me.lblGPUfanpercent.Text = "Fan %:"
        '
        'lblGPUFanPercentValue
        '
        Me.lblGPUFanPercentValue.AutoSize = True
        Me.lblGPUFanPercentValue.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUFanPercentValue.Location = New System.Drawing.Point(468, 159)
        Me.lblGPUFanPercentValue.Name = "lblGPUFanPercentValue"
        Me.lblGPUFanPercentValue.Size = New System.Drawing.Size(17, 12)
        Me.lblGPUFanPercentValue.TabIndex = 134
        Me.lblGPUFanPercentValue.Text = "0%"
        '
        'lblGPUActivityPercent
        '
        Me.lblGPUActivityPercent.AutoSize = True
        Me.lblGPUActivityPercent.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUActivityPercent.Location = New System.Drawing.Point(225, 159)
        Me.lblGPUActivityPercent.Name = "lblGPUActivityPercent"
        Me.lblGPUActivityPercent.Size = New System.Drawing.Size(17, 12)
        Me.lblGPUActivityPercent.TabIndex = 132
        Me.lblGPUActivityPercent.Text = "0%"
        '
        'picOverheatProtection
        '
        Me.picOverheatProtection.Location = New System.Drawing.Point(225, 183)
        Me.picOverheatProtection.Name = "picOverheatProtection"
        Me.picOverheatProtection.Size = New System.Drawing.Size(22, 22)
        Me.picOverheatProtection.TabIndex = 130
        Me.picOverheatProtection.TabStop = False
        '
        'grpAverageDeviceHashrate
        '
        Me.grpAverageDeviceHashrate.BackgroundColor = System.Drawing.Color.White
        Me.grpAverageDeviceHashrate.BackgroundColorGradient = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.grpAverageDeviceHashrate.BackgroundGradientMode = RoundedGroupBox.GroupBoxGradientMode.Vertical
        Me.grpAverageDeviceHashrate.BorderColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.grpAverageDeviceHashrate.BorderWidth = 1.0!
        Me.grpAverageDeviceHashrate.Caption = "GPU Average Hashrate"
        Me.grpAverageDeviceHashrate.CaptionAlignment = RoundedGroupBox.CaptionAlignmentEnum.Center
        Me.grpAverageDeviceHashrate.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.grpAverageDeviceHashrate.CaptionHeight = 16
        Me.grpAverageDeviceHashrate.CaptionVisible = True
        Me.grpAverageDeviceHashrate.Controls.Add(Me.lblGPUavgHash)
        Me.grpAverageDeviceHashrate.CornerRadius = 5
        Me.grpAverageDeviceHashrate.Corners = RoundedGroupBox.GroupBoxCorners.All
        Me.grpAverageDeviceHashrate.DropShadowThickness = 1
        Me.grpAverageDeviceHashrate.DropShadowVisible = True
        Me.grpAverageDeviceHashrate.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAverageDeviceHashrate.ForeColor = System.Drawing.Color.Black
        Me.grpAverageDeviceHashrate.Location = New System.Drawing.Point(308, 15)
        Me.grpAverageDeviceHashrate.Name = "grpAverageDeviceHashrate"
        Me.grpAverageDeviceHashrate.Size = New System.Drawing.Size(152, 54)
        Me.grpAverageDeviceHashrate.TabIndex = 129
        '
        'lblGPUavgHash
        '
        Me.lblGPUavgHash.BackColor = System.Drawing.Color.Transparent
        Me.lblGPUavgHash.Font = New System.Drawing.Font("Segoe UI", 14.25!)
        Me.lblGPUavgHash.Location = New System.Drawing.Point(3, 19)
        Me.lblGPUavgHash.Name = "lblGPUavgHash"
        Me.lblGPUavgHash.Size = New System.Drawing.Size(146, 28)
        Me.lblGPUavgHash.TabIndex = 0
        Me.lblGPUavgHash.Text = "0 Mh/s"
        Me.lblGPUavgHash.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'rgbCurrentDeviceHashrate
        '
        Me.rgbCurrentDeviceHashrate.BackgroundColor = System.Drawing.Color.White
        Me.rgbCurrentDeviceHashrate.BackgroundColorGradient = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.rgbCurrentDeviceHashrate.BackgroundGradientMode = RoundedGroupBox.GroupBoxGradientMode.Vertical
        Me.rgbCurrentDeviceHashrate.BorderColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.rgbCurrentDeviceHashrate.BorderWidth = 1.0!
        Me.rgbCurrentDeviceHashrate.Caption = "GPU Current Hashrate"
        Me.rgbCurrentDeviceHashrate.CaptionAlignment = RoundedGroupBox.CaptionAlignmentEnum.Center
        Me.rgbCurrentDeviceHashrate.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.rgbCurrentDeviceHashrate.CaptionHeight = 16
        Me.rgbCurrentDeviceHashrate.CaptionVisible = True
        Me.rgbCurrentDeviceHashrate.Controls.Add(Me.lblGPU5sHash)
        Me.rgbCurrentDeviceHashrate.CornerRadius = 5
        Me.rgbCurrentDeviceHashrate.Corners = RoundedGroupBox.GroupBoxCorners.All
        Me.rgbCurrentDeviceHashrate.DropShadowThickness = 1
        Me.rgbCurrentDeviceHashrate.DropShadowVisible = True
        Me.rgbCurrentDeviceHashrate.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rgbCurrentDeviceHashrate.ForeColor = System.Drawing.Color.Black
        Me.rgbCurrentDeviceHashrate.Location = New System.Drawing.Point(77, 15)
        Me.rgbCurrentDeviceHashrate.Name = "rgbCurrentDeviceHashrate"
        Me.rgbCurrentDeviceHashrate.Size = New System.Drawing.Size(152, 54)
        Me.rgbCurrentDeviceHashrate.TabIndex = 128
        '
        'lblGPU5sHash
        '
        Me.lblGPU5sHash.BackColor = System.Drawing.Color.Transparent
        Me.lblGPU5sHash.Font = New System.Drawing.Font("Segoe UI", 14.25!)
        Me.lblGPU5sHash.Location = New System.Drawing.Point(3, 19)
        Me.lblGPU5sHash.Name = "lblGPU5sHash"
        Me.lblGPU5sHash.Size = New System.Drawing.Size(146, 28)
        Me.lblGPU5sHash.TabIndex = 0
        Me.lblGPU5sHash.Text = "0 Mh/s"
        Me.lblGPU5sHash.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblGPUFanRPM
        '
        Me.lblGPUFanRPM.AutoSize = True
        Me.lblGPUFanRPM.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUFanRPM.Location = New System.Drawing.Point(468, 131)
        Me.lblGPUFanRPM.Name = "lblGPUFanRPM"
        Me.lblGPUFanRPM.Size = New System.Drawing.Size(23, 12)
        Me.lblGPUFanRPM.TabIndex = 120
        Me.lblGPUFanRPM.Text = "RPM"
        '
        'lblGPUVoltageVolts
        '
        Me.lblGPUVoltageVolts.AutoSize = True
        Me.lblGPUVoltageVolts.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUVoltageVolts.Location = New System.Drawing.Point(223, 131)
        Me.lblGPUVoltageVolts.Name = "lblGPUVoltageVolts"
        Me.lblGPUVoltageVolts.Size = New System.Drawing.Size(23, 12)
        Me.lblGPUVoltageVolts.TabIndex = 119
        Me.lblGPUVoltageVolts.Text = "volts"
        '
        'lblGPUMemoryMHz
        '
        Me.lblGPUMemoryMHz.AutoSize = True
        Me.lblGPUMemoryMHz.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUMemoryMHz.Location = New System.Drawing.Point(468, 103)
        Me.lblGPUMemoryMHz.Name = "lblGPUMemoryMHz"
        Me.lblGPUMemoryMHz.Size = New System.Drawing.Size(23, 12)
        Me.lblGPUMemoryMHz.TabIndex = 118
        Me.lblGPUMemoryMHz.Text = "MHz"
        '
        'lblGPUClockMhz
        '
        Me.lblGPUClockMhz.AutoSize = True
        Me.lblGPUClockMhz.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUClockMhz.Location = New System.Drawing.Point(223, 103)
        Me.lblGPUClockMhz.Name = "lblGPUClockMhz"
        Me.lblGPUClockMhz.Size = New System.Drawing.Size(23, 12)
        Me.lblGPUClockMhz.TabIndex = 117
        Me.lblGPUClockMhz.Text = "MHz"
        '
        'cmdGPUrestart
        '
        Me.cmdGPUrestart.ForeColor = System.Drawing.Color.Black
        Me.cmdGPUrestart.Location = New System.Drawing.Point(362, 336)
        Me.cmdGPUrestart.Name = "cmdGPUrestart"
        Me.cmdGPUrestart.Size = New System.Drawing.Size(100, 23)
        Me.cmdGPUrestart.TabIndex = 17
        Me.cmdGPUrestart.Text = "Restart GPU"
        Me.TTip.SetToolTip(Me.cmdGPUrestart, "Send the restart GPU command to the miner.")
        Me.cmdGPUrestart.UseVisualStyleBackColor = True
        '
        'cmdGPUapply
        '
        Me.cmdGPUapply.AccessibleDescription = "Apply changes to this GPU"
        Me.cmdGPUapply.AccessibleName = "Apply GPU Changes"
        Me.cmdGPUapply.ForeColor = System.Drawing.Color.Black
        Me.cmdGPUapply.Location = New System.Drawing.Point(362, 211)
        Me.cmdGPUapply.Name = "cmdGPUapply"
        Me.cmdGPUapply.Size = New System.Drawing.Size(100, 23)
        Me.cmdGPUapply.TabIndex = 14
        Me.cmdGPUapply.Text = "&Apply Changes"
        Me.TTip.SetToolTip(Me.cmdGPUapply, "Apply changes to the selected GPU. Use at your own risk!")
        Me.cmdGPUapply.UseVisualStyleBackColor = True
        '
        'cmdGPUenable
        '
        Me.cmdGPUenable.AccessibleDescription = "Enable this GPU"
        Me.cmdGPUenable.AccessibleName = "Enable GPU"
        Me.cmdGPUenable.ForeColor = System.Drawing.Color.Black
        Me.cmdGPUenable.Location = New System.Drawing.Point(241, 336)
        Me.cmdGPUenable.Name = "cmdGPUenable"
        Me.cmdGPUenable.Size = New System.Drawing.Size(64, 23)
        Me.cmdGPUenable.TabIndex = 16
        Me.cmdGPUenable.Text = "Enable"
        Me.TTip.SetToolTip(Me.cmdGPUenable, "Enable this GPU")
        Me.cmdGPUenable.UseVisualStyleBackColor = True
        '
        'txtGPUfanpercent
        '
        Me.txtGPUfanpercent.AccessibleDescription = "GPU Fan Speed (percentage)"
        Me.txtGPUfanpercent.AccessibleName = "GPU Fan Speed (percentage)"
        Me.txtGPUfanpercent.BackColor = System.Drawing.Color.White
        Me.txtGPUfanpercent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtGPUfanpercent.Location = New System.Drawing.Point(362, 155)
        Me.txtGPUfanpercent.Name = "txtGPUfanpercent"
        Me.txtGPUfanpercent.ReadOnly = True
        Me.txtGPUfanpercent.Size = New System.Drawing.Size(100, 19)
        Me.txtGPUfanpercent.TabIndex = 10
        Me.TTip.SetToolTip(Me.txtGPUfanpercent, "GPU Fan Speed (%)")
        Me.txtGPUfanpercent.Visible = False
        '
        'lblGPUfanspeed
        '
        Me.lblGPUfanspeed.AutoSize = True
        Me.lblGPUfanspeed.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUfanspeed.ForeColor = System.Drawing.Color.Black
        Me.lblGPUfanspeed.Location = New System.Drawing.Point(292, 130)
        Me.lblGPUfanspeed.Name = "lblGPUfanspeed"
        Me.lblGPUfanspeed.Size = New System.Drawing.Size(64, 13)
        Me.lblGPUfanspeed.TabIndex = 20
        Me.lblGPUfanspeed.Text = "Fan Speed:"
        '
        'lblGPUpowertune
        '
        Me.lblGPUpowertune.AutoSize = True
        Me.lblGPUpowertune.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUpowertune.ForeColor = System.Drawing.Color.Black
        Me.lblGPUpowertune.Location = New System.Drawing.Point(289, 186)
        Me.lblGPUpowertune.Name = "lblGPUpowertune"
        Me.lblGPUpowertune.Size = New System.Drawing.Size(67, 13)
        Me.lblGPUpowertune.TabIndex = 16
        Me.lblGPUpowertune.Text = "PowerTune:"
        '
        'lblGPUmemory
        '
        Me.lblGPUmemory.AutoSize = True
        Me.lblGPUmemory.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUmemory.ForeColor = System.Drawing.Color.Black
        Me.lblGPUmemory.Location = New System.Drawing.Point(274, 102)
        Me.lblGPUmemory.Name = "lblGPUmemory"
        Me.lblGPUmemory.Size = New System.Drawing.Size(82, 13)
        Me.lblGPUmemory.TabIndex = 14
        Me.lblGPUmemory.Text = "Memory Clock:"
        '
        'txtGPUstatus
        '
        Me.txtGPUstatus.AccessibleDescription = "This GPU's current status"
        Me.txtGPUstatus.AccessibleName = "GPU status"
        Me.txtGPUstatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

End Class
