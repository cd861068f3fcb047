Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private kaiki_x(100) As Integer
    Private kaiki_y(100) As Integer
    Private uux(4) As Double
    Private vvx(4) As Double
    Private uuy(4) As Double
    Private vvy(4) As Double
    Private aa(4) As Double
    Private bb(4) As Double
    Public corner_x(4) As Double
    Public corner_y(4) As Double
    Private bunseki_flg As Boolean
    Public cur_dir As String
    Private groupe_(2000) As Double
    Private mark_x(2000) As Double
    Private mark_y(2000) As Double
    Private id_x(25, 10)
    Private id_y(25, 10)
    Private groupe_width(500) As Short
    Private target_mark_sheet_no As Integer
    Public dialog3_checkbox_cng = False
    Public ini_flg = True


    Private smp_border As Integer
    Private opendialog_filename As String
    Private opendialog_filter As String
    Private doonce As Boolean

    Private w_folder As String
    Private vvv As Double
    Private txt7_scope As Boolean

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' Fills ComboBox1 with fourteen fixed character sets, sets default values for the form's
    ''' fields, blocks a second running instance, saves the image-file dialog settings, and calls
    ''' ini_ last, after those fields are set.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim moto(13) As String
        Dim saki(13) As String
        Dim i As Integer
        doonce = False

        ' Each ComboBox1 item index equals its moto index, because the add loop runs from 0 to 13.
        ' The assignment order here does not matter, only the index used.
        moto(4) = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

        moto(1) = "-±0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

        moto(2) = "-0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

        moto(3) = "123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

        moto(0) = "1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZ"

        moto(5) = "ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890"

        moto(6) = "9876543210ABCDEFGHIJKLMNOPQRSTUVWXYZ"

        moto(7) = "543210ABCDEFGHIJKLMNOPQRSTUVWXYZ"

        moto(8) = "あいうえおかきくけこさしすせそたちつてとなにぬねのはひふへほ"

        moto(9) = "アイウエオカキクケコサシスセソタチツテトナニヌネノハヒフヘホ"
        moto(10) = "男女"
        moto(11) = "女男"
        moto(12) = "0 1 2 3 4 5 6 7 8 9"
        moto(13) = "1 2 3 4 5 6 7 8 9 0"
        dialog3_checkbox_cng = False
        For i = 0 To 13
            saki(i) = moto(i)
        Next

        saki(12) = "0a1b2c3d4e5f6g7h8i9"

        saki(13) = "1a2b3c4d5e6f7g8h9i0"
        ComboBox1.Items.Clear()
        For i = 0 To 13
            ComboBox1.Items.Add(moto(i))
        Next
        System.Windows.Forms.Application.DoEvents()
        ' Button1 is turned back on only at the end of Button3_Click. The other buttons stay off
        ' until code elsewhere enables them.
        Button1.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False
        Button6.Enabled = False

        sp_siyou = False '平成24年9月17日
        smp_border = 50

        txt7_scope = False '平成28年2月7日

        ' PictureBox1 starts out visible or hidden according to the state CheckBox4 has when the
        ' form loads.
        If CheckBox4.Checked = True Then
            PictureBox1.Visible = True
        Else
            PictureBox1.Visible = False
        End If

        cur_dir = CurDir()
        Dim cProcesses() As System.Diagnostics.Process
        Dim thisProc As System.Diagnostics.Process
        thisProc = System.Diagnostics.Process.GetCurrentProcess

        '実行中の同名のプロセスを取得する 
        'プロセス名を指定 
        cProcesses = System.Diagnostics.Process.GetProcessesByName(thisProc.ProcessName)
        '確認されたプロセス数を調べる
        If UBound(cProcesses) > 0 Then
            ' GetProcessesByName includes this process, so an upper bound above 0 means at least
            ' one other process has the same name. End then stops the application at once, and
            ' ini_ is never reached.
            MsgBox("このプログラムの二重起動はできません。", MsgBoxStyle.OkOnly, _
                   "Easy! Mark Sheet Ver1.00 二重起動")
            End
        End If


        vvv = 4


        OpenFileDialog1.FileName = ""

        ' The first filter entry combines all five image types, so a multi-select covers every
        ' supported format by default.
        OpenFileDialog1.Filter = "画像ﾌｧｲﾙ(*.bmp,*.jpg,*.png,*.gif,*.tif)|*.bmp;*.jpg;*.png;*.gif;*.tif|jpegﾌｧｲﾙ(*.jpg)|*.jpg|pngﾌｧｲﾙ(*.png)|*.png|gifﾌｧｲﾙ(*.gif)|*.gif|tifﾌｧｲﾙ(*.tif)|*.tif"

        opendialog_filename = ""

        ' Button3_Click restores this saved filter after each batch read.
        opendialog_filter = OpenFileDialog1.Filter

        ini_()


    End Sub

    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' While Dialog2 is open at startup, the main form stays disabled and cannot take input.
        If Dialog2.Visible Then Me.Enabled = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Dialog5.Label1 is reset before Form3 is shown through form3_show.
        Dialog5.Label1.Text = "none"
        form3_show()
    End Sub

    ''' <summary>
    ''' Toggles the settings panel by checking Button4's caption. The first call after load only
    ''' sets doonce and returns, because doonce starts False in Form1_Load. Button4_Click sets
    ''' doonce first, so a click always toggles. When the panel opens, the width is GroupBox2.Left
    ''' plus 1.2 times its width; for example, Left 400 and Width 300 give 760.
    ''' </summary>
    Public Sub resize_()
        If doonce = False Then
            doonce = True
            Exit Sub
        End If
        If Button4.Text = "設定パネル表示" Then

            Me.Width = GroupBox2.Left + GroupBox2.Width * 1.2

            GroupBox2.Visible = True
            Button4.Text = "設定パネル消す"
        Else


            Me.Width = GroupBox2.Left
            Button4.Text = "設定パネル表示"
            GroupBox2.Visible = False
        End If
        ' The height always follows GroupBox2 plus 95 pixels, whichever branch ran.
        Me.Height = GroupBox2.Height + 95
    End Sub
    Private Sub form3_show()
        ' Sorting is disabled on every column before the grid is shown, so rows keep the order in
        ' which Button3_Click added them, with the header text in row 0.
        For i As Integer = 0 To Form3.DataGridView2.ColumnCount - 1
            Form3.DataGridView2.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Form3.Show()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Leaves the panel in the same state as the collapsed branch of resize_, so the next
        ' Button4 click opens it again.
        GroupBox2.Visible = False
        Button4.Text = "設定パネル表示"
        Me.Width = GroupBox2.Left
    End Sub

    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' FileClose with no arguments closes every file number opened with FileOpen before the
        ' form closes.
        FileClose()

        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads a batch of image files chosen in OpenFileDialog1. It splits multi-frame images into
    ''' frames, passes each frame to bunseki, and records each file as read or failed in the two
    ''' list boxes and in Form3's grid.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim ii As Integer
        Dim kk As Integer
        Dim current_file_name As String
        Dim empty_row(1) As String

        Dim frame As Integer
        Dim pic_graphics As System.Drawing.Graphics = PictureBox1.CreateGraphics()
        Dim rvalue As Windows.Forms.DialogResult


        ' When either trial flag is set, reading is refused once the grid has more than 11 rows.
        If (sp_siyou Or siyou) And Form3.DataGridView2.RowCount > 11 Then '平成23年3月22日
            MsgBox("試用版につき、これ以上の読み取りはできません。")
            Exit Sub
        End If


        empty_row(0) = ""
        empty_row(1) = ""
        Dim ii_start As Integer
        Dim ii_end As Integer

        Dim l_local_folder As String

        Dim file_count As Integer

        ' kk numbers the leftover test files. It is set once before the file loop, so it keeps
        ' counting up across files.
        kk = 1

        rvalue = OpenFileDialog1.ShowDialog()
        If rvalue = System.Windows.Forms.DialogResult.Cancel Then
            pic_graphics.Dispose()
            Exit Sub
        End If

        ' target_mark_sheet_no is reset to 9999 before each batch.
        target_mark_sheet_no = 9999

        ii_start = Form3.DataGridView2.Rows.Count

        ii = ii_start - 1

        file_count = OpenFileDialog1.FileNames.Length

        ' When a trial flag is set, the file count is cut so the grid stops at 12 rows. For
        ' example, with 5 rows and 10 files chosen, 15 is more than 12, so only 7 files are read.
        If (siyou Or sp_siyou) And file_count + Form3.DataGridView2.RowCount > 12 Then

            MsgBox("試用版につき、10枚までの読み取りを行います。")
            file_count = 12 - Form3.DataGridView2.RowCount
        End If

        Panel1.Visible = True

        ListBox2.Visible = True
        ListBox1.Visible = True



        For ii_end = 1 To file_count

            current_file_name = OpenFileDialog1.FileNames(ii_end - 1)

            Dim img As Image = Image.FromFile(current_file_name)

            ' The frame count uses only the first frame dimension of the image. A TIFF or animated
            ' GIF can give more than one, and a plain JPEG gives 1.
            Dim fd As New System.Drawing.Imaging.FrameDimension(img.FrameDimensionsList(0))

            Dim frameNum As Integer = img.GetFrameCount(fd)

            On Error GoTo next_test_no
' Tries to delete testN.jpg in program_data_folder. If Kill raises an error, the handler raises kk
' and tries the next name. Str puts a leading space on the number, so LTrim and RTrim give names
' such as test1.jpg.
retry_kill:
            If Dir(program_data_folder & "\test" & RTrim(LTrim(Str(kk))) & ".jpg") = "test" & RTrim(LTrim(Str(kk))) & ".jpg" Then
                Kill(program_data_folder & "\test" & RTrim(LTrim(Str(kk))) & ".jpg")
            End If
            GoTo kill_end
next_test_no:
            kk = kk + 1
            Resume retry_kill
kill_end:
            ' Turns off the retry handler, so later errors in this loop are raised normally.
            On Error GoTo 0
            l_local_folder = ""
            ' Multi-frame images, or any image when CheckBox1 is ticked, get a tif_or_gif
            ' subfolder under the folder in TextBox6. The folder is created only if it does not
            ' exist yet.
            If frameNum > 1 Or CheckBox1.Checked = True Then

                l_local_folder = TextBox6.Text & "\tif_or_gif"

                If System.IO.Directory.Exists(l_local_folder) Then

                Else

                    System.IO.Directory.CreateDirectory(l_local_folder)

                End If
            End If
            For frame = 0 To frameNum - 1

                ' bunseki_flg is cleared for every frame. If it is still False after bunseki
                ' returns, the frame counts as a failed read.
                bunseki_flg = False

                If frameNum = 1 Then

                    pctSource.Image = img

                Else

                    ' Selects the frame and draws it onto PictureBox1 before it is analysed.
                    img.SelectActiveFrame(fd, frame)
                    pic_graphics.DrawImage(img, 0, 0, img.Width, img.Height)
                    pctSource.Image = img


                    ' In this branch frameNum is already above 1, so every frame is saved as a
                    ' JPEG named with the frame number and base name. For example, frame 0 of
                    ' scan.tif becomes 1-scan.jpg.
                    If frameNum > 1 Or CheckBox1.Checked = True Then
                        pctSource.Image.Save((l_local_folder & "\" & RTrim(LTrim(Str(frame + 1))) & "-" & System.IO.Path.GetFileNameWithoutExtension(current_file_name) & ".jpg").Replace("\", Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Jpeg)

                    End If
                End If

                bunseki(current_file_name)

                ToolStripMenuItem1.Text = "------------------"
                ToolStripMenuItem1.Enabled = False
                ' Setting cng_flg marks the data as unsaved, so the new-project command asks
                ' before clearing it.
                cng_flg = True

                If bunseki_flg = False Then
                    ListBox1.Items.Add(current_file_name)
                    GroupBox1.Text = "読み取り失敗したファイル(ファイル名ダブルクリックで詳細）[" + RTrim(LTrim(Str(ListBox1.Items.Count))) + "]"
                    Button6.Enabled = True

                    ' A failed frame gets a new row holding the file name and an error marker, and
                    ' the failure count is shown in GroupBox1's title.
                    Form3.DataGridView2.Rows.Add(empty_row)
                    ii = ii + 1
                    Form3.DataGridView2.Item(0, ii - 1).Value = current_file_name
                    Form3.DataGridView2.Item(1, ii - 1).Value = "(ｴﾗｰ)"

                Else

                    ListBox2.Items.Add(current_file_name)
                    GroupBox3.Text = "読み取ったファイル[" + RTrim(LTrim(Str(ListBox2.Items.Count))) + "]"

                    Button6.Enabled = True
                    ii = ii + 1
                    ' The success branch writes into row ii - 1 without adding a row. That row
                    ' must already exist after bunseki returns.
                    Form3.DataGridView2.Item(0, ii - 1).Value = current_file_name

                    Continue For

                End If


            Next


        Next

        ' Row 0 serves as the grid's header line, and it is rewritten after every batch.
        Form3.DataGridView2.Item(0, 0).Value = "↓ファイル名" + "　　　　" + "マーク文字列→"

        Form3.DataGridView2.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        ' Puts back the file name saved at load, so the next dialog does not reopen with this
        ' batch's selection.
        OpenFileDialog1.FileName = opendialog_filename
        ' opendialog_filter holds the image filter saved at load. It undoes any filter change made
        ' by the package menu items.
        OpenFileDialog1.Filter = opendialog_filter

        MsgBox("全てのファイルの読取が終了しました。")


        Button1.Enabled = True

        Panel1.Visible = True

        読取データ保存WToolStripMenuItem.Enabled = True
        ' Form2 is hidden and its image released after the batch.
        Form2.Visible = False
        Form2.pctSource.Image = Nothing
        ' The graphics object is disposed on both the cancel path and the finished path.
        pic_graphics.Dispose()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Setting doonce first makes resize_ toggle the panel instead of skipping its first call.
        doonce = True
        resize_()

    End Sub

    Private Sub 新規プロジェクトNToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新規プロジェクトNToolStripMenuItem.Click
        ' 新規プロジェクト
        Dim msg As String
        Dim rvalue As Windows.Forms.DialogResult

        msg = "既に読み取ったデータを消去します。" & vbCrLf &
             "データを保存してから新規作成しますか？" & vbCrLf & vbCrLf &
             "(「はい」=保存する,「いいえ」=保存しない,「キャンセル」=なにもしない)"

        ' The prompt appears only when reads have happened since the last clear. Yes saves through
        ' Form3.save_data, No skips saving, and Cancel leaves everything unchanged.
        If cng_flg Then
            rvalue = MessageBox.Show(msg, _
                                 "変更が未保存です", _
                                 MessageBoxButtons.YesNoCancel, _
                                 MessageBoxIcon.Question)

            'MessageBox.Show()が返した値によって処理を分岐する
            If rvalue = Windows.Forms.DialogResult.Cancel Then
                'ダイアログボックスの[キャンセル]がクリックされた
                Exit Sub
            ElseIf rvalue <> Windows.Forms.DialogResult.No Then
                ' save_end_flg is cleared before the save.
                save_end_flg = False
                Form3.save_data()
            End If
        End If


        ' Closes all VB file numbers, runs tmp_save_data, closes them again, and then calls ini_
        ' to reset the form's state.
        FileClose()
        tmp_save_data()

        FileClose()
        ini_()
        ToolStripMenuItem1.Enabled = True
        ToolStripMenuItem1.Text = "表示文字列セットファイル"
        Dialog5.LinkLabel1.Text = "読取"
        Dialog5.LinkLabel1.Enabled = True
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub 終了EToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了EToolStripMenuItem.Click

        FileClose()
        Me.Close()
    End Sub

    Private Sub EasyMarkSheetについてAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EasyMarkSheetについてAToolStripMenuItem.Click
        Dialog1.Visible = True


    End Sub

    Private Sub ライセンスキーLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ライセンスキーLToolStripMenuItem.Click
        ' Places Dialog2's top-left corner at the centre of the main form.
        Dialog2.Left = Me.Left + Me.Width / 2
        Dialog2.Top = Me.Top + Me.Height / 2
        ' When siyou is False, the key text box and its button are disabled.
        If siyou = False Then
            Dialog2.TextBox1.Enabled = False
            Dialog2.Button2.Enabled = False
        End If

        Dialog2.Show()
        Dialog2.TextBox1.Focus()
    End Sub

    Private Sub 新しいマークシート情報NToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim rvalue As Windows.Forms.DialogResult

        Dim filenam As String

        Dim save_filen As String

        Dim save_filter As String


        ' Saves the dialog's file name and filter so they can be restored if the user cancels.
        save_filen = OpenFileDialog1.FileName

        save_filter = OpenFileDialog1.Filter

        OpenFileDialog1.FileName = _
                    "*.addm"

        OpenFileDialog1.Filter = "(*.addm)|*.addm"


        OpenFileDialog1.Title = _
            "新しいマークシートを登録し、マークシートファイル（エクセルブック）を出力します。"


        rvalue = OpenFileDialog1.ShowDialog()

        'CANCELボタンが選択されたとき
        If rvalue = System.Windows.Forms.DialogResult.Cancel Then
            OpenFileDialog1.FileName = save_filen

            OpenFileDialog1.Filter = save_filter
            Exit Sub
        End If

        filenam = OpenFileDialog1.FileName

        ' Dir with FileAttribute.Normal returns a non-empty name only when the chosen file exists.
        ' Only then is the output folder asked for and import_ run.
        If Dir(filenam, FileAttribute.Normal) <> "" Then

            rvalue = FolderBrowserDialog1.ShowDialog()
            'キャンセルされた場合は終了

            If rvalue = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            w_folder = FolderBrowserDialog1.SelectedPath


            import_(filenam)


        End If

    End Sub


    ''' <summary>
    ''' Splits an .addm file into two outputs. The first 100000 bytes are text, read with VB Input
    ''' into two relative file names and then a list of lines. Everything after byte 100000 is
    ''' written unchanged as a binary file. The lines go into a text file under program_data_folder,
    ''' and the binary part goes under w_folder.
    ''' </summary>
    Private Sub import_(ByVal filenam As String)


        Me.Cursor = Cursors.WaitCursor


        Dim txt_file As String
        Dim excel_file As String
        Dim reply As MsgBoxResult

        Dim b() As Byte
        Dim d() As Byte

        Dim brIn As BinaryReader
        Dim bwOut As BinaryWriter

        Dim tmp_text_file As String

        Dim o As Long

        Dim i As Long
        Dim fs1 As FileStream ' ファイルストリーム
        Dim fs2 As FileStream ' ファイルストリーム
        Dim moji_retu As String

        Dim file_length As Long


        txt_file = ""

        excel_file = ""

        ' An empty output folder stops the import only if the user chooses Cancel.
        If w_folder = "" Then
            reply = MsgBox("書き出し先フォルダーが指定されていません。続けるならOK", MsgBoxStyle.OkCancel)

            If reply = MsgBoxResult.Cancel Then
                Exit Sub

            End If

        End If

        ' A trailing backslash is added so the relative name read from the file can be appended
        ' straight to the folder.
        If w_folder.Substring(Len(w_folder) - 1, 1) <> "\" Then
            w_folder = w_folder & "\"
        End If

        If filenam = "" Then
            MsgBox("ファイル名が確定していません")

            Me.Cursor = Cursors.Default
            Exit Sub

        End If

        ' The text part is staged in a temporary file, because VB Input works only on files opened
        ' with FileOpen.
        tmp_text_file = program_data_folder & "\tmp98765452.txt"
        fs1 = New FileStream(filenam, FileMode.Open)
        fs2 = New FileStream(tmp_text_file, FileMode.Create)
        ' b holds the whole file, and d holds everything after the first 100000 bytes. For
        ' example, a 150000-byte file gives d a length of 50000.
        ReDim b(fs1.Length - 1)
        ReDim d(fs1.Length - 100001)
        moji_retu = ""


        file_length = fs1.Length


        brIn = New BinaryReader(fs1)


        '読み込む

        brIn.Read(b, 0, b.Length)

        bwOut = New BinaryWriter(fs2)

        ' Only the first 100000 bytes go into the temporary text file.
        bwOut.Write(b, 0, 100000)

        '閉じる

        bwOut.Close()
        fs2.Close()

        ' File number 1 stays open through the line-copy loop. It is closed later by FileClose.
        FileOpen(1, tmp_text_file, OpenMode.Input)
        On Error GoTo gg
        ' The first field is the text file name, relative to program_data_folder. A read error
        ' jumps to gg, which shows a message, closes the files and restores the cursor.
        Input(1, txt_file)
        GoTo h
gg:
        MsgBox("ファイルが破損しているか、誤ったファイルです")
        FileClose()
        brIn.Close()
        On Error GoTo 0
        Me.Cursor = Cursors.Default
        Exit Sub
h:

        On Error GoTo gg2
        ' The second field is the output file name, relative to w_folder.
        Input(1, excel_file)
        On Error GoTo 0
        GoTo hh2
gg2:
        MsgBox("ファイルが破損しているか、誤ったファイルです")
        FileClose()
        brIn.Close()
        On Error GoTo 0
        Me.Cursor = Cursors.Default
        Exit Sub

hh2:

        ' The same normalization lets txt_file be appended and checked against this folder.
        If program_data_folder.Substring(Len(program_data_folder) - 1, 1) <> "\" Then
            program_data_folder = program_data_folder & "\"
        End If

        If Not is_under_folder(program_data_folder, program_data_folder & txt_file) OrElse _
           Not is_under_folder(w_folder, w_folder & excel_file) Then
            MsgBox("ファイルが破損しているか、誤ったファイルです")
            FileClose()
            brIn.Close()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        txt_file = program_data_folder & txt_file
        ' Output mode creates the text file or overwrites an existing one.
        FileOpen(2, txt_file, OpenMode.Output)

        ' Copies trimmed fields, each ending in CRLF, until the end of the file or an end_of_file
        ' marker, whichever comes first.
        Do While True
            If EOF(1) Then
                FileClose(2)
                Exit Do

            End If

            Input(1, moji_retu)
            moji_retu = RTrim(LTrim(moji_retu))

            If moji_retu = "end_of_file" Then
                FileClose(2)
                Exit Do
            End If

            Print(2, moji_retu & vbCrLf)


        Loop


        ' The 1-based index i maps to b(i - 1). For example, i = 100001 copies b(100000) into
        ' d(0), so the binary part starts right after the text block.
        o = 100001

        For i = o To file_length
            d(i - o) = b(i - 1)

        Next


        excel_file = w_folder & excel_file
        ' FileMode.Create overwrites any file with the same name in the output folder.
        fs2 = New FileStream(excel_file, FileMode.Create)
        bwOut = New BinaryWriter(fs2)
        bwOut.Write(d, 0, d.Length)

        bwOut.Close()

        fs2.Close()


        brIn.Close()
        FileClose()


        ' The temporary text file is deleted only on the success path.
        Kill(tmp_text_file)

        Me.Cursor = Cursors.Default

        MsgBox(txt_file & "  " & excel_file & "  " & "新しいマークシートの登録が終了しました。")
    End Sub

    ''' <summary>
    ''' Returns True when target resolves inside base_folder. An empty base means the current
    ''' directory. The separator is added so that C:\data does not also match C:\database. The
    ''' comparison ignores case. Any exception from GetFullPath, such as invalid characters, returns
    ''' False.
    ''' </summary>
    Private Function is_under_folder(ByVal base_folder As String, ByVal target As String) As Boolean
        Try
            Dim base_full As String = Path.GetFullPath(If(String.IsNullOrEmpty(base_folder), ".", base_folder))
            If Not base_full.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                base_full = base_full & Path.DirectorySeparatorChar
            End If
            Dim target_full As String = Path.GetFullPath(target)
            Return target_full.StartsWith(base_full, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub このソフトの使い方HToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles このソフトの使い方HToolStripMenuItem.Click
        ' Process.Start passes the help address to the shell, which opens it with the default
        ' handler.
        Process.Start("http://help.example/easymark/easyhlp.html")

    End Sub

    ''' <summary>
    ''' Picks an .addm file the same way as the new-mark-sheet command and imports it. The dialog's
    ''' name and filter are restored after an import or after the file dialog is cancelled.
    ''' </summary>
    Private Sub マークシートファイル読取RToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles マークシートファイル読取RToolStripMenuItem.Click


        Dim rvalue As Windows.Forms.DialogResult

        Dim filenam As String


        Dim save_filen As String

        Dim save_filter As String


        save_filen = OpenFileDialog1.FileName

        save_filter = OpenFileDialog1.Filter

        OpenFileDialog1.FileName = _
                    "*.addm"

        OpenFileDialog1.Filter = "(*.addm)|*.addm"


        OpenFileDialog1.Title = _
            "新しいマークシートを登録し、マークシートファイル（エクセルブック）を出力します。"


        rvalue = OpenFileDialog1.ShowDialog()

        'CANCELボタンが選択されたとき
        If rvalue <> System.Windows.Forms.DialogResult.Cancel Then
            filenam = OpenFileDialog1.FileName

            If Dir(filenam, FileAttribute.Normal) <> "" Then

                rvalue = FolderBrowserDialog1.ShowDialog()
                'キャンセルされた場合は終了

                If rvalue = System.Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                w_folder = FolderBrowserDialog1.SelectedPath


                import_(filenam)


            End If
        End If

        OpenFileDialog1.FileName = save_filen

        OpenFileDialog1.Filter = save_filter

    End Sub

    Private Sub 読取データ保存WToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 読取データ保存WToolStripMenuItem.Click

        ' Saves directly, with no prompt, through Form3.
        Form3.save_data()

    End Sub

    ''' <summary>
    ''' Opens Form4 next to a narrowed main form. The settings panel is collapsed, the main form is
    ''' moved to the top-left and set to 460 wide, and Form4 fills the rest of the primary screen.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click


        Form4.WindowState = FormWindowState.Normal

        Dim rect As New Rectangle() 'Rectangle構造体
        rect = Screen.PrimaryScreen.Bounds 'プライマリモニタの座標

        ' Form4's size is derived from the screen size. For example, on a 1920 by 1080 screen with
        ' GroupBox2.Left at 400, Form4 is 1510 by 1040.
        Form4.Width = rect.Width - GroupBox2.Left - 10
        Form4.Height = rect.Height - 40

        GroupBox2.Visible = False
        Button4.Text = "設定パネル表示"
        Me.Width = 460

        ListBox2.ClearSelected()
        ListBox1.ClearSelected()

        Me.Left = 5
        Me.Top = 5

        Form4.Top = 0
        Form4.Show()
        System.Windows.Forms.Application.DoEvents()
        ' All four main buttons are disabled while Form4 is open.
        Button1.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False
        Button6.Enabled = False

        Form4.Button1.Enabled = False
        Form4.Button2.Enabled = False
        Form4.PictureBox1.Image = Nothing
        ' Form4 is reset before use: no image, both its buttons off, and Label3 showing 1.
        Form4.Label3.Text = 1
        Form4.HScrollBar1.Visible = True
        Form4.HScrollBar1.Visible = True

    End Sub


End Class
