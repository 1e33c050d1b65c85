' Drives a camera preview and a drawing overlay on PanelCam, as part of the ImageVSImage form.
' Mouse moves draw a shape preview into bufBmp, painting_up merges that preview into the target
' bitmap, and Timer画线 repaints freehand strokes while the left button is held. Timer_check watches
' the device count and refills the camera and resolution lists through GetCamFormat and
' GetCamPixWidths/Heights, and OpenCamera and CloseCamera pick between the wifi calls and the
' local device calls. SuitableSize, RealitySize, ZoomIn, ZoomOut, RoatL and RoatR share the fields
' 放大倍数, 图片起始X/Y and RoateCount, together with ImgWidth/ImgHeight set by OpenCamera. Photos are
' saved as timestamped JPEGs under SavePath, which comes from an ini file or a registry key.
Imports System.IO.Path
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Math
Imports Microsoft.Win32
Imports mTrack
Imports mColor

Partial Public Class ImageVSImage
    Inherits Form


    ''' <summary>
    ''' Handles one mouse-move step of the current tool (mshape); bm is only written by the eraser
    ''' case, while the other shapes work in bufBmp or LinePath.
    ''' </summary>
    Private Sub painting_move(ByVal e As MouseEventArgs, ByVal bm As Bitmap)
        endPoint = e.Location
        Select Case mshape
            ' Freehand: each move adds one segment to LinePath and moves startPoint to the cursor,
            ' so the path grows by joined segments; Timer画线 does the on-screen drawing.
            Case 1
                shapeState = 1
                LinePath.AddLine(startPoint, endPoint)
                startPoint = endPoint
            Case 2
                shapeState = 0

                ' Cases 2 to 7 throw away the old preview and draw the whole shape again from the
                ' fixed startPoint to the cursor on a fresh transparent buffer, so only the latest
                ' rubber-band shape is kept until painting_up merges it.
                If Not bufBmp Is Nothing Then bufBmp.Dispose()
                bufBmp = New Bitmap(Me.PanelCam.Width, Me.PanelCam.Height, Imaging.PixelFormat.Format32bppPArgb)
                Using g As Graphics = Graphics.FromImage(bufBmp)
                    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    g.DrawLine(Lpen, startPoint, endPoint)
                    g.Dispose()
                End Using


            Case 3
                shapeState = 0
                '虚线
                If Not bufBmp Is Nothing Then bufBmp.Dispose()
                bufBmp = New Bitmap(Me.PanelCam.Width, Me.PanelCam.Height, Imaging.PixelFormat.Format32bppPArgb)
                ' PanelCam_MouseDown makes a new Lpen on each press, so the dash style lasts for
                ' this stroke only.
                Lpen.DashStyle = Drawing2D.DashStyle.Dash
                Using g As Graphics = Graphics.FromImage(bufBmp)
                    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    g.DrawLine(Lpen, startPoint, endPoint)
                    g.Dispose()
                End Using


            Case 4
                shapeState = 0
                '箭头

                If Not bufBmp Is Nothing Then bufBmp.Dispose()
                bufBmp = New Bitmap(Me.PanelCam.Width, Me.PanelCam.Height, Imaging.PixelFormat.Format32bppPArgb)
                Lpen.DashStyle = Drawing2D.DashStyle.Solid
                ' The arrow end cap, too, lasts for this stroke only. It is a custom cap, as Mono's
                ' GDI+ draws no LineCap.ArrowAnchor.
                Lpen.CustomEndCap = New Drawing2D.AdjustableArrowCap(4, 4)
                Using g As Graphics = Graphics.FromImage(bufBmp)
                    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    g.DrawLine(Lpen, startPoint, endPoint)
                    g.Dispose()
                End Using


            Case 5
                shapeState = 0

                '三角形
                If Not bufBmp Is Nothing Then bufBmp.Dispose()
                bufBmp = New Bitmap(Me.PanelCam.Width, Me.PanelCam.Height, Imaging.PixelFormat.Format32bppPArgb)
                ' Base runs along endPoint.Y and the apex is at the X midpoint on startPoint.Y;
                ' start (100,50), end (200,150) gives (100,150), (150,50), (200,150). CInt rounds
                ' halves to even, so a width of 101 puts the apex at +50.
                Dim Points() As Point = {New Point(startPoint.X, endPoint.Y), New Point(CInt((endPoint.X - startPoint.X) / 2) + startPoint.X, startPoint.Y),
                                              New Point(endPoint.X, endPoint.Y)}
                Using g As Graphics = Graphics.FromImage(bufBmp)
                    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    g.DrawPolygon(Lpen, Points)
                    g.Dispose()
                End Using


            Case 6
                shapeState = 0

                '圆
                If Not bufBmp Is Nothing Then bufBmp.Dispose()
                bufBmp = New Bitmap(Me.PanelCam.Width, Me.PanelCam.Height, Imaging.PixelFormat.Format32bppPArgb)
                Using g As Graphics = Graphics.FromImage(bufBmp)
                    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                    Dim Rx As Integer
                    ' Circle centred on startPoint whose radius is the larger of |dx| and |dy|;
                    ' start (100,100), end (130,90) gives Rx 30 and the box (70,70,60,60).
                    If Abs(endPoint.X - startPoint.X) >= Abs(endPoint.Y - startPoint.Y) Then
                        Rx = Abs(endPoint.X - startPoint.X)
                    Else
                        Rx = Abs(endPoint.Y - startPoint.Y)
                    End If
                    g.DrawEllipse(Lpen, startPoint.X - Rx, startPoint.Y - Rx, Rx * 2, Rx * 2)
                    g.Dispose()
                End Using


            Case 7
                shapeState = 0
                '矩形
                If Not bufBmp Is Nothing Then bufBmp.Dispose()
                bufBmp = New Bitmap(Me.PanelCam.Width, Me.PanelCam.Height, Imaging.PixelFormat.Format32bppPArgb)
                Using g As Graphics = Graphics.FromImage(bufBmp)
                    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    ' Four separate lines join the corners, so dragging in any direction gives the
                    ' same rectangle with no need for a positive width or height.
                    g.DrawLine(Lpen, startPoint.X, startPoint.Y, endPoint.X, startPoint.Y)
                    g.DrawLine(Lpen, endPoint.X, startPoint.Y, endPoint.X, endPoint.Y)
                    g.DrawLine(Lpen, endPoint.X, endPoint.Y, startPoint.X, endPoint.Y)
                    g.DrawLine(Lpen, startPoint.X, endPoint.Y, startPoint.X, startPoint.Y)
                    g.Dispose()
                End Using

            Case 8
                shapeState = 1
                LinePath.AddLine(startPoint, endPoint)
                startPoint = endPoint
            Case 9
                shapeState = 0

                Dim Rect As New Rectangle(Cursor.Position.X - 线宽 * 2, Cursor.Position.Y - 线宽 * 2, 线宽 * 4, 线宽 * 4) '绘制橡皮擦仿指针形状
                Dim brush As New SolidBrush(Color.Black)
                Dim pen As New Pen(Color.Maroon, 线宽)
                Using objG As Graphics = Graphics.FromImage(bm)
                    ' The eraser draws straight into bm with a Maroon pen as wide as 线宽, then
                    ' turns that colour transparent.
                    objG.DrawLine(pen, startPoint, endPoint)
                    pen.Dispose()
                    objG.Dispose()
                End Using

                ' MakeTransparent clears every pixel of bm that is exactly Maroon, including such
                ' pixels drawn before this stroke.
                bm.MakeTransparent(Color.Maroon)
                startPoint = endPoint

        End Select
    End Sub

    ''' <summary>
    ''' Ends a stroke: it merges the preview buffer into its target and leaves an empty buffer ready
    ''' for the next press.
    ''' </summary>
    Private Sub painting_up(ByVal bm As Bitmap)
        mshape = CheckShape()

        Dim colorpen = System.Drawing.Color.FromArgb(255 * 透明度 / 100, 颜色)
        Dim mpen As New Pen(colorpen, 线宽)

        '仿玻璃放大镜
        If mshape = 8 Then
            ' For tool 8 the preview goes into glitterBmp, which Timer画线 also paints into; every
            ' other tool merges into bm.
            Using g As Graphics = graphics.FromImage(glitterBmp)
                g.DrawImage(bufBmp, 0, 0)
                g.Dispose()
            End Using
        Else
            Using g As Graphics = graphics.FromImage(bm)
                g.DrawImage(bufBmp, 0, 0)
                g.Dispose()
            End Using
        End If

        ' A new buffer sized to the panel is needed because painting_move and Timer画线 both draw
        ' into bufBmp on the next stroke.
        If Not bufBmp Is Nothing Then bufBmp.Dispose()
        bufBmp = New Bitmap(Me.PanelCam.Width, Me.PanelCam.Height, Imaging.PixelFormat.Format32bppPArgb)

    End Sub

    ''' <summary>
    ''' While the left button is held, it redraws the whole LinePath on each tick, not only the
    ''' newest segment, so the stroke stays complete.
    ''' </summary>
    Private Sub Timer画线_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer画线.Tick
        If mshape = 1 And 左键按下 Then
            ' The buffer is made lazily here, since a freehand stroke may start before any
            ' painting_up has made one.
            If bufBmp Is Nothing Then
                bufBmp = New Bitmap(Me.PanelCam.Width, Me.PanelCam.Height, Imaging.PixelFormat.Format32bppPArgb)
            End If
            '画辅助线
            Using g As Graphics = Graphics.FromImage(bufBmp)
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                g.DrawPath(Lpen, LinePath)
            End Using
            '画临时线
            Using g As Graphics = Me.PanelCam.CreateGraphics
                ' Drawing through CreateGraphics goes straight to the screen and is not kept by
                ' the panel, so a repaint removes it until the stroke is merged.
                g.DrawImage(bufBmp, 0, 0)
            End Using
        End If
        If mshape = 8 And 左键按下 Then
            Using g As Graphics = Graphics.FromImage(glitterBmp)
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                g.DrawPath(Lpen, LinePath)
            End Using
            Using g As Graphics = Me.PanelCam.CreateGraphics
                g.DrawImage(glitterBmp, 0, 0)
            End Using
        End If

    End Sub

    '获取保存路径，语言设置
    Private Sub Get_SavePath_Language_Cfg()
        ' The default folder is GpyImages under the user's roaming application data, and it is
        ' created if Dir finds nothing.
        SavePath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\GpyImages"
        If Dir(SavePath, vbNormal) = "" Then
            Directory.CreateDirectory(SavePath)
        End If
        '读取软件设置
        Dim sssave As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\bribevan.ini"
        Dim result As Integer
        Dim ss As New System.Text.StringBuilder(255)
        ' The ini FolderPath value replaces SavePath, and the default folder is the fallback; the
        ' 255-character buffer caps how long a path can be read.
        result = GetPrivateProfileString("Set", "FolderPath", SavePath, ss, ss.Capacity, sssave)
        SavePath = ss.ToString
        ' The language comes from the key spelled pLangusge, which must match the ini file; it is
        ' 0 when the key is missing.
        language = GetPrivateProfileInt("Set", "pLangusge", 0, sssave)

    End Sub


    ''' <summary>
    ''' Sets SavePath from HKCU\ljbpathconfig\savepath, or stores savefolder there when the key or
    ''' its values are missing, creating the folder in each branch; every branch returns True.
    ''' </summary>
    Public Function ReadRegistry2(ByVal savefolder As String) As Boolean
        Dim rgk As RegistryKey = My.Computer.Registry.CurrentUser
        ' The key is opened writable so that the branches below can write savepath into it.
        Dim rSub As RegistryKey = rgk.OpenSubKey("ljbpathconfig", True)

        If rSub Is Nothing Then
            '没有读到表示原来没有，则创建
            If Dir(savefolder, vbNormal) = "" Then
                Directory.CreateDirectory(savefolder)
            End If
            SavePath = savefolder
            rSub = rgk.CreateSubKey("ljbpathconfig")
            rSub.SetValue("savepath", SavePath)
            Return True
        End If

        ' The key exists but holds no values, so savefolder is stored just as when the key was
        ' missing, without making the key again.
        If rSub.ValueCount <= 0 Then
            '表示没有值，则创建
            If Dir(savefolder, vbNormal) = "" Then
                Directory.CreateDirectory(savefolder)
            End If
            SavePath = savefolder
            rSub.SetValue("savepath", SavePath)
            Return True
        End If
        ' Reached only when the key holds at least one value; the stored path wins over the
        ' savefolder argument.
        Dim vl As Object = rSub.GetValue("savepath")

        SavePath = vl.ToString
        If Dir(SavePath, vbNormal) = "" Then
            Directory.CreateDirectory(SavePath)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Polls the device count; a count of zero empties both lists and resets AllDevCount, so the
    ''' next nonzero count counts as a change.
    ''' </summary>
    Private Sub Timer_check_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer_check.Tick
        DevCount = Me.GetCamCount
        If DevCount = 0 Then
            ComboBox1.Items.Clear()
            ComboBox2.Items.Clear()
            ' The cleared lists are rebuilt when a camera comes back.
            AllDevCount = 0
        Else
            ' The lists are rebuilt only when the count differs from the last seen one, and the
            ' timer is stopped during the rebuild and started again after it.
            If DevCount > 0 And Not DevCount = AllDevCount Then
                AllDevCount = DevCount
                Timer_check.Enabled = False
                Check_DevName_Pix()
                Timer_check.Enabled = True
            End If

        End If

    End Sub

    '得到返回的像素
    Public Sub Check_DevName_Pix()
        ' Fills ComboBox1 with names decoded from GB2312, then fills ComboBox2 with the
        ' resolutions of the first camera and selects the widest.
        ComboBox1.Items.Clear()
        Dim i As Integer
        Dim Buf(2048) As Byte
        For i = 0 To DevCount - 1
            CAMAPI_CameraName(i, Buf, 2048)
            Dim ts As String = ""
            ts = System.Text.Encoding.GetEncoding("gb2312").GetString(Buf)
            ComboBox1.Items.Add(ts)
        Next

        ' Camera 0 is always chosen here, whatever the user picked before.
        ComboBox1.SelectedIndex = 0
        mMainCam.id = 0
        mMainCam.supportMode = Me.GetCamFormat(mMainCam.id)
        Dim mft As Integer = 1
        ' The case depends on the sum from GetCamFormat; 1, 3, 5 and 7 use format 1 with videoMode
        ' 1, 2 and 6 use format 2, and 4 uses format 4. For example, codes 1 and 4 sum to 5, which
        ' picks format 1.
        Select Case mMainCam.supportMode
            Case 1
                mMainCam.videoMode = 1
                mft = 1
            Case 2
                mMainCam.videoMode = 0
                mft = 2
            Case 3
                mMainCam.videoMode = 1
                mft = 1
            Case 4
                mMainCam.videoMode = 0
                mft = 4
            Case 5
                mMainCam.videoMode = 1
                mft = 1
            Case 6
                mMainCam.videoMode = 0
                mft = 2
            Case 7
                mMainCam.videoMode = 1
                mft = 1
        End Select
        mImgWidth = GetCamPixWidths(mMainCam.id, mft)
        mImgHeight = GetCamPixHeights(mMainCam.id, mft)
        ' When no resolutions match the chosen format, the arrays are empty and ComboBox2 and the
        ' mMainCam size keep their old values.
        If mImgWidth.Length <= 0 Then Return
        ComboBox2.Items.Clear()
        Dim ms As Integer = mImgWidth(0)
        Dim kh As Integer = 0
        ' Tracks the first largest width: the strict < keeps the earlier entry on ties. For widths
        ' 640, 1920, 1280, kh becomes 1, and that entry is selected below.
        For i = 0 To mImgWidth.Length - 1
            If ms < mImgWidth(i) Then
                ms = mImgWidth(i)
                kh = i
            End If
            ComboBox2.Items.Add(CStr(mImgWidth(i)) + "*" + CStr(mImgHeight(i)))
        Next

        mMainCam.width = mImgWidth(kh)
        mMainCam.height = mImgHeight(kh)
        ComboBox2.SelectedIndex = kh
    End Sub


    '截屏
    Public Sub JiePing()
        ' Copies the primary screen's working area from the screen origin into myimage, then keeps
        ' a form-sized part of it in BackBmp.
        Dim point1 As New Point(0, 0)

        Dim rect As Rectangle = Screen.PrimaryScreen.WorkingArea
        Dim point2 As New Point(rect.Width, Screen.PrimaryScreen.WorkingArea.Height)
        Dim myimage As New Bitmap(point2.X, point2.Y)
        Using mg As Graphics = Graphics.FromImage(myimage)
            mg.CopyFromScreen(point1, point1, point2)
        End Using
        '任务栏才是按实际的分辨率截取的，其他的窗口都是截取的96dpi下的图像
        BackBmp = New Bitmap(Me.Width, Me.Height)

        Using g2 As Graphics = Graphics.FromImage(BackBmp)
            Dim DestRect As New Rectangle(0, 0, Me.Width, Me.Height)
            ' This DrawImage overload treats the rectangle as the source area, so the top-left
            ' Me.Width by Me.Height pixels are copied at (0,0) without scaling.
            g2.DrawImage(myimage, 0, 0, DestRect, GraphicsUnit.Pixel)
        End Using

        myimage.Dispose()

    End Sub

    '初始化摄像头
    Private Sub CamControl_Load()
        '默认放大倍数
        放大倍数 = 10
        ' bm_All and gr_All are sized to the panel at load time and kept in fields for later
        ' drawing.
        bm_All = New Bitmap(PanelCam.Width, PanelCam.Height)
        gr_All = Graphics.FromImage(bm_All)
        '默认角度
        RoateCount = 0

    End Sub

    '获取摄像头个数
    Private Function GetCamCount() As Integer
        Dim tmp As Integer = CAM_GetDevCount
        Return tmp
    End Function

    '获取摄像头摄像模式
    Private Function GetCamFormat(ByVal id As Integer) As Integer
        Dim mNum As Integer
        Dim i As Integer
        Dim Buf(1023) As Byte
        Dim mFormat(1023) As Integer
        ' The code reads mFormat as triples of (format code, width, height), with mNum triples.
        mNum = CAM_EnumFormat(id, mFormat, Buf)

        Dim lf As Integer = 0
        Dim mf As Integer = 0
        ' A code is added only when it differs from the code before it, so a run of resolutions in
        ' the same format counts once; codes 1,1,4,4 give 5.
        For i = 0 To (mNum * 3 - 1) Step 3
            If mFormat(i) <> lf Then
                mf = mf + mFormat(i)
                lf = mFormat(i)
            End If
        Next

        Return mf
    End Function

    '获取摄像头宽
    Private Function GetCamPixWidths(ByVal id As Integer, ByVal format As Integer) As Integer()
        Dim mNum As Integer
        Dim i, k As Integer
        Dim Buf(1023) As Byte
        Dim mFormat(1023) As Integer
        mNum = CAM_EnumFormat(id, mFormat, Buf)
        ' Two passes: the first counts matches so that the array can be sized exactly, the second
        ' fills it with the width of each match.
        Dim mCount As Integer = 0
        For i = 0 To (mNum * 3 - 1) Step 3
            If mFormat(i) = format Then
                mCount += 1
            End If
        Next

        ' With mCount 0 this declares mtmp(-1), an empty array, which is the case
        ' Check_DevName_Pix tests with Length <= 0.
        Dim mtmp(mCount - 1) As Integer
        k = 0
        For i = 0 To (mNum * 3 - 1) Step 3
            If mFormat(i) = format Then
                mtmp(k) = mFormat(i + 1)
                k = k + 1
            End If
        Next

        Return mtmp
    End Function
    '获取摄像头高
    Private Function GetCamPixHeights(ByVal id As Integer, ByVal format As Integer) As Integer()
        ' Uses the same filter and order as GetCamPixWidths, taking the third item of each triple,
        ' so index i of both arrays is one resolution, as long as both enumerations return the
        ' same list.
        Dim mNum As Integer
        Dim i, k As Integer
        Dim Buf(1023) As Byte
        Dim mFormat(1023) As Integer
        mNum = CAM_EnumFormat(id, mFormat, Buf)
        Dim mCount As Integer = 0
        For i = 0 To (mNum * 3 - 1) Step 3
            If mFormat(i) = format Then
                mCount += 1
            End If
        Next

        Dim mtmp(mCount - 1) As Integer
        k = 0
        For i = 0 To (mNum * 3 - 1) Step 3
            If mFormat(i) = format Then
                mtmp(k) = mFormat(i + 2)
                k = k + 1
            End If
        Next

        Return mtmp
    End Function

    '全屏
    Private Sub SuitableSize()
        Dim mW, mH As Integer

        ' Fits the image to the panel, with width and height swapped for 90 and 270 degrees. An
        ' image that fits is shown at 100%, centred by negative start values of half the free
        ' space. Otherwise the side that limits the fit sets the percentage.
        If RoateCount = 0 Or RoateCount = 2 Then

            If ImgWidth < PanelCam.Width And ImgHeight < PanelCam.Height Then
                '小于PANEL的尺寸
                放大倍数 = 100
                图片起始X = -Round((PanelCam.Width - ImgWidth) / 2)
                图片起始Y = -Round((PanelCam.Height - ImgHeight) / 2)
            Else
                Dim rw As Double = ImgWidth / ImgHeight
                Dim rp As Double = PanelCam.Width / PanelCam.Height
                ' Panel 800x600 and image 1600x900 give rw 1.78 and rp 1.33, so the width limits:
                ' 放大倍数 becomes 50, X is 0, and Y is -round((600-450)/2) = -75.
                If rw < rp Then
                    放大倍数 = Round(PanelCam.Height * 100 / ImgHeight)
                    图片起始X = -Round((PanelCam.Width - (PanelCam.Height * (ImgWidth / ImgHeight))) / 2)
                    图片起始Y = 0
                Else
                    放大倍数 = Round(PanelCam.Width * 100 / ImgWidth)
                    图片起始X = 0
                    图片起始Y = -Round((PanelCam.Height - (PanelCam.Width * (ImgHeight / ImgWidth))) / 2)
                End If
            End If

        ElseIf RoateCount = 1 Or RoateCount = 3 Then
            '旋转90度，则宽高相反
            mW = ImgHeight
            mH = ImgWidth

            If mW < PanelCam.Width And mH < PanelCam.Height Then
                '小于PANEL的尺寸
                放大倍数 = 100
                图片起始X = -Round((PanelCam.Width - mW) / 2)
                图片起始Y = -Round((PanelCam.Height - mH) / 2)
            Else
                Dim rw As Double = mW / mH
                Dim rp As Double = PanelCam.Width / PanelCam.Height
                If rw < rp Then
                    放大倍数 = Round(PanelCam.Height * 100 / mH)
                    图片起始X = -Round((PanelCam.Width - (PanelCam.Height * (mW / mH))) / 2)
                    图片起始Y = 0
                Else
                    放大倍数 = Round(PanelCam.Width * 100 / mW)
                    图片起始X = 0
                    图片起始Y = -Round((PanelCam.Height - (PanelCam.Width * (mH / mW))) / 2)
                End If
            End If
        End If

        临时文字 = CStr(放大倍数) + "%"
        临时文字时间 = GetTickCount
    End Sub
    '实际
    Private Sub RealitySize()
        Dim mHeight As Integer
        Dim mWidth As Integer
        Dim mH, mW As Integer
        mHeight = Round((ImgHeight * 放大倍数) / 100)
        mWidth = Round((ImgWidth * 放大倍数) / 100)
        放大倍数 = 100
        ' At 100%, the start is half of how far the image is larger than the panel; 1600x900 in
        ' 800x600 gives (400,150), and negative values centre a smaller image.
        mW = Round((ImgWidth * 放大倍数) / 100)
        mH = Round((ImgHeight * 放大倍数) / 100)
        If RoateCount = 1 Or RoateCount = 3 Then
            '旋转90度，则宽高相反
            mW = ImgHeight
            mH = ImgWidth
        End If

        临时文字 = CStr(100) + "%"
        临时文字时间 = GetTickCount

        图片起始X = Round((mW - PanelCam.Width) / 2)
        图片起始Y = Round((mH - PanelCam.Height) / 2)
        图片起始X = Round((图片起始X * 100) / 放大倍数)
        图片起始Y = Round((图片起始Y * 100) / 放大倍数)
    End Sub
    '放大
    Private Sub ZoomIn()
        ' Lowers 放大倍数 by 10, down to a floor of 10, and centres the result in the same way as
        ' ZoomOut.
        Dim mW, mH As Integer
        If RoateCount = 0 Or RoateCount = 2 Then
            mW = ImgWidth
            mH = ImgHeight
        End If

        If RoateCount = 1 Or RoateCount = 3 Then
            '旋转90度，则宽高相反
            mW = ImgHeight
            mH = ImgWidth
        End If
        放大倍数 = 放大倍数 - 10
        If 放大倍数 < 10 Then
            放大倍数 = 10
        End If

        Dim mWidth As Integer
        Dim mHeight As Integer
        mWidth = Round((mW * 放大倍数) / 100)
        mHeight = Round((mH * 放大倍数) / 100)

        临时文字 = CStr(放大倍数) + "%"
        临时文字时间 = GetTickCount

        ' An axis that overflows gets half its overflow, changed from screen pixels to image
        ' pixels by *100/放大倍数; one that fits keeps its negative screen offset. At 50%, 1600x900 in
        ' 800x600 gives 800x450, so X is 0 and Y is -75.
        If mWidth >= PanelCam.Width Or mHeight >= PanelCam.Height Then
            图片起始X = Round((mWidth - PanelCam.Width) / 2)
            图片起始Y = Round((mHeight - PanelCam.Height) / 2)
            If mWidth >= PanelCam.Width Then
                图片起始X = Round((图片起始X * 100) / 放大倍数)
            End If
            If mHeight >= PanelCam.Height Then
                图片起始Y = Round((图片起始Y * 100) / 放大倍数)
            End If
        Else
            图片起始X = Round((mWidth - PanelCam.Width) / 2)
            图片起始Y = Round((mHeight - PanelCam.Height) / 2)
        End If

    End Sub
    '缩小
    Private Sub ZoomOut()
        Dim mW, mH As Integer
        If RoateCount = 0 Or RoateCount = 2 Then
            mW = ImgWidth
            mH = ImgHeight
        End If

        If RoateCount = 1 Or RoateCount = 3 Then
            '旋转90度，则宽高相反
            mW = ImgHeight
            mH = ImgWidth
        End If
        放大倍数 = 放大倍数 + 10
        ' Raises 放大倍数 by 10, up to a cap of 400; the centring below matches ZoomIn.
        If 放大倍数 > 400 Then
            放大倍数 = 400
        End If

        Dim mWidth As Integer
        Dim mHeight As Integer
        mWidth = Round((mW * 放大倍数) / 100)
        mHeight = Round((mH * 放大倍数) / 100)

        临时文字 = CStr(放大倍数) + "%"
        临时文字时间 = GetTickCount

        If mWidth >= PanelCam.Width Or mHeight >= PanelCam.Height Then
            图片起始X = Round((mWidth - PanelCam.Width) / 2)
            图片起始Y = Round((mHeight - PanelCam.Height) / 2)
            If mWidth >= PanelCam.Width Then
                图片起始X = Round((图片起始X * 100) / 放大倍数)
            End If
            If mHeight >= PanelCam.Height Then
                图片起始Y = Round((图片起始Y * 100) / 放大倍数)
            End If
        Else
            图片起始X = Round((mWidth - PanelCam.Width) / 2)
            图片起始Y = Round((mHeight - PanelCam.Height) / 2)
        End If

    End Sub
    '左旋90
    Private Sub RoatL()
        Dim mX, mY As Integer
        Dim mWidth As Integer
        Dim mHeight As Integer

        ' RoateCount steps 0→1→2→3→0, and 翻转角度 is 90 times the count.
        RoateCount = RoateCount + 1
        If RoateCount > 3 Then
            RoateCount = 0
        End If

        ' A wifi device is given the new count so that it rotates as well.
        If isNewWifiDevice = 1 Then
            SetWifiRotateAngle(RoateCount)
        End If

        If RoateCount = 0 Then
            翻转角度 = 0
        ElseIf RoateCount = 1 Then
            翻转角度 = 90
        ElseIf RoateCount = 2 Then
            翻转角度 = 180
        ElseIf RoateCount = 3 Then
            翻转角度 = 270
        End If
        ' The size is computed for the new orientation; the start then moves by
        ' round(w/2)-round(h/2) in X and the reverse in Y. At 50%, 1600x900 turning to count 1
        ' gives w 450 and h 800, so X changes by -175 and Y by +175.
        If RoateCount = 0 Or RoateCount = 2 Then
            mWidth = Round((ImgWidth * 放大倍数) / 100)
            mHeight = Round((ImgHeight * 放大倍数) / 100)
        End If

        If RoateCount = 1 Or RoateCount = 3 Then
            '旋转90度，则宽高相反
            mWidth = Round((ImgHeight * 放大倍数) / 100)
            mHeight = Round((ImgWidth * 放大倍数) / 100)
        End If
        ''计算起点坐标
        mX = 图片起始X - Round(mHeight / 2)
        mY = 图片起始Y - Round(mWidth / 2)
        图片起始X = mX + Round(mWidth / 2)
        图片起始Y = mY + Round(mHeight / 2)

    End Sub
    '右旋90
    Private Sub RoatR()
        Dim mX, mY As Integer
        Dim mWidth As Integer
        Dim mHeight As Integer

        ' Same as RoatL with the count stepping backward 0→3→2→1→0; the start shift uses the same
        ' formula.
        RoateCount = RoateCount - 1
        If RoateCount < 0 Then
            RoateCount = 3
        End If

        If isNewWifiDevice = 1 Then
            SetWifiRotateAngle(RoateCount)
        End If

        If RoateCount = 0 Then
            翻转角度 = 0
        ElseIf RoateCount = 1 Then
            翻转角度 = 90
        ElseIf RoateCount = 2 Then
            翻转角度 = 180
        ElseIf RoateCount = 3 Then
            翻转角度 = 270
        End If
        If RoateCount = 0 Or RoateCount = 2 Then
            mWidth = Round((ImgWidth * 放大倍数) / 100)
            mHeight = Round((ImgHeight * 放大倍数) / 100)

        End If

        If RoateCount = 1 Or RoateCount = 3 Then
            '旋转90度，则宽高相反
            mWidth = Round((ImgHeight * 放大倍数) / 100)
            mHeight = Round((ImgWidth * 放大倍数) / 100)
        End If
        ''计算起点坐标
        mX = 图片起始X - Round(mHeight / 2)
        ' The sizes here are for the orientation after the step, as in RoatL.
        mY = 图片起始Y - Round(mWidth / 2)
        图片起始X = mX + Round(mWidth / 2)
        图片起始Y = mY + Round(mHeight / 2)
    End Sub

    '拍照
    Public Sub TakePhoto()
        ' Runs 拍照 on the form's thread through Invoke, so TakePhoto can be called from another
        ' thread.
        Invoke(New EventHandler(AddressOf 拍照))
    End Sub

    Private Sub 拍照()

        ' Hides the live panel and hands GetBmp to the form at VideoFormID before saving it.
        Me.PanelCam.Visible = False
        ImgForm(VideoFormID).SetBmp(GetBmp)
        Dim s As String
        ' The name has one-second resolution, so two shots in the same second give the same file
        ' name and the later save replaces the file.
        s = Format(Now, "yyyyMMddHHmmss") + ".jpg"


        ' Mono's GDI+ takes "\" as part of the file name; on Windows the Replace changes nothing.
        GetBmp.Save((SavePath + "\" + s).Replace("\"c, IO.Path.DirectorySeparatorChar), Imaging.ImageFormat.Jpeg)

        ' The image index passed is the new item's own index, so each item shows the thumbnail
        ' added just before it, as long as both lists grow together.
        ImageList1.Images.Add(GenThumbnail(GetBmp))
        ListView1.Items.Add(s, ListView1.Items.Count)
        ListView1.Items(ListView1.Items.Count - 1).EnsureVisible()

        ' After a shot, the main camera is closed and polling stops.
        If isOpenMainCam = True Then
            Timer_check.Enabled = False
            CloseCamera()
            isOpenMainCam = False
        End If

    End Sub

    '关闭摄像头
    Private Sub CloseCamera()

        ' The wifi path stops the camera by ComboBox2's selected index, the same value OpenCamera
        ' uses to open it.
        If (isNewWifiDevice = 1) Then
            NW_Stop_Camera(ComboBox2.SelectedIndex)
        Else
            CloseDeviceA()
        End If

    End Sub

    '打开摄像头
    Private Function OpenCamera(ByVal id As Integer, ByVal format As Integer, ByVal w As Integer, ByVal h As Integer) As Integer
        ' ImgWidth and ImgHeight are set first, because the fit, zoom and rotate routines size the
        ' image from them.
        ImgWidth = w
        ImgHeight = h
        Dim result As Integer

        If (isNewWifiDevice = 1) Then
            If bufo <> IntPtr.Zero Then
                Marshal.FreeHGlobal(bufo)
            End If
            ' The frame buffer holds 3 bytes per pixel, so 1920x1080 needs 6,220,800 bytes; any
            ' earlier buffer is freed first so that reopening does not leak it.
            bufo = Marshal.AllocHGlobal(w * h * 3)
            ' The delegate is kept in a field and registered only once, so the garbage collector
            ' cannot collect it while native code still holds it as a callback.
            If callbackEx Is Nothing Then
                callbackEx = New PFCALLBACK(AddressOf callback_do_ex)
                SetCallBackFunction(callbackEx)
            End If
            result = NW_choose_device(mMainCam.id)
            ' The camera is stopped before it is opened, so reopening at a new resolution starts
            ' from a stopped state; the open call's result is returned.
            NW_Stop_Camera(ComboBox2.SelectedIndex)
            result = NW_Open_Camera(ComboBox2.SelectedIndex)
        Else
            ' The local path gets its buffer from getbuf and makes a new callback delegate on each
            ' open, kept in the callback field.
            bufo = getbuf(ImgWidth * ImgHeight * 3 - 1)
            callback = New CamCallFunc(AddressOf callback_do)
            result = previewDeviceA(mMainCam.id, mMainCam.videoMode, ImgWidth, ImgHeight, callback)

        End If

        Return result

    End Function

End Class
