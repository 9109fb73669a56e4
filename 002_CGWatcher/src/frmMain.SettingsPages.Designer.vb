Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeSettingsPages()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        '
        'lblDataInstruction
        '
        Me.lblDataInstruction.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataInstruction.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDataInstruction.Location = New System.Drawing.Point(14, 18)
        Me.lblDataInstruction.Name = "lblDataInstruction"
        Me.lblDataInstruction.Size = New System.Drawing.Size(220, 41)
        Me.lblDataInstruction.TabIndex = 177
        Me.lblDataInstruction.Text = "You must select at least one field for data output to occur."
        '
        'lblDataNote
        '
        Me.lblDataNote.AutoEllipsis = True
        Me.lblDataNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDataNote.Location = New System.Drawing.Point(254, 207)
        Me.lblDataNote.Name = "lblDataNote"
        Me.lblDataNote.Size = New System.Drawing.Size(220, 18)
        Me.lblDataNote.TabIndex = 176
        Me.lblDataNote.Text = "Timestamps included automatically for each record"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(50, 129)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 13)
        Me.Label16.TabIndex = 174
        Me.Label16.Text = "Delimiter:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(58, 96)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(48, 13)
        Me.Label15.TabIndex = 173
        Me.Label15.Text = "Interval:"
        '
        'cmdBrowseOutputPath
        '
        Me.cmdBrowseOutputPath.AccessibleDescription = "Browse for output data file"
        Me.cmdBrowseOutputPath.AccessibleName = "Browse for output data file"
        Me.cmdBrowseOutputPath.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseOutputPath.ForeColor = System.Drawing.Color.Black
        Me.cmdBrowseOutputPath.Location = New System.Drawing.Point(450, 228)
        Me.cmdBrowseOutputPath.Name = "cmdBrowseOutputPath"
        Me.cmdBrowseOutputPath.Size = New System.Drawing.Size(24, 24)
        Me.cmdBrowseOutputPath.TabIndex = 167
        Me.cmdBrowseOutputPath.Text = "..."
        Me.TTip.SetToolTip(Me.cmdBrowseOutputPath, "Browse for output data file")
        Me.cmdBrowseOutputPath.UseVisualStyleBackColor = True
        '
        'txtOutputDelimiter
        '
        Me.txtOutputDelimiter.AcceptsTab = True
        Me.txtOutputDelimiter.AccessibleDescription = ""
        Me.txtOutputDelimiter.AccessibleName = ""
        Me.txtOutputDelimiter.BackColor = System.Drawing.Color.White
        Me.txtOutputDelimiter.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutputDelimiter.ForeColor = System.Drawing.Color.Black
        Me.txtOutputDelimiter.Location = New System.Drawing.Point(112, 126)
        Me.txtOutputDelimiter.MaxLength = 2
        Me.txtOutputDelimiter.Multiline = True
        Me.txtOutputDelimiter.Name = "txtOutputDelimiter"
        Me.txtOutputDelimiter.Size = New System.Drawing.Size(64, 20)
        Me.txtOutputDelimiter.TabIndex = 175
        Me.txtOutputDelimiter.Text = ","
        Me.TTip.SetToolTip(Me.txtOutputDelimiter, "Character(s) used to separate data fields")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(182, 96)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(49, 13)
        Me.Label14.TabIndex = 172
        Me.Label14.Text = "seconds"
        Me.Label14.Visible = False
        '
        'nudOutputInterval
        '
        Me.nudOutputInterval.BackColor = System.Drawing.Color.White
        Me.nudOutputInterval.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudOutputInterval.ForeColor = System.Drawing.Color.Black
        Me.nudOutputInterval.Location = New System.Drawing.Point(112, 92)
        Me.nudOutputInterval.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.nudOutputInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudOutputInterval.Name = "nudOutputInterval"
        Me.nudOutputInterval.Size = New System.Drawing.Size(64, 22)
        Me.nudOutputInterval.TabIndex = 171
        Me.nudOutputInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.nudOutputInterval, "Interval for writing selected data to the output file. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The minimum value is the Monitor interval.")
        Me.nudOutputInterval.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'chkOutputData
        '
        Me.chkOutputData.AccessibleDescription = "Output Data to File"
        Me.chkOutputData.AccessibleName = "Output Data to File"
        Me.chkOutputData.AutoSize = True
        Me.chkOutputData.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkOutputData.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOutputData.ForeColor = System.Drawing.Color.Black
        Me.chkOutputData.Location = New System.Drawing.Point(16, 62)
        Me.chkOutputData.Name = "chkOutputData"
        Me.chkOutputData.Size = New System.Drawing.Size(205, 17)
        Me.chkOutputData.TabIndex = 170
        Me.chkOutputData.Text = "Output selected data to output file"
        Me.TTip.SetToolTip(Me.chkOutputData, resources.GetString("chkOutputData.ToolTip"))
        Me.chkOutputData.UseVisualStyleBackColor = True
        '
        'lstOutputFields
        '
        Me.lstOutputFields.BackColor = System.Drawing.Color.White
        Me.lstOutputFields.CheckOnClick = True
        Me.lstOutputFields.ForeColor = System.Drawing.Color.Black
        Me.lstOutputFields.FormattingEnabled = True
        Me.lstOutputFields.Location = New System.Drawing.Point(254, 18)
        Me.lstOutputFields.Name = "lstOutputFields"
        Me.lstOutputFields.Size = New System.Drawing.Size(220, 186)
        Me.lstOutputFields.TabIndex = 169
        '
        'txtOutputPath
        '
        Me.txtOutputPath.AccessibleDescription = "Output Data File Path"
        Me.txtOutputPath.AccessibleName = "Output Data File Path"
        Me.txtOutputPath.BackColor = System.Drawing.Color.White
        Me.txtOutputPath.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutputPath.ForeColor = System.Drawing.Color.Black
        Me.txtOutputPath.Location = New System.Drawing.Point(112, 229)
        Me.txtOutputPath.Name = "txtOutputPath"
        Me.txtOutputPath.Size = New System.Drawing.Size(332, 22)
        Me.txtOutputPath.TabIndex = 166
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(13, 234)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(93, 13)
        Me.Label13.TabIndex = 168
        Me.Label13.Text = "Output data file:"
        '
        'pageMiner
        '
        Me.pageMiner.AutoScroll = True
        Me.pageMiner.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pageMiner.Controls.Add(Me.grpCGMinerControl)
        Me.pageMiner.Location = New System.Drawing.Point(4, 22)
        Me.pageMiner.Name = "pageMiner"
        Me.pageMiner.Size = New System.Drawing.Size(512, 292)
        Me.pageMiner.TabIndex = 3
        Me.pageMiner.Text = "Miner"
        '
        'grpCGMinerControl
        '
        Me.grpCGMinerControl.Controls.Add(Me.chkAlwaysKillMiner)
        Me.grpCGMinerControl.Controls.Add(Me.lblBeta)
        Me.grpCGMinerControl.Controls.Add(Me.chkSwitchProfileWithoutRestart)
        Me.grpCGMinerControl.Controls.Add(Me.chkKillMinerOnRestart)
        Me.grpCGMinerControl.Controls.Add(Me.Label11)
        Me.grpCGMinerControl.Controls.Add(Me.txtMinerPort)
        Me.grpCGMinerControl.Controls.Add(Me.chkOverrideAPIPort)
        Me.grpCGMinerControl.Controls.Add(Me.txtMinerAddress)
        Me.grpCGMinerControl.Controls.Add(Me.lblMinerAddress)
        Me.grpCGMinerControl.Controls.Add(Me.cboShowCGMiner)
        Me.grpCGMinerControl.Controls.Add(Me.lblRunCGMiner)
        Me.grpCGMinerControl.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCGMinerControl.ForeColor = System.Drawing.Color.DimGray
        Me.grpCGMinerControl.Location = New System.Drawing.Point(10, 12)
        Me.grpCGMinerControl.Name = "grpCGMinerControl"
        Me.grpCGMinerControl.Size = New System.Drawing.Size(491, 270)
        Me.grpCGMinerControl.TabIndex = 27
        Me.grpCGMinerControl.TabStop = False
        Me.grpCGMinerControl.Text = "Miner Settings"
        '
        'chkAlwaysKillMiner
        '
        Me.chkAlwaysKillMiner.AccessibleDescription = "Always Kill Miner Process"
        Me.chkAlwaysKillMiner.AccessibleName = "Always Kill Miner Process"
        Me.chkAlwaysKillMiner.AutoSize = True
        Me.chkAlwaysKillMiner.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkAlwaysKillMiner.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlwaysKillMiner.ForeColor = System.Drawing.Color.Black
        Me.chkAlwaysKillMiner.Location = New System.Drawing.Point(15, 167)
        Me.chkAlwaysKillMiner.Name = "chkAlwaysKillMiner"
        Me.chkAlwaysKillMiner.Size = New System.Drawing.Size(334, 17)
        Me.chkAlwaysKillMiner.TabIndex = 23
        Me.chkAlwaysKillMiner.Text = "Always kill miner process instead of sending 'quit' command"
        Me.TTip.SetToolTip(Me.chkAlwaysKillMiner, resources.GetString("chkAlwaysKillMiner.ToolTip"))
        Me.chkAlwaysKillMiner.UseVisualStyleBackColor = True
        '
        'lblBeta
        '
        Me.lblBeta.AutoSize = True
        Me.lblBeta.BackColor = System.Drawing.Color.Transparent
        Me.lblBeta.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBeta.ForeColor = System.Drawing.Color.DarkRed
        Me.lblBeta.Location = New System.Drawing.Point(370, 192)
        Me.lblBeta.Name = "lblBeta"
        Me.lblBeta.Size = New System.Drawing.Size(41, 13)
        Me.lblBeta.TabIndex = 22
        Me.lblBeta.Text = "[BETA]"
        Me.TTip.SetToolTip(Me.lblBeta, "This feature is new and should be considered experimental." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please report unexpected behavior to the developer.")
        '
        'chkSwitchProfileWithoutRestart
        '
        Me.chkSwitchProfileWithoutRestart.AccessibleDescription = "Switch Profile Without Restart"
        Me.chkSwitchProfileWithoutRestart.AccessibleName = "Switch Profile Without Restart"
        Me.chkSwitchProfileWithoutRestart.AutoSize = True
        Me.chkSwitchProfileWithoutRestart.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkSwitchProfileWithoutRestart.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSwitchProfileWithoutRestart.ForeColor = System.Drawing.Color.Black
        Me.chkSwitchProfileWithoutRestart.Location = New System.Drawing.Point(15, 190)
        Me.chkSwitchProfileWithoutRestart.Name = "chkSwitchProfileWithoutRestart"
        Me.chkSwitchProfileWithoutRestart.Size = New System.Drawing.Size(359, 17)
        Me.chkSwitchProfileWithoutRestart.TabIndex = 21
        Me.chkSwitchProfileWithoutRestart.Text = "Attempt to switch profile without restarting miner when possible"
        Me.TTip.SetToolTip(Me.chkSwitchProfileWithoutRestart, resources.GetString("chkSwitchProfileWithoutRestart.ToolTip"))
        Me.chkSwitchProfileWithoutRestart.UseVisualStyleBackColor = True
        '
        'chkKillMinerOnRestart
        '
        Me.chkKillMinerOnRestart.AccessibleDescription = "Kill Miner Process on Restart"
        Me.chkKillMinerOnRestart.AccessibleName = "Kill Miner Process on Restart"
        Me.chkKillMinerOnRestart.AutoSize = True
        Me.chkKillMinerOnRestart.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkKillMinerOnRestart.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkKillMinerOnRestart.ForeColor = System.Drawing.Color.Black
        Me.chkKillMinerOnRestart.Location = New System.Drawing.Point(15, 145)
        Me.chkKillMinerOnRestart.Name = "chkKillMinerOnRestart"
        Me.chkKillMinerOnRestart.Size = New System.Drawing.Size(370, 17)
        Me.chkKillMinerOnRestart.TabIndex = 20
        Me.chkKillMinerOnRestart.Text = "Kill miner process during restart instead of sending 'quit' command"
        Me.TTip.SetToolTip(Me.chkKillMinerOnRestart, resources.GetString("chkKillMinerOnRestart.ToolTip"))
        Me.chkKillMinerOnRestart.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(32, 95)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(83, 13)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Miner API Port:"
        '
        'txtMinerPort
        '
        Me.txtMinerPort.AccessibleDescription = "Miner Port"
        Me.txtMinerPort.AccessibleName = "Miner Port"
        Me.txtMinerPort.BackColor = System.Drawing.Color.White
        Me.txtMinerPort.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinerPort.ForeColor = System.Drawing.Color.Black
        Me.txtMinerPort.Location = New System.Drawing.Point(278, 88)
        Me.txtMinerPort.MaxLength = 5
        Me.txtMinerPort.Name = "txtMinerPort"
        Me.txtMinerPort.Size = New System.Drawing.Size(107, 22)
        Me.txtMinerPort.TabIndex = 18
        Me.txtMinerPort.Text = "4028"
        Me.TTip.SetToolTip(Me.txtMinerPort, resources.GetString("txtMinerPort.ToolTip"))
        '
        'chkOverrideAPIPort
        '
        Me.chkOverrideAPIPort.AutoSize = True
        Me.chkOverrideAPIPort.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkOverrideAPIPort.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOverrideAPIPort.ForeColor = System.Drawing.Color.Black
        Me.chkOverrideAPIPort.Location = New System.Drawing.Point(15, 122)
        Me.chkOverrideAPIPort.Name = "chkOverrideAPIPort"
        Me.chkOverrideAPIPort.Size = New System.Drawing.Size(424, 17)
        Me.chkOverrideAPIPort.TabIndex = 17
        Me.chkOverrideAPIPort.Text = "Use only this API port - override config settings (enable for multiple instances)"
        Me.TTip.SetToolTip(Me.chkOverrideAPIPort, resources.GetString("chkOverrideAPIPort.ToolTip"))
        Me.chkOverrideAPIPort.UseVisualStyleBackColor = True
        '
        'txtMinerAddress
        '
        Me.txtMinerAddress.AccessibleDescription = "Miner Address"
        Me.txtMinerAddress.AccessibleName = "Miner Address"
        Me.txtMinerAddress.BackColor = System.Drawing.Color.White
        Me.txtMinerAddress.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinerAddress.ForeColor = System.Drawing.Color.Black
        Me.txtMinerAddress.Location = New System.Drawing.Point(278, 60)
        Me.txtMinerAddress.MaxLength = 15
        Me.txtMinerAddress.Name = "txtMinerAddress"
        Me.txtMinerAddress.Size = New System.Drawing.Size(107, 22)
        Me.txtMinerAddress.TabIndex = 16
        Me.txtMinerAddress.Text = "127.0.0.1"
        Me.TTip.SetToolTip(Me.txtMinerAddress, resources.GetString("txtMinerAddress.ToolTip"))
        '
        'lblMinerAddress
        '
        Me.lblMinerAddress.AutoSize = True
        Me.lblMinerAddress.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinerAddress.ForeColor = System.Drawing.Color.Black
        Me.lblMinerAddress.Location = New System.Drawing.Point(32, 65)
        Me.lblMinerAddress.Name = "lblMinerAddress"
        Me.lblMinerAddress.Size = New System.Drawing.Size(103, 13)
        Me.lblMinerAddress.TabIndex = 1
        Me.lblMinerAddress.Text = "Miner API Address:"
        '
        'cboShowCGMiner
        '
        Me.cboShowCGMiner.AccessibleDescription = "Miner Window Mode"
        Me.cboShowCGMiner.AccessibleName = "Miner Window Mode"
        Me.cboShowCGMiner.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShowCGMiner.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboShowCGMiner.ForeColor = System.Drawing.Color.Black
        Me.cboShowCGMiner.FormattingEnabled = True
        Me.cboShowCGMiner.Items.AddRange(New Object() {"Normal", "Minimized", "Hidden"})
        Me.cboShowCGMiner.Location = New System.Drawing.Point(278, 32)
        Me.cboShowCGMiner.Name = "cboShowCGMiner"
        Me.cboShowCGMiner.Size = New System.Drawing.Size(126, 21)
        Me.cboShowCGMiner.TabIndex = 15
        Me.TTip.SetToolTip(Me.cboShowCGMiner, resources.GetString("cboShowCGMiner.ToolTip"))
        '
        'lblRunCGMiner
        '
        Me.lblRunCGMiner.AutoSize = True
        Me.lblRunCGMiner.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRunCGMiner.ForeColor = System.Drawing.Color.Black
        Me.lblRunCGMiner.Location = New System.Drawing.Point(32, 37)
        Me.lblRunCGMiner.Name = "lblRunCGMiner"
        Me.lblRunCGMiner.Size = New System.Drawing.Size(117, 13)
        Me.lblRunCGMiner.TabIndex = 10
        Me.lblRunCGMiner.Text = "Miner window mode:"
        Me.TTip.SetToolTip(Me.lblRunCGMiner, "Which window mode to use when starting the miner")
        '
        'pageStorage
        '
        Me.pageStorage.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pageStorage.Controls.Add(Me.GroupBox4)
        Me.pageStorage.Location = New System.Drawing.Point(4, 22)
        Me.pageStorage.Name = "pageStorage"
        Me.pageStorage.Size = New System.Drawing.Size(512, 292)
        Me.pageStorage.TabIndex = 6
        Me.pageStorage.Text = "Storage"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cmdBrowseVariablesDataPath)
        Me.GroupBox4.Controls.Add(Me.cmdBrowseProfileDataPath)
        Me.GroupBox4.Controls.Add(Me.txtVariableDataPath)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.txtProfileDataPath)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.DimGray
        Me.GroupBox4.Location = New System.Drawing.Point(10, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(491, 91)
        Me.GroupBox4.TabIndex = 31
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Data File Locations"
        '
        'cmdBrowseVariablesDataPath
        '
        Me.cmdBrowseVariablesDataPath.AccessibleDescription = "Browse for variables data file"
        Me.cmdBrowseVariablesDataPath.AccessibleName = "Browse for variables data file"
        Me.cmdBrowseVariablesDataPath.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseVariablesDataPath.ForeColor = System.Drawing.Color.Black
        Me.cmdBrowseVariablesDataPath.Location = New System.Drawing.Point(450, 49)
        Me.cmdBrowseVariablesDataPath.Name = "cmdBrowseVariablesDataPath"
        Me.cmdBrowseVariablesDataPath.Size = New System.Drawing.Size(24, 24)
        Me.cmdBrowseVariablesDataPath.TabIndex = 164
        Me.cmdBrowseVariablesDataPath.Text = "..."
        Me.TTip.SetToolTip(Me.cmdBrowseVariablesDataPath, "Browse for variables data file")
        Me.cmdBrowseVariablesDataPath.UseVisualStyleBackColor = True
        '
        'cmdBrowseProfileDataPath
        '
        Me.cmdBrowseProfileDataPath.AccessibleDescription = "Browse for profiles data file"
        Me.cmdBrowseProfileDataPath.AccessibleName = "Browse for profiles data file"
        Me.cmdBrowseProfileDataPath.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseProfileDataPath.ForeColor = System.Drawing.Color.Black
        Me.cmdBrowseProfileDataPath.Location = New System.Drawing.Point(450, 21)
        Me.cmdBrowseProfileDataPath.Name = "cmdBrowseProfileDataPath"
        Me.cmdBrowseProfileDataPath.Size = New System.Drawing.Size(24, 24)
        Me.cmdBrowseProfileDataPath.TabIndex = 161
        Me.cmdBrowseProfileDataPath.Text = "..."
        Me.TTip.SetToolTip(Me.cmdBrowseProfileDataPath, "Browse for profiles data file")
        Me.cmdBrowseProfileDataPath.UseVisualStyleBackColor = True
        '
        'txtVariableDataPath
        '
        Me.txtVariableDataPath.AccessibleDescription = "Variables Data File"
        Me.txtVariableDataPath.AccessibleName = "Variables Data File"
        Me.txtVariableDataPath.BackColor = System.Drawing.Color.White
        Me.txtVariableDataPath.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVariableDataPath.ForeColor = System.Drawing.Color.Black
        Me.txtVariableDataPath.Location = New System.Drawing.Point(129, 50)
        Me.txtVariableDataPath.Name = "txtVariableDataPath"
        Me.txtVariableDataPath.Size = New System.Drawing.Size(315, 22)
        Me.txtVariableDataPath.TabIndex = 163
        Me.TTip.SetToolTip(Me.txtVariableDataPath, "Variables Data File")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(21, 55)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(102, 13)
        Me.Label12.TabIndex = 165
        Me.Label12.Text = "Variables data file:"
        '
        'txtProfileDataPath
        '
        Me.txtProfileDataPath.AccessibleDescription = "Profiles Data File"
        Me.txtProfileDataPath.AccessibleName = "Profiles Data File"
        Me.txtProfileDataPath.BackColor = System.Drawing.Color.White
        Me.txtProfileDataPath.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProfileDataPath.ForeColor = System.Drawing.Color.Black
        Me.txtProfileDataPath.Location = New System.Drawing.Point(129, 22)
        Me.txtProfileDataPath.Name = "txtProfileDataPath"
        Me.txtProfileDataPath.Size = New System.Drawing.Size(315, 22)
        Me.txtProfileDataPath.TabIndex = 160
        Me.TTip.SetToolTip(Me.txtProfileDataPath, "Profiles Data File")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(30, 27)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 13)
        Me.Label9.TabIndex = 162
        Me.Label9.Text = "Profiles data file:"
        '
        'pageCGWatcher
        '
        Me.pageCGWatcher.AutoScroll = True
        Me.pageCGWatcher.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pageCGWatcher.Controls.Add(Me.grpOptions)
        Me.pageCGWatcher.Location = New System.Drawing.Point(4, 22)
        Me.pageCGWatcher.Name = "pageCGWatcher"
        Me.pageCGWatcher.Size = New System.Drawing.Size(512, 292)
        Me.pageCGWatcher.TabIndex = 4
        Me.pageCGWatcher.Text = "CGWatcher"
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.lblStartupDelay)
        Me.grpOptions.Controls.Add(Me.lblStartupDelaySeconds)
        Me.grpOptions.Controls.Add(Me.nudStartupDelay)
        Me.grpOptions.Controls.Add(Me.cboStartupMethod)
        Me.grpOptions.Controls.Add(Me.Label18)
        Me.grpOptions.Controls.Add(Me.PictureBox1)
        Me.grpOptions.Controls.Add(Me.optAutoRunAllUsers)
        Me.grpOptions.Controls.Add(Me.optAutoRunCurrentUser)
        Me.grpOptions.Controls.Add(Me.Label10)
        Me.grpOptions.Controls.Add(Me.chkNoExitPrompt)
        Me.grpOptions.Controls.Add(Me.chkStartMinimized)
        Me.grpOptions.Controls.Add(Me.nudAutoLaunchDelay)
        Me.grpOptions.Controls.Add(Me.chkAutoRun)
        Me.grpOptions.Controls.Add(Me.chkMinimizeToTray)
        Me.grpOptions.Controls.Add(Me.chkAutoRunCGMiner)
        Me.grpOptions.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpOptions.ForeColor = System.Drawing.Color.DimGray
        Me.grpOptions.Location = New System.Drawing.Point(10, 12)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(491, 270)
        Me.grpOptions.TabIndex = 30
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "CGWatcher Settings"
        '
        'lblStartupDelay
        '
        Me.lblStartupDelay.AutoSize = True
        Me.lblStartupDelay.BackColor = System.Drawing.Color.Transparent
        Me.lblStartupDelay.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartupDelay.ForeColor = System.Drawing.Color.Black
        Me.lblStartupDelay.Location = New System.Drawing.Point(40, 104)
        Me.lblStartupDelay.Name = "lblStartupDelay"
        Me.lblStartupDelay.Size = New System.Drawing.Size(262, 13)
        Me.lblStartupDelay.TabIndex = 92
        Me.lblStartupDelay.Text = "At Windows startup, delay CGWatcher startup by:"
        '
        'lblStartupDelaySeconds
        '
        Me.lblStartupDelaySeconds.AutoSize = True
        Me.lblStartupDelaySeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblStartupDelaySeconds.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartupDelaySeconds.ForeColor = System.Drawing.Color.Black
        Me.lblStartupDelaySeconds.Location = New System.Drawing.Point(422, 104)
        Me.lblStartupDelaySeconds.Name = "lblStartupDelaySeconds"
        Me.lblStartupDelaySeconds.Size = New System.Drawing.Size(49, 13)
        Me.lblStartupDelaySeconds.TabIndex = 91
        Me.lblStartupDelaySeconds.Text = "seconds"
        '
        'nudStartupDelay
        '
        Me.nudStartupDelay.BackColor = System.Drawing.Color.White
        Me.nudStartupDelay.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudStartupDelay.ForeColor = System.Drawing.Color.Black
        Me.nudStartupDelay.Location = New System.Drawing.Point(352, 100)
        Me.nudStartupDelay.Maximum = New Decimal(New Integer() {1800, 0, 0, 0})
        Me.nudStartupDelay.Name = "nudStartupDelay"
        Me.nudStartupDelay.Size = New System.Drawing.Size(64, 22)
        Me.nudStartupDelay.TabIndex = 24
        Me.nudStartupDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.nudStartupDelay, "Seconds to delay CGWatcher startup when starting with" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "windows. Default: 0 (disabled)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "*Note: you will not se" & _
                "e the CGWatcher window or splash" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "screen until the delay period is over.")
        '
        'cboStartupMethod
        '
        Me.cboStartupMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStartupMethod.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStartupMethod.ForeColor = System.Drawing.Color.Black
        Me.cboStartupMethod.FormattingEnabled = True
        Me.cboStartupMethod.Items.AddRange(New Object() {"using registry (recommended)", "using Startup folder"})
        Me.cboStartupMethod.Location = New System.Drawing.Point(65, 49)
        Me.cboStartupMethod.Name = "cboStartupMethod"
        Me.cboStartupMethod.Size = New System.Drawing.Size(205, 21)
        Me.cboStartupMethod.TabIndex = 21
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(276, 52)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(22, 13)
        Me.Label18.TabIndex = 87
        Me.Label18.Text = "for"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.admin
        Me.PictureBox1.Location = New System.Drawing.Point(376, 74)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabIndex = 86
        Me.PictureBox1.TabStop = False
        Me.TTip.SetToolTip(Me.PictureBox1, "This option may require you run CGWatcher as Administrator.")
        '
        'optAutoRunAllUsers
        '
        Me.optAutoRunAllUsers.AutoSize = True
        Me.optAutoRunAllUsers.BackColor = System.Drawing.Color.Transparent
        Me.optAutoRunAllUsers.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optAutoRunAllUsers.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAutoRunAllUsers.ForeColor = System.Drawing.Color.Black
        Me.optAutoRunAllUsers.Location = New System.Drawing.Point(304, 73)
        Me.optAutoRunAllUsers.Name = "optAutoRunAllUsers"
        Me.optAutoRunAllUsers.Size = New System.Drawing.Size(68, 17)
        Me.optAutoRunAllUsers.TabIndex = 23
        Me.optAutoRunAllUsers.Text = "All Users"
        Me.TTip.SetToolTip(Me.optAutoRunAllUsers, resources.GetString("optAutoRunAllUsers.ToolTip"))
        Me.optAutoRunAllUsers.UseVisualStyleBackColor = False
        '
        'optAutoRunCurrentUser
        '
        Me.optAutoRunCurrentUser.AutoSize = True
        Me.optAutoRunCurrentUser.BackColor = System.Drawing.Color.Transparent
        Me.optAutoRunCurrentUser.Checked = True
        Me.optAutoRunCurrentUser.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optAutoRunCurrentUser.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAutoRunCurrentUser.ForeColor = System.Drawing.Color.Black
        Me.optAutoRunCurrentUser.Location = New System.Drawing.Point(304, 50)
        Me.optAutoRunCurrentUser.Name = "optAutoRunCurrentUser"
        Me.optAutoRunCurrentUser.Size = New System.Drawing.Size(171, 17)
        Me.optAutoRunCurrentUser.TabIndex = 22
        Me.optAutoRunCurrentUser.TabStop = True
        Me.optAutoRunCurrentUser.Text = "Current User (recommended)"
        Me.TTip.SetToolTip(Me.optAutoRunCurrentUser, resources.GetString("optAutoRunCurrentUser.ToolTip"))
        Me.optAutoRunCurrentUser.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(422, 175)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 13)
        Me.Label10.TabIndex = 83
        Me.Label10.Text = "seconds"
        '
        'chkNoExitPrompt
        '
        Me.chkNoExitPrompt.AccessibleDescription = "Don't prompt on CGWatcher exit"
        Me.chkNoExitPrompt.AccessibleName = "Don't prompt on CGWatcher exit"
        Me.chkNoExitPrompt.AutoSize = True
        Me.chkNoExitPrompt.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkNoExitPrompt.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNoExitPrompt.ForeColor = System.Drawing.Color.Black
        Me.chkNoExitPrompt.Location = New System.Drawing.Point(25, 196)
        Me.chkNoExitPrompt.Name = "chkNoExitPrompt"
        Me.chkNoExitPrompt.Size = New System.Drawing.Size(132, 17)
        Me.chkNoExitPrompt.TabIndex = 29
        Me.chkNoExitPrompt.Text = "Don't prompt on exit"
        Me.TTip.SetToolTip(Me.chkNoExitPrompt, resources.GetString("chkNoExitPrompt.ToolTip"))
        Me.chkNoExitPrompt.UseVisualStyleBackColor = True
        '
        'chkStartMinimized
        '
        Me.chkStartMinimized.AccessibleDescription = "Start CGWatcher minimized"
        Me.chkStartMinimized.AccessibleName = "Start CGWatcher minimized"
        Me.chkStartMinimized.AutoSize = True
        Me.chkStartMinimized.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkStartMinimized.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStartMinimized.ForeColor = System.Drawing.Color.Black
        Me.chkStartMinimized.Location = New System.Drawing.Point(25, 127)
        Me.chkStartMinimized.Name = "chkStartMinimized"
        Me.chkStartMinimized.Size = New System.Drawing.Size(312, 17)
        Me.chkStartMinimized.TabIndex = 25
        Me.chkStartMinimized.Text = "Start CGWatcher minimized (splash screen is still shown)"
        Me.TTip.SetToolTip(Me.chkStartMinimized, resources.GetString("chkStartMinimized.ToolTip"))
        Me.chkStartMinimized.UseVisualStyleBackColor = True
        '
        'nudAutoLaunchDelay
        '
        Me.nudAutoLaunchDelay.BackColor = System.Drawing.Color.White
        Me.nudAutoLaunchDelay.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudAutoLaunchDelay.ForeColor = System.Drawing.Color.Black
        Me.nudAutoLaunchDelay.Location = New System.Drawing.Point(352, 171)
        Me.nudAutoLaunchDelay.Maximum = New Decimal(New Integer() {1800, 0, 0, 0})
        Me.nudAutoLaunchDelay.Name = "nudAutoLaunchDelay"
        Me.nudAutoLaunchDelay.Size = New System.Drawing.Size(64, 22)
        Me.nudAutoLaunchDelay.TabIndex = 28
        Me.nudAutoLaunchDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.nudAutoLaunchDelay, "Seconds to delay the automatic launch of the miner when" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CGWatcher starts.")
        Me.nudAutoLaunchDelay.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkAutoRun
        '
        Me.chkAutoRun.AccessibleDescription = "Autorun CGWatcher when Windows starts"
        Me.chkAutoRun.AccessibleName = "Autorun CGWatcher when Windows starts"
        Me.chkAutoRun.AutoSize = True
        Me.chkAutoRun.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkAutoRun.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoRun.ForeColor = System.Drawing.Color.Black
        Me.chkAutoRun.Location = New System.Drawing.Point(25, 25)
        Me.chkAutoRun.Name = "chkAutoRun"
        Me.chkAutoRun.Size = New System.Drawing.Size(224, 17)
        Me.chkAutoRun.TabIndex = 20
        Me.chkAutoRun.Text = "Start CGWatcher when Windows starts"
        Me.TTip.SetToolTip(Me.chkAutoRun, "Launches this program automatically when Windows starts")
        Me.chkAutoRun.UseVisualStyleBackColor = True
        '
        'chkMinimizeToTray
        '
        Me.chkMinimizeToTray.AccessibleDescription = "Minimize CGWatcher to system tray"
        Me.chkMinimizeToTray.AccessibleName = "Minimize CGWatcher to system tray"
        Me.chkMinimizeToTray.AutoSize = True
        Me.chkMinimizeToTray.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkMinimizeToTray.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMinimizeToTray.ForeColor = System.Drawing.Color.Black
        Me.chkMinimizeToTray.Location = New System.Drawing.Point(25, 150)
        Me.chkMinimizeToTray.Name = "chkMinimizeToTray"
        Me.chkMinimizeToTray.Size = New System.Drawing.Size(224, 17)
        Me.chkMinimizeToTray.TabIndex = 26
        Me.chkMinimizeToTray.Text = "Minimize CGWatcher to the system tray"
        Me.TTip.SetToolTip(Me.chkMinimizeToTray, "Minimize CGWatcher to the system tray.")
        Me.chkMinimizeToTray.UseVisualStyleBackColor = True
        '
        'chkAutoRunCGMiner
        '
        Me.chkAutoRunCGMiner.AccessibleDescription = "Autorun ming when CGWatcher starts"
        Me.chkAutoRunCGMiner.AccessibleName = "Autorun ming when CGWatcher starts"
        Me.chkAutoRunCGMiner.AutoSize = True
        Me.chkAutoRunCGMiner.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkAutoRunCGMiner.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoRunCGMiner.ForeColor = System.Drawing.Color.Black
        Me.chkAutoRunCGMiner.Location = New System.Drawing.Point(25, 173)
        Me.chkAutoRunCGMiner.Name = "chkAutoRunCGMiner"
        Me.chkAutoRunCGMiner.Size = New System.Drawing.Size(321, 17)
        Me.chkAutoRunCGMiner.TabIndex = 27
        Me.chkAutoRunCGMiner.Text = "Launch miner automatically when CGWatcher starts, after "
        Me.TTip.SetToolTip(Me.chkAutoRunCGMiner, "Launches the miner automatically (if it is not already " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "running) when this program is started.")
        Me.chkAutoRunCGMiner.UseVisualStyleBackColor = True
        '
        'pageUpdates
        '
        Me.pageUpdates.AutoScroll = True
        Me.pageUpdates.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pageUpdates.Controls.Add(Me.GroupBox3)
        Me.pageUpdates.Location = New System.Drawing.Point(4, 22)
        Me.pageUpdates.Name = "pageUpdates"
        Me.pageUpdates.Size = New System.Drawing.Size(512, 292)
        Me.pageUpdates.TabIndex = 5
        Me.pageUpdates.Text = "Updates"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkIncludeBetaBuilds)
        Me.GroupBox3.Controls.Add(Me.chkAutoUpdate)
        Me.GroupBox3.Controls.Add(Me.chkAutoUpdateCheck)
        Me.GroupBox3.Controls.Add(Me.pnlUpdate)
        Me.GroupBox3.Controls.Add(Me.cmdCheckUpdate)
        Me.GroupBox3.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.DimGray
        Me.GroupBox3.Location = New System.Drawing.Point(10, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(491, 270)
        Me.GroupBox3.TabIndex = 31
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "CGWatcher Settings"
        '
        'chkIncludeBetaBuilds
        '
        Me.chkIncludeBetaBuilds.AccessibleDescription = "Update Beta Builds"
        Me.chkIncludeBetaBuilds.AccessibleName = "Update Beta Builds"
        Me.chkIncludeBetaBuilds.AutoSize = True
        Me.chkIncludeBetaBuilds.Enabled = False
        Me.chkIncludeBetaBuilds.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIncludeBetaBuilds.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncludeBetaBuilds.ForeColor = System.Drawing.Color.Black
        Me.chkIncludeBetaBuilds.Location = New System.Drawing.Point(25, 71)
        Me.chkIncludeBetaBuilds.Name = "chkIncludeBetaBuilds"
        Me.chkIncludeBetaBuilds.Size = New System.Drawing.Size(385, 17)
        Me.chkIncludeBetaBuilds.TabIndex = 27
        Me.chkIncludeBetaBuilds.Text = "Include beta builds when checking for and auto-updating CGWatcher"
        Me.TTip.SetToolTip(Me.chkIncludeBetaBuilds, "This option ensures you have the latest version of CGWatcher," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "including beta builds which may have experimental features" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or have not been thoroughly tested.")
        Me.chkIncludeBetaBuilds.UseVisualStyleBackColor = True
        '
        'chkAutoUpdate
        '
        Me.chkAutoUpdate.AccessibleDescription = "Auto Update"
        Me.chkAutoUpdate.AccessibleName = "Auto Update"
        Me.chkAutoUpdate.AutoSize = True
        Me.chkAutoUpdate.Enabled = False
        Me.chkAutoUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkAutoUpdate.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoUpdate.ForeColor = System.Drawing.Color.Black
        Me.chkAutoUpdate.Location = New System.Drawing.Point(25, 48)
        Me.chkAutoUpdate.Name = "chkAutoUpdate"
        Me.chkAutoUpdate.Size = New System.Drawing.Size(350, 17)
        Me.chkAutoUpdate.TabIndex = 26
        Me.chkAutoUpdate.Text = "Automatically update CGWatcher when new version is available"
        Me.TTip.SetToolTip(Me.chkAutoUpdate, resources.GetString("chkAutoUpdate.ToolTip"))
        Me.chkAutoUpdate.UseVisualStyleBackColor = True
        '
        'chkAutoUpdateCheck
        '
        Me.chkAutoUpdateCheck.AccessibleDescription = "Auto Check for Update"
        Me.chkAutoUpdateCheck.AccessibleName = "Auto Check for Update"
        Me.chkAutoUpdateCheck.AutoSize = True
        Me.chkAutoUpdateCheck.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkAutoUpdateCheck.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoUpdateCheck.ForeColor = System.Drawing.Color.Black
        Me.chkAutoUpdateCheck.Location = New System.Drawing.Point(25, 25)
        Me.chkAutoUpdateCheck.Name = "chkAutoUpdateCheck"
        Me.chkAutoUpdateCheck.Size = New System.Drawing.Size(360, 17)
        Me.chkAutoUpdateCheck.TabIndex = 25
        Me.chkAutoUpdateCheck.Text = "Automatically check for updates at startup and then once per day"
        Me.TTip.SetToolTip(Me.chkAutoUpdateCheck, resources.GetString("chkAutoUpdateCheck.ToolTip"))
        Me.chkAutoUpdateCheck.UseVisualStyleBackColor = True
        '
        'cmdTools
        '
        Me.cmdTools.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTools.ForeColor = System.Drawing.Color.Black
        Me.cmdTools.Location = New System.Drawing.Point(18, 426)
        Me.cmdTools.Name = "cmdTools"
        Me.cmdTools.Size = New System.Drawing.Size(100, 23)
        Me.cmdTools.TabIndex = 28
        Me.cmdTools.Text = "Other Tools..."
        Me.TTip.SetToolTip(Me.cmdTools, "Show tools menu")
        Me.cmdTools.UseVisualStyleBackColor = True
        '
        'cmdSettings_Cancel
        '
        Me.cmdSettings_Cancel.AccessibleDescription = "Cancel Settings changes"
        Me.cmdSettings_Cancel.AccessibleName = "Cancel Settings"
        Me.cmdSettings_Cancel.ForeColor = System.Drawing.Color.Black
        Me.cmdSettings_Cancel.Location = New System.Drawing.Point(446, 426)
        Me.cmdSettings_Cancel.Name = "cmdSettings_Cancel"
        Me.cmdSettings_Cancel.Size = New System.Drawing.Size(92, 23)
        Me.cmdSettings_Cancel.TabIndex = 30
        Me.cmdSettings_Cancel.Text = "Ca&ncel"
        Me.TTip.SetToolTip(Me.cmdSettings_Cancel, "Cancels any changes made and returns settings to their last saved values.")
        Me.cmdSettings_Cancel.UseVisualStyleBackColor = True
        '
        'cmdSettings_Save
        '
        Me.cmdSettings_Save.AccessibleDescription = "Save Settings"
        Me.cmdSettings_Save.AccessibleName = "Save Settings"
        Me.cmdSettings_Save.ForeColor = System.Drawing.Color.Black
        Me.cmdSettings_Save.Location = New System.Drawing.Point(348, 426)
        Me.cmdSettings_Save.Name = "cmdSettings_Save"
        Me.cmdSettings_Save.Size = New System.Drawing.Size(92, 23)
        Me.cmdSettings_Save.TabIndex = 29
        Me.cmdSettings_Save.Text = "&Save Settings"
        Me.TTip.SetToolTip(Me.cmdSettings_Save, "Save Settings. Changes to options on this tab are not" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "applied until you save them by clicking this button.")
        Me.cmdSettings_Save.UseVisualStyleBackColor = True
        '
        'tabLog
        '
        Me.tabLog.AutoScroll = True
        Me.tabLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabLog.Controls.Add(Me.cmdOpenMinerLog)
        Me.tabLog.Controls.Add(Me.chkLogShowDebug)
        Me.tabLog.Controls.Add(Me.cmdClearLogText)
        Me.tabLog.Controls.Add(Me.cmdClearLogFile)
        Me.tabLog.Controls.Add(Me.cmdOpenLogFile)
        Me.tabLog.Controls.Add(Me.rtbLog)
        Me.tabLog.Location = New System.Drawing.Point(4, 22)
        Me.tabLog.Name = "tabLog"
        Me.tabLog.Size = New System.Drawing.Size(555, 464)
        Me.tabLog.TabIndex = 2
        Me.tabLog.Text = "Log"
        '
        'cmdOpenMinerLog
        '
        Me.cmdOpenMinerLog.AccessibleDescription = "Open miner.log file in Notepad"
        Me.cmdOpenMinerLog.AccessibleName = "Open miner.log"
        Me.cmdOpenMinerLog.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenMinerLog.Location = New System.Drawing.Point(309, 435)
        Me.cmdOpenMinerLog.Name = "cmdOpenMinerLog"
        Me.cmdOpenMinerLog.Size = New System.Drawing.Size(92, 20)
        Me.cmdOpenMinerLog.TabIndex = 5
        Me.cmdOpenMinerLog.Text = "Open &Miner Log"
        Me.TTip.SetToolTip(Me.cmdOpenMinerLog, "Open miner.log in Notepad, which displays miner events.")
        Me.cmdOpenMinerLog.UseVisualStyleBackColor = True
        '
        'chkLogShowDebug
        '
        Me.chkLogShowDebug.AccessibleDescription = "Show Debug log entries"
        Me.chkLogShowDebug.AccessibleName = "Show Debug log entries"
        Me.chkLogShowDebug.AutoSize = True
        Me.chkLogShowDebug.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkLogShowDebug.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLogShowDebug.Location = New System.Drawing.Point(422, 439)
        Me.chkLogShowDebug.Name = "chkLogShowDebug"
        Me.chkLogShowDebug.Size = New System.Drawing.Size(117, 16)
        Me.chkLogShowDebug.TabIndex = 6
        Me.chkLogShowDebug.Text = "Show &Debug Log Entries"
        Me.TTip.SetToolTip(Me.chkLogShowDebug, "If checked, debug log entries are included in the Log textbox. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Debug entries provide more information for trouble-shooting, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "but are generally not necessary for normal use.")
        Me.chkLogShowDebug.UseVisualStyleBackColor = True
        '
        'cmdClearLogText
        '
        Me.cmdClearLogText.AccessibleDescription = "Clear the Log Text"
        Me.cmdClearLogText.AccessibleName = "Clear Log Text"
        Me.cmdClearLogText.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearLogText.Location = New System.Drawing.Point(15, 435)
        Me.cmdClearLogText.Name = "cmdClearLogText"
        Me.cmdClearLogText.Size = New System.Drawing.Size(92, 20)
        Me.cmdClearLogText.TabIndex = 2
        Me.cmdClearLogText.Text = "C&lear Log Text"
        Me.TTip.SetToolTip(Me.cmdClearLogText, "Clears the log textbox without actually deleting log entries. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If you enable or disable the Show Debug Entries option after" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "clearing the log text, all applicable log entries will be reloaded.")
        Me.cmdClearLogText.UseVisualStyleBackColor = True
        '
        'cmdClearLogFile
        '
        Me.cmdClearLogFile.AccessibleDescription = "Clear all data from log file"
        Me.cmdClearLogFile.AccessibleName = "Clear Entire Log File"
        Me.cmdClearLogFile.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearLogFile.Location = New System.Drawing.Point(113, 435)
        Me.cmdClearLogFile.Name = "cmdClearLogFile"
        Me.cmdClearLogFile.Size = New System.Drawing.Size(92, 20)
        Me.cmdClearLogFile.TabIndex = 3
        Me.cmdClearLogFile.Text = "Clear &Entire Log"
        Me.TTip.SetToolTip(Me.cmdClearLogFile, resources.GetString("cmdClearLogFile.ToolTip"))
        Me.cmdClearLogFile.UseVisualStyleBackColor = True
        '
        'cmdOpenLogFile
        '
        Me.cmdOpenLogFile.AccessibleDescription = "Open log file in Notepad"
        Me.cmdOpenLogFile.AccessibleName = "Open Log File"
        Me.cmdOpenLogFile.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenLogFile.Location = New System.Drawing.Point(211, 435)
        Me.cmdOpenLogFile.Name = "cmdOpenLogFile"
        Me.cmdOpenLogFile.Size = New System.Drawing.Size(92, 20)
        Me.cmdOpenLogFile.TabIndex = 4
        Me.cmdOpenLogFile.Text = "&Open in Notepad"
        Me.TTip.SetToolTip(Me.cmdOpenLogFile, "Open the log file in Notepad. This allows you to see the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "entire log history, rather than just the log entries recorded " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "since the last time CGWatcher was opened.")
        Me.cmdOpenLogFile.UseVisualStyleBackColor = True
        '
        'rtbLog
        '
        Me.rtbLog.AccessibleDescription = "Log"
        Me.rtbLog.AccessibleName = "Log"
        Me.rtbLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.rtbLog.BorderStyle = System.Windows.Forms.BorderStyle.None
    End Sub


End Class
