Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeDevicePoolRemoteTabs()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        '
        'txtGPUstatus
        '
        Me.txtGPUstatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtGPUstatus.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPUstatus.ForeColor = System.Drawing.Color.Gray
        Me.txtGPUstatus.Location = New System.Drawing.Point(119, 341)
        Me.txtGPUstatus.Name = "txtGPUstatus"
        Me.txtGPUstatus.ReadOnly = True
        Me.txtGPUstatus.Size = New System.Drawing.Size(123, 15)
        Me.txtGPUstatus.TabIndex = 15
        Me.txtGPUstatus.TabStop = False
        Me.TTip.SetToolTip(Me.txtGPUstatus, "GPU Mining Status")
        '
        'lblGPUstatus
        '
        Me.lblGPUstatus.AutoSize = True
        Me.lblGPUstatus.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUstatus.ForeColor = System.Drawing.Color.Black
        Me.lblGPUstatus.Location = New System.Drawing.Point(69, 341)
        Me.lblGPUstatus.Name = "lblGPUstatus"
        Me.lblGPUstatus.Size = New System.Drawing.Size(42, 13)
        Me.lblGPUstatus.TabIndex = 12
        Me.lblGPUstatus.Text = "Status:"
        '
        'lblGPUtemp
        '
        Me.lblGPUtemp.AutoSize = True
        Me.lblGPUtemp.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUtemp.ForeColor = System.Drawing.Color.Black
        Me.lblGPUtemp.Location = New System.Drawing.Point(37, 186)
        Me.lblGPUtemp.Name = "lblGPUtemp"
        Me.lblGPUtemp.Size = New System.Drawing.Size(74, 13)
        Me.lblGPUtemp.TabIndex = 10
        Me.lblGPUtemp.Text = "Temperature:"
        '
        'txtGPUactivity
        '
        Me.txtGPUactivity.AccessibleDescription = "GPU Activity (percentage)"
        Me.txtGPUactivity.AccessibleName = "GPU Activity (percentage)"
        Me.txtGPUactivity.BackColor = System.Drawing.Color.White
        Me.txtGPUactivity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtGPUactivity.Location = New System.Drawing.Point(119, 155)
        Me.txtGPUactivity.MaxLength = 5
        Me.txtGPUactivity.Name = "txtGPUactivity"
        Me.txtGPUactivity.ReadOnly = True
        Me.txtGPUactivity.Size = New System.Drawing.Size(100, 19)
        Me.txtGPUactivity.TabIndex = 9
        Me.TTip.SetToolTip(Me.txtGPUactivity, "GPU Activity (%)")
        Me.txtGPUactivity.Visible = False
        '
        'lblGPUactivity
        '
        Me.lblGPUactivity.AutoSize = True
        Me.lblGPUactivity.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUactivity.ForeColor = System.Drawing.Color.Black
        Me.lblGPUactivity.Location = New System.Drawing.Point(65, 158)
        Me.lblGPUactivity.Name = "lblGPUactivity"
        Me.lblGPUactivity.Size = New System.Drawing.Size(46, 13)
        Me.lblGPUactivity.TabIndex = 8
        Me.lblGPUactivity.Text = "Activity:"
        '
        'lblGPUIntensity
        '
        Me.lblGPUIntensity.AutoSize = True
        Me.lblGPUIntensity.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUIntensity.ForeColor = System.Drawing.Color.Black
        Me.lblGPUIntensity.Location = New System.Drawing.Point(57, 214)
        Me.lblGPUIntensity.Name = "lblGPUIntensity"
        Me.lblGPUIntensity.Size = New System.Drawing.Size(54, 13)
        Me.lblGPUIntensity.TabIndex = 6
        Me.lblGPUIntensity.Text = "Intensity:"
        '
        'lblGPUvoltage
        '
        Me.lblGPUvoltage.AutoSize = True
        Me.lblGPUvoltage.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUvoltage.ForeColor = System.Drawing.Color.Black
        Me.lblGPUvoltage.Location = New System.Drawing.Point(61, 130)
        Me.lblGPUvoltage.Name = "lblGPUvoltage"
        Me.lblGPUvoltage.Size = New System.Drawing.Size(50, 13)
        Me.lblGPUvoltage.TabIndex = 4
        Me.lblGPUvoltage.Text = "Voltage:"
        '
        'lblGPUclock
        '
        Me.lblGPUclock.AutoSize = True
        Me.lblGPUclock.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPUclock.ForeColor = System.Drawing.Color.Black
        Me.lblGPUclock.Location = New System.Drawing.Point(46, 102)
        Me.lblGPUclock.Name = "lblGPUclock"
        Me.lblGPUclock.Size = New System.Drawing.Size(65, 13)
        Me.lblGPUclock.TabIndex = 2
        Me.lblGPUclock.Text = "Core Clock:"
        '
        'txtGPUStats
        '
        Me.txtGPUStats.AccessibleDescription = "GPU statistics"
        Me.txtGPUStats.AccessibleName = "GPU statistics"
        Me.txtGPUStats.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtGPUStats.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPUStats.ForeColor = System.Drawing.Color.Black
        Me.txtGPUStats.HideSelection = False
        Me.txtGPUStats.Location = New System.Drawing.Point(60, 241)
        Me.txtGPUStats.Multiline = True
        Me.txtGPUStats.Name = "txtGPUStats"
        Me.txtGPUStats.ReadOnly = True
        Me.txtGPUStats.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtGPUStats.Size = New System.Drawing.Size(402, 89)
        Me.txtGPUStats.TabIndex = 17
        Me.txtGPUStats.TabStop = False
        '
        'txtGPUsFound
        '
        Me.txtGPUsFound.AccessibleDescription = "Number of GPUs found"
        Me.txtGPUsFound.AccessibleName = "Number of GPUs found"
        Me.txtGPUsFound.BackColor = System.Drawing.Color.White
        Me.txtGPUsFound.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtGPUsFound.Location = New System.Drawing.Point(9, 27)
        Me.txtGPUsFound.Name = "txtGPUsFound"
        Me.txtGPUsFound.ReadOnly = True
        Me.txtGPUsFound.Size = New System.Drawing.Size(47, 22)
        Me.txtGPUsFound.TabIndex = 116
        Me.txtGPUsFound.TabStop = False
        Me.txtGPUsFound.Text = "0"
        Me.txtGPUsFound.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblGPUselect
        '
        Me.lblGPUselect.AutoSize = True
        Me.lblGPUselect.ForeColor = System.Drawing.Color.Black
        Me.lblGPUselect.Location = New System.Drawing.Point(74, 11)
        Me.lblGPUselect.Name = "lblGPUselect"
        Me.lblGPUselect.Size = New System.Drawing.Size(64, 13)
        Me.lblGPUselect.TabIndex = 5
        Me.lblGPUselect.Text = "Show GPU:"
        '
        'lblGPUsFound
        '
        Me.lblGPUsFound.AutoSize = True
        Me.lblGPUsFound.ForeColor = System.Drawing.Color.Black
        Me.lblGPUsFound.Location = New System.Drawing.Point(6, 11)
        Me.lblGPUsFound.Name = "lblGPUsFound"
        Me.lblGPUsFound.Size = New System.Drawing.Size(37, 13)
        Me.lblGPUsFound.TabIndex = 6
        Me.lblGPUsFound.Text = "GPUs:"
        '
        'tabFPGA
        '
        Me.tabFPGA.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabFPGA.Controls.Add(Me.lblFPGA)
        Me.tabFPGA.Controls.Add(Me.txtFPGACount)
        Me.tabFPGA.Controls.Add(Me.lblFPGACount)
        Me.tabFPGA.Controls.Add(Me.panelFPGA)
        Me.tabFPGA.Controls.Add(Me.Label3)
        Me.tabFPGA.Controls.Add(Me.cmdTestFPGA)
        Me.tabFPGA.Location = New System.Drawing.Point(4, 22)
        Me.tabFPGA.Name = "tabFPGA"
        Me.tabFPGA.Size = New System.Drawing.Size(535, 426)
        Me.tabFPGA.TabIndex = 2
        Me.tabFPGA.Text = "FPGA"
        '
        'lblFPGA
        '
        Me.lblFPGA.AutoEllipsis = True
        Me.lblFPGA.Location = New System.Drawing.Point(72, 30)
        Me.lblFPGA.Name = "lblFPGA"
        Me.lblFPGA.Size = New System.Drawing.Size(454, 19)
        Me.lblFPGA.TabIndex = 123
        '
        'txtFPGACount
        '
        Me.txtFPGACount.AccessibleDescription = "Number of FPGAs found"
        Me.txtFPGACount.AccessibleName = "Number of FPGAs found"
        Me.txtFPGACount.BackColor = System.Drawing.Color.White
        Me.txtFPGACount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtFPGACount.Location = New System.Drawing.Point(9, 27)
        Me.txtFPGACount.Name = "txtFPGACount"
        Me.txtFPGACount.ReadOnly = True
        Me.txtFPGACount.Size = New System.Drawing.Size(47, 22)
        Me.txtFPGACount.TabIndex = 1
        Me.txtFPGACount.TabStop = False
        Me.txtFPGACount.Text = "0"
        Me.txtFPGACount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFPGACount
        '
        Me.lblFPGACount.AutoSize = True
        Me.lblFPGACount.ForeColor = System.Drawing.Color.Black
        Me.lblFPGACount.Location = New System.Drawing.Point(6, 11)
        Me.lblFPGACount.Name = "lblFPGACount"
        Me.lblFPGACount.Size = New System.Drawing.Size(42, 13)
        Me.lblFPGACount.TabIndex = 117
        Me.lblFPGACount.Text = "FPGAs:"
        '
        'panelFPGA
        '
        Me.panelFPGA.AutoScroll = True
        Me.panelFPGA.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.panelFPGA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelFPGA.Controls.Add(Me.tableFPGA)
        Me.panelFPGA.Location = New System.Drawing.Point(9, 55)
        Me.panelFPGA.Name = "panelFPGA"
        Me.panelFPGA.Size = New System.Drawing.Size(517, 335)
        Me.panelFPGA.TabIndex = 9
        '
        'tableFPGA
        '
        Me.tableFPGA.ColumnCount = 7
        Me.tableFPGA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 8.0!))
        Me.tableFPGA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tableFPGA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.0!))
        Me.tableFPGA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tableFPGA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tableFPGA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tableFPGA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tableFPGA.Location = New System.Drawing.Point(12, 3)
        Me.tableFPGA.Name = "tableFPGA"
        Me.tableFPGA.RowCount = 1
        Me.tableFPGA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tableFPGA.Size = New System.Drawing.Size(486, 45)
        Me.tableFPGA.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(83, 401)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(250, 12)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "If this information is incorrect, please run the FPGA Device Test:"
        '
        'cmdTestFPGA
        '
        Me.cmdTestFPGA.AccessibleDescription = "Run FPGA Device Test"
        Me.cmdTestFPGA.AccessibleName = "Run FPGA Device Test"
        Me.cmdTestFPGA.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestFPGA.Location = New System.Drawing.Point(351, 396)
        Me.cmdTestFPGA.Name = "cmdTestFPGA"
        Me.cmdTestFPGA.Size = New System.Drawing.Size(85, 23)
        Me.cmdTestFPGA.TabIndex = 500
        Me.cmdTestFPGA.Text = "Run FPGA Test"
        Me.TTip.SetToolTip(Me.cmdTestFPGA, resources.GetString("cmdTestFPGA.ToolTip"))
        Me.cmdTestFPGA.UseVisualStyleBackColor = True
        '
        'tabASIC
        '
        Me.tabASIC.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabASIC.Controls.Add(Me.lblASIC)
        Me.tabASIC.Controls.Add(Me.txtASICCount)
        Me.tabASIC.Controls.Add(Me.lblASICCount)
        Me.tabASIC.Controls.Add(Me.panelASIC)
        Me.tabASIC.Controls.Add(Me.Label4)
        Me.tabASIC.Controls.Add(Me.cmdTestASIC)
        Me.tabASIC.Location = New System.Drawing.Point(4, 22)
        Me.tabASIC.Name = "tabASIC"
        Me.tabASIC.Size = New System.Drawing.Size(535, 426)
        Me.tabASIC.TabIndex = 3
        Me.tabASIC.Text = "ASIC"
        '
        'lblASIC
        '
        Me.lblASIC.AutoEllipsis = True
        Me.lblASIC.Location = New System.Drawing.Point(72, 30)
        Me.lblASIC.Name = "lblASIC"
        Me.lblASIC.Size = New System.Drawing.Size(454, 19)
        Me.lblASIC.TabIndex = 122
        '
        'txtASICCount
        '
        Me.txtASICCount.AccessibleDescription = "Number of ASICs found"
        Me.txtASICCount.AccessibleName = "Number of ASICs found"
        Me.txtASICCount.BackColor = System.Drawing.Color.White
        Me.txtASICCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtASICCount.Location = New System.Drawing.Point(9, 27)
        Me.txtASICCount.Name = "txtASICCount"
        Me.txtASICCount.ReadOnly = True
        Me.txtASICCount.Size = New System.Drawing.Size(47, 22)
        Me.txtASICCount.TabIndex = 1
        Me.txtASICCount.TabStop = False
        Me.txtASICCount.Text = "0"
        Me.txtASICCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblASICCount
        '
        Me.lblASICCount.AutoSize = True
        Me.lblASICCount.ForeColor = System.Drawing.Color.Black
        Me.lblASICCount.Location = New System.Drawing.Point(6, 11)
        Me.lblASICCount.Name = "lblASICCount"
        Me.lblASICCount.Size = New System.Drawing.Size(38, 13)
        Me.lblASICCount.TabIndex = 120
        Me.lblASICCount.Text = "ASICs:"
        '
        'panelASIC
        '
        Me.panelASIC.AutoScroll = True
        Me.panelASIC.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.panelASIC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelASIC.Controls.Add(Me.tableASIC)
        Me.panelASIC.Location = New System.Drawing.Point(9, 55)
        Me.panelASIC.Name = "panelASIC"
        Me.panelASIC.Size = New System.Drawing.Size(517, 335)
        Me.panelASIC.TabIndex = 119
        '
        'tableASIC
        '
        Me.tableASIC.ColumnCount = 7
        Me.tableASIC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 8.0!))
        Me.tableASIC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tableASIC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.0!))
        Me.tableASIC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tableASIC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tableASIC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tableASIC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tableASIC.Location = New System.Drawing.Point(12, 3)
        Me.tableASIC.Name = "tableASIC"
        Me.tableASIC.RowCount = 1
        Me.tableASIC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tableASIC.Size = New System.Drawing.Size(486, 45)
        Me.tableASIC.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(83, 401)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(248, 12)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "If this information is incorrect, please run the ASIC Device Test:"
        '
        'cmdTestASIC
        '
        Me.cmdTestASIC.AccessibleDescription = "Run ASIC Device Test"
        Me.cmdTestASIC.AccessibleName = "Run ASIC Device Test"
        Me.cmdTestASIC.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestASIC.Location = New System.Drawing.Point(351, 396)
        Me.cmdTestASIC.Name = "cmdTestASIC"
        Me.cmdTestASIC.Size = New System.Drawing.Size(85, 23)
        Me.cmdTestASIC.TabIndex = 500
        Me.cmdTestASIC.Text = "Run ASIC Test"
        Me.TTip.SetToolTip(Me.cmdTestASIC, resources.GetString("cmdTestASIC.ToolTip"))
        Me.cmdTestASIC.UseVisualStyleBackColor = True
        '
        'tabPools
        '
        Me.tabPools.AutoScroll = True
        Me.tabPools.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabPools.Controls.Add(Me.lblPoolsProfile)
        Me.tabPools.Controls.Add(Me.lblPoolsNote)
        Me.tabPools.Controls.Add(Me.cboShowPool)
        Me.tabPools.Controls.Add(Me.cmdAddPool)
        Me.tabPools.Controls.Add(Me.grpPoolInfo)
        Me.tabPools.Controls.Add(Me.txtPoolsFound)
        Me.tabPools.Controls.Add(Me.lblPoolsFound)
        Me.tabPools.Controls.Add(Me.lblPoolSelect)
        Me.tabPools.Location = New System.Drawing.Point(4, 22)
        Me.tabPools.Name = "tabPools"
        Me.tabPools.Size = New System.Drawing.Size(555, 464)
        Me.tabPools.TabIndex = 6
        Me.tabPools.Text = "Pools"
        '
        'lblPoolsProfile
        '
        Me.lblPoolsProfile.AutoEllipsis = True
        Me.lblPoolsProfile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblPoolsProfile.Location = New System.Drawing.Point(153, 24)
        Me.lblPoolsProfile.Name = "lblPoolsProfile"
        Me.lblPoolsProfile.Size = New System.Drawing.Size(267, 13)
        Me.lblPoolsProfile.TabIndex = 36
        Me.TTip.SetToolTip(Me.lblPoolsProfile, "Profile from which pools are currently displayed.")
        '
        'lblPoolsNote
        '
        Me.lblPoolsNote.AutoSize = True
        Me.lblPoolsNote.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPoolsNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPoolsNote.Location = New System.Drawing.Point(85, 67)
        Me.lblPoolsNote.Name = "lblPoolsNote"
        Me.lblPoolsNote.Size = New System.Drawing.Size(327, 12)
        Me.lblPoolsNote.TabIndex = 35
        Me.lblPoolsNote.Text = "* Pool list may not include pools from config files loaded using the ""include"" op" & _
            "tion."
        Me.TTip.SetToolTip(Me.lblPoolsNote, "The active profile's config file uses the ""include"" option" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to load another c" & _
                "onfig file. Pools from this included" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "config file may not be displayed " & _
                "here until the miner is" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "running.")
        Me.lblPoolsNote.Visible = False
        '
        'cboShowPool
        '
        Me.cboShowPool.AccessibleDescription = "Select Pool"
        Me.cboShowPool.AccessibleName = "Select Pool"
        Me.cboShowPool.BackColor = System.Drawing.Color.White
        Me.cboShowPool.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShowPool.ForeColor = System.Drawing.Color.Black
        Me.cboShowPool.FormattingEnabled = True
        Me.cboShowPool.ItemHeight = 13
        Me.cboShowPool.Location = New System.Drawing.Point(85, 42)
        Me.cboShowPool.Name = "cboShowPool"
        Me.cboShowPool.Size = New System.Drawing.Size(335, 21)
        Me.cboShowPool.TabIndex = 34
        '
        'cmdAddPool
        '
        Me.cmdAddPool.AccessibleDescription = "Manage pools"
        Me.cmdAddPool.AccessibleName = "Manage pools"
        Me.cmdAddPool.ForeColor = System.Drawing.Color.Black
        Me.cmdAddPool.Location = New System.Drawing.Point(439, 41)
        Me.cmdAddPool.Name = "cmdAddPool"
        Me.cmdAddPool.Size = New System.Drawing.Size(100, 23)
        Me.cmdAddPool.TabIndex = 2
        Me.cmdAddPool.Text = "Manage Pools..."
        Me.TTip.SetToolTip(Me.cmdAddPool, "Add, edit, or delete mining pools.")
        Me.cmdAddPool.UseVisualStyleBackColor = True
        '
        'grpPoolInfo
        '
        Me.grpPoolInfo.Controls.Add(Me.lblToChangePoolSettings)
        Me.grpPoolInfo.Controls.Add(Me.txtPoolPassword)
        Me.grpPoolInfo.Controls.Add(Me.txtPoolPriority)
        Me.grpPoolInfo.Controls.Add(Me.txtPoolStatus)
        Me.grpPoolInfo.Controls.Add(Me.txtPoolUsername)
        Me.grpPoolInfo.Controls.Add(Me.txtPoolURLPort)
        Me.grpPoolInfo.Controls.Add(Me.cmdPoolEnable)
        Me.grpPoolInfo.Controls.Add(Me.lblPoolChangePriority)
        Me.grpPoolInfo.Controls.Add(Me.txtPoolStats)
        Me.grpPoolInfo.Controls.Add(Me.lblPoolPriority)
        Me.grpPoolInfo.Controls.Add(Me.cmdPoolSwitchTo)
        Me.grpPoolInfo.Controls.Add(Me.lblPoolStatus)
        Me.grpPoolInfo.Controls.Add(Me.lblPoolPassword)
        Me.grpPoolInfo.Controls.Add(Me.lblPoolUsername)
        Me.grpPoolInfo.Controls.Add(Me.lblPoolURLPort)
        Me.grpPoolInfo.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPoolInfo.ForeColor = System.Drawing.Color.DimGray
        Me.grpPoolInfo.Location = New System.Drawing.Point(16, 79)
        Me.grpPoolInfo.Name = "grpPoolInfo"
        Me.grpPoolInfo.Size = New System.Drawing.Size(523, 370)
        Me.grpPoolInfo.TabIndex = 4
        Me.grpPoolInfo.TabStop = False
        Me.grpPoolInfo.Text = "Pool Info"
        '
        'lblToChangePoolSettings
        '
        Me.lblToChangePoolSettings.Font = New System.Drawing.Font("Segoe UI", 7.5!)
        Me.lblToChangePoolSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblToChangePoolSettings.Location = New System.Drawing.Point(24, 21)
        Me.lblToChangePoolSettings.Name = "lblToChangePoolSettings"
        Me.lblToChangePoolSettings.Size = New System.Drawing.Size(475, 17)
        Me.lblToChangePoolSettings.TabIndex = 65
        Me.lblToChangePoolSettings.Text = "To change pool settings, click the 'Manage Pools...' button to edit the profile'" & _
            "s arguments or config file."
        '
        'txtPoolPassword
        '
        Me.txtPoolPassword.AccessibleDescription = "Pool password"
        Me.txtPoolPassword.AccessibleName = "Pool password"
        Me.txtPoolPassword.BackColor = System.Drawing.Color.White
        Me.txtPoolPassword.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPoolPassword.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPoolPassword.Location = New System.Drawing.Point(354, 73)
        Me.txtPoolPassword.Name = "txtPoolPassword"
        Me.txtPoolPassword.ReadOnly = True
        Me.txtPoolPassword.Size = New System.Drawing.Size(147, 22)
        Me.txtPoolPassword.TabIndex = 5
        Me.TTip.SetToolTip(Me.txtPoolPassword, "Pool  Worker Password")
        '
        'txtPoolPriority
        '
        Me.txtPoolPriority.AccessibleDescription = "Pool priority"
        Me.txtPoolPriority.AccessibleName = "Pool priority"
        Me.txtPoolPriority.BackColor = System.Drawing.Color.White
        Me.txtPoolPriority.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPoolPriority.ForeColor = System.Drawing.Color.Black
        Me.txtPoolPriority.Location = New System.Drawing.Point(90, 113)
        Me.txtPoolPriority.Name = "txtPoolPriority"
        Me.txtPoolPriority.ReadOnly = True
        Me.txtPoolPriority.Size = New System.Drawing.Size(44, 22)
        Me.txtPoolPriority.TabIndex = 6
        Me.TTip.SetToolTip(Me.txtPoolPriority, resources.GetString("txtPoolPriority.ToolTip"))
        '
        'txtPoolStatus
        '
        Me.txtPoolStatus.AccessibleDescription = "This pool's current status"
        Me.txtPoolStatus.AccessibleName = "Pool status"
        Me.txtPoolStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtPoolStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPoolStatus.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPoolStatus.ForeColor = System.Drawing.Color.Gray
        Me.txtPoolStatus.Location = New System.Drawing.Point(90, 337)
        Me.txtPoolStatus.Name = "txtPoolStatus"
        Me.txtPoolStatus.ReadOnly = True
        Me.txtPoolStatus.Size = New System.Drawing.Size(65, 15)
        Me.txtPoolStatus.TabIndex = 8
        Me.txtPoolStatus.TabStop = False
        Me.txtPoolStatus.Text = "DISABLED"
        Me.TTip.SetToolTip(Me.txtPoolStatus, "Pool Status")
        '
        'txtPoolUsername
        '
        Me.txtPoolUsername.AccessibleDescription = "Pool worker username"
        Me.txtPoolUsername.AccessibleName = "Pool worker username"
        Me.txtPoolUsername.BackColor = System.Drawing.Color.White
        Me.txtPoolUsername.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPoolUsername.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPoolUsername.Location = New System.Drawing.Point(90, 73)
        Me.txtPoolUsername.Name = "txtPoolUsername"
        Me.txtPoolUsername.ReadOnly = True
        Me.txtPoolUsername.Size = New System.Drawing.Size(147, 22)
        Me.txtPoolUsername.TabIndex = 4
        Me.TTip.SetToolTip(Me.txtPoolUsername, "Pool Worker Username")
        '
        'txtPoolURLPort
        '
        Me.txtPoolURLPort.AccessibleDescription = "Pool URL and port"
        Me.txtPoolURLPort.AccessibleName = "Pool URL and port"
        Me.txtPoolURLPort.BackColor = System.Drawing.Color.White
        Me.txtPoolURLPort.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPoolURLPort.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPoolURLPort.Location = New System.Drawing.Point(90, 45)
        Me.txtPoolURLPort.Name = "txtPoolURLPort"
        Me.txtPoolURLPort.ReadOnly = True
        Me.txtPoolURLPort.Size = New System.Drawing.Size(411, 22)
        Me.txtPoolURLPort.TabIndex = 3
        Me.TTip.SetToolTip(Me.txtPoolURLPort, "Mining pool URL and port.")
        '
        'cmdPoolEnable
        '
        Me.cmdPoolEnable.AccessibleDescription = "Enable this pool"
        Me.cmdPoolEnable.AccessibleName = "Enable this pool"
        Me.cmdPoolEnable.ForeColor = System.Drawing.Color.Black
        Me.cmdPoolEnable.Location = New System.Drawing.Point(170, 332)
        Me.cmdPoolEnable.Name = "cmdPoolEnable"
        Me.cmdPoolEnable.Size = New System.Drawing.Size(64, 23)
        Me.cmdPoolEnable.TabIndex = 9
        Me.cmdPoolEnable.Text = "Enable"
        Me.TTip.SetToolTip(Me.cmdPoolEnable, "Enable this pool")
        Me.cmdPoolEnable.UseVisualStyleBackColor = True
        '
        'lblPoolChangePriority
        '
        Me.lblPoolChangePriority.AutoSize = True
        Me.lblPoolChangePriority.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPoolChangePriority.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblPoolChangePriority.Location = New System.Drawing.Point(140, 118)
        Me.lblPoolChangePriority.Name = "lblPoolChangePriority"
        Me.lblPoolChangePriority.Size = New System.Drawing.Size(164, 13)
        Me.lblPoolChangePriority.TabIndex = 13
        Me.lblPoolChangePriority.Text = "(changes are applied instantly)"
        '
        'txtPoolStats
        '
        Me.txtPoolStats.AccessibleDescription = "Pool statistics"
        Me.txtPoolStats.AccessibleName = "Pool statistics"
        Me.txtPoolStats.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtPoolStats.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPoolStats.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPoolStats.HideSelection = False
        Me.txtPoolStats.Location = New System.Drawing.Point(26, 150)
        Me.txtPoolStats.Multiline = True
        Me.txtPoolStats.Name = "txtPoolStats"
        Me.txtPoolStats.ReadOnly = True
        Me.txtPoolStats.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPoolStats.Size = New System.Drawing.Size(475, 170)
        Me.txtPoolStats.TabIndex = 10
        Me.txtPoolStats.TabStop = False
        '
        'lblPoolPriority
        '
        Me.lblPoolPriority.AutoSize = True
        Me.lblPoolPriority.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPoolPriority.ForeColor = System.Drawing.Color.Black
        Me.lblPoolPriority.Location = New System.Drawing.Point(38, 116)
        Me.lblPoolPriority.Name = "lblPoolPriority"
        Me.lblPoolPriority.Size = New System.Drawing.Size(46, 13)
        Me.lblPoolPriority.TabIndex = 9
        Me.lblPoolPriority.Text = "Priority:"
        '
        'cmdPoolSwitchTo
        '
        Me.cmdPoolSwitchTo.AccessibleDescription = "Switch to this pool"
        Me.cmdPoolSwitchTo.AccessibleName = "Switch to this pool"
        Me.cmdPoolSwitchTo.ForeColor = System.Drawing.Color.Black
        Me.cmdPoolSwitchTo.Location = New System.Drawing.Point(354, 113)
        Me.cmdPoolSwitchTo.Name = "cmdPoolSwitchTo"
        Me.cmdPoolSwitchTo.Size = New System.Drawing.Size(147, 23)
        Me.cmdPoolSwitchTo.TabIndex = 7
        Me.cmdPoolSwitchTo.Text = "Switch to this Pool"
        Me.TTip.SetToolTip(Me.cmdPoolSwitchTo, "Switch to this pool (set it to top priority and enable it if it is disabled)")
        Me.cmdPoolSwitchTo.UseVisualStyleBackColor = True
        '
        'lblPoolStatus
        '
        Me.lblPoolStatus.AutoSize = True
        Me.lblPoolStatus.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPoolStatus.ForeColor = System.Drawing.Color.Black
        Me.lblPoolStatus.Location = New System.Drawing.Point(42, 337)
        Me.lblPoolStatus.Name = "lblPoolStatus"
        Me.lblPoolStatus.Size = New System.Drawing.Size(42, 13)
        Me.lblPoolStatus.TabIndex = 6
        Me.lblPoolStatus.Text = "Status:"
        '
        'lblPoolPassword
        '
        Me.lblPoolPassword.AutoSize = True
        Me.lblPoolPassword.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPoolPassword.ForeColor = System.Drawing.Color.Black
        Me.lblPoolPassword.Location = New System.Drawing.Point(289, 76)
        Me.lblPoolPassword.Name = "lblPoolPassword"
        Me.lblPoolPassword.Size = New System.Drawing.Size(59, 13)
        Me.lblPoolPassword.TabIndex = 4
        Me.lblPoolPassword.Text = "Password:"
        '
        'lblPoolUsername
        '
        Me.lblPoolUsername.AutoSize = True
        Me.lblPoolUsername.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPoolUsername.ForeColor = System.Drawing.Color.Black
        Me.lblPoolUsername.Location = New System.Drawing.Point(23, 76)
        Me.lblPoolUsername.Name = "lblPoolUsername"
        Me.lblPoolUsername.Size = New System.Drawing.Size(61, 13)
        Me.lblPoolUsername.TabIndex = 2
        Me.lblPoolUsername.Text = "Username:"
        '
        'lblPoolURLPort
        '
        Me.lblPoolURLPort.AutoSize = True
        Me.lblPoolURLPort.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPoolURLPort.ForeColor = System.Drawing.Color.Black
        Me.lblPoolURLPort.Location = New System.Drawing.Point(30, 48)
        Me.lblPoolURLPort.Name = "lblPoolURLPort"
        Me.lblPoolURLPort.Size = New System.Drawing.Size(54, 13)
        Me.lblPoolURLPort.TabIndex = 1
        Me.lblPoolURLPort.Text = "URL:Port:"
        '
        'txtPoolsFound
        '
        Me.txtPoolsFound.BackColor = System.Drawing.Color.White
        Me.txtPoolsFound.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPoolsFound.Location = New System.Drawing.Point(16, 41)
        Me.txtPoolsFound.Name = "txtPoolsFound"
        Me.txtPoolsFound.ReadOnly = True
        Me.txtPoolsFound.Size = New System.Drawing.Size(47, 22)
        Me.txtPoolsFound.TabIndex = 0
        Me.txtPoolsFound.TabStop = False
        Me.txtPoolsFound.Text = "0"
        Me.txtPoolsFound.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTip.SetToolTip(Me.txtPoolsFound, "Number of pools in current configuration")
        '
        'lblPoolsFound
        '
        Me.lblPoolsFound.AutoSize = True
        Me.lblPoolsFound.ForeColor = System.Drawing.Color.Black
        Me.lblPoolsFound.Location = New System.Drawing.Point(13, 24)
        Me.lblPoolsFound.Name = "lblPoolsFound"
        Me.lblPoolsFound.Size = New System.Drawing.Size(38, 13)
        Me.lblPoolsFound.TabIndex = 2
        Me.lblPoolsFound.Text = "Pools:"
        '
        'lblPoolSelect
        '
        Me.lblPoolSelect.AutoSize = True
        Me.lblPoolSelect.ForeColor = System.Drawing.Color.Black
        Me.lblPoolSelect.Location = New System.Drawing.Point(82, 24)
        Me.lblPoolSelect.Name = "lblPoolSelect"
        Me.lblPoolSelect.Size = New System.Drawing.Size(65, 13)
        Me.lblPoolSelect.TabIndex = 1
        Me.lblPoolSelect.Text = "Show Pool:"
        '
        'tabReport
        '
        Me.tabReport.AutoScroll = True
        Me.tabReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabReport.Controls.Add(Me.grpReport)
        Me.tabReport.Location = New System.Drawing.Point(4, 22)
        Me.tabReport.Name = "tabReport"
        Me.tabReport.Size = New System.Drawing.Size(555, 464)
        Me.tabReport.TabIndex = 8
        Me.tabReport.Text = "Report"
        '
        'grpReport
        '
        Me.grpReport.Controls.Add(Me.cmdSaveReport)
        Me.grpReport.Controls.Add(Me.cmdCopyReport)
        Me.grpReport.Controls.Add(Me.chkFreezeReport)
        Me.grpReport.Controls.Add(Me.txtReport)
        Me.grpReport.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpReport.ForeColor = System.Drawing.Color.DimGray
        Me.grpReport.Location = New System.Drawing.Point(17, 14)
        Me.grpReport.Name = "grpReport"
        Me.grpReport.Size = New System.Drawing.Size(521, 435)
        Me.grpReport.TabIndex = 38
        Me.grpReport.TabStop = False
        Me.grpReport.Text = "Mining Report"
        '
        'cmdSaveReport
        '
        Me.cmdSaveReport.AccessibleDescription = "Save report to text file"
        Me.cmdSaveReport.AccessibleName = "Save report"
        Me.cmdSaveReport.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveReport.ForeColor = System.Drawing.Color.Black
        Me.cmdSaveReport.Location = New System.Drawing.Point(423, 409)
        Me.cmdSaveReport.Name = "cmdSaveReport"
        Me.cmdSaveReport.Size = New System.Drawing.Size(92, 20)
        Me.cmdSaveReport.TabIndex = 4
        Me.cmdSaveReport.Text = "&Save Report..."
        Me.TTip.SetToolTip(Me.cmdSaveReport, "Save Report to a text file.")
        Me.cmdSaveReport.UseVisualStyleBackColor = True
        '
        'cmdCopyReport
        '
        Me.cmdCopyReport.AccessibleDescription = "Copy report to clipboard"
        Me.cmdCopyReport.AccessibleName = "Copy report"
        Me.cmdCopyReport.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopyReport.ForeColor = System.Drawing.Color.Black
        Me.cmdCopyReport.Location = New System.Drawing.Point(325, 409)
        Me.cmdCopyReport.Name = "cmdCopyReport"
        Me.cmdCopyReport.Size = New System.Drawing.Size(92, 20)
        Me.cmdCopyReport.TabIndex = 3
        Me.cmdCopyReport.Text = "Copy to Clipboard"
        Me.TTip.SetToolTip(Me.cmdCopyReport, "Copy all Report text to the Clipboard.")
        Me.cmdCopyReport.UseVisualStyleBackColor = True
        '
        'chkFreezeReport
        '
        Me.chkFreezeReport.AccessibleDescription = "Freeze report to prevent updates"
        Me.chkFreezeReport.AccessibleName = "Freeze report"
        Me.chkFreezeReport.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkFreezeReport.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFreezeReport.ForeColor = System.Drawing.Color.Black
        Me.chkFreezeReport.Location = New System.Drawing.Point(6, 409)
        Me.chkFreezeReport.Name = "chkFreezeReport"
        Me.chkFreezeReport.Size = New System.Drawing.Size(92, 20)
        Me.chkFreezeReport.TabIndex = 2
        Me.chkFreezeReport.Text = "Freeze Report"
        Me.chkFreezeReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TTip.SetToolTip(Me.chkFreezeReport, "If checked, prevents CGWatcher from updating " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "this tab so the informatio" & _
                "n can be read or " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "copied without interruption from updates.")
        Me.chkFreezeReport.UseVisualStyleBackColor = True
        '
        'txtReport
        '
        Me.txtReport.AccessibleDescription = "Report"
        Me.txtReport.AccessibleName = "Report"
        Me.txtReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtReport.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtReport.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtReport.HideSelection = False
        Me.txtReport.Location = New System.Drawing.Point(3, 15)
        Me.txtReport.Multiline = True
        Me.txtReport.Name = "txtReport"
        Me.txtReport.ReadOnly = True
        Me.txtReport.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtReport.Size = New System.Drawing.Size(515, 388)
        Me.txtReport.TabIndex = 1
        Me.txtReport.WordWrap = False
        '
        'tabRemote
        '
        Me.tabRemote.AutoScroll = True
        Me.tabRemote.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tabRemote.Controls.Add(Me.picCGRemote)
        Me.tabRemote.Controls.Add(Me.grpRemoteInfo)
        Me.tabRemote.Controls.Add(Me.lblConnectionCount)
        Me.tabRemote.Controls.Add(Me.chkEnableRemoteMonitor)
        Me.tabRemote.Controls.Add(Me.txtReceiveData)
        Me.tabRemote.Controls.Add(Me.cmdServerSend)
        Me.tabRemote.Controls.Add(Me.txtSendData)
        Me.tabRemote.Controls.Add(Me.lblSendMessage)
        Me.tabRemote.ForeColor = System.Drawing.Color.Black
        Me.tabRemote.Location = New System.Drawing.Point(4, 22)
        Me.tabRemote.Name = "tabRemote"
        Me.tabRemote.Size = New System.Drawing.Size(555, 464)
        Me.tabRemote.TabIndex = 9
        Me.tabRemote.Text = "Remote"
        '
        'picCGRemote
        '
        Me.picCGRemote.BackColor = System.Drawing.Color.Transparent
        Me.picCGRemote.Image = My.Resources.Resources.cgremote_48x48
        Me.picCGRemote.Location = New System.Drawing.Point(27, 18)
        Me.picCGRemote.Name = "picCGRemote"
        Me.picCGRemote.Size = New System.Drawing.Size(48, 48)
        Me.picCGRemote.TabIndex = 15
        Me.picCGRemote.TabStop = False
        '
        'grpRemoteInfo
        '
        Me.grpRemoteInfo.Controls.Add(Me.grpRemoteSettings)
        Me.grpRemoteInfo.Controls.Add(Me.grpUPnPMapping)
        Me.grpRemoteInfo.Controls.Add(Me.lblPortForwardNote)
        Me.grpRemoteInfo.Controls.Add(Me.lblMinerInfoInstructions)
        Me.grpRemoteInfo.Controls.Add(Me.cmdGetPublicIP)
        Me.grpRemoteInfo.Controls.Add(Me.lblMinerName)
        Me.grpRemoteInfo.Controls.Add(Me.txtMinerName)
        Me.grpRemoteInfo.Controls.Add(Me.lblPublicIPAddress)
        Me.grpRemoteInfo.Controls.Add(Me.txtPublicIPAddress)
        Me.grpRemoteInfo.Controls.Add(Me.lblCGRemotePort)
        Me.grpRemoteInfo.Controls.Add(Me.lblLocalIPAddress)
        Me.grpRemoteInfo.Controls.Add(Me.txtServerPort)
        Me.grpRemoteInfo.Controls.Add(Me.txtLocalIPAddress)
        Me.grpRemoteInfo.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpRemoteInfo.ForeColor = System.Drawing.Color.DimGray
        Me.grpRemoteInfo.Location = New System.Drawing.Point(27, 78)
        Me.grpRemoteInfo.Name = "grpRemoteInfo"
        Me.grpRemoteInfo.Size = New System.Drawing.Size(505, 254)
        Me.grpRemoteInfo.TabIndex = 14
        Me.grpRemoteInfo.TabStop = False
        Me.grpRemoteInfo.Text = "Miner Info"
        '
        'grpRemoteSettings
        '
        Me.grpRemoteSettings.Controls.Add(Me.cmdRemoteSettings)
        Me.grpRemoteSettings.Location = New System.Drawing.Point(328, 155)
        Me.grpRemoteSettings.Name = "grpRemoteSettings"
        Me.grpRemoteSettings.Size = New System.Drawing.Size(159, 87)
        Me.grpRemoteSettings.TabIndex = 26
        Me.grpRemoteSettings.TabStop = False
        Me.grpRemoteSettings.Text = "Settings"
        '
        'cmdRemoteSettings
        '
        Me.cmdRemoteSettings.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoteSettings.ForeColor = System.Drawing.Color.Black
        Me.cmdRemoteSettings.Location = New System.Drawing.Point(18, 43)
        Me.cmdRemoteSettings.Name = "cmdRemoteSettings"
        Me.cmdRemoteSettings.Size = New System.Drawing.Size(123, 23)
        Me.cmdRemoteSettings.TabIndex = 24
        Me.cmdRemoteSettings.Text = "Remote Settings..."
        Me.TTip.SetToolTip(Me.cmdRemoteSettings, "Settings used when controlling this miner remotely using CGRemote.")
        Me.cmdRemoteSettings.UseVisualStyleBackColor = True
        '
        'grpUPnPMapping
        '
        Me.grpUPnPMapping.Controls.Add(Me.Label19)
        Me.grpUPnPMapping.Controls.Add(Me.cmdUPnPPortMap)
        Me.grpUPnPMapping.Controls.Add(Me.cmdClearUPnPMaps)
        Me.grpUPnPMapping.Controls.Add(Me.cmdShowUPnPMaps)
        Me.grpUPnPMapping.Location = New System.Drawing.Point(13, 152)
        Me.grpUPnPMapping.Name = "grpUPnPMapping"
        Me.grpUPnPMapping.Size = New System.Drawing.Size(309, 90)
        Me.grpUPnPMapping.TabIndex = 25
        Me.grpUPnPMapping.TabStop = False
        Me.grpUPnPMapping.Text = "UPnP Port Mapping"
        '
        'Label19
        '
        Me.Label19.AutoEllipsis = True
        Me.Label19.Location = New System.Drawing.Point(17, 15)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(286, 28)
        Me.Label19.TabIndex = 24
        Me.Label19.Text = "Let CGWatcher create the port maps on your router automatically to access this mi" & _
            "ner from outside of this network (over the Internet)."
        '
        'cmdUPnPPortMap
        '
        Me.cmdUPnPPortMap.ForeColor = System.Drawing.Color.Black
        Me.cmdUPnPPortMap.Location = New System.Drawing.Point(19, 46)
        Me.cmdUPnPPortMap.Name = "cmdUPnPPortMap"
        Me.cmdUPnPPortMap.Size = New System.Drawing.Size(86, 23)
        Me.cmdUPnPPortMap.TabIndex = 21
        Me.cmdUPnPPortMap.Text = "Map Port (UPnP)"
        Me.TTip.SetToolTip(Me.cmdUPnPPortMap, resources.GetString("cmdUPnPPortMap.ToolTip"))
        Me.cmdUPnPPortMap.UseVisualStyleBackColor = True
        '
        'cmdClearUPnPMaps
        '
        Me.cmdClearUPnPMaps.ForeColor = System.Drawing.Color.Black
        Me.cmdClearUPnPMaps.Location = New System.Drawing.Point(112, 46)
        Me.cmdClearUPnPMaps.Name = "cmdClearUPnPMaps"
        Me.cmdClearUPnPMaps.Size = New System.Drawing.Size(86, 23)
        Me.cmdClearUPnPMaps.TabIndex = 23
        Me.cmdClearUPnPMaps.Text = "Clear Maps"
        Me.TTip.SetToolTip(Me.cmdClearUPnPMaps, "Clears any UPnP port maps created by CGWatcher. This does not" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "affect port mapping cr" & _
                "eated by other applications or devices.")
        Me.cmdClearUPnPMaps.UseVisualStyleBackColor = True
        '
        'cmdShowUPnPMaps
        '
        Me.cmdShowUPnPMaps.ForeColor = System.Drawing.Color.Black
        Me.cmdShowUPnPMaps.Location = New System.Drawing.Point(204, 46)
        Me.cmdShowUPnPMaps.Name = "cmdShowUPnPMaps"
        Me.cmdShowUPnPMaps.Size = New System.Drawing.Size(86, 23)
        Me.cmdShowUPnPMaps.TabIndex = 22
        Me.cmdShowUPnPMaps.Text = "Show Maps"
        Me.TTip.SetToolTip(Me.cmdShowUPnPMaps, "Shows a list of all existing UPnP port maps.")
        Me.cmdShowUPnPMaps.UseVisualStyleBackColor = True
        '
        'lblPortForwardNote
        '
        Me.lblPortForwardNote.AutoEllipsis = True
        Me.lblPortForwardNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblPortForwardNote.Location = New System.Drawing.Point(15, 103)
        Me.lblPortForwardNote.Name = "lblPortForwardNote"
        Me.lblPortForwardNote.Size = New System.Drawing.Size(472, 45)
        Me.lblPortForwardNote.TabIndex = 20
        Me.lblPortForwardNote.Text = resources.GetString("lblPortForwardNote.Text")
        '
        'lblMinerInfoInstructions
        '
        Me.lblMinerInfoInstructions.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinerInfoInstructions.Location = New System.Drawing.Point(10, 14)
        Me.lblMinerInfoInstructions.Name = "lblMinerInfoInstructions"
        Me.lblMinerInfoInstructions.Size = New System.Drawing.Size(489, 39)
        Me.lblMinerInfoInstructions.TabIndex = 19
        Me.lblMinerInfoInstructions.Text = resources.GetString("lblMinerInfoInstructions.Text")
        '
        'cmdGetPublicIP
        '
        Me.cmdGetPublicIP.AccessibleDescription = "Attempts to retrieve your public IP address"
        Me.cmdGetPublicIP.AccessibleName = "Get public IP address"
        Me.cmdGetPublicIP.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGetPublicIP.ForeColor = System.Drawing.Color.Black
        Me.cmdGetPublicIP.Location = New System.Drawing.Point(383, 73)
        Me.cmdGetPublicIP.Name = "cmdGetPublicIP"
        Me.cmdGetPublicIP.Size = New System.Drawing.Size(35, 23)
        Me.cmdGetPublicIP.TabIndex = 5
        Me.cmdGetPublicIP.Text = "Get"
        Me.TTip.SetToolTip(Me.cmdGetPublicIP, "Retrieves this computer's public IP address.")
        Me.cmdGetPublicIP.UseVisualStyleBackColor = True
        '
        'lblMinerName
        '
        Me.lblMinerName.AutoSize = True
        Me.lblMinerName.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinerName.ForeColor = System.Drawing.Color.Black
        Me.lblMinerName.Location = New System.Drawing.Point(11, 58)
        Me.lblMinerName.Name = "lblMinerName"
        Me.lblMinerName.Size = New System.Drawing.Size(93, 13)
        Me.lblMinerName.TabIndex = 17
        Me.lblMinerName.Text = "Computer Name:"
        '
        'txtMinerName
        '
        Me.txtMinerName.AccessibleDescription = "The name of this miner for CGRemote"
        Me.txtMinerName.AccessibleName = "The name of this miner for CGRemote"
        Me.txtMinerName.BackColor = System.Drawing.Color.White
        Me.txtMinerName.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinerName.ForeColor = System.Drawing.Color.Black
        Me.txtMinerName.Location = New System.Drawing.Point(14, 74)
        Me.txtMinerName.MaxLength = 15
        Me.txtMinerName.Name = "txtMinerName"
        Me.txtMinerName.Size = New System.Drawing.Size(131, 22)
        Me.txtMinerName.TabIndex = 2
        Me.TTip.SetToolTip(Me.txtMinerName, "A unique name for this miner that will be displayed in " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CGRemote. The default name" & _
                " is the computer name.")
        '
        'lblPublicIPAddress
        '
        Me.lblPublicIPAddress.AutoSize = True
        Me.lblPublicIPAddress.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPublicIPAddress.ForeColor = System.Drawing.Color.Black
        Me.lblPublicIPAddress.Location = New System.Drawing.Point(276, 58)
        Me.lblPublicIPAddress.Name = "lblPublicIPAddress"
        Me.lblPublicIPAddress.Size = New System.Drawing.Size(97, 13)
        Me.lblPublicIPAddress.TabIndex = 15
        Me.lblPublicIPAddress.Text = "Public IP Address:"
        '
        'txtPublicIPAddress
        '
        Me.txtPublicIPAddress.AccessibleDescription = "Your public IP address"
        Me.txtPublicIPAddress.AccessibleName = "Public IP address"
        Me.txtPublicIPAddress.BackColor = System.Drawing.Color.White
        Me.txtPublicIPAddress.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPublicIPAddress.ForeColor = System.Drawing.Color.DimGray
        Me.txtPublicIPAddress.Location = New System.Drawing.Point(279, 74)
        Me.txtPublicIPAddress.MaxLength = 15
        Me.txtPublicIPAddress.Name = "txtPublicIPAddress"
        Me.txtPublicIPAddress.ReadOnly = True
        Me.txtPublicIPAddress.Size = New System.Drawing.Size(98, 22)
        Me.txtPublicIPAddress.TabIndex = 4
        Me.TTip.SetToolTip(Me.txtPublicIPAddress, "This computer's public IP address.")
        '
        'lblCGRemotePort
        '
        Me.lblCGRemotePort.AutoSize = True
        Me.lblCGRemotePort.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCGRemotePort.ForeColor = System.Drawing.Color.Black
        Me.lblCGRemotePort.Location = New System.Drawing.Point(433, 58)
        Me.lblCGRemotePort.Name = "lblCGRemotePort"
        Me.lblCGRemotePort.Size = New System.Drawing.Size(36, 13)
        Me.lblCGRemotePort.TabIndex = 4
        Me.lblCGRemotePort.Text = "Port*:"
        '
        'lblLocalIPAddress
        '
        Me.lblLocalIPAddress.AutoSize = True
        Me.lblLocalIPAddress.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocalIPAddress.ForeColor = System.Drawing.Color.Black
        Me.lblLocalIPAddress.Location = New System.Drawing.Point(161, 58)
        Me.lblLocalIPAddress.Name = "lblLocalIPAddress"
        Me.lblLocalIPAddress.Size = New System.Drawing.Size(92, 13)
        Me.lblLocalIPAddress.TabIndex = 13
        Me.lblLocalIPAddress.Text = "Local IP Address:"
        '
        'txtServerPort
        '
        Me.txtServerPort.AccessibleDescription = "CGRemote port"
        Me.txtServerPort.AccessibleName = "CGRemote port"
        Me.txtServerPort.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServerPort.ForeColor = System.Drawing.Color.Black
    End Sub
End Class
