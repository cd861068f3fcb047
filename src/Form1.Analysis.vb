' Reads one scanned answer sheet into a new row of Form3's DataGridView2 and can also save an
' annotated JPEG copy. bunseki first converts the image in pctSource to 24-bit RGB and estimates
' white and black brightness levels from sampled pixels. It then finds the four sides of the black
' frame by scanning inward from each edge, passes each side's hits to kaiki_line, and combines the
' results into four corner points. Once rotation() returns 0, it loads the cell layout for the
' sheet number from a data file in program_data_folder, unless that number was loaded last time,
' and tests each answer cell and ID cell with kuro_wariai against TextBox5. Corners, step vectors,
' layout arrays, target_mark_sheet_no and bunseki_flg are class fields shared with those helpers.
' Detected failures log a message to ListBox4 and jump to L12, which shows the form again and
' reattaches bitmap1 to Form2.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works on the image already loaded in pctSource. fnam only supplies the progress caption, the
    ''' error and ListBox1 entries, and the base name of the result JPEG.
    ''' </summary>
    Private Sub bunseki(ByVal fnam As String)
        Dim z As Integer
        Dim wk_int As Integer, pixel_B As Integer
        Dim kijun_kuroido As Double
        Dim bitmap1 As System.Drawing.Bitmap, lp_dr As System.Drawing.Bitmap
        Dim w_mark As Integer, color2 As Integer, black_heikin As Integer, k_k As Integer
        Dim color1 As Color
        ' Used as a 256-bin brightness histogram; only indices 0 to 255 are touched.
        Dim kuro_hindo2(10000)
        Dim kaiten_flg As Boolean
        Dim one_point As Double
        ' kido_sample first holds 200 border samples in slots 1..200 and is later reused from slot
        ' 0 for reference-area pixels. row_data slots 1..20 take ID digits, and slots from 21
        ' upward take one answer per group.
        Dim row_data(2000) As String, kido_sample(10000) As Integer
        Dim kuroido As Double, white_level As Integer, bg_kuroido As Double
        Dim fnamR As String, jpg_name As String, fmt As String
        Dim render As Graphics
        Dim pixel_G As Integer
        Dim end_flg As Boolean
        Dim mark_str_prv As String, mark_str As String
        Dim same_count As Object
        Dim black_goukei As Integer, i As Integer
        Dim wk_str As String
        Dim x_max As Integer
        Dim henkan_flg As Boolean
        Dim x_min As Integer, jj As Integer, header_groupe As Integer, y_max As Integer, y_min As Integer, ii As Integer
        Dim data_no As Integer, data_col As Integer, x_sa As Integer, match_count As Integer
        Dim black_hindo As Integer, mojiretu_count As Integer, mark_sheet_no_in As Integer
        Dim max_color As Object, prev_groupe As Object
        Dim p_y As Integer, pixel_R As Integer
        ' Dots pad a label string out to its group's width when the label is shorter.
        Dim dots As New String("."c, 100)
        Dim sei_count As Integer, tokuten_ritu As Double, ev As String, d12 As String
        Dim p_x As Integer, x_min2 As Double, x_max2 As Double, yy As Integer, y_min2 As Double, y_max2 As Double
        Dim mid_y As Integer, first_line_str As String

        henkan_flg = True
        mark_str_prv = Label32.Text
        ' A Label32 text of fewer than 2 characters falls back to a fixed 31-character label
        ' string.
        If Len(Label32.Text) < 2 Then mark_str_prv = "1234567890ABCDEFGHIJKLMNOPQRSTU"
        GC.Collect()
        'フォルダーを除いたファイル名を求める()
        fnamR = Path.GetFileName(fnam)
        ' From here until L0, any runtime error jumps to L10, which reports the file as
        ' unreadable.
        On Error GoTo L10
        My.Forms.Form2.Text = "らくらくマークシート．．．．．[" & fnam & "]を分析中"
        ' Form2 holds the working image whether or not it is shown; CheckBox4 only decides
        ' visibility.
        If CheckBox4.Checked = True Then
            My.Forms.Form2.Show()
        Else
            My.Forms.Form2.Visible = False
        End If
        lp_dr = CType(Me.pctSource.Image, System.Drawing.Bitmap)
        If lp_dr.PixelFormat = System.Drawing.Imaging.PixelFormat.Format24bppRgb Then
            '元データが24ビットの場合()
            henkan_flg = False
        End If
        If henkan_flg = True Then
            '24ビットでない場合 24ビットに変更()
            '画像が256色だと座標取得が遅いので24ビットに変える。
            Dim map_Image As Image = Me.pctSource.Image
            ' Drawing the source onto a new 24bpp bitmap performs the conversion. Form2 and this
            ' form then share the same Bitmap object, so red marks drawn later appear in both.
            Dim map_rec As New RectangleF(0, 0, map_Image.Width, map_Image.Height)
            Dim map_Bitmap As New Bitmap(map_Image.Width, map_Image.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            render = Graphics.FromImage(map_Bitmap)
            render.DrawImage(map_Image, map_rec)
            render.Dispose()
            My.Forms.Form2.pctSource.Image = map_Bitmap
            My.Forms.Form2.pctSource.Refresh()
            Me.pctSource.Image = map_Bitmap
        Else
            My.Forms.Form2.pctSource.Image = lp_dr
        End If

        ' In both branches bitmap1 is the same object as Me.pctSource.Image, and all pixel reads
        ' below go through it.
        bitmap1 = CType(My.Forms.Form2.pctSource.Image, System.Drawing.Bitmap)
        'データの記録されているフォルダー名を生成する()
        ev = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        If ev.Substring(Len(ev) - 1, 1) <> "\" Then
            ev = ev & "\"
        End If

        For i = 1 To 200
            kido_sample(i) = 0
        Next
        '上側の縁を読む()
        For i = 1 To 100
            ' The samples form a 25 by 5 grid starting at 20% of the width. Example with W=2000
            ' and i=30: (30 Mod 25)*2000/250 = 40, plus 400 gives x=440, and the row is
            ' Int(30/25)=1. Row 4 is reached only at i=100.
            p_x = (i Mod 25) * bitmap1.Width / 250 + 0.2 * bitmap1.Width
            p_y = bitmap1.Height / 80 + Int(i / 25) * bitmap1.Height / 250
            color1 = bitmap1.GetPixel(p_x, p_y)
            pixel_R = color1.R
            pixel_B = color1.B
            pixel_G = color1.G
            ' Brightness is the truncated mean of R, G and B (0..255), and the same formula is
            ' used for every pixel test in this method.
            color2 = Int((pixel_R + pixel_G + pixel_B) / 3)
            kido_sample(i) = color2
        Next
        '左側の縁を読む()
        For i = 1 To 100
            ' Same grid as the top samples with x and y swapped, placed near the left edge from
            ' 20% of the height.
            p_x = bitmap1.Width / 80 + Int(i / 25) * bitmap1.Width / 250
            p_y = (i Mod 25) * bitmap1.Height / 250 + 0.2 * bitmap1.Height
            color1 = bitmap1.GetPixel(p_x, p_y)
            pixel_R = color1.R
            pixel_B = color1.B
            pixel_G = color1.G
            color2 = Int((pixel_R + pixel_G + pixel_B) / 3)
            kido_sample(100 + i) = color2
        Next
        'ソートします()
        For i = 1 To 200
            For jj = i + 1 To 200
                color2 = kido_sample(i)
                If color2 < kido_sample(jj) Then
                    kido_sample(i) = kido_sample(jj)
                    kido_sample(jj) = color2
                End If
            Next
        Next

        ' white_level is the mean of the brightest 80 of the 200 samples, so darker samples among
        ' them do not lower it.
        color2 = 0
        For i = 1 To 80
            color2 = color2 + kido_sample(i)
        Next
        color2 = color2 / 80

        white_level = color2
        ' The black search covers 150 columns spaced 0.3% of the width apart, starting just right
        ' of 25%. Example with W=2000: the step is 6 and x runs from 506 to 1400. Rows run from
        ' TextBox1 percent of the height down to the middle.
        p_x = bitmap1.Width * 0.25
        yy = bitmap1.Width * 0.003
        mid_y = bitmap1.Height * 0.5
        black_heikin = 255
        ' If no pixel darker than 100 is found, 0/0 gives NaN. Storing NaN in black_heikin raises an
        ' error, so control jumps to L0 with black_heikin still 255. A GetPixel outside the image also
        ' lands there.
        On Error GoTo L0
        Dim linex_youso(40) As Integer
        'まず黒い箇所の平均を求める
        black_hindo = 0
        black_goukei = 0
        For i = 1 To 150
            For p_y = bitmap1.Height * Val(Me.TextBox1.Text) / 100 To mid_y
                color1 = bitmap1.GetPixel(p_x + i * yy, p_y)
                pixel_R = color1.R
                pixel_B = color1.B
                pixel_G = color1.G
                color2 = Int((pixel_R + pixel_G + pixel_B) / 3)
                ' Only pixels below the fixed level 100 count toward the black average.
                If color2 < 100 Then
                    black_goukei = black_goukei + color2
                    black_hindo = black_hindo + 1
                End If
            Next
        Next
        black_heikin = black_goukei / black_hindo
L0:
        On Error GoTo L10
        ' black_border lies TextBox7 percent of the way from black to white. Example: white 240,
        ' black 40 and TextBox7=50 give 40 + 50*200/100 = 140.
        def_black = black_heikin
        black_border = Val(Me.TextBox7.Text) * (white_level - def_black) / 100 + def_black
        sei_count = 0

        ' At most three passes: sei_count reaches 1, 2 and then 3, and the loop stops once it
        ' passes 2.
        Do
            My.Forms.Form2.pctSource.Refresh()
            chk_flg = True
            'まず上側の枠を探す()
            x_min = bitmap1.Width / 5
            x_max = bitmap1.Width * 4 / 5
            ' The step has a minimum of 1. With di=1, the x positions run from x_min to x_min+100
            ' even when the range is narrower.
            di = (x_max - x_min) / 100
            If di <= 1 Then
                di = 1
            End If
            For ii = 0 To 100
                i = ii * di + x_min

                y_min = Int(Val(Me.TextBox1.Text) * bitmap1.Height / 100)
                y_max = Int(bitmap1.Height / 3)
                For jj = y_min To y_max
                    color1 = bitmap1.GetPixel(i, jj)
                    pixel_R = color1.R
                    pixel_B = color1.B
                    pixel_G = color1.G
                    color2 = Int((pixel_R + pixel_G + pixel_B) / 3)
                    If color2 < black_border Then
                        'ここが黒い枠
                        Exit For
                    End If
                Next
                ' If no dark pixel is found, the For loop leaves jj at y_max+1, and that value is
                ' still recorded as the hit. Points 0..100 of kaiki_x/kaiki_y are filled before
                ' each kaiki_line call.
                kaiki_x(ii) = i
                kaiki_y(ii) = jj
            Next
            chk_flg = False
            Call kaiki_line(1)

            '下側の枠を探す()
            x_min = bitmap1.Width / 4
            x_max = bitmap1.Width * 3 / 4
            di = Int((x_max - x_min) / 100)
            If di <= 1 Then
                di = 1
            End If
            For ii = 0 To 100
                i = ii * di + x_min

                ' Bottom side: scanning starts TextBox2 percent above the bottom and moves up to
                ' 2H/3. Example: H=3000 and TextBox2=3 give rows 2910 down to 2000.
                y_min = Int((100 - Val(Me.TextBox2.Text)) * bitmap1.Height / 100)
                y_max = Int(2 * bitmap1.Height / 3)
                For jj = y_min To y_max Step -1
                    color1 = bitmap1.GetPixel(i, jj)
                    pixel_R = color1.R
                    pixel_B = color1.B
                    pixel_G = color1.G
                    color2 = Int((pixel_R + pixel_G + pixel_B) / 3)
                    If color2 < black_border Then
                        'ここが黒い枠
                        Exit For
                    End If
                Next
                kaiki_x(ii) = i
                kaiki_y(ii) = jj
            Next
            Call kaiki_line(3)

            '左側の枠を探す()
            y_min = bitmap1.Height / 4
            y_max = bitmap1.Height * 3 / 4
            dj = Int((y_max - y_min) / 100)
            If dj <= 1 Then
                dj = 1
            End If
            For ii = 0 To 100
                jj = ii * dj + y_min

                ' Left side: each row is scanned rightward from TextBox3 percent of the width to
                ' W/3.
                x_min = Int(Val(Me.TextBox3.Text) * bitmap1.Width / 100)
                x_max = Int(bitmap1.Width / 3)
                For i = x_min To x_max
                    color1 = bitmap1.GetPixel(i, jj)
                    pixel_R = color1.R
                    pixel_B = color1.B
                    pixel_G = color1.G
                    color2 = Int((pixel_R + pixel_G + pixel_B) / 3)
                    If color2 < black_border Then
                        'ここが黒い枠
                        Exit For
                    End If
                Next
                ' x goes into kaiki_y and y into kaiki_x, so side 2 is handed to kaiki_line as x
                ' against y, not y against x.
                kaiki_y(ii) = i
                kaiki_x(ii) = jj
            Next
            Call kaiki_line(2)

            '右側の枠を探す()
            y_max = 3 * bitmap1.Height / 4
            y_min = bitmap1.Height / 4
            dj = Int((y_max - y_min) / 100)
            If dj <= 1 Then
                dj = 1
            End If
            For ii = 0 To 100
                jj = ii * dj + y_min

                ' Right side: scanning starts TextBox4 percent in from the right edge and moves
                ' left to 2W/3. Points are stored swapped, as for the left side.
                x_min = Int((100 - Val(Me.TextBox4.Text)) * bitmap1.Width / 100)
                x_max = Int(2 * bitmap1.Width / 3)
                For i = x_min To x_max Step -1
                    color1 = bitmap1.GetPixel(i, jj)
                    pixel_R = color1.R
                    pixel_B = color1.B
                    pixel_G = color1.G
                    color2 = Int((pixel_R + pixel_G + pixel_B) / 3)
                    If color2 < black_border Then
                        Exit For
                    End If
                Next
                kaiki_y(ii) = i
                kaiki_x(ii) = jj
            Next
            Call kaiki_line(4)

            '四隅が出揃ったので修正する
            corner_x(1) = (aa(2) * bb(1) + bb(2)) / (1 - aa(1) * aa(2))
            corner_y(1) = aa(1) * corner_x(1) + bb(1)
            corner_x(2) = (aa(2) * bb(3) + bb(2)) / (1 - aa(3) * aa(2))
            corner_y(2) = aa(3) * corner_x(2) + bb(3)
            corner_x(3) = (aa(4) * bb(3) + bb(4)) / (1 - aa(3) * aa(4))
            corner_y(3) = aa(3) * corner_x(3) + bb(3)
            corner_x(4) = (aa(4) * bb(1) + bb(4)) / (1 - aa(1) * aa(4))
            corner_y(4) = aa(1) * corner_x(4) + bb(1)

            '四隅を求める
            uux(1) = (corner_x(4) - corner_x(1)) / yoko_su_0
            uuy(1) = (corner_y(4) - corner_y(1)) / yoko_su_0
            vvx(1) = (corner_x(2) - corner_x(1)) / tate_su_0
            vvy(1) = (corner_y(2) - corner_y(1)) / tate_su_0
            uux(2) = (corner_x(3) - corner_x(2)) / yoko_su_0
            uuy(2) = (corner_y(3) - corner_y(2)) / yoko_su_0
            vvx(2) = (corner_x(1) - corner_x(2)) / tate_su_0
            vvy(2) = (corner_y(1) - corner_y(2)) / tate_su_0
            uux(3) = (corner_x(2) - corner_x(3)) / yoko_su_0
            uuy(3) = (corner_y(2) - corner_y(3)) / yoko_su_0
            vvx(3) = (corner_x(4) - corner_x(3)) / tate_su_0
            vvy(3) = (corner_y(4) - corner_y(3)) / tate_su_0
            uux(4) = (corner_x(1) - corner_x(4)) / yoko_su_0
            uuy(4) = (corner_y(1) - corner_y(4)) / yoko_su_0
            vvx(4) = (corner_x(3) - corner_x(4)) / tate_su_0
            vvy(4) = (corner_y(3) - corner_y(4)) / tate_su_0

            ' Only a return of 0 from rotation() accepts this frame. bitmap1 is read from Form2
            ' again so that the next pass and the later steps use the image Form2 now holds.
            i = rotation()
            sei_count = sei_count + 1
            bitmap1 = CType(My.Forms.Form2.pctSource.Image, System.Drawing.Bitmap)
            If i = 0 Then
                GoTo L1
            End If
        Loop While sei_count <= 2
        ' Reached after three passes in which rotation() returned non-zero.
        bunseki_flg = False
        ListBox4.Items.Add("天地が判別できません。")
        ' CheckBox3 only adds a message box; both branches end at L12.
        If CheckBox3.Checked = True Then
            'エラーでも続行()
            MsgBox("天地の判別ができません。")
            GoTo L12
        Else
            GoTo L12
        End If
L1:
        bunseki_flg = True
        ' kaiten_flg is set True right away, so the corner markers are drawn each time. Each
        ' marker is a 17x17 red square centred on a corner that lies inside the image, clipped at
        ' the image edges.
        kaiten_flg = True
        If kaiten_flg = True Then
            For i = 1 To 4
                For jj = -8 To 8
                    For ii = -8 To 8
                        If corner_x(i) > 0 And corner_y(i) > 0 And corner_x(i) < bitmap1.Width And corner_y(i) < bitmap1.Height Then
                            p_x = corner_x(i) + jj
                            p_y = corner_y(i) + ii
                            If p_x >= 0 And p_y >= 0 And p_x < bitmap1.Width And p_y < bitmap1.Height Then
                                bitmap1.SetPixel(p_x, p_y, System.Drawing.Color.Red)
                            End If
                        End If
                    Next
                Next
            Next
            My.Forms.Form2.pctSource.Image = bitmap1
        End If

        ' The reference area is placed from corner 2 (sides 3 and 2): 0.3 to 0.7 cell widths to
        ' the right and 0.3 to 0.7 cell heights above it. Cell size here is the bitmap size
        ' divided by the default counts. Example: W=2000 and yoko_su_0=40 give x from
        ' corner_x(2)+15 to +35.
        x_max2 = 0.7 * bitmap1.Width / yoko_su_0 + corner_x(2)
        x_min2 = 0.3 * bitmap1.Width / yoko_su_0 + corner_x(2)
        y_max2 = corner_y(2) - 0.3 * bitmap1.Height / tate_su_0
        y_min2 = corner_y(2) - 0.7 * bitmap1.Height / tate_su_0
        color2 = 0
        ' Error handling is off from here, so a failure such as GetPixel outside the bitmap raises
        ' to the caller instead of going to L10.
        On Error GoTo 0
        k_k = 0
        For i = 0 To 255
            kuro_hindo2(i) = 0
        Next
        For p_x = x_min2 To x_max2
            For yy = y_min2 To y_max2
                color1 = bitmap1.GetPixel(p_x, yy)
                pixel_R = color1.R
                pixel_B = color1.B
                pixel_G = color1.G
                color2 = Int((pixel_R + pixel_G + pixel_B) / 3)
                kido_sample(k_k) = color2
                kuro_hindo2(color2) = kuro_hindo2(color2) + 1
                k_k = k_k + 1
            Next
        Next
        k_k = 0
        color2 = 0

        ' kuroido averages only levels 0..190 of the histogram. Example: 30 pixels at 40 and 10 at
        ' 60, with the rest at 191 or above, give (1200+600)/40 = 45.
        For i = 0 To 190
            color2 = i * kuro_hindo2(i) + color2
            k_k = k_k + kuro_hindo2(i)
        Next
        kuroido = color2 / k_k

        ' The second area lies 1.1 to 1.5 cells right and 0.2 to 0.6 cells up from corner 2.
        ' bg_kuroido averages only its levels 195..255.
        x_max2 = 1.5 * bitmap1.Width / yoko_su_0 + corner_x(2)
        x_min2 = 1.1 * bitmap1.Width / yoko_su_0 + corner_x(2)
        y_max2 = corner_y(2) - 0.2 * bitmap1.Height / tate_su_0
        y_min2 = corner_y(2) - 0.6 * bitmap1.Height / tate_su_0
        color2 = 0
        k_k = 0
        color2 = 0
        For i = 0 To 255
            kuro_hindo2(i) = 0
        Next
        For p_x = x_min2 To x_max2
            For yy = y_min2 To y_max2
                color1 = bitmap1.GetPixel(p_x, yy)
                pixel_R = color1.R
                pixel_B = color1.B
                pixel_G = color1.G
                k_k = k_k + 1
                color2 = Int((pixel_R + pixel_G + pixel_B) / 3)
                kuro_hindo2(color2) = kuro_hindo2(color2) + 1
            Next
        Next
        k_k = 0
        color2 = 0
        For i = 195 To 255
            color2 = i * kuro_hindo2(i) + color2
            k_k = k_k + kuro_hindo2(i)
        Next
        bg_kuroido = color2 / k_k

        one_point = -600 / (bg_kuroido - kuroido)
        tokuten_ritu = Val(Me.TextBox7.Text)
        If tokuten_ritu >= 90 Then
            tokuten_ritu = 90
        End If
        If tokuten_ritu <= 10 Then
            tokuten_ritu = 10
        End If
        kijun_kuroido = ((bg_kuroido * tokuten_ritu) + (kuroido * (100 - tokuten_ritu))) / 100

        On Error GoTo L2
        '左下隅のマークが読み取れない場合がある()
        On Error GoTo 0
        GoTo L3
L2:
        If CheckBox3.Checked = True Then
            MsgBox("左下隅のマークが薄すぎる可能性があります。停止します。")
        End If
        On Error GoTo 0
        bunseki_flg = False
        ListBox4.Items.Add("左下隅のマークが薄すぎる可能性があります。")
        FileClose()
        GoTo L12
L3:
        ' mark_sheet_no is checked after read_mark_type. A value outside 0..1023 puts the file
        ' name into ListBox1 and stops the analysis.
        read_mark_type()
        data_no = 0
        d12 = ""

        If mark_sheet_no < 0 Or mark_sheet_no > 1023 Then
            ListBox1.Items.Add(fnam)
            ListBox4.Items.Add("マークシート番号のエラー（１０２４以上）です。")
            Me.Button6.Enabled = True
            FileClose()
            GoTo L12
        End If
        mojiretu_count = 0
        ' The layout is read only when the sheet number differs from the one loaded last time;
        ' otherwise the arrays from the previous file are reused. Each file holds 12 sheet
        ' numbers. Example: sheet 30 gives Int(29/12)+1 = 3, which becomes
        ' "mark_sheet_data_0003.txt".
        If mark_sheet_no <> target_mark_sheet_no Then
            i = Int((mark_sheet_no - 1) / 12) + 1
            fmt = "0000" & RTrim(LTrim(Str(i)))
            fmt = fmt.Substring(Len(fmt) - 4, 4) & ".txt"
            fmt = "mark_sheet_data_" & fmt
            If Not Dir(program_data_folder & "\" & fmt) = fmt Then
                bunseki_flg = False
                Button6.Enabled = True
                If CheckBox3.Checked = True Then
                    MsgBox("マークシートを読み取るために必要なデータが取得できないので中断します(1)")
                End If
                ListBox4.Items.Add("マークシートを読み取るために必要なデータが取得できないので中断します(1)")
                FileClose()
                GoTo L12
            End If

            first_line_str = ""
            ' Records are read with Input as delimited fields. Each record starts with a header
            ' token and a sheet number and ends with a 999 token.
            FileOpen(1, program_data_folder & "\" & fmt, OpenMode.Input)
            Input(1, first_line_str)
            ' "0" means the header token was just consumed as the first field, so the loop must
            ' not read it again. "1" means the loop reads the header itself.
            If first_line_str <> "Rakuraku_Mark_Sheet_Data" Then
                first_line_str = "1"
            Else
                first_line_str = "0"
            End If
L4:
            ' Each pass examines one record. mojiretu_count counts the records tried and appears
            ' in the (2) message.
            Do
                mojiretu_count = mojiretu_count + 1
                If EOF(1) Then
                    Button6.Enabled = True
                    bunseki_flg = False
                    FileClose()
                    If CheckBox3.Checked = True Then
                        MsgBox("マークシートを読み取るために必要なデータが取得できないので終了します(2)" & RTrim(LTrim(Str(mojiretu_count))))
                    End If
                    ListBox4.Items.Add("マークシートを読み取るために必要なデータが取得できないので終了します(2)" & RTrim(LTrim(Str(mojiretu_count))))
                    GoTo L12
                End If
                If first_line_str = "1" Then
                    '旧形式には見出し語がなかった。
                    Input(1, d12)
                Else
                    '保存形式が変わった()
                    d12 = "Rakuraku_Mark_Sheet_Data"
                    first_line_str = "1"
                End If
                If d12 <> "Rakuraku_Mark_Sheet_Data" Then
                    bunseki_flg = False
                    If CheckBox3.Checked = True Then
                        MsgBox("マークシートを読み取るために必要なデータが取得できないので終了します(3)")
                    End If
                    ListBox4.Items.Add("マークシートを読み取るために必要なデータが取得できないので終了します(3)")
                    FileClose()
                    Button6.Enabled = True
                    GoTo L12
                End If
                If EOF(1) Then
                    Button6.Enabled = True
                    bunseki_flg = False
                    FileClose()
                    If CheckBox3.Checked = True Then
                        MsgBox("マークシートを読み取るために必要なデータが取得できないので終了します(4)")
                    End If
                    ListBox4.Items.Add("マークシートを読み取るために必要なデータが取得できないので終了します(4)")
                    GoTo L12
                End If
                Input(1, d12)
                mark_sheet_no_in = Val(d12)
                ' Record numbers must be 1..1023; 0 is rejected here even though the earlier check
                ' allows it.
                If mark_sheet_no_in <= 0 Or mark_sheet_no_in > 1023 Or EOF(1) Then
                    Button6.Enabled = True
                    bunseki_flg = False
                    bunseki_flg = False
                    FileClose()
                    If CheckBox3.Checked = True Then
                        MsgBox("マークシートを読み取るために必要なデータが取得できないので終了します(5)")
                    End If
                    ListBox4.Items.Add("マークシートを読み取るために必要なデータが取得できないので終了します(5)")
                    GoTo L12
                End If
                ' For a record with another number, fields are skipped up to its 999 separator,
                ' and the search resumes with the next record at L4.
                If mark_sheet_no <> mark_sheet_no_in Then
                    'データの切れ目まで読む()
                    Do
                        If EOF(1) Then
                            bunseki_flg = False
                            ListBox4.Items.Add("マークシートを読み取るために必要なデータが取得できないので終了します(6)")
                            FileClose()
                            GoTo L12
                        End If
                        Input(1, d12)
                        If Val(d12) = 999 Then
                            GoTo L4
                        End If
                    Loop
                End If
                Exit Do
            Loop

            mark_str_prv = Label32.Text
            If Len(Label32.Text) < 2 Then
                mark_str_prv = "1234567890ABCDEFGHIJKLMNOPQRSTU"
            End If
            ' Sheets below 512 other than 293 use the default cell grid. All other sheets read
            ' their width and height in cells from the record.
            If mark_sheet_no <> 293 And mark_sheet_no < 512 Then
                yoko_su = yoko_su_0
                tate_su = tate_su_0
            Else
                If mark_sheet_no = 515 Or mark_sheet_no = 516 Or mark_sheet_no = 517 Then
                    mark_str_prv = "1234567890ABCDEFGH"
                End If
                If EOF(1) Then
                    ListBox4.Items.Add("マークシートを読み取るために必要なデータが取得できないので終了します(7)")
                    Button6.Enabled = True
                    bunseki_flg = False
                    FileClose()
                    GoTo L12
                End If
                Input(1, d12)
                yoko_su = Val(d12)
                Input(1, d12)
                tate_su = Val(d12)
            End If
            ' id_kosu must be 0..20. It is followed by 10 x positions per ID digit and then 10 y
            ' positions per digit, all x values before any y values.
            Input(1, id_kosu)
            If id_kosu < 0 Or id_kosu > 20 Or EOF(1) Then
                bunseki_flg = False
                FileClose()
                ListBox4.Items.Add("IDけた数が20を超えています。")
                GoTo L12
            Else
                If id_kosu <> 0 Then
                    For i = 1 To id_kosu
                        For jj = 0 To 9
                            If EOF(1) Then
                                ListBox4.Items.Add("マークシートを読み取るために必要なデータが取得できないので終了します(7)")
                                bunseki_flg = False
                                FileClose()
                                GoTo L12
                            End If
                            Input(1, d12)
                            'ID等の移動座標データ()
                            id_x(i, jj) = Val(d12)
                        Next
                    Next

                    For i = 1 To id_kosu
                        For jj = 0 To 9
                            If EOF(1) Then
                                bunseki_flg = False
                                FileClose()
                                ListBox4.Items.Add("マークシートを読み取るために必要なデータが取得できないので終了します(8.5)")
                                GoTo L12
                            End If
                            Input(1, d12)
                            id_y(i, jj) = Val(d12)
                        Next
                    Next
                End If
            End If
            If EOF(1) Then
                bunseki_flg = False
                FileClose()
                ListBox4.Items.Add("マークシートを読み取るために必要なデータが取得できないので終了します(9)")
                GoTo L12
            End If
            Input(1, d12)
            groupe_count = Val(d12)
            ' Only widths 1..groupe_count are cleared, so a group that occupies a single cell
            ' keeps width 0.
            For jj = 1 To groupe_count
                groupe_width(jj) = 0
            Next
            If EOF(1) Then
                ListBox4.Items.Add("マークシートを読み取るために必要なデータが取得できないので終了します(10)")
                bunseki_flg = False
                FileClose()
                GoTo L12
            End If
            Input(1, d12)
            ' Each of the three loops below tests its end condition only after a read, so at least
            ' one value is read even when count_i is 0 or less.
            count_i = Val(d12)
            i = 0
            jj = 0
            prev_groupe = 0
            same_count = 0
            max_color = 0
            Do
                ' jj holds the last group number read, so a group number of 999 stops the read on
                ' the next pass.
                If jj = 999 Or EOF(1) Then
                    bunseki_flg = False
                    ListBox4.Items.Add("マークシートを読み取るために必要なデータが取得できないので終了します(11)")
                    FileClose()
                    GoTo L12
                End If
                Input(1, d12)
                i = i + 1
                jj = Val(d12)
                ' groupe_width records the length of a run of equal consecutive group numbers.
                ' Example: 2,2,2 sets the width of group 2 to 2 and then 3, and the first cell of
                ' the run does not change it.
                If jj = prev_groupe Then
                    same_count = same_count + 1
                    groupe_width(jj) = same_count + 1
                Else
                    prev_groupe = jj
                    same_count = 0
                End If
                ' Runs are detected on the signed value, but the stored group number is its
                ' absolute value.
                groupe_(i) = Math.Abs(jj)
            Loop Until i >= count_i
            i = 0
            jj = 0
            Do
                If jj = 999 Or EOF(1) Then
                    ListBox4.Items.Add("マークシートを読み取るために必要なデータが取得できないので終了します(12)")
                    bunseki_flg = False
                    FileClose()
                    GoTo L12
                End If
                Input(1, d12)
                i = i + 1
                mark_x(i) = Val(d12)
            Loop Until i >= count_i
            i = 0
            jj = 0
            Do
                If jj = 999 Or EOF(1) Then
                    ListBox4.Items.Add("マークシートを読み取るために必要なデータが取得できないので終了します(13)")
                    bunseki_flg = False
                    FileClose()
                    GoTo L12
                End If
                Input(1, d12)
                i = i + 1
                mark_y(i) = Val(d12)
            Loop Until i >= count_i
        End If

        '四隅を求める
        uux(1) = (corner_x(4) - corner_x(1)) / yoko_su
        uuy(1) = (corner_y(4) - corner_y(1)) / yoko_su
        vvx(1) = (corner_x(2) - corner_x(1)) / tate_su
        vvy(1) = (corner_y(2) - corner_y(1)) / tate_su
        uux(2) = (corner_x(3) - corner_x(2)) / yoko_su
        uuy(2) = (corner_y(3) - corner_y(2)) / yoko_su
        vvx(2) = (corner_x(1) - corner_x(2)) / tate_su
        vvy(2) = (corner_y(1) - corner_y(2)) / tate_su
        uux(3) = (corner_x(2) - corner_x(3)) / yoko_su
        uuy(3) = (corner_y(2) - corner_y(3)) / yoko_su
        vvx(3) = (corner_x(4) - corner_x(3)) / tate_su
        vvy(3) = (corner_y(4) - corner_y(3)) / tate_su
        uux(4) = (corner_x(1) - corner_x(4)) / yoko_su
        uuy(4) = (corner_y(1) - corner_y(4)) / yoko_su
        vvx(4) = (corner_x(3) - corner_x(4)) / tate_su
        vvy(4) = (corner_y(3) - corner_y(4)) / tate_su

        ' Remembers the loaded layout so the next file with the same sheet number skips the file
        ' read.
        target_mark_sheet_no = mark_sheet_no
        If mark_sheet_no = 513 Then
            mark_str_prv = "1 "
        End If

        w_mark = Val(Me.TextBox5.Text)
        On Error GoTo 0
        ' The grid needs column 0, ID columns 1..20 and one column per group from 21 onward. Sheet
        ' 513 instead grows to 1010 columns, adding from the current count up to index 1009.
        If Form3.DataGridView2.ColumnCount < groupe_count + 21 Then
            'ColumnCount = 列の数()
            ' Mono's grid adds no cells to the new row while the current cell is on it, so the
            ' current cell is taken off before each widening.
            Form3.DataGridView2.CurrentCell = Nothing
            If mark_sheet_no = 513 Then
                x_sa = Form3.DataGridView2.ColumnCount
                For ii = x_sa To 1009
                    Form3.DataGridView2.Columns.Add("", "")
                Next
            Else
                Form3.DataGridView2.ColumnCount = groupe_count + 21
            End If
        End If
        jj = 1
        d12 = ""
        ' jj starts at 1. A layout whose first cell is in group 1 begins in the same-group path
        ' with x_sa=1; any other first group first flushes an empty answer into slot 21.
        x_sa = 1
        match_count = 0
        data_col = 20
        mark_str = mark_str_prv
        d12 = ""
        max_color = 0
        header_groupe = -2
        For i = 1 To count_i
            ' An out-of-range cell writes "(Er)" and jumps to L7. That skips the remaining cells
            ' and the final flush and goes straight to the ID digits.
            If mark_x(i) > yoko_su Or mark_y(i) > tate_su Or mark_x(i) < 1 Or mark_y(i) < 1 Then
                '警告は出さない()
                data_col = data_col + 1
                row_data(data_col) = "(Er)"
                GoTo L7
            End If
            ' Row 0 of the grid at column group+20 holds that group's choice labels, padded with
            ' spaces to 36 characters. Example: "ABC" becomes "ABC" followed by 33 spaces. A blank
            ' cell or a missing column falls back to mark_str_prv.
            If Form3.DataGridView2.RowCount > 0 Then
                If Form3.DataGridView2.ColumnCount > groupe_(i) + 20 Then
                    z = groupe_(i) + 20
                    mark_str = Form3.DataGridView2(z, 0).Value
                    mark_str = RTrim(LTrim(mark_str))
                    If mark_str = "" Then
                        mark_str = mark_str_prv
                    Else
                        mark_str = mark_str & "                                       "
                        mark_str = mark_str.Substring(0, 36)
                    End If
                Else
                    mark_str = mark_str_prv
                End If
            Else
                mark_str = mark_str_prv
            End If
            TextBox9.Text = max_color
            If (mark_sheet_no = 66 Or mark_sheet_no = 65 Or mark_sheet_no = 67) And groupe_(i) = 3 Then
                mark_str = "ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890"
            End If

            ' Runs once when each new group starts. The label is extended with dots, and its first
            ' groupe_width characters are written back to row 0. Example: label "1 " with width 4
            ' becomes "1 ..".
            If groupe_(i) = header_groupe Then

            Else
                header_groupe = groupe_(i)
                mark_str = mark_str & dots.Substring(0, groupe_width(header_groupe))
                Form3.DataGridView2(z, 0).Value = mark_str.Substring(0, groupe_width(header_groupe))
            End If

            ' A cell counts as marked when kuro_wariai returns more than the TextBox5 value.
            If kuro_wariai(mark_x(i), mark_y(i), True, True) > w_mark Then
                ' jj is the current group, x_sa is the 1-based choice position and match_count is
                ' the number of marks found so far. Several marks in one group are joined with
                ' "･".
                If jj = groupe_(i) Then
                    ' Trace with labels "12345" in the group: cell 1 unmarked moves x_sa to 2,
                    ' cell 2 marked gives "2", cell 3 unmarked moves x_sa to 4, and cell 4 marked
                    ' gives "2･4".
                    If match_count = 0 Then
                        d12 = LTrim(Str(x_sa))
                        ' A first mark whose position lies beyond the label yields "?" instead of
                        ' a character.
                        If x_sa > Len(mark_str) Then
                            d12 = "?"
                        Else
                            On Error GoTo L5
                            d12 = mark_str.Substring(x_sa - 1, 1)
                            GoTo L6
L5:
                        End If
                    Else
                        ' A position past 36 adds "･?". A label too short for the position is
                        ' replaced by mark_str_prv before its character is taken.
                        If x_sa > 36 Then
                            d12 = d12 & "･?"
                        Else
                            If mark_str.Length <= x_sa Then
                                mark_str = mark_str_prv
                            End If
                            d12 = d12 & "･" & mark_str.Substring(x_sa - 1, 1)
                        End If
                    End If
L6:
                    match_count = match_count + 1
                    x_sa = x_sa + 1
                Else
                    ' On a group change, the previous group's answer goes into the next row_data
                    ' slot (data_col), starting at 21. This matches grid column group+20.
                    data_col = data_col + 1

                    d12 = RTrim(LTrim(d12))
                    ' With CheckBox6, a blank answer becomes Label26's text. With CheckBox5, two or
                    ' more marks become Label24's text.
                    If CheckBox6.Checked = True And Len(d12) = 0 Then
                        d12 = Label26.Text
                    ElseIf CheckBox5.Checked = True And Len(d12) >= 2 Then
                        d12 = Label24.Text
                    End If
                    row_data(data_col) = d12
                    jj = groupe_(i)
                    x_sa = 2
                    match_count = 1
                    ' If the first cell of the new group is marked, the answer starts with the
                    ' label's first character, and counting continues from position 2.
                    d12 = mark_str.Substring(0, 1)
                End If

            Else
                ' An unmarked cell in the current group only moves the choice position forward.
                If jj = groupe_(i) Then
                    x_sa = x_sa + 1
                Else
                    ' A group change with no mark flushes the previous answer the same way and
                    ' starts the new group with an empty answer.
                    data_col = data_col + 1
                    d12 = RTrim(LTrim(d12))
                    If CheckBox6.Checked = True And Len(d12) = 0 Then
                        d12 = Label26.Text
                    ElseIf CheckBox5.Checked = True And Len(d12) >= 2 Then
                        d12 = Label24.Text
                    End If
                    row_data(data_col) = d12
                    jj = groupe_(i)
                    x_sa = 2
                    match_count = 0
                    d12 = ""
                End If
            End If
        Next
        '一番最後の処理
        data_col = data_col + 1
        d12 = RTrim(LTrim(d12))
        If CheckBox6.Checked = True And Len(d12) = 0 Then
            d12 = Label26.Text
        ElseIf CheckBox5.Checked = True And Len(d12) >= 2 Then
            d12 = Label24.Text
        End If
        row_data(data_col) = d12
' Reached after the final flush, or directly from an "(Er)" cell.
L7:
        On Error GoTo 0
        '○ＩＤデータを読み込む()

        user_id = ""
        wk_str = Form3.DataGridView2(1, 0).Value
        wk_int = 0
        ' ID digit i goes into row_data(i), using row 0, column i as its ten labels, or "0123456789"
        ' written back there when empty. Several marks are concatenated, and no mark leaves an
        ' empty string.
        If id_kosu > 0 Then
            For i = 1 To id_kosu
                wk_str = RTrim(LTrim(Form3.DataGridView2(i, 0).Value))
                If wk_str = "" Then
                    wk_str = "0123456789"
                    Form3.DataGridView2(i, 0).Value = wk_str
                End If
                x_sa = 0
                d12 = ""
                For jj = 0 To 9
                    If kuro_wariai(id_x(i, jj), id_y(i, jj), True, True) > w_mark Then
                        ' A label shorter than the marked position is extended with "?", so a mark
                        ' beyond it reads as "?".
                        If Len(wk_str) <= jj Then
                            wk_str = wk_str & "???????????????????????????????????????????????"
                        End If
                        d12 = d12 & wk_str.Substring(jj, 1) 'データ読み込み（ユーザID）
                        x_sa = x_sa + 1
                    End If
                Next
                If x_sa = 0 Then
                    d12 = " "
                End If
                d12 = RTrim(LTrim(d12))
                row_data(i) = d12
            Next
        End If
        '読み込み終了()
        If Form3.DataGridView2.ColumnCount < data_col + 2 Then
            Form3.DataGridView2.CurrentCell = Nothing
            Form3.DataGridView2.ColumnCount = data_col + 2
        End If
        ' The current cell is moved to column 0 of the last row before the new row is appended.
        Form3.DataGridView2.CurrentCell = Form3.DataGridView2(0, Form3.DataGridView2.RowCount - 1)
        ' Mono's grid refuses a row with more values than columns.
        ReDim Preserve row_data(Form3.DataGridView2.ColumnCount - 1)
        Form3.DataGridView2.Rows.Add(row_data)
        ' Closes the layout file. When the layout came from the cache, no file was opened in this
        ' call.
        FileClose(1)
        set_u_folder()
        ' Columns 1..20 get ID digit headers, and columns from 21 are numbered from 1, so column
        ' 21 is headed "1".
        For i = 2 To 21
            Form3.DataGridView2.Columns(i - 1).HeaderText = "ID" & RTrim(LTrim(Str(i - 1))) & "桁目"
        Next
        For i = 21 To Form3.DataGridView2.ColumnCount - 1
            Form3.DataGridView2.Columns(i).HeaderText = RTrim(LTrim(Str(i - 20)))
        Next

        '更新と更新完了表示()
        My.Forms.Form2.pctSource.Image = bitmap1
        My.Forms.Form2.pctSource.Refresh()

        i = 0
        If CheckBox2.Checked = True Then
            '結果ファイル作成用フォルダーがなければつくる()
            If Dir(tmp_folder, vbDirectory) = "" Then
                Directory.CreateDirectory(tmp_folder)
            End If

            ' Example: scan.png saves as "(結果)scan.jpg". If that file exists, "(結果)scan-1.jpg" is
            ' tried, then "-2", and so on.
            jpg_name = Path.GetFileNameWithoutExtension(fnamR) & ".jpg"
LL0:
            If Dir(tmp_folder & "\(結果)" & jpg_name) = "" Then
                ' The saved JPEG is Form2's image, which includes the red corner squares. The save
                ' path has its backslashes changed to the platform separator; the existence check
                ' uses the backslash form.
                My.Forms.Form2.pctSource.Image.Save((tmp_folder & "\(結果)" & jpg_name).Replace("\", Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Jpeg)
                ListBox3.Items.Add(tmp_folder & "\(結果)" & jpg_name)
                GoTo L12
            Else
                '同一ファイルがすでにある場合()
                i = i + 1
                jpg_name = Path.GetFileNameWithoutExtension(fnamR) & "-" & RTrim(LTrim(Str(i))) & ".jpg"
                GoTo LL0
            End If
        Else
            ' Without a saved file, ListBox3 gets a "/////" entry instead of a path.
            ListBox3.Items.Add("/////")
        End If
        GoTo L12
        end_flg = True
        Resume L12

        '背景色の黒を赤に置き換える()
        For p_x = 0 To bitmap1.Width - 1
            For yy = 0 To bitmap1.Height - 1
                color1 = bitmap1.GetPixel(p_x, yy)
                pixel_R = color1.R
                pixel_B = color1.B
                pixel_G = color1.G
                color2 = Int((pixel_B + pixel_G + pixel_B) / 3)
                If color2 < black_border Then
                    bitmap1.SetPixel(p_x, yy, System.Drawing.Color.Red)
                End If
            Next
        Next
        My.Forms.Form2.pctSource.Image = bitmap1
        My.Forms.Form2.pctSource.Refresh()

        bunseki_flg = True

        GoTo L12
' Catches errors raised while the L10 handler is active. Resume clears the error state before
' continuing at L12.
L10:
        ListBox4.Items.Add(fnam & " が読めません")
        FileClose()
        bunseki_flg = False
        Resume L12
L12:
        On Error GoTo 0
        ' Shows this form again and puts bitmap1 back on Form2. DoEvents lets pending repaints run
        ' before the caller moves on.
        Me.Visible = True

        My.Forms.Form2.pctSource.Image = bitmap1
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
