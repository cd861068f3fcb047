Public Class ReadTests
    <Fact>
    Public Sub Button3_reads_chosen_sheets_into_the_grid()
        Fresh()
        Dim a = Sheet("a.png", "314", {"1", "2", "3", "4", "1"})
        Dim b = Sheet("b.png", "907", {"4", "3", "2", "1", "2"})
        Dim seen = Act(Sub() F1.Button3.PerformClick(), Pick(a, b), Press("OK"))
        Assert.Equal("全てのファイルの読取が終了しました。", seen.Last())
        Assert.Equal("3,1,4,1,2,3,4,1", Row(1))
        Assert.Equal("9,0,7,4,3,2,1,2", Row(2))
    End Sub
End Class
