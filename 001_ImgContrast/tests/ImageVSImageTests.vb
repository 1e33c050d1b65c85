Imports System.Reflection
Imports ImgContrast

' WinForms under Mono: one form at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Issue 2: start, pane layout, the image pane's jobs, linkage, drawing and language, through the
''' form's own handlers.
''' </summary>
Public Class ImageVSImageTests
    Implements IDisposable

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "imgcmp" & Guid.NewGuid().ToString("N"))
    Private form As ImageVSImage

    Public Sub New()
        ' The form reads %APPDATA%\bribevan.ini; on Mono AppData is XDG_CONFIG_HOME.
        Directory.CreateDirectory(Path.Combine(dir, "pics"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", dir)
        For Each c In {("a.png", Color.Red), ("b.png", Color.Lime), ("c.png", Color.Blue)}
            Using b As New Bitmap(200, 100)
                Using g = Graphics.FromImage(b)
                    g.Clear(c.Item2)
                End Using
                b.Save(Path.Combine(dir, "pics", c.Item1))
            End Using
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then form.Dispose()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Nothing)
        Try : Directory.Delete(dir, True) : Catch : End Try
    End Sub

    Private Sub WriteIni(lang As Integer)
        File.WriteAllText(Path.Combine(dir, "bribevan.ini"), "[Set]" & vbLf & "FolderPath=" & Path.Combine(dir, "pics") & vbLf & "pLangusge=" & lang & vbLf)
    End Sub

    Private Shared Function GetF(o As Object, name As String) As Object
        Dim t = o.GetType()
        Dim f = t.GetField(name, Flags)
        If f IsNot Nothing Then Return f.GetValue(o)
        Return t.GetProperty(name, Flags).GetValue(o)
    End Function

    Private Shared Function Call_(o As Object, name As String, ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, Flags).Invoke(o, args)
    End Function

    Private Sub Click(handler As String)
        Call_(form, handler, form, EventArgs.Empty)
        Pump()
    End Sub

    Private Shared Sub Pump()
        For i = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>Shows the form as the program does, waits for its one-shot init timer.</summary>
    Private Sub Start(Optional lang As Integer = 0)
        WriteIni(lang)
        form = New ImageVSImage()
        form.Show()
        Dim t = Date.Now
        While CType(GetF(form, "TimerInit"), Timer).Enabled And (Date.Now - t).TotalSeconds < 5
            Pump()
        End While
    End Sub

    Private Function Pane(i As Integer) As imageVSform.imageVSform
        Return CType(GetF(form, "ImgForm"), imageVSform.imageVSform())(i)
    End Function

    Private Function Panes() As List(Of Control)
        Return form.Controls.Cast(Of Control)().Where(Function(c) TypeOf c Is imageVSform.imageVSform).ToList()
    End Function

    Private Shared Sub Drop(p As imageVSform.imageVSform, file As String)
        Dim d As New DataObject(DataFormats.Text, file)
        Call_(p, "OnDragDrop", New DragEventArgs(d, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    Private Shared Sub Drag(p As Control, x0 As Integer, y0 As Integer, x1 As Integer, y1 As Integer)
        Call_(p, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x0, y0, 0))
        Call_(p, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, (x0 + x1) \ 2, (y0 + y1) \ 2, 0))
        Call_(p, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, x1, y1, 0))
        Call_(p, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x1, y1, 0))
    End Sub

    Private Shared Function Shot(p As Control) As Bitmap
        Dim b As New Bitmap(p.Width, p.Height)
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
        Dim app = GetType(ImageVSImage).Assembly.GetType("ImgContrast.My.MyApplication")
        Dim a = Activator.CreateInstance(app, True)
        Call_(a, "OnCreateMainForm")
        form = CType(app.GetProperty("MainForm", Flags).GetValue(a), ImageVSImage)
        form.Show()
        Pump()
        Assert.Equal(Path.Combine(dir, "pics"), CStr(GetF(form, "SavePath")))
        Assert.Equal(3, CType(GetF(form, "ListView1"), ListView).Items.Count)
        Assert.NotEmpty(Panes())
    End Sub

    <Fact>
    Public Sub PaneButtonsLayOutGrids()
        Start()
        For Each c In {("PictureBox6_Click", 1, 1), ("PictureBox7_Click", 2, 1), ("PictureBox9_Click", 4, 2), ("PictureBox2_Click", 16, 4), ("PictureBox4_Click", 64, 8)}
            Click(c.Item1)
            Dim ps = Panes()
            Assert.Equal(c.Item2, ps.Count)
            Assert.Equal(c.Item3, ps.Select(Function(p) p.Top).Distinct().Count())
            Assert.Equal(c.Item2, ps.Select(Function(p) p.Location).Distinct().Count())
            Assert.All(ps, Sub(p) Assert.True(p.Width > 0 And p.Right <= form.Width And p.Bottom <= form.Height))
        Next
    End Sub

    <Fact>
    Public Sub PaneOpensZoomsRotatesFitsPansAndSteps()
        Start()
        Click("PictureBox6_Click")
        Dim p = Pane(0)
        Drop(p, Path.Combine(dir, "pics", "b.png"))
        Pump()
        Assert.Equal(Color.Lime.ToArgb(), CenterColor(p))
        Dim fit = CDbl(GetF(p, "比例"))
        Click("ToolStripButton1_Click")
        Assert.True(CDbl(GetF(p, "比例")) > fit)
        Click("ToolStripButton2_Click")
        Click("ToolStripButton2_Click")
        Assert.True(CDbl(GetF(p, "比例")) < fit)
        Click("ToolStripButton5_Click")
        Assert.Equal(1.0, CDbl(GetF(p, "比例")))
        Click("ToolStripButton6_Click")
        Assert.Equal(fit, CDbl(GetF(p, "比例")), 6)
        Click("ToolStripButton3_Click")
        Assert.Equal(100, CType(GetF(p, "图片"), Bitmap).Width)
        Dim o = CType(GetF(p, "偏移"), PointF)
        Drag(p, 100, 100, 130, 90)
        Assert.Equal(New PointF(o.X + 30, o.Y - 10), CType(GetF(p, "偏移"), PointF))
        Click("ToolStripButton8_Click")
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
        Dim o0 = CType(GetF(Pane(0), "偏移"), PointF), o1 = CType(GetF(Pane(1), "偏移"), PointF)
        Drag(Pane(0), 50, 50, 90, 70)
        Assert.Equal(New PointF(o0.X + 40, o0.Y + 20), CType(GetF(Pane(0), "偏移"), PointF))
        Assert.Equal(New PointF(o1.X + 40, o1.Y + 20), CType(GetF(Pane(1), "偏移"), PointF))
    End Sub

    <Fact>
    Public Sub PenDrawsOnPaneAndDeleteClears()
        Start()
        Click("PictureBox6_Click")
        Dim p = Pane(0)
        Drop(p, Path.Combine(dir, "pics", "c.png"))
        Click("PictureBox画笔1_Click")
        Dim y = p.Height \ 2
        Drag(p, p.Width \ 2 - 40, y, p.Width \ 2 + 40, y)
        Dim c = Color.FromArgb(CenterColor(p))
        Assert.True(c.R > 200 And c.G > 200 And c.B < 60, c.ToString())
        Click("PictureBox删除_Click")
        Assert.Equal(Color.Blue.ToArgb(), CenterColor(p))
    End Sub

    <Fact>
    Public Sub LanguageFromIniSetsTexts()
        Dim isChinese = Function(s As String) s.Any(Function(ch) ch >= ChrW(&H4E00) And ch <= ChrW(&H9FFF))
        Start(2)
        Dim en = CType(GetF(form, "ToolStripButton49"), ToolStripItem).Text
        form.Dispose()
        Start(0)
        Dim zh = CType(GetF(form, "ToolStripButton49"), ToolStripItem).Text
        Assert.False(isChinese(en))
        Assert.True(isChinese(zh))
    End Sub

End Class
