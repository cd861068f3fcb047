' Runs the option and result-browsing controls of the main form. Selecting an entry in ListBox1 or
' ListBox2 loads the matching image into Form4's picture box, and the two lists clear each other's
' selection. Option changes (this form's checkboxes, Dialog3's checkboxes, the two header words
' edited through Dialog4, the output folder, and the mark string edited in Panel2) set
' dialog3_checkbox_cng and then call chk_box_cng. That routine rereads the settings file named in
' Label22, overwrites fixed slots with the current values and writes the file back. SetWindowPos
' from user32 sets the z-order of the dialogs opened here.
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These are the Win32 SetWindowPos values. They are declared Short and widen to Integer when
    ''' passed to the Declare below.
    ''' </summary>
    Private Const HWND_NOTOPMOST As Short = -2
    Private Const HWND_TOPMOST As Short = -1
    Private Const SWP_NOSIZE As Short = &H1S
    Private Const SWP_NOMOVE As Short = &H2S
    Private Const SWP_SHOWWINDOW As Short = &H40S
    Private Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Integer, _
     ByVal hWndInsertAfter As Integer, _
       ByVal X As Integer, _
       ByVal Y As Integer, _
       ByVal cx As Integer, _
       ByVal cy As Integer, _
       ByVal wFlags As Integer _
   ) As Integer

    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents ListBox4 As System.Windows.Forms.ListBox

    ''' <summary>
    ''' ListBox3 runs parallel to ListBox2, so the same index gives the image path for the chosen
    ''' entry. Any error, such as Form4 not being loaded or the file being missing, jumps to the
    ''' label and exits without a message.
    ''' </summary>
    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
        Dim tmp As String

        On Error GoTo Form4_not_loaded

        If ListBox2.SelectedItems.Count > 0 Then
            ' Clearing ListBox1 runs its SelectedIndexChanged with nothing selected, and that
            ' handler sets Form4.Label2 visible. This handler hides Label2 again further down when
            ' Form4 is visible.
            ListBox1.ClearSelected()

            If Form4.Visible Then
                ' Takes the panel width less 1.2 scrollbar widths. For example, a panel of 1000
                ' with a scrollbar of 17 gives 1000 - 20.4 = 979.6, which is stored as 980.
                Form4.PictureBox1.Width = Form4.Panel1.Width - Form4.VScrollBar1.Width * 1.2 'スクロールバーの幅を除く
                ' A width of 980 divided by √2 gives about 693.
                Form4.PictureBox1.Height = Form4.PictureBox1.Width / Sqrt(2.0#)  'A4なので
                Form4.PictureBox1.Top = 0
                Form4.PictureBox1.Left = 0
                ' The integer 1 is converted implicitly to the text "1".
                Form4.Label3.Text = 1
                Form4.Label1.Text = ""

                tmp = ListBox3.Items(ListBox2.SelectedIndex)
                '並び替え検索で、実ファイルが無し==> /////　を入れておいた
                If tmp = "/////" Then
                    ' Falls back to ListBox2's own item as the image path and shows a notice in
                    ' Label1.
                    tmp = ListBox2.Items(ListBox2.SelectedIndex)
                    Form4.Label1.Text = "読取結果画像は保存されていません"
                End If
                ' FromFile keeps the file open until the Bitmap is disposed, so the previous image
                ' is released before the new one is loaded.
                If Form4.PictureBox1.Image IsNot Nothing Then Form4.PictureBox1.Image.Dispose()
                ' Backslashes are swapped for the platform separator. On Windows the path is
                ' unchanged.
                Form4.PictureBox1.Image = Bitmap.FromFile(tmp.Replace("\", IO.Path.DirectorySeparatorChar))
                Form4.Label2.Visible = False
                Form4.Panel1.Visible = True
                Form4.Button1.Enabled = False
                Form4.Button2.Enabled = True
                Form4.HScrollBar1.Visible = False
                Form4.VScrollBar1.Visible = False
                Form4.VScrollBar1.Value = Form4.VScrollBar1.Minimum
                Form4.HScrollBar1.Value = Form4.HScrollBar1.Minimum
            End If
        Else
            ' This runs even when Form4 is hidden.
            Form4.Label2.Visible = True
        End If
        Exit Sub
Form4_not_loaded:
        Exit Sub
    End Sub

    Private Sub ListBox1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
        ' ListBox4 is indexed in step with ListBox1, so the entry shown is the one at the
        ' double-clicked position.
        If ListBox1.SelectedIndex >= 0 Then MsgBox(ListBox4.Items(ListBox1.SelectedIndex))

    End Sub

    ''' <summary>
    ''' Works like the ListBox2 handler, except that ListBox1's items are used directly as image
    ''' paths and have no "/////" fallback.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        On Error GoTo Form4_not_loaded

        If ListBox1.SelectedItems.Count > 0 Then
            ListBox2.ClearSelected()
            If Form4.Visible Then
                Form4.PictureBox1.Width = Form4.Panel1.Width - Form4.VScrollBar1.Width * 1.2 'スクロールバーの幅を除く
                Form4.PictureBox1.Height = Form4.PictureBox1.Width / Sqrt(2.0#)  'A4なので
                Form4.Label3.Text = 1
                Form4.PictureBox1.Top = 0
                Form4.PictureBox1.Left = 0

                If Form4.PictureBox1.Image IsNot Nothing Then Form4.PictureBox1.Image.Dispose()
                Form4.PictureBox1.Image = Bitmap.FromFile(ListBox1.Items(ListBox1.SelectedIndex))
                Form4.Label2.Visible = False
                Form4.Panel1.Visible = True
                Form4.Button1.Enabled = False
                Form4.Button2.Enabled = True
                Form4.HScrollBar1.Visible = False
                Form4.VScrollBar1.Visible = False
                ' Repaints ListBox2 after its selection was cleared above.
                ListBox2.Refresh()
                Form4.VScrollBar1.Value = Form4.VScrollBar1.Minimum
                Form4.HScrollBar1.Value = Form4.HScrollBar1.Minimum
            End If

        Else
            Form4.Label2.Visible = True
        End If
        Exit Sub
Form4_not_loaded:
        Exit Sub
    End Sub
    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk


    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The form stays disabled until the help box is closed. The text explains the threshold
        ' range 10–90 that TextBox7_LostFocus enforces.
        Me.Enabled = False
        MsgBox("◆「塗った」と判定する濃さを指定します。この値が０％のときには(例えば黒のマーカーペンで）真っ黒に塗らないと「塗った」と判定されません。" & vbCrLf & _
            "　この値が１００％のときには用紙の地色と同じ色（つまり塗っていないとき)でも「塗った」と判定します。" & vbCrLf & vbCrLf & _
            "◆従って、薄く塗ったマークを読み取らせたいときにこの値を大きくして下さい。(入力範囲10～90)" & vbLf & vbLf & _
            "　ただしこの値が大きい時、次のようなことが起こり得ます。" & vbLf & vbLf & _
            "①用紙がきれいでない（ノイズや地色がある）場合に、塗っていないマークを「塗った」と認識することがあります。" & vbLf & vbLf & _
            "②楕円の中の文字や数字が濃い色の大きなサイズで書かれている場合に、塗っていないマークを「塗った」と認識することがあります。", , _
            "しきい値レベルについての説明")
        Me.Enabled = True
    End Sub

    Private Sub TextBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.GotFocus
        ' txt7_scope stays True from focus or editing until the box loses focus.
        txt7_scope = True


    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' Only characters 0–9 (codes 48–57) and Backspace get through; every other keystroke is
        ' discarded.
        If (e.KeyChar < Chr(48) Or e.KeyChar > Chr(57)) And e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.LostFocus
        Dim threshold As Integer
        txt7_scope = False

        ' Val gives 0 for empty text, so an empty box fails the 10–90 check.
        threshold = Val(TextBox7.Text)
        If threshold < 10 Or threshold > 90 Then
            MsgBox("読み取りパラメーター（しきい値）が規定範囲にありません。修正して下さい。")
            ' The settings panel is opened if it is hidden. Button4's caption records its state,
            ' and the form is widened to fit: a GroupBox2 of width 300 gives 460 + 330 = 790.
            If Button4.Text = "設定パネル表示" Then '設定パネルが隠されている場合
                Button4.Text = "設定パネル消す"
                GroupBox2.Visible = True
                Me.Width = 460 + GroupBox2.Width * 1.1
            End If
        End If
    End Sub
    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        txt7_scope = True
    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim res As DialogResult


        ' TextBox8 and TextBox9 receive the current folder and Label33 before the folder dialog
        ' opens.
        TextBox8.Text = TextBox6.Text
        TextBox9.Text = Label33.Text
        res = FolderBrowserDialog1.ShowDialog
        If res = DialogResult.Cancel Then
            ' On Cancel, the last folder stored in tmp_folder is put back into TextBox6.
            TextBox6.Text = tmp_folder
        Else
            tmp_folder = FolderBrowserDialog1.SelectedPath
            TextBox6.Text = tmp_folder
        End If
        dialog3_checkbox_cng = True
        Call chk_box_cng()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        '        自動画面遷移
        PictureBox1.Visible = False
        ' Disabling the timer on its first tick makes it fire only once. DoEvents lets the hidden
        ' picture box repaint before the buttons are enabled.
        Timer1.Enabled = False
        Application.DoEvents()
        Button1.Enabled = True
        Button3.Enabled = True
        Button4.Enabled = True
        Button6.Enabled = True

    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Me.Enabled = False
        ' Explains the fill-ratio setting and its input range of 30–80.
        MsgBox("◆「塗った」と判定するための、楕円の面積に対する塗りつぶし面積の割合を指定します。" & vbCrLf & vbCrLf & _
               "　この値が１００％のときには隙間なく完全に塗りつぶした楕円のみ「塗った」と判定されます。" & vbCrLf & vbCrLf & _
               "　この値が０％のときには塗らなくても「塗った」と判定します。" & vbCrLf & vbCrLf & _
                "◆従って、雑に塗った（塗ムラの多い）マークを読み取らせたいときにこの値を小さくして下さい。(入力範囲30～80)" & vbLf & vbLf & _
                "　ただしこの値が大き過ぎる時、「塗ったのに塗っていない。」ということが起こり得ます。" & vbLf & vbLf & _
                "　またこの値が小さすぎる時には、楕円内の文字が大きいと「塗っていないのに塗った」と判定されたり、消し残しを「塗ったと判定」することがあります。" & vbLf & vbLf & _
                "◆鉛筆(特に芯の細い鉛筆)の場合、まんべんなく塗りつぶしたとしても細かい塗ムラが必ず生じるので、この値の規定値は５０％としてあります。", , _
            "塗判定割合についての説明")
        Me.Enabled = True

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call read_multi_img()
    End Sub

    ''' <summary>
    ''' Dialog4 edits the two header words held in Label24 and Label26.
    ''' </summary>
    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Dim res As DialogResult

        ' SWP_NOSIZE alone keeps the size but not the position, so the dialog is made topmost and
        ' moved to (0,0).
        SetWindowPos(Dialog4.Handle.ToInt32, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOSIZE)
        ' This form drops out of the topmost band without moving or resizing. SWP_SHOWWINDOW keeps
        ' it shown.
        SetWindowPos(Me.Handle.ToInt32, HWND_NOTOPMOST, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE Or SWP_SHOWWINDOW)

        Dialog4.TextBox1.Text = Label24.Text
        Dialog4.TextBox2.Text = Label26.Text
        Dialog4.TextBox1.Focus()

        ' Cancel leaves Label24 and Label26 unchanged; only OK copies the edits back, rebuilds the
        ' captions of CheckBox5 and CheckBox6, and saves the settings.
        res = Dialog4.ShowDialog
        If res = DialogResult.OK Then
            Label24.Text = Dialog4.TextBox1.Text
            Label26.Text = Dialog4.TextBox2.Text
            CheckBox5.Text = "複数マーク：「" + Label24.Text + "」と表記"
            CheckBox6.Text = "無マーク：「" + Label26.Text + "」と表記"
            dialog3_checkbox_cng = True
            Call chk_box_cng()
        End If
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim new_mark_char As String
        Dim wk_len As Integer

        ' Val gives 0 for an empty or non-numeric TextBox9.
        wk_len = Val(TextBox9.Text)
        new_mark_char = mark_char
        'ComboBox1とTextBox8は二者択一
        If ComboBox1.SelectedIndex = -1 Then
            new_mark_char = TextBox8.Text
        Else
            new_mark_char = ComboBox1.SelectedItem
        End If


        ' Accepts 1 to 50 characters. An empty string is also rejected, with the same message.
        If Len(new_mark_char) < 1 Or Len(new_mark_char) > 50 Then
            MsgBox(new_mark_char & "  文字列が長すぎます")
            Exit Sub
        End If
        mark_char = new_mark_char
        mark_char_len = wk_len
        Label32.Text = new_mark_char
        Label33.Text = wk_len
        TextBox9.Text = Len(new_mark_char).ToString
        dialog3_checkbox_cng = True
        chk_box_cng()

        ' Leaves the Panel2 edit mode that Button10 entered and enables the main controls again.
        Panel1.Enabled = True
        Button1.Enabled = True
        Button3.Enabled = True
        Button4.Enabled = True
        Button6.Enabled = True
        Panel2.Visible = False
        MsgBox("データ部分（ID欄を除いたマーク部分）の出力文字列を変更しました。")

    End Sub


    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' Label35 keeps the current mark string so that Button9 can restore it if the edit is
        ' cancelled.
        Label35.Text = Label32.Text
        Panel1.Enabled = False
        Button1.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False
        Button6.Enabled = False
        TextBox8.Text = Label32.Text
        Panel2.Show()
    End Sub


    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Label32.Text = Label35.Text
        ' Str puts a leading space before a non-negative number, so 5 is shown as " 5".
        Label33.Text = Str(mark_char_len)
        Panel1.Enabled = True
        Button1.Enabled = True
        Button3.Enabled = True
        Button4.Enabled = True
        Button6.Enabled = True
        Panel2.Visible = False
    End Sub


    Private Sub TextBox8_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox8.MouseClick
        ' If a combo item was selected, this raises ComboBox1_SelectedIndexChanged with
        ' SelectedItem as Nothing, which empties TextBox8.
        ComboBox1.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Does nothing while ini_flg is True or when no change has been flagged. It clears the flag at
    ''' the end, so a second call without a new change is skipped.
    ''' </summary>
    Private Sub chk_box_cng()

        Dim disp_buf(100) As String
        Dim i As Integer

        If ini_flg = True Then
            Exit Sub
        End If
        If dialog3_checkbox_cng = False Then
            Exit Sub
        End If
        Dim ini_path As String
        ini_path = Label22.Text

        '******************************************************************************
        '*FILESYSTEM CheckBoxで読込内容チェック
        '******************************************************************************

        FileClose()

        FileOpen(1, ini_path, OpenMode.Input)
        ' Every slot is preset to "0", so fields missing from a short file are written back as
        ' "0".
        For i = 0 To 100
            disp_buf(i) = "0"
        Next
        ' Input reads one field at a time, for at most 101 fields, and stops at end of file.
        For i = 0 To 100
            If EOF(1) Then
                Exit For
            End If
            Input(1, disp_buf(i))
        Next i

        ' Slots 9–12 take Dialog3's four checkboxes and slots 13–18 take this form's CheckBox1–6,
        ' each stored as "1" or "0".
        If Dialog3.CheckBox1.Checked Then
            disp_buf(9) = "1"
        Else
            disp_buf(9) = "0"
        End If

        If Dialog3.CheckBox2.Checked Then
            disp_buf(10) = "1"
        Else
            disp_buf(10) = "0"
        End If
        If Dialog3.CheckBox3.Checked Then
            disp_buf(11) = "1"
        Else
            disp_buf(11) = "0"
        End If
        If Dialog3.CheckBox4.Checked Then
            disp_buf(12) = "1"
        Else
            disp_buf(12) = "0"
        End If
        If CheckBox1.Checked Then
            disp_buf(13) = "1"
        Else
            disp_buf(13) = "0"
        End If
        If CheckBox2.Checked Then
            disp_buf(14) = "1"
        Else
            disp_buf(14) = "0"
        End If
        If CheckBox3.Checked Then
            disp_buf(15) = "1"
        Else
            disp_buf(15) = "0"
        End If
        If CheckBox4.Checked Then
            disp_buf(16) = "1"
        Else
            disp_buf(16) = "0"
        End If
        If CheckBox5.Checked Then
            disp_buf(17) = "1"
        Else
            disp_buf(17) = "0"
        End If
        If CheckBox6.Checked Then
            disp_buf(18) = "1"
        Else
            disp_buf(18) = "0"
        End If
        ' ヘッダー単語を書き込む
        disp_buf(19) = Label24.Text
        disp_buf(20) = Label26.Text
        disp_buf(21) = Label32.Text
        disp_buf(22) = Label33.Text

        FileClose(1)
        ' Reopening for Output truncates the file. Slots 0–22 are written back, one per line ended
        ' by vbCrLf, so the file ends up with 23 lines. Slots 19 and 20 hold the same label texts
        ' that are printed directly.
        FileOpen(1, ini_path, OpenMode.Output)
        For i = 0 To 18
            Print(1, disp_buf(i) & vbCrLf)
        Next
        Print(1, Label24.Text & vbCrLf)
        Print(1, Label26.Text & vbCrLf)
        For i = 21 To 22
            Print(1, disp_buf(i) & vbCrLf)
        Next
        FileClose()
        dialog3_checkbox_cng = False

    End Sub

    Private Sub CheckBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.Click
        dialog3_checkbox_cng = True
        Call chk_box_cng()

    End Sub

    Private Sub CheckBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        dialog3_checkbox_cng = True
        Call chk_box_cng()
    End Sub

    Private Sub CheckBox5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.Click
        ' Button5, which edits the header words, is enabled only while at least one of CheckBox5
        ' and CheckBox6 is checked.
        If CheckBox6.Checked = False And CheckBox5.Checked = False Then
            Button5.Enabled = False
        Else
            Button5.Enabled = True
        End If

        ' Both captions are refreshed here, and the same is done in CheckBox6_Click, so either
        ' click keeps both captions in step with the label texts.
        If CheckBox6.Checked = False Then
            CheckBox6.Text = "無マーク：(設定なし)"

        Else
            CheckBox6.Text = "無マーク：「" + Label26.Text + "」と表記"
        End If

        If CheckBox5.Checked = False Then
            CheckBox5.Text = "複数マーク：(設定なし)"
        Else
            CheckBox5.Text = "複数マーク：「" + Label24.Text + "」と表記"

        End If
        dialog3_checkbox_cng = True
        Call chk_box_cng()
    End Sub

    Private Sub CheckBox6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox6.Click
        ' Same logic as CheckBox5_Click.
        If CheckBox6.Checked = False And CheckBox5.Checked = False Then
            Button5.Enabled = False
        Else
            Button5.Enabled = True
        End If

        If CheckBox6.Checked = False Then
            CheckBox6.Text = "無マーク：(設定なし)"
        Else
            CheckBox6.Text = "無マーク：「" + Label26.Text + "」と表記"
        End If

        If CheckBox5.Checked = False Then
            CheckBox5.Text = "複数マーク：(設定なし)"
        Else
            CheckBox5.Text = "複数マーク：「" + Label24.Text + "」と表記"

        End If
        dialog3_checkbox_cng = True
        Call chk_box_cng()
    End Sub

    Private Sub CheckBox4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.Click
        dialog3_checkbox_cng = True
        Call chk_box_cng()
    End Sub

    Private Sub CheckBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.Click
        dialog3_checkbox_cng = True
        Call chk_box_cng()
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Call form3_show()
        ' Without SWP_NOMOVE both windows move to (0,0). Dialog5's position is then set explicitly.
        SetWindowPos(Form3.Handle.ToInt32, HWND_NOTOPMOST, 0, 0, 0, 0, SWP_NOSIZE)
        SetWindowPos(Dialog5.Handle.ToInt32, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOSIZE)
        ' After both windows are placed at (0,0), Dialog5 is moved to 175,60.
        Dialog5.Top = 60
        Dialog5.Left = 175

        ' Show returns at once, unlike ShowDialog, so Dialog5 stays open after this handler ends
        ' while Form3's Panel1 is disabled.
        Form3.Panel1.Enabled = False
        Dialog5.Show()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Mirrors the chosen entry into TextBox8. When nothing is selected, SelectedItem is
        ' Nothing and TextBox8 becomes empty.
        TextBox8.Text = ComboBox1.SelectedItem
    End Sub

End Class
