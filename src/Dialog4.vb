''' <summary>
''' OK sets DialogResult to OK before closing, so a caller using ShowDialog receives OK.
''' </summary>
Public Class Dialog4

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
