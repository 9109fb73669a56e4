''' <summary>
''' The countdown shown before CGWatcher restarts the computer (classMonitor.PerformComputerRestart
''' fills lblMessage and lblCountDown). Cancel, Esc or closing the window hides it, and the hidden
''' form is what tells PerformComputerRestart the restart was canceled; the form itself is kept
''' for the next countdown.
''' </summary>
Partial Friend Class frmShutdown

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Hide()
    End Sub

    Private Sub frmShutdown_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

End Class
