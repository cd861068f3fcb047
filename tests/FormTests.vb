' Drives the result grid form (Form3), its CSV saving and option dialog (Dialog3), the
' display-string dialog (Dialog5) and the preview form (Form4) through the App module's helpers.
' Each test begins with Fresh, reads drawn sheets through Button3 and a file dialog, then clicks
' controls on the UI thread. Act runs an action and answers the modal dialogs it opens, in the
' given order. Its returned messages, along with the grid cells, written files and clipboard, are
' compared with expected values.
Imports RakurakuMarkSheet

Public Class FormTests
    ''' <summary>
    ''' Reads one sheet whose answers are 1, 2, 3, 4 and 1. Grid row 1 then holds the ID digits in
    ''' columns 1 to 3 and the answers from column 21.
    ''' </summary>
    Private Sub ReadOne(Optional id As String = "314")
        Fresh()
        Act(Sub() F1.Button3.PerformClick(), Pick(Sheet("s" & id & ".png", id, {"1", "2", "3", "4", "1"})), Press("OK"))
    End Sub

    <Fact>
    Public Sub Button1_shows_the_results_grid_and_its_help_picture()
        Fresh()
        Ui(Sub() Click(F1.CheckBox4))
        Act(Sub() F1.Button3.PerformClick(), Pick(Sheet("g.png", "314", {"1"})), Press("OK"))
        ' Three ID digits, then the single answer in column 21.
        Assert.Equal("3,1,4,1", Row(1, 1))
        Ui(Sub() F1.Button1.PerformClick())
        Assert.True(Ui(Function() F3.Visible))
        ' Raises the link event directly with no link object, since only the handler's effect is
        ' checked.
        Ui(Sub() Click(F3.LinkLabel1, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing)))
        Assert.True(Ui(Function() F3.Panel3.Visible AndAlso F3.PictureBox1.Image IsNot Nothing))
        Ui(Sub() F3.Button1.PerformClick())
    End Sub

    <Fact>
    Public Sub Results_are_saved_as_CSV_with_Dialog3s_choices()
        ReadOne()
        Dim csv = Path.Combine(Work, "all.csv")
        Ui(Sub() F1.Button1.PerformClick())
        Dim seen = Act(Sub() F3.Button3.PerformClick(), Pick(csv), Press("OK"))
        Assert.Equal("読み取ったデータをファイルに保存しました。", seen.Last())
        Dim lines = File.ReadAllLines(csv)
        ' A header row of field names comes first, then a row of column descriptions.
        Assert.StartsWith(","""",""ID1桁目"",""ID2桁目""", lines(0))
        Assert.StartsWith("↓レコード番号,""↓ファイル名", lines(1))
        Assert.StartsWith("1,""" & Path.Combine(Work, "s314.png") & """,""3"",""1"",""4""", lines(2))
        Ui(Sub()
               ' With these two cleared, the first header row and the record-number column are
               ' gone, so the file-name column leads.
               Forms.Dialog3.CheckBox1.Checked = False
               Forms.Dialog3.CheckBox3.Checked = False
           End Sub)
        Act(Sub() F1.読取データ保存WToolStripMenuItem.PerformClick(), Pick(csv & "2"), Press("OK"))
        lines = File.ReadAllLines(csv & "2")
        Assert.StartsWith("""↓ファイル名", lines(0))
        Assert.StartsWith("""" & Path.Combine(Work, "s314.png") & """,""3""", lines(1))
        ' Clearing this one as well drops the file-name column, so data rows begin with the ID
        ' digits.
        Ui(Sub() Forms.Dialog3.CheckBox4.Checked = False)
        Act(Sub() F1.読取データ保存WToolStripMenuItem.PerformClick(), Pick(csv & "3"), Press("OK"))
        Assert.StartsWith("""3"",""1"",""4""", File.ReadAllLines(csv & "3")(1))
        ' Sheet 13 (3 questions of 3 choices), then sheet 1 (5 questions), which widens the grid.
        Fresh()
        Dim org = File.ReadAllLines(Path.Combine(Work, "org_mark_sheet_data_0001.txt"))
        ' Adds a second layout for sheet 13 with 3 questions of 3 choices, taking the two lines at
        ' index 4 and 5 from the shipped layout. Sheet's formula places choices 1 to 3 at columns
        ' 20, 22 and 24 and questions 1 to 3 at rows 3, 5 and 7.
        File.WriteAllText(DataFolder & "/mark_sheet_data_0002.txt", "1,Rakuraku_Mark_Sheet_Data,13,3," & org(4) & "," & org(5) & ",3,9,1,1,1,2,2,2,3,3,3,20,22,24,20,22,24,20,22,24,3,3,3,5,5,5,7,7,7,999")
        ' Sheet 13 is binary 1101, so bits 0, 2 and 3 mark cells 1, 3 and 4 of row 33.
        Act(Sub() F1.Button3.PerformClick(), Pick(Sheet("s13.png", "213", {"1", "2", "3"}, sheetNo:=13), Sheet("s407.png", "407", {"3", "2", "1", "4", "2"})), Press("OK"))
        Act(Sub() F1.読取データ保存WToolStripMenuItem.PerformClick(), Pick(csv & "4"), Press("OK"))
        lines = File.ReadAllLines(csv & "4")
        ' The sheet-1 record keeps all five answers, followed by an empty cell, in the widened
        ' grid.
        Assert.EndsWith("""3"",""2"",""1"",""4"",""2"","""",", lines(3))
        ' Every line has as many commas as the header, so the sheet-13 rows are padded to the
        ' wider width.
        Assert.All(lines, Sub(l) Assert.Equal(lines(0).Count(Function(c) c = ","c), l.Count(Function(c) c = ","c)))
    End Sub

    <Fact>
    Public Sub Dialog3s_choices_come_back_after_a_restart()
        Fresh()
        Ui(Sub()
               F1.Button1.PerformClick()
               F3.Button6.PerformClick()
               Forms.Dialog3.CheckBox2.Checked = False
               Forms.Dialog3.Button1.PerformClick()
           End Sub)
        Assert.False(Ui(Function() Forms.Dialog3.Visible))
        Assert.True(Ui(Function() F3.Panel1.Enabled))
        ' Set after Dialog3 has closed; the restart shows that the value kept at OK is the one
        ' that returns.
        Ui(Sub() Forms.Dialog3.CheckBox2.Checked = True)
        Fresh(restart:=True)
        Assert.False(Ui(Function() Forms.Dialog3.CheckBox2.Checked))
        Assert.True(Ui(Function() Forms.Dialog3.CheckBox1.Checked AndAlso Forms.Dialog3.CheckBox3.Checked AndAlso Forms.Dialog3.CheckBox4.Checked))
    End Sub

    <Fact>
    Public Sub Button2_copies_the_selected_cells_to_the_clipboard()
        ReadOne()
        Ui(Sub()
               F1.Button1.PerformClick()
               F3.DataGridView2.ClearSelection()
               F3.DataGridView2(1, 1).Selected = True
               F3.DataGridView2(2, 1).Selected = True
           End Sub)
        Dim seen = Act(Sub() F3.Button2.PerformClick(), Press("OK"))
        Assert.Equal({"選択されたデータをクリップボードにコピーしました。"}, seen)
        ' Cells (1,1) and (2,1) hold ID digits 3 and 1. Each is followed by a tab, and the row
        ' ends with CRLF.
        Assert.Equal("3" & vbTab & "1" & vbTab & vbCrLf, Ui(Function() Clipboard.GetText()))
    End Sub

    ''' <summary>
    ''' Selects the column's row-0 cell and raises the mouse-up that a click on it would raise. Row
    ''' 0 holds the question's mark string.
    ''' </summary>
    Private Sub ClickHeader(column As Integer)
        Ui(Sub()
               F3.DataGridView2.ClearSelection()
               F3.DataGridView2(column, 0).Selected = True
               Click(F3.DataGridView2, "OnCellMouseUp", New DataGridViewCellMouseEventArgs(column, 0, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
           End Sub)
    End Sub

    <Fact>
    Public Sub Button7_changes_a_questions_mark_characters()
        ReadOne()
        Ui(Sub() F1.Button1.PerformClick())
        ClickHeader(22)
        Assert.True(Ui(Function() F3.Panel2.Visible))
        ' Index 5 gives the mark string ABCD. Question 2's answer, 2, then shows as its second
        ' letter, B.
        Ui(Sub() F3.ComboBox1.SelectedIndex = 5)
        Act(Sub() F3.Button7.PerformClick(), Press("OK"))
        Assert.Equal("B", Ui(Function() CStr(F3.DataGridView2(22, 1).Value)))
        Assert.Equal("ABCD", Ui(Function() CStr(F3.DataGridView2(22, 0).Value)))
        ClickHeader(23)
        Ui(Sub() F3.TextBox1.Text = "a･b")
        ' The second message rejects '･'. The column keeps its digit 3.
        Dim seen = Act(Sub() F3.Button7.PerformClick(), Press("OK"), Press("OK"))
        Assert.Equal("マーク文字に'･'は使用しないでください。", seen(1))
        Assert.Equal("3", Ui(Function() CStr(F3.DataGridView2(23, 1).Value)))
    End Sub

    <Fact>
    Public Sub Dialog5_saves_and_reads_a_display_string_set_file()
        ReadOne()
        Dim ttl = Path.Combine(Work, "set.ttl")
        Ui(Sub()
               F1.Button1.PerformClick()
               ' The saved file has one line per column, so this label comes back at index 21.
               F3.DataGridView2(21, 0).Value = "QRST"
               F3.Button8.PerformClick()
           End Sub)
        Assert.True(Ui(Function() Forms.Dialog5.Visible))
        Act(Sub() ClickLink(Forms.Dialog5.LinkLabel2), Pick(ttl), Press("OK"))
        Dim labels = File.ReadAllLines(ttl)
        Assert.Equal("QRST", labels(21))
        Act(Sub() F1.新規プロジェクトNToolStripMenuItem.PerformClick(), Press("No"))
        Ui(Sub()
               Forms.Dialog2.Button2.PerformClick()
               F1.ToolStripMenuItem1.PerformClick()
           End Sub)
        Assert.Equal("読取", Ui(Function() Forms.Dialog5.LinkLabel1.Text))
        Assert.Equal("しきい値レベル（%）とは？", Ui(Function() F1.LinkLabel1.Text))
        ' After a new project there is nothing to save, and the dialog closes and gives back
        ' Form3's panel.
        Assert.Equal({"保存する情報がありません。"}, Act(Sub() ClickLink(Forms.Dialog5.LinkLabel2), Press("OK")))
        Assert.True(Ui(Function() Not Forms.Dialog5.Visible AndAlso F3.Panel1.Enabled))
        Ui(Sub() F1.ToolStripMenuItem1.PerformClick())
        Dim few = Path.Combine(Work, "few.ttl")
        ' A two-line file is too short, so nothing is loaded into the list.
        File.WriteAllLines(few, {"X", "Y"})
        Dim seen = Act(Sub() ClickLink(Forms.Dialog5.LinkLabel1), Pick(few), Press("OK"))
        Assert.Equal("データが無いか不足しています。", seen.Last())
        Assert.Equal(0, Ui(Function() Forms.Dialog5.ListBox1.Items.Count))
        Act(Sub() ClickLink(Forms.Dialog5.LinkLabel1), Pick(ttl))
        Assert.Equal(labels(1) & ",QRST", Ui(Function() F3.DataGridView2(1, 0).Value & "," & F3.DataGridView2(21, 0).Value))
        Ui(Sub() ClickLink(Forms.Dialog5.LinkLabel3))
        Assert.False(Ui(Function() Forms.Dialog5.Visible))
        ' A label longer than a new mark string and its padding takes that string, padded.
        Dim longer = Path.Combine(Work, "long.ttl")
        ' A 36-character label. Setting the mark string AB pads it with 34 underscores, keeping
        ' the label's length.
        labels(22) = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        File.WriteAllLines(longer, labels)
        Ui(Sub() F1.ToolStripMenuItem1.PerformClick())
        Act(Sub() ClickLink(Forms.Dialog5.LinkLabel1), Pick(longer))
        Ui(Sub() ClickLink(Forms.Dialog5.LinkLabel3))
        ClickHeader(22)
        Ui(Sub() F3.TextBox1.Text = "AB")
        Act(Sub() F3.Button7.PerformClick(), Press("OK"))
        Assert.Equal("AB" & New String("_"c, 34), Ui(Function() CStr(F3.DataGridView2(22, 0).Value)))
    End Sub

    <Fact>
    Public Sub Form4_previews_the_result_image_and_zooms()
        Fresh()
        Ui(Sub() Click(F1.CheckBox2))
        ' The second sheet has no ID, so only a white page is drawn.
        Act(Sub() F1.Button3.PerformClick(), Pick(Sheet("p.png", "100", {"1"}), Sheet("pblank.png", Nothing, {})), Press("OK"))
        Ui(Sub()
               F1.Button6.PerformClick()
               F1.ListBox2.SelectedIndex = 0
           End Sub)
        Assert.True(Ui(Function() Forms.Form4.PictureBox1.Image IsNot Nothing AndAlso Forms.Form4.Label1.Text = "" AndAlso Forms.Form4.Label3.Text = "1"))
        Ui(Sub() Forms.Form4.Button2.PerformClick())
        ' At factor 2 the picture outgrows the panel, so the horizontal bar appears.
        Assert.True(Ui(Function() Forms.Form4.Label3.Text = "2" AndAlso Forms.Form4.Button1.Enabled AndAlso Forms.Form4.HScrollBar1.Visible AndAlso Forms.Form4.PictureBox1.Width > Forms.Form4.Panel1.Width))
        Ui(Sub() Forms.Form4.HScrollBar1.Value = 40)
        ' scroll_ moves the picture left by the bar value, 40.
        Assert.Equal(-40, Ui(Function() Forms.Form4.PictureBox1.Left))
        Ui(Sub() Forms.Form4.Button1.PerformClick())
        Assert.True(Ui(Function() Forms.Form4.Label3.Text = "1" AndAlso Not Forms.Form4.Button1.Enabled AndAlso Not Forms.Form4.HScrollBar1.Visible))
        Ui(Sub() F1.ListBox1.SelectedIndex = 0)
        ' Sheet draws its pages 1600 pixels wide.
        Assert.Equal(1600, Ui(Function() Forms.Form4.PictureBox1.Image.Width))
        Ui(Sub() Forms.Form4.Close())
        ' Closing Form4 only hides it and turns Form1's buttons back on.
        Assert.True(Ui(Function() F1.Button3.Enabled))
    End Sub
End Class
