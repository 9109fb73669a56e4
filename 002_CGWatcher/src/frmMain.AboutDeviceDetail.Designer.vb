Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeAboutDeviceDetail()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.rtbLog.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbLog.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rtbLog.HideSelection = False
        Me.rtbLog.Location = New System.Drawing.Point(15, 18)
        Me.rtbLog.Name = "rtbLog"
        Me.rtbLog.ReadOnly = True
        Me.rtbLog.Size = New System.Drawing.Size(524, 411)
        Me.rtbLog.TabIndex = 1
        Me.rtbLog.TabStop = False
        Me.rtbLog.Text = ""
        Me.rtbLog.WordWrap = False
        '
        'tabTests
        '
        Me.tabTests.AutoScroll = True
        Me.tabTests.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabTests.Controls.Add(Me.cmdTest)
        Me.tabTests.Controls.Add(Me.GroupBox2)
        Me.tabTests.Controls.Add(Me.cmdCopyResultsToClipboard)
        Me.tabTests.Controls.Add(Me.lblPrivilegeWarning)
        Me.tabTests.Controls.Add(Me.cmdRPC)
        Me.tabTests.Controls.Add(Me.cboMessage)
        Me.tabTests.Controls.Add(Me.grpDiagnostic)
        Me.tabTests.Controls.Add(Me.chkConvertCommas)
        Me.tabTests.Controls.Add(Me.lblRunning)
        Me.tabTests.Controls.Add(Me.lblResults)
        Me.tabTests.Controls.Add(Me.lblMessage)
        Me.tabTests.Controls.Add(Me.rtbMiner)
        Me.tabTests.Location = New System.Drawing.Point(4, 22)
        Me.tabTests.Name = "tabTests"
        Me.tabTests.Size = New System.Drawing.Size(555, 464)
        Me.tabTests.TabIndex = 4
        Me.tabTests.Text = "Tests"
        '
        'cmdTest
        '
        Me.cmdTest.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTest.Location = New System.Drawing.Point(470, 17)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(63, 23)
        Me.cmdTest.TabIndex = 12
        Me.cmdTest.Text = "Test"
        Me.TTip.SetToolTip(Me.cmdTest, "Test")
        Me.cmdTest.UseVisualStyleBackColor = True
        Me.cmdTest.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.cmdRunDebug)
        Me.GroupBox2.Controls.Add(Me.cboDebug)
        Me.GroupBox2.Controls.Add(Me.cmdCreateDebugReport)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(20, 287)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(513, 59)
        Me.GroupBox2.TabIndex = 68
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Debug Reports && Utilities"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(132, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 12)
        Me.Label8.TabIndex = 70
        Me.Label8.Text = "or select action to perform:"
        '
        'cmdRunDebug
        '
        Me.cmdRunDebug.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRunDebug.Location = New System.Drawing.Point(448, 20)
        Me.cmdRunDebug.Name = "cmdRunDebug"
        Me.cmdRunDebug.Size = New System.Drawing.Size(50, 23)
        Me.cmdRunDebug.TabIndex = 13
        Me.cmdRunDebug.Text = "Run"
        Me.TTip.SetToolTip(Me.cmdRunDebug, "Run the selected action")
        Me.cmdRunDebug.UseVisualStyleBackColor = True
        '
        'cboDebug
        '
        Me.cboDebug.BackColor = System.Drawing.Color.White
        Me.cboDebug.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDebug.ForeColor = System.Drawing.Color.Black
        Me.cboDebug.FormattingEnabled = True
        Me.cboDebug.Items.AddRange(New Object() {"Show GPUs reported by ADL/NVAPI", "Show GPUs reported by OpenCL", "Show FPGAs reported by miner", "Show ASICs reported by miner", "Show last miner start configuration", "Show checked miner processes", "Show installed .NET framework updates", "Remove all CGWatcher Windows startup entries", "Decrease text size (beta)", "Increase text size (beta)", "Reset window size and position"})
        Me.cboDebug.Location = New System.Drawing.Point(248, 21)
        Me.cboDebug.Name = "cboDebug"
        Me.cboDebug.Size = New System.Drawing.Size(194, 20)
        Me.cboDebug.TabIndex = 0
        Me.TTip.SetToolTip(Me.cboDebug, "Select an action to perform and click Run")
        '
        'cmdCreateDebugReport
        '
        Me.cmdCreateDebugReport.AccessibleDescription = "Create Debug Report"
        Me.cmdCreateDebugReport.AccessibleName = "Create Debug Report"
        Me.cmdCreateDebugReport.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCreateDebugReport.Location = New System.Drawing.Point(17, 20)
        Me.cmdCreateDebugReport.Name = "cmdCreateDebugReport"
        Me.cmdCreateDebugReport.Size = New System.Drawing.Size(110, 23)
        Me.cmdCreateDebugReport.TabIndex = 69
        Me.cmdCreateDebugReport.Text = "Create &Debug Report"
        Me.TTip.SetToolTip(Me.cmdCreateDebugReport, resources.GetString("cmdCreateDebugReport.ToolTip"))
        Me.cmdCreateDebugReport.UseVisualStyleBackColor = True
        '
        'cmdCopyResultsToClipboard
        '
        Me.cmdCopyResultsToClipboard.AccessibleDescription = "Copy the results text to the clipboard"
        Me.cmdCopyResultsToClipboard.AccessibleName = "Copy"
        Me.cmdCopyResultsToClipboard.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopyResultsToClipboard.Location = New System.Drawing.Point(442, 264)
        Me.cmdCopyResultsToClipboard.Name = "cmdCopyResultsToClipboard"
        Me.cmdCopyResultsToClipboard.Size = New System.Drawing.Size(91, 23)
        Me.cmdCopyResultsToClipboard.TabIndex = 67
        Me.cmdCopyResultsToClipboard.Text = "Copy to Clipboard"
        Me.TTip.SetToolTip(Me.cmdCopyResultsToClipboard, "Copy the results text to the clipboard.")
        Me.cmdCopyResultsToClipboard.UseVisualStyleBackColor = True
        '
        'lblPrivilegeWarning
        '
        Me.lblPrivilegeWarning.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPrivilegeWarning.Location = New System.Drawing.Point(296, 87)
        Me.lblPrivilegeWarning.Name = "lblPrivilegeWarning"
        Me.lblPrivilegeWarning.Size = New System.Drawing.Size(237, 13)
        Me.lblPrivilegeWarning.TabIndex = 12
        Me.lblPrivilegeWarning.Text = "Warning: Read-only Access"
        Me.lblPrivilegeWarning.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblPrivilegeWarning.Visible = False
        '
        'cboMessage
        '
        Me.cboMessage.AccessibleDescription = "Miner Command"
        Me.cboMessage.AccessibleName = "Command"
        Me.cboMessage.AllowDrop = True
        Me.cboMessage.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboMessage.ForeColor = System.Drawing.Color.Blue
        Me.cboMessage.FormattingEnabled = True
        Me.cboMessage.Items.AddRange(New Object() {"coin", "config", "devs", "devdetails", "notify", "pools", "privileged", "stats", "summary", "usbstats", "version", "cpu|N", "gpu|N", "pga|N", "asc|N", "cpucount", "gpucount", "pgacount", "asccount", "gpuenable|N", "gpudisable|N", "gpurestart|N", "gpuintensity|N,I", "gpuengine|N,V", "gpumem|N,V", "gpufan|N,V", "gpuvddc|N,V", "pgaenable|N", "pgadisable|N", "pgaidentify|N", "pgaset|N,opt[,val]", "ascenable|N", "ascdisable|N", "ascidentify|N", "ascset", "addpool|URL,USR,PASS", "disablepool|N", "enablepool|N", "poolpriority|N,...", "poolquota|N,Q", "removepool|N", "switchpool|N", "check|cmd", "debug|setting", "failover-only|true/false", "hotplug|N", "save|filename", "setconfig|name,N", "lockstats", "restart", "quit", "zero|Which,true/false"})
        Me.cboMessage.Location = New System.Drawing.Point(20, 55)
        Me.cboMessage.Name = "cboMessage"
        Me.cboMessage.Size = New System.Drawing.Size(281, 21)
        Me.cboMessage.TabIndex = 1
        '
        'grpDiagnostic
        '
        Me.grpDiagnostic.Controls.Add(Me.txtDiagnostic)
        Me.grpDiagnostic.Controls.Add(Me.lblDiagnosticInstruction)
        Me.grpDiagnostic.Controls.Add(Me.cmdDiagnostic)
        Me.grpDiagnostic.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDiagnostic.ForeColor = System.Drawing.Color.DimGray
        Me.grpDiagnostic.Location = New System.Drawing.Point(20, 350)
        Me.grpDiagnostic.Name = "grpDiagnostic"
        Me.grpDiagnostic.Size = New System.Drawing.Size(513, 97)
        Me.grpDiagnostic.TabIndex = 11
        Me.grpDiagnostic.TabStop = False
        Me.grpDiagnostic.Text = "Diagnostic"
        '
        'txtDiagnostic
        '
        Me.txtDiagnostic.ForeColor = System.Drawing.Color.Blue
        Me.txtDiagnostic.HideSelection = False
        Me.txtDiagnostic.Location = New System.Drawing.Point(26, 47)
        Me.txtDiagnostic.Multiline = True
        Me.txtDiagnostic.Name = "txtDiagnostic"
        Me.txtDiagnostic.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDiagnostic.Size = New System.Drawing.Size(383, 37)
        Me.txtDiagnostic.TabIndex = 15
        '
        'lblDiagnosticInstruction
        '
        Me.lblDiagnosticInstruction.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiagnosticInstruction.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDiagnosticInstruction.Location = New System.Drawing.Point(23, 21)
        Me.lblDiagnosticInstruction.Name = "lblDiagnosticInstruction"
        Me.lblDiagnosticInstruction.Size = New System.Drawing.Size(475, 23)
        Me.lblDiagnosticInstruction.TabIndex = 11
        Me.lblDiagnosticInstruction.Text = "Enter space-separated commands and click Send to submit them all on one click:"
        '
        'cmdDiagnostic
        '
        Me.cmdDiagnostic.AccessibleDescription = "Run diagnostic test sending multiple commands to the miner"
        Me.cmdDiagnostic.AccessibleName = "Run Diagnostic"
        Me.cmdDiagnostic.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDiagnostic.ForeColor = System.Drawing.Color.Black
        Me.cmdDiagnostic.Location = New System.Drawing.Point(421, 54)
        Me.cmdDiagnostic.Name = "cmdDiagnostic"
        Me.cmdDiagnostic.Size = New System.Drawing.Size(77, 23)
        Me.cmdDiagnostic.TabIndex = 16
        Me.cmdDiagnostic.Text = "&Send"
        Me.TTip.SetToolTip(Me.cmdDiagnostic, "Submit all commands to the miner and display results above.")
        Me.cmdDiagnostic.UseVisualStyleBackColor = True
        '
        'chkConvertCommas
        '
        Me.chkConvertCommas.AccessibleDescription = "Convert comma-separated results into line-separated results"
        Me.chkConvertCommas.AccessibleName = "Convert comma-separated results into line-separated results"
        Me.chkConvertCommas.AutoSize = True
        Me.chkConvertCommas.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkConvertCommas.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConvertCommas.ForeColor = System.Drawing.Color.Black
        Me.chkConvertCommas.Location = New System.Drawing.Point(20, 264)
        Me.chkConvertCommas.Name = "chkConvertCommas"
        Me.chkConvertCommas.Size = New System.Drawing.Size(262, 16)
        Me.chkConvertCommas.TabIndex = 4
        Me.chkConvertCommas.Text = "Convert comma-separated results into line-separated results"
        Me.chkConvertCommas.UseVisualStyleBackColor = True
        '
        'lblRunning
        '
        Me.lblRunning.BackColor = System.Drawing.Color.White
        Me.lblRunning.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRunning.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRunning.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblRunning.Location = New System.Drawing.Point(133, 171)
        Me.lblRunning.Name = "lblRunning"
        Me.lblRunning.Size = New System.Drawing.Size(289, 21)
        Me.lblRunning.TabIndex = 9
        Me.lblRunning.Text = "Communicating with miner, please wait..."
        Me.lblRunning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRunning.Visible = False
        '
        'lblResults
        '
        Me.lblResults.AutoSize = True
        Me.lblResults.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblResults.Location = New System.Drawing.Point(17, 87)
        Me.lblResults.Name = "lblResults"
        Me.lblResults.Size = New System.Drawing.Size(179, 13)
        Me.lblResults.TabIndex = 5
        Me.lblResults.Text = "Result message(s) from the miner:"
        '
        'lblMessage
        '
        Me.lblMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblMessage.Location = New System.Drawing.Point(17, 17)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(516, 37)
        Me.lblMessage.TabIndex = 4
        Me.lblMessage.Text = "Enter or select a command to send to the miner: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(replace N wit" & _
    "h the device or pool index, and V with the appropriate value)"
        '
        'tabAbout
        '
        Me.tabAbout.AutoScroll = True
        Me.tabAbout.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabAbout.Controls.Add(Me.txtCGWatcherPath)
        Me.tabAbout.Controls.Add(Me.cmdDonate)
        Me.tabAbout.Controls.Add(Me.cmdCredits)
        Me.tabAbout.Controls.Add(Me.lblURL)
        Me.tabAbout.Controls.Add(Me.lblAuthor)
        Me.tabAbout.Controls.Add(Me.lblVersion)
        Me.tabAbout.Controls.Add(Me.picAboutName)
        Me.tabAbout.Controls.Add(Me.picAboutLogo)
        Me.tabAbout.Location = New System.Drawing.Point(4, 22)
        Me.tabAbout.Name = "tabAbout"
        Me.tabAbout.Size = New System.Drawing.Size(555, 464)
        Me.tabAbout.TabIndex = 7
        Me.tabAbout.Text = "About"
        '
        'txtCGWatcherPath
        '
        Me.txtCGWatcherPath.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtCGWatcherPath.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCGWatcherPath.ForeColor = System.Drawing.Color.Black
        Me.txtCGWatcherPath.Location = New System.Drawing.Point(22, 440)
        Me.txtCGWatcherPath.Name = "txtCGWatcherPath"
        Me.txtCGWatcherPath.ReadOnly = True
        Me.txtCGWatcherPath.Size = New System.Drawing.Size(520, 15)
        Me.txtCGWatcherPath.TabIndex = 71
        Me.txtCGWatcherPath.TabStop = False
        '
        'cmdDonate
        '
        Me.cmdDonate.Location = New System.Drawing.Point(22, 413)
        Me.cmdDonate.Name = "cmdDonate"
        Me.cmdDonate.Size = New System.Drawing.Size(78, 23)
        Me.cmdDonate.TabIndex = 1
        Me.cmdDonate.Text = "Donate"
        Me.TTip.SetToolTip(Me.cmdDonate, "Donate Information")
        Me.cmdDonate.UseVisualStyleBackColor = True
        '
        'cmdCredits
        '
        Me.cmdCredits.Location = New System.Drawing.Point(120, 413)
        Me.cmdCredits.Name = "cmdCredits"
        Me.cmdCredits.Size = New System.Drawing.Size(78, 23)
        Me.cmdCredits.TabIndex = 2
        Me.cmdCredits.Text = "Credits"
        Me.TTip.SetToolTip(Me.cmdCredits, "Credits")
        Me.cmdCredits.UseVisualStyleBackColor = True
        '
        'pnlUpdate
        '
        Me.pnlUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlUpdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlUpdate.Controls.Add(Me.lblUpdateVersion)
        Me.pnlUpdate.Controls.Add(Me.lblUpdateCheck)
        Me.pnlUpdate.Controls.Add(Me.lblUpdateURL)
        Me.pnlUpdate.Location = New System.Drawing.Point(295, 125)
        Me.pnlUpdate.Name = "pnlUpdate"
        Me.pnlUpdate.Size = New System.Drawing.Size(177, 101)
        Me.pnlUpdate.TabIndex = 69
        Me.pnlUpdate.Visible = False
        '
        'lblUpdateVersion
        '
        Me.lblUpdateVersion.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdateVersion.ForeColor = System.Drawing.Color.Black
        Me.lblUpdateVersion.Location = New System.Drawing.Point(3, 30)
        Me.lblUpdateVersion.Name = "lblUpdateVersion"
        Me.lblUpdateVersion.Size = New System.Drawing.Size(169, 23)
        Me.lblUpdateVersion.TabIndex = 69
        Me.lblUpdateVersion.Text = "CGWatcher 1.2.3"
        Me.lblUpdateVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUpdateCheck
        '
        Me.lblUpdateCheck.AutoSize = True
        Me.lblUpdateCheck.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdateCheck.ForeColor = System.Drawing.Color.Black
        Me.lblUpdateCheck.Location = New System.Drawing.Point(19, 11)
        Me.lblUpdateCheck.Name = "lblUpdateCheck"
        Me.lblUpdateCheck.Size = New System.Drawing.Size(141, 13)
        Me.lblUpdateCheck.TabIndex = 66
        Me.lblUpdateCheck.Text = "A new version is available!"
        '
        'lblUpdateURL
        '
        Me.lblUpdateURL.AccessibleDescription = "Go to CGWatcher update download page"
        Me.lblUpdateURL.AccessibleName = "Download update"
        Me.lblUpdateURL.ActiveLinkColor = System.Drawing.Color.Navy
        Me.lblUpdateURL.AutoSize = True
        Me.lblUpdateURL.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdateURL.ForeColor = System.Drawing.Color.Black
        Me.lblUpdateURL.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUpdateURL.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lblUpdateURL.Location = New System.Drawing.Point(51, 64)
        Me.lblUpdateURL.Name = "lblUpdateURL"
        Me.lblUpdateURL.Size = New System.Drawing.Size(71, 17)
        Me.lblUpdateURL.TabIndex = 4
        Me.lblUpdateURL.TabStop = True
        Me.lblUpdateURL.Text = "Download"
        Me.TTip.SetToolTip(Me.lblUpdateURL, "Open the CGWatcher download page.")
        Me.lblUpdateURL.VisitedLinkColor = System.Drawing.Color.Purple
        '
        'cmdCheckUpdate
        '
        Me.cmdCheckUpdate.AccessibleDescription = "Check for CGWatcher update"
        Me.cmdCheckUpdate.AccessibleName = "Check for update"
        Me.cmdCheckUpdate.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCheckUpdate.ForeColor = System.Drawing.Color.Black
        Me.cmdCheckUpdate.Location = New System.Drawing.Point(326, 229)
        Me.cmdCheckUpdate.Name = "cmdCheckUpdate"
        Me.cmdCheckUpdate.Size = New System.Drawing.Size(123, 23)
        Me.cmdCheckUpdate.TabIndex = 3
        Me.cmdCheckUpdate.Text = "Check for Update"
        Me.cmdCheckUpdate.UseVisualStyleBackColor = True
        '
        'lblURL
        '
        Me.lblURL.AccessibleDescription = "CGWatcher URL"
        Me.lblURL.AccessibleName = "CGWatcher URL"
        Me.lblURL.ActiveLinkColor = System.Drawing.Color.Navy
        Me.lblURL.AutoSize = True
        Me.lblURL.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblURL.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lblURL.Location = New System.Drawing.Point(19, 392)
        Me.lblURL.Name = "lblURL"
        Me.lblURL.Size = New System.Drawing.Size(201, 13)
        Me.lblURL.TabIndex = 5
        Me.lblURL.TabStop = True
        Me.lblURL.Text = "http://author-blog.example"
        Me.lblURL.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblURL.VisitedLinkColor = System.Drawing.Color.Purple
        '
        'lblAuthor
        '
        Me.lblAuthor.AutoSize = True
        Me.lblAuthor.ForeColor = System.Drawing.Color.Black
        Me.lblAuthor.Location = New System.Drawing.Point(19, 374)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(144, 13)
        Me.lblAuthor.TabIndex = 3
        Me.lblAuthor.Text = "© 2013-2014 Sample Author"
        '
        'lblVersion
        '
        Me.lblVersion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblVersion.Location = New System.Drawing.Point(160, 320)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(239, 26)
        Me.lblVersion.TabIndex = 2
        Me.lblVersion.Text = "version 1.1.5.0"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picAboutName
        '
        Me.picAboutName.Image = Global.CGWatcher.My.Resources.Resources.cgwatcher_medium
        Me.picAboutName.Location = New System.Drawing.Point(211, 284)
        Me.picAboutName.Name = "picAboutName"
        Me.picAboutName.Size = New System.Drawing.Size(147, 23)
        Me.picAboutName.TabIndex = 70
        Me.picAboutName.TabStop = False
        '
        'picAboutLogo
        '
        Me.picAboutLogo.Image = Global.CGWatcher.My.Resources.Resources.miner
        Me.picAboutLogo.Location = New System.Drawing.Point(163, 46)
        Me.picAboutLogo.Name = "picAboutLogo"
        Me.picAboutLogo.Size = New System.Drawing.Size(229, 232)
        Me.picAboutLogo.TabIndex = 0
        Me.picAboutLogo.TabStop = False
        '
        'lblSmallFont
        '
        Me.lblSmallFont.AutoSize = True
        Me.lblSmallFont.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSmallFont.Location = New System.Drawing.Point(603, 9)
        Me.lblSmallFont.Name = "lblSmallFont"
        Me.lblSmallFont.Size = New System.Drawing.Size(12, 12)
        Me.lblSmallFont.TabIndex = 501
        Me.lblSmallFont.Text = "sf"
        Me.lblSmallFont.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.AccessibleDescription = "CGWatcher status"
        Me.lblStatus.AccessibleName = "CGWatcher status"
        Me.lblStatus.AutoEllipsis = True
        Me.lblStatus.Location = New System.Drawing.Point(0, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(290, 19)
        Me.lblStatus.TabIndex = 5
        Me.lblStatus.Text = "Initializing..."
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCGMinerStatus
        '
        Me.lblCGMinerStatus.AccessibleDescription = "Miner status"
        Me.lblCGMinerStatus.AccessibleName = "Miner status"
        Me.lblCGMinerStatus.AutoEllipsis = True
        Me.lblCGMinerStatus.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCGMinerStatus.Location = New System.Drawing.Point(341, 0)
        Me.lblCGMinerStatus.Name = "lblCGMinerStatus"
        Me.lblCGMinerStatus.Size = New System.Drawing.Size(225, 19)
        Me.lblCGMinerStatus.TabIndex = 6
        Me.lblCGMinerStatus.Text = "Miner is not running"
        Me.lblCGMinerStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TTip
        '
        Me.TTip.AutoPopDelay = 15000
        Me.TTip.InitialDelay = 100
        Me.TTip.IsBalloon = True
        Me.TTip.ReshowDelay = 100
        '
        'cmdCancelStart
        '
        Me.cmdCancelStart.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelStart.Location = New System.Drawing.Point(251, -1)
        Me.cmdCancelStart.Name = "cmdCancelStart"
        Me.cmdCancelStart.Size = New System.Drawing.Size(42, 20)
        Me.cmdCancelStart.TabIndex = 10
        Me.cmdCancelStart.Text = "Cancel"
        Me.TTip.SetToolTip(Me.cmdCancelStart, resources.GetString("cmdCancelStart.ToolTip"))
        Me.cmdCancelStart.UseVisualStyleBackColor = True
        Me.cmdCancelStart.Visible = False
        '
        'txtDeviceRejected
        '
        Me.txtDeviceRejected.AccessibleDescription = "Device Rejected Shares"
        Me.txtDeviceRejected.AccessibleName = "Device Rejected Shares"
        Me.txtDeviceRejected.BackColor = System.Drawing.Color.White
        Me.txtDeviceRejected.ForeColor = System.Drawing.Color.Black
        Me.txtDeviceRejected.Location = New System.Drawing.Point(374, 107)
        Me.txtDeviceRejected.MaxLength = 4
        Me.txtDeviceRejected.Name = "txtDeviceRejected"
        Me.txtDeviceRejected.ReadOnly = True
        Me.txtDeviceRejected.Size = New System.Drawing.Size(86, 22)
        Me.txtDeviceRejected.TabIndex = 101
        Me.TTip.SetToolTip(Me.txtDeviceRejected, "Rejected shares from this device.")
        '
        'txtDeviceAccepted
        '
        Me.txtDeviceAccepted.AccessibleDescription = "Device Accepted Shares"
        Me.txtDeviceAccepted.AccessibleName = "Device Accepted Shares"
        Me.txtDeviceAccepted.BackColor = System.Drawing.Color.White
        Me.txtDeviceAccepted.ForeColor = System.Drawing.Color.Black
        Me.txtDeviceAccepted.Location = New System.Drawing.Point(117, 107)
        Me.txtDeviceAccepted.MaxLength = 4
        Me.txtDeviceAccepted.Name = "txtDeviceAccepted"
        Me.txtDeviceAccepted.ReadOnly = True
        Me.txtDeviceAccepted.Size = New System.Drawing.Size(86, 22)
        Me.txtDeviceAccepted.TabIndex = 100
        Me.TTip.SetToolTip(Me.txtDeviceAccepted, "Accepted shares from this device.")
        '
        'txtDeviceHardwareErrors
        '
        Me.txtDeviceHardwareErrors.AccessibleDescription = "Device Hardware Errors"
        Me.txtDeviceHardwareErrors.AccessibleName = "Device Hardware Errors"
        Me.txtDeviceHardwareErrors.BackColor = System.Drawing.Color.White
        Me.txtDeviceHardwareErrors.ForeColor = System.Drawing.Color.Black
        Me.txtDeviceHardwareErrors.Location = New System.Drawing.Point(374, 136)
        Me.txtDeviceHardwareErrors.MaxLength = 4
        Me.txtDeviceHardwareErrors.Name = "txtDeviceHardwareErrors"
        Me.txtDeviceHardwareErrors.ReadOnly = True
        Me.txtDeviceHardwareErrors.Size = New System.Drawing.Size(86, 22)
        Me.txtDeviceHardwareErrors.TabIndex = 103
        Me.TTip.SetToolTip(Me.txtDeviceHardwareErrors, "Device hardware errors.")
        '
        'txtDeviceUtility
        '
        Me.txtDeviceUtility.AccessibleDescription = "Device Utility"
        Me.txtDeviceUtility.AccessibleName = "Device Utility"
        Me.txtDeviceUtility.BackColor = System.Drawing.Color.White
        Me.txtDeviceUtility.ForeColor = System.Drawing.Color.Black
        Me.txtDeviceUtility.Location = New System.Drawing.Point(117, 135)
        Me.txtDeviceUtility.MaxLength = 4
        Me.txtDeviceUtility.Name = "txtDeviceUtility"
        Me.txtDeviceUtility.ReadOnly = True
        Me.txtDeviceUtility.Size = New System.Drawing.Size(86, 22)
        Me.txtDeviceUtility.TabIndex = 102
        Me.TTip.SetToolTip(Me.txtDeviceUtility, "Device Utility")
        '
        'txtDeviceBaud
        '
        Me.txtDeviceBaud.AccessibleDescription = "Device Baud"
        Me.txtDeviceBaud.AccessibleName = "Device Baud"
        Me.txtDeviceBaud.BackColor = System.Drawing.Color.White
        Me.txtDeviceBaud.ForeColor = System.Drawing.Color.Black
        Me.txtDeviceBaud.Location = New System.Drawing.Point(374, 163)
        Me.txtDeviceBaud.MaxLength = 4
        Me.txtDeviceBaud.Name = "txtDeviceBaud"
        Me.txtDeviceBaud.ReadOnly = True
        Me.txtDeviceBaud.Size = New System.Drawing.Size(86, 22)
        Me.txtDeviceBaud.TabIndex = 105
        Me.TTip.SetToolTip(Me.txtDeviceBaud, "Device baud.")
        '
        'txtDeviceTemperature
        '
        Me.txtDeviceTemperature.AccessibleDescription = "Device Temperature"
        Me.txtDeviceTemperature.AccessibleName = "Device Temperature"
        Me.txtDeviceTemperature.BackColor = System.Drawing.Color.White
        Me.txtDeviceTemperature.ForeColor = System.Drawing.Color.Black
        Me.txtDeviceTemperature.Location = New System.Drawing.Point(117, 163)
        Me.txtDeviceTemperature.MaxLength = 4
        Me.txtDeviceTemperature.Name = "txtDeviceTemperature"
        Me.txtDeviceTemperature.ReadOnly = True
        Me.txtDeviceTemperature.Size = New System.Drawing.Size(86, 22)
        Me.txtDeviceTemperature.TabIndex = 104
        Me.TTip.SetToolTip(Me.txtDeviceTemperature, "Device temperature.")
        '
        'cmdDeviceEnable
        '
        Me.cmdDeviceEnable.AccessibleDescription = "Enable this device"
        Me.cmdDeviceEnable.AccessibleName = "Enable Device"
        Me.cmdDeviceEnable.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeviceEnable.ForeColor = System.Drawing.Color.Black
        Me.cmdDeviceEnable.Location = New System.Drawing.Point(228, 373)
        Me.cmdDeviceEnable.Name = "cmdDeviceEnable"
        Me.cmdDeviceEnable.Size = New System.Drawing.Size(64, 23)
        Me.cmdDeviceEnable.TabIndex = 107
        Me.cmdDeviceEnable.Text = "Enable"
        Me.TTip.SetToolTip(Me.cmdDeviceEnable, "Enable this device.")
        Me.cmdDeviceEnable.UseVisualStyleBackColor = True
        '
        'txtDeviceStatus
        '
        Me.txtDeviceStatus.AccessibleDescription = "This device's current status"
        Me.txtDeviceStatus.AccessibleName = "Device Status"
        Me.txtDeviceStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.txtDeviceStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDeviceStatus.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeviceStatus.ForeColor = System.Drawing.Color.Gray
        Me.txtDeviceStatus.Location = New System.Drawing.Point(120, 378)
        Me.txtDeviceStatus.Name = "txtDeviceStatus"
        Me.txtDeviceStatus.ReadOnly = True
        Me.txtDeviceStatus.Size = New System.Drawing.Size(100, 15)
        Me.txtDeviceStatus.TabIndex = 148
        Me.txtDeviceStatus.TabStop = False
        Me.TTip.SetToolTip(Me.txtDeviceStatus, "Device Mining Status")
        '
        'cmdDeviceIdentify
        '
        Me.cmdDeviceIdentify.AccessibleDescription = "Identify Device"
        Me.cmdDeviceIdentify.AccessibleName = "Identify Device"
        Me.cmdDeviceIdentify.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeviceIdentify.ForeColor = System.Drawing.Color.Black
        Me.cmdDeviceIdentify.Location = New System.Drawing.Point(326, 373)
        Me.cmdDeviceIdentify.Name = "cmdDeviceIdentify"
        Me.cmdDeviceIdentify.Size = New System.Drawing.Size(64, 23)
        Me.cmdDeviceIdentify.TabIndex = 108
        Me.cmdDeviceIdentify.Text = "Identify"
        Me.TTip.SetToolTip(Me.cmdDeviceIdentify, "Identify this device (if supported).")
        Me.cmdDeviceIdentify.UseVisualStyleBackColor = True
        '
        'lblDevicePath
        '
        Me.lblDevicePath.AutoEllipsis = True
        Me.lblDevicePath.Location = New System.Drawing.Point(301, 13)
        Me.lblDevicePath.Name = "lblDevicePath"
        Me.lblDevicePath.Size = New System.Drawing.Size(183, 13)
        Me.lblDevicePath.TabIndex = 138
        Me.lblDevicePath.Text = "Device Path"
        Me.lblDevicePath.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TTip.SetToolTip(Me.lblDevicePath, "Device Path")
        '
        'lblDeviceFullName
        '
        Me.lblDeviceFullName.AutoEllipsis = True
        Me.lblDeviceFullName.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeviceFullName.Location = New System.Drawing.Point(72, 11)
        Me.lblDeviceFullName.Name = "lblDeviceFullName"
        Me.lblDeviceFullName.Size = New System.Drawing.Size(223, 17)
        Me.lblDeviceFullName.TabIndex = 1
        Me.lblDeviceFullName.Text = "Device Name"
        Me.TTip.SetToolTip(Me.lblDeviceFullName, "Device Name")
        '
        'lblDeviceItemName
        '
        Me.lblDeviceItemName.AutoSize = True
        Me.lblDeviceItemName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDeviceItemName.Location = New System.Drawing.Point(17, 13)
        Me.lblDeviceItemName.Name = "lblDeviceItemName"
        Me.lblDeviceItemName.Size = New System.Drawing.Size(18, 13)
        Me.lblDeviceItemName.TabIndex = 0
        Me.lblDeviceItemName.Text = "ID"
        Me.TTip.SetToolTip(Me.lblDeviceItemName, "Device Identifier")
        '
        'cmdFreezeDevice
        '
        Me.cmdFreezeDevice.AccessibleDescription = "Freeze Device Details"
        Me.cmdFreezeDevice.AccessibleName = "Freeze Device Details"
        Me.cmdFreezeDevice.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFreezeDevice.ForeColor = System.Drawing.Color.Black
        Me.cmdFreezeDevice.Location = New System.Drawing.Point(396, 373)
        Me.cmdFreezeDevice.Name = "cmdFreezeDevice"
        Me.cmdFreezeDevice.Size = New System.Drawing.Size(64, 23)
        Me.cmdFreezeDevice.TabIndex = 109
        Me.cmdFreezeDevice.Text = "Freeze"
        Me.TTip.SetToolTip(Me.cmdFreezeDevice, "Freeze updates for this device")
        Me.cmdFreezeDevice.UseVisualStyleBackColor = True
        '
        'lblCloseDeviceDetail
        '
        Me.lblCloseDeviceDetail.AccessibleDescription = "Close device detail"
        Me.lblCloseDeviceDetail.AccessibleName = "Close device detail"
        Me.lblCloseDeviceDetail.AutoSize = True
        Me.lblCloseDeviceDetail.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCloseDeviceDetail.ForeColor = System.Drawing.Color.Gray
        Me.lblCloseDeviceDetail.Location = New System.Drawing.Point(490, 0)
        Me.lblCloseDeviceDetail.Name = "lblCloseDeviceDetail"
        Me.lblCloseDeviceDetail.Size = New System.Drawing.Size(24, 25)
        Me.lblCloseDeviceDetail.TabIndex = 157
        Me.lblCloseDeviceDetail.Text = "X"
        Me.TTip.SetToolTip(Me.lblCloseDeviceDetail, "Close device detail")
        '
        'cmdResetLinkedMiner
        '
        Me.cmdResetLinkedMiner.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdResetLinkedMiner.Location = New System.Drawing.Point(343, -1)
        Me.cmdResetLinkedMiner.Name = "cmdResetLinkedMiner"
        Me.cmdResetLinkedMiner.Size = New System.Drawing.Size(42, 20)
        Me.cmdResetLinkedMiner.TabIndex = 502
        Me.cmdResetLinkedMiner.Text = "Reset"
        Me.TTip.SetToolTip(Me.cmdResetLinkedMiner, resources.GetString("cmdResetLinkedMiner.ToolTip"))
        Me.cmdResetLinkedMiner.UseVisualStyleBackColor = True
        Me.cmdResetLinkedMiner.Visible = False
        '
        'linkEditDevice
        '
        Me.linkEditDevice.ActiveLinkColor = System.Drawing.Color.Maroon
        Me.linkEditDevice.AutoSize = True
        Me.linkEditDevice.LinkColor = System.Drawing.Color.Navy
        Me.linkEditDevice.Location = New System.Drawing.Point(3, 388)
        Me.linkEditDevice.Name = "linkEditDevice"
        Me.linkEditDevice.Size = New System.Drawing.Size(27, 13)
        Me.linkEditDevice.TabIndex = 110
        Me.linkEditDevice.TabStop = True
        Me.linkEditDevice.Text = "Edit"
        Me.TTip.SetToolTip(Me.linkEditDevice, "If this device is not displayed correctly, you can" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "edit its name" & _
    " and device type so it is shown in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the correct device tab as the corr" & _
    "ect device.")
        Me.linkEditDevice.VisitedLinkColor = System.Drawing.Color.Navy
        '
        'linkHideDevice
        '
        Me.linkHideDevice.ActiveLinkColor = System.Drawing.Color.Maroon
        Me.linkHideDevice.AutoSize = True
        Me.linkHideDevice.LinkColor = System.Drawing.Color.Navy
        Me.linkHideDevice.Location = New System.Drawing.Point(35, 388)
        Me.linkHideDevice.Name = "linkHideDevice"
        Me.linkHideDevice.Size = New System.Drawing.Size(31, 13)
        Me.linkHideDevice.TabIndex = 159
        Me.linkHideDevice.TabStop = True
        Me.linkHideDevice.Text = "Hide"
        Me.TTip.SetToolTip(Me.linkHideDevice, resources.GetString("linkHideDevice.ToolTip"))
        Me.linkHideDevice.VisitedLinkColor = System.Drawing.Color.Navy
        '
        'picHardware
        '
        Me.picHardware.Image = Global.CGWatcher.My.Resources.Resources.GPU_small
        Me.picHardware.Location = New System.Drawing.Point(317, 3)
        Me.picHardware.Name = "picHardware"
        Me.picHardware.Size = New System.Drawing.Size(18, 12)
        Me.picHardware.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picHardware.TabIndex = 8
        Me.picHardware.TabStop = False
        Me.TTip.SetToolTip(Me.picHardware, "Hardware refresh in progress...")
        Me.picHardware.Visible = False
        '
        'picCloseBrowser
        '
        Me.picCloseBrowser.BackColor = System.Drawing.Color.Transparent
        Me.picCloseBrowser.BackgroundImage = Global.CGWatcher.My.Resources.Resources.x
        Me.picCloseBrowser.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picCloseBrowser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCloseBrowser.Location = New System.Drawing.Point(448, 2)
        Me.picCloseBrowser.Name = "picCloseBrowser"
        Me.picCloseBrowser.Size = New System.Drawing.Size(16, 16)
        Me.picCloseBrowser.TabIndex = 504
        Me.picCloseBrowser.TabStop = False
        Me.TTip.SetToolTip(Me.picCloseBrowser, "Close")
        '
        'picMonitor
        '
        Me.picMonitor.Image = Global.CGWatcher.My.Resources.Resources.magnify
        Me.picMonitor.Location = New System.Drawing.Point(296, 3)
        Me.picMonitor.Name = "picMonitor"
        Me.picMonitor.Size = New System.Drawing.Size(12, 12)
        Me.picMonitor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picMonitor.TabIndex = 9
        Me.picMonitor.TabStop = False
        Me.TTip.SetToolTip(Me.picMonitor, "Monitor check in progress...")
        Me.picMonitor.Visible = False
        '
        'rgbAlert
        '
        Me.rgbAlert.BackColor = System.Drawing.Color.Transparent
        Me.rgbAlert.BackgroundColor = System.Drawing.Color.Silver
        Me.rgbAlert.BackgroundColorGradient = System.Drawing.Color.DimGray
        Me.rgbAlert.BackgroundGradientMode = RoundedGroupBox.GroupBoxGradientMode.Vertical
        Me.rgbAlert.BorderColor = System.Drawing.Color.Black
        Me.rgbAlert.BorderWidth = 1.0!
        Me.rgbAlert.Caption = ""
        Me.rgbAlert.CaptionAlignment = RoundedGroupBox.CaptionAlignmentEnum.Center
        Me.rgbAlert.CaptionBackColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.rgbAlert.CaptionHeight = 25
        Me.rgbAlert.CaptionVisible = False
        Me.rgbAlert.Controls.Add(Me.lblCloseAlert)
        Me.rgbAlert.Controls.Add(Me.lblAlert)
        Me.rgbAlert.CornerRadius = 5
        Me.rgbAlert.Corners = RoundedGroupBox.GroupBoxCorners.All
        Me.rgbAlert.DropShadowThickness = 3
        Me.rgbAlert.DropShadowVisible = True
        Me.rgbAlert.Location = New System.Drawing.Point(667, 14)
        Me.rgbAlert.Name = "rgbAlert"
        Me.rgbAlert.Size = New System.Drawing.Size(60, 37)
        Me.rgbAlert.TabIndex = 130
        Me.rgbAlert.Tag = ""
        Me.TTip.SetToolTip(Me.rgbAlert, "Click to close")
        Me.rgbAlert.Visible = False
        '
        'lblCloseAlert
        '
        Me.lblCloseAlert.AutoSize = True
        Me.lblCloseAlert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblCloseAlert.ForeColor = System.Drawing.Color.DimGray
        Me.lblCloseAlert.Location = New System.Drawing.Point(44, -1)
        Me.lblCloseAlert.Name = "lblCloseAlert"
        Me.lblCloseAlert.Size = New System.Drawing.Size(12, 13)
        Me.lblCloseAlert.TabIndex = 1
        Me.lblCloseAlert.Text = "x"
        Me.TTip.SetToolTip(Me.lblCloseAlert, "Click to close")
        '
        'lblAlert
        '
        Me.lblAlert.AutoSize = True
        Me.lblAlert.BackColor = System.Drawing.Color.Transparent
        Me.lblAlert.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlert.ForeColor = System.Drawing.Color.White
        Me.lblAlert.Location = New System.Drawing.Point(12, 10)
        Me.lblAlert.MaximumSize = New System.Drawing.Size(500, 0)
        Me.lblAlert.Name = "lblAlert"
        Me.lblAlert.Size = New System.Drawing.Size(32, 13)
        Me.lblAlert.TabIndex = 0
        Me.lblAlert.Text = "Alert"
        Me.lblAlert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TTip.SetToolTip(Me.lblAlert, "Click to close")
        '
        'TrayIcon
        '
        Me.TrayIcon.Icon = CType(resources.GetObject("TrayIcon.Icon"), System.Drawing.Icon)
        Me.TrayIcon.Text = "CGWatcher"
        '
        'tmrValidate
        '
        Me.tmrValidate.Interval = 5000
        '
        'tmrHardware
        '
        Me.tmrHardware.Interval = 5000
        '
        'panelDeviceDetail
        '
        Me.panelDeviceDetail.AutoScroll = True
        Me.panelDeviceDetail.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.panelDeviceDetail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelDeviceDetail.Controls.Add(Me.linkHideDevice)
        Me.panelDeviceDetail.Controls.Add(Me.lblDeviceBaudSuffix)
        Me.panelDeviceDetail.Controls.Add(Me.lblCloseDeviceDetail)
        Me.panelDeviceDetail.Controls.Add(Me.cmdFreezeDevice)
        Me.panelDeviceDetail.Controls.Add(Me.lblDeviceUtilitySuffix)
        Me.panelDeviceDetail.Controls.Add(Me.lblDeviceHardwareErrorsPercent)
        Me.panelDeviceDetail.Controls.Add(Me.lblDeviceRejectedPercent)
        Me.panelDeviceDetail.Controls.Add(Me.lblDeviceAcceptedPercent)
        Me.panelDeviceDetail.Controls.Add(Me.linkEditDevice)
        Me.panelDeviceDetail.Controls.Add(Me.txtDeviceDetails)
        Me.panelDeviceDetail.Controls.Add(Me.cmdDeviceIdentify)
        Me.panelDeviceDetail.Controls.Add(Me.cmdDeviceEnable)
        Me.panelDeviceDetail.Controls.Add(Me.txtDeviceStatus)
        Me.panelDeviceDetail.Controls.Add(Me.lblDeviceStatus)
        Me.panelDeviceDetail.Controls.Add(Me.txtDeviceBaud)
        Me.panelDeviceDetail.Controls.Add(Me.txtDeviceTemperature)
        Me.panelDeviceDetail.Controls.Add(Me.lblDeviceBaud)
        Me.panelDeviceDetail.Controls.Add(Me.txtDeviceHardwareErrors)
        Me.panelDeviceDetail.Controls.Add(Me.txtDeviceUtility)
        Me.panelDeviceDetail.Controls.Add(Me.lblDeviceHardwareErrors)
        Me.panelDeviceDetail.Controls.Add(Me.lblDeviceUtility)
        Me.panelDeviceDetail.Controls.Add(Me.lblDevicePath)
        Me.panelDeviceDetail.Controls.Add(Me.txtDeviceRejected)
        Me.panelDeviceDetail.Controls.Add(Me.txtDeviceAccepted)
        Me.panelDeviceDetail.Controls.Add(Me.lblDeviceRejected)
        Me.panelDeviceDetail.Controls.Add(Me.lblDeviceAccepted)
        Me.panelDeviceDetail.Controls.Add(Me.lblDeviceTemperature)
        Me.panelDeviceDetail.Controls.Add(Me.rgbDeviceCurrentHashrate)
        Me.panelDeviceDetail.Controls.Add(Me.rgbDeviceAverageHashrate)
        Me.panelDeviceDetail.Controls.Add(Me.lblDeviceFullName)
        Me.panelDeviceDetail.Controls.Add(Me.lblDeviceItemName)
        Me.panelDeviceDetail.Location = New System.Drawing.Point(584, 57)
        Me.panelDeviceDetail.Name = "panelDeviceDetail"
        Me.panelDeviceDetail.Size = New System.Drawing.Size(518, 408)
        Me.panelDeviceDetail.TabIndex = 11
        Me.panelDeviceDetail.Visible = False
        '
        'lblDeviceBaudSuffix
        '
        Me.lblDeviceBaudSuffix.AutoSize = True
        Me.lblDeviceBaudSuffix.BackColor = System.Drawing.Color.Transparent
        Me.lblDeviceBaudSuffix.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeviceBaudSuffix.Location = New System.Drawing.Point(466, 167)
        Me.lblDeviceBaudSuffix.Name = "lblDeviceBaudSuffix"
        Me.lblDeviceBaudSuffix.Size = New System.Drawing.Size(36, 12)
        Me.lblDeviceBaudSuffix.TabIndex = 158
        Me.lblDeviceBaudSuffix.Text = "bits/sec"
        '
        'lblDeviceUtilitySuffix
        '
        Me.lblDeviceUtilitySuffix.AutoSize = True
        Me.lblDeviceUtilitySuffix.BackColor = System.Drawing.Color.Transparent
        Me.lblDeviceUtilitySuffix.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeviceUtilitySuffix.Location = New System.Drawing.Point(209, 139)
        Me.lblDeviceUtilitySuffix.Name = "lblDeviceUtilitySuffix"
        Me.lblDeviceUtilitySuffix.Size = New System.Drawing.Size(50, 12)
        Me.lblDeviceUtilitySuffix.TabIndex = 156
        Me.lblDeviceUtilitySuffix.Text = "shares/min"
        '
        'lblDeviceHardwareErrorsPercent
        '
        Me.lblDeviceHardwareErrorsPercent.AutoSize = True
        Me.lblDeviceHardwareErrorsPercent.BackColor = System.Drawing.Color.Transparent
        Me.lblDeviceHardwareErrorsPercent.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeviceHardwareErrorsPercent.Location = New System.Drawing.Point(466, 139)
        Me.lblDeviceHardwareErrorsPercent.Name = "lblDeviceHardwareErrorsPercent"
        Me.lblDeviceHardwareErrorsPercent.Size = New System.Drawing.Size(17, 12)
        Me.lblDeviceHardwareErrorsPercent.TabIndex = 155
        Me.lblDeviceHardwareErrorsPercent.Text = "0%"
        '
        'lblDeviceRejectedPercent
        '
        Me.lblDeviceRejectedPercent.AutoSize = True
        Me.lblDeviceRejectedPercent.BackColor = System.Drawing.Color.Transparent
        Me.lblDeviceRejectedPercent.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeviceRejectedPercent.Location = New System.Drawing.Point(466, 111)
        Me.lblDeviceRejectedPercent.Name = "lblDeviceRejectedPercent"
        Me.lblDeviceRejectedPercent.Size = New System.Drawing.Size(17, 12)
        Me.lblDeviceRejectedPercent.TabIndex = 154
        Me.lblDeviceRejectedPercent.Text = "0%"
        '
        'lblDeviceAcceptedPercent
        '
        Me.lblDeviceAcceptedPercent.AutoSize = True
        Me.lblDeviceAcceptedPercent.BackColor = System.Drawing.Color.Transparent
        Me.lblDeviceAcceptedPercent.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeviceAcceptedPercent.Location = New System.Drawing.Point(209, 111)
        Me.lblDeviceAcceptedPercent.Name = "lblDeviceAcceptedPercent"
        Me.lblDeviceAcceptedPercent.Size = New System.Drawing.Size(17, 12)
        Me.lblDeviceAcceptedPercent.TabIndex = 153
        Me.lblDeviceAcceptedPercent.Text = "0%"
        '
        'txtDeviceDetails
        '
        Me.txtDeviceDetails.AccessibleDescription = "Device details"
        Me.txtDeviceDetails.AccessibleName = "Device details"
        Me.txtDeviceDetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.txtDeviceDetails.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeviceDetails.ForeColor = System.Drawing.Color.Black
        Me.txtDeviceDetails.HideSelection = False
        Me.txtDeviceDetails.Location = New System.Drawing.Point(58, 191)
        Me.txtDeviceDetails.Multiline = True
        Me.txtDeviceDetails.Name = "txtDeviceDetails"
        Me.txtDeviceDetails.ReadOnly = True
        Me.txtDeviceDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDeviceDetails.Size = New System.Drawing.Size(402, 176)
        Me.txtDeviceDetails.TabIndex = 106
        Me.txtDeviceDetails.TabStop = False
        '
        'lblDeviceStatus
        '
        Me.lblDeviceStatus.AutoSize = True
        Me.lblDeviceStatus.ForeColor = System.Drawing.Color.Black
        Me.lblDeviceStatus.Location = New System.Drawing.Point(70, 378)
        Me.lblDeviceStatus.Name = "lblDeviceStatus"
        Me.lblDeviceStatus.Size = New System.Drawing.Size(42, 13)
        Me.lblDeviceStatus.TabIndex = 147
        Me.lblDeviceStatus.Text = "Status:"
        '
        'lblDeviceBaud
        '
        Me.lblDeviceBaud.AutoSize = True
        Me.lblDeviceBaud.ForeColor = System.Drawing.Color.Black
        Me.lblDeviceBaud.Location = New System.Drawing.Point(331, 166)
        Me.lblDeviceBaud.Name = "lblDeviceBaud"
        Me.lblDeviceBaud.Size = New System.Drawing.Size(37, 13)
        Me.lblDeviceBaud.TabIndex = 146
        Me.lblDeviceBaud.Text = "Baud:"
        '
        'lblDeviceHardwareErrors
        '
        Me.lblDeviceHardwareErrors.AutoSize = True
        Me.lblDeviceHardwareErrors.ForeColor = System.Drawing.Color.Black
        Me.lblDeviceHardwareErrors.Location = New System.Drawing.Point(275, 138)
        Me.lblDeviceHardwareErrors.Name = "lblDeviceHardwareErrors"
        Me.lblDeviceHardwareErrors.Size = New System.Drawing.Size(93, 13)
        Me.lblDeviceHardwareErrors.TabIndex = 142
        Me.lblDeviceHardwareErrors.Text = "Hardware Errors:"
        '
        'lblDeviceUtility
        '
        Me.lblDeviceUtility.AutoSize = True
        Me.lblDeviceUtility.ForeColor = System.Drawing.Color.Black
        Me.lblDeviceUtility.Location = New System.Drawing.Point(69, 138)
        Me.lblDeviceUtility.Name = "lblDeviceUtility"
        Me.lblDeviceUtility.Size = New System.Drawing.Size(40, 13)
        Me.lblDeviceUtility.TabIndex = 139
        Me.lblDeviceUtility.Text = "Utility:"
        '
        'lblDeviceRejected
        '
        Me.lblDeviceRejected.AutoSize = True
        Me.lblDeviceRejected.ForeColor = System.Drawing.Color.Black
        Me.lblDeviceRejected.Location = New System.Drawing.Point(314, 110)
    End Sub

End Class
