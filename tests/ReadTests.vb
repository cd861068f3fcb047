''' <summary>
''' Reads generated mark-sheet images through the read button and checks the grid rows, the lists of
''' read and failed files, and the saved result images. Each test starts with Fresh; Read clicks
''' Button3, picks the given files and accepts the final message, returning the messages seen.
''' </summary>
Public Class ReadTests
    Private Function Read(ParamArray files() As String) As List(Of String)
        Return Act(Sub() F1.Button3.PerformClick(), Pick(files), Press("OK"))
    End Function

    <Fact>
    Public Sub Button3_reads_chosen_sheets_into_the_grid()
        Fresh()
        ' The third sheet is answered in blue ink and has a black title box above its frame.
        Dim titled As New Bitmap(Sheet("c.png", "128", {"2", "", "4", "1", "3"}, ink:=New SolidBrush(Color.FromArgb(50, 50, 255))))
        Using g = Graphics.FromImage(titled)
            g.FillRectangle(Brushes.Black, 310, 11, 175, 26)
        End Using
        titled.Save(Path.Combine(Work, "title.png"))
        ' Each row holds the three ID digits followed by the five answers, so the sheet with ID
        ' 314 and answers 1,2,3,4,1 gives "3,1,4,1,2,3,4,1" and an unanswered question gives an
        ' empty field.
        Dim seen = Read(Sheet("a.png", "314", {"1", "2", "3", "4", "1"}), Sheet("b.png", "907", {"4", "3", "2", "1", "2"}), Path.Combine(Work, "title.png"))
        Assert.Equal("全てのファイルの読取が終了しました。", seen.Last())
        Assert.Equal("3,1,4,1,2,3,4,1", Row(1))
        Assert.Equal("9,0,7,4,3,2,1,2", Row(2))
        Assert.Equal("1,2,8,2,,4,1,3", Row(3))
        ' The first grid column holds the source file path, so row 1 ends with the name of the
        ' first sheet.
        Assert.EndsWith("a.png", Ui(Function() CStr(F3.DataGridView2(0, 1).Value)))
        Assert.Equal(3, Ui(Function() F1.ListBox2.Items.Count))
    End Sub

    <Fact>
    Public Sub A_sheet_turned_180_degrees_is_turned_back_and_read()
        Fresh()
        Read(Sheet("turned.png", "271", {"2", "2", "1", "3", "4"}, turn:=True))
        Assert.Equal("2,7,1,2,2,1,3,4", Row(1))
    End Sub

    <Fact>
    Public Sub Several_marks_join_with_dot_or_take_the_notations_of_CheckBox5_and_CheckBox6()
        Fresh()
        Dim f = Sheet("multi.png", "555", {"1", "13", "", "3", ""})
        Read(f)
        ' The answer "13" marks both 1 and 3, which are joined with "･" by default; once CheckBox5
        ' and CheckBox6 are clicked, several marks become "(W)" and no mark becomes "(B)".
        Assert.Equal("5,5,5,1,1･3,,3,", Row(1))
        Ui(Sub()
               Click(F1.CheckBox5)
               Click(F1.CheckBox6)
           End Sub)
        Read(f)
        Assert.Equal("5,5,5,1,(W),(B),3,(B)", Row(2))
    End Sub

    <Fact>
    Public Sub Unreadable_files_are_listed_with_their_reason()
        Fresh()
        ' A sheet with number 2 and a sheet with no marks both fail, so each lands in ListBox1
        ' with its reason in ListBox4 and the grid shows the error marker for the failed row.
        Read(Sheet("sheet2.png", "123", {"1"}, sheetNo:=2), Sheet("blank.png", Nothing, {}))
        Assert.Equal(2, Ui(Function() F1.ListBox1.Items.Count))
        Assert.StartsWith("マークシートを読み取るために必要なデータが取得できないので終了します(2)", Ui(Function() CStr(F1.ListBox4.Items(0))))
        Assert.Equal("天地が判別できません。", Ui(Function() CStr(F1.ListBox4.Items(1))))
        Assert.Equal("(ｴﾗｰ)", Ui(Function() CStr(F3.DataGridView2(1, 2).Value)))
        ' Double-clicking a selected failed file repeats its reason in a message box, while a
        ' double-click with no selection must raise nothing.
        Dim seen = Act(Sub()
                           F1.ListBox1.SelectedIndex = 1
                           Click(F1.ListBox1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
                       End Sub, Press("OK"))
        Assert.Equal({"天地が判別できません。"}, seen)
        Assert.Empty(Act(Sub()
                             F1.ListBox1.SelectedIndex = -1
                             Click(F1.ListBox1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 150, 0))
                         End Sub))
    End Sub

    <Fact>
    Public Sub A_two_frame_TIFF_is_read_frame_by_frame_and_result_images_are_saved()
        Fresh()
        Dim tif = Path.Combine(Work, "two.tif")
        ' The external convert command joins two generated sheets into a two-frame TIFF, and each
        ' frame must become its own grid row.
        Process.Start("convert", String.Format("""{0}"" ""{1}"" ""{2}""", Sheet("f1.png", "111", {"1"}), Sheet("f2.png", "222", {"2"}), tif)).WaitForExit()
        Ui(Sub() Click(F1.CheckBox2))
        Read(tif)
        Assert.Equal("1,1,1,1", Row(1, 1))
        Assert.Equal("2,2,2,2", Row(2, 1))
        Dim folder = Ui(Function() F1.TextBox6.Text).Replace("\", "/")
        ' With CheckBox2 set, each frame is also saved as a JPEG named by frame number and base
        ' name, and ListBox3 lists two result images that exist on disk.
        Assert.True(File.Exists(folder & "/tif_or_gif/1-two.jpg") AndAlso File.Exists(folder & "/tif_or_gif/2-two.jpg"))
        Dim results = Ui(Function() F1.ListBox3.Items.Cast(Of String).ToList())
        Assert.Equal(2, results.Count)
        Assert.True(File.Exists(results(1).Replace("\", "/")))
    End Sub

    <Fact>
    Public Sub Trial_mode_stops_at_10_sheets()
        Fresh()
        Dim one = Sheet("t.png", "123", {"1"})
        ' Eleven copies of one sheet are picked; in trial mode the second message announces a
        ' 10-sheet limit, only 10 are read, and a later read is refused outright.
        Dim seen = Act(Sub() F1.Button3.PerformClick(), Pick(Enumerable.Repeat(one, 11).ToArray()), Press("OK"), Press("OK"))
        Assert.Equal("試用版につき、10枚までの読み取りを行います。", seen(1))
        Assert.Equal(10, Ui(Function() F1.ListBox2.Items.Count))
        Seen = Act(Sub() F1.Button3.PerformClick(), Press("OK"))
        Assert.Equal({"試用版につき、これ以上の読み取りはできません。"}, seen)
    End Sub
End Class
