''' <summary>
''' The version dialog: the program's name and version, and OK to close.
''' </summary>
Public Class InfoDialog

    Private Sub InfoDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LabelName.Text = My.Application.Info.ProductName
        LabelVersion.Text = "バージョン " & My.Application.Info.Version.ToString
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Close()
    End Sub

End Class
