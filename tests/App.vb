Imports System.Threading
Imports RakurakuMarkSheet

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one UI thread, as the program does, and answers its modal
''' dialogs (message boxes, file and folder dialogs) as a user would.
''' </summary>
Public Module App
    Public ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "rakuraku_tests")
    Public Const DataFolder As String = "/:/easymarksheet"
    Private host As Form

    ' The forms' default instances belong to the UI thread: read them only inside Ui(...).
    Public Function F1() As Form1
        Return RakurakuMarkSheet.My.MyProject.Forms.Form1
    End Function
    Public Function F3() As Form3
        Return RakurakuMarkSheet.My.MyProject.Forms.Form3
    End Function
    Friend Function Forms() As RakurakuMarkSheet.My.MyProject.MyForms
        Return RakurakuMarkSheet.My.MyProject.Forms
    End Function

    Public Function Ui(Of T)(f As Func(Of T)) As T
        Return CType(host.Invoke(f), T)
    End Function
    Public Sub Ui(a As Action)
        host.Invoke(a)
    End Sub

    ''' <summary>Starts the program as at its start (Form1 with the licence dialog, answered
    ''' with Cancel), or sets it back to a new project (ini_) with the default settings; a
    ''' restart keeps the settings file.</summary>
    Public Sub Fresh(Optional restart As Boolean = False)
        If host Is Nothing Then
            If Directory.Exists(Work) Then Directory.Delete(Work, True)
            Directory.CreateDirectory(Work)
            If Directory.Exists(DataFolder) Then Directory.Delete(DataFolder, True)
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "org_mark_sheet_data_0001.txt"), Path.Combine(Work, "org_mark_sheet_data_0001.txt"))
            Directory.SetCurrentDirectory(Work)
            ' Mono's file dialog warns when the Desktop folder is missing.
            Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
            Dim ready As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    host = New Form
                                    host.CreateControl()
                                    Dim h = host.Handle
                                    ready.Set()
                                    Application.Run()
                                End Sub)
            t.IsBackground = True
            t.SetApartmentState(ApartmentState.STA)
            t.Start()
            ready.WaitOne()
        ElseIf Not restart Then
            File.Delete(DataFolder & "/mark_sheet_data_0000.txt")
        End If
        Ui(Sub()
               For Each stray In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList()
                   stray.DialogResult = DialogResult.Cancel ' a dialog that an earlier failure left open
               Next
               If F1.Visible Then F1.ini_() Else F1.Show()
               Forms.Dialog2.Button2.PerformClick()
           End Sub)
        ' Timer1 enables the buttons soon after the start.
        For i = 1 To 100
            If Ui(Function() F1.Button3.Enabled) Then Exit For
            Thread.Sleep(100)
        Next
    End Sub

    ''' <summary>Runs a on the UI thread and answers, in turn, each modal dialog that it opens;
    ''' returns what each dialog said.</summary>
    Public Function Act(a As Action, ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim seen As New List(Of String)
        Dim done As New HashSet(Of Form)
        Dim ar = host.BeginInvoke(a)
        For Each answer In answers
            Dim f As Form = Nothing
            Dim deadline = DateTime.Now.AddSeconds(60)
            Do While f Is Nothing
                If ar.IsCompleted OrElse DateTime.Now > deadline Then Throw New Exception("no dialog to answer; seen: " & String.Join(" | ", seen))
                Thread.Sleep(50)
                f = Ui(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not done.Contains(x)))
            Loop
            done.Add(f)
            ' Lets the dialog finish showing (a file dialog fills its list on another thread and
            ' hangs when answered before that) before it is answered.
            Thread.Sleep(If(f.GetType().Name = "DialogForm", 1500, 300))
            seen.Add(Ui(Function() Said(f)))
            Ui(Sub() answer(f))
            ' A file dialog may still be filling its list and clear the typed name, or be shown anew
            ' just after it closed: while it stays open alone, answer it again.
            Dim gone = 0
            For i = 1 To 100
                Thread.Sleep(100)
                If ar.IsCompleted OrElse gone = 3 Then Exit For
                gone = If(Ui(Function() f.Visible), 0, gone + 1)
                If gone = 0 AndAlso i Mod 10 = 0 AndAlso Ui(Function() Application.OpenForms.Cast(Of Form).All(Function(x) x Is f OrElse Not (x.Modal AndAlso x.Visible))) Then Ui(Sub() answer(f))
            Next
        Next
        If Not ar.AsyncWaitHandle.WaitOne(120000) Then Throw New Exception("still running; seen: " & String.Join(" | ", seen))
        host.EndInvoke(ar)
        Dim left = Ui(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not done.Contains(x)))
        If left IsNot Nothing Then Throw New Exception("unanswered dialog: " & Ui(Function() Said(left)))
        Return seen
    End Function

    Private Function Said(f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(field Is Nothing, f.Text, CStr(field.GetValue(f)))
    End Function

    Private Function All(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(All(k)))
    End Function

    ''' <summary>Clicks a control as the mouse does (a check box toggles), or raises another
    ''' of its On... events.</summary>
    Public Sub Click(c As Control, Optional what As String = "OnClick", Optional e As EventArgs = Nothing)
        c.GetType().GetMethod(what, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {If(e, EventArgs.Empty).GetType()}, Nothing).Invoke(c, {If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>Clicks a link as the mouse does, pressing and releasing on its text: a link
    ''' whose text is not laid out has nothing to click.</summary>
    Public Sub ClickLink(l As LinkLabel)
        Dim at As New MouseEventArgs(MouseButtons.Left, 1, l.Width \ 3, l.Height \ 2, 0)
        Click(l, "OnMouseDown", at)
        Click(l, "OnMouseUp", at)
    End Sub

    ''' <summary>Presses the button of that caption (Yes, No, OK, Cancel, Open, Save).</summary>
    Public Function Press(caption As String) As Action(Of Form)
        Return Sub(f) All(f).OfType(Of Button).First(Function(b) b.Text = caption).PerformClick()
    End Function

    ''' <summary>Types the file names into a file dialog and presses Open or Save.</summary>
    Public Function Pick(ParamArray names() As String) As Action(Of Form)
        Return Sub(f)
                   Dim box = All(f).OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                   box.Text = If(names.Length = 1, names(0), String.Join(" ", names.Select(Function(n) """" & n & """")))
                   All(f).OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Draws a sheet for the shipped layout (sheet 1): a white page with the black frame at the
    ''' outer edge of the 74 by 34 grid, the orientation cells, the sheet number, ID digits (ID
    ''' digit k, value v at column 1 + 2k, row 3 + v) and answers (question q, choice c at column
    ''' 18 + 2c, row 1 + 2q; answers(q - 1) lists the marked choices, filled with ink). Returns
    ''' its path.
    ''' </summary>
    Public Function Sheet(name As String, id As String, answers As String(), Optional turn As Boolean = False, Optional sheetNo As Integer = 1, Optional ink As Brush = Nothing) As String
        Dim b As New Bitmap(1600, 1140)
        Using g = Graphics.FromImage(b)
            g.Clear(Color.White)
            If id IsNot Nothing Then
                g.FillRectangle(Brushes.Black, 60, 60, 1480, 3)
                g.FillRectangle(Brushes.Black, 60, 1077, 1480, 3)
                g.FillRectangle(Brushes.Black, 60, 60, 3, 1020)
                g.FillRectangle(Brushes.Black, 1537, 60, 3, 1020)
                Dim brush = Brushes.Black
                Dim cell = Sub(c As Integer, r As Integer) g.FillRectangle(brush, 60 + (c - 1) * 20 + 3, 60 + (r - 1) * 30 + 4, 14, 22)
                cell(1, 34) : cell(3, 34) : cell(4, 34)
                For i = 0 To 9
                    If (sheetNo >> i And 1) = 1 Then cell(If(i < 7, i + 1, i - 2), If(i < 7, 33, 34))
                Next
                For k = 1 To id.Length
                    cell(1 + 2 * k, 3 + Val(id(k - 1)))
                Next
                brush = If(ink, Brushes.Black)
                For q = 1 To answers.Length
                    For Each c In answers(q - 1)
                        cell(18 + 2 * Val(c), 1 + 2 * q)
                    Next
                Next
            End If
        End Using
        If turn Then b.RotateFlip(RotateFlipType.Rotate180FlipNone)
        Dim p = Path.Combine(Work, name)
        b.Save(p, Imaging.ImageFormat.Png)
        Return p
    End Function

    ''' <summary>The grid row of a read sheet: ID digits, then the answers from column 21.</summary>
    Public Function Row(r As Integer, Optional questions As Integer = 5) As String
        Return Ui(Function() String.Join(",", Enumerable.Range(1, 3).Concat(Enumerable.Range(21, questions)).Select(Function(c) CStr(F3.DataGridView2(c, r).Value))))
    End Function
End Module
