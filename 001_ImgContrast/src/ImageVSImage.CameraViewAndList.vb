' Renders the live camera frame into PanelCam and runs the controls around it. The frame handler
' copies the native 24-bit buffer into a reusable bitmap, crops and scales it by the pan offsets,
' zoom percentage and rotation, layers the drawing overlays and a timed text on top, and blits the
' result in one call. Mouse handlers on the panel either pan the view, alone or together with
' every pane when linkage is on, or feed strokes to the painting routines, while the wheel zooms
' the camera and the panes. A resolution picker and a three-tick timer close and reopen the camera
' with the chosen settings, and a side list shows a folder's image thumbnails with drag, delete,
' copy and rename. The layout routine tiles the panes, fits PanelCam into its pane and rebuilds
' the overlays, and a string can be sent to another top-level window through WM_COPYDATA.
Imports System.Runtime.InteropServices
Imports System.Threading


Partial Public Class ImageVSImage
    Inherits System.Windows.Forms.Form

    Public Structure ImageObject
        '控件原有宽度
        Public showWidth As Integer
        '控件原有高度
        Public showHeight As Integer
        Public mTop As Integer
        Public mLeft As Integer
        Public BMP As Bitmap
        '发大倍数
        Public F_x As Integer
        Public B_y As Integer
        Public isMouseIn As Boolean
        Public pBmp As Bitmap
    End Structure

    Public Delegate Sub CamCallFunc(ByVal ptr As IntPtr, ByVal ww As Integer, ByVal hh As Integer)
    Private Delegate Sub DataProDelegate(ByVal buf As IntPtr, ByVal w As Integer, ByVal h As Integer)
    ''' <summary>
    ''' The attribute makes a PFCALLBACK instance marshal as a cdecl function pointer, so native
    ''' code can call it with that convention.
    ''' </summary>
    <UnmanagedFunctionPointer(CallingConvention.Cdecl)>
    Public Delegate Function PFCALLBACK(ByVal ptr As IntPtr, ByVal ww As Integer, ByVal hh As Integer) As Integer

    ''' <summary>
    ''' Handles one native frame. goflag is False while it runs and is set True before each return,
    ''' so a caller can tell whether the previous frame is still being drawn. The frame is skipped
    ''' with nothing drawn when callnum is 0 while the left button is down in shapeState 1, or when
    ''' the window is minimized.
    ''' </summary>
    Private Sub 主头处理(ByVal imgptr As IntPtr, ByVal size As Integer, ByVal callnum As Integer)
        goflag = False
        ptr = imgptr
        If 左键按下 And shapeState = 1 And callnum = 0 Then
            goflag = True
            Exit Sub
        End If
        If Me.WindowState = FormWindowState.Minimized Then
            goflag = True
            Exit Sub
        End If
        ' bm_All is the off-screen canvas; it is recreated whenever its size differs from the
        ' panel, so each frame is composed at the panel's current size.
        If (bm_All.Width <> PanelCam.Width) Or (bm_All.Height <> PanelCam.Height) Then
            bm_All.Dispose() '画主图片的BMP
            gr_All.Dispose()
            bm_All = New Bitmap(PanelCam.Width, PanelCam.Height) '画主图片的BMP
            gr_All = Graphics.FromImage(bm_All) '画主图片的GRAPH
        End If

        ' A negative start offset moves the image right or down inside the panel; a positive one
        ' crops that many source pixels. For example 图片起始X = -30 gives Dx 30 and Sx 0, while 图片起始X
        ' = 50 gives Dx 0 and Sx 50.
        Dim Dx, Sx As Integer
        Dim Dy, Sy As Integer
        If 图片起始X < 0 Then
            Dx = -图片起始X
            Sx = 0
        Else
            Dx = 0
            Sx = 图片起始X
        End If
        If 图片起始Y < 0 Then
            Dy = -图片起始Y
            Sy = 0
        Else
            Dy = 0
            Sy = 图片起始Y
        End If
        Dim Swidth, Sheight As Integer
        ' Rotations 1 and 3 swap the frame's width and height. The target size scales the rotated
        ' size by 放大倍数 percent: 1920 × 150 / 100 = 2880. The / yields a Double that VB rounds back
        ' to Integer.
        If RoateCount = 0 Or RoateCount = 2 Then
            图片宽度 = ImgWidth
            图片高度 = ImgHeight
            Swidth = ImgWidth * 放大倍数 / 100
            Sheight = ImgHeight * 放大倍数 / 100
        ElseIf RoateCount = 1 Or RoateCount = 3 Then
            图片宽度 = ImgHeight
            图片高度 = ImgWidth
            Swidth = ImgHeight * 放大倍数 / 100
            Sheight = ImgWidth * 放大倍数 / 100
        End If
        ' With a null pointer the canvas is not cleared, so the previous frame stays in bm_All and
        ' only the overlays and text are drawn over it again.
        If ptr <> 0 Then
            gr_All.Clear(Color.FromArgb(50, 50, 50))
            If RoateCount = 0 Or RoateCount = 2 Then
                ' The frame at ptr has a stride of width × 3 bytes, rows packed with no padding.
                ' For example, 1920 wide gives a stride of 5760. FrameBitmap copies it into bm.
                bm = FrameBitmap(ImgWidth, ImgHeight, ptr)
            ElseIf RoateCount = 1 Or RoateCount = 3 Then
                bm = FrameBitmap(ImgHeight, ImgWidth, ptr)
            End If
            ' GetBmp is a separate copy because bm is reused and overwritten by the next frame
            ' while TakePhoto runs on its own thread; isGetBmp is cleared here so one request
            ' yields one photo.
            If isGetBmp Then '拍照
                GetBmp = New Bitmap(bm.Width, bm.Height)
                Dim mgr As Graphics = Graphics.FromImage(GetBmp)
                mgr.DrawImage(bm, 0, 0)
                mgr.Dispose()
                isGetBmp = False
                Dim thPhoto As New Thread(AddressOf TakePhoto)
                thPhoto.Start()
            End If
            If Not bm Is Nothing Then
                gr_All.DrawImage(bm, New Rectangle(Dx, Dy, Swidth, Sheight), New Rectangle(Sx, Sy, 图片宽度, 图片高度), GraphicsUnit.Pixel)
            End If
        End If
        ' Overlays are stretched to the panel and drawn in this order, so seeBmp lies lowest,
        ' glitterBmp above it and bufBmp on top.
        If seeBmp IsNot Nothing Then
            gr_All.DrawImage(seeBmp, 0, 0, PanelCam.Width, PanelCam.Height)
        End If
        If glitterBmp IsNot Nothing Then
            gr_All.DrawImage(glitterBmp, 0, 0, PanelCam.Width, PanelCam.Height)
        End If
        If bufBmp IsNot Nothing Then
            gr_All.DrawImage(bufBmp, 0, 0, PanelCam.Width, PanelCam.Height)
        End If
        ' The text in 临时文字 stays visible for 3000 ms after 临时文字时间, redrawn on each frame with its
        ' top-left corner at the panel's centre.
        If GetTickCount() - 临时文字时间 < 3000 Then 'GetTickCount获取系统启动到现在的毫秒数
            Dim ThisFont As New Font("黑体", 48)
            Dim bs As New SolidBrush(Color.Red)
            Dim ThisPoint As New PointF(PanelCam.Width / 2, PanelCam.Height / 2)
            gr_All.DrawString(临时文字, ThisFont, bs, ThisPoint)
        End If
        ' Everything is composed in bm_All first, so the panel receives one finished image per
        ' frame.
        Using g As Graphics = PanelCam.CreateGraphics
            g.DrawImage(bm_All, 0, 0, bm_All.Width, bm_All.Height)
        End Using
        goflag = True
    End Sub
    ''' <summary>
    ''' Copies the packed 24-bit frame at src into bm row by row through LockBits, making bm anew
    ''' only when the size changes. Mono's GDI+ cannot draw a Format24bppRgb bitmap built over
    ''' outside memory with New Bitmap(w, h, stride, format, ptr); a copy draws the same on Windows.
    ''' </summary>
    Private Function FrameBitmap(ByVal w As Integer, ByVal h As Integer, ByVal src As IntPtr) As Bitmap
        ' bm is kept between frames and only reallocated when the requested size changes, for
        ' example after a rotation swaps width and height.
        If bm Is Nothing OrElse bm.Width <> w OrElse bm.Height <> h Then bm = New Bitmap(w, h, Imaging.PixelFormat.Format24bppRgb)
        Dim d As Imaging.BitmapData = bm.LockBits(New Rectangle(0, 0, w, h), Imaging.ImageLockMode.WriteOnly, bm.PixelFormat)
        ' Rows go through a managed buffer because the source is tightly packed while the bitmap's
        ' Stride is rounded up to a multiple of 4 bytes: w = 1001 gives 3003 bytes per source row
        ' but a Stride of 3004.
        Dim row(w * 3 - 1) As Byte
        For y As Integer = 0 To h - 1
            Marshal.Copy(src + y * w * 3, row, 0, row.Length)
            Marshal.Copy(row, 0, d.Scan0 + y * d.Stride, row.Length)
        Next
        bm.UnlockBits(d)
        Return bm
    End Function
    Private Sub PanelCam_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelCam.MouseDoubleClick
        ' Only a request flag is set; the next frame drawn by 主头处理 takes the photo.
        If isOpenMainCam Then
            isGetBmp = True
        End If
    End Sub
    ''' <summary>
    ''' The left button starts a pan or a stroke: MouseMove, Timer画线 and MouseUp read what is set here.
    ''' </summary>
    Private Sub PanelCam_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PanelCam.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            左键按下 = True
            上次坐标 = e.Location
            startPoint = e.Location
            mshape = CheckShape()
            ' Opacity is a percentage scaled to alpha: 透明度 60 gives 255 × 60 / 100 = 153.
            Lpen = New Pen(Color.FromArgb(255 * 透明度 / 100, 颜色), 线宽)
            Timer画线.Enabled = True
        End If
    End Sub
    Private Sub PanelCam_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PanelCam.MouseMove
        Dim X_val As Integer
        Dim Y_val As Integer
        If isOpenMainCam Then

            ' Panning needs the left button, the 左键按下 flag from MouseDown and painting off. In
            ' linked mode the delta since the last event moves this view and is passed unchanged
            ' to each pane's Linkage; 上次坐标 then advances so the next delta is relative to this
            ' event.
            If e.Button = Windows.Forms.MouseButtons.Left And 左键按下 And mIsPaint = False Then
                If isAllMove Then
                    X_val = e.X - 上次坐标.X
                    Y_val = e.Y - 上次坐标.Y
                    视频联动移动(X_val, Y_val)
                    For i = 0 To ScreenType - 1
                        ImgForm(i).Linkage(X_val, Y_val)
                    Next
                    上次坐标 = e.Location
                Else
                    处理鼠标移动(e)
                End If

            End If

            ' Shape 8 draws into glitterBmp; every other shape draws into seeBmp, created on first
            ' use at the panel's size with premultiplied alpha.
            If 左键按下 And mIsPaint Then
                If mshape = 8 Then
                    '激光笔
                    Painting_move(e, glitterBmp)
                Else
                    If seeBmp Is Nothing Then
                        seeBmp = New Bitmap(PanelCam.Width, PanelCam.Height, Imaging.PixelFormat.Format32bppPArgb)
                    End If
                    Painting_move(e, seeBmp)
                End If

            End If
        End If
    End Sub
    Private Sub PanelCam_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PanelCam.MouseUp
        '鼠标左键抬起，取消移动事件
        左键按下 = False
        If isOpenMainCam Then
            ' Only seeBmp strokes are finished here; glitterBmp is not passed to Painting_up.
            If mIsPaint Then
                Painting_up(seeBmp)
            End If
        End If
        ' The path and the stroke timer are reset on every release, even when the camera is
        ' closed.
        LinePath.Reset()
        Timer画线.Enabled = False
    End Sub
    ''' <summary>
    ''' Pans by moving the source offset opposite to the pointer, then clamps it so at least 80
    ''' pixels of image stay in view. With an 800-pixel panel the lowest X is -720, which puts the
    ''' image's left edge at x 720; the highest is ImgWidth - 80. Nothing moves unless 绘图模式 is 0,
    ''' but 上次坐标 is updated in every case.
    ''' </summary>
    Private Sub 处理鼠标移动(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim 当前坐标 As Point = e.Location
        If 绘图模式 = 0 Then
            If 左键按下 Then
                If 当前坐标.X > 上次坐标.X Then
                    图片起始X = 图片起始X - (当前坐标.X - 上次坐标.X)
                    If 图片起始X < 80 - PanelCam.Width Then
                        图片起始X = 80 - PanelCam.Width
                    End If
                End If
                If 当前坐标.Y > 上次坐标.Y Then
                    图片起始Y = 图片起始Y - (当前坐标.Y - 上次坐标.Y)
                    If 图片起始Y < 80 - PanelCam.Height Then
                        图片起始Y = 80 - PanelCam.Height
                    End If
                End If
                If 当前坐标.X < 上次坐标.X Then
                    图片起始X = 图片起始X - (当前坐标.X - 上次坐标.X)
                    If 图片起始X > ImgWidth - 80 Then
                        图片起始X = ImgWidth - 80
                    End If
                End If
                If 当前坐标.Y < 上次坐标.Y Then
                    图片起始Y = 图片起始Y - (当前坐标.Y - 上次坐标.Y)
                    If 图片起始Y > ImgHeight - 80 Then
                        图片起始Y = ImgHeight - 80
                    End If
                End If
            End If
        End If
        上次坐标 = 当前坐标
    End Sub
    ''' <summary>
    ''' Applies a linked pan delta with the same 80-pixel limits as 处理鼠标移动, checking both ends of
    ''' each axis on every call.
    ''' </summary>
    Private Sub 视频联动移动(ByVal x As Integer, ByVal y As Integer)
        图片起始X = 图片起始X - x
        图片起始Y = 图片起始Y - y

        If 图片起始X < 80 - PanelCam.Width Then
            图片起始X = 80 - PanelCam.Width
        End If
        If 图片起始Y < 80 - PanelCam.Height Then
            图片起始Y = 80 - PanelCam.Height
        End If
        If 图片起始X > ImgWidth - 80 Then
            图片起始X = ImgWidth - 80
        End If
        If 图片起始Y > ImgHeight - 80 Then
            图片起始Y = ImgHeight - 80
        End If

    End Sub

    Private Sub ImageVSImage_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' One notch with Delta 120 and 3 scroll lines gives 360 / 150 = 2.4, rounded to 2; the
        ' opposite notch gives -2. A result of 0, for example with 0 scroll lines, takes the Else
        ' branch.
        Dim zoomNum As Integer = e.Delta * SystemInformation.MouseWheelScrollLines / 150
        ' The cursor in the form's coordinates, which the panes' bounds use.
        Dim pos As Point = PointToClient(System.Windows.Forms.Cursor.Position)

        If zoomNum > 0 Then
            ' In linked mode every pane gets 放大 and the camera zooms wherever the cursor is, then
            ' the handler returns.
            If isAllMove Then
                For i = 0 To ScreenType - 1
                    ImgForm(i).放大()
                Next
                If isOpenMainCam Then
                    ZoomOut()
                End If
                Exit Sub
            Else
                If isOpenMainCam Then
                    ' Unlinked, the camera zooms only if the cursor is strictly inside the video
                    ' pane's bounds; the selected pane formId is zoomed in either case.
                    If pos.X > ImgForm(VideoFormID).Left And pos.X < (ImgForm(VideoFormID).Left + ImgForm(VideoFormID).Width) And pos.Y > ImgForm(VideoFormID).Top And pos.Y < (ImgForm(VideoFormID).Top + ImgForm(VideoFormID).Height) Then
                        ZoomOut()
                    End If
                End If
                ImgForm(formId).放大()
            End If

        Else

            ' Mirrors the branch above for the other direction: panes get 缩小 and the camera gets
            ' ZoomIn.
            If isAllMove Then
                For i = 0 To ScreenType - 1
                    ImgForm(i).缩小()
                Next
                If isOpenMainCam Then
                    ZoomIn()
                End If
                Exit Sub
            Else
                If isOpenMainCam Then
                    If pos.X > ImgForm(VideoFormID).Left And pos.X < (ImgForm(VideoFormID).Left + ImgForm(VideoFormID).Width) And pos.Y > ImgForm(VideoFormID).Top And pos.Y < (ImgForm(VideoFormID).Top + ImgForm(VideoFormID).Height) Then
                        ZoomIn()
                    End If
                End If

                ImgForm(formId).缩小()
            End If
        End If

    End Sub

    ''' <summary>
    ''' 窗口大小调整
    ''' </summary>
    Private Sub PanelCam_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles PanelCam.Resize
        ' Resizing with the camera closed leaves the layout alone.
        If isOpenMainCam Then
            SuitableSize()
        End If
    End Sub

    Private Sub PictureBox联动_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox联动.Click
        ' Toggles linkage and pushes the new state to each of the ScreenType panes; the button
        ' image shows which state is active.
        If isAllMove = False Then
            isAllMove = True
            PictureBox联动.BackgroundImage = My.Resources.bound_down
            For i = 0 To ScreenType - 1
                ImgForm(i).SetIsLinkage(True)
            Next
        Else
            isAllMove = False
            PictureBox联动.BackgroundImage = My.Resources.bound_up
            For i = 0 To ScreenType - 1
                ImgForm(i).SetIsLinkage(False)
            Next
        End If

    End Sub

    ''' <summary>
    ''' 显示镜头型号位于
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        '当前视频各格式的分辨率组合
        mMainCam.id = ComboBox1.SelectedIndex
        Dim temSize As Integer
        Dim maxIndex As Integer
        Dim strs() As String
        Dim TempMode As Integer

        ' For this device the resolution comes straight from ComboBox2's "width*height" text and
        ' no format query is made.
        If isNewWifiDevice = 1 Then
            strs = ComboBox2.Text.Split("*")
            mMainCam.width = strs(0)
            mMainCam.height = strs(1)


        Else

            mMainCam.supportMode = GetCamFormat(mMainCam.id)

            '得到摄像设备 0 是隔行 普通分辨率 1是逐行 最高分辨率
            TempMode = 1
            ' supportMode sets the scan mode passed to OpenCamera and the mode used to query
            ' resolutions: 1, 3, 5 and 7 give videoMode 1 and query mode 1; 2 and 6 give 0 and 2;
            ' 4 gives 0 and 4. Any other value keeps the previous videoMode and queries mode 1.
            Select Case mMainCam.supportMode

                Case 1
                    mMainCam.videoMode = 1
                    '普通分辨率 
                    TempMode = 1
                Case 2
                    mMainCam.videoMode = 0
                    '普通分辨率 
                    TempMode = 2
                Case 3
                    mMainCam.videoMode = 1
                    '带符号
                    TempMode = 1
                Case 4
                    mMainCam.videoMode = 0
                    TempMode = 4
                Case 5
                    mMainCam.videoMode = 1
                    '普通分辨率 
                    TempMode = 1
                Case 6
                    mMainCam.videoMode = 0
                    '普通分辨率 
                    TempMode = 2
                Case 7
                    mMainCam.videoMode = 1
                    '带符号
                    TempMode = 1
            End Select
            ' Widths and heights come as parallel arrays; index i of each describes one resolution
            ' and becomes ComboBox2's item i. An empty result exits before ComboBox2 is cleared,
            ' so its old entries remain.
            mImgWidth = GetCamPixWidths(mMainCam.id, TempMode)
            mImgHeight = GetCamPixHeights(mMainCam.id, TempMode)

            '如果没有相关的分辨率
            If mImgWidth.Length <= 0 Then Exit Sub


            '根据得到的分辨率 初始化combox2
            ComboBox2.Items.Clear()

            ' Selects the widest resolution; only a strictly wider entry replaces it, so ties keep
            ' the first. Widths 640, 1920, 1280, 1920 select index 1.
            temSize = mImgWidth(0)
            maxIndex = 0

            For i = 0 To mImgWidth.Length - 1
                If temSize < mImgWidth(i) Then
                    temSize = mImgWidth(i)
                    maxIndex = i
                End If
                ComboBox2.Items.Add(mImgWidth(i) & "*" & mImgHeight(i))
            Next


            mMainCam.width = mImgWidth(maxIndex)
            mMainCam.height = mImgHeight(maxIndex)
            ' Setting the index raises ComboBox2_SelectedIndexChanged, which assigns the same
            ' width and height again from the arrays.
            ComboBox2.SelectedIndex = maxIndex
        End If
    End Sub

    '选择要显示的图像格式
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged


        If isNewWifiDevice = 1 Then
            Dim strs() As String
            'strs[0]: 图片宽度  strs[1] :图片高度
            strs = ComboBox2.Text.Split("*")

            mMainCam.width = strs(0)
            mMainCam.height = strs(1)
        Else
            ' The list index maps directly into mImgWidth and mImgHeight because the items were
            ' added in array order.
            mMainCam.width = mImgWidth(ComboBox2.SelectedIndex)
            mMainCam.height = mImgHeight(ComboBox2.SelectedIndex)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' With the camera open the new settings take effect through Timer切换; otherwise they are
        ' only stored in mMainCam for the next open.
        If isOpenMainCam Then
            Timer切换.Enabled = True
            Panel1.Visible = False
        Else
            Panel1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Runs a three-tick sequence counted by changcount: close, reopen, stop. Splitting it across
    ''' ticks puts at least one timer interval between closing and reopening. An exception from
    ''' opening is swallowed, leaving isOpenMainCam as it was, and the third tick still stops the
    ''' timer and returns changcount to 0.
    ''' </summary>
    Private Sub Timer切换_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer切换.Tick
        changcount += 1
        If changcount = 1 Then
            CloseCamera()
        End If


        If changcount = 2 Then



            Try
                Dim i As Integer = OpenCamera(mMainCam.id, mMainCam.videoMode, mMainCam.width, mMainCam.height)
                ' A return of 0 from OpenCamera counts as success; any other value marks the
                ' camera closed.
                If i = 0 Then
                    isOpenMainCam = True
                    If isNewWifiDevice = 0 Then
                        '设置连续自动对焦
                        CAM_CtlSetA(4, 0, 1)
                    End If
                    SuitableSize()

                Else
                    isOpenMainCam = False
                End If
            Catch ex As Exception

            End Try
        End If
        If changcount = 3 Then
            Timer切换.Enabled = False
            changcount = 0

        End If
    End Sub
    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Only records the press; ListView1_MouseLeave uses it to start one drag and then
            ' clears it.
            isMouseDown = True
        End If
    End Sub

    ''' <summary>
    ''' A drag starts when the pointer leaves the list with the left button down, or when an item
    ''' is dragged (Mono raises no MouseLeave while the button is held). Only the last selected
    ''' item's path is dragged.
    ''' </summary>
    Private Sub ListView1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.MouseLeave, ListView1.ItemDrag
        If isMouseDown = False Then Exit Sub

        Dim filenamex As String = ""
        Dim strTxt As String = ""
        For Each lvSelect As ListViewItem In ListView1.SelectedItems
            filenamex = lvSelect.Text
        Next
        If filenamex <> "" Then
            ' The dragged data is a single path string built from SavePath and the item text.
            strTxt = SavePath & "\" & filenamex
            ListView1.DoDragDrop(strTxt, DragDropEffects.Copy)
        End If
        isMouseDown = False
    End Sub

    Private Sub BtSelectFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSelectFolder.Click
        Dim filedialog As New FolderBrowserDialog()
        If (filedialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            ' Both lists are cleared together and refilled in step, so each item's image index
            ' equals its own index.
            ImageList1.Images.Clear()
            ListView1.Items.Clear()
            SavePath = filedialog.SelectedPath
            Dim dGet As New IO.DirectoryInfo(filedialog.SelectedPath)
            Dim fil As System.IO.FileInfo()
            ' Only files directly in the folder are listed, and the extension test is
            ' case-insensitive.
            fil = dGet.GetFiles()
            Dim IType As Integer
            IType = 0
            If fil.Length > 0 Then
                For cou As Integer = 0 To fil.Length - 1
                    Dim fileType As String = IO.Path.GetExtension(fil(cou).Name).TrimStart("."c)
                    fileType = fileType.ToLower
                    If (fileType = "jpg" Or fileType = "bmp" Or fileType = "png" Or fileType = "tif" Or fileType = "tiff" Or fileType = "gif") Then

                        Dim thumbBmp As Bitmap
                        ' Using closes the stream even when Continue For skips a file whose
                        ' thumbnail came back Nothing; such a file gets no list item and uses no
                        ' image index.
                        Using fs As System.IO.FileStream = New IO.FileStream(filedialog.SelectedPath & "\" & fil(cou).Name, IO.FileMode.Open, IO.FileAccess.Read)
                            thumbBmp = StreamThumbnail(fs)
                            If thumbBmp Is Nothing Then Continue For
                            fs.Flush()
                            fs.Close()
                        End Using
                        ImageList1.Images.Add(thumbBmp)
                        ListView1.Items.Add(fil(cou).Name, IType)
                        IType = IType + 1
                    End If
                Next
            End If
        End If

    End Sub


    Private Sub 删除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除ToolStripMenuItem.Click
        If ListView1.SelectedItems.Count < 1 Then Exit Sub
        For Each lvs As ListViewItem In ListView1.SelectedItems
            ' The thumbnail is removed by the item's index before the item itself, since that
            ' index is no longer valid after Remove. A failed file deletion is ignored and the
            ' item stays out of the list.
            ImageList1.Images.RemoveAt(lvs.Index)
            ListView1.Items.Remove(lvs)
            Try
                IO.File.Delete(SavePath & "\" & lvs.Text)
            Catch ex As Exception
            End Try
        Next
        ' The later thumbnails moved up one place; the lists are filled side by side, so each item's
        ' image index is its own index.
        For Each lvi As ListViewItem In ListView1.Items
            lvi.ImageIndex = lvi.Index
        Next
    End Sub

    Private Sub 复制ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制ToolStripMenuItem.Click
        If ListView1.SelectedItems.Count < 1 Then Exit Sub
        Clipboard.SetDataObject(DBNull.Value)
        ' One string element per selected item, each the full path under SavePath.
        Dim m_array As Array = Array.CreateInstance(Type.GetType("System.String"), ListView1.SelectedItems.Count) '声明一个数组，一维的
        For i As Integer = 0 To ListView1.SelectedItems.Count - 1
            m_array.SetValue(SavePath & "\" & ListView1.SelectedItems(i).Text, i) '给数组赋值
        Next
        ' All the selected paths are put on the clipboard at once as a string array, in the
        ' FileNameW format and as FileDrop, which carries several files. True keeps the data after
        ' the program exits.
        Dim DataObject As New DataObject("FileNameW", m_array)
        DataObject.SetData(DataFormats.FileDrop, m_array)
        Clipboard.SetDataObject(DataObject, True)
    End Sub

    Private Sub 重命名ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 重命名ToolStripMenuItem.Click
        If ListView1.SelectedItems.Count < 1 Then Exit Sub
        ' mIndex and oldFilenName record the item being renamed; ListView1_AfterLabelEdit reads
        ' oldFilenName.
        mIndex = ListView1.SelectedItems(0).Index
        For Each lvs As ListViewItem In ListView1.SelectedItems
            oldFilenName = lvs.Text
            ' The first selected item is the one edited below.
            Exit For
        Next
        ' BeginEdit leads to ListView1_AfterLabelEdit when the user finishes editing.
        ListView1.SelectedItems(0).BeginEdit()
    End Sub

    Private Sub ListView1_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles ListView1.AfterLabelEdit
        ' Mono's label editor keeps the line break of Enter in the label: the file and the item take the name without it.
        newFilenName = Replace(e.Label, vbLf, "")
        ' CharIsNormal becomes False when the name contains any of ? \ / * | < > :, the characters
        ' tested next; such a name renames nothing.
        CharIsNormal = True
        '新文件名不允许含有的特殊字符
        If InStr(newFilenName, Chr(63)) > 0 Or InStr(newFilenName, Chr(92)) > 0 Or InStr(newFilenName, Chr(47)) > 0 Or InStr(newFilenName, Chr(42)) > 0 Or InStr(newFilenName, Chr(124)) > 0 Or InStr(newFilenName, Chr(60)) > 0 Or InStr(newFilenName, Chr(62)) > 0 Or InStr(newFilenName, Chr(58)) > 0 Then
            CharIsNormal = False
            ' The refused name is not left on the item, which still names the file.
            e.CancelEdit = True
        End If
        ' An unchanged or empty name leaves the file alone; the VB Rename call takes both paths
        ' under SavePath.
        If CharIsNormal = True Then
            Dim directoryStr As String = SavePath & "\"
            If (oldFilenName <> newFilenName And newFilenName <> "") Then
                '重新命名
                Rename(directoryStr & oldFilenName, directoryStr & newFilenName)

            End If
            ' When a line break was stripped the shown label differs from the file name, so the
            ' edit is cancelled and the cleaned name is written to the item instead.
            If newFilenName <> e.Label Then e.CancelEdit = True : ListView1.Items(e.Item).Text = newFilenName
        End If
    End Sub


    ''' <summary>
    ''' 列表隐藏或者展开
    ''' </summary>
    Public Sub 列表隐藏展开函数(ByVal fcount As Integer)
        ' Tiles the ScreenType panes as a grid below Panel7, starting right of the list or at a
        ' 2-pixel margin when it is hidden, fits PanelCam into the video pane and rebuilds the
        ' overlay bitmaps at the new size. fcount is compared with VideoFormID to decide whether
        ' the video pane still exists.
        Dim HeightStart As Integer = 0
        Dim WidthStart As Integer = 0
        Dim LeftStart As Integer
        Dim ColumnCount As Integer = 0
        Dim mWidth As Integer
        Dim mHeight As Integer
        Dim leftCONTROL As Integer = 0
        If isHide = False Then
            '展开列表
            HeightStart = Panel7.Height
            LeftStart = 2 + ListView1.Width
            WidthStart = ListView1.Width + Panel14.Width
            ListView1.Visible = True
            BtSelectFolder.Visible = True

        Else
            '隐藏列表
            HeightStart = Panel7.Height
            LeftStart = 2
            WidthStart = 0 + Panel14.Width
            ListView1.Visible = False
            BtSelectFolder.Visible = False
        End If

        ' Grids: 1 to 3 panes in one row, 4 as 2×2, 6 as 3×2, 8 as 4×2, 16 as 4×4, 32 as 8×4, 64
        ' as 8×8. For example width 1284 with WidthStart 300 and 6 panes gives (1284 - 4 - 300) /
        ' 3 = 326.67, rounded to 327 pixels per pane.
        If ScreenType = 1 Then
            mHeight = Me.Height - Panel7.Height - ToolStrip1.Height
            mWidth = Me.Width - 4 - WidthStart
        ElseIf ScreenType = 2 Then
            mHeight = Me.Height - Panel7.Height - ToolStrip1.Height
            mWidth = (Me.Width - 4 - WidthStart) / 2
        ElseIf ScreenType = 3 Then
            mHeight = Me.Height - Panel7.Height - ToolStrip1.Height
            mWidth = (Me.Width - 4 - WidthStart) / 3
        ElseIf ScreenType = 4 Then
            mHeight = (Me.Height - Panel7.Height - ToolStrip1.Height) / 2
            mWidth = (Me.Width - 4 - WidthStart) / 2
            ColumnCount = 2
        ElseIf ScreenType = 6 Then
            mHeight = (Me.Height - Panel7.Height - ToolStrip1.Height) / 2
            mWidth = (Me.Width - 4 - WidthStart) / 3
            ColumnCount = 3
        ElseIf ScreenType = 8 Then
            mHeight = (Me.Height - Panel7.Height - ToolStrip1.Height) / 2
            mWidth = (Me.Width - 4 - WidthStart) / 4
            ColumnCount = 4
        ElseIf ScreenType = 16 Then
            mHeight = (Me.Height - Panel7.Height - ToolStrip1.Height) / 4
            mWidth = (Me.Width - 4 - WidthStart) / 4
            ColumnCount = 4
        ElseIf ScreenType = 32 Then
            mHeight = (Me.Height - Panel7.Height - ToolStrip1.Height) / 4
            mWidth = (Me.Width - 4 - WidthStart) / 8
            ColumnCount = 8
        ElseIf ScreenType = 64 Then
            mHeight = (Me.Height - Panel7.Height - ToolStrip1.Height) / 8
            mWidth = (Me.Width - 4 - WidthStart) / 8
            ColumnCount = 8

        End If

        Dim rowCount As Integer = 0
        ' ColumnCount stays 0 for three or fewer panes, so the Mod test is skipped and all panes
        ' share row 0. Otherwise a new row starts at each multiple of ColumnCount: with 4 panes, i
        ' = 2 moves to row 1, column 0.
        For i = 0 To ScreenType - 1
            If ScreenType > 3 Then
                If i > 0 And i Mod ColumnCount = 0 Then
                    rowCount += 1
                    leftCONTROL = 0
                End If
            End If
            ImgForm(i).Width = mWidth
            ImgForm(i).Height = mHeight
            ImgForm(i).Top = HeightStart + rowCount * mHeight
            ImgForm(i).Left = LeftStart + leftCONTROL * mWidth
            '刷新画布
            ImgForm(i).画布刷新()
            leftCONTROL += 1
        Next


        'PanelCam的大小
        If PanelCam.Visible Then
            ' When VideoFormID is not below fcount the panel is hidden and the camera closed, with
            ' Timer_check stopped and 50 ms passing before CloseCamera. Otherwise the panel sits 2
            ' pixels inside the pane on each side.
            If fcount < VideoFormID + 1 Then
                PanelCam.Visible = False

                If isOpenMainCam Then
                    Timer_check.Enabled = False
                    Thread.Sleep(50)
                    CloseCamera()
                    isOpenMainCam = False
                End If
            Else
                PanelCam.Top = ImgForm(VideoFormID).Top + 2
                PanelCam.Left = ImgForm(VideoFormID).Left + 2
                PanelCam.Width = ImgForm(VideoFormID).Width - 4
                PanelCam.Height = ImgForm(VideoFormID).Height - 4


            End If

        End If

        ' A selected pane beyond the new count falls back to pane 0.
        If formId > ScreenType - 1 Then
            formId = 0
            ImgForm(0).SetSelectStatus(True)
        End If


        ' seeBmp is resampled to the new panel size through copyBmp, so drawn strokes are kept and
        ' stretched; the new seeBmp keeps the premultiplied format used in MouseMove.
        Dim copyBmp As Bitmap = Nothing
        If seeBmp IsNot Nothing Then
            copyBmp = New Bitmap(PanelCam.Width, PanelCam.Height)
            Dim g As Graphics = Graphics.FromImage(copyBmp)

            g.DrawImage(seeBmp, 0, 0, PanelCam.Width, PanelCam.Height)
            g.Dispose()
            seeBmp.Dispose()
        End If
        If copyBmp IsNot Nothing Then
            seeBmp = New Bitmap(PanelCam.Width, PanelCam.Height, Imaging.PixelFormat.Format32bppPArgb)
            Dim g As Graphics = Graphics.FromImage(seeBmp)
            g.DrawImage(copyBmp, 0, 0, PanelCam.Width, PanelCam.Height)

            g.Dispose()
            copyBmp.Dispose()
        End If

        ' bufBmp and glitterBmp are not resampled: they are replaced by empty bitmaps at the panel
        ' size, discarding their contents.
        If bufBmp IsNot Nothing Then
            bufBmp.Dispose()
        End If
        If glitterBmp IsNot Nothing Then
            glitterBmp.Dispose()
        End If

        bufBmp = New Bitmap(PanelCam.Width, PanelCam.Height, Imaging.PixelFormat.Format32bppPArgb)
        glitterBmp = New Bitmap(PanelCam.Width, PanelCam.Height, Imaging.PixelFormat.Format32bppPArgb)

        ' Painting and linkage states are applied again to each pane after the layout.
        EnableImgformPaint(mIsPaint)

        '如果是联动状态下
        If isAllMove Then
            For i = 0 To ScreenType - 1
                ImgForm(i).SetIsLinkage(True)
            Next
        Else

            For i = 0 To ScreenType - 1
                ImgForm(i).SetIsLinkage(False)
            Next
        End If
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Toggles the list and lays out again with the current pane count, so the video pane check
        ' in 列表隐藏展开函数 keeps the panel.
        If isHide Then
            isHide = False
            Button2.BackgroundImage = My.Resources.show
        Else
            isHide = True
            Button2.BackgroundImage = My.Resources.hide
        End If
        列表隐藏展开函数(ScreenType)
    End Sub

    ''' <summary>
    ''' Mirrors the WM_COPYDATA payload; lpData is marshalled as a pointer to an ANSI string.
    ''' </summary>
    Public Structure COPYDATASTRUCT
        Public dwData As IntPtr
        Public cbData As Integer
        <MarshalAs(UnmanagedType.LPStr)>
        Public lpData As String
    End Structure


    ''' <summary>
    ''' Finds a top-level window by title only, with class name Nothing, and sends value to it with
    ''' WM_COPYDATA; nothing is sent when no window has that title.
    ''' </summary>
    Public Sub SendToMessage(ByVal FormName As String, ByVal value As String)
        Dim sndString As String = New [String](value)
        Dim theWindow As Integer
        Dim NullStr As String = Nothing
        Dim new_copyData As COPYDATASTRUCT
        Dim len As Integer
        Dim StrBuff() As Byte

        theWindow = FindWindow(NullStr, FormName)

        If theWindow <> 0 Then

            ' cbData counts the Encoding.Default bytes of the text plus one for the terminating
            ' null: "abc" gives 4.
            StrBuff = System.Text.Encoding.Default.GetBytes(sndString)
            len = StrBuff.Length


            new_copyData.dwData = CLng(100) ' 标识符，可以任意写
            new_copyData.lpData = sndString ' 要传递的信息
            new_copyData.cbData = len + 1 ' 信息的长度+1
            ' 使用全局消息的系统自定义标识 (WM_COPYDATA)消息SendMessage(转换接收端DataWindow窗口(HTML窗口)句柄，这个消息的ID， 0， COPYDATASTRUCT结构对像)
            SendMessage(theWindow, WM_COPYDATA, 0, new_copyData)

        End If
    End Sub
End Class
