''' <summary>
''' Loads and saves sets of display labels as .ttl text files, one label per line, for the first row
''' of Form3's second grid. Reading stages the file's lines in ListBox1, requires more than two,
''' widens the grid if needed and copies them across. Saving trims each cell of that row and fills
''' blanks with Form1's default label text. Both file dialogs start in the folder shown in
''' Form1.Label34, and cancel paths end in me_hide, which hands control back to Form3.
''' </summary>
Public Class Dialog5

    Private Const HWND_NOTOPMOST As Short = -2
    Private Const HWND_TOPMOST As Short = -1
    'コンポートメント・サイズ
    Private Const SWP_NOSIZE As Short = &H1S
    Private Const SWP_NOMOVE As Short = &H2S
    'コンポートメント・表示
    Private Const SWP_SHOWWINDOW As Short = &H40S
    ''' <summary>
    ''' Callers set SWP_NOMOVE and SWP_NOSIZE, so the zero position and size arguments are ignored
    ''' and only the z-order changes.
    ''' </summary>
    Private Declare Function SetWindowPos Lib "user32" _
         (ByVal hWnd As Integer, _
          ByVal hWndInsertAfter As Integer, _
          ByVal X As Integer, _
          ByVal Y As Integer, _
          ByVal cx As Integer, _
          ByVal cy As Integer, _
          ByVal wFlags As Integer) _
        As Integer

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    'OK.Cancel関連
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        DialogResult = Windows.Forms.DialogResult.Cancel
        me_hide()
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, _
      ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
      Handles LinkLabel3.LinkClicked
        me_hide()
    End Sub

    ''' <summary>
    ''' Hides rather than closes this dialog, so the form instance and its controls stay alive.
    ''' </summary>
    Private Sub me_hide()
        ' Re-enabling Form3's panel and the form itself here keeps Form3 usable after every path
        ' through this method.
        Form3.Panel1.Enabled = True
        '最前面表示にする
        SetWindowPos(Me.Handle.ToInt32, HWND_NOTOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE Or SWP_SHOWWINDOW)
        SetWindowPos(Form3.Handle.ToInt32, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE)

        Form3.Show()
        Form3.Enabled = True
        Me.Hide()
    End Sub

    'readボタンをクリック
    Private Sub read_mojiretu()
        Dim result As DialogResult
        Dim buffer As String
        Dim fnam As String
        Dim col As Integer
        Dim i As Integer
        Dim stg(500) As String

        ' Any file error jumps to error_end, which closes files and empties the staging list so
        ' nothing half-read reaches the grid.
        On Error GoTo error_end
        OpenFileDialog1.InitialDirectory = Form1.Label34.Text
        OpenFileDialog1.Filter = "表示文字列セットファイル(*.ttl)|*.ttl"
        result = OpenFileDialog1.ShowDialog()

        If result = Windows.Forms.DialogResult.Cancel Then Exit Sub
        fnam = OpenFileDialog1.FileName

        buffer = ""
        If System.IO.File.Exists(fnam) Then
            ListBox1.Items.Clear()
            FileOpen(1, fnam, OpenMode.Input)
            Do While Not (EOF(1))
                ' One label per line, as save_hyoujimoji writes them.
                buffer = LineInput(1)
                ListBox1.Items.Add(buffer)
            Loop
        Else
            MsgBox("ファイルがありません。")
        End If
        FileClose()

nomal_end:
        ' At least three lines are required; for example, a two-line file is rejected and the grid
        ' is left unchanged.
        If ListBox1.Items.Count() <= 2 Then
            MsgBox("データが無いか不足しています。")
            ListBox1.Items.Clear()
            Exit Sub
        End If
        ' Columns are only ever added: a 5-line file into a 3-column grid sets ColumnCount to 5
        ' and fills columns 0 to 4, while an 8-column grid keeps its columns 5 to 7 as they were.
        If Form3.DataGridView2.ColumnCount < ListBox1.Items.Count() Then
            ' Mono's grid adds no cells to the new row while the current cell is on it.
            Form3.DataGridView2.CurrentCell = Nothing
            Form3.DataGridView2.ColumnCount = ListBox1.Items.Count()
        End If
        For col = 0 To ListBox1.Items.Count - 1
            Form3.DataGridView2.Item(col, 0).Value = ListBox1.Items(col)
        Next

        ListBox1.Items.Clear()
        Exit Sub

error_end:
        MsgBox("ファイルエラー（読み取りできませんでした。)")
        FileClose()
        ListBox1.Items.Clear()
        On Error GoTo 0
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        read_mojiretu()

    End Sub

    Private Sub SaveFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog1.FileOk

    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        save_hyoujimoji()
    End Sub

    Private Sub Dialog5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OpenFileDialog1.Filter = "表示文字列セットファイル(*.ttl)|*.ttl"
        SaveFileDialog1.Filter = "表示文字列セットファイル(*.ttl)|*.ttl"
        Label1.Text = Form1.Label34.Text
        ' Mono ignores the callers' SetWindowPos(HWND_TOPMOST); without this a Dialog5 shown again
        ' stays below a Form3 made anew by a new project.
        TopMost = True
    End Sub

    '保存
    Private Sub save_hyoujimoji()
        Dim result As DialogResult
        Dim fnam As String
        Dim col As Integer
        Dim i As Integer
        Dim buffer As String


        SaveFileDialog1.Filter = "表示文字列セットファイル(*.ttl)|*.ttl"
        ' Fewer than three grid rows counts as nothing to save, so the dialog is hidden and no
        ' file is written.
        If Form3.DataGridView2.RowCount <= 2 Then
            MsgBox("保存する情報がありません。")
            me_hide()
            Exit Sub
        End If

        SaveFileDialog1.InitialDirectory = Form1.Label34.Text
        result = SaveFileDialog1.ShowDialog()

        If result = Windows.Forms.DialogResult.Cancel Then
            me_hide()
            Exit Sub
        End If
        fnam = SaveFileDialog1.FileName


        ' Closes every open runtime file so that file number 1 is free for output.
        FileClose()
        FileOpen(1, fnam, OpenMode.Output)
        ' The loop stops one column short; after it, col holds the last column index, which is
        ' written below without a line break and is left blank rather than given the default
        ' label.
        For col = 0 To Form3.DataGridView2.ColumnCount - 2
            ' Each label but the last ends with CRLF, so read_mojiretu's LineInput gets one per
            ' line; a blank cell becomes Form1.Label32.Text in both grid and file, so cells "A", "
            ' ", "C" give A, the default label, C.
            buffer = Form3.DataGridView2.Item(col, 0).Value
            buffer = RTrim(LTrim(buffer))
            If Len(buffer) = 0 Then
                Form3.DataGridView2.Item(col, 0).Value = Form1.Label32.Text
                buffer = Form1.Label32.Text
            End If
            Print(1, buffer & vbCrLf)
        Next
        buffer = Form3.DataGridView2.Item(col, 0).Value
        buffer = RTrim(LTrim(buffer))
        If Len(buffer) = 0 Then
            Form3.DataGridView2.Item(col, 0).Value = ""
            buffer = ""
        End If
        Print(1, buffer)
        FileClose(1)

        ' After a successful save the dialog stays shown, unlike the cancel and empty cases.
        MsgBox("保存しました")

    End Sub
End Class
