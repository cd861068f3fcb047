''' <summary>
''' Shows the application's assembly version in Label2 when the dialog loads, and closes the dialog
''' when OK is clicked.
''' </summary>
Public Class Dialog1

    Private Sub Dialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label2.Text = "バージョン " & My.Application.Info.Version.ToString
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

End Class
