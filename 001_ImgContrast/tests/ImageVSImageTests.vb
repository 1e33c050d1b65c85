Imports ImgContrast

''' <summary>
''' Start, pane layout, the image pane's jobs, linkage, drawing and language, through the
''' form's own handlers.
''' </summary>
Public Class ImageVSImageTests
    Inherits FormFixture

    Public Sub New()
        MyBase.New("imgcmp")
        ' Every test here gets three 200 by 100 pictures; the form itself is shown later, by Start
        ' or directly.
        MakePictures(100)
    End Sub

    Private Sub Click(handler As String)
        ' The handler is called by name, with the form as sender, just as the designer's wiring
        ' would call it.
        Call_(form, handler, form, EventArgs.Empty)
        Pump()
    End Sub

    Private Shared Sub Pump()
        ' Five passes of DoEvents let queued layout and paint messages run. Unlike WaitFor, there
        ' is no condition and no sleep.
        For i = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>Shows the form as the program does, waits for its one-shot init timer.</summary>
    Private Sub Start(Optional lang As Integer = 0)
        ' The language is written as pLangusge before the form starts, because the form reads it
        ' only at start.
        WriteIni(lang)
        ShowForm(New ImageVSImage())
    End Sub

    ''' <summary>Starts on the one-pane layout with a picture of the folder dropped on it.</summary>
    Private Function OnePane(file As String) As imageVSform.imageVSform
        Start()
        Click("PictureBox6_Click")
        Drop(Pane(0), Path.Combine(pics, file))
        Return Pane(0)
    End Function

    Private Function Panes() As List(Of Control)
        Return form.Controls.Cast(Of Control)().Where(Function(c) TypeOf c Is imageVSform.imageVSform).ToList()
    End Function

    Private Shared Sub Drop(p As imageVSform.imageVSform, file As String)
        Dim d As New DataObject(DataFormats.Text, file)
        ' The path is given as text data, which the pane's drop handler reads as the file to open.
        Call_(p, "OnDragDrop", New DragEventArgs(d, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    Private Shared Sub Drag(p As Control, x0 As Integer, y0 As Integer, x1 As Integer, y1 As Integer)
        Call_(p, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x0, y0, 0))
        ' The single middle move splits the drag into two steps, so offsets must add up across the
        ' moves.
        Call_(p, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, (x0 + x1) \ 2, (y0 + y1) \ 2, 0))
        Call_(p, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, x1, y1, 0))
        Call_(p, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x1, y1, 0))
    End Sub

    Private Shared Function Shot(p As Control) As Bitmap
        Dim b As New Bitmap(p.Width, p.Height)
        ' DrawToBitmap captures the pane as painted, including the picture and any strokes.
        p.DrawToBitmap(b, New Rectangle(0, 0, p.Width, p.Height))
        Return b
    End Function

    Private Shared Function CenterColor(p As Control) As Integer
        Using b = Shot(p)
            Return b.GetPixel(p.Width \ 2, p.Height \ 2).ToArgb()
        End Using
    End Function

    <Fact>
    Public Sub StartCreatesMainFormAndLoadReadsIni()
        WriteIni(0)
        ' a file named as a picture that is none is left out, and the rest still loads
        File.WriteAllText(Path.Combine(pics, "bad.jpg"), "not a picture")
        Dim app = GetType(ImageVSImage).Assembly.GetType("ImgContrast.My.MyApplication")
        Dim a = Activator.CreateInstance(app, True)
        ' The main form is created the way the program starts it, through MyApplication's
        ' OnCreateMainForm.
        Call_(a, "OnCreateMainForm")
        form = CType(app.GetProperty("MainForm", Flags).GetValue(a), ImageVSImage)
        form.Show()
        Pump()
        Assert.Equal(Path.Combine(dir, "pics"), CStr(F("SavePath")))
        Assert.Equal(3, CType(F("ListView1"), ListView).Items.Count)
        Assert.NotEmpty(Panes())
    End Sub

    <Fact>
    Public Sub PaneButtonsLayOutGrids()
        Start()
        ' Each entry gives a handler, a pane count and a row count: 1 in 1 row, 2 in 1, 4 in 2, 16
        ' in 4 and 64 in 8.
        For Each c In {("PictureBox6_Click", 1, 1), ("PictureBox7_Click", 2, 1), ("PictureBox9_Click", 4, 2), ("PictureBox2_Click", 16, 4), ("PictureBox4_Click", 64, 8)}
            Click(c.Item1)
            Dim ps = Panes()
            Assert.Equal(c.Item2, ps.Count)
            Assert.Equal(c.Item3, ps.Select(Function(p) p.Top).Distinct().Count())
            ' Distinct locations mean no two panes share a place, and every pane must lie inside
            ' the form.
            Assert.Equal(c.Item2, ps.Select(Function(p) p.Location).Distinct().Count())
            Assert.All(ps, Sub(p) Assert.True(p.Width > 0 And p.Right <= form.Width And p.Bottom <= form.Height))
        Next
    End Sub

    <Fact>
    Public Sub PaneOpensZoomsRotatesFitsPansAndSteps()
        Dim p = OnePane("b.png")
        Pump()
        Assert.Equal(Color.Lime.ToArgb(), CenterColor(p))
        ' After loading, 比例 is the fitted scale. Fit must return to it within six digits after
        ' zooming and actual size.
        Dim fit = CDbl(F("比例", p))
        Click("ToolStripButton1_Click")
        Assert.True(CDbl(F("比例", p)) > fit)
        Click("ToolStripButton2_Click")
        Click("ToolStripButton2_Click")
        Assert.True(CDbl(F("比例", p)) < fit)
        Click("ToolStripButton5_Click")
        Assert.Equal(1.0, CDbl(F("比例", p)))
        Click("ToolStripButton6_Click")
        Assert.Equal(fit, CDbl(F("比例", p)), 6)
        Click("ToolStripButton3_Click")
        ' Turning the 200 by 100 picture makes it 100 wide.
        Assert.Equal(100, CType(F("图片", p), Bitmap).Width)
        Dim o = CType(F("偏移", p), PointF)
        Drag(p, 100, 100, 130, 90)
        Assert.Equal(New PointF(o.X + 30, o.Y - 10), CType(F("偏移", p), PointF))
        Click("ToolStripButton8_Click")
        ' Next steps from b.png to c.png (blue); two steps back reach a.png (red).
        Assert.Equal(Color.Blue.ToArgb(), CenterColor(p))
        Click("ToolStripButton7_Click")
        Click("ToolStripButton7_Click")
        Assert.Equal(Color.Red.ToArgb(), CenterColor(p))
    End Sub

    <Fact>
    Public Sub LinkedPanesMoveTogether()
        Start()
        Click("PictureBox7_Click")
        Drop(Pane(0), Path.Combine(dir, "pics", "a.png"))
        Drop(Pane(1), Path.Combine(dir, "pics", "b.png"))
        Click("PictureBox联动_Click")
        Dim o0 = CType(F("偏移", Pane(0)), PointF), o1 = CType(F("偏移", Pane(1)), PointF)
        ' With the panes linked, dragging pane 0 by (40, 20) shifts both panes' offsets by the
        ' same amount.
        Drag(Pane(0), 50, 50, 90, 70)
        Assert.Equal(New PointF(o0.X + 40, o0.Y + 20), CType(F("偏移", Pane(0)), PointF))
        Assert.Equal(New PointF(o1.X + 40, o1.Y + 20), CType(F("偏移", Pane(1)), PointF))
    End Sub

    <Fact>
    Public Sub PenDrawsOnPaneAndDeleteClears()
        Dim p = OnePane("c.png")
        Click("PictureBox画笔1_Click")
        Dim y = p.Height \ 2
        ' The 80-pixel stroke crosses the centre with pen 1, so the centre turns yellowish: red
        ' and green high, blue low.
        Drag(p, p.Width \ 2 - 40, y, p.Width \ 2 + 40, y)
        Dim c = Color.FromArgb(CenterColor(p))
        Assert.True(c.R > 200 And c.G > 200 And c.B < 60, c.ToString())
        Click("PictureBox删除_Click")
        Assert.Equal(Color.Blue.ToArgb(), CenterColor(p))
    End Sub

    <Fact>
    Public Sub LanguageFromIniSetsTexts()
        ' The test treats any character in the CJK range U+4E00 to U+9FFF as Chinese.
        Dim isChinese = Function(s As String) s.Any(Function(ch) ch >= ChrW(&H4E00) And ch <= ChrW(&H9FFF))
        Start(2)
        Dim en = CType(F("ToolStripButton49"), ToolStripItem).Text
        Dim enTitle = form.Text
        ' The first form is disposed before the second Start, since only one form is run at a
        ' time.
        form.Dispose()
        Start(0)
        Dim zh = CType(F("ToolStripButton49"), ToolStripItem).Text
        Assert.False(isChinese(en) Or isChinese(enTitle))
        Assert.True(isChinese(zh) And isChinese(form.Text))
    End Sub

End Class
