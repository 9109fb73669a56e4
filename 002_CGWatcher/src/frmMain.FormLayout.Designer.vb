Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeFormLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.lblDeviceRejected.Name = "lblDeviceRejected"
        Me.lblDeviceRejected.Size = New System.Drawing.Size(54, 13)
        Me.lblDeviceRejected.TabIndex = 137
        Me.lblDeviceRejected.Text = "Rejected:"
        Me.lblDeviceAccepted.AutoSize = True
        Me.lblDeviceAccepted.ForeColor = System.Drawing.Color.Black
        Me.lblDeviceAccepted.Location = New System.Drawing.Point(52, 110)
        Me.lblDeviceAccepted.Name = "lblDeviceAccepted"
        Me.lblDeviceAccepted.Size = New System.Drawing.Size(57, 13)
        Me.lblDeviceAccepted.TabIndex = 134
        Me.lblDeviceAccepted.Text = "Accepted:"
        Me.lblDeviceTemperature.AutoSize = True
        Me.lblDeviceTemperature.ForeColor = System.Drawing.Color.Black
        Me.lblDeviceTemperature.Location = New System.Drawing.Point(35, 166)
        Me.lblDeviceTemperature.Name = "lblDeviceTemperature"
        Me.lblDeviceTemperature.Size = New System.Drawing.Size(74, 13)
        Me.lblDeviceTemperature.TabIndex = 132
        Me.lblDeviceTemperature.Text = "Temperature:"
        Me.rgbDeviceCurrentHashrate.BackgroundColor = System.Drawing.Color.White
        Me.rgbDeviceCurrentHashrate.BackgroundColorGradient = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.rgbDeviceCurrentHashrate.BackgroundGradientMode = RoundedGroupBox.GroupBoxGradientMode.Vertical
        Me.rgbDeviceCurrentHashrate.BorderColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.rgbDeviceCurrentHashrate.BorderWidth = 1.0!
        Me.rgbDeviceCurrentHashrate.Caption = "Current Hashrate"
        Me.rgbDeviceCurrentHashrate.CaptionAlignment = RoundedGroupBox.CaptionAlignmentEnum.Center
        Me.rgbDeviceCurrentHashrate.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.rgbDeviceCurrentHashrate.CaptionHeight = 16
        Me.rgbDeviceCurrentHashrate.CaptionVisible = True
        Me.rgbDeviceCurrentHashrate.Controls.Add(Me.lblDeviceCurrentHashrate)
        Me.rgbDeviceCurrentHashrate.CornerRadius = 5
        Me.rgbDeviceCurrentHashrate.Corners = RoundedGroupBox.GroupBoxCorners.All
        Me.rgbDeviceCurrentHashrate.DropShadowThickness = 1
        Me.rgbDeviceCurrentHashrate.DropShadowVisible = True
        Me.rgbDeviceCurrentHashrate.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rgbDeviceCurrentHashrate.ForeColor = System.Drawing.Color.Black
        Me.rgbDeviceCurrentHashrate.Location = New System.Drawing.Point(75, 39)
        Me.rgbDeviceCurrentHashrate.Name = "rgbDeviceCurrentHashrate"
        Me.rgbDeviceCurrentHashrate.Size = New System.Drawing.Size(152, 54)
        Me.rgbDeviceCurrentHashrate.TabIndex = 131
        Me.lblDeviceCurrentHashrate.BackColor = System.Drawing.Color.Transparent
        Me.lblDeviceCurrentHashrate.Font = New System.Drawing.Font("Segoe UI", 14.25!)
        Me.lblDeviceCurrentHashrate.Location = New System.Drawing.Point(2, 19)
        Me.lblDeviceCurrentHashrate.Name = "lblDeviceCurrentHashrate"
        Me.lblDeviceCurrentHashrate.Size = New System.Drawing.Size(146, 28)
        Me.lblDeviceCurrentHashrate.TabIndex = 0
        Me.lblDeviceCurrentHashrate.Text = "0 Mh/s"
        Me.lblDeviceCurrentHashrate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.rgbDeviceAverageHashrate.BackgroundColor = System.Drawing.Color.White
        Me.rgbDeviceAverageHashrate.BackgroundColorGradient = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rgbDeviceAverageHashrate.BackgroundGradientMode = RoundedGroupBox.GroupBoxGradientMode.Vertical
        Me.rgbDeviceAverageHashrate.BorderColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.rgbDeviceAverageHashrate.BorderWidth = 1.0!
        Me.rgbDeviceAverageHashrate.Caption = "Average Hashrate"
        Me.rgbDeviceAverageHashrate.CaptionAlignment = RoundedGroupBox.CaptionAlignmentEnum.Center
        Me.rgbDeviceAverageHashrate.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.rgbDeviceAverageHashrate.CaptionHeight = 16
        Me.rgbDeviceAverageHashrate.CaptionVisible = True
        Me.rgbDeviceAverageHashrate.Controls.Add(Me.lblDeviceAverageHashrate)
        Me.rgbDeviceAverageHashrate.CornerRadius = 5
        Me.rgbDeviceAverageHashrate.Corners = RoundedGroupBox.GroupBoxCorners.All
        Me.rgbDeviceAverageHashrate.DropShadowThickness = 1
        Me.rgbDeviceAverageHashrate.DropShadowVisible = True
        Me.rgbDeviceAverageHashrate.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rgbDeviceAverageHashrate.ForeColor = System.Drawing.Color.Black
        Me.rgbDeviceAverageHashrate.Location = New System.Drawing.Point(296, 39)
        Me.rgbDeviceAverageHashrate.Name = "rgbDeviceAverageHashrate"
        Me.rgbDeviceAverageHashrate.Size = New System.Drawing.Size(152, 54)
        Me.rgbDeviceAverageHashrate.TabIndex = 130
        Me.lblDeviceAverageHashrate.BackColor = System.Drawing.Color.Transparent
        Me.lblDeviceAverageHashrate.Font = New System.Drawing.Font("Segoe UI", 14.25!)
        Me.lblDeviceAverageHashrate.Location = New System.Drawing.Point(0, 19)
        Me.lblDeviceAverageHashrate.Name = "lblDeviceAverageHashrate"
        Me.lblDeviceAverageHashrate.Size = New System.Drawing.Size(146, 28)
        Me.lblDeviceAverageHashrate.TabIndex = 0
        Me.lblDeviceAverageHashrate.Text = "0 Mh/s"
        Me.lblDeviceAverageHashrate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.tmrUI.Interval = 5000
        Me.tmrHourly.Interval = 3600000
        Me.tmrAutoLaunch.Interval = 1000
        Me.menuTools.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.menuTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuConfigFileEditor, Me.menuCoinProfitability, Me.menuGPUMap, Me.menuProfileManager, Me.menuVariables, Me.menuCoins})
        Me.menuTools.Name = "menuTools"
        Me.menuTools.Size = New System.Drawing.Size(241, 136)
        Me.menuConfigFileEditor.ForeColor = System.Drawing.Color.Black
        Me.menuConfigFileEditor.Image = Global.CGWatcher.My.Resources.Resources.ConfigEditor_small
        Me.menuConfigFileEditor.Name = "menuConfigFileEditor"
        Me.menuConfigFileEditor.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.menuConfigFileEditor.Size = New System.Drawing.Size(240, 22)
        Me.menuConfigFileEditor.Text = "&Config File Editor"
        Me.menuConfigFileEditor.ToolTipText = "Open the Config File Editor to create or edit config files."
        Me.menuCoinProfitability.ForeColor = System.Drawing.Color.Black
        Me.menuCoinProfitability.Image = Global.CGWatcher.My.Resources.Resources.Profitability_small
        Me.menuCoinProfitability.Name = "menuCoinProfitability"
        Me.menuCoinProfitability.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.menuCoinProfitability.Size = New System.Drawing.Size(240, 22)
        Me.menuCoinProfitability.Text = "Coin &Profitability"
        Me.menuCoinProfitability.ToolTipText = "Opens the Coin Profitability window displaying current" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "profitability and statistics" &
    " for most crypto-coins."
        Me.menuGPUMap.ForeColor = System.Drawing.Color.Black
        Me.menuGPUMap.Image = Global.CGWatcher.My.Resources.Resources.GPU_small
        Me.menuGPUMap.Name = "menuGPUMap"
        Me.menuGPUMap.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.menuGPUMap.Size = New System.Drawing.Size(240, 22)
        Me.menuGPUMap.Text = "&GPU Map Editor"
        Me.menuGPUMap.ToolTipText = resources.GetString("menuGPUMap.ToolTipText")
        Me.menuProfileManager.ForeColor = System.Drawing.Color.Black
        Me.menuProfileManager.Image = Global.CGWatcher.My.Resources.Resources.Profile_small
        Me.menuProfileManager.Name = "menuProfileManager"
        Me.menuProfileManager.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.menuProfileManager.Size = New System.Drawing.Size(240, 22)
        Me.menuProfileManager.Text = "Profile &Manager"
        Me.menuVariables.ForeColor = System.Drawing.Color.Black
        Me.menuVariables.Image = Global.CGWatcher.My.Resources.Resources.variables_small
        Me.menuVariables.Name = "menuVariables"
        Me.menuVariables.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.menuVariables.Size = New System.Drawing.Size(240, 22)
        Me.menuVariables.Text = "Mana&ge Variables"
        Me.menuCoins.ForeColor = System.Drawing.Color.Black
        Me.menuCoins.Image = Global.CGWatcher.My.Resources.Resources.coins_small
        Me.menuCoins.Name = "menuCoins"
        Me.menuCoins.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.menuCoins.Size = New System.Drawing.Size(240, 22)
        Me.menuCoins.Text = "Manage C&oins"
        Me.panelBrowser.BackColor = System.Drawing.Color.White
        Me.panelBrowser.BackgroundImage = Global.CGWatcher.My.Resources.Resources.cgrad
        Me.panelBrowser.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.panelBrowser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelBrowser.Controls.Add(Me.picCloseBrowser)
        Me.panelBrowser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.panelBrowser.Location = New System.Drawing.Point(623, 17)
        Me.panelBrowser.Name = "panelBrowser"
        Me.panelBrowser.Size = New System.Drawing.Size(468, 60)
        Me.panelBrowser.TabIndex = 505
        Me.panelBrowser.Visible = False
        Me.workerStats.WorkerSupportsCancellation = True
        Me.tmrHideAd.Interval = 30000
        Me.tmrMinute.Interval = 60000
        Me.panelStatus.Controls.Add(Me.cmdResetLinkedMiner)
        Me.panelStatus.Controls.Add(Me.cmdCancelStart)
        Me.panelStatus.Controls.Add(Me.lblStatus)
        Me.panelStatus.Controls.Add(Me.lblCGMinerStatus)
        Me.panelStatus.Controls.Add(Me.picMonitor)
        Me.panelStatus.Controls.Add(Me.picHardware)
        Me.panelStatus.Location = New System.Drawing.Point(3, 541)
        Me.panelStatus.Name = "panelStatus"
        Me.panelStatus.Size = New System.Drawing.Size(582, 24)
        Me.panelStatus.TabIndex = 507
        Me.lblMainPool.AutoEllipsis = True
        Me.lblMainPool.BackColor = System.Drawing.Color.Transparent
        Me.lblMainPool.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainPool.Location = New System.Drawing.Point(16, 35)
        Me.lblMainPool.Name = "lblMainPool"
        Me.lblMainPool.Size = New System.Drawing.Size(562, 22)
        Me.lblMainPool.TabIndex = 509
        Me.lblMainPool.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.rgbMain.BackgroundColor = System.Drawing.Color.White
        Me.rgbMain.BackgroundColorGradient = System.Drawing.Color.Salmon
        Me.rgbMain.BackgroundGradientMode = RoundedGroupBox.GroupBoxGradientMode.Vertical
        Me.rgbMain.BorderColor = System.Drawing.Color.Gray
        Me.rgbMain.BorderWidth = 1.0!
        Me.rgbMain.Caption = ""
        Me.rgbMain.CaptionAlignment = RoundedGroupBox.CaptionAlignmentEnum.Center
        Me.rgbMain.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.rgbMain.CaptionHeight = 25
        Me.rgbMain.CaptionVisible = False
        Me.rgbMain.Controls.Add(Me.lblMainCoin)
        Me.rgbMain.CornerRadius = 2
        Me.rgbMain.Corners = RoundedGroupBox.GroupBoxCorners.All
        Me.rgbMain.DropShadowThickness = 1
        Me.rgbMain.DropShadowVisible = False
        Me.rgbMain.Location = New System.Drawing.Point(15, 4)
        Me.rgbMain.Name = "rgbMain"
        Me.rgbMain.Size = New System.Drawing.Size(563, 30)
        Me.rgbMain.TabIndex = 510
        Me.rgbMain.Visible = False
        Me.lblMainCoin.AutoEllipsis = True
        Me.lblMainCoin.BackColor = System.Drawing.Color.Transparent
        Me.lblMainCoin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMainCoin.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainCoin.Location = New System.Drawing.Point(0, 0)
        Me.lblMainCoin.Name = "lblMainCoin"
        Me.lblMainCoin.Size = New System.Drawing.Size(563, 30)
        Me.lblMainCoin.TabIndex = 506
        Me.lblMainCoin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.AccessibleDescription = "Save Settings"
        Me.AccessibleName = "Save Settings"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1116, 562)
        Me.Controls.Add(Me.tabStatistics)
        Me.Controls.Add(Me.rgbMain)
        Me.Controls.Add(Me.lblMainPool)
        Me.Controls.Add(Me.panelStatus)
        Me.Controls.Add(Me.lblSmallFont)
        Me.Controls.Add(Me.panelDeviceDetail)
        Me.Controls.Add(Me.rgbAlert)
        Me.Controls.Add(Me.panelBrowser)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Opacity = 0R
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CGWatcher"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.AutoVerbMenu.ResumeLayout(False)
        Me.tabStatistics.ResumeLayout(False)
        Me.tabStats.ResumeLayout(False)
        Me.rgbAverageTotalHashrate.ResumeLayout(False)
        Me.rgbCurrentTotalHashrate.ResumeLayout(False)
        CType(Me.chartHashRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.rgbStatus.ResumeLayout(False)
        Me.rgbStatus.PerformLayout()
        CType(Me.picStatusName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMonitor.ResumeLayout(False)
        Me.tabSubMonitor.ResumeLayout(False)
        Me.tabMonitor1.ResumeLayout(False)
        Me.grpMonitor.ResumeLayout(False)
        Me.grpMonitor.PerformLayout()
        CType(Me.nudLowDeviceCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMonitorOverheat.ResumeLayout(False)
        Me.grpOverheatProtection.ResumeLayout(False)
        Me.grpOverheatProtection.PerformLayout()
        Me.tabMonitorOther.ResumeLayout(False)
        Me.grpContinuousMining.ResumeLayout(False)
        Me.grpContinuousMining.PerformLayout()
        Me.grpStartFailures.ResumeLayout(False)
        Me.grpStartFailures.PerformLayout()
        CType(Me.nudMinerStartThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudKillFailCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudScheduledActionFailThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStartFailuresBeforeTakingAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDevices.ResumeLayout(False)
        Me.tabDevice.ResumeLayout(False)
        Me.tabGPU.ResumeLayout(False)
        Me.tabGPU.PerformLayout()
        CType(Me.picGPUchipset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGPUInfo.ResumeLayout(False)
        Me.grpGPUInfo.PerformLayout()
        CType(Me.tbGPUFanPercent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOverheatProtection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAverageDeviceHashrate.ResumeLayout(False)
        Me.rgbCurrentDeviceHashrate.ResumeLayout(False)
        Me.tabFPGA.ResumeLayout(False)
        Me.tabFPGA.PerformLayout()
        Me.panelFPGA.ResumeLayout(False)
        Me.tabASIC.ResumeLayout(False)
        Me.tabASIC.PerformLayout()
        Me.panelASIC.ResumeLayout(False)
        Me.tabPools.ResumeLayout(False)
        Me.tabPools.PerformLayout()
        Me.grpPoolInfo.ResumeLayout(False)
        Me.grpPoolInfo.PerformLayout()
        CType(Me.txtPoolPriority, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabReport.ResumeLayout(False)
        Me.grpReport.ResumeLayout(False)
        Me.grpReport.PerformLayout()
        Me.tabRemote.ResumeLayout(False)
        Me.tabRemote.PerformLayout()
        CType(Me.picCGRemote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRemoteInfo.ResumeLayout(False)
        Me.grpRemoteInfo.PerformLayout()
        Me.grpRemoteSettings.ResumeLayout(False)
        Me.grpUPnPMapping.ResumeLayout(False)
        Me.tabSchedule.ResumeLayout(False)
        Me.tabSchedule.PerformLayout()
        Me.panelSchedule.ResumeLayout(False)
        Me.grpDonationMining.ResumeLayout(False)
        Me.grpDonationMining.PerformLayout()
        Me.grpIdleIntensity.ResumeLayout(False)
        Me.grpIdleIntensity.PerformLayout()
        Me.tabSettings.ResumeLayout(False)
        Me.grpMinerControls.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.pageProfiles.ResumeLayout(False)
        Me.grpActiveProfile.ResumeLayout(False)
        Me.grpActiveProfile.PerformLayout()
        Me.grpSelectedProfile.ResumeLayout(False)
        Me.grpSelectedProfile.PerformLayout()
        Me.pageDisplay.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pageData.ResumeLayout(False)
        Me.grpData.ResumeLayout(False)
        Me.grpData.PerformLayout()
        CType(Me.nudOutputInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pageMiner.ResumeLayout(False)
        Me.grpCGMinerControl.ResumeLayout(False)
        Me.grpCGMinerControl.PerformLayout()
        Me.pageStorage.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.pageCGWatcher.ResumeLayout(False)
        Me.grpOptions.ResumeLayout(False)
        Me.grpOptions.PerformLayout()
        CType(Me.nudStartupDelay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAutoLaunchDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pageUpdates.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.tabLog.ResumeLayout(False)
        Me.tabLog.PerformLayout()
        Me.tabTests.ResumeLayout(False)
        Me.tabTests.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpDiagnostic.ResumeLayout(False)
        Me.grpDiagnostic.PerformLayout()
        Me.tabAbout.ResumeLayout(False)
        Me.tabAbout.PerformLayout()
        Me.pnlUpdate.ResumeLayout(False)
        Me.pnlUpdate.PerformLayout()
        CType(Me.picAboutName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAboutLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHardware, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCloseBrowser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMonitor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.rgbAlert.ResumeLayout(False)
        Me.rgbAlert.PerformLayout()
        Me.panelDeviceDetail.ResumeLayout(False)
        Me.panelDeviceDetail.PerformLayout()
        Me.rgbDeviceCurrentHashrate.ResumeLayout(False)
        Me.rgbDeviceAverageHashrate.ResumeLayout(False)
        Me.menuTools.ResumeLayout(False)
        Me.panelBrowser.ResumeLayout(False)
        Me.panelStatus.ResumeLayout(False)
        Me.rgbMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
