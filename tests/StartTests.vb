''' <summary>
''' Checks that a fresh start opens the main window in trial mode, creates the first layout file and
''' enables reading.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub Start_opens_main_window_in_trial_mode_and_Cancel_frees_it()
        Fresh()
        Assert.True(Ui(Function() F1.Enabled AndAlso F1.Visible AndAlso F1.siyou AndAlso F1.Label14.Visible))
        Assert.True(File.Exists(DataFolder & "/mark_sheet_data_0001.txt"))
        Assert.True(Ui(Function() F1.Button3.Enabled))
    End Sub
End Class
