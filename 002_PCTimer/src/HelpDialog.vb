''' <summary>
''' A short help text on the timer window and the tray menu, and a button to close it.
''' </summary>
Public Class HelpDialog

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Close()
    End Sub

End Class
