Imports RakurakuMarkSheet

''' <summary>
''' Drives the main window through its menus, buttons and dialogs, and checks what it shows, the
''' messages it raises and what it writes to the settings and result files. Each test starts with
''' Fresh, and some later call Fresh(restart:=True) to check that stored values come back after a
''' new start. Reads and writes of controls go through Ui, while clicks that raise message boxes go
''' through Act with handlers such as Press and Pick that answer each box in turn. The lists Act
''' returns are compared with the expected message texts, and Settings reads the stored settings
''' file so single entries of it can be checked.
''' </summary>
Public Class MainTests
    ''' <summary>
    ''' Returns the settings file one entry per line; the tests below expect the two notations at
    ''' indexes 19 and 20 and the output mark string at index 21.
    ''' </summary>
    Private Function Settings() As String()
        Return File.ReadAllLines(DataFolder & "/mark_sheet_data_0000.txt")
    End Function

    <Fact>
    Public Sub The_program_starts_as_its_own_process()
        Fresh()
        ' Shell execution is turned off so the executable is started directly from the test output
        ' folder, with the work folder as its current directory.
        Dim p = Process.Start(New ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RakurakuMarkSheet.exe")) With {.WorkingDirectory = Work, .UseShellExecute = False})
        ' Waits eight seconds so that a start-up crash would already have ended the process, then
        ' kills it if it is still running so it never outlives the test.
        Threading.Thread.Sleep(8000)
        Dim running = Not p.HasExited
        If running Then p.Kill()
        Assert.True(running)
    End Sub

    <Fact>
    Public Sub A_wrong_or_empty_licence_key_is_refused_and_trial_mode_stays()
        Fresh()
        ' A six-digit key and an empty key must both be refused with the same single message.
        For Each key In {"123456", ""}
            Ui(Sub()
                   F1.ライセンスキーLToolStripMenuItem.PerformClick()
                   Forms.Dialog2.TextBox1.Text = key
               End Sub)
            Dim seen = Act(Sub() Forms.Dialog2.Button1.PerformClick(), Press("OK"))
            Assert.Equal({"正しいライセンスキーではありません。"}, seen)
        Next
        Ui(Sub() Forms.Dialog2.Button2.PerformClick())
        ' Closing the licence dialog with Button2 after the failed keys must leave the trial flag
        ' siyou set, the trial label shown and the main window usable.
        Assert.True(Ui(Function() F1.siyou AndAlso F1.Label14.Visible AndAlso F1.Enabled AndAlso Not Forms.Dialog2.Visible))
        Assert.Contains("試用モード", File.ReadAllText(DataFolder & "/mark_sheet_data_0000.txt"))
    End Sub

    <Fact>
    Public Sub The_settings_panel_opens_closes_and_checks_the_threshold()
        Fresh()
        Ui(Sub() F1.Button4.PerformClick())
        Assert.True(Ui(Function() F1.GroupBox2.Visible AndAlso F1.Button4.Text = "設定パネル消す"))
        Ui(Sub() F1.Button4.PerformClick())
        Assert.False(Ui(Function() F1.GroupBox2.Visible))
        ' The threshold range is 10 to 90, so 95 must raise the range message on focus loss and
        ' keep the settings panel open, while 50 raises nothing.
        Ui(Sub() F1.TextBox7.Text = "95")
        Dim seen = Act(Sub() Click(F1.TextBox7, "OnLostFocus"), Press("OK"))
        Assert.Equal({"読み取りパラメーター（しきい値）が規定範囲にありません。修正して下さい。"}, seen)
        Assert.True(Ui(Function() F1.GroupBox2.Visible))
        Ui(Sub() F1.TextBox7.Text = "50")
        Assert.Empty(Act(Sub() Click(F1.TextBox7, "OnLostFocus")))
        ' Both help links answer with one message box; the first names the input range and the
        ' second the default of 50 percent.
        seen = Act(Sub() Click(F1.LinkLabel1, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing)), Press("OK"))
        Assert.Contains("(入力範囲10～90)", seen(0))
        seen = Act(Sub() Click(F1.LinkLabel2, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing)), Press("OK"))
        Assert.Contains("規定値は５０％", seen(0))
        Ui(Sub() F1.Button2.PerformClick())
        Assert.False(Ui(Function() F1.GroupBox2.Visible))
    End Sub

    <Fact>
    Public Sub Options_and_notations_are_kept_across_starts()
        Fresh()
        ' Remembers the starting state of CheckBox3 because a real click toggles it and that
        ' toggled state must be what survives the restart.
        Dim was = Ui(Function() F1.CheckBox3.Checked)
        Ui(Sub()
               If Not F1.GroupBox2.Visible Then F1.Button4.PerformClick()
               Click(F1.CheckBox3)
               If Not F1.CheckBox5.Checked Then Click(F1.CheckBox5)
           End Sub)
        ' Dialog4 takes the notation for several marks in TextBox1 and for no mark in TextBox2;
        ' confirming with OK updates the CheckBox5 caption and the stored settings.
        Act(Sub() F1.Button5.PerformClick(), Sub(f)
                                                  Forms.Dialog4.TextBox1.Text = "複"
                                                  Forms.Dialog4.TextBox2.Text = "無"
                                                  Forms.Dialog4.OK_Button.PerformClick()
                                              End Sub)
        Assert.Equal("複数マーク：「複」と表記", Ui(Function() F1.CheckBox5.Text))
        ' Cancel must drop the typed "x", so Label24 keeps the notation from the previous
        ' confirmed dialog.
        Act(Sub() F1.Button5.PerformClick(), Sub(f)
                                                  Forms.Dialog4.TextBox1.Text = "x"
                                                  Forms.Dialog4.Cancel_Button.PerformClick()
                                              End Sub)
        Assert.Equal("複", Ui(Function() F1.Label24.Text))
        Assert.Equal({"複", "無"}, Settings().Skip(19).Take(2))
        ' Setting Checked in code, with no click, must not be saved: after the restart the box
        ' shows the toggled value stored by the earlier click.
        Ui(Sub() F1.CheckBox3.Checked = was)
        Fresh(restart:=True)
        Assert.Equal(Not was, Ui(Function() F1.CheckBox3.Checked))
        Assert.Equal("無", Ui(Function() F1.Label26.Text))
    End Sub

    <Fact>
    Public Sub Panel2_changes_the_output_mark_string_or_cancels()
        Fresh()
        Ui(Sub() F1.Button10.PerformClick())
        ' While Panel2 is open the read button Button3 is disabled; Button9 closes the panel
        ' without changing anything.
        Assert.True(Ui(Function() F1.Panel2.Visible AndAlso Not F1.Button3.Enabled))
        Ui(Sub() F1.Button9.PerformClick())
        Assert.False(Ui(Function() F1.Panel2.Visible))
        Ui(Sub()
               F1.Button10.PerformClick()
               ' Example traced by the assertions: choosing entry 5 with TextBox9 left empty gives
               ' an output string that starts with "ABC", shown in Label32, stored at settings
               ' index 21 and kept after a restart.
               F1.ComboBox1.SelectedIndex = 5
               F1.TextBox9.Text = ""
           End Sub)
        Dim seen = Act(Sub() F1.Button8.PerformClick(), Press("OK"))
        Assert.Equal({"データ部分（ID欄を除いたマーク部分）の出力文字列を変更しました。"}, seen)
        Assert.True(Ui(Function() Not F1.Panel2.Visible AndAlso F1.Button3.Enabled AndAlso F1.Label32.Text.StartsWith("ABC")))
        Assert.StartsWith("ABC", Settings()(21))
        Fresh(restart:=True)
        Assert.StartsWith("ABC", Ui(Function() F1.Label32.Text))
    End Sub

    <Fact>
    Public Sub Button7_sets_the_result_folder()
        Fresh()
        Dim folder = Path.Combine(Work, "results")
        Directory.CreateDirectory(folder)
        ' The selected path is set before the click so that pressing OK in the folder dialog hands
        ' that folder to TextBox6.
        Ui(Sub() F1.FolderBrowserDialog1.SelectedPath = folder)
        Act(Sub() F1.Button7.PerformClick(), Press("OK"))
        Assert.Equal(folder, Ui(Function() F1.TextBox6.Text))
    End Sub

    <Fact>
    Public Sub New_project_asks_about_unsaved_results_then_resets()
        Fresh()
        ' One readable sheet and one blank sheet leave a single entry in ListBox2, which is the
        ' unsaved result the new-project command asks about.
        Act(Sub() F1.Button3.PerformClick(), Pick(Sheet("n.png", "123", {"1"}), Sheet("nblank.png", Nothing, {})), Press("OK"))
        Dim folder = Ui(Function() F1.TextBox6.Text)
        ' Cancel must keep the current results, while No discards them, resets all lists and the
        ' grid to two rows and moves to a new result folder.
        Act(Sub() F1.新規プロジェクトNToolStripMenuItem.PerformClick(), Press("Cancel"))
        Assert.Equal(1, Ui(Function() F1.ListBox2.Items.Count))
        Act(Sub() F1.新規プロジェクトNToolStripMenuItem.PerformClick(), Press("No"))
        Ui(Sub() Forms.Dialog2.Button2.PerformClick())
        Assert.Equal(0, Ui(Function() F1.ListBox2.Items.Count + F1.ListBox1.Items.Count + F1.ListBox4.Items.Count))
        Assert.Equal(2, Ui(Function() F3.DataGridView2.RowCount))
        Assert.NotEqual(folder, Ui(Function() F1.TextBox6.Text))
        ' The results CSV must still exist in the earlier result folder after the reset.
        Assert.True(File.Exists(folder.Replace("\", "/") & "/MarksheetData0001.csv"))
    End Sub

    ''' <summary>
    ''' Builds a package file: a header line with the layout name and "book.xls", the contents of
    ''' the layout file and an end marker, padded with spaces to 100000 bytes and followed by 100
    ''' more bytes. The header must fit in those 100000 bytes, or the tail loop overwrites its end.
    ''' </summary>
    Private Function Package(name As String, layoutName As String) As String
        Dim text = System.Text.Encoding.ASCII.GetBytes(layoutName & ",book.xls" & vbCrLf & File.ReadAllText(Path.Combine(Work, "org_mark_sheet_data_0001.txt")) & "end_of_file" & vbCrLf)
        Dim bytes(100000 + 99) As Byte
        For i = 0 To 99999
            bytes(i) = 32
        Next
        Array.Copy(text, bytes, text.Length)
        For i = 100000 To bytes.Length - 1
            ' Example: the tail bytes take the values of i Mod 256, so index 100000 gives 160 and
            ' the run wraps past 255 back to 0, ending at 3.
            bytes(i) = CByte(i Mod 256)
        Next
        Dim p = Path.Combine(Work, name)
        File.WriteAllBytes(p, bytes)
        Return p
    End Function

    <Fact>
    Public Sub A_mark_sheet_package_registers_its_layout_and_workbook()
        Fresh()
        Dim folder = Path.Combine(Work, "books")
        Directory.CreateDirectory(folder)
        Ui(Sub() F1.FolderBrowserDialog1.SelectedPath = folder)
        Dim seen = Act(Sub() F1.マークシートファイル読取RToolStripMenuItem.PerformClick(), Pick(Package("new.addm", "mark_sheet_data_0002.txt")), Press("OK"), Press("OK"))
        Assert.EndsWith("新しいマークシートの登録が終了しました。", seen.Last())
        Assert.Contains("Rakuraku_Mark_Sheet_Data", File.ReadAllText(DataFolder & "/mark_sheet_data_0002.txt"))
        ' The workbook written to the chosen folder must equal the package bytes after offset
        ' 100000, that is the 100 tail bytes.
        Assert.Equal(File.ReadAllBytes(Path.Combine(Work, "new.addm")).Skip(100000), File.ReadAllBytes(Path.Combine(folder, "book.xls")))
        ' A layout name that climbs out of the data folder must be refused with the damaged-file
        ' message and must not create the file.
        seen = Act(Sub() F1.マークシートファイル読取RToolStripMenuItem.PerformClick(), Pick(Package("bad.addm", "../escape.txt")), Press("OK"), Press("OK"))
        Assert.Equal("ファイルが破損しているか、誤ったファイルです", seen.Last())
        Assert.False(File.Exists("/:/escape.txt"))
    End Sub

    <Fact>
    Public Sub About_opens_Dialog1_and_the_purchase_link_starts_the_browser()
        Fresh()
        Ui(Sub() F1.EasyMarkSheetについてAToolStripMenuItem.PerformClick())
        Assert.True(Ui(Function() Forms.Dialog1.Visible AndAlso Forms.Dialog1.Label2.Text.Contains(My.Application.Info.Version.Major.ToString())))
        Ui(Sub() Forms.Dialog1.OK_Button.PerformClick())
        ' Puts the stubs folder first on PATH, joined with ":", so the browser the link starts is
        ' found there and writes the address it was given to a log file.
        Environment.SetEnvironmentVariable("PATH", Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs")) & ":" & Environment.GetEnvironmentVariable("PATH"))
        File.Delete("/tmp/iexplore.log")
        Ui(Sub() Click(Forms.Dialog2.LinkLabel1, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing)))
        ' Polls up to 50 times at 100 ms, about five seconds, for the log because the browser is
        ' started outside the UI thread's control.
        For i = 1 To 50
            If File.Exists("/tmp/iexplore.log") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal("http://www.marksheet-info.example/index.html", File.ReadAllText("/tmp/iexplore.log").Trim())
    End Sub

    <Fact>
    Public Sub Exit_asks_about_unsaved_results_and_writes_the_working_data()
        Fresh()
        ' Answering No to the exit question must keep the main window open when nothing has been
        ' read.
        Assert.Equal({"終了しますか？"}, Act(Sub() F1.終了EToolStripMenuItem.PerformClick(), Press("No")))
        Assert.True(Ui(Function() F1.Visible))
        Act(Sub() F1.Button3.PerformClick(), Pick(Sheet("e.png", "123", {"1"})), Press("OK"))
        Dim folder = Ui(Function() F1.TextBox6.Text).Replace("\", "/")
        ' With unread changes, Yes followed by Cancel on the second box must keep the window open
        ' and the change flag cng_flg set; a plain Cancel also keeps it open.
        Act(Sub() F1.終了EToolStripMenuItem.PerformClick(), Press("Yes"), Press("Cancel"))
        Assert.True(Ui(Function() F1.Visible AndAlso F1.cng_flg))
        Act(Sub() F1.終了EToolStripMenuItem.PerformClick(), Press("Cancel"))
        Assert.True(Ui(Function() F1.Visible))
        ' No closes the window, and the results CSV in the result folder must still name the sheet
        ' read.
        Act(Sub() F1.終了EToolStripMenuItem.PerformClick(), Press("No"))
        Assert.False(Ui(Function() F1.Visible))
        Assert.Contains("e.png", File.ReadAllText(folder & "/MarksheetData0001.csv"))
    End Sub
End Class
