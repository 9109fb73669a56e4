' The form's load starts the download through Main.GetNewFile. Its cancel button sets
' UserCanceled, stops the shared myWebClient transfer and ends the program.
Option Strict Off
Option Explicit On
Public Class frmUpdate

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        UserCanceled = True

        ' Cancel the progress
        Try
            ' Exceptions from cancelling are swallowed, so the shutdown still goes ahead.
            myWebClient.CancelAsync()
        Catch ex As Exception
        End Try

        Dim i As Integer
        For i = 0 To Files.Count - 1
            With Files(i)
                If System.IO.File.Exists(.NewFileName) Then
                End If
            End With
        Next

        myWebClient = Nothing

        End

    End Sub

    Private Sub frmUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Main.GetNewFile()

    End Sub

End Class
