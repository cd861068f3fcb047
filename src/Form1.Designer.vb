<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.新規プロジェクトNToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.読取データ保存WToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.マークシートファイル読取RToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.終了EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.このソフトの使い方HToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ライセンスキーLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EasyMarkSheetについてAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ListBox3 = New System.Windows.Forms.ListBox
        Me.ListBox4 = New System.Windows.Forms.ListBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label28 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.pctSource = New System.Windows.Forms.PictureBox
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(454, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新規プロジェクトNToolStripMenuItem, Me.読取データ保存WToolStripMenuItem, Me.ToolStripMenuItem1, Me.マークシートファイル読取RToolStripMenuItem, Me.ToolStripSeparator1, Me.終了EToolStripMenuItem})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        '新規プロジェクトNToolStripMenuItem
        '
        Me.新規プロジェクトNToolStripMenuItem.Name = "新規プロジェクトNToolStripMenuItem"
        Me.新規プロジェクトNToolStripMenuItem.Text = "新規プロジェクト(&N)"
        '
        '読取データ保存WToolStripMenuItem
        '
        Me.読取データ保存WToolStripMenuItem.Name = "読取データ保存WToolStripMenuItem"
        Me.読取データ保存WToolStripMenuItem.Text = "読取データ保存(&W)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Text = "表示文字列セットファイル"
        '
        'マークシートファイル読取RToolStripMenuItem
        '
        Me.マークシートファイル読取RToolStripMenuItem.Name = "マークシートファイル読取RToolStripMenuItem"
        Me.マークシートファイル読取RToolStripMenuItem.Text = "マークシートファイル読取(&R)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        '終了EToolStripMenuItem
        '
        Me.終了EToolStripMenuItem.Name = "終了EToolStripMenuItem"
        Me.終了EToolStripMenuItem.Text = "終了(&E)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.このソフトの使い方HToolStripMenuItem, Me.ライセンスキーLToolStripMenuItem, Me.EasyMarkSheetについてAToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'このソフトの使い方HToolStripMenuItem
        '
        Me.このソフトの使い方HToolStripMenuItem.Name = "このソフトの使い方HToolStripMenuItem"
        Me.このソフトの使い方HToolStripMenuItem.Text = "このソフトの使い方(&H)"
        '
        'ライセンスキーLToolStripMenuItem
        '
        Me.ライセンスキーLToolStripMenuItem.Name = "ライセンスキーLToolStripMenuItem"
        Me.ライセンスキーLToolStripMenuItem.Text = "ライセンスキー(&L)"
        '
        'EasyMarkSheetについてAToolStripMenuItem
        '
        Me.EasyMarkSheetについてAToolStripMenuItem.Name = "EasyMarkSheetについてAToolStripMenuItem"
        Me.EasyMarkSheetについてAToolStripMenuItem.Text = "らくらくマークシートについて(&A)"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Multiselect = True
        Me.OpenFileDialog1.Title = "読み取るマークシートの画像ファイルを選択してください"
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "フォルダーを選択してください"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(8, 30)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(120, 30)
        Me.Button3.TabIndex = 1
        Me.Button3.Text = "マークシート読取"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(132, 30)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 30)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "読取結果表示"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(236, 30)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(100, 30)
        Me.Button6.TabIndex = 3
        Me.Button6.Text = "プレビュー"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(340, 30)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(104, 30)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "設定パネル表示"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Red
        Me.Label14.Location = New System.Drawing.Point(8, 350)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "試用版（読み取りは10枚まで）"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(8, 68)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "プロジェクト（結果保存）フォルダー"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(8, 84)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(328, 19)
        Me.TextBox6.TabIndex = 5
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(340, 82)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(104, 23)
        Me.Button7.TabIndex = 6
        Me.Button7.Text = "フォルダー変更"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(300, 344)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(144, 23)
        Me.Button10.TabIndex = 8
        Me.Button10.Text = "出力マーク文字列変更"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.ListBox3)
        Me.Panel1.Controls.Add(Me.ListBox4)
        Me.Panel1.Location = New System.Drawing.Point(4, 110)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(444, 228)
        Me.Panel1.TabIndex = 7
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ListBox2)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(216, 222)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "読み取ったファイル"
        '
        'ListBox2
        '
        Me.ListBox2.HorizontalScrollbar = True
        Me.ListBox2.ItemHeight = 12
        Me.ListBox2.Location = New System.Drawing.Point(6, 18)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(204, 196)
        Me.ListBox2.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ListBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(224, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(216, 222)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "読み取り失敗したファイル(ファイル名ダブルクリックで詳細）"
        '
        'ListBox1
        '
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(6, 18)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(204, 196)
        Me.ListBox1.TabIndex = 0
        '
        'ListBox3
        '
        Me.ListBox3.Location = New System.Drawing.Point(0, 0)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(10, 10)
        Me.ListBox3.TabStop = False
        Me.ListBox3.Visible = False
        '
        'ListBox4
        '
        Me.ListBox4.Location = New System.Drawing.Point(0, 0)
        Me.ListBox4.Name = "ListBox4"
        Me.ListBox4.Size = New System.Drawing.Size(10, 10)
        Me.ListBox4.TabStop = False
        Me.ListBox4.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label28)
        Me.Panel2.Controls.Add(Me.ComboBox1)
        Me.Panel2.Controls.Add(Me.Label29)
        Me.Panel2.Controls.Add(Me.TextBox8)
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Controls.Add(Me.TextBox9)
        Me.Panel2.Controls.Add(Me.Label31)
        Me.Panel2.Controls.Add(Me.Button8)
        Me.Panel2.Controls.Add(Me.Button9)
        Me.Panel2.Location = New System.Drawing.Point(24, 120)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(404, 200)
        Me.Panel2.TabIndex = 9
        Me.Panel2.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(8, 8)
        Me.Label28.Name = "Label28"
        Me.Label28.Text = "データ部分（ID欄を除いたマーク部分）の出力文字列"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(8, 28)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(386, 20)
        Me.ComboBox1.TabIndex = 0
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(8, 60)
        Me.Label29.Name = "Label29"
        Me.Label29.Text = "または文字列を入力（50文字まで）"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(8, 78)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(386, 19)
        Me.TextBox8.TabIndex = 1
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(8, 112)
        Me.Label30.Name = "Label30"
        Me.Label30.Text = "文字数"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(60, 108)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(50, 19)
        Me.TextBox9.TabIndex = 2
        Me.TextBox9.Text = "36"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(8, 138)
        Me.Label31.Name = "Label31"
        Me.Label31.Text = "※一覧から選ぶか、文字列を入力して「変更」を押してください"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(214, 164)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(88, 25)
        Me.Button8.TabIndex = 3
        Me.Button8.Text = "変更"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(306, 164)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(88, 25)
        Me.Button9.TabIndex = 4
        Me.Button9.Text = "キャンセル"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.TextBox3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TextBox4)
        Me.GroupBox2.Controls.Add(Me.LinkLabel2)
        Me.GroupBox2.Controls.Add(Me.TextBox5)
        Me.GroupBox2.Controls.Add(Me.LinkLabel1)
        Me.GroupBox2.Controls.Add(Me.TextBox7)
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Controls.Add(Me.CheckBox2)
        Me.GroupBox2.Controls.Add(Me.CheckBox3)
        Me.GroupBox2.Controls.Add(Me.CheckBox4)
        Me.GroupBox2.Controls.Add(Me.CheckBox5)
        Me.GroupBox2.Controls.Add(Me.CheckBox6)
        Me.GroupBox2.Controls.Add(Me.Button5)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Location = New System.Drawing.Point(460, 28)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(300, 340)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "読み取り設定"
        Me.GroupBox2.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "枠の探索開始位置（用紙端から%）　上"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(230, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(50, 19)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(200, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "下"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(230, 44)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(50, 19)
        Me.TextBox2.TabIndex = 1
        Me.TextBox2.Text = "1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(200, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "左"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(230, 68)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(50, 19)
        Me.TextBox3.TabIndex = 2
        Me.TextBox3.Text = "1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(200, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "右"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(230, 92)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(50, 19)
        Me.TextBox4.TabIndex = 3
        Me.TextBox4.Text = "1"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(10, 124)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "塗判定割合（%）とは？"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(230, 120)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(50, 19)
        Me.TextBox5.TabIndex = 4
        Me.TextBox5.Text = "50"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(10, 148)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "しきい値レベル（%）とは？"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(230, 144)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(50, 19)
        Me.TextBox7.TabIndex = 5
        Me.TextBox7.Text = "50"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(10, 172)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 6
        Me.CheckBox1.Text = "画像をJPEGにしてtif_or_gifに保存"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(10, 194)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 7
        Me.CheckBox2.Text = "読取結果画像を保存"
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(10, 216)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.TabIndex = 8
        Me.CheckBox3.Text = "読み取りエラーをその都度表示"
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(10, 238)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.TabIndex = 9
        Me.CheckBox4.Text = "分析中の画像を表示"
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(10, 260)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.TabIndex = 10
        Me.CheckBox5.Text = "複数マーク：(設定なし)"
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(10, 282)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.TabIndex = 11
        Me.CheckBox6.Text = "無マーク：(設定なし)"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(200, 270)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(88, 23)
        Me.Button5.TabIndex = 12
        Me.Button5.Text = "表記の変更"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(200, 306)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(88, 25)
        Me.Button2.TabIndex = 13
        Me.Button2.Text = "閉じる"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.Name = "Label22"
        Me.Label22.Visible = False
        '
        'Label24
        '
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "(W)"
        Me.Label24.Visible = False
        '
        'Label26
        '
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "(B)"
        Me.Label26.Visible = False
        '
        'Label32
        '
        Me.Label32.Name = "Label32"
        Me.Label32.Visible = False
        '
        'Label33
        '
        Me.Label33.Name = "Label33"
        Me.Label33.Visible = False
        '
        'Label34
        '
        Me.Label34.Name = "Label34"
        Me.Label34.Visible = False
        '
        'Label35
        '
        Me.Label35.Name = "Label35"
        Me.Label35.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(4, 110)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(444, 228)
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'pctSource
        '
        Me.pctSource.Location = New System.Drawing.Point(0, 0)
        Me.pctSource.Name = "pctSource"
        Me.pctSource.Size = New System.Drawing.Size(100, 100)
        Me.pctSource.TabStop = False
        Me.pctSource.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(454, 372)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.pctSource)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Location = New System.Drawing.Point(5, 5)
        Me.Text = "らくらくマークシート Ver1.40"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新規プロジェクトNToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents マークシートファイル読取RToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents このソフトの使い方HToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ライセンスキーLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EasyMarkSheetについてAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
End Class
