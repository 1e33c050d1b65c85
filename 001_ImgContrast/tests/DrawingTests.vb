Imports ImgContrast

''' <summary>
''' The right tool column drawing on the live camera view, its popups, saving with
''' SaveTips, the thumbnail list and the window buttons, through the form's own handlers. The form
''' is the default instance, as SaveTips reads it.
''' </summary>
Public Class DrawingTests
    Inherits FormFixture

    ''' <summary>
    ''' Each test gets its own temporary folder and ini, with pictures made before the form is
    ''' shown, because the form reads the folder's contents when it starts.
    ''' </summary>
    Public Sub New()
        MyBase.New("imgdraw")
        WriteIni()
        ' The pictures are 200 by 150, so a thumbnail sampled at (50, 37) later falls well inside
        ' its single colour.
        MakePictures(150)
        ' The form used is the program's default instance, because SaveTips reads that instance.
        ' With cameras:=True, the wait lasts until DevCount is above zero.
        ShowForm(DefaultForm(), cameras:=True)
    End Sub

    ''' <summary>Raises a control's protected event method, as a click or mouse would.</summary>
    Private Sub Fire(ctrl As Object, method As String, e As EventArgs)
        ' A string is looked up as a field of the form through F. This lets callers pass either a
        ' control's name or a control they already hold, such as a label of SaveTips.
        If TypeOf ctrl Is String Then ctrl = F(CStr(ctrl))
        Call_(ctrl, method, e)
        ' The condition is never true, so this only pumps messages for 0.1 s. That lets timers,
        ' including the line timer, and repaints run before the next event.
        WaitFor(Function() False, 0.1)
    End Sub

    Private Sub Click(name As String)
        ' The click goes through the protected OnClick rather than PerformClick, so it also works
        ' on picture boxes and colour swatches, which have no PerformClick.
        Fire(name, "OnClick", EventArgs.Empty)
    End Sub

    Private Shared Function Mouse(x As Integer, y As Integer) As MouseEventArgs
        ' The event has the left button, one click and no wheel delta. Its coordinates are
        ' relative to the control that receives it.
        Return New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
    End Function

    ''' <summary>A press, moves and release on the camera view; the line timer runs in between.</summary>
    Private Sub Stroke(ParamArray pts() As Point)
        ' The first point is the press, the middle points are moves, and the last point is also
        ' the release. Each Fire pumps for 0.1 s, so every position is seen while the button is
        ' down.
        Fire("PanelCam", "OnMouseDown", Mouse(pts(0).X, pts(0).Y))
        For Each p In pts.Skip(1)
            Fire("PanelCam", "OnMouseMove", Mouse(p.X, p.Y))
        Next
        Fire("PanelCam", "OnMouseUp", Mouse(pts.Last().X, pts.Last().Y))
    End Sub

    Private Sub OpenCamera()
        ' The camera counts as open once the form has copied a first frame into bm.
        CallByName(F("ToolStripButton56"), "PerformClick", CallType.Method)
        Assert.True(WaitFor(Function() F("bm") IsNot Nothing))
    End Sub

    Private Function Pixel(layer As String, x As Integer, y As Integer) As Color
        ' The layer is the name of a bitmap field, such as seeBmp or glitterBmp.
        Return CType(F(layer), Bitmap).GetPixel(x, y)
    End Function

    Private Function List() As ListView
        Return CType(F("ListView1"), ListView)
    End Function

    <Fact>
    Public Sub ToolWidthTypeColourAndTransparencyReachTheActiveTool()
        ' Choosing pen 2 turns on paint mode and marks only its own box through chageBackColor.
        Click("PictureBox画笔2")
        Assert.True(CBool(F("mIsPaint")))
        Assert.True(F("画笔对象2").chageBackColor)
        Assert.False(F("画笔对象1").chageBackColor)
        Click("PictureBox线宽")
        ' The fifth width entry is expected to give the active pen a 线宽 of 20.
        Click("LineWidth5")
        Click("PictureBox线型")
        Click("LineType3")
        Click("PictureBox颜色")
        ' MColor7 is expected to be the red swatch; the mColor code maps its red name to
        ' Color.Red.
        Click("MColor7")
        Click("PictureBox透明度")
        Dim bar = F("VTrackBar1")
        ' A press at half the bar's height gives about the middle of the range. For a 0 to 100
        ' range and height 110, y = 55 gives 100 - (55 - 5) / 100 * 100 = 50, hence the check for
        ' 40 to 60.
        Fire(bar, "OnMouseDown", Mouse(10, CInt(bar.Height \ 2)))
        ' After the release, the pen's 透明度 must equal the bar's value exactly.
        Fire(bar, "OnMouseUp", Mouse(10, CInt(bar.Height \ 2)))
        Dim pen = F("画笔对象2")
        Assert.Equal(20, CInt(pen.线宽))
        Assert.Equal(4, CInt(pen.形状))
        Assert.Equal(Color.Red.ToArgb(), CType(pen.颜色, Color).ToArgb())
        Assert.InRange(CInt(pen.透明度), 40, 60)
        Assert.Equal(CInt(bar.value), CInt(pen.透明度))
        ' Choosing an entry from a popup also hides that popup.
        Assert.False(CType(F("Panel线宽"), Panel).Visible Or CType(F("Panel线型"), Panel).Visible Or CType(F("Panel颜色"), Panel).Visible)
        ' every pane got the active tool's settings
        Dim p = Pane(1)
        ' Pane 1 receives the same shape, width, colour and transparency as the active pen.
        Assert.Equal({4, 20, Color.Red.ToArgb(), CInt(pen.透明度)}, {CInt(F("形状", p)), CInt(F("线宽", p)), CType(F("颜色", p), Color).ToArgb(), CInt(F("透明度", p))})
        ' the other pens keep their settings
        Assert.Equal(5, CInt(F("画笔对象1").线宽))
        ' The move tool leaves paint mode and unmarks pen 2.
        Click("PictureBox移动")
        Assert.False(CBool(F("mIsPaint")))
        Assert.False(F("画笔对象2").chageBackColor)
    End Sub

    <Fact>
    Public Sub PensShapesHighlighterEraserAndClearDrawOnLiveCamera()
        OpenCamera()
        Dim yellow = Color.Yellow.ToArgb()
        Click("PictureBox画笔1")
        Stroke(New Point(50, 50), New Point(150, 50))
        ' Pen 1's default colour is yellow, drawn opaque onto seeBmp.
        Assert.Equal(yellow, Pixel("seeBmp", 100, 50).ToArgb())
        Click("PictureBox画笔2")
        Stroke(New Point(50, 100), New Point(250, 100))
        ' Pen 2's line across row 100 must hold both fully transparent and fully opaque pixels, so
        ' it is broken rather than solid.
        Dim row = Enumerable.Range(60, 180).Select(Function(x) Pixel("seeBmp", x, 100).A).ToList()
        Assert.Contains(CByte(0), row)
        Assert.Contains(CByte(255), row)
        Click("PictureBox画笔3")
        ' x = 75 is the middle of the first of the two segments.
        Stroke(New Point(50, 150), New Point(100, 150), New Point(150, 150))
        Assert.Equal(yellow, Pixel("seeBmp", 75, 150).ToArgb())
        ' an arrow: pen 1 with line type 3 has a head wider than its line
        Click("PictureBox画笔1")
        Click("PictureBox线型")
        Click("LineType3")
        Stroke(New Point(50, 200), New Point(150, 200))
        ' At x = 138, near the end of the stroke, some pixel 4 to 7 below y = 200 must be drawn.
        ' Pen 1's 5-wide line alone does not reach that far, so this shows the arrow's head.
        Assert.True(Enumerable.Range(204, 4).Any(Function(y) Pixel("seeBmp", 138, y).A > 0))
        Click("PictureBox荧光笔")
        Stroke(New Point(50, 250), New Point(150, 250))
        ' The highlighter draws LightGreen on its own layer, glitterBmp, not on seeBmp.
        Assert.Equal(Color.LightGreen.ToArgb(), Pixel("glitterBmp", 100, 250).ToArgb())
        Click("PictureBox图形")
        Click("PictureBox矩形")
        ' The rectangle spans (200,150) to (260,210). Its top edge passes (230,150), while its
        ' inside at (230,180) stays transparent, so only the outline is drawn.
        Stroke(New Point(200, 150), New Point(260, 210))
        Assert.Equal(yellow, Pixel("seeBmp", 230, 150).ToArgb())
        Assert.Equal(0, Pixel("seeBmp", 230, 180).A)
        Click("PictureBox橡皮刷")
        ' The vertical eraser stroke at x = 100 crosses pen 1's line at y = 50 but leaves x = 130
        ' untouched.
        Stroke(New Point(100, 30), New Point(100, 70))
        Assert.Equal(0, Pixel("seeBmp", 100, 50).A)
        Assert.Equal(yellow, Pixel("seeBmp", 130, 50).ToArgb())
        Click("PictureBox删除")
        ' Deleting clears the whole drawing layer, not just the last stroke.
        Assert.Equal(0, Pixel("seeBmp", 130, 50).A)
    End Sub

    <Fact>
    Public Sub LinkedMoveAndTurnFollowThePanes()
        OpenCamera()
        Click("PictureBox联动")
        Dim x0 = CInt(F("图片起始X")), y0 = CInt(F("图片起始Y"))
        Dim o = CType(F("偏移", Pane(1)), PointF)
        ' The total move is (20, 5). The camera's 图片起始 values fall by that amount, while the
        ' pane's 偏移 rises by it.
        Stroke(New Point(100, 100), New Point(110, 100), New Point(120, 105))
        Assert.Equal(x0 - 20, CInt(F("图片起始X")))
        Assert.Equal(y0 - 5, CInt(F("图片起始Y")))
        Assert.Equal(New PointF(o.X + 20, o.Y + 5), CType(F("偏移", Pane(1)), PointF))
        ' turning left turns the camera left too, as unlinked (RoateCount 3)
        CallByName(F("ToolStripButton3"), "PerformClick", CallType.Method)
        ' One left turn gives RoateCount 3, the same value as when unlinked.
        Assert.Equal(3, CInt(F("RoateCount")))
    End Sub

    <Fact>
    Public Sub SaveWritesWindowPictureAndTipsOpenPictureAndFolder()
        ' this machine's opener, replaced by one that notes what it is given
        Dim bin = Path.Combine(dir, "bin"), log = Path.Combine(dir, "opened")
        Directory.CreateDirectory(bin)
        ' The script appends its first argument to the log. Because it comes first on PATH, the
        ' form's opening of a picture or folder is recorded instead of carried out.
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & log & "'" & vbLf)
        ' The script must be executable, or it would not be found as a command.
        Diagnostics.Process.Start("chmod", "+x " & Path.Combine(bin, "xdg-open")).WaitForExit()
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & oldPath)
        Try
            ' The form is moved away from the origin, so the centring check cannot pass by chance.
            form.Location = New Point(200, 100)
            Click("PictureBox保存")
            ' Single() demands exactly one Pic_*.jpg, so one click saves one picture.
            Dim saved = Directory.GetFiles(pics, "Pic_*.jpg").Single()
            Using b As New Bitmap(saved)
                ' The saved picture has the window's size, which shows that the whole window is
                ' captured.
                Assert.Equal(form.Size, b.Size)
            End Using
            Dim tips = Application.OpenForms.OfType(Of SaveTips)().Single()
            ' the tips open centred over the window, wherever it stands
            Assert.InRange(tips.Left + tips.Width / 2 - (form.Left + form.Width / 2), -1, 1)
            Assert.InRange(tips.Top + tips.Height / 2 - (form.Top + form.Height / 2), -1, 1)
            ' Label2 closes the tips and disposes of them.
            Fire(F("Label2", tips), "OnClick", EventArgs.Empty)
            Assert.True(tips.IsDisposed)
            Click("PictureBox保存")
            tips = Application.OpenForms.OfType(Of SaveTips)().Single()
            ' Label3 opens the saved picture and then its folder, which writes two log lines in
            ' that order.
            Fire(F("Label3", tips), "OnClick", EventArgs.Empty)
            Assert.True(WaitFor(Function() File.Exists(log) AndAlso File.ReadAllLines(log).Length = 2))
            Assert.Equal({saved, pics}, File.ReadAllLines(log))
        Finally
            ' PATH is restored even when an assertion fails, so later tests see the normal PATH.
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
    End Sub

    <Fact>
    Public Sub ListFromFolderDeletesAndCopies()
        Dim names = List().Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToList()
        ' The list's order is not fixed, so the names are compared after sorting.
        Assert.Equal({"a.png", "b.png", "c.png"}, names.OrderBy(Function(n) n))
        List().Items(names.IndexOf("a.png")).Selected = True
        CallByName(F("复制ToolStripMenuItem"), "PerformClick", CallType.Method)
        ' A single copy is put on the clipboard in the FileNameW format, as the folder joined with
        ' a backslash.
        Assert.Equal(pics & "\a.png", CType(Clipboard.GetData("FileNameW"), String())(0))
        ' several selected files are all copied
        List().Items(names.IndexOf("b.png")).Selected = True
        CallByName(F("复制ToolStripMenuItem"), "PerformClick", CallType.Method)
        ' With two items selected, both paths go on the clipboard as a FileDrop list.
        Assert.Equal({pics & "\a.png", pics & "\b.png"}, CType(Clipboard.GetData(DataFormats.FileDrop), String()).OrderBy(Function(n) n))
        List().Items(names.IndexOf("b.png")).Selected = False
        ' Both are deselected, so that only item 0 is selected for the delete.
        List().Items(names.IndexOf("a.png")).Selected = False
        ' the first item goes, so the later thumbnails move up
        Dim gone = names(0)
        List().Items(0).Selected = True
        CallByName(F("删除ToolStripMenuItem"), "PerformClick", CallType.Method)
        Assert.False(File.Exists(Path.Combine(pics, gone)))
        Assert.Equal(2, List().Items.Count)
        ' each left item still shows its own picture
        Dim images = CType(F("ImageList1"), ImageList).Images
        For Each item As ListViewItem In List().Items
            Dim c = CType(images(item.ImageIndex), Bitmap).GetPixel(50, 37)
            ' Exactly one of R, G and B is above 200, and it must match the item's own file. This
            ' checks that ImageIndex still points at the right thumbnail after the removal.
            Assert.Equal({item.Text = "a.png", item.Text = "b.png", item.Text = "c.png"}, {c.R > 200, c.G > 200, c.B > 200})
        Next
    End Sub

    <Fact>
    Public Sub RenameRefusesBadNameThenTakesGoodOne()
        Dim item = List().Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "c.png")
        item.Selected = True
        CallByName(F("重命名ToolStripMenuItem"), "PerformClick", CallType.Method)
        Dim e As New LabelEditEventArgs(item.Index, "c?.png")
        Fire(List(), "OnAfterLabelEdit", e)
        ' A name containing ? is refused: the edit is cancelled and the file keeps its old name.
        Assert.True(e.CancelEdit)
        Assert.True(File.Exists(Path.Combine(pics, "c.png")))
        ' with all selected, the first one, which is the one edited, is renamed
        Dim first = List().Items(0).Text
        For Each i As ListViewItem In List().Items
            i.Selected = True
        Next
        CallByName(F("重命名ToolStripMenuItem"), "PerformClick", CallType.Method)
        ' The edit is on item 0, the first of the selection, and only that file is renamed.
        Fire(List(), "OnAfterLabelEdit", New LabelEditEventArgs(0, "good.png"))
        Assert.True(File.Exists(Path.Combine(pics, "good.png")))
        Assert.False(File.Exists(Path.Combine(pics, first)))
    End Sub

    <Fact>
    Public Sub RenameWithEnterLineBreakTakesNameWithoutIt()
        Dim item = List().Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "c.png")
        item.Selected = True
        CallByName(F("重命名ToolStripMenuItem"), "PerformClick", CallType.Method)
        ' The line break from Enter is dropped from the new name, both on disk and in the item's
        ' text.
        Fire(List(), "OnAfterLabelEdit", New LabelEditEventArgs(item.Index, "renamed.png" & vbLf))
        Assert.Equal({"a.png", "b.png", "renamed.png"}, Directory.GetFiles(pics).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n).ToArray())
        Assert.Equal("renamed.png", item.Text)
    End Sub

    <Fact>
    Public Sub ListButtonHidesListAndCloseWritesStartIni()
        CallByName(F("Button2"), "PerformClick", CallType.Method)
        Assert.False(List().Visible)
        ' With the list hidden, pane 0 starts at 2. Shown again, it moves right by the list's
        ' width.
        Assert.Equal(2, Pane(0).Left)
        CallByName(F("Button2"), "PerformClick", CallType.Method)
        Assert.True(List().Visible)
        Assert.Equal(2 + List().Width, Pane(0).Left)
        Dim ini = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "StartCMP.ini")
        ' Any existing StartCMP.ini is kept, so it can be put back after the close rewrites it.
        Dim before = If(File.Exists(ini), File.ReadAllText(ini), Nothing)
        Try
            ' PictureBox13 closes the window and writes ImgCmp=0 to StartCMP.ini.
            Click("PictureBox13")
            Assert.True(form.IsDisposed Or Not form.Visible)
            Assert.Contains("ImgCmp=0", File.ReadAllText(ini))
        Finally
            If before Is Nothing Then File.Delete(ini) Else File.WriteAllText(ini, before)
        End Try
    End Sub

End Class
