''' <summary>
''' Its button has Form3 write its settings file through set_ini_file, then enables Form3's Panel1
''' again.
''' </summary>
Public Class Dialog3

    '選択を設定ファイルに書き込んで閉じる
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form3.set_ini_file()
        Form3.Panel1.Enabled = True
    End Sub

End Class
