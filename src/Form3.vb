''' <summary>
''' Displays analysis data in DataGridView2 and lets the user copy it, save it as CSV, or relabel
''' its marks. Row 0 of the grid holds a mark string for each column, and rows 1 and up hold data
''' cells whose marks are separated by '･'. Form1, Dialog3 (the CSV options) and Dialog5 share state
''' with this form: Panel1 is disabled while a dialog is open, and Form1's flags and labels are read
''' and written here. save_flg is cleared on Load and set only after a successful save_data, and
''' Button7 reads it to decide whether to warn. Closing only hides the form unless close_flg is
''' True.
''' </summary>
Public Class Form3
    ''' <summary>
    ''' Only when this is True does FormClosing let the close go ahead; otherwise closing just hides
    ''' the form and keeps the grid contents.
    ''' </summary>
    Public close_flg As Boolean
    Private save_flg As Boolean


    Private cmbo_text(40) As String
    ''' <summary>
    ''' Index-aligned with ComboBox1 items and cmbo_text. These are the strings Button7 actually
    ''' applies, while cmbo_text holds the strings that are displayed.
    ''' </summary>
    Private cmbo_text_sub(40) As String

    ''' <summary>
    ''' user32 SetWindowPos, used to put Dialog3 and Dialog5 above all other windows before they are
    ''' shown.
    ''' </summary>
    Private Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Integer, _
ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, _
ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
    Const HWND_NOTOPMOST As Short = -2
    Const HWND_TOPMOST As Short = -1
    Const SWP_NOSIZE As Short = &H1S
    Const SWP_NOMOVE As Short = &H2S
    Const SWP_SHOWWINDOW As Short = &H40S


    ''' <summary>
    ''' Reveals Panel3 and hides the link. Button4 reverses this.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
    Handles LinkLabel1.LinkClicked
        Panel3.Show()
        Panel3.Visible = True
        LinkLabel1.Hide()

    End Sub

    ''' <summary>
    ''' Hides Dialog3 and re-enables Panel1 and Form1 whether or not the close is cancelled, so the
    ''' dialog-open state never outlives this form's visibility.
    ''' </summary>
    Private Sub Form3_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dialog3.Hide()
        Panel1.Enabled = True
        If close_flg = True Then
            e.Cancel = False
        Else
            e.Cancel = True
            Me.Visible = False
        End If

        Form1.Enabled = True
    End Sub

    ''' <summary>
    ''' Sorting is disabled on every column because all code here assumes that row 0 is the mark
    ''' header row, and a sort could move it.
    ''' </summary>
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ii As Integer
        For ii = 0 To DataGridView2.ColumnCount - 1
            DataGridView2.Columns(ii).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        save_flg = False
        Me.Activate()
        Dialog3.Top = 40 + Me.Top
        ' For example, Button1.Top 100 and Button1.Height 24 give a height of 100 + 60 = 160.
        Dialog3.Height = Dialog3.Button1.Top + (Dialog3.Button1.Height * 2.5)
        Dialog3.Left = Me.Left + Button3.Width
        Dialog3.Show()
        For ii = 1 To 100000
        Next ii
        Dialog3.Hide()
    End Sub

    ''' <summary>
    ''' Opens Panel2 with the 14 replacement sequences only for a click in row 0, column 1 or later,
    ''' and only when the grid has the header row plus at least one data row.
    ''' </summary>
    Private Sub DataGridView2_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView2.CellMouseUp
        Dim kk1, ii, flg, row_kk1 As Integer
        Dim str_kk1 As String = ""
        Dim step_flg As Integer
        If DataGridView2.RowCount < 2 Or (e.RowIndex) <> 0 Then
            Panel2.Hide()
            Exit Sub
        End If
        If (e.ColumnIndex) = 0 Then
            Panel2.Hide()
            Exit Sub
        End If
        cmbo_text(4) = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        cmbo_text(1) = "-±0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        cmbo_text(2) = "-0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        cmbo_text(3) = "123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        cmbo_text(0) = "1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        cmbo_text(5) = "ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890"
        cmbo_text(6) = "9876543210ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        cmbo_text(7) = "543210ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        cmbo_text(8) = "あいうえおかきくけこさしすせそたちつてとなにぬねのはひふへほ"
        cmbo_text(9) = "アイウエオカキクケコサシスセソタチツテトナニヌネノハヒフヘホ"
        cmbo_text(10) = "男女"
        cmbo_text(11) = "女男"
        cmbo_text(12) = "0 1 2 3 4 5 6 7 8 9"
        cmbo_text(13) = "1 2 3 4 5 6 7 8 9 0"
        For ii = 0 To 13
            'このまま入れると,同じ配列ポインタを参照するため、一つを変えるともう一つも変わる
            'そのためいったん別のポインタに入力してからコピーする
            cmbo_text_sub(ii) = cmbo_text(ii)
        Next ii
        ' Items 12 and 13 are displayed with spaces, but the applied strings put letters in those
        ' positions. For example, a three-character header becomes "0a1" rather than "0 1".
        cmbo_text_sub(12) = "0a1b2c3d4e5f6g7h8i9"
        cmbo_text_sub(13) = "1a2b3c4d5e6f7g8h9i0"
        ' step_flg = 0 rowでの選択     1 colで　   2  中

        step_flg = 0
        flg = 0
        row_kk1 = 0
        For ii = 1 To DataGridView2.ColumnCount - 2
            If DataGridView2(ii, 0).Selected = True Then
                If DataGridView2(ii, 0).Value = cmbo_text(0) Then
                    str_kk1 = DataGridView2(ii, 1).Value
                Else
                    str_kk1 = DataGridView2(ii, 0).Value
                End If
            End If


        Next ii
        ComboBox1.Items.Clear()
        For kk1 = 0 To 13
            str_kk1 = cmbo_text(kk1)
            ComboBox1.Items.Add(str_kk1)
        Next
        Panel2.Show()

    End Sub

    Private Sub sel_cancel()
        Dim ii As Integer
        For ii = 1 To DataGridView2.ColumnCount - 3
            DataGridView2(ii, 0).Selected = False
        Next ii

    End Sub

    ''' <summary>
    ''' Clears the row-0 selection, resets the combo and closes Panel2.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        select_cancel()

    End Sub

    ''' <summary>
    ''' Re-enables Panel1 and Form1 first, and FormClosing then decides whether Close really
    ''' disposes or only hides.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel1.Enabled = True
        Form1.Enabled = True
        Me.Visible = False
        Me.Close()

    End Sub



    ''' <summary>
    ''' Copies the bounding rectangle of the selected cells as tab-separated lines. Selecting only
    ''' (row 1, col 2) and (row 3, col 4) copies rows 1-3 by columns 2-4, nine cells including the
    ''' unselected ones, with each line ending in a tab and then CRLF.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim str_data As String = ""
        Dim ii, row_idx, col_idx, i, j, cell_count, min_row, max_row, min_col, max_col As Integer

        cell_count = DataGridView2.GetCellCount(DataGridViewElementStates.Selected)
        If cell_count > 0 Then
            ' Sentinels that are larger than any real index, so the first selected cell replaces
            ' them.
            min_row = 100000
            max_row = 0
            min_col = 1000000
            max_col = 0
            ' The True argument counts invisible cells too, and when every cell is selected the
            ' whole grid is copied without a scan.
            If DataGridView2.AreAllCellsSelected(True) = True Then
                min_row = 0
                max_row = DataGridView2.RowCount - 1
                min_col = 0
                max_col = DataGridView2.ColumnCount - 1

            Else
                ' 選択されたテキストボックスの取得
                For ii = 0 To cell_count - 1

                    row_idx = DataGridView2.SelectedCells(ii).RowIndex
                    If min_row > row_idx Then min_row = row_idx
                    If max_row < row_idx Then max_row = row_idx

                    col_idx = DataGridView2.SelectedCells(ii).ColumnIndex
                    If min_col > col_idx Then min_col = col_idx
                    If max_col < col_idx Then max_col = col_idx

                Next ii
            End If
            My.Computer.Clipboard.Clear()
            str_data = ""
            For i = min_row To max_row
                For j = min_col To max_col
                    str_data = str_data + DataGridView2.Item(j, i).Value + vbTab
                Next
                str_data = str_data + vbCrLf
            Next
            My.Computer.Clipboard.SetText(str_data)
            str_data = "選択されたデータをクリップボードにコピーしました。"
            MsgBox(str_data)
        End If
    End Sub

    ''' <summary>
    ''' Writes the grid as CSV with an optional column-header line (CheckBox1), an optional mark
    ''' line from row 0 (CheckBox2), then one line per data row. CheckBox3 adds a leading record
    ''' number and CheckBox4 includes column 0. Every field, including the last, is followed by a
    ''' comma.
    ''' </summary>
    Sub save_data()
Line1:
        ' Any error from the folder text taken from Form1 is ignored, so a bad path does not stop
        ' the dialog.
        On Error Resume Next
        Me.SaveFileDialog1.Title = "分析データ一覧の保存"
        Me.SaveFileDialog1.InitialDirectory = RTrim(LTrim(Form1.TextBox6.Text))
        On Error GoTo 0
        Dim ret As DialogResult

        ' SaveFileDialogコントロールを表示する
        ret = Me.SaveFileDialog1.ShowDialog()
        ' SaveFileDialogコントロールが「保存」または「閉じる」を
        ' 選択せずに閉じられた時には終了
        If ret = Windows.Forms.DialogResult.Cancel Then
            ' Cancelling clears the exit-after-save request, so the block at the end cannot end
            ' the program.
            Form1.save_end_flg = False
            Exit Sub
        End If

        ' 選択された出力するCSVファイル名を取得
        Dim WriteFileName As String = Me.SaveFileDialog1.FileName
        Dim i, j, record_no As Integer
        Dim str1 As String
        ' File number 1 is closed first because set_ini_file also uses it.
        FileClose(1)
        record_no = 0
        On Error GoTo LineErr

        FileOpen(1, WriteFileName, OpenMode.Output)
        GoTo LineEnd1
LineErr:
        MsgBox("ファイルへの書き込みができません（他のプログラムで使用中の可能性があります)。")
        FileClose()
        On Error GoTo 0
        ' Goes back to Line1 and shows the dialog again, so the user can choose another file until
        ' the open succeeds or they cancel.
        Resume Line1
        '=================
LineEnd1:
        If Dialog3.CheckBox1.Checked = True Then
            For i = -1 To DataGridView2.ColumnCount - 1
                ' And binds tighter than Or. Index -1 stands for the record-number column and is
                ' skipped when CheckBox3 is off, and index 0 is skipped when CheckBox4 is off.
                ' With only CheckBox3 on and 4 columns, the line is `,"h1","h2","h3",`.
                If Dialog3.CheckBox4.Checked = False And i = 0 Or Dialog3.CheckBox3.Checked = False And i = -1 Then GoTo Line2
                If i = -1 Then
                    str1 = ""
                Else
                    str1 = """" + DataGridView2.Columns(i).HeaderText + """"
                End If
                Print(1, str1 + ",")
Line2:
            Next
            PrintLine(1, "")
        End If
        '========================================================================
        If Dialog3.CheckBox2.Checked = True Then
            For i = -1 To DataGridView2.ColumnCount - 1
                ' Same skipping as the header line, but values come from row 0 and the
                ' record-number column gets a label instead of an empty field.
                If Dialog3.CheckBox4.Checked = False And i = 0 Or Dialog3.CheckBox3.Checked = False And i = -1 Then GoTo Line3
                If i = -1 Then
                    str1 = "↓レコード番号"
                Else
                    str1 = """" + DataGridView2.Item(i, 0).Value + """"
                End If
                Print(1, str1 + ",")
Line3:
            Next
            PrintLine(1, "")
        End If
        '========================================================================
        record_no = 0
        ' Row 0 is excluded because it is the mark header, so record numbers count data rows only,
        ' starting at 1. Str puts a leading space before positive numbers, which is why the result
        ' is trimmed.
        For j = 1 To DataGridView2.RowCount - 1
            If Dialog3.CheckBox3.Checked = True Then
                record_no = record_no + 1
                str1 = RTrim(LTrim(Str(record_no)))
                Print(1, str1 + ",")
            End If
            If Dialog3.CheckBox4.Checked = True Then
                str1 = """" + DataGridView2.Item(0, j).Value + """"
                Print(1, str1 + ",")
            End If
            ' Column 0 has already been written by the CheckBox4 block above, so this loop starts
            ' at 1.
            For i = 1 To DataGridView2.ColumnCount - 1
                If Dialog3.CheckBox4.Checked = False And i = 0 Then GoTo line4
                str1 = """" + DataGridView2.Item(i, j).Value + """"
                Print(1, str1 + ",")
line4:
            Next
            PrintLine(1, "")
        Next
        FileClose(1)
        Form1.cng_flg = False
        MsgBox("読み取ったデータをファイルに保存しました。")
        save_flg = True
        ' When a save was asked for on exit, all forms are closed and End stops the program right
        ' after a successful write.
        ' Form1 is closed last: Mono disposes a form at once when Close is called inside its own
        ' FormClosing, and Form3's FormClosing still uses Form1.
        If Form1.save_end_flg = True Then
            ' Form3 and Form2 are closed before Form1.
            Form2.Close()
            Me.Close()
            Form1.Close()
            End
        End If
    End Sub

    ''' <summary>
    ''' Runs the CSV save with the current Dialog3 options.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        save_data()

    End Sub

    ''' <summary>
    ''' Applies a replacement sequence to each selected column. The new header is the sequence
    ''' padded with '_' and cut to the old header's length, and each mark in a cell becomes the
    ''' new-header character at the position where that mark appears in the old header. For example,
    ''' old header "ABC" with sequence "12" gives "12_", and the cell "A･C" becomes "1･_".
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim ret As DialogResult
        Dim kk1, kk2, ii, jj As Integer
        Dim new_header, old_header As String
        Dim cmbo_str As String

        ' The warning is shown only while nothing has been saved since Load. Cancelling closes
        ' Panel2 and goes to the reset at line1.
        If save_flg = False Then
            ret = MsgBox("この作業を続行すると表示されているデータが変更され、元に戻らなくなります。" + vbCrLf _
                                             + "未保存の場合この作業をキャンセルして再度実行することをお勧めします。続行しますか？" + vbCrLf + vbCrLf _
                                             + "※続行する場合は［はい］,続行せずキャンセルする場合は[キャンセル]をクリックしてください。", _
                                             MsgBoxStyle.OkCancel, Nothing)
            If ret = Windows.Forms.DialogResult.Cancel Then
                Panel2.Hide()
                GoTo line1
            End If

        End If
        Me.Cursor = Cursors.WaitCursor
        ' With no combo item chosen, the TextBox1 text is used. '･' is refused because it is the
        ' cell separator, and empty text turns every header character into '_'.
        If ComboBox1.SelectedIndex = -1 Then
            cmbo_str = RTrim(LTrim(TextBox1.Text))
            If InStr(cmbo_str, "･") = 0 Then
                GoTo line2
            Else
                MsgBox("マーク文字に'･'は使用しないでください。")
                GoTo line1
            End If
        End If

        cmbo_str = cmbo_text_sub(ComboBox1.SelectedIndex)
line2:
        ' Columns 0 and the last column are never changed, and a column is processed only if its
        ' row-0 cell is selected.
        For ii = 1 To DataGridView2.ColumnCount - 2
            If DataGridView2(ii, 0).Selected = True Then
                old_header = DataGridView2(ii, 0).Value
                new_header = cmbo_str.PadRight(Len(old_header), "_"c)
                new_header = new_header.Substring(0, Len(old_header))
                DataGridView2(ii, 0).Value = new_header

                For jj = 1 To DataGridView2.RowCount - 1
                    Dim input_str As String = DataGridView2(ii, jj).Value
                    kk1 = Len(input_str)
                    If kk1 >= 1 Then

                        Dim marks() As String = Split(input_str, "･")

                        Dim new_cell As String = ""

                        For kk2 = 0 To marks.Length - 1
                            Dim nn As String
                            nn = marks(kk2)
                            nn = RTrim(LTrim(nn))
                            ' A piece that is "(D)", "(B)" or empty (as in "A･･B") leaves the
                            ' whole cell unchanged.
                            If nn = "(D)" Or nn = "(B)" Or Len(nn) = 0 Then
                                new_cell = input_str
                                GoTo line1_saki
                            End If
                            ' Marks that are not found in the old header are dropped, so a cell
                            ' with no matching marks becomes empty.
                            If old_header.Contains(nn) Then
                                new_cell = new_cell + new_header.Substring(old_header.IndexOf(nn), 1) + "･"
                            End If
                        Next
                        '末尾の”･”は削除
                        If Len(new_cell) > 0 Then
                            If new_cell.Substring(Len(new_cell) - 1, 1) = "･" Then new_cell = new_cell.Substring(0, Len(new_cell) - 1)
                        End If
line1_saki:
                        DataGridView2(ii, jj).Value = new_cell

                    End If
                Next jj


            End If
            DataGridView2.Refresh()
        Next ii
        select_cancel()
        Panel2.Hide()
line1:
        ComboBox1.SelectedIndex = -1
        Me.Cursor = Cursors.Default
        TextBox1.Text = ""
    End Sub

    ''' <summary>
    ''' Deselects row-0 cells in columns 1 to ColumnCount-3, resets the combo and hides Panel2.
    ''' </summary>
    Private Sub select_cancel()
        Dim ii As Integer
        For ii = 1 To DataGridView2.ColumnCount - 3
            DataGridView2(ii, 0).Selected = False
        Next ii
        ComboBox1.SelectedIndex = -1
        Panel2.Hide()

    End Sub

    ''' <summary>
    ''' Panel1.Height is used as the spacing unit. A form of 800×600 with a Panel1 height of 40
    ''' gives a grid of 760×440.
    ''' </summary>
    Private Sub Form3_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        DataGridView2.Width = Me.Width - Panel1.Height
        DataGridView2.Height = Me.Height - Panel1.Height * 4

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Panel3.Hide()
        LinkLabel1.Show()

    End Sub

    Private Sub DataGridView2_ColumnAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView2.ColumnAdded
        ' Every column gets the same small weight, which keeps the sum of all fill weights well
        ' below the DataGridView limit of 65535 even when there are many columns.
        e.Column.FillWeight = 2
    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    ''' <summary>
    ''' Toggles the CSV options dialog. While it is shown, Panel1 stays disabled until FormClosing
    ''' re-enables it.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dialog3.Height = Dialog3.Button1.Top + (Dialog3.Button1.Height * 2.5)
        Dialog3.Left = Me.Left + Button3.Width

        If Dialog3.Visible = True Then
            Dialog3.Hide()
        Else

            ' The flags include SWP_NOSIZE but not SWP_NOMOVE, so the window is first moved to
            ' 0,0, and the Top and Left assignments that follow then place it.
            Call SetWindowPos(Dialog3.Handle.ToInt32(), HWND_TOPMOST, 0, 0, 0, 0, SWP_NOSIZE)
            Dialog3.Top = 40 + Me.Top
            Dialog3.Height = Dialog3.Button1.Top + (Dialog3.Button1.Height * 2.5)
            Dialog3.Left = Me.Left + Button3.Width

            Panel1.Enabled = False
            Dialog3.Show()
        End If

    End Sub

    ''' <summary>
    ''' Rewrites the ini file named in Form1.Label22 and stores the four Dialog3 checkboxes as "1"
    ''' or "0" in entries 9-12, keeping the other entries that were read.
    ''' </summary>
    Public Sub set_ini_file()
        Dim str(100) As String
        Dim ini_fname As String
        ini_fname = Form1.Label22.Text
        ' ファイルを開く 
        FileClose(1)
        FileOpen(1, ini_fname, OpenMode.Input)

        Dim i As Integer
        Dim ik As Integer
        ' Reads up to 101 fields. If EOF is hit at ik = 5, the decrement leaves ik = 4, which is
        ' the last index read. A full read leaves ik = 100.
        For ik = 0 To 100
            If EOF(1) = True Then
                Exit For
            Else
                ' 読み込む
                Input(1, str(ik))
            End If
        Next
        ik = ik - 1
        ' Entries past ik are not written back, so a file with fewer than 13 fields does not gain
        ' these settings.
        For i = 9 To 12
            str(i) = "1"
        Next
        If Dialog3.CheckBox1.Checked = False Then str(9) = "0"
        If Dialog3.CheckBox2.Checked = False Then str(10) = "0"
        If Dialog3.CheckBox3.Checked = False Then str(11) = "0"
        If Dialog3.CheckBox4.Checked = False Then str(12) = "0"
        ' ファイルを閉じる 
        FileClose(1)
        FileOpen(1, ini_fname, OpenMode.Output)

        For i = 0 To ik
            Print(1, str(i) + vbCrLf)
        Next
        FileClose()
        Dialog3.Visible = False

    End Sub
    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint

    End Sub

    ''' <summary>
    ''' Passes Form1's Label34 text to Dialog5, and turns off Dialog5's link when the grid has more
    ''' than the header row and one data row.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click


        Dialog5.Label1.Text = Form1.Label34.Text

        If DataGridView2.RowCount > 2 Then
            Dialog5.LinkLabel1.Text = "   "
            Dialog5.LinkLabel1.Enabled = False
        End If
        dialog5_open()
    End Sub

    ''' <summary>
    ''' Opens Dialog5 automatically when its label was set to "save" or "read" before this form was
    ''' shown.
    ''' </summary>
    Private Sub Form3_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If Dialog5.Label1.Text = "save" Or Dialog5.Label1.Text = "read" Then
            dialog5_open()
        End If
    End Sub

    ''' <summary>
    ''' Toggles Dialog5 as a topmost window. With Left 100 and Button1.Width 80, the dialog appears
    ''' at 300.
    ''' </summary>
    Private Sub dialog5_open()
        If Dialog5.Visible = True Then
            Dialog5.Hide()
        Else
            Call SetWindowPos(Dialog5.Handle.ToInt32(), HWND_TOPMOST, 0, 0, 0, 0, SWP_NOSIZE)
            Dialog5.Top = 60 + Me.Top
            Dialog5.Left = Me.Left + Button1.Width * 2.5
            Panel1.Enabled = False
            Dialog5.Show()
        End If

    End Sub


End Class
