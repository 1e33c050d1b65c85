Imports ImgContrast

''' <summary>
''' The live camera through the form's own buttons, on the KHCAPDLL and hgbcap2 stand-ins
''' (stubs/): two test cameras whose moving picture has a red block at its top left.
''' </summary>
Public Class CameraTests
    Inherits FormFixture

    Public Sub New()
        MyBase.New("imgcam")
        WriteIni()
        ShowForm(New ImageVSImage(), cameras:=True)
    End Sub

    Private Sub Click(name As String)
        CallByName(F(name), "PerformClick", CallType.Method)
        WaitFor(Function() False, 0.2)
    End Sub

    Private Function Cam() As Panel
        Return CType(F("PanelCam"), Panel)
    End Function

    ''' <summary>The latest frame, as the form copied it from the camera.</summary>
    Private Function Frame() As Bitmap
        Return CType(F("bm"), Bitmap)
    End Function

    ''' <summary>The frame's middle row, which the moving square crosses.</summary>
    Private Function Row() As String
        Dim b = Frame()
        Return String.Join(",", Enumerable.Range(0, b.Width \ 8).Select(Function(i) b.GetPixel(i * 8, b.Height \ 2).ToArgb()))
    End Function

    Private Function Moves(Optional seconds As Double = 5) As Boolean
        Dim first = Row()
        Return WaitFor(Function() Row() <> first, seconds)
    End Function

    Private Function IsRed(x As Integer, y As Integer) As Boolean
        Dim c = Frame().GetPixel(x, y)
        Return c.R > 200 And c.G < 60 And c.B < 60
    End Function

    Private Sub Open()
        Click("ToolStripButton56")
        Assert.True(WaitFor(Function() Frame() IsNot Nothing))
    End Sub

    <Fact>
    Public Sub OpenShowsMovingPictureOverSelectedPane()
        Open()
        Dim p = Pane(CInt(F("formId")))
        Assert.True(Cam().Visible)
        Assert.Equal(New Rectangle(p.Left + 2, p.Top + 2, p.Width - 4, p.Height - 4), Cam().Bounds)
        ' the first camera's widest size
        Assert.Equal(New Size(1280, 720), Frame().Size)
        Assert.True(IsRed(5, 5))
        Assert.True(Moves())
        ' fitted into the panel's picture, nothing of the empty grey left in its middle
        Dim all = CType(F("bm_All"), Bitmap)
        Assert.NotEqual(Color.FromArgb(50, 50, 50).ToArgb(), all.GetPixel(all.Width \ 2, all.Height \ 2).ToArgb())
        ' shown again over another pane, the view stays there when the panes are laid out anew
        Call_(Pane(1), "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        Open()
        Click("Button2")
        p = Pane(1)
        Assert.Equal(New Rectangle(p.Left + 2, p.Top + 2, p.Width - 4, p.Height - 4), Cam().Bounds)
    End Sub

    <Fact>
    Public Sub ToolbarTurnsZoomsAndFitsLivePicture()
        Open()
        Click("ToolStripButton3")
        ' turned left: the red top-left block comes to the bottom left
        Assert.True(WaitFor(Function() Frame().Size = New Size(720, 1280) AndAlso IsRed(5, 1275)))
        Assert.False(IsRed(5, 5))
        Click("ToolStripButton5")
        Assert.Equal(100, CInt(F("放大倍数")))
        ' actual size centres the turned picture, 720 wide and 1280 high
        Assert.Equal({Math.Round((720 - Cam().Width) / 2), Math.Round((1280 - Cam().Height) / 2)}, {CDbl(F("图片起始X")), CDbl(F("图片起始Y"))})
        Click("ToolStripButton1")
        Assert.Equal(110, CInt(F("放大倍数")))
        Click("ToolStripButton6")
        Assert.InRange(1280 * CInt(F("放大倍数")) \ 100, 1, Cam().Height)
        Assert.True(Moves())
    End Sub

    <Fact>
    Public Sub WheelOverCameraPaneZoomsLivePicture()
        Open()
        form.Location = New Point(300, 200)
        Dim p = Pane(CInt(F("VideoFormID")))
        Dim zoom = CInt(F("放大倍数"))
        ' near the pane's far corner, which on the screen lies outside the pane's form-relative bounds
        Cursor.Position = form.PointToScreen(New Point(p.Right - 10, p.Bottom - 10))
        Call_(form, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
        Assert.Equal(zoom + 10, CInt(F("放大倍数")))
    End Sub

    <Fact>
    Public Sub PhotoGoesToFolderPaneAndList()
        Open()
        Dim list = CType(F("ListView1"), ListView)
        Click("ToolStripButton55")
        Assert.True(WaitFor(Function() list.Items.Count = 1))
        Using b As New Bitmap(Path.Combine(dir, "pics", list.Items(0).Text))
            Assert.Equal(New Size(1280, 720), b.Size)
        End Using
        Assert.Equal(New Size(1280, 720), CType(F("图片", Pane(CInt(F("VideoFormID")))), Bitmap).Size)
        Assert.Equal(1, CType(F("ImageList1"), ImageList).Images.Count)
        ' a photo ends the live view
        Assert.False(Cam().Visible)
    End Sub

    <Fact>
    Public Sub PictureOnCameraPaneClosesCameraAndItReopens()
        Open()
        Dim pic = Path.Combine(dir, "a.png")
        Using b As New Bitmap(40, 30)
            b.Save(pic)
        End Using
        Dim e As New DragEventArgs(New DataObject(DataFormats.Text, pic), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        Dim p = Pane(CInt(F("VideoFormID")))
        Call_(p, "OnDragDrop", e)
        Assert.False(Cam().Visible)
        Assert.False(CBool(F("isOpenMainCam")))
        WaitFor(Function() False, 0.3)
        Assert.False(Moves(1))
        Open()
        Assert.True(Cam().Visible)
        Assert.True(Moves())
    End Sub

    <Fact>
    Public Sub SettingsSwitchCameraAndResolution()
        Open()
        Click("ToolStripButton9")
        Assert.True(CType(F("Panel1"), Panel).Visible)
        Dim cams = CType(F("ComboBox1"), ComboBox), sizes = CType(F("ComboBox2"), ComboBox)
        Assert.Equal(2, cams.Items.Count)
        Assert.StartsWith("Test Camera 2", CStr(cams.Items(1)))
        cams.SelectedIndex = 1
        Assert.Equal({"640*480", "1024*768"}, sizes.Items.Cast(Of String)())
        sizes.SelectedIndex = 0
        Click("Button1")
        Assert.False(CType(F("Panel1"), Panel).Visible)
        Assert.True(WaitFor(Function() Frame().Size = New Size(640, 480)))
        Assert.True(Moves())
    End Sub
End Class
