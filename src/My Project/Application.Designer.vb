Namespace My

    'Form1 をスタートアップ フォームとして起動します。
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.RakurakuMarkSheet.Form1
        End Sub
    End Class

End Namespace
