<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmProfile
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lstProfiles As System.Windows.Forms.ListBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblMinerPath As System.Windows.Forms.Label
    Friend WithEvents txtMinerPath As System.Windows.Forms.TextBox
    Friend WithEvents lblArguments As System.Windows.Forms.Label
    Friend WithEvents txtArguments As System.Windows.Forms.TextBox
    Friend WithEvents lblConfigFile As System.Windows.Forms.Label
    Friend WithEvents txtConfigFile As System.Windows.Forms.TextBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstProfiles = New System.Windows.Forms.ListBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblMinerPath = New System.Windows.Forms.Label()
        Me.txtMinerPath = New System.Windows.Forms.TextBox()
        Me.lblArguments = New System.Windows.Forms.Label()
        Me.txtArguments = New System.Windows.Forms.TextBox()
        Me.lblConfigFile = New System.Windows.Forms.Label()
        Me.txtConfigFile = New System.Windows.Forms.TextBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lstProfiles
        '
        Me.lstProfiles.FormattingEnabled = True
        Me.lstProfiles.IntegralHeight = False
        Me.lstProfiles.Location = New System.Drawing.Point(12, 12)
        Me.lstProfiles.Name = "lstProfiles"
        Me.lstProfiles.Size = New System.Drawing.Size(170, 180)
        Me.lstProfiles.TabIndex = 0
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(195, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(38, 13)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(275, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(333, 20)
        Me.txtName.TabIndex = 2
        '
        'lblMinerPath
        '
        Me.lblMinerPath.AutoSize = True
        Me.lblMinerPath.Location = New System.Drawing.Point(195, 45)
        Me.lblMinerPath.Name = "lblMinerPath"
        Me.lblMinerPath.Size = New System.Drawing.Size(61, 13)
        Me.lblMinerPath.TabIndex = 3
        Me.lblMinerPath.Text = "Miner path:"
        '
        'txtMinerPath
        '
        Me.txtMinerPath.Location = New System.Drawing.Point(275, 42)
        Me.txtMinerPath.Name = "txtMinerPath"
        Me.txtMinerPath.Size = New System.Drawing.Size(333, 20)
        Me.txtMinerPath.TabIndex = 4
        '
        'lblArguments
        '
        Me.lblArguments.AutoSize = True
        Me.lblArguments.Location = New System.Drawing.Point(195, 75)
        Me.lblArguments.Name = "lblArguments"
        Me.lblArguments.Size = New System.Drawing.Size(60, 13)
        Me.lblArguments.TabIndex = 5
        Me.lblArguments.Text = "Arguments:"
        '
        'txtArguments
        '
        Me.txtArguments.Location = New System.Drawing.Point(275, 72)
        Me.txtArguments.Multiline = True
        Me.txtArguments.Name = "txtArguments"
        Me.txtArguments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtArguments.Size = New System.Drawing.Size(333, 80)
        Me.txtArguments.TabIndex = 6
        '
        'lblConfigFile
        '
        Me.lblConfigFile.AutoSize = True
        Me.lblConfigFile.Location = New System.Drawing.Point(195, 165)
        Me.lblConfigFile.Name = "lblConfigFile"
        Me.lblConfigFile.Size = New System.Drawing.Size(58, 13)
        Me.lblConfigFile.TabIndex = 7
        Me.lblConfigFile.Text = "Config file:"
        '
        'txtConfigFile
        '
        Me.txtConfigFile.Location = New System.Drawing.Point(275, 162)
        Me.txtConfigFile.Name = "txtConfigFile"
        Me.txtConfigFile.Size = New System.Drawing.Size(333, 20)
        Me.txtConfigFile.TabIndex = 8
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(12, 205)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(80, 25)
        Me.cmdAdd.TabIndex = 9
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(102, 205)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(80, 25)
        Me.cmdDelete.TabIndex = 10
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(438, 205)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 25)
        Me.cmdSave.TabIndex = 11
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(528, 205)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 25)
        Me.cmdClose.TabIndex = 12
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmProfile
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(620, 242)
        Me.Controls.Add(Me.lstProfiles)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblMinerPath)
        Me.Controls.Add(Me.txtMinerPath)
        Me.Controls.Add(Me.lblArguments)
        Me.Controls.Add(Me.txtArguments)
        Me.Controls.Add(Me.lblConfigFile)
        Me.Controls.Add(Me.txtConfigFile)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProfile"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Profiles"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
