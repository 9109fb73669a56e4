''' <summary>
''' Borderless splash shown by frmMain.LoadCGWatcher while CGWatcher loads; LoadCGWatcher sets
''' lblVersion and closes the form once the main window is ready.
''' </summary>
Friend Class frmSplash

    ''' <summary>
    ''' The form has no border of its own, so a one-pixel frame is drawn around its edge.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Using penFrame As New Pen(Color.DimGray, 1)
            e.Graphics.DrawRectangle(penFrame, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
        End Using
    End Sub

End Class
