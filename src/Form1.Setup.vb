Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only read in ini_, where it is combined with siyou to decide whether Dialog2 is shown.
    ''' </summary>
    Dim sp_siyou As Boolean
    ''' <summary>
    ''' ini_ starts this as True, and ninsyou sets it to False only when the key line passes its
    ''' check sum. While it is True, ini_ shows Dialog2 and keeps Label14 visible.
    ''' </summary>
    Public siyou As Boolean

    Private mark_kosu As Integer
    Private program_data_folder As String

    ''' <summary>
    ''' When True, closing the form asks Yes/No/Cancel about saving instead of the plain
    ''' confirmation. ini_ resets it to False.
    ''' </summary>
    Public cng_flg As Boolean
    ''' <summary>
    ''' Output folder. ini_ sets it to the first unused projectNNNNN folder, Button7 replaces it,
    ''' and set_u_folder builds the CSV name inside it.
    ''' </summary>
    Private tmp_folder As String
    Private tmp_file_name As String
    ''' <summary>
    ''' Set by the Yes answer in Form1_FormClosing before Form3.save_data runs; a later close with
    ''' cng_flg False then ends the whole process.
    ''' </summary>
    Public save_end_flg As Boolean
    Public mark_char As String
    ''' <summary>
    ''' Stored apart from the text and not forced to equal Len(mark_char): it comes from slot 22 of
    ''' the settings file or from TextBox9.
    ''' </summary>
    Public mark_char_len As Integer
    Private form_width As Integer
    Private form_height As Integer
    ''' <summary>
    ''' Lets set_u_folder pick a file name once; ini_ clears it so the next call picks again.
    ''' </summary>
    Private pass_set_u_folder As Boolean
    ''' <summary>
    ''' Current directory when ini_ runs. Its first character is used as the drive letter, and data
    ''' files are copied from it.
    ''' </summary>
    Private def_drv As String

    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents 読取データ保存WToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label


    ''' <summary>
    ''' Writes Form3.DataGridView2 to tmp_file_name as comma-separated text: a header line, then one
    ''' line per grid row. Any error jumps to the handler, which only resets error handling, so a
    ''' failed write ends quietly.
    ''' </summary>
    Private Sub tmp_save_data()
        Dim k, m As Integer
        Dim dat1, dat2 As String

        On Error GoTo errorhandler

        FileClose()
        ' Dir returns "" when the folder is missing, so the folder is created before the file is
        ' opened in it.
        If Dir(tmp_folder, FileAttribute.Directory) = "" Then
            IO.Directory.CreateDirectory(tmp_folder)
        End If
        ' Output mode replaces any existing file. tmp_file_name is set by set_u_folder; if it is
        ' still empty the open fails and the handler exits.
        FileOpen(1, tmp_file_name, OpenMode.Output)

        dat1 = Now.ToString
        ' Str puts a leading space before each count, so a 3 by 5 grid gives a header such as
        ' "<time>, 3, 5,<tag>".
        Print(1, dat1 & "," & Str(Form3.DataGridView2.ColumnCount) & "," & Str(Form3.DataGridView2.RowCount) & ",rakurakumarksheet" & vbCrLf)
        For k = 0 To Form3.DataGridView2.RowCount - 1
            For m = 0 To Form3.DataGridView2.ColumnCount - 2
                dat2 = Form3.DataGridView2.Item(m, k).Value
                Print(1, dat2 & ",")
            Next m
            ' The last column is written separately so the line ends with CrLf instead of a
            ' trailing comma.
            m = Form3.DataGridView2.ColumnCount - 1
            dat1 = Form3.DataGridView2.Item(m, k).Value
            ' An empty last cell is written as a single space.
            If Len(dat1) = 0 Then
                dat1 = " "
            End If
            Print(1, dat1 & vbCrLf)
        Next k
        FileClose()
        Exit Sub
errorhandler:
        On Error GoTo 0
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close attempt, including ones the prompts below cancel.
        tmp_save_data()
        FileClose()
        On Error GoTo 0

        Dim reply As DialogResult
        Dim s1 As String

        s1 = "読み取ったファイルの情報を保存してから終了しますか？" + vbCrLf + vbCrLf + "(「はい」=保存し終了，「いいえ」=保存せず終了，「キャンセル」=終了しない)"
        ' With unsaved changes, Cancel keeps the form open, No closes it, and Yes cancels this
        ' close, sets save_end_flg and hands the save to Form3.
        If cng_flg Then
            reply = MessageBox.Show(s1, "変更が未保存です", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If reply = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
            ElseIf reply = Windows.Forms.DialogResult.No Then
                e.Cancel = False
            Else
                e.Cancel = True
                save_end_flg = True
                Form3.Show()
                Form3.save_data()
            End If
            ' Leaving here skips the plain "close?" confirmation below.
            Exit Sub
        End If
        ' After a save started from the prompt, the other forms are closed and End stops the
        ' process at once, so no confirmation is shown.
        If save_end_flg Then
            Form3.Close()
            Form2.Close()
            Me.Close()
            End
        End If
        reply = MessageBox.Show("終了しますか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If reply = Windows.Forms.DialogResult.Yes Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If

    End Sub
    Private Sub save_data()
        Form3.Show()
    End Sub


    ''' <summary>
    ''' Checks a 9-character key line. Digit k of the first six picks table entry ninsyou0(k, digit
    ''' + 1), so a "3" picks column 4. The picked digits form s2, and the weighted sum of cng(k)
    ''' times each picked digit must be 777 or 888 for the key to be accepted.
    ''' </summary>
    Private Sub ninsyou(ByVal ninsyou_line As String)
        Dim s1, s2 As String
        Dim k, ks, sw, ninsyou0(,), cng(6) As Integer
        Dim ninsyou_no(6) As Object

        ' Bounds 0 to 10 in both directions; only rows 1 to 6 and columns 1 to 10 are filled, and
        ' index 0 is never read.
        ReDim ninsyou0(10, 10)
        cng(1) = 15
        cng(2) = 22
        cng(3) = 73
        cng(4) = 18
        cng(5) = 68
        cng(6) = 11
        ninsyou0(1, 1) = 1
        ninsyou0(2, 1) = 9
        ninsyou0(3, 1) = 5
        ninsyou0(4, 1) = 3
        ninsyou0(5, 1) = 9
        ninsyou0(6, 1) = 8
        ninsyou0(1, 2) = 6
        ninsyou0(2, 2) = 6
        ninsyou0(3, 2) = 4
        ninsyou0(4, 2) = 1
        ninsyou0(5, 2) = 5
        ninsyou0(6, 2) = 0
        ninsyou0(1, 3) = 2
        ninsyou0(2, 3) = 8
        ninsyou0(3, 3) = 3
        ninsyou0(4, 3) = 6
        ninsyou0(5, 3) = 0
        ninsyou0(6, 3) = 7
        ninsyou0(1, 4) = 4
        ninsyou0(2, 4) = 4
        ninsyou0(3, 4) = 6
        ninsyou0(4, 4) = 9
        ninsyou0(5, 4) = 1
        ninsyou0(6, 4) = 2
        ninsyou0(1, 5) = 3
        ninsyou0(2, 5) = 1
        ninsyou0(3, 5) = 2
        ninsyou0(4, 5) = 7
        ninsyou0(5, 5) = 3
        ninsyou0(6, 5) = 3
        ninsyou0(1, 6) = 7
        ninsyou0(2, 6) = 7
        ninsyou0(3, 6) = 9
        ninsyou0(4, 6) = 4
        ninsyou0(5, 6) = 7
        ninsyou0(6, 6) = 9
        ninsyou0(1, 7) = 9
        ninsyou0(2, 7) = 5
        ninsyou0(3, 7) = 8
        ninsyou0(4, 7) = 0
        ninsyou0(5, 7) = 4
        ninsyou0(6, 7) = 4
        ninsyou0(1, 8) = 5
        ninsyou0(2, 8) = 2
        ninsyou0(3, 8) = 0
        ninsyou0(4, 8) = 2
        ninsyou0(5, 8) = 6
        ninsyou0(6, 8) = 1
        ninsyou0(1, 9) = 8
        ninsyou0(2, 9) = 3
        ninsyou0(3, 9) = 1
        ninsyou0(4, 9) = 5
        ninsyou0(5, 9) = 2
        ninsyou0(6, 9) = 5
        ninsyou0(1, 10) = 0
        ninsyou0(2, 10) = 0
        ninsyou0(3, 10) = 7
        ninsyou0(4, 10) = 8
        ninsyou0(5, 10) = 8
        ninsyou0(6, 10) = 6
        s1 = ninsyou_line
        ' Any other length leaves the program in trial state without looking at the digits.
        If Len(s1) <> 9 Then
            siyou = True
            Exit Sub
        End If
        s1 = s1.Substring(0, 6)
        s2 = ""
        For k = 1 To 6
            ' Val of a non-digit gives 0, so it picks column 1. RTrim(LTrim(Str(...))) strips the
            ' leading space Str adds.
            s2 = s2 & RTrim(LTrim(Str(ninsyou0(k, Val(s1.Substring(k - 1, 1)) + 1))))
        Next k
        For k = 1 To 6
            ks = Val(s1.Substring(k - 1, 1))
            ninsyou_no(k) = RTrim(LTrim(Str(ninsyou0(k, ks + 1))))
        Next k
        sw = 0
        For k = 1 To 6
            ' ninsyou_no holds strings in Object slots; the multiplication converts each back to a
            ' number.
            sw = sw + cng(k) * ninsyou_no(k)

        Next k
        ' On success the entry controls in Dialog2 are locked, the derived digits and the full
        ' line are shown, and Label14 is hidden.
        If sw = 777 Or sw = 888 Then
            siyou = False
            Dialog2.TextBox1.Text = s2
            Dialog2.Label4.Text = "お問い合わせ番号：" + ninsyou_line + vbCrLf + " (この番号はライセンスキー再発行時に必要です)"
            Dialog2.TextBox1.Enabled = False
            Dialog2.Button2.Enabled = False
            Dialog2.Label3.Text = "認証済みです"
            Dialog2.Label2.Text = ""
            Label14.Visible = False

        Else
            Dialog2.Label4.Text = ""
            siyou = True
        End If

    End Sub


    ''' <summary>
    ''' Resets the form, picks a new output folder, and copies newer data files from the current
    ''' directory into the program data folder. It then creates or reads the settings file, applies
    ''' it to the controls, writes it back, shows Dialog2 in trial state and starts Timer1. Any
    ''' error without a local handler reaches errorhandler, which ends the process.
    ''' </summary>
    Public Sub ini_()
        Dim k, q1 As Integer
        Dim s1, s4, s, s9 As String


        On Error GoTo errorhandler

        Form4.resize_flg = False
        Form4.PictureBox1.Image = Nothing
        tate_su_0 = 34
        yoko_su_0 = 74
        pass_set_u_folder = False
        mark_sheet_no = 0
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        ListBox3.Items.Clear()
        ListBox4.Items.Clear()
        def_drv = CurDir()
        program_data_folder = def_drv.Substring(0, 1) + ":\easymarksheet"
        Dialog5.Label1.Text = program_data_folder
        Label34.Text = program_data_folder
        ' Dir returns the folder's own name when it exists; any other result creates it.
        If Dir(program_data_folder, FileAttribute.Directory) <> "easymarksheet" Then
            IO.Directory.CreateDirectory(program_data_folder)
        End If
        Dim x As Integer
        s = program_data_folder.Substring(Len(program_data_folder) - 1, 1)
        If s <> "\" Then
            s = program_data_folder & "\"
        Else
            s = program_data_folder
        End If

        ' Zero padding keeps the last five characters, so x = 7 gives "project00007". The loop
        ' stops at the first number with no folder.
        x = 1
        Do While True
            s1 = "00000" + RTrim(LTrim(Str(x)))
            s1 = s1.Substring(Len(s1) - 5, 5)
            s1 = s & "project" & s1
            If Dir(s1, FileAttribute.Directory) = "" Then
                TextBox6.Text = s1
                Exit Do
            End If
            x = x + 1
        Loop
        tmp_folder = s1

        siyou = True
        Label14.Visible = True

        save_end_flg = False
        form_height = 332
        form_width = 470

        s9 = ""
        q1 = 1

        Form3.close_flg = True
        Form3.Close()
        Form3.close_flg = False
        Form3.DataGridView2.Refresh()
        Form3.DataGridView2.RowCount = 2


        Form3.DataGridView2.ReadOnly = True

        cng_flg = False

        Dim wchk As Boolean
        Dim read_flg As Boolean

        wchk = False
        read_flg = False

        ' For each suffix 01 to 86, s4 is the copy in the current directory and s1 the copy in the
        ' program data folder. When both exist, the first value of each file is compared. When
        ' only s4 exists, it is copied to s1.
        For k = 1 To 86
            s1 = "00" + RTrim(LTrim(Str(k)))
            s1 = s1.Substring(Len(s1) - 2, 2)
            s4 = def_drv + "\org_mark_sheet_data_00" + s1 + ".txt"
            s1 = program_data_folder & "\mark_sheet_data_00" & s1 & ".txt"
            If System.IO.File.Exists(s1) Then
                If System.IO.File.Exists(s4) Then
                    On Error GoTo 0
                    On Error GoTo errorhandler4
                    FileClose()
                    FileOpen(1, s1, OpenMode.Input)
                    FileOpen(2, s4, OpenMode.Input)
                    ' If reading either first value fails, the target's value counts as "0". The
                    ' run ends with a fatal message when the source's value also reads as 0.
                    Input(2, s)
                    Input(1, s9)
                    GoTo errorhandler5
errorhandler4:
                    s9 = "0"
                    If Val(s) = 0 Then
                        FileClose()
                        GoTo errorhandler2
                    End If
                    ' Resume clears the error state so errorhandler can be re-armed at the label.
                    Resume errorhandler5
errorhandler5:
                    On Error GoTo errorhandler
                    ' The source overwrites the target only when its first value is larger, for
                    ' example 12 over 9; equal values keep the target.
                    If Val(s) > Val(s9) Then
                        FileClose(1)
                        FileOpen(1, s1, OpenMode.Output)
                        Print(1, s & vbCrLf)
                        Do While True
                            If EOF(2) Then
                                FileClose(1)
                                FileClose(2)
                                Exit Do
                            End If
                            ' Input splits on commas, so a source line with commas is written back
                            ' as several lines.
                            Input(2, s9)
                            Print(1, s9 & vbCrLf)
                        Loop
                    Else
                        FileClose(1)
                        FileClose(2)
                    End If
                Else
                    FileClose(1)
                    FileClose(2)
                End If
            Else
                If System.IO.File.Exists(s4) Then
                    FileClose()
                    FileOpen(1, s1, OpenMode.Output)
                    FileOpen(2, s4, OpenMode.Input)
                    Do While True
                        If EOF(2) Then
                            FileClose(1)
                            FileClose(2)
                            Exit Do
                        End If
                        Input(2, s9)
                        Print(1, s9 & vbCrLf)
                    Loop
                End If
            End If
        Next k

        dialog3_checkbox_cng = False
        s1 = program_data_folder + "\mark_sheet_data_0000.txt"
        ' Dir returns the file name only when the file exists. The text lines written next split
        ' into 9 lines (slots 0 to 8), so the values after them land in slots 9 to 22, the layout
        ' chk_box_cng rewrites.
        If Dir(s1, FileAttribute.Normal) <> "mark_sheet_data_0000.txt" Then
            FileOpen(2, s1, OpenMode.Output)
            s9 = "Easy! Mark Sheet. [Ver" + My.Application.Info.Version.ToString + "]" + vbCrLf
            Print(2, s9)
            s9 = "-----------------------------------------------" + vbCrLf
            Print(2, s9)
            s9 = "次の数値は本ソフトウェア動作に必要なパラメータ類で、" + vbCrLf + "所定の規則にしたがって記述されています。" + vbCrLf
            Print(2, s9)
            s9 = "このファイルを削除したり、内容を書き換えるとライセンスは解除され、ふたたびライセンスキーを入力するまで試用版になります。" + vbCrLf
            Print(2, s9)
            s9 = "ファイル破損などに備えてお知らせ済みのライセンスキーは別の場所に記録しておいてください。" + vbCrLf
            Print(2, s9)
            s9 = "-----------------------------------------------" + vbCrLf
            Print(2, s9)
            s9 = "----------------現在は試用モードです-----------" + vbCrLf
            Print(2, s9)
            s9 = "-----------------------------------------------" + vbCrLf
            Print(2, s9)
            s9 = "1" + vbCrLf
            Print(2, s9)
            Print(2, s9)
            Print(2, s9)
            Print(2, s9)
            Print(2, s9)
            For k = 0 To 4
                Print(2, "0" + vbCrLf)
            Next k
            Print(2, "(W)" + vbCrLf)
            Print(2, "(B)" + vbCrLf)
            mark_char = "1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZ"
            mark_char_len = Len(mark_char)
            Print(2, mark_char + vbCrLf)
            ' Str writes the length with a leading space, such as " 36"; Val reads it back
            ' unchanged.
            Print(2, Str(mark_char_len) + vbCrLf)
            FileClose()
        End If
        ' Skips the fatal block so reading starts at errorhandler3.
        GoTo errorhandler3
errorhandler2:
        MsgBox("続行できません。：ファイルがないかこわれています(0004)。")
        FileClose()
        Me.Close()
        End
errorhandler3:

        FileOpen(2, program_data_folder & "\mark_sheet_data_0000.txt", OpenMode.Input)
        Label22.Text = program_data_folder & "\mark_sheet_data_0000.txt"
        ' Reading 8 fields leaves s9 holding slot 7, the line checked as a license key.
        For k = 0 To 7
            Input(2, s9)
        Next k

        siyou = True
        ' Only a line longer than 8 characters whose first four characters read as a positive
        ' number reaches ninsyou, which then also requires exactly 9 characters.
        If Len(s9) > 8 Then
            If (Val(s9.Substring(0, 4))) > 0 Then
                ninsyou(s9)
            End If
        Else
            siyou = True
        End If


        Dim flg_index As Integer
        ' Maps a stored "0" or "1" to False or True. Any other number in slots 9 to 18 indexes
        ' outside the array, and the error reaches the fatal handler.
        Dim flg_dat(1) As Boolean


        flg_dat(0) = False
        flg_dat(1) = True
        mark_char = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        mark_char_len = Len(mark_char)
        s9 = ""
        dialog3_checkbox_cng = False
        ' k = 0 reads slot 8 and ignores it; k = 1 to 14 map to slots 9 to 22. At end of file,
        ' missing values become "0", except slot 21, which takes the default mark text.
        For k = 0 To 14
            If Not EOF(2) Then
                Input(2, s9)
            Else
                If k <> 13 Then
                    s9 = "0"
                Else
                    s9 = mark_char
                End If
            End If
            If s9 = "" Then
                s9 = "0"
            End If
            flg_index = Val(s9)
            Select Case k
                Case 1
                    Dialog3.CheckBox1.Checked = flg_dat(flg_index)
                Case 2
                    Dialog3.CheckBox2.Checked = flg_dat(flg_index)
                Case 3
                    Dialog3.CheckBox3.Checked = flg_dat(flg_index)
                Case 4
                    Dialog3.CheckBox4.Checked = flg_dat(flg_index)
                Case 5
                    CheckBox1.Checked = flg_dat(flg_index)
                Case 6
                    CheckBox2.Checked = flg_dat(flg_index)
                Case 7
                    CheckBox3.Checked = flg_dat(flg_index)
                Case 8
                    CheckBox4.Checked = flg_dat(flg_index)
                Case 9
                    CheckBox5.Checked = flg_dat(flg_index)
                Case 10
                    CheckBox6.Checked = flg_dat(flg_index)
                Case 11
                    Label24.Text = s9
                    CheckBox5.Text = "複数マーク：" + "「" + s9 + "」" + "と表記"
                Case 12
                    Label26.Text = s9
                    CheckBox6.Text = "無マーク：" + "「" + s9 + "」" + "と表記"
                Case 13
                    If Len(s9) < 1 Then
                        s9 = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                    End If
                    mark_char = s9
                    Label32.Text = s9
                Case 14
                    mark_char_len = Val(s9)
                    ' A zero, negative or unreadable length falls back to the actual text length.
                    If mark_char_len < 1 Then
                        mark_char_len = Len(mark_char)
                    End If
            End Select
        Next k


        If Not CheckBox6.Checked Then
            CheckBox6.Text = "無マーク：(設定なし)"
        Else
            CheckBox6.Text = "無マーク：" + "「" + Label26.Text + "」" + "と表記"
        End If

        If Not CheckBox5.Checked Then
            CheckBox5.Text = "複数マーク：(設定なし)"
        Else
            CheckBox5.Text = "複数マーク：" + "「" + Label24.Text + "」" + "と表記"
        End If

        If Not CheckBox6.Checked And Not CheckBox5.Checked Then
            Button5.Enabled = False
        Else
            Button5.Enabled = True
        End If
        dialog3_checkbox_cng = True
        Label32.Text = mark_char
        Label33.Text = mark_char_len
        ' chk_box_cng returns at once while ini_flg is True, and ini_flg is cleared only at the
        ' end of this method, so this write happens only if it was already False.
        chk_box_cng()
        If siyou Or sp_siyou Then
            ' The literals match HWND_TOPMOST with SWP_NOSIZE, and HWND_NOTOPMOST with 67 = 1 + 2
            ' + 64 (no size, no move, show).
            SetWindowPos(Dialog2.Handle.ToInt32, -1, 0, 0, 0, 0, 1)
            SetWindowPos(Me.Handle.ToInt32, -2, 0, 0, 0, 0, 67)
            ' Mono never gives mouse input to a form first shown disabled: at the start,
            ' Form1_Shown disables it instead.
            If Not ini_flg Then Me.Enabled = False
            ' Places Dialog2's top-left corner at the center of this form.
            Dialog2.Left = Me.Left + Me.Width / 2
            Dialog2.Top = Me.Top + Me.Height / 2
            Dialog2.Show()
        End If


        FileClose()

        yoko_su = yoko_su_0
        tate_su = tate_su_0
        ' Only entries 1 to 2000 are cleared; index 0 is left as it was.
        For k = 1 To 2000
            mark_x(k) = 0
            mark_y(k) = 0
            groupe_(k) = 0
        Next k

        mark_kosu = 0
        読取データ保存WToolStripMenuItem.Enabled = False
        Button6.Enabled = False
        dialog3_checkbox_cng = True
        GoTo errorcheck
errorhandler:
        MsgBox("続行できません。：初期化作業でエラーです。")
        FileClose()
        Me.Close()
        End
errorcheck:
        FileClose()
        ' Timer1_Tick disables the timer on its first tick, so it hides PictureBox1 and re-enables
        ' the buttons once.
        Timer1.Enabled = True
        ini_flg = False
    End Sub

    ''' <summary>
    ''' Picks the first MarksheetDataNNNN.csv not yet in tmp_folder, with four-digit padding so 12
    ''' gives "0012". It does not create the folder; tmp_save_data does that.
    ''' </summary>
    Private Sub set_u_folder()
        Dim tmp_file_namex As String
        Dim filex As Integer

        If pass_set_u_folder Then
            Exit Sub
        End If
        filex = 1
        Do While True
            tmp_file_namex = "0000" + RTrim(LTrim(Str(filex)))
            tmp_file_namex = tmp_file_namex.Substring(Len(tmp_file_namex) - 4, 4)
            tmp_file_namex = tmp_folder & "\MarksheetData" & tmp_file_namex & ".csv"

            If Dir(tmp_file_namex, FileAttribute.Normal) = "" Then
                tmp_file_name = tmp_file_namex
                Exit Do
            End If
            filex = filex + 1
        Loop
        TextBox6.Text = tmp_folder
        tmp_file_name = tmp_file_namex
        pass_set_u_folder = True

    End Sub
End Class
