''' <summary>
''' On every resize, maximizes the form and makes Panel1 as wide as the form and as tall as the
''' screen's working area. pctSource fills the panel's width and 99% of that height, and is then
''' redrawn.
''' </summary>
Public Class Form2

    Private Sub Form2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim screenH As Integer              '実際の画面の高さ
        Dim screenW As Integer              '実際の画面の幅

        screenH = Screen.GetWorkingArea(Me).Height
        screenW = Screen.GetWorkingArea(Me).Width


        Me.WindowState = FormWindowState.Maximized
        Panel1.Width = Me.Width
        pctSource.Width = Panel1.Width
        Panel1.Height = screenH
        pctSource.Width = Panel1.Width
        pctSource.Height = screenH * 0.99
        pctSource.Refresh()
    End Sub

End Class
