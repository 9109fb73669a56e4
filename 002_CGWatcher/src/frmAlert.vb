''' <summary>
''' A small pop-up near the bottom right of the screen that shows one alert (frmMain.ShowAlert) and
''' closes itself after the given seconds, or when clicked. Its colour and icon follow the alert
''' type.
''' </summary>
Friend Class frmAlert

    ''' <summary>
    ''' Distance from the edges of the screen's working area (above the taskbar).
    ''' </summary>
    Private Const SCREEN_MARGIN As Integer = 12

    ''' <summary>
    ''' Sets the message, colour, icon, display time and position. Call before Show.
    ''' </summary>
    Friend Sub SetAlert(ByVal message As String, ByVal seconds As Integer, ByVal alertType As AlertTypes)
        lblMessage.Text = message

        Dim icoAlert As Icon
        Select Case alertType
            Case AlertTypes.GoodAlert
                BackColor = Color.FromArgb(46, 125, 50)
                icoAlert = SystemIcons.Information
            Case AlertTypes.NeutralAlert
                BackColor = Color.FromArgb(55, 90, 127)
                icoAlert = SystemIcons.Warning
            Case AlertTypes.BadAlert
                BackColor = Color.FromArgb(183, 28, 28)
                icoAlert = SystemIcons.Error
            Case AlertTypes.ScheduleAlert
                BackColor = Color.FromArgb(94, 53, 177)
                icoAlert = SystemIcons.Information
            Case AlertTypes.RemoteAlert
                BackColor = Color.FromArgb(0, 105, 92)
                icoAlert = SystemIcons.Information
            Case Else
                BackColor = Color.FromArgb(80, 80, 80)
                icoAlert = SystemIcons.Information
        End Select
        picIcon.Image = icoAlert.ToBitmap

        ' The message wraps to the label's greatest width, and the window is as tall as it needs.
        Dim intMessageHeight As Integer = TextRenderer.MeasureText(message, lblMessage.Font, New Size(lblMessage.MaximumSize.Width, 0), TextFormatFlags.WordBreak).Height
        lblMessage.AutoSize = False
        lblMessage.Size = New Size(lblMessage.MaximumSize.Width, intMessageHeight)
        ClientSize = New Size(ClientSize.Width, Math.Max(56, lblMessage.Top + intMessageHeight + 14))

        tmrClose.Interval = Math.Max(seconds, 1) * 1000

        Dim rectArea As Rectangle = Screen.PrimaryScreen.WorkingArea
        Location = New Point(rectArea.Right - Width - SCREEN_MARGIN, rectArea.Bottom - Height - SCREEN_MARGIN)
    End Sub

    ''' <summary>
    ''' The alert does not take the focus from the window the user is working in.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

    Private Sub frmAlert_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' The display time counts from when the alert appears, not from when it was queued.
        tmrClose.Start()
    End Sub

    Private Sub tmrClose_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrClose.Tick
        tmrClose.Stop()
        Close()
    End Sub

    Private Sub Alert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click, lblMessage.Click, lblClose.Click, picIcon.Click
        tmrClose.Stop()
        Close()
    End Sub

    Private Sub frmAlert_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ' A thin darker border, since the window has none of its own.
        Using penBorder As New Pen(ControlPaint.Dark(BackColor))
            e.Graphics.DrawRectangle(penBorder, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
        End Using
    End Sub

End Class
