Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeScheduleSettingsTabs()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.txtServerPort.Location = New System.Drawing.Point(436, 74)
        Me.txtServerPort.MaxLength = 5
        Me.txtServerPort.Name = "txtServerPort"
        Me.txtServerPort.Size = New System.Drawing.Size(51, 22)
        Me.txtServerPort.TabIndex = 6
        Me.TTip.SetToolTip(Me.txtServerPort, "The local port to use to communicate with CGRemote")
        Me.txtLocalIPAddress.AccessibleDescription = "Your local IP address"
        Me.txtLocalIPAddress.AccessibleName = "Local IP address"
        Me.txtLocalIPAddress.BackColor = System.Drawing.Color.White
        Me.txtLocalIPAddress.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalIPAddress.ForeColor = System.Drawing.Color.DimGray
        Me.txtLocalIPAddress.Location = New System.Drawing.Point(164, 74)
        Me.txtLocalIPAddress.MaxLength = 15
        Me.txtLocalIPAddress.Name = "txtLocalIPAddress"
        Me.txtLocalIPAddress.Size = New System.Drawing.Size(98, 22)
        Me.txtLocalIPAddress.TabIndex = 3
        Me.TTip.SetToolTip(Me.txtLocalIPAddress, resources.GetString("txtLocalIPAddress.ToolTip"))
        Me.lblConnectionCount.AutoSize = True
        Me.lblConnectionCount.Location = New System.Drawing.Point(24, 335)
        Me.lblConnectionCount.Name = "lblConnectionCount"
        Me.lblConnectionCount.Size = New System.Drawing.Size(81, 13)
        Me.lblConnectionCount.TabIndex = 9
        Me.lblConnectionCount.Text = "0 Connections"
        Me.chkEnableRemoteMonitor.AccessibleDescription = "Enable access to CGRemote"
        Me.chkEnableRemoteMonitor.AccessibleName = "Enable CGRemote access"
        Me.chkEnableRemoteMonitor.AutoSize = True
        Me.chkEnableRemoteMonitor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkEnableRemoteMonitor.Location = New System.Drawing.Point(104, 37)
        Me.chkEnableRemoteMonitor.Name = "chkEnableRemoteMonitor"
        Me.chkEnableRemoteMonitor.Size = New System.Drawing.Size(407, 17)
        Me.chkEnableRemoteMonitor.TabIndex = 1
        Me.chkEnableRemoteMonitor.Text = "Enable CGRemote Access - allows this miner to be controlled by CGRemote"
        Me.TTip.SetToolTip(Me.chkEnableRemoteMonitor, "Enable to use CGRemote to monitor and control this miner." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter the passkey yo" & _
        "u created in CGRemote below to allow " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "it to send commands to this miner.")
        Me.chkEnableRemoteMonitor.UseVisualStyleBackColor = True
        Me.txtReceiveData.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtReceiveData.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReceiveData.ForeColor = System.Drawing.Color.Black
        Me.txtReceiveData.Location = New System.Drawing.Point(27, 351)
        Me.txtReceiveData.Multiline = True
        Me.txtReceiveData.Name = "txtReceiveData"
        Me.txtReceiveData.ReadOnly = True
        Me.txtReceiveData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReceiveData.Size = New System.Drawing.Size(505, 88)
        Me.txtReceiveData.TabIndex = 9
        Me.cmdServerSend.Location = New System.Drawing.Point(457, 407)
        Me.cmdServerSend.Name = "cmdServerSend"
        Me.cmdServerSend.Size = New System.Drawing.Size(75, 23)
        Me.cmdServerSend.TabIndex = 6
        Me.cmdServerSend.Text = "Send"
        Me.cmdServerSend.UseVisualStyleBackColor = True
        Me.cmdServerSend.Visible = False
        Me.txtSendData.Location = New System.Drawing.Point(27, 394)
        Me.txtSendData.Multiline = True
        Me.txtSendData.Name = "txtSendData"
        Me.txtSendData.Size = New System.Drawing.Size(412, 45)
        Me.txtSendData.TabIndex = 5
        Me.txtSendData.Visible = False
        Me.lblSendMessage.AutoSize = True
        Me.lblSendMessage.Location = New System.Drawing.Point(28, 378)
        Me.lblSendMessage.Name = "lblSendMessage"
        Me.lblSendMessage.Size = New System.Drawing.Size(81, 13)
        Me.lblSendMessage.TabIndex = 4
        Me.lblSendMessage.Text = "Send Message"
        Me.lblSendMessage.Visible = False
        Me.tabSchedule.AutoScroll = True
        Me.tabSchedule.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabSchedule.Controls.Add(Me.cmdRefreshSchedule)
        Me.tabSchedule.Controls.Add(Me.lblNow)
        Me.tabSchedule.Controls.Add(Me.lblMonitorScheduleReminder)
        Me.tabSchedule.Controls.Add(Me.lblScheduleMessage)
        Me.tabSchedule.Controls.Add(Me.panelSchedule)
        Me.tabSchedule.Controls.Add(Me.cmdAdvancedScheduler)
        Me.tabSchedule.Controls.Add(Me.grpDonationMining)
        Me.tabSchedule.Controls.Add(Me.grpIdleIntensity)
        Me.tabSchedule.Location = New System.Drawing.Point(4, 22)
        Me.tabSchedule.Name = "tabSchedule"
        Me.tabSchedule.Size = New System.Drawing.Size(555, 464)
        Me.tabSchedule.TabIndex = 10
        Me.tabSchedule.Text = "Schedule"
        Me.cmdRefreshSchedule.Location = New System.Drawing.Point(17, 229)
        Me.cmdRefreshSchedule.Name = "cmdRefreshSchedule"
        Me.cmdRefreshSchedule.Size = New System.Drawing.Size(54, 23)
        Me.cmdRefreshSchedule.TabIndex = 500
        Me.cmdRefreshSchedule.Text = "Refresh"
        Me.TTip.SetToolTip(Me.cmdRefreshSchedule, "Refresh the scheduled actions list, placing enabled actions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "first and in chronological order of the ti" & _
        "me they will next run.")
        Me.cmdRefreshSchedule.UseVisualStyleBackColor = True
        Me.lblNow.Location = New System.Drawing.Point(321, 16)
        Me.lblNow.Name = "lblNow"
        Me.lblNow.Size = New System.Drawing.Size(217, 17)
        Me.lblNow.TabIndex = 66
        Me.lblNow.Text = "1/2/2000 9:00:00 PM"
        Me.lblNow.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TTip.SetToolTip(Me.lblNow, "Current time")
        Me.lblMonitorScheduleReminder.AutoSize = True
        Me.lblMonitorScheduleReminder.ForeColor = System.Drawing.Color.Maroon
        Me.lblMonitorScheduleReminder.Location = New System.Drawing.Point(90, 234)
        Me.lblMonitorScheduleReminder.Name = "lblMonitorScheduleReminder"
        Me.lblMonitorScheduleReminder.Size = New System.Drawing.Size(269, 13)
        Me.lblMonitorScheduleReminder.TabIndex = 65
        Me.lblMonitorScheduleReminder.Text = "Monitor must be enabled to use scheduled actions"
        Me.lblMonitorScheduleReminder.Visible = False
        Me.lblScheduleMessage.AutoSize = True
        Me.lblScheduleMessage.ForeColor = System.Drawing.Color.Black
        Me.lblScheduleMessage.Location = New System.Drawing.Point(14, 16)
        Me.lblScheduleMessage.Name = "lblScheduleMessage"
        Me.lblScheduleMessage.Size = New System.Drawing.Size(212, 13)
        Me.lblScheduleMessage.TabIndex = 1
        Me.lblScheduleMessage.Text = "There are no scheduled actions enabled"
        Me.panelSchedule.AutoScroll = True
        Me.panelSchedule.BackColor = System.Drawing.Color.White
        Me.panelSchedule.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelSchedule.Controls.Add(Me.tableSchedule)
        Me.panelSchedule.Location = New System.Drawing.Point(17, 36)
        Me.panelSchedule.Name = "panelSchedule"
        Me.panelSchedule.Size = New System.Drawing.Size(521, 191)
        Me.panelSchedule.TabIndex = 0
        Me.tableSchedule.BackColor = System.Drawing.Color.White
        Me.tableSchedule.ColumnCount = 4
        Me.tableSchedule.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tableSchedule.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75.0!))
        Me.tableSchedule.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tableSchedule.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tableSchedule.Location = New System.Drawing.Point(12, 8)
        Me.tableSchedule.Name = "tableSchedule"
        Me.tableSchedule.RowCount = 1
        Me.tableSchedule.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tableSchedule.Size = New System.Drawing.Size(478, 10)
        Me.tableSchedule.TabIndex = 0
        Me.cmdAdvancedScheduler.ForeColor = System.Drawing.Color.Black
        Me.cmdAdvancedScheduler.Location = New System.Drawing.Point(379, 229)
        Me.cmdAdvancedScheduler.Name = "cmdAdvancedScheduler"
        Me.cmdAdvancedScheduler.Size = New System.Drawing.Size(159, 23)
        Me.cmdAdvancedScheduler.TabIndex = 501
        Me.cmdAdvancedScheduler.Text = "&Add Scheduled Action..."
        Me.TTip.SetToolTip(Me.cmdAdvancedScheduler, "Create a new scheduled action.")
        Me.cmdAdvancedScheduler.UseVisualStyleBackColor = True
        Me.grpDonationMining.Controls.Add(Me.chkDonationMiningStartMiner)
        Me.grpDonationMining.Controls.Add(Me.lblDonationMining)
        Me.grpDonationMining.Controls.Add(Me.cboDonationMining)
        Me.grpDonationMining.Controls.Add(Me.lblDonationMiningHoursPer)
        Me.grpDonationMining.Controls.Add(Me.txtDonationMiningHours)
        Me.grpDonationMining.Controls.Add(Me.chkDonationMining)
        Me.grpDonationMining.Controls.Add(Me.cmdDonationMining)
        Me.grpDonationMining.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDonationMining.ForeColor = System.Drawing.Color.DimGray
        Me.grpDonationMining.Location = New System.Drawing.Point(17, 348)
        Me.grpDonationMining.Name = "grpDonationMining"
        Me.grpDonationMining.Size = New System.Drawing.Size(521, 100)
        Me.grpDonationMining.TabIndex = 63
        Me.grpDonationMining.TabStop = False
        Me.grpDonationMining.Text = "Donation Mining"
        Me.chkDonationMiningStartMiner.AutoSize = True
        Me.chkDonationMiningStartMiner.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkDonationMiningStartMiner.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDonationMiningStartMiner.ForeColor = System.Drawing.Color.Black
        Me.chkDonationMiningStartMiner.Location = New System.Drawing.Point(13, 44)
        Me.chkDonationMiningStartMiner.Name = "chkDonationMiningStartMiner"
        Me.chkDonationMiningStartMiner.Size = New System.Drawing.Size(471, 17)
        Me.chkDonationMiningStartMiner.TabIndex = 508
        Me.chkDonationMiningStartMiner.Text = "Start miner if not already running for donation mining (and close miner when fini" & _
            "shed)"
        Me.TTip.SetToolTip(Me.chkDonationMiningStartMiner, resources.GetString("chkDonationMiningStartMiner.ToolTip"))
        Me.chkDonationMiningStartMiner.UseVisualStyleBackColor = True
        Me.lblDonationMining.AutoEllipsis = True
        Me.lblDonationMining.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDonationMining.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDonationMining.Location = New System.Drawing.Point(94, 67)
        Me.lblDonationMining.Name = "lblDonationMining"
        Me.lblDonationMining.Size = New System.Drawing.Size(411, 31)
        Me.lblDonationMining.TabIndex = 33
        Me.lblDonationMining.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.cboDonationMining.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDonationMining.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDonationMining.ForeColor = System.Drawing.Color.Black
        Me.cboDonationMining.FormattingEnabled = True
        Me.cboDonationMining.Items.AddRange(New Object() {"day", "week", "month"})
        Me.cboDonationMining.Location = New System.Drawing.Point(390, 21)
        Me.cboDonationMining.Name = "cboDonationMining"
        Me.cboDonationMining.Size = New System.Drawing.Size(82, 21)
        Me.cboDonationMining.TabIndex = 507
        Me.TTip.SetToolTip(Me.cboDonationMining, "How often donation mining will be performed.")
        Me.lblDonationMiningHoursPer.AutoSize = True
        Me.lblDonationMiningHoursPer.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDonationMiningHoursPer.ForeColor = System.Drawing.Color.Black
        Me.lblDonationMiningHoursPer.Location = New System.Drawing.Point(321, 24)
        Me.lblDonationMiningHoursPer.Name = "lblDonationMiningHoursPer"
        Me.lblDonationMiningHoursPer.Size = New System.Drawing.Size(63, 13)
        Me.lblDonationMiningHoursPer.TabIndex = 31
        Me.lblDonationMiningHoursPer.Text = "hour(s) per"
        Me.txtDonationMiningHours.AccessibleDescription = "Donation mining hours"
        Me.txtDonationMiningHours.AccessibleName = "Donation mining hours"
        Me.txtDonationMiningHours.BackColor = System.Drawing.Color.White
        Me.txtDonationMiningHours.Enabled = False
        Me.txtDonationMiningHours.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDonationMiningHours.ForeColor = System.Drawing.Color.Black
        Me.txtDonationMiningHours.Location = New System.Drawing.Point(265, 21)
        Me.txtDonationMiningHours.MaxLength = 5
        Me.txtDonationMiningHours.Name = "txtDonationMiningHours"
        Me.txtDonationMiningHours.Size = New System.Drawing.Size(50, 22)
        Me.txtDonationMiningHours.TabIndex = 506
        Me.txtDonationMiningHours.Text = "1"
        Me.txtDonationMiningHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtDonationMiningHours, resources.GetString("txtDonationMiningHours.ToolTip"))
        Me.chkDonationMining.AutoSize = True
        Me.chkDonationMining.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkDonationMining.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDonationMining.ForeColor = System.Drawing.Color.Black
        Me.chkDonationMining.Location = New System.Drawing.Point(13, 22)
        Me.chkDonationMining.Name = "chkDonationMining"
        Me.chkDonationMining.Size = New System.Drawing.Size(252, 17)
        Me.chkDonationMining.TabIndex = 505
        Me.chkDonationMining.Text = "Mine as donation to support CGWatcher for"
        Me.TTip.SetToolTip(Me.chkDonationMining, "Enables donation mining to support development of" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CGWatcher and related projects.")
        Me.chkDonationMining.UseVisualStyleBackColor = True
        Me.cmdDonationMining.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDonationMining.ForeColor = System.Drawing.Color.Black
        Me.cmdDonationMining.Location = New System.Drawing.Point(13, 67)
        Me.cmdDonationMining.Name = "cmdDonationMining"
        Me.cmdDonationMining.Size = New System.Drawing.Size(75, 23)
        Me.cmdDonationMining.TabIndex = 509
        Me.cmdDonationMining.Text = "&Start"
        Me.TTip.SetToolTip(Me.cmdDonationMining, "Start mining as a donation to support CGWatcher development")
        Me.cmdDonationMining.UseVisualStyleBackColor = True
        Me.grpIdleIntensity.Controls.Add(Me.Label5)
        Me.grpIdleIntensity.Controls.Add(Me.lblAdjustIdleIntensityNote)
        Me.grpIdleIntensity.Controls.Add(Me.txtIdleMinutes)
        Me.grpIdleIntensity.Controls.Add(Me.lblAdjustIntensityLabel1)
        Me.grpIdleIntensity.Controls.Add(Me.txtIdleIntensityValue)
        Me.grpIdleIntensity.Controls.Add(Me.chkAdjustIdleIntensity)
        Me.grpIdleIntensity.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpIdleIntensity.ForeColor = System.Drawing.Color.DimGray
        Me.grpIdleIntensity.Location = New System.Drawing.Point(17, 254)
        Me.grpIdleIntensity.Name = "grpIdleIntensity"
        Me.grpIdleIntensity.Size = New System.Drawing.Size(521, 88)
        Me.grpIdleIntensity.TabIndex = 62
        Me.grpIdleIntensity.TabStop = False
        Me.grpIdleIntensity.Text = "Idle Computer"
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(344, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(111, 13)
        Me.Label5.TabIndex = 505
        Me.Label5.Text = "Minutes before idle:"
        Me.TTip.SetToolTip(Me.Label5, "How many minutes of inactivity required before the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "computer is considered to be " & _
        "idle.")
        Me.lblAdjustIdleIntensityNote.BackColor = System.Drawing.Color.Transparent
        Me.lblAdjustIdleIntensityNote.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdjustIdleIntensityNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAdjustIdleIntensityNote.Location = New System.Drawing.Point(12, 45)
        Me.lblAdjustIdleIntensityNote.Name = "lblAdjustIdleIntensityNote"
        Me.lblAdjustIdleIntensityNote.Size = New System.Drawing.Size(504, 38)
        Me.lblAdjustIdleIntensityNote.TabIndex = 61
        Me.lblAdjustIdleIntensityNote.Text = resources.GetString("lblAdjustIdleIntensityNote.Text")
        Me.txtIdleMinutes.AccessibleDescription = "Minutes of inactivity before computer is considered idle"
        Me.txtIdleMinutes.AccessibleName = "Idle Minutes"
        Me.txtIdleMinutes.BackColor = System.Drawing.Color.White
        Me.txtIdleMinutes.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIdleMinutes.ForeColor = System.Drawing.Color.Black
        Me.txtIdleMinutes.Location = New System.Drawing.Point(461, 20)
        Me.txtIdleMinutes.MaxLength = 5
        Me.txtIdleMinutes.Name = "txtIdleMinutes"
        Me.txtIdleMinutes.Size = New System.Drawing.Size(44, 22)
        Me.txtIdleMinutes.TabIndex = 504
        Me.txtIdleMinutes.Text = "30"
        Me.txtIdleMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtIdleMinutes, "How many minutes of inactivity required before the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "computer is considered to be " & _
        "idle.")
        Me.lblAdjustIntensityLabel1.AutoSize = True
        Me.lblAdjustIntensityLabel1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdjustIntensityLabel1.ForeColor = System.Drawing.Color.Black
        Me.lblAdjustIntensityLabel1.Location = New System.Drawing.Point(238, 23)
        Me.lblAdjustIntensityLabel1.Name = "lblAdjustIntensityLabel1"
        Me.lblAdjustIntensityLabel1.Size = New System.Drawing.Size(58, 13)
        Me.lblAdjustIntensityLabel1.TabIndex = 29
        Me.lblAdjustIntensityLabel1.Text = "when idle"
        Me.TTip.SetToolTip(Me.lblAdjustIntensityLabel1, resources.GetString("lblAdjustIntensityLabel1.ToolTip"))
        Me.txtIdleIntensityValue.AccessibleDescription = "Intensity to use while computer is idle"
        Me.txtIdleIntensityValue.AccessibleName = "Idle Intensity"
        Me.txtIdleIntensityValue.BackColor = System.Drawing.Color.White
        Me.txtIdleIntensityValue.Enabled = False
        Me.txtIdleIntensityValue.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIdleIntensityValue.ForeColor = System.Drawing.Color.Black
        Me.txtIdleIntensityValue.Location = New System.Drawing.Point(175, 19)
        Me.txtIdleIntensityValue.MaxLength = 7
        Me.txtIdleIntensityValue.Name = "txtIdleIntensityValue"
        Me.txtIdleIntensityValue.Size = New System.Drawing.Size(61, 22)
        Me.txtIdleIntensityValue.TabIndex = 503
        Me.txtIdleIntensityValue.Text = "10/13"
        Me.txtIdleIntensityValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtIdleIntensityValue, resources.GetString("txtIdleIntensityValue.ToolTip"))
        Me.chkAdjustIdleIntensity.AutoSize = True
        Me.chkAdjustIdleIntensity.Enabled = False
        Me.chkAdjustIdleIntensity.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkAdjustIdleIntensity.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAdjustIdleIntensity.ForeColor = System.Drawing.Color.Black
        Me.chkAdjustIdleIntensity.Location = New System.Drawing.Point(14, 21)
        Me.chkAdjustIdleIntensity.Name = "chkAdjustIdleIntensity"
        Me.chkAdjustIdleIntensity.Size = New System.Drawing.Size(160, 17)
        Me.chkAdjustIdleIntensity.TabIndex = 502
        Me.chkAdjustIdleIntensity.Text = "Set intensity of all GPUs to"
        Me.TTip.SetToolTip(Me.chkAdjustIdleIntensity, resources.GetString("chkAdjustIdleIntensity.ToolTip"))
        Me.chkAdjustIdleIntensity.UseVisualStyleBackColor = True
        Me.tabSettings.AutoScroll = True
        Me.tabSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabSettings.Controls.Add(Me.grpMinerControls)
        Me.tabSettings.Controls.Add(Me.TabControl1)
        Me.tabSettings.Controls.Add(Me.cmdTools)
        Me.tabSettings.Controls.Add(Me.cmdSettings_Cancel)
        Me.tabSettings.Controls.Add(Me.cmdSettings_Save)
        Me.tabSettings.Location = New System.Drawing.Point(4, 22)
        Me.tabSettings.Name = "tabSettings"
        Me.tabSettings.Size = New System.Drawing.Size(555, 464)
        Me.tabSettings.TabIndex = 5
        Me.tabSettings.Text = "Settings"
        Me.grpMinerControls.Controls.Add(Me.lblMinerControlStatus)
        Me.grpMinerControls.Controls.Add(Me.cmdRestart)
        Me.grpMinerControls.Controls.Add(Me.cmdStop)
        Me.grpMinerControls.Controls.Add(Me.cmdLaunch)
        Me.grpMinerControls.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpMinerControls.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.grpMinerControls.Location = New System.Drawing.Point(22, 18)
        Me.grpMinerControls.Name = "grpMinerControls"
        Me.grpMinerControls.Size = New System.Drawing.Size(512, 77)
        Me.grpMinerControls.TabIndex = 63
        Me.grpMinerControls.TabStop = False
        Me.grpMinerControls.Text = "Miner Control"
        Me.lblMinerControlStatus.AutoEllipsis = True
        Me.lblMinerControlStatus.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinerControlStatus.Location = New System.Drawing.Point(7, 19)
        Me.lblMinerControlStatus.Name = "lblMinerControlStatus"
        Me.lblMinerControlStatus.Size = New System.Drawing.Size(245, 43)
        Me.lblMinerControlStatus.TabIndex = 15
        Me.cmdRestart.AccessibleDescription = "Restart Miner"
        Me.cmdRestart.AccessibleName = "Restart"
        Me.cmdRestart.Enabled = False
        Me.cmdRestart.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRestart.ForeColor = System.Drawing.Color.Navy
        Me.cmdRestart.Location = New System.Drawing.Point(424, 29)
        Me.cmdRestart.Name = "cmdRestart"
        Me.cmdRestart.Size = New System.Drawing.Size(77, 27)
        Me.cmdRestart.TabIndex = 14
        Me.cmdRestart.Text = "R&estart"
        Me.TTip.SetToolTip(Me.cmdRestart, "(Shift+R) Restart miner")
        Me.cmdRestart.UseVisualStyleBackColor = True
        Me.cmdStop.AccessibleDescription = "Stop Miner"
        Me.cmdStop.AccessibleName = "Stop"
        Me.cmdStop.Enabled = False
        Me.cmdStop.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStop.ForeColor = System.Drawing.Color.Maroon
        Me.cmdStop.Location = New System.Drawing.Point(341, 29)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(77, 27)
        Me.cmdStop.TabIndex = 13
        Me.cmdStop.Text = "Sto&p"
        Me.TTip.SetToolTip(Me.cmdStop, "(Shift+T) Stop and close miner")
        Me.cmdStop.UseVisualStyleBackColor = True
        Me.cmdLaunch.AccessibleDescription = "Start Miner"
        Me.cmdLaunch.AccessibleName = "Start"
        Me.cmdLaunch.Enabled = False
        Me.cmdLaunch.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLaunch.ForeColor = System.Drawing.Color.ForestGreen
        Me.cmdLaunch.Location = New System.Drawing.Point(258, 29)
        Me.cmdLaunch.Name = "cmdLaunch"
        Me.cmdLaunch.Size = New System.Drawing.Size(77, 27)
        Me.cmdLaunch.TabIndex = 12
        Me.cmdLaunch.Text = "S&tart"
        Me.TTip.SetToolTip(Me.cmdLaunch, "(Shift+M) Start miner")
        Me.cmdLaunch.UseVisualStyleBackColor = True
        Me.TabControl1.Controls.Add(Me.pageProfiles)
        Me.TabControl1.Controls.Add(Me.pageDisplay)
        Me.TabControl1.Controls.Add(Me.pageData)
        Me.TabControl1.Controls.Add(Me.pageMiner)
        Me.TabControl1.Controls.Add(Me.pageStorage)
        Me.TabControl1.Controls.Add(Me.pageCGWatcher)
        Me.TabControl1.Controls.Add(Me.pageUpdates)
        Me.TabControl1.Location = New System.Drawing.Point(18, 101)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(520, 318)
        Me.TabControl1.TabIndex = 63
        Me.pageProfiles.AutoScroll = True
        Me.pageProfiles.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pageProfiles.Controls.Add(Me.grpActiveProfile)
        Me.pageProfiles.Controls.Add(Me.lblCurrentActiveProfile)
        Me.pageProfiles.Location = New System.Drawing.Point(4, 22)
        Me.pageProfiles.Name = "pageProfiles"
        Me.pageProfiles.Padding = New System.Windows.Forms.Padding(3)
        Me.pageProfiles.Size = New System.Drawing.Size(512, 292)
        Me.pageProfiles.TabIndex = 0
        Me.pageProfiles.Text = "Profiles"
        Me.grpActiveProfile.Controls.Add(Me.lblSaveSettingsNote)
        Me.grpActiveProfile.Controls.Add(Me.grpSelectedProfile)
        Me.grpActiveProfile.Controls.Add(Me.cmdManageProfiles)
        Me.grpActiveProfile.Controls.Add(Me.cboProfile)
        Me.grpActiveProfile.Controls.Add(Me.lblProfile)
        Me.grpActiveProfile.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpActiveProfile.ForeColor = System.Drawing.Color.DimGray
        Me.grpActiveProfile.Location = New System.Drawing.Point(7, 39)
        Me.grpActiveProfile.Name = "grpActiveProfile"
        Me.grpActiveProfile.Size = New System.Drawing.Size(499, 247)
        Me.grpActiveProfile.TabIndex = 61
        Me.grpActiveProfile.TabStop = False
        Me.grpActiveProfile.Text = "Active Profile"
        Me.lblSaveSettingsNote.AutoSize = True
        Me.lblSaveSettingsNote.BackColor = System.Drawing.Color.LemonChiffon
        Me.lblSaveSettingsNote.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSaveSettingsNote.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaveSettingsNote.ForeColor = System.Drawing.Color.Black
        Me.lblSaveSettingsNote.Location = New System.Drawing.Point(151, 0)
        Me.lblSaveSettingsNote.Name = "lblSaveSettingsNote"
        Me.lblSaveSettingsNote.Size = New System.Drawing.Size(225, 15)
        Me.lblSaveSettingsNote.TabIndex = 63
        Me.lblSaveSettingsNote.Text = "Click 'Save Settings' to activate this profile"
        Me.lblSaveSettingsNote.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TTip.SetToolTip(Me.lblSaveSettingsNote, "This profile will not be activated until you click the 'Save Settings'" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "button. This also applies to" & _
        " any other settings in this Settings tab.")
        Me.lblSaveSettingsNote.Visible = False
        Me.grpSelectedProfile.Controls.Add(Me.cmdOpenBatCmdFileNotepad)
        Me.grpSelectedProfile.Controls.Add(Me.cmdOpenDirectory)
        Me.grpSelectedProfile.Controls.Add(Me.cmdOpenConfigDirectory)
        Me.grpSelectedProfile.Controls.Add(Me.cmdOpenConfigFileEditor)
        Me.grpSelectedProfile.Controls.Add(Me.cmdOpenConfigFileNotepad)
        Me.grpSelectedProfile.Controls.Add(Me.cmdProfitability)
        Me.grpSelectedProfile.Controls.Add(Me.txtProfileCoin)
        Me.grpSelectedProfile.Controls.Add(Me.lblProfileCoin)
        Me.grpSelectedProfile.Controls.Add(Me.lblSelectedProfileSettings)
        Me.grpSelectedProfile.Controls.Add(Me.txtProfileMiner)
        Me.grpSelectedProfile.Controls.Add(Me.lblProfileMiner)
        Me.grpSelectedProfile.Controls.Add(Me.Label1)
        Me.grpSelectedProfile.Controls.Add(Me.txtProfileArguments)
        Me.grpSelectedProfile.Controls.Add(Me.txtProfileConfigFile)
        Me.grpSelectedProfile.Controls.Add(Me.Label2)
        Me.grpSelectedProfile.ForeColor = System.Drawing.Color.DimGray
        Me.grpSelectedProfile.Location = New System.Drawing.Point(10, 60)
        Me.grpSelectedProfile.Name = "grpSelectedProfile"
        Me.grpSelectedProfile.Size = New System.Drawing.Size(481, 176)
        Me.grpSelectedProfile.TabIndex = 61
        Me.grpSelectedProfile.TabStop = False
        Me.grpSelectedProfile.Text = "Selected Profile Settings"
        Me.cmdOpenBatCmdFileNotepad.AccessibleDescription = "Open batch or command file in Notepad"
        Me.cmdOpenBatCmdFileNotepad.AccessibleName = "Open Open batch or command file in Notepad"
        Me.cmdOpenBatCmdFileNotepad.ForeColor = System.Drawing.Color.Black
        Me.cmdOpenBatCmdFileNotepad.Image = My.Resources.Resources.Notepad_small
        Me.cmdOpenBatCmdFileNotepad.Location = New System.Drawing.Point(416, 51)
        Me.cmdOpenBatCmdFileNotepad.Name = "cmdOpenBatCmdFileNotepad"
        Me.cmdOpenBatCmdFileNotepad.Size = New System.Drawing.Size(24, 24)
        Me.cmdOpenBatCmdFileNotepad.TabIndex = 5
        Me.TTip.SetToolTip(Me.cmdOpenBatCmdFileNotepad, "Open the specified batch or command file in Notepad.")
        Me.cmdOpenBatCmdFileNotepad.UseVisualStyleBackColor = True
        Me.cmdOpenBatCmdFileNotepad.Visible = False
        Me.cmdOpenDirectory.AccessibleDescription = "Open Profile Miner Directory"
        Me.cmdOpenDirectory.AccessibleName = "Open Profile Miner Directory"
        Me.cmdOpenDirectory.Image = My.Resources.Resources.Folder_small
        Me.cmdOpenDirectory.Location = New System.Drawing.Point(388, 51)
        Me.cmdOpenDirectory.Name = "cmdOpenDirectory"
        Me.cmdOpenDirectory.Size = New System.Drawing.Size(24, 24)
        Me.cmdOpenDirectory.TabIndex = 4
        Me.TTip.SetToolTip(Me.cmdOpenDirectory, resources.GetString("cmdOpenDirectory.ToolTip"))
        Me.cmdOpenDirectory.UseVisualStyleBackColor = True
        Me.cmdOpenConfigDirectory.AccessibleDescription = "Open Profile Config File Directory"
        Me.cmdOpenConfigDirectory.AccessibleName = "Open Profile Config File Directory"
        Me.cmdOpenConfigDirectory.Image = My.Resources.Resources.Folder_small
        Me.cmdOpenConfigDirectory.Location = New System.Drawing.Point(388, 79)
        Me.cmdOpenConfigDirectory.Name = "cmdOpenConfigDirectory"
        Me.cmdOpenConfigDirectory.Size = New System.Drawing.Size(24, 24)
        Me.cmdOpenConfigDirectory.TabIndex = 7
        Me.TTip.SetToolTip(Me.cmdOpenConfigDirectory, resources.GetString("cmdOpenConfigDirectory.ToolTip"))
        Me.cmdOpenConfigDirectory.UseVisualStyleBackColor = True
        Me.cmdOpenConfigFileEditor.AccessibleDescription = "Open Profile Config File in Config File Editor"
        Me.cmdOpenConfigFileEditor.AccessibleName = "Open Profile Config File in Config File Editor"
        Me.cmdOpenConfigFileEditor.Image = My.Resources.Resources.ConfigEditor_small
        Me.cmdOpenConfigFileEditor.Location = New System.Drawing.Point(416, 79)
        Me.cmdOpenConfigFileEditor.Name = "cmdOpenConfigFileEditor"
        Me.cmdOpenConfigFileEditor.Size = New System.Drawing.Size(24, 24)
        Me.cmdOpenConfigFileEditor.TabIndex = 8
        Me.TTip.SetToolTip(Me.cmdOpenConfigFileEditor, "Open config file in the Config File Editor.")
        Me.cmdOpenConfigFileEditor.UseVisualStyleBackColor = True
        Me.cmdOpenConfigFileNotepad.AccessibleDescription = "Open Profile Config File in Notepad"
        Me.cmdOpenConfigFileNotepad.AccessibleName = "Open Profile Config File in Notepad"
        Me.cmdOpenConfigFileNotepad.Image = My.Resources.Resources.Notepad_small
        Me.cmdOpenConfigFileNotepad.Location = New System.Drawing.Point(444, 79)
        Me.cmdOpenConfigFileNotepad.Name = "cmdOpenConfigFileNotepad"
        Me.cmdOpenConfigFileNotepad.Size = New System.Drawing.Size(24, 24)
        Me.cmdOpenConfigFileNotepad.TabIndex = 9
        Me.TTip.SetToolTip(Me.cmdOpenConfigFileNotepad, "Open the config file in Notepad")
        Me.cmdOpenConfigFileNotepad.UseVisualStyleBackColor = True
        Me.cmdProfitability.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProfitability.ForeColor = System.Drawing.Color.Black
        Me.cmdProfitability.Image = My.Resources.Resources.Profitability_small
        Me.cmdProfitability.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdProfitability.Location = New System.Drawing.Point(363, 139)
        Me.cmdProfitability.Name = "cmdProfitability"
        Me.cmdProfitability.Size = New System.Drawing.Size(104, 23)
        Me.cmdProfitability.TabIndex = 67
        Me.cmdProfitability.Text = "       Profitability"
        Me.TTip.SetToolTip(Me.cmdProfitability, "Check current profitability of all coins.")
        Me.cmdProfitability.UseVisualStyleBackColor = True
        Me.txtProfileCoin.AccessibleDescription = "Profile Coin"
        Me.txtProfileCoin.AccessibleName = "Profile Coin"
        Me.txtProfileCoin.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtProfileCoin.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProfileCoin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtProfileCoin.Location = New System.Drawing.Point(82, 136)
        Me.txtProfileCoin.Name = "txtProfileCoin"
        Me.txtProfileCoin.ReadOnly = True
        Me.txtProfileCoin.Size = New System.Drawing.Size(172, 22)
        Me.txtProfileCoin.TabIndex = 66
        Me.lblProfileCoin.AutoSize = True
        Me.lblProfileCoin.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfileCoin.ForeColor = System.Drawing.Color.Black
        Me.lblProfileCoin.Location = New System.Drawing.Point(42, 139)
        Me.lblProfileCoin.Name = "lblProfileCoin"
        Me.lblProfileCoin.Size = New System.Drawing.Size(34, 13)
        Me.lblProfileCoin.TabIndex = 65
        Me.lblProfileCoin.Text = "Coin:"
        Me.lblSelectedProfileSettings.Font = New System.Drawing.Font("Segoe UI", 7.5!)
        Me.lblSelectedProfileSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblSelectedProfileSettings.Location = New System.Drawing.Point(11, 22)
        Me.lblSelectedProfileSettings.Name = "lblSelectedProfileSettings"
        Me.lblSelectedProfileSettings.Size = New System.Drawing.Size(460, 17)
        Me.lblSelectedProfileSettings.TabIndex = 64
        Me.lblSelectedProfileSettings.Text = "Current settings for the selected profile. (To edit, click 'Manage Profiles...' t" & _
            "o open the Profile Manager.)"
        Me.txtProfileMiner.AccessibleDescription = "Profile Miner"
        Me.txtProfileMiner.AccessibleName = "Profile Miner"
        Me.txtProfileMiner.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtProfileMiner.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProfileMiner.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtProfileMiner.Location = New System.Drawing.Point(82, 52)
        Me.txtProfileMiner.Name = "txtProfileMiner"
        Me.txtProfileMiner.ReadOnly = True
        Me.txtProfileMiner.Size = New System.Drawing.Size(300, 22)
        Me.txtProfileMiner.TabIndex = 3
        Me.lblProfileMiner.AutoSize = True
        Me.lblProfileMiner.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfileMiner.ForeColor = System.Drawing.Color.Black
        Me.lblProfileMiner.Location = New System.Drawing.Point(36, 57)
        Me.lblProfileMiner.Name = "lblProfileMiner"
        Me.lblProfileMiner.Size = New System.Drawing.Size(40, 13)
        Me.lblProfileMiner.TabIndex = 59
        Me.lblProfileMiner.Text = "Miner:"
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(10, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 61
        Me.Label1.Text = "Config File:"
        Me.txtProfileArguments.AccessibleDescription = "Profile Arguments"
        Me.txtProfileArguments.AccessibleName = "Profile Arguments"
        Me.txtProfileArguments.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtProfileArguments.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProfileArguments.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtProfileArguments.Location = New System.Drawing.Point(82, 108)
        Me.txtProfileArguments.Name = "txtProfileArguments"
        Me.txtProfileArguments.ReadOnly = True
        Me.txtProfileArguments.Size = New System.Drawing.Size(300, 22)
        Me.txtProfileArguments.TabIndex = 10
        Me.txtProfileConfigFile.AccessibleDescription = "Profile Config File"
        Me.txtProfileConfigFile.AccessibleName = "Profile Config File"
        Me.txtProfileConfigFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtProfileConfigFile.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProfileConfigFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtProfileConfigFile.Location = New System.Drawing.Point(82, 80)
        Me.txtProfileConfigFile.Name = "txtProfileConfigFile"
        Me.txtProfileConfigFile.ReadOnly = True
        Me.txtProfileConfigFile.Size = New System.Drawing.Size(300, 22)
        Me.txtProfileConfigFile.TabIndex = 6
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(10, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "Arguments:"
        Me.cmdManageProfiles.AccessibleDescription = "Manage Profiles"
        Me.cmdManageProfiles.AccessibleName = "Manage Profiles"
        Me.cmdManageProfiles.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdManageProfiles.ForeColor = System.Drawing.Color.Black
        Me.cmdManageProfiles.Location = New System.Drawing.Point(362, 21)
        Me.cmdManageProfiles.Name = "cmdManageProfiles"
        Me.cmdManageProfiles.Size = New System.Drawing.Size(113, 23)
        Me.cmdManageProfiles.TabIndex = 2
        Me.cmdManageProfiles.Text = "Manage Profiles..."
        Me.TTip.SetToolTip(Me.cmdManageProfiles, "Create, edit, and delete your mining profiles " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "fo" & _
        "r easier switching between coins.")
        Me.cmdManageProfiles.UseVisualStyleBackColor = True
        Me.cboProfile.AccessibleDescription = "Profile List"
        Me.cboProfile.AccessibleName = "Profile List"
        Me.cboProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProfile.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProfile.ForeColor = System.Drawing.Color.Black
        Me.cboProfile.FormattingEnabled = True
        Me.cboProfile.Location = New System.Drawing.Point(80, 22)
        Me.cboProfile.Name = "cboProfile"
        Me.cboProfile.Size = New System.Drawing.Size(264, 21)
        Me.cboProfile.TabIndex = 1
        Me.TTip.SetToolTip(Me.cboProfile, "Select a mining profile to activate. Changing profiles while " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the miner is running will r" & _
        "equire a miner restart in order for " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the new profile to take effect.")
        Me.lblProfile.AutoSize = True
        Me.lblProfile.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfile.ForeColor = System.Drawing.Color.Black
        Me.lblProfile.Location = New System.Drawing.Point(25, 26)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(43, 13)
        Me.lblProfile.TabIndex = 59
        Me.lblProfile.Text = "Profile:"
        Me.lblCurrentActiveProfile.AutoEllipsis = True
        Me.lblCurrentActiveProfile.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentActiveProfile.ForeColor = System.Drawing.Color.DarkGreen
        Me.lblCurrentActiveProfile.Location = New System.Drawing.Point(6, 12)
        Me.lblCurrentActiveProfile.Name = "lblCurrentActiveProfile"
        Me.lblCurrentActiveProfile.Size = New System.Drawing.Size(500, 18)
        Me.lblCurrentActiveProfile.TabIndex = 62
        Me.lblCurrentActiveProfile.Text = "Current active profile: "
        Me.pageDisplay.AutoScroll = True
        Me.pageDisplay.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pageDisplay.Controls.Add(Me.GroupBox1)
        Me.pageDisplay.Location = New System.Drawing.Point(4, 22)
        Me.pageDisplay.Name = "pageDisplay"
        Me.pageDisplay.Padding = New System.Windows.Forms.Padding(3)
        Me.pageDisplay.Size = New System.Drawing.Size(512, 292)
        Me.pageDisplay.TabIndex = 1
        Me.pageDisplay.Text = "Display"
        Me.GroupBox1.Controls.Add(Me.optDiffActualShares)
        Me.GroupBox1.Controls.Add(Me.chkHideNotifications)
        Me.GroupBox1.Controls.Add(Me.optDiff1Shares)
        Me.GroupBox1.Controls.Add(Me.lblShareCountDiff)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.DimGray
        Me.GroupBox1.Location = New System.Drawing.Point(10, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(491, 270)
        Me.GroupBox1.TabIndex = 28
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Miner Settings"
        Me.optDiffActualShares.AutoSize = True
        Me.optDiffActualShares.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optDiffActualShares.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDiffActualShares.ForeColor = System.Drawing.Color.Black
        Me.optDiffActualShares.Location = New System.Drawing.Point(230, 34)
        Me.optDiffActualShares.Name = "optDiffActualShares"
        Me.optDiffActualShares.Size = New System.Drawing.Size(56, 17)
        Me.optDiffActualShares.TabIndex = 20
        Me.optDiffActualShares.TabStop = True
        Me.optDiffActualShares.Text = "Actual"
        Me.TTip.SetToolTip(Me.optDiffActualShares, resources.GetString("optDiffActualShares.ToolTip"))
        Me.optDiffActualShares.UseVisualStyleBackColor = True
        Me.chkHideNotifications.AccessibleDescription = "Hide Notifications"
        Me.chkHideNotifications.AccessibleName = "Hide Notifications"
        Me.chkHideNotifications.AutoSize = True
        Me.chkHideNotifications.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkHideNotifications.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHideNotifications.ForeColor = System.Drawing.Color.Black
        Me.chkHideNotifications.Location = New System.Drawing.Point(38, 229)
        Me.chkHideNotifications.Name = "chkHideNotifications"
        Me.chkHideNotifications.Size = New System.Drawing.Size(117, 17)
        Me.chkHideNotifications.TabIndex = 28
        Me.chkHideNotifications.Text = "Hide Notifications"
        Me.TTip.SetToolTip(Me.chkHideNotifications, "Do not show notifications")
        Me.chkHideNotifications.UseVisualStyleBackColor = True
        Me.optDiff1Shares.AutoSize = True
        Me.optDiff1Shares.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optDiff1Shares.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDiff1Shares.ForeColor = System.Drawing.Color.Black
        Me.optDiff1Shares.Location = New System.Drawing.Point(295, 34)
        Me.optDiff1Shares.Name = "optDiff1Shares"
        Me.optDiff1Shares.Size = New System.Drawing.Size(49, 17)
        Me.optDiff1Shares.TabIndex = 19
        Me.optDiff1Shares.TabStop = True
        Me.optDiff1Shares.Text = "Diff1"
        Me.TTip.SetToolTip(Me.optDiff1Shares, resources.GetString("optDiff1Shares.ToolTip"))
        Me.optDiff1Shares.UseVisualStyleBackColor = True
        Me.lblShareCountDiff.AutoSize = True
        Me.lblShareCountDiff.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShareCountDiff.ForeColor = System.Drawing.Color.Black
        Me.lblShareCountDiff.Location = New System.Drawing.Point(35, 36)
        Me.lblShareCountDiff.Name = "lblShareCountDiff"
        Me.lblShareCountDiff.Size = New System.Drawing.Size(157, 13)
        Me.lblShareCountDiff.TabIndex = 18
        Me.lblShareCountDiff.Text = "Display share count totals as:"
        Me.TTip.SetToolTip(Me.lblShareCountDiff, resources.GetString("lblShareCountDiff.ToolTip"))
        Me.pageData.AutoScroll = True
        Me.pageData.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pageData.Controls.Add(Me.grpData)
        Me.pageData.Location = New System.Drawing.Point(4, 22)
        Me.pageData.Name = "pageData"
        Me.pageData.Size = New System.Drawing.Size(512, 292)
        Me.pageData.TabIndex = 2
        Me.pageData.Text = "Data"
        Me.grpData.Controls.Add(Me.lblDataInstruction)
        Me.grpData.Controls.Add(Me.lblDataNote)
        Me.grpData.Controls.Add(Me.Label16)
        Me.grpData.Controls.Add(Me.Label15)
        Me.grpData.Controls.Add(Me.cmdBrowseOutputPath)
        Me.grpData.Controls.Add(Me.txtOutputDelimiter)
        Me.grpData.Controls.Add(Me.Label14)
        Me.grpData.Controls.Add(Me.nudOutputInterval)
        Me.grpData.Controls.Add(Me.chkOutputData)
        Me.grpData.Controls.Add(Me.lstOutputFields)
        Me.grpData.Controls.Add(Me.txtOutputPath)
        Me.grpData.Controls.Add(Me.Label13)
        Me.grpData.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpData.ForeColor = System.Drawing.Color.DimGray
        Me.grpData.Location = New System.Drawing.Point(10, 12)
        Me.grpData.Name = "grpData"
        Me.grpData.Size = New System.Drawing.Size(491, 270)
        Me.grpData.TabIndex = 32
        Me.grpData.TabStop = False
        Me.grpData.Text = "Mining Stats Output"
        Me.lblDataInstruction.AutoEllipsis = True
    End Sub

End Class
