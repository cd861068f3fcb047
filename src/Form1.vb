' Measures how dark each grid cell of a scanned sheet image is, and uses those readings to decide
' the image's orientation and decode a sheet number from a row of marks. The image lives in
' Form2's pctSource. kuro_wariai turns a column and row into a pixel box using the corner points
' and per-corner step vectors in corner_x, corner_y, uux, uuy, vvx and vvy, so those must be
' filled before rotation or read_mark_type runs. Those two methods share the grid counts yoko_su
' and tate_su and the percentage threshold typed into TextBox5. kaiki_line fits and draws straight
' lines through sampled points, and read_multi_img shows every frame of chosen image files.
Imports System.Drawing.Imaging

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pctSource As System.Windows.Forms.PictureBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label

    ''' <summary>
    ''' Brightness cutoff: a pixel counts as dark when the average of its R, G and B is at most
    ''' black_border + 10.
    ''' </summary>
    Dim black_border As Integer
    ''' <summary>
    ''' Column and row counts of the grid; kuro_wariai uses them both to pick the nearest corner and
    ''' to count steps back from the far edges, and rotation temporarily swaps in yoko_su_0 and
    ''' tate_su_0.
    ''' </summary>
    Dim yoko_su As Integer
    Dim tate_su As Integer
    Dim mark_sheet_no As Integer
    Dim tate_su_0 As Integer
    Dim yoko_su_0 As Integer
    Dim def_black As Integer
    Dim chk_flg As Boolean
    Dim di As Integer
    Dim dj As Integer
    Dim id_kosu As Integer
    Dim groupe_count As Integer
    Dim count_i As Integer
    Dim user_id As String

    ''' <summary>
    ''' Decodes a 10-bit number from ten cells near the bottom of the grid and stores it in
    ''' mark_sheet_no; marked cells also get a red frame drawn, because show_mark is passed as True.
    ''' </summary>
    Private Sub read_mark_type()
        Dim mark_param As Integer
        Dim kuro_pixel As Integer
        Dim sheet_no As Integer


        ' Bits 0 to 6 are columns 1 to 7 of the second-to-last row (tate_su - 1); bits 7 to 9 are
        ' columns 5 to 7 of the last row (tate_su).
        Dim y(9) As Integer
        Dim x(9) As Integer
        Dim i As Integer

        sheet_no = 0
        x(0) = 1
        y(0) = tate_su - 1
        x(1) = 2
        y(1) = tate_su - 1
        x(2) = 3
        y(2) = tate_su - 1
        x(3) = 4
        y(3) = tate_su - 1
        x(4) = 5
        y(4) = tate_su - 1
        x(5) = 6
        y(5) = tate_su - 1
        x(6) = 7
        y(6) = tate_su - 1
        x(7) = 5
        y(7) = tate_su
        x(8) = 6
        y(8) = tate_su
        x(9) = 7
        y(9) = tate_su

        ' Val gives 0 for empty or non-numeric text, and then any cell whose truncated score is 1
        ' or more counts as marked.
        mark_param = Val(TextBox5.Text)

        For i = 0 To 9
            kuro_pixel = kuro_wariai(x(i), y(i), False, True)
            '印を読み取る
            If kuro_pixel > mark_param Then
                ' Each marked cell adds its bit weight: if only cells 0, 3 and 8 are marked, the
                ' sum is 1 + 8 + 256 = 265.
                sheet_no = sheet_no + 2 ^ i
            End If

        Next

        mark_sheet_no = sheet_no

    End Sub

    ''' <summary>
    ''' Checks a reference pattern of cells to find the sheet's orientation, and rotates Form2's
    ''' image in place when it is not upright; it returns 0 when nothing was turned and 1 for either
    ''' rotation.
    ''' </summary>
    Private Function rotation() As Integer

        Dim tmp_tate_su As Integer
        Dim tmp_yoko_su As Integer

        Dim img As Bitmap

        Dim mark_param As Integer

        Dim target_i As Integer
        Dim target_j As Integer

        Dim continue_flg As Boolean

        Dim rotat As Integer


        ' kuro_wariai reads yoko_su and tate_su, so the orientation grid counts are put in for the
        ' checks and the originals are restored before returning.
        tmp_tate_su = tate_su
        tmp_yoko_su = yoko_su

        tate_su = tate_su_0
        yoko_su = yoko_su_0


        mark_param = Val(TextBox5.Text)

        img = Form2.pctSource.Image

        continue_flg = False

        rotat = 0

        ' A comparison is strict, so a score exactly equal to the threshold matches neither > nor
        ' <. Upright means columns 1, 3 and 4 of the last row are dark and column 2 is light.
        ' Turned 180 degrees, column c of the last row lands in column yoko_su_0 - c + 1 of row 1:
        ' with 30 columns, 1, 3, 4 and 2 become 30, 28, 27 and 29, which is the second test.
        If kuro_wariai(1, tate_su_0, False, False) > mark_param And
             kuro_wariai(3, tate_su_0, False, False) > mark_param And
             kuro_wariai(4, tate_su_0, False, False) > mark_param And
             kuro_wariai(2, tate_su_0, False, False) < mark_param Then

            '回転しない状態

            rotat = 0

        ElseIf kuro_wariai(yoko_su_0, 1, False, False) > mark_param And
         kuro_wariai(yoko_su_0 - 2, 1, False, False) > mark_param And
         kuro_wariai(yoko_su_0 - 3, 1, False, False) > mark_param And
         kuro_wariai(yoko_su_0 - 1, 1, False, False) < mark_param Then

            '180度回転

            ' libgdiplus here crashes when it turns a 24-bit bitmap, so a 32-bit copy is turned.
            img = New Bitmap(img)
            img.RotateFlip(RotateFlipType.Rotate180FlipNone)
            Form2.pctSource.Image = img
            Form2.pctSource.Refresh()

            rotat = 1

        Else

            ' continue_flg is still False here, so any image that matches neither pattern is
            ' turned 90 degrees clockwise; this branch does not call Refresh.
            If continue_flg = False Then

                img = New Bitmap(img)
                img.RotateFlip(RotateFlipType.Rotate90FlipNone)
                Form2.pctSource.Image = img

                rotat = 1
            End If

        End If

        ' The grid counts are restored on every path, so callers see the same yoko_su and tate_su
        ' they had before.
        tate_su = tmp_tate_su
        yoko_su = tmp_yoko_su
        Return rotat

    End Function

    ''' <summary>
    ''' Returns the truncated percentage of dark pixels inside one cell, given by column target_i
    ''' and row target_j, both counted from 1. It may draw a red frame on the same bitmap it
    ''' samples.
    ''' </summary>
    Private Function kuro_wariai(ByVal target_i As Double, ByVal target_j As Double, ByVal mark_flg As Boolean, ByVal show_mark As Boolean) As Integer
        ' Because mark_flg is overwritten here, the value passed for it has no effect; drawing
        ' depends only on show_mark and the threshold.
        mark_flg = True

        Dim xx As Integer
        Dim yy As Integer
        Dim width_x As Integer
        Dim width_y As Integer

        Dim x1 As Integer
        Dim y1 As Integer
        Dim x2 As Integer
        Dim y2 As Integer

        Dim img As Bitmap
        Dim px As Integer
        Dim pixel_R As Integer
        Dim pixel_B As Integer
        Dim pixel_G As Integer

        Dim c As Color
        Dim i As Integer
        Dim j As Integer

        Dim x_length As Double
        Dim y_length As Double
        Dim area As Double
        Dim kuro_pixel As Double
        Dim kuro_pixel_int As Integer
        Dim mark_param As Integer

        Dim x_cut_length As Double
        Dim y_cut_length As Double
        Dim default_size As Double

        ' Trims 23 percent of the cell size from each side, so the count covers only the middle of
        ' the cell.
        default_size = 23
        x_cut_length = default_size
        y_cut_length = default_size

        img = Form2.pctSource.Image


        '○の大きさを求める

        width_x = (corner_x(4) - corner_x(1)) / yoko_su
        width_y = (corner_y(2) - corner_y(1)) / tate_su

        ' The cell is located from the nearest of four corners, by whole steps along that corner's
        ' vectors. For example, with yoko_su = 10 and tate_su = 20, cell (8, 3) has 8 > 5 and 3 <=
        ' 10, so it uses corner 4. It then moves 10 - 8 + 1 = 3 steps of uu(4) and 3 - 1 = 2 steps
        ' of vv(4).
        If target_i <= yoko_su / 2 Then
            If target_j <= tate_su / 2 Then
                x1 = corner_x(1) + (target_i - 1) * uux(1) + (target_j - 1) * vvx(1)
                y1 = corner_y(1) + (target_i - 1) * uuy(1) + (target_j - 1) * vvy(1)

                ' The box is axis-aligned: its width is the length of the u step vector and its
                ' height the length of the v step vector, whatever their direction.
                x2 = x1 + Math.Sqrt(uux(1) * uux(1) + uuy(1) * uuy(1))
                y2 = y1 + Math.Sqrt(vvx(1) * vvx(1) + vvy(1) * vvy(1))
            Else
                x1 = corner_x(2) + (target_i - 1) * uux(2) + (tate_su - target_j + 1) * vvx(2)
                y1 = corner_y(2) + (target_i - 1) * uuy(2) + (tate_su - target_j + 1) * vvy(2)
                x2 = x1 + Math.Sqrt(uux(2) * uux(2) + uuy(2) * uuy(2))
                y2 = y1 + Math.Sqrt(vvx(2) * vvx(2) + vvy(2) * vvy(2))
            End If
        Else
            If target_j <= tate_su / 2 Then
                x1 = corner_x(4) + (yoko_su - target_i + 1) * uux(4) + (target_j - 1) * vvx(4)
                y1 = corner_y(4) + (yoko_su - target_i + 1) * uuy(4) + (target_j - 1) * vvy(4)
                x2 = x1 + Math.Sqrt(uux(4) * uux(4) + uuy(4) * uuy(4))
                y2 = y1 + Math.Sqrt(vvx(4) * vvx(4) + vvy(4) * vvy(4))
            Else
                x1 = corner_x(3) + (yoko_su - target_i + 1) * uux(3) + (tate_su - target_j + 1) * vvx(3)
                y1 = corner_y(3) + (yoko_su - target_i + 1) * uuy(3) + (tate_su - target_j + 1) * vvy(3)
                x2 = x1 + Math.Sqrt(uux(3) * uux(3) + uuy(3) * uuy(3))
                y2 = y1 + Math.Sqrt(vvx(3) * vvx(3) + vvy(3) * vvy(3))
            End If
        End If


        x_length = x2 - x1
        y_length = y2 - y1

        ' Example: a 40 px wide box gives 40 * 23 / 100 = 9.2, and Int gives 9, so 9 px are cut
        ' from each side, leaving x2 - x1 = 22.
        x_cut_length = x_length * x_cut_length / 100
        y_cut_length = y_length * y_cut_length / 100

        x1 = x1 + Int(x_cut_length)
        x2 = x2 - Int(x_cut_length)


        y1 = y1 + Int(y_cut_length)
        y2 = y2 - Int(y_cut_length)

        area = 0
        kuro_pixel = 0
        kuro_pixel_int = 0


        Form2.pctSource.Image = img


        ' If GetPixel goes beyond the bitmap's right or bottom edge, control jumps straight to the
        ' score, using only the pixels counted so far.
        On Error GoTo ERROR_RETURN


        ' Clamping keeps the start corner from going negative, and an inverted box becomes one
        ' step wide instead of leaving the loops empty.
        If x1 < 0 Then x1 = 0
        If y1 < 0 Then y1 = 0
        If y2 < y1 Then y2 = y1 + 1
        If x2 < x1 Then x2 = x1 + 1

        '黒い画素数を数える
        For i = x1 To x2
            For j = y1 To y2

                c = img.GetPixel(i, j)
                pixel_R = c.R
                pixel_B = c.B
                pixel_G = c.G

                ' Example: with black_border = 100, the pixel (120, 100, 80) averages 100, which
                ' is at most 110, so it counts as dark.
                px = Int((pixel_R + pixel_G + pixel_B) / 3)
                If px <= black_border + 10 Then kuro_pixel = kuro_pixel + 1
            Next
        Next


' The loops include both ends, so they count (x2 - x1 + 1) * (y2 - y1 + 1) pixels, but the divisor
' is (x2 - x1) * (y2 - y1). A fully dark 22 by 22 span gives 100 * 529 / 484, which truncates to
' 109, so scores can exceed 100.
ERROR_RETURN:
        '面積を求める
        x_length = x2 - x1
        y_length = y2 - y1

        area = 100 * kuro_pixel / (x_length * y_length)
        kuro_pixel_int = Int(area)

        If mark_flg Then

            '印を表示する
            mark_param = Val(TextBox5.Text)
            ' Only draws when show_mark is set and the cell is strictly above the threshold. The
            ' red frame sits 2 to 3 px outside the counted box.
            If kuro_pixel_int > mark_param And show_mark Then


                For px = x1 - 3 To x2 + 3
                    img.SetPixel(px, y1 - 2, Color.Red)
                    img.SetPixel(px, y1 - 3, Color.Red)
                    img.SetPixel(px, y2 + 2, Color.Red)
                    img.SetPixel(px, y2 + 3, Color.Red)
                Next
                For py = y1 - 3 To y2 + 3
                    img.SetPixel(x1 - 2, py, Color.Red)
                    img.SetPixel(x2 + 2, py, Color.Red)
                    img.SetPixel(x1 - 3, py, Color.Red)
                    img.SetPixel(x2 + 3, py, Color.Red)

                Next
            End If

            ' Setting the same bitmap again makes the picture box show the frame drawn with
            ' SetPixel.
            Form2.pctSource.Image = img

        End If


        Return kuro_pixel_int

    End Function

    ''' <summary>
    ''' Fits a least-squares line y = k * x + l to the 101 sampled points in kaiki_x and kaiki_y
    ''' (indices 0 to 100), and stores it as side number place. It then draws all four stored lines
    ''' on this form's pctSource, including lines left from earlier calls.
    ''' </summary>
    Private Sub kaiki_line(ByVal place As Integer)

        Dim k As Double
        Dim l As Double
        Dim suu As Integer
        Dim sumx As Double
        Dim sumy As Double
        Dim sumx2 As Double
        Dim sumy2 As Double
        Dim sumxy As Double
        Dim xx As Double
        Dim x1 As Double
        Dim y1 As Double
        Dim num As Integer
        Dim img As Bitmap
        Dim i As Integer
        Dim j As Integer
        Dim yy As Double
        Dim max_ii As Integer
        Dim tmp As Double
        Dim ii As Integer

        suu = 0
        sumx = 0
        sumy = 0
        x1 = 0
        y1 = 0
        sumx2 = 0
        sumy2 = 0

        Select Case place

            Case 1

                '一旦y座標の大きい順にソートする
                For i = 0 To 99

                    ' The exchange sort swaps x together with y, so each point keeps its own pair
                    ' while the array is reordered.
                    For j = i + 1 To 100
                        If kaiki_y(j) > kaiki_y(i) Then
                            tmp = kaiki_y(j)
                            kaiki_y(j) = kaiki_y(i)
                            kaiki_y(i) = tmp
                            tmp = kaiki_x(j)
                            kaiki_x(j) = kaiki_x(i)
                            kaiki_x(i) = tmp
                        End If
                    Next
                Next


                ' After sorting, the 20 points with the largest y and the 20 with the smallest are
                ' skipped, and the middle 61 (indices 20 to 80) are averaged to limit the pull of
                ' outliers.
                For i = 20 To 80
                    sumx = kaiki_x(i) + sumx
                    sumy = kaiki_y(i) + sumy
                    sumx2 = kaiki_x(i) * kaiki_x(i) + sumx2
                    sumy2 = kaiki_y(i) * kaiki_y(i) + sumy2
                    sumxy = sumxy + kaiki_x(i) * kaiki_y(i)

                Next
                sumx = sumx / 61
                sumy = sumy / 61
                sumx2 = sumx2 / 61
                sumy2 = sumy2 / 61
                sumxy = sumxy / 61
                ' Slope = (mean xy - mean x * mean y) / (mean x² - (mean x)²), and intercept =
                ' (mean x² * mean y - mean x * mean xy) / the same denominator. If all 61 x values
                ' are equal, the denominator is 0, and Double arithmetic gives infinity or NaN
                ' instead of an error.
                l = (sumx2 * sumy - sumx * sumxy) / (sumx2 - sumx * sumx)
                k = ((sumxy - sumx * sumy)) / (sumx2 - sumx * sumx)

                ' aa holds the slope and bb the intercept for each side, indexed 1 to 4.
                aa(1) = k
                bb(1) = l

            Case 2


                For i = 0 To 99

                    For j = i + 1 To 100
                        If kaiki_y(j) > kaiki_y(i) Then
                            tmp = kaiki_y(j)
                            kaiki_y(j) = kaiki_y(i)
                            kaiki_y(i) = tmp
                            tmp = kaiki_x(j)
                            kaiki_x(j) = kaiki_x(i)
                            kaiki_x(i) = tmp
                        End If
                    Next
                Next

                For i = 20 To 80
                    sumx = kaiki_x(i) + sumx
                    sumy = kaiki_y(i) + sumy
                    sumx2 = kaiki_x(i) * kaiki_x(i) + sumx2
                    sumy2 = kaiki_y(i) * kaiki_y(i) + sumy2
                    sumxy = sumxy + kaiki_x(i) * kaiki_y(i)

                Next
                sumx = sumx / 61
                sumy = sumy / 61
                sumx2 = sumx2 / 61
                sumy2 = sumy2 / 61
                sumxy = sumxy / 61
                l = (sumx2 * sumy - sumx * sumxy) / (sumx2 - sumx * sumx)
                k = ((sumxy - sumx * sumy)) / (sumx2 - sumx * sumx)
                aa(2) = k
                bb(2) = l


            Case 3
                For j = 0 To 100
                    If kaiki_y(j) < 400 Then
                        suu = suu + 1
                    End If
                Next
                If max_ii = 2 Then End

                For i = 0 To 99

                    For j = i + 1 To 100
                        If kaiki_y(j) > kaiki_y(i) Then
                            tmp = kaiki_y(j)
                            kaiki_y(j) = kaiki_y(i)
                            kaiki_y(i) = tmp
                            tmp = kaiki_x(j)
                            kaiki_x(j) = kaiki_x(i)
                            kaiki_x(i) = tmp
                        End If
                    Next
                Next


                For i = 20 To 80
                    sumx = kaiki_x(i) + sumx
                    sumy = kaiki_y(i) + sumy
                    sumx2 = kaiki_x(i) * kaiki_x(i) + sumx2
                    sumy2 = kaiki_y(i) * kaiki_y(i) + sumy2
                    sumxy = sumxy + kaiki_x(i) * kaiki_y(i)

                Next
                sumx = sumx / 61
                sumy = sumy / 61
                sumx2 = sumx2 / 61
                sumy2 = sumy2 / 61
                sumxy = sumxy / 61
                l = (sumx2 * sumy - sumx * sumxy) / (sumx2 - sumx * sumx)
                k = ((sumxy - sumx * sumy)) / (sumx2 - sumx * sumx)

                aa(3) = k
                bb(3) = l

            Case 4


                For i = 0 To 99

                    For j = i + 1 To 100
                        If kaiki_y(j) > kaiki_y(i) Then
                            tmp = kaiki_y(j)
                            kaiki_y(j) = kaiki_y(i)
                            kaiki_y(i) = tmp
                            tmp = kaiki_x(j)
                            kaiki_x(j) = kaiki_x(i)
                            kaiki_x(i) = tmp
                        End If
                    Next
                Next
                For i = 20 To 80
                    sumx = kaiki_x(i) + sumx
                    sumy = kaiki_y(i) + sumy
                    sumx2 = kaiki_x(i) * kaiki_x(i) + sumx2
                    sumy2 = kaiki_y(i) * kaiki_y(i) + sumy2
                    sumxy = sumxy + kaiki_x(i) * kaiki_y(i)

                Next
                sumx = sumx / 61
                sumy = sumy / 61
                sumx2 = sumx2 / 61
                sumy2 = sumy2 / 61
                sumxy = sumxy / 61
                l = (sumx2 * sumy - sumx * sumxy) / (sumx2 - sumx * sumx)
                k = ((sumxy - sumx * sumy)) / (sumx2 - sumx * sumx)

                aa(4) = k
                bb(4) = l

        End Select

        ' Draws on Form1's own pctSource, not the Form2 image that kuro_wariai reads.
        img = pctSource.Image

        For ii = 1 To 4


            k = aa(ii)
            l = bb(ii)


            For num = 0 To pctSource.Width - 1
                yy = num * k + l

                ' Points whose y falls outside the box are skipped.
                If yy > -0.5 And yy < pctSource.Height - 0.5 Then
                    ' SetPixel rounds yy to an Integer; the test above, -0.5 < yy < Height - 0.5,
                    ' keeps the rounded row between 0 and Height - 1, and NaN or infinite values
                    ' fail it.
                    img.SetPixel(num, yy, Color.Red)
                End If
            Next
        Next ii

        pctSource.Image = img

        pctSource.Refresh()

    End Sub

    ''' <summary>
    ''' Lets the user pick image files and draws every frame of each one, such as the pages of a
    ''' multi-page image, onto PictureBox1 in turn.
    ''' </summary>
    Private Sub read_multi_img()

        Dim MyFrame As System.Drawing.Imaging.FrameDimension
        Dim m_Bitm As Image
        Dim count As Integer
        Dim m_g As Graphics
        Dim i As Integer
        Dim i_g As Integer

        Dim img_file As String
        Dim dlg_result As DialogResult

        m_g = PictureBox1.CreateGraphics
        dlg_result = OpenFileDialog1.ShowDialog
        ' Only Cancel exits early, and the Graphics object is disposed on that path as well.
        If dlg_result = Windows.Forms.DialogResult.Cancel Then m_g.Dispose() : Exit Sub

        For img_num = 0 To OpenFileDialog1.FileNames.Length() - 1

            img_file = OpenFileDialog1.FileNames(img_num)

            m_Bitm = Image.FromFile(img_file)
            ' The frame count is taken along the first frame dimension the image reports;
            ' single-frame files give a count of 1.
            MyFrame = New System.Drawing.Imaging.FrameDimension(m_Bitm.FrameDimensionsList(0))
            count = m_Bitm.GetFrameCount(MyFrame)
            For i_g = 0 To count - 1
                m_Bitm.SelectActiveFrame(MyFrame, i_g)
                ' Each frame is drawn at the origin at its native size over the previous one, so
                ' the last frame of the last file is what remains on screen.
                m_g.DrawImage(m_Bitm, 0, 0, m_Bitm.Width, m_Bitm.Height)
                ' DoEvents lets the form process pending messages between frames, so each frame
                ' can appear while the loop runs.
                Application.DoEvents()
            Next
            ' Disposing the image releases the file, which Image.FromFile keeps open while the
            ' image is alive.
            m_Bitm.Dispose()
        Next

        m_g.Dispose()
    End Sub


End Class
