Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeStatusMonitorTabs()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        '
        'txtStats_Rejected
        '
        Me.txtStats_Rejected.AccessibleDescription = "Rejected Shares"
        Me.txtStats_Rejected.AccessibleName = "Rejected Shares"
        Me.txtStats_Rejected.BackColor = System.Drawing.Color.White
        Me.txtStats_Rejected.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtStats_Rejected.Location = New System.Drawing.Point(381, 11)
        Me.txtStats_Rejected.Name = "txtStats_Rejected"
        Me.txtStats_Rejected.ReadOnly = True
        Me.txtStats_Rejected.Size = New System.Drawing.Size(93, 22)
        Me.txtStats_Rejected.TabIndex = 102
        Me.txtStats_Rejected.TabStop = False
        Me.txtStats_Rejected.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtStats_Rejected, resources.GetString("txtStats_Rejected.ToolTip"))
        '
        'txtStats_FoundBlocks
        '
        Me.txtStats_FoundBlocks.AccessibleDescription = "Found Blocks"
        Me.txtStats_FoundBlocks.AccessibleName = "Found Blocks"
        Me.txtStats_FoundBlocks.BackColor = System.Drawing.Color.White
        Me.txtStats_FoundBlocks.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtStats_FoundBlocks.Location = New System.Drawing.Point(120, 167)
        Me.txtStats_FoundBlocks.Name = "txtStats_FoundBlocks"
        Me.txtStats_FoundBlocks.ReadOnly = True
        Me.txtStats_FoundBlocks.Size = New System.Drawing.Size(93, 22)
        Me.txtStats_FoundBlocks.TabIndex = 113
        Me.txtStats_FoundBlocks.TabStop = False
        Me.txtStats_FoundBlocks.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtStats_FoundBlocks, "Found blocks")
        '
        'txtStats_Getworks
        '
        Me.txtStats_Getworks.AccessibleDescription = "Getworks"
        Me.txtStats_Getworks.AccessibleName = "Getworks"
        Me.txtStats_Getworks.BackColor = System.Drawing.Color.White
        Me.txtStats_Getworks.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtStats_Getworks.Location = New System.Drawing.Point(120, 89)
        Me.txtStats_Getworks.Name = "txtStats_Getworks"
        Me.txtStats_Getworks.ReadOnly = True
        Me.txtStats_Getworks.Size = New System.Drawing.Size(93, 22)
        Me.txtStats_Getworks.TabIndex = 107
        Me.txtStats_Getworks.TabStop = False
        Me.txtStats_Getworks.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtStats_Getworks, "Getworks")
        '
        'txtStats_Custom
        '
        Me.txtStats_Custom.AccessibleDescription = "Efficiency"
        Me.txtStats_Custom.AccessibleName = "Efficiency"
        Me.txtStats_Custom.BackColor = System.Drawing.Color.White
        Me.txtStats_Custom.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtStats_Custom.Location = New System.Drawing.Point(381, 141)
        Me.txtStats_Custom.Name = "txtStats_Custom"
        Me.txtStats_Custom.ReadOnly = True
        Me.txtStats_Custom.Size = New System.Drawing.Size(93, 22)
        Me.txtStats_Custom.TabIndex = 112
        Me.txtStats_Custom.TabStop = False
        Me.txtStats_Custom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtStats_RemoteFailures
        '
        Me.txtStats_RemoteFailures.AccessibleDescription = "Remote Failures"
        Me.txtStats_RemoteFailures.AccessibleName = "Remote Failures"
        Me.txtStats_RemoteFailures.BackColor = System.Drawing.Color.White
        Me.txtStats_RemoteFailures.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtStats_RemoteFailures.Location = New System.Drawing.Point(381, 115)
        Me.txtStats_RemoteFailures.Name = "txtStats_RemoteFailures"
        Me.txtStats_RemoteFailures.ReadOnly = True
        Me.txtStats_RemoteFailures.Size = New System.Drawing.Size(93, 22)
        Me.txtStats_RemoteFailures.TabIndex = 110
        Me.txtStats_RemoteFailures.TabStop = False
        Me.txtStats_RemoteFailures.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtStats_RemoteFailures, "Remote fail occasions (server slow to accept work)")
        '
        'txtStats_Errors
        '
        Me.txtStats_Errors.AccessibleDescription = "Hardware Errors"
        Me.txtStats_Errors.AccessibleName = "Hardware Errors"
        Me.txtStats_Errors.BackColor = System.Drawing.Color.White
        Me.txtStats_Errors.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtStats_Errors.Location = New System.Drawing.Point(381, 63)
        Me.txtStats_Errors.Name = "txtStats_Errors"
        Me.txtStats_Errors.ReadOnly = True
        Me.txtStats_Errors.Size = New System.Drawing.Size(93, 22)
        Me.txtStats_Errors.TabIndex = 106
        Me.txtStats_Errors.TabStop = False
        Me.txtStats_Errors.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtStats_Errors, resources.GetString("txtStats_Errors.ToolTip"))
        '
        'txtStats_Utility
        '
        Me.txtStats_Utility.AccessibleDescription = "Utility (shares/min)"
        Me.txtStats_Utility.AccessibleName = "Utility"
        Me.txtStats_Utility.BackColor = System.Drawing.Color.White
        Me.txtStats_Utility.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtStats_Utility.Location = New System.Drawing.Point(120, 37)
        Me.txtStats_Utility.Name = "txtStats_Utility"
        Me.txtStats_Utility.ReadOnly = True
        Me.txtStats_Utility.Size = New System.Drawing.Size(93, 22)
        Me.txtStats_Utility.TabIndex = 103
        Me.txtStats_Utility.TabStop = False
        Me.txtStats_Utility.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtStats_Utility, "Utility defined as the number of shares per minute")
        '
        'txtStats_GetworkFailures
        '
        Me.txtStats_GetworkFailures.AccessibleDescription = "Getwork Failures"
        Me.txtStats_GetworkFailures.AccessibleName = "Getwork Failures"
        Me.txtStats_GetworkFailures.BackColor = System.Drawing.Color.White
        Me.txtStats_GetworkFailures.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtStats_GetworkFailures.Location = New System.Drawing.Point(381, 89)
        Me.txtStats_GetworkFailures.Name = "txtStats_GetworkFailures"
        Me.txtStats_GetworkFailures.ReadOnly = True
        Me.txtStats_GetworkFailures.Size = New System.Drawing.Size(93, 22)
        Me.txtStats_GetworkFailures.TabIndex = 108
        Me.txtStats_GetworkFailures.TabStop = False
        Me.txtStats_GetworkFailures.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtStats_GetworkFailures, "Getwork fail occasions (server slow to provide work)")
        '
        'txtStats_NewBlocks
        '
        Me.txtStats_NewBlocks.AccessibleDescription = "New Blocks"
        Me.txtStats_NewBlocks.AccessibleName = "New Blocks"
        Me.txtStats_NewBlocks.BackColor = System.Drawing.Color.White
        Me.txtStats_NewBlocks.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtStats_NewBlocks.Location = New System.Drawing.Point(120, 141)
        Me.txtStats_NewBlocks.Name = "txtStats_NewBlocks"
        Me.txtStats_NewBlocks.ReadOnly = True
        Me.txtStats_NewBlocks.Size = New System.Drawing.Size(93, 22)
        Me.txtStats_NewBlocks.TabIndex = 111
        Me.txtStats_NewBlocks.TabStop = False
        Me.txtStats_NewBlocks.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtStats_NewBlocks, "New blocks detected on the network")
        '
        'txtStats_BestShare
        '
        Me.txtStats_BestShare.AccessibleDescription = "Best Share"
        Me.txtStats_BestShare.AccessibleName = "Best Share"
        Me.txtStats_BestShare.BackColor = System.Drawing.Color.White
        Me.txtStats_BestShare.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtStats_BestShare.Location = New System.Drawing.Point(120, 115)
        Me.txtStats_BestShare.Name = "txtStats_BestShare"
        Me.txtStats_BestShare.ReadOnly = True
        Me.txtStats_BestShare.Size = New System.Drawing.Size(93, 22)
        Me.txtStats_BestShare.TabIndex = 109
        Me.txtStats_BestShare.TabStop = False
        Me.txtStats_BestShare.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtStats_BestShare, "Best share")
        '
        'linkEditCustomValue
        '
        Me.linkEditCustomValue.ActiveLinkColor = System.Drawing.Color.SkyBlue
        Me.linkEditCustomValue.AutoSize = True
        Me.linkEditCustomValue.BackColor = System.Drawing.Color.Transparent
        Me.linkEditCustomValue.LinkColor = System.Drawing.Color.Blue
        Me.linkEditCustomValue.Location = New System.Drawing.Point(480, 148)
        Me.linkEditCustomValue.Name = "linkEditCustomValue"
        Me.linkEditCustomValue.Size = New System.Drawing.Size(27, 13)
        Me.linkEditCustomValue.TabIndex = 133
        Me.linkEditCustomValue.TabStop = True
        Me.linkEditCustomValue.Text = "Edit"
        Me.TTip.SetToolTip(Me.linkEditCustomValue, resources.GetString("linkEditCustomValue.ToolTip"))
        Me.linkEditCustomValue.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'lblElapsedMiningTime
        '
        Me.lblElapsedMiningTime.AutoEllipsis = True
        Me.lblElapsedMiningTime.BackColor = System.Drawing.Color.Transparent
        Me.lblElapsedMiningTime.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblElapsedMiningTime.ForeColor = System.Drawing.Color.White
        Me.lblElapsedMiningTime.Location = New System.Drawing.Point(124, 218)
        Me.lblElapsedMiningTime.Name = "lblElapsedMiningTime"
        Me.lblElapsedMiningTime.Size = New System.Drawing.Size(251, 13)
        Me.lblElapsedMiningTime.TabIndex = 132
        Me.lblElapsedMiningTime.Text = "Elapsed:"
        Me.TTip.SetToolTip(Me.lblElapsedMiningTime, "How long the current miner process has been running")
        '
        'lblFoundBlockAverage
        '
        Me.lblFoundBlockAverage.AutoEllipsis = True
        Me.lblFoundBlockAverage.BackColor = System.Drawing.Color.Transparent
        Me.lblFoundBlockAverage.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFoundBlockAverage.Location = New System.Drawing.Point(220, 171)
        Me.lblFoundBlockAverage.Name = "lblFoundBlockAverage"
        Me.lblFoundBlockAverage.Size = New System.Drawing.Size(87, 18)
        Me.lblFoundBlockAverage.TabIndex = 131
        Me.lblFoundBlockAverage.Text = "(0 min avg)"
        Me.TTip.SetToolTip(Me.lblFoundBlockAverage, "Average rate at which you solve blocks.")
        '
        'lblPercentDiscarded
        '
        Me.lblPercentDiscarded.AutoSize = True
        Me.lblPercentDiscarded.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercentDiscarded.Location = New System.Drawing.Point(159, 271)
        Me.lblPercentDiscarded.Name = "lblPercentDiscarded"
        Me.lblPercentDiscarded.Size = New System.Drawing.Size(29, 12)
        Me.lblPercentDiscarded.TabIndex = 119
        Me.lblPercentDiscarded.Text = "0.50%"
        Me.lblPercentDiscarded.Visible = False
        '
        'lblNewBlockAverage
        '
        Me.lblNewBlockAverage.AutoEllipsis = True
        Me.lblNewBlockAverage.BackColor = System.Drawing.Color.Transparent
        Me.lblNewBlockAverage.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewBlockAverage.Location = New System.Drawing.Point(219, 145)
        Me.lblNewBlockAverage.Name = "lblNewBlockAverage"
        Me.lblNewBlockAverage.Size = New System.Drawing.Size(88, 18)
        Me.lblNewBlockAverage.TabIndex = 130
        Me.lblNewBlockAverage.Text = "(0 min avg)"
        Me.TTip.SetToolTip(Me.lblNewBlockAverage, "Average rate new blocks are solved.")
        '
        'lblPercentHardwareErrors
        '
        Me.lblPercentHardwareErrors.AutoSize = True
        Me.lblPercentHardwareErrors.BackColor = System.Drawing.Color.Transparent
        Me.lblPercentHardwareErrors.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercentHardwareErrors.Location = New System.Drawing.Point(479, 67)
        Me.lblPercentHardwareErrors.Name = "lblPercentHardwareErrors"
        Me.lblPercentHardwareErrors.Size = New System.Drawing.Size(17, 12)
        Me.lblPercentHardwareErrors.TabIndex = 129
        Me.lblPercentHardwareErrors.Text = "0%"
        '
        'txtStats_Discarded
        '
        Me.txtStats_Discarded.AccessibleDescription = "Discarded Work"
        Me.txtStats_Discarded.AccessibleName = "Discarded Work"
        Me.txtStats_Discarded.BackColor = System.Drawing.Color.White
        Me.txtStats_Discarded.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtStats_Discarded.Location = New System.Drawing.Point(60, 266)
        Me.txtStats_Discarded.Name = "txtStats_Discarded"
        Me.txtStats_Discarded.ReadOnly = True
        Me.txtStats_Discarded.Size = New System.Drawing.Size(93, 22)
        Me.txtStats_Discarded.TabIndex = 106
        Me.txtStats_Discarded.TabStop = False
        Me.txtStats_Discarded.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtStats_Discarded, "Discarded work items (work from block no longer valid to work on)")
        Me.txtStats_Discarded.Visible = False
        '
        'lblDiscarded
        '
        Me.lblDiscarded.AutoSize = True
        Me.lblDiscarded.BackColor = System.Drawing.Color.Transparent
        Me.lblDiscarded.ForeColor = System.Drawing.Color.Black
        Me.lblDiscarded.Location = New System.Drawing.Point(-7, 269)
        Me.lblDiscarded.Name = "lblDiscarded"
        Me.lblDiscarded.Size = New System.Drawing.Size(61, 13)
        Me.lblDiscarded.TabIndex = 23
        Me.lblDiscarded.Text = "Discarded:"
        Me.lblDiscarded.Visible = False
        '
        'lblStats_Profile
        '
        Me.lblStats_Profile.AccessibleDescription = "Miner Profile"
        Me.lblStats_Profile.AccessibleName = "Miner Profile"
        Me.lblStats_Profile.AutoEllipsis = True
        Me.lblStats_Profile.BackColor = System.Drawing.Color.Transparent
        Me.lblStats_Profile.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStats_Profile.ForeColor = System.Drawing.Color.White
        Me.lblStats_Profile.Location = New System.Drawing.Point(120, 195)
        Me.lblStats_Profile.Name = "lblStats_Profile"
        Me.lblStats_Profile.Size = New System.Drawing.Size(255, 23)
        Me.lblStats_Profile.TabIndex = 127
        Me.TTip.SetToolTip(Me.lblStats_Profile, "The profile the miner is currently using (if running) or " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "will use when started (if not running.)"
              )
        '
        'picStatusName
        '
        Me.picStatusName.BackColor = System.Drawing.Color.Transparent
        Me.picStatusName.Image = My.Resources.Resources.cgwatcher_small
        Me.picStatusName.Location = New System.Drawing.Point(10, 245)
        Me.picStatusName.Name = "picStatusName"
        Me.picStatusName.Size = New System.Drawing.Size(126, 25)
        Me.picStatusName.TabIndex = 128
        Me.picStatusName.TabStop = False
        Me.picStatusName.Visible = False
        '
        'lblMiner
        '
        Me.lblMiner.AutoSize = True
        Me.lblMiner.BackColor = System.Drawing.Color.Transparent
        Me.lblMiner.ForeColor = System.Drawing.Color.Black
        Me.lblMiner.Location = New System.Drawing.Point(38, 199)
        Me.lblMiner.Name = "lblMiner"
        Me.lblMiner.Size = New System.Drawing.Size(76, 13)
        Me.lblMiner.TabIndex = 2
        Me.lblMiner.Text = "Miner Profile:"
        '
        'lblWorkUtilitySuffix
        '
        Me.lblWorkUtilitySuffix.AutoSize = True
        Me.lblWorkUtilitySuffix.BackColor = System.Drawing.Color.Transparent
        Me.lblWorkUtilitySuffix.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWorkUtilitySuffix.Location = New System.Drawing.Point(219, 67)
        Me.lblWorkUtilitySuffix.Name = "lblWorkUtilitySuffix"
        Me.lblWorkUtilitySuffix.Size = New System.Drawing.Size(50, 12)
        Me.lblWorkUtilitySuffix.TabIndex = 126
        Me.lblWorkUtilitySuffix.Text = "shares/min"
        '
        'cmdPause
        '
        Me.cmdPause.BackColor = System.Drawing.Color.Transparent
        Me.cmdPause.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPause.ForeColor = System.Drawing.Color.DarkGray
        Me.cmdPause.Location = New System.Drawing.Point(185, 236)
        Me.cmdPause.Name = "cmdPause"
        Me.cmdPause.Size = New System.Drawing.Size(178, 36)
        Me.cmdPause.TabIndex = 1
        Me.cmdPause.Text = "Wait..."
        Me.cmdPause.UseVisualStyleBackColor = False
        '
        'lblUtilitySuffix
        '
        Me.lblUtilitySuffix.AutoSize = True
        Me.lblUtilitySuffix.BackColor = System.Drawing.Color.Transparent
        Me.lblUtilitySuffix.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUtilitySuffix.Location = New System.Drawing.Point(219, 42)
        Me.lblUtilitySuffix.Name = "lblUtilitySuffix"
        Me.lblUtilitySuffix.Size = New System.Drawing.Size(50, 12)
        Me.lblUtilitySuffix.TabIndex = 121
        Me.lblUtilitySuffix.Text = "shares/min"
        '
        'lblPrivilege
        '
        Me.lblPrivilege.AutoSize = True
        Me.lblPrivilege.BackColor = System.Drawing.Color.Transparent
        Me.lblPrivilege.ForeColor = System.Drawing.Color.Black
        Me.lblPrivilege.Location = New System.Drawing.Point(313, 173)
        Me.lblPrivilege.Name = "lblPrivilege"
        Me.lblPrivilege.Size = New System.Drawing.Size(62, 13)
        Me.lblPrivilege.TabIndex = 5
        Me.lblPrivilege.Text = "API Access:"
        '
        'lblPercentAccepted
        '
        Me.lblPercentAccepted.AutoSize = True
        Me.lblPercentAccepted.BackColor = System.Drawing.Color.Transparent
        Me.lblPercentAccepted.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercentAccepted.Location = New System.Drawing.Point(220, 16)
        Me.lblPercentAccepted.Name = "lblPercentAccepted"
        Me.lblPercentAccepted.Size = New System.Drawing.Size(17, 12)
        Me.lblPercentAccepted.TabIndex = 116
        Me.lblPercentAccepted.Text = "0%"
        '
        'lblWorkUtility
        '
        Me.lblWorkUtility.AutoSize = True
        Me.lblWorkUtility.BackColor = System.Drawing.Color.Transparent
        Me.lblWorkUtility.ForeColor = System.Drawing.Color.Black
        Me.lblWorkUtility.Location = New System.Drawing.Point(43, 70)
        Me.lblWorkUtility.Name = "lblWorkUtility"
        Me.lblWorkUtility.Size = New System.Drawing.Size(71, 13)
        Me.lblWorkUtility.TabIndex = 120
        Me.lblWorkUtility.Text = "Work Utility:"
        '
        'lblAccepted
        '
        Me.lblAccepted.AutoSize = True
        Me.lblAccepted.BackColor = System.Drawing.Color.Transparent
        Me.lblAccepted.ForeColor = System.Drawing.Color.Black
        Me.lblAccepted.Location = New System.Drawing.Point(57, 18)
        Me.lblAccepted.Name = "lblAccepted"
        Me.lblAccepted.Size = New System.Drawing.Size(57, 13)
        Me.lblAccepted.TabIndex = 7
        Me.lblAccepted.Text = "Accepted:"
        '
        'lblRejected
        '
        Me.lblRejected.AutoSize = True
        Me.lblRejected.BackColor = System.Drawing.Color.Transparent
        Me.lblRejected.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRejected.ForeColor = System.Drawing.Color.Black
        Me.lblRejected.Location = New System.Drawing.Point(321, 18)
        Me.lblRejected.Name = "lblRejected"
        Me.lblRejected.Size = New System.Drawing.Size(54, 13)
        Me.lblRejected.TabIndex = 9
        Me.lblRejected.Text = "Rejected:"
        '
        'lblPercentStale
        '
        Me.lblPercentStale.AutoSize = True
        Me.lblPercentStale.BackColor = System.Drawing.Color.Transparent
        Me.lblPercentStale.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercentStale.Location = New System.Drawing.Point(480, 42)
        Me.lblPercentStale.Name = "lblPercentStale"
        Me.lblPercentStale.Size = New System.Drawing.Size(17, 12)
        Me.lblPercentStale.TabIndex = 118
        Me.lblPercentStale.Text = "0%"
        '
        'lblPercentRejected
        '
        Me.lblPercentRejected.AutoSize = True
        Me.lblPercentRejected.BackColor = System.Drawing.Color.Transparent
        Me.lblPercentRejected.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercentRejected.Location = New System.Drawing.Point(480, 16)
        Me.lblPercentRejected.Name = "lblPercentRejected"
        Me.lblPercentRejected.Size = New System.Drawing.Size(17, 12)
        Me.lblPercentRejected.TabIndex = 117
        Me.lblPercentRejected.Text = "0%"
        '
        'lblFoundBlocks
        '
        Me.lblFoundBlocks.AutoSize = True
        Me.lblFoundBlocks.BackColor = System.Drawing.Color.Transparent
        Me.lblFoundBlocks.ForeColor = System.Drawing.Color.Black
        Me.lblFoundBlocks.Location = New System.Drawing.Point(34, 173)
        Me.lblFoundBlocks.Name = "lblFoundBlocks"
        Me.lblFoundBlocks.Size = New System.Drawing.Size(80, 13)
        Me.lblFoundBlocks.TabIndex = 12
        Me.lblFoundBlocks.Text = "Found Blocks:"
        '
        'lblGetworks
        '
        Me.lblGetworks.AutoSize = True
        Me.lblGetworks.BackColor = System.Drawing.Color.Transparent
        Me.lblGetworks.ForeColor = System.Drawing.Color.Black
        Me.lblGetworks.Location = New System.Drawing.Point(55, 96)
        Me.lblGetworks.Name = "lblGetworks"
        Me.lblGetworks.Size = New System.Drawing.Size(59, 13)
        Me.lblGetworks.TabIndex = 14
        Me.lblGetworks.Text = "Getworks:"
        '
        'lblStale
        '
        Me.lblStale.AutoSize = True
        Me.lblStale.BackColor = System.Drawing.Color.Transparent
        Me.lblStale.ForeColor = System.Drawing.Color.Black
        Me.lblStale.Location = New System.Drawing.Point(340, 44)
        Me.lblStale.Name = "lblStale"
        Me.lblStale.Size = New System.Drawing.Size(35, 13)
        Me.lblStale.TabIndex = 16
        Me.lblStale.Text = "Stale:"
        '
        'lblCustomStat
        '
        Me.lblCustomStat.AutoEllipsis = True
        Me.lblCustomStat.BackColor = System.Drawing.Color.Transparent
        Me.lblCustomStat.ForeColor = System.Drawing.Color.Black
        Me.lblCustomStat.Location = New System.Drawing.Point(269, 148)
        Me.lblCustomStat.Name = "lblCustomStat"
        Me.lblCustomStat.Size = New System.Drawing.Size(106, 16)
        Me.lblCustomStat.TabIndex = 33
        Me.lblCustomStat.Text = "Efficiency:"
        Me.lblCustomStat.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblErrors
        '
        Me.lblErrors.AutoSize = True
        Me.lblErrors.BackColor = System.Drawing.Color.Transparent
        Me.lblErrors.ForeColor = System.Drawing.Color.Black
        Me.lblErrors.Location = New System.Drawing.Point(282, 70)
        Me.lblErrors.Name = "lblErrors"
        Me.lblErrors.Size = New System.Drawing.Size(93, 13)
        Me.lblErrors.TabIndex = 19
        Me.lblErrors.Text = "Hardware Errors:"
        '
        'cmdRefresh
        '
        Me.cmdRefresh.AccessibleDescription = "Refresh Statistics"
        Me.cmdRefresh.AccessibleName = "Refresh Statistics"
        Me.cmdRefresh.Location = New System.Drawing.Point(381, 194)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(93, 23)
        Me.cmdRefresh.TabIndex = 2
        Me.cmdRefresh.Text = "Re&fresh"
        Me.TTip.SetToolTip(Me.cmdRefresh, "Refresh miner data now." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note: This does not" &
                " perform monitoring checks. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "It only refreshes the data that is displayed.")
        Me.cmdRefresh.UseVisualStyleBackColor = True
        '
        'lblUtility
        '
        Me.lblUtility.AutoSize = True
        Me.lblUtility.BackColor = System.Drawing.Color.Transparent
        Me.lblUtility.ForeColor = System.Drawing.Color.Black
        Me.lblUtility.Location = New System.Drawing.Point(74, 44)
        Me.lblUtility.Name = "lblUtility"
        Me.lblUtility.Size = New System.Drawing.Size(40, 13)
        Me.lblUtility.TabIndex = 21
        Me.lblUtility.Text = "Utility:"
        '
        'lblRemoteFailures
        '
        Me.lblRemoteFailures.AutoSize = True
        Me.lblRemoteFailures.BackColor = System.Drawing.Color.Transparent
        Me.lblRemoteFailures.ForeColor = System.Drawing.Color.Black
        Me.lblRemoteFailures.Location = New System.Drawing.Point(283, 122)
        Me.lblRemoteFailures.Name = "lblRemoteFailures"
        Me.lblRemoteFailures.Size = New System.Drawing.Size(92, 13)
        Me.lblRemoteFailures.TabIndex = 31
        Me.lblRemoteFailures.Text = "Remote Failures:"
        '
        'lblNewBlocks
        '
        Me.lblNewBlocks.AutoSize = True
        Me.lblNewBlocks.BackColor = System.Drawing.Color.Transparent
        Me.lblNewBlocks.ForeColor = System.Drawing.Color.Black
        Me.lblNewBlocks.Location = New System.Drawing.Point(24, 148)
        Me.lblNewBlocks.Name = "lblNewBlocks"
        Me.lblNewBlocks.Size = New System.Drawing.Size(90, 13)
        Me.lblNewBlocks.TabIndex = 25
        Me.lblNewBlocks.Text = "Network Blocks:"
        '
        'lblGetworkFailures
        '
        Me.lblGetworkFailures.AutoSize = True
        Me.lblGetworkFailures.BackColor = System.Drawing.Color.Transparent
        Me.lblGetworkFailures.ForeColor = System.Drawing.Color.Black
        Me.lblGetworkFailures.Location = New System.Drawing.Point(278, 96)
        Me.lblGetworkFailures.Name = "lblGetworkFailures"
        Me.lblGetworkFailures.Size = New System.Drawing.Size(97, 13)
        Me.lblGetworkFailures.TabIndex = 29
        Me.lblGetworkFailures.Text = "Getwork Failures:"
        '
        'lblBestShare
        '
        Me.lblBestShare.AutoSize = True
        Me.lblBestShare.BackColor = System.Drawing.Color.Transparent
        Me.lblBestShare.ForeColor = System.Drawing.Color.Black
        Me.lblBestShare.Location = New System.Drawing.Point(50, 122)
        Me.lblBestShare.Name = "lblBestShare"
        Me.lblBestShare.Size = New System.Drawing.Size(64, 13)
        Me.lblBestShare.TabIndex = 27
        Me.lblBestShare.Text = "Best Share:"
        '
        'tabMonitor
        '
        Me.tabMonitor.AutoScroll = True
        Me.tabMonitor.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabMonitor.Controls.Add(Me.tabSubMonitor)
        Me.tabMonitor.Location = New System.Drawing.Point(4, 22)
        Me.tabMonitor.Name = "tabMonitor"
        Me.tabMonitor.Size = New System.Drawing.Size(555, 464)
        Me.tabMonitor.TabIndex = 3
        Me.tabMonitor.Text = "Monitor"
        '
        'tabSubMonitor
        '
        Me.tabSubMonitor.Controls.Add(Me.tabMonitor1)
        Me.tabSubMonitor.Controls.Add(Me.tabMonitorOverheat)
        Me.tabSubMonitor.Controls.Add(Me.tabMonitorOther)
        Me.tabSubMonitor.Location = New System.Drawing.Point(3, 6)
        Me.tabSubMonitor.Name = "tabSubMonitor"
        Me.tabSubMonitor.SelectedIndex = 0
        Me.tabSubMonitor.Size = New System.Drawing.Size(549, 455)
        Me.tabSubMonitor.TabIndex = 78
        '
        'tabMonitor1
        '
        Me.tabMonitor1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabMonitor1.Controls.Add(Me.grpMonitor)
        Me.tabMonitor1.Location = New System.Drawing.Point(4, 22)
        Me.tabMonitor1.Name = "tabMonitor1"
        Me.tabMonitor1.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMonitor1.Size = New System.Drawing.Size(541, 429)
        Me.tabMonitor1.TabIndex = 0
        Me.tabMonitor1.Text = "Monitor"
        '
        'grpMonitor
        '
        Me.grpMonitor.Controls.Add(Me.cboHashrateRestartItem)
        Me.grpMonitor.Controls.Add(Me.lblTimePerShare)
        Me.grpMonitor.Controls.Add(Me.nudLowDeviceCount)
        Me.grpMonitor.Controls.Add(Me.chkRestartOnLowDeviceCount)
        Me.grpMonitor.Controls.Add(Me.lblMonitorDevices)
        Me.grpMonitor.Controls.Add(Me.lblCutoffScrypt)
        Me.grpMonitor.Controls.Add(Me.lblCutoffSHA256)
        Me.grpMonitor.Controls.Add(Me.cboHashrateCutoffScrypt)
        Me.grpMonitor.Controls.Add(Me.txtHashrateCutoffScrypt)
        Me.grpMonitor.Controls.Add(Me.lblDontChangeFor)
        Me.grpMonitor.Controls.Add(Me.lblIf)
        Me.grpMonitor.Controls.Add(Me.cboRestartShareTotals)
        Me.grpMonitor.Controls.Add(Me.cboRestartSickDeadGPU)
        Me.grpMonitor.Controls.Add(Me.cboShareCountType)
        Me.grpMonitor.Controls.Add(Me.chkEnsureMinerRunning)
        Me.grpMonitor.Controls.Add(Me.lblCheckShareCountMinutes)
        Me.grpMonitor.Controls.Add(Me.txtCheckShareCountMinutes)
        Me.grpMonitor.Controls.Add(Me.chkRestartOnShareStop)
        Me.grpMonitor.Controls.Add(Me.chkRestartOnAPILoss)
        Me.grpMonitor.Controls.Add(Me.cboHashrateCutoff)
        Me.grpMonitor.Controls.Add(Me.txtRestartEveryXHours)
        Me.grpMonitor.Controls.Add(Me.txtHashrateCutoff)
        Me.grpMonitor.Controls.Add(Me.txtMonitorInterval)
        Me.grpMonitor.Controls.Add(Me.chkRestartEveryXHours)
        Me.grpMonitor.Controls.Add(Me.chkRestartOnLowHashrate)
        Me.grpMonitor.Controls.Add(Me.chkRestartSickDeadGPUs)
        Me.grpMonitor.Controls.Add(Me.chkEnableMonitor)
        Me.grpMonitor.Controls.Add(Me.lblRestartTimesPerDay)
        Me.grpMonitor.Controls.Add(Me.lblMonitoringDescription)
        Me.grpMonitor.Controls.Add(Me.lblSeconds)
        Me.grpMonitor.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpMonitor.ForeColor = System.Drawing.Color.DimGray
        Me.grpMonitor.Location = New System.Drawing.Point(10, 10)
        Me.grpMonitor.Name = "grpMonitor"
        Me.grpMonitor.Size = New System.Drawing.Size(521, 410)
        Me.grpMonitor.TabIndex = 36
        Me.grpMonitor.TabStop = False
        Me.grpMonitor.Text = "Monitoring"
        '
        'cboHashrateRestartItem
        '
        Me.cboHashrateRestartItem.BackColor = System.Drawing.Color.White
        Me.cboHashrateRestartItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHashrateRestartItem.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHashrateRestartItem.ForeColor = System.Drawing.Color.Black
        Me.cboHashrateRestartItem.FormattingEnabled = True
        Me.cboHashrateRestartItem.Items.AddRange(New Object() {"miner", "computer"})
        Me.cboHashrateRestartItem.Location = New System.Drawing.Point(79, 91)
        Me.cboHashrateRestartItem.Name = "cboHashrateRestartItem"
        Me.cboHashrateRestartItem.Size = New System.Drawing.Size(76, 21)
        Me.cboHashrateRestartItem.TabIndex = 78
        Me.TTip.SetToolTip(Me.cboHashrateRestartItem, resources.GetString("cboHashrateRestartItem.ToolTip"))
        '
        'lblTimePerShare
        '
        Me.lblTimePerShare.AutoEllipsis = True
        Me.lblTimePerShare.ForeColor = System.Drawing.Color.Black
        Me.lblTimePerShare.Location = New System.Drawing.Point(79, 200)
        Me.lblTimePerShare.Name = "lblTimePerShare"
        Me.lblTimePerShare.Size = New System.Drawing.Size(349, 13)
        Me.lblTimePerShare.TabIndex = 77
        Me.lblTimePerShare.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TTip.SetToolTip(Me.lblTimePerShare, resources.GetString("lblTimePerShare.ToolTip"))
        '
        'nudLowDeviceCount
        '
        Me.nudLowDeviceCount.BackColor = System.Drawing.Color.White
        Me.nudLowDeviceCount.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLowDeviceCount.ForeColor = System.Drawing.Color.Black
        Me.nudLowDeviceCount.Location = New System.Drawing.Point(364, 311)
        Me.nudLowDeviceCount.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nudLowDeviceCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLowDeviceCount.Name = "nudLowDeviceCount"
        Me.nudLowDeviceCount.Size = New System.Drawing.Size(64, 22)
        Me.nudLowDeviceCount.TabIndex = 20
        Me.nudLowDeviceCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.nudLowDeviceCount, resources.GetString("nudLowDeviceCount.ToolTip"))
        Me.nudLowDeviceCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkRestartOnLowDeviceCount
        '
        Me.chkRestartOnLowDeviceCount.AccessibleDescription = "Restart if mining device count too low"
        Me.chkRestartOnLowDeviceCount.AccessibleName = "Restart if mining device count too low"
        Me.chkRestartOnLowDeviceCount.AutoSize = True
        Me.chkRestartOnLowDeviceCount.Enabled = False
        Me.chkRestartOnLowDeviceCount.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkRestartOnLowDeviceCount.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRestartOnLowDeviceCount.ForeColor = System.Drawing.Color.Black
        Me.chkRestartOnLowDeviceCount.Location = New System.Drawing.Point(20, 313)
        Me.chkRestartOnLowDeviceCount.Name = "chkRestartOnLowDeviceCount"
        Me.chkRestartOnLowDeviceCount.Size = New System.Drawing.Size(319, 17)
        Me.chkRestartOnLowDeviceCount.TabIndex = 19
        Me.chkRestartOnLowDeviceCount.Text = "Restart miner if mining device count is below (all devices):"
        Me.TTip.SetToolTip(Me.chkRestartOnLowDeviceCount, resources.GetString("chkRestartOnLowDeviceCount.ToolTip"))
        Me.chkRestartOnLowDeviceCount.UseVisualStyleBackColor = True
        '
        'lblMonitorDevices
        '
        Me.lblMonitorDevices.AutoSize = True
        Me.lblMonitorDevices.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMonitorDevices.Location = New System.Drawing.Point(432, 315)
        Me.lblMonitorDevices.Name = "lblMonitorDevices"
        Me.lblMonitorDevices.Size = New System.Drawing.Size(50, 13)
        Me.lblMonitorDevices.TabIndex = 76
        Me.lblMonitorDevices.Text = "device(s)"
        '
        'lblCutoffScrypt
        '
        Me.lblCutoffScrypt.AutoSize = True
        Me.lblCutoffScrypt.Location = New System.Drawing.Point(322, 122)
        Me.lblCutoffScrypt.Name = "lblCutoffScrypt"
        Me.lblCutoffScrypt.Size = New System.Drawing.Size(31, 12)
        Me.lblCutoffScrypt.TabIndex = 73
        Me.lblCutoffScrypt.Text = "Scrypt:"
        '
        'lblCutoffSHA256
        '
        Me.lblCutoffSHA256.AutoSize = True
        Me.lblCutoffSHA256.Location = New System.Drawing.Point(314, 99)
        Me.lblCutoffSHA256.Name = "lblCutoffSHA256"
        Me.lblCutoffSHA256.Size = New System.Drawing.Size(39, 12)
        Me.lblCutoffSHA256.TabIndex = 72
        Me.lblCutoffSHA256.Text = "SHA256:"
        '
        'cboHashrateCutoffScrypt
        '
        Me.cboHashrateCutoffScrypt.AccessibleDescription = "Scrypt low hashrate cutoff type"
        Me.cboHashrateCutoffScrypt.AccessibleName = "Scrypt low hashrate cutoff type"
        Me.cboHashrateCutoffScrypt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHashrateCutoffScrypt.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHashrateCutoffScrypt.ForeColor = System.Drawing.Color.Black
        Me.cboHashrateCutoffScrypt.FormattingEnabled = True
        Me.cboHashrateCutoffScrypt.Items.AddRange(New Object() {"Kh/s", "Mh/s", "Gh/s", "% of Avg"})
        Me.cboHashrateCutoffScrypt.Location = New System.Drawing.Point(435, 118)
        Me.cboHashrateCutoffScrypt.Name = "cboHashrateCutoffScrypt"
        Me.cboHashrateCutoffScrypt.Size = New System.Drawing.Size(74, 21)
        Me.cboHashrateCutoffScrypt.TabIndex = 9
        '
        'txtHashrateCutoffScrypt
        '
        Me.txtHashrateCutoffScrypt.AccessibleDescription = "Restart if the total hashrate falls below this value (Scrypt)"
        Me.txtHashrateCutoffScrypt.AccessibleName = "Scrypt low hashrate cutoff"
        Me.txtHashrateCutoffScrypt.BackColor = System.Drawing.Color.White
        Me.txtHashrateCutoffScrypt.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHashrateCutoffScrypt.ForeColor = System.Drawing.Color.Black
        Me.txtHashrateCutoffScrypt.Location = New System.Drawing.Point(364, 118)
        Me.txtHashrateCutoffScrypt.MaxLength = 6
        Me.txtHashrateCutoffScrypt.Name = "txtHashrateCutoffScrypt"
        Me.txtHashrateCutoffScrypt.Size = New System.Drawing.Size(64, 22)
        Me.txtHashrateCutoffScrypt.TabIndex = 8
        Me.txtHashrateCutoffScrypt.Text = "0"
        Me.txtHashrateCutoffScrypt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtHashrateCutoffScrypt, resources.GetString("txtHashrateCutoffScrypt.ToolTip"))
        '
        'lblDontChangeFor
        '
        Me.lblDontChangeFor.AutoSize = True
        Me.lblDontChangeFor.BackColor = System.Drawing.Color.Transparent
        Me.lblDontChangeFor.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDontChangeFor.ForeColor = System.Drawing.Color.Black
        Me.lblDontChangeFor.Location = New System.Drawing.Point(250, 177)
        Me.lblDontChangeFor.Name = "lblDontChangeFor"
        Me.lblDontChangeFor.Size = New System.Drawing.Size(97, 13)
        Me.lblDontChangeFor.TabIndex = 69
        Me.lblDontChangeFor.Text = "don't change for:"
        '
        'lblIf
        '
        Me.lblIf.AutoSize = True
        Me.lblIf.BackColor = System.Drawing.Color.Transparent
        Me.lblIf.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIf.ForeColor = System.Drawing.Color.Black
        Me.lblIf.Location = New System.Drawing.Point(156, 177)
        Me.lblIf.Name = "lblIf"
        Me.lblIf.Size = New System.Drawing.Size(14, 13)
        Me.lblIf.TabIndex = 68
        Me.lblIf.Text = "if"
        '
        'cboRestartShareTotals
        '
        Me.cboRestartShareTotals.BackColor = System.Drawing.Color.White
        Me.cboRestartShareTotals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRestartShareTotals.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRestartShareTotals.ForeColor = System.Drawing.Color.Black
        Me.cboRestartShareTotals.FormattingEnabled = True
        Me.cboRestartShareTotals.Items.AddRange(New Object() {"miner", "computer"})
        Me.cboRestartShareTotals.Location = New System.Drawing.Point(79, 172)
        Me.cboRestartShareTotals.Name = "cboRestartShareTotals"
        Me.cboRestartShareTotals.Size = New System.Drawing.Size(76, 21)
        Me.cboRestartShareTotals.TabIndex = 13
        Me.TTip.SetToolTip(Me.cboRestartShareTotals, resources.GetString("cboRestartShareTotals.ToolTip"))
        '
        'cboRestartSickDeadGPU
        '
        Me.cboRestartSickDeadGPU.BackColor = System.Drawing.Color.White
        Me.cboRestartSickDeadGPU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRestartSickDeadGPU.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRestartSickDeadGPU.ForeColor = System.Drawing.Color.Black
        Me.cboRestartSickDeadGPU.FormattingEnabled = True
        Me.cboRestartSickDeadGPU.Items.AddRange(New Object() {"miner", "computer"})
        Me.cboRestartSickDeadGPU.Location = New System.Drawing.Point(79, 225)
        Me.cboRestartSickDeadGPU.Name = "cboRestartSickDeadGPU"
        Me.cboRestartSickDeadGPU.Size = New System.Drawing.Size(76, 21)
        Me.cboRestartSickDeadGPU.TabIndex = 15
        Me.TTip.SetToolTip(Me.cboRestartSickDeadGPU, resources.GetString("cboRestartSickDeadGPU.ToolTip"))
        '
        'cboShareCountType
        '
        Me.cboShareCountType.BackColor = System.Drawing.Color.White
        Me.cboShareCountType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShareCountType.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboShareCountType.ForeColor = System.Drawing.Color.Black
        Me.cboShareCountType.FormattingEnabled = True
        Me.cboShareCountType.Items.AddRange(New Object() {"accepted", "total"})
        Me.cboShareCountType.Location = New System.Drawing.Point(170, 172)
        Me.cboShareCountType.Name = "cboShareCountType"
        Me.cboShareCountType.Size = New System.Drawing.Size(76, 21)
        Me.cboShareCountType.TabIndex = 14
        Me.TTip.SetToolTip(Me.cboShareCountType, resources.GetString("cboShareCountType.ToolTip"))
        '
        'chkEnsureMinerRunning
        '
        Me.chkEnsureMinerRunning.AccessibleDescription = "Ensure the miner stays running until you stop it in CGWatcher"
        Me.chkEnsureMinerRunning.AccessibleName = "Ensure the miner stays running"
        Me.chkEnsureMinerRunning.AutoSize = True
        Me.chkEnsureMinerRunning.Enabled = False
        Me.chkEnsureMinerRunning.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkEnsureMinerRunning.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnsureMinerRunning.ForeColor = System.Drawing.Color.Black
        Me.chkEnsureMinerRunning.Location = New System.Drawing.Point(20, 285)
        Me.chkEnsureMinerRunning.Name = "chkEnsureMinerRunning"
        Me.chkEnsureMinerRunning.Size = New System.Drawing.Size(375, 17)
        Me.chkEnsureMinerRunning.TabIndex = 18
        Me.chkEnsureMinerRunning.Text = "Ensure miner stays running unless paused or stopped in CGWatcher"
        Me.TTip.SetToolTip(Me.chkEnsureMinerRunning, resources.GetString("chkEnsureMinerRunning.ToolTip"))
        Me.chkEnsureMinerRunning.UseVisualStyleBackColor = True
        '
        'lblCheckShareCountMinutes
        '
        Me.lblCheckShareCountMinutes.AutoSize = True
        Me.lblCheckShareCountMinutes.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheckShareCountMinutes.Location = New System.Drawing.Point(433, 177)
        Me.lblCheckShareCountMinutes.Name = "lblCheckShareCountMinutes"
        Me.lblCheckShareCountMinutes.Size = New System.Drawing.Size(54, 13)
        Me.lblCheckShareCountMinutes.TabIndex = 66
        Me.lblCheckShareCountMinutes.Text = "minute(s)"
        '
        'txtCheckShareCountMinutes
        '
        Me.txtCheckShareCountMinutes.AccessibleDescription = "Restart if accepted shares stop increasing for this number of minutes"
        Me.txtCheckShareCountMinutes.AccessibleName = "Accepted share count minutes"
        Me.txtCheckShareCountMinutes.BackColor = System.Drawing.Color.White
        Me.txtCheckShareCountMinutes.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheckShareCountMinutes.ForeColor = System.Drawing.Color.Black
        Me.txtCheckShareCountMinutes.Location = New System.Drawing.Point(364, 174)
        Me.txtCheckShareCountMinutes.MaxLength = 4
        Me.txtCheckShareCountMinutes.Name = "txtCheckShareCountMinutes"
        Me.txtCheckShareCountMinutes.Size = New System.Drawing.Size(64, 22)
        Me.txtCheckShareCountMinutes.TabIndex = 15
        Me.txtCheckShareCountMinutes.Text = "60"
        Me.txtCheckShareCountMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtCheckShareCountMinutes, "Number of minutes that must pass with no changes to your " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "total shares (accepted + rejected + stale + discarded) before" &
                " " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the miner will be restarted.")
        '
        'chkRestartOnShareStop
        '
        Me.chkRestartOnShareStop.AccessibleDescription = "Restart if accepted share count stops increasing for X minutes"
        Me.chkRestartOnShareStop.AccessibleName = "Restart on stagnant accepted share count"
        Me.chkRestartOnShareStop.AutoSize = True
        Me.chkRestartOnShareStop.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkRestartOnShareStop.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRestartOnShareStop.ForeColor = System.Drawing.Color.Black
        Me.chkRestartOnShareStop.Location = New System.Drawing.Point(20, 175)
        Me.chkRestartOnShareStop.Name = "chkRestartOnShareStop"
        Me.chkRestartOnShareStop.Size = New System.Drawing.Size(60, 17)
        Me.chkRestartOnShareStop.TabIndex = 12
        Me.chkRestartOnShareStop.Text = "Restart"
        Me.TTip.SetToolTip(Me.chkRestartOnShareStop, resources.GetString("chkRestartOnShareStop.ToolTip"))
        Me.chkRestartOnShareStop.UseVisualStyleBackColor = True
        '
        'chkRestartOnAPILoss
        '
        Me.chkRestartOnAPILoss.AccessibleDescription = "Restart the miner if full API access becomes read-only or lost, or if API access " &
    "to a miner process is lost"
        Me.chkRestartOnAPILoss.AccessibleName = "Restart on API loss"
        Me.chkRestartOnAPILoss.AutoSize = True
        Me.chkRestartOnAPILoss.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkRestartOnAPILoss.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRestartOnAPILoss.ForeColor = System.Drawing.Color.Black
        Me.chkRestartOnAPILoss.Location = New System.Drawing.Point(20, 257)
        Me.chkRestartOnAPILoss.Name = "chkRestartOnAPILoss"
        Me.chkRestartOnAPILoss.Size = New System.Drawing.Size(445, 17)
        Me.chkRestartOnAPILoss.TabIndex = 17
        Me.chkRestartOnAPILoss.Text = "Restart miner if full API access becomes read-only or if API access is lost compl" &
    "etely"
        Me.TTip.SetToolTip(Me.chkRestartOnAPILoss, resources.GetString("chkRestartOnAPILoss.ToolTip"))
        Me.chkRestartOnAPILoss.UseVisualStyleBackColor = True
        '
        'cboHashrateCutoff
        '
        Me.cboHashrateCutoff.AccessibleDescription = "Low hashrate cutoff type"
        Me.cboHashrateCutoff.AccessibleName = "Low hashrate cutoff type"
        Me.cboHashrateCutoff.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHashrateCutoff.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHashrateCutoff.ForeColor = System.Drawing.Color.Black
        Me.cboHashrateCutoff.FormattingEnabled = True
        Me.cboHashrateCutoff.Items.AddRange(New Object() {"Kh/s", "Mh/s", "Gh/s", "% of Avg"})
        Me.cboHashrateCutoff.Location = New System.Drawing.Point(435, 93)
        Me.cboHashrateCutoff.Name = "cboHashrateCutoff"
        Me.cboHashrateCutoff.Size = New System.Drawing.Size(74, 21)
        Me.cboHashrateCutoff.TabIndex = 7
        '
        'txtRestartEveryXHours
        '
        Me.txtRestartEveryXHours.AccessibleDescription = "Restart after this many hours of continuous mining"
        Me.txtRestartEveryXHours.AccessibleName = "Restart after this many hours of continuous mining"
        Me.txtRestartEveryXHours.BackColor = System.Drawing.Color.White
        Me.txtRestartEveryXHours.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRestartEveryXHours.ForeColor = System.Drawing.Color.Black
        Me.txtRestartEveryXHours.Location = New System.Drawing.Point(364, 146)
        Me.txtRestartEveryXHours.MaxLength = 4
        Me.txtRestartEveryXHours.Name = "txtRestartEveryXHours"
        Me.txtRestartEveryXHours.Size = New System.Drawing.Size(64, 22)
        Me.txtRestartEveryXHours.TabIndex = 11
        Me.txtRestartEveryXHours.Text = "24"
        Me.txtRestartEveryXHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtRestartEveryXHours, "Restart miner after specified hours of continuous mining. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Any restarts to the miner will reset the timer.")
        '
        'txtHashrateCutoff
        '
        Me.txtHashrateCutoff.AccessibleDescription = "Restart if the total hashrate falls below this value (SHA256)"
        Me.txtHashrateCutoff.AccessibleName = "SHA256 low hashrate cutoff"
        Me.txtHashrateCutoff.BackColor = System.Drawing.Color.White
        Me.txtHashrateCutoff.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHashrateCutoff.ForeColor = System.Drawing.Color.Black
        Me.txtHashrateCutoff.Location = New System.Drawing.Point(364, 93)
        Me.txtHashrateCutoff.MaxLength = 6
        Me.txtHashrateCutoff.Name = "txtHashrateCutoff"
        Me.txtHashrateCutoff.Size = New System.Drawing.Size(64, 22)
        Me.txtHashrateCutoff.TabIndex = 6
        Me.txtHashrateCutoff.Text = "0"
        Me.txtHashrateCutoff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtHashrateCutoff, resources.GetString("txtHashrateCutoff.ToolTip"))
        '
        'txtMonitorInterval
        '
        Me.txtMonitorInterval.AccessibleDescription = "Monitor refresh interval (in seconds)"
        Me.txtMonitorInterval.AccessibleName = "Monitor refresh interval"
        Me.txtMonitorInterval.BackColor = System.Drawing.Color.White
        Me.txtMonitorInterval.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMonitorInterval.ForeColor = System.Drawing.Color.Black
        Me.txtMonitorInterval.Location = New System.Drawing.Point(364, 65)
        Me.txtMonitorInterval.MaxLength = 9
        Me.txtMonitorInterval.Name = "txtMonitorInterval"
        Me.txtMonitorInterval.Size = New System.Drawing.Size(64, 22)
        Me.txtMonitorInterval.TabIndex = 4
        Me.txtMonitorInterval.Text = "10"
        Me.txtMonitorInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtMonitorInterval, "(Monitoring Interval)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Retrieve stats and info from miner" &
                " at this interval." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This timer controls all other monitoring checks (below)."
              )
        '
        'chkRestartEveryXHours
        '
        Me.chkRestartEveryXHours.AccessibleDescription = "Restart the miner after X hours of continuous mining"
        Me.chkRestartEveryXHours.AccessibleName = "Restart after X hours"
        Me.chkRestartEveryXHours.AutoSize = True
        Me.chkRestartEveryXHours.Enabled = False
        Me.chkRestartEveryXHours.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkRestartEveryXHours.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRestartEveryXHours.ForeColor = System.Drawing.Color.Black
    End Sub
End Class
