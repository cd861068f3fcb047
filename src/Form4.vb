''' <summary>
''' Shows an image in PictureBox1 inside Panel1 at a whole-number zoom factor, which Label3 holds as
''' text. The two zoom buttons read that factor, step it, and pass it to zoom_, which sizes the
''' picture, resets and re-ranges both scroll bars and calls scroll_. Moving a scroll bar calls
''' scroll_, which shifts the picture against the bar values. Closing only hides the form, so the
''' same instance and its state stay for the next showing.
''' </summary>
Public Class Form4

    ''' <summary>
    ''' While True, Form4_Resize returns at once; the handler sets it only around its own layout.
    ''' </summary>
    Public resize_flg As Boolean

    Private Sub Form4_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Panel1 は下のボタン行を除いた全面に広げる
        If resize_flg Then Exit Sub
        resize_flg = True
        ' Keeps the right margin equal to the left one, Panel1.Left.
        Panel1.Width = Me.ClientSize.Width - Panel1.Left * 2
        ' Keeps Panel1.Top above and uses Panel1.Left as the bottom margin too.
        Panel1.Height = Me.ClientSize.Height - Panel1.Top - Panel1.Left
        resize_flg = False
    End Sub

    '縮小
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        zoom_(Val(Label3.Text) - 1)
    End Sub

    '拡大
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        zoom_(Val(Label3.Text) + 1)
    End Sub

    ' 倍率 1 はパネルの幅に合わせた大きさ（A4 の縦横比）
    Private Sub zoom_(ByVal bairitu As Integer)
        ' Factors below 1 become 1, so the zoom-out button at factor 1 leaves the factor at 1.
        If bairitu < 1 Then bairitu = 1
        Label3.Text = bairitu
        ' The factor multiplies the panel width less 1.2 vertical-bar widths; e.g. a panel 600
        ' wide with a 17-wide bar gives 579.6, so factor 2 gives about 1159.
        PictureBox1.Width = (Panel1.Width - VScrollBar1.Width * 1.2) * bairitu
        ' Height is width divided by the square root of 2, so the picture is wider than tall.
        PictureBox1.Height = PictureBox1.Width / Math.Sqrt(2.0#)
        Button1.Enabled = bairitu > 1
        Button2.Enabled = True

        HScrollBar1.Value = HScrollBar1.Minimum
        VScrollBar1.Value = VScrollBar1.Minimum
        ' A bar reaches at most Maximum - LargeChange + 1, so that value equals the overflow past
        ' the panel, or 0 when nothing overflows.
        HScrollBar1.Maximum = Math.Max(0, PictureBox1.Width - Panel1.Width + VScrollBar1.Width) + HScrollBar1.LargeChange - 1
        VScrollBar1.Maximum = Math.Max(0, PictureBox1.Height - Panel1.Height + HScrollBar1.Height) + VScrollBar1.LargeChange - 1
        HScrollBar1.Visible = PictureBox1.Width > Panel1.Width - VScrollBar1.Width
        VScrollBar1.Visible = PictureBox1.Height > Panel1.Height - HScrollBar1.Height
        scroll_()
    End Sub

    Private Sub ScrollBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScrollBar1.ValueChanged, VScrollBar1.ValueChanged
        scroll_()
    End Sub

    Private Sub scroll_()
        ' Negative offsets slide the picture left and up inside Panel1.
        PictureBox1.Left = -HScrollBar1.Value
        PictureBox1.Top = -VScrollBar1.Value
    End Sub

    ' 閉じても同じインスタンスを使うので隠すだけにし、Form1 のボタンを戻す
    Private Sub Form4_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close keeps the instance alive; it is only hidden.
        e.Cancel = True
        Me.Hide()
        Form1.Button1.Enabled = True
        Form1.Button3.Enabled = True
        Form1.Button4.Enabled = True
        Form1.Button6.Enabled = True
    End Sub

End Class
