' Receives camera frames through callbacks that copy or rotate pixel data into the shared buffer
' bufo under bufoLock, then queue 主头数据处理 on the UI thread with BeginInvoke, which hands the buffer
' to 主头处理 under the same lock. On load, the form reads its settings and language, then lays out
' its controls to fill the primary screen's working area. It also fills the thumbnail list from
' image files in SavePath. A one-shot TimerInit, enabled at the end of WindowInit, creates drawing
' bitmaps sized to the first pane and sets pen defaults. Pane handlers read an index or an "x*y"
' point from sender.ToString().
Imports System.Runtime.InteropServices
Partial Public Class ImageVSImage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the thread that delivers the frame, and does nothing unless goflag is True. 翻转角度
    ''' picks one of four rora routines; any other value leaves bufo untouched but still queues
    ''' processing.
    ''' </summary>
    Public Sub callback_do(ByVal ptr As IntPtr, ByVal ww As Integer, ByVal hh As Integer)
        If goflag = True Then
            SyncLock bufoLock
                If 翻转角度 = 0 Then rora0(ptr, ww, hh, bufo) '这里是旋转的代码
                If 翻转角度 = 90 Then rora90(ptr, ww, hh, bufo)
                If 翻转角度 = 180 Then rora180(ptr, ww, hh, bufo)
                If 翻转角度 = 270 Then rora270(ptr, ww, hh, bufo)
            End SyncLock
            ' BeginInvoke returns at once, so the callback never waits for processing; the handler
            ' takes bufoLock again and reads whatever frame bufo holds when it runs.
            Me.BeginInvoke(New System.EventHandler(AddressOf 主头数据处理))

        End If

    End Sub


    ''' <summary>
    ''' Copies the frame without rotation, assuming 3 bytes per pixel: a 640x480 frame is 921600
    ''' bytes. The result is always 0.
    ''' </summary>
    Public Function callback_do_ex(ByVal ptr As IntPtr, ByVal ww As Integer, ByVal hh As Integer) As Integer
        If goflag = True Then
            Dim bb() As Byte
            Dim len333 As Integer = ww * hh * 3
            ReDim bb(len333 - 1)
            ' The first copy into the managed array runs outside the lock, so only the copy into
            ' bufo holds bufoLock.
            Runtime.InteropServices.Marshal.Copy(ptr, bb, 0, len333)

            SyncLock bufoLock
                Runtime.InteropServices.Marshal.Copy(bb, 0, bufo, len333)
            End SyncLock
            Me.BeginInvoke(New System.EventHandler(AddressOf 主头数据处理))


        End If
        Return 0

    End Function


    ''' <summary>
    ''' Runs on the UI thread and holds bufoLock for the whole 主头处理 call, so camera callbacks block
    ''' until it returns.
    ''' </summary>
    Public Sub 主头数据处理(ByVal sender As Object, ByVal e As System.EventArgs)
        SyncLock bufoLock
            主头处理(bufo, 0, 0)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Called after a pane is clicked, closing every tool popup panel.
    ''' </summary>
    Public Sub HidePanel()
        Panel线型.Visible = False
        Panel线宽.Visible = False
        Panel颜色.Visible = False
        Panel图形.Visible = False
        Panel透明度.Visible = False
        Panel1.Visible = False


    End Sub

    ''' <summary>
    ''' The thumbnail of the picture in the stream, or Nothing when the file does not decode as a
    ''' picture, so the lists leave it out. The full-size picture is freed once the thumbnail is drawn.
    ''' </summary>
    Private Function StreamThumbnail(ByVal stream As System.IO.Stream) As System.Drawing.Bitmap
        ' Bitmap.FromStream throws ArgumentException for data that is not a valid image; any other
        ' exception reaches the caller.
        Try
            Using srcBmp As System.Drawing.Bitmap = CType(System.Drawing.Bitmap.FromStream(stream, False), System.Drawing.Bitmap)
                ' The Using disposes the source after GenThumbnail has drawn it into a separate
                ' bitmap, so the returned thumbnail does not depend on it.
                Return GenThumbnail(srcBmp)
            End Using
        Catch ex As ArgumentException
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 获取缩略图
    ''' </summary>
    ''' <param name="bmp">图片</param>
    ''' <returns>缩略图</returns>
    ''' <remarks>100:75的比例,不足则空白</remarks>
    Private Function GenThumbnail(ByVal bmp As System.Drawing.Bitmap) As System.Drawing.Bitmap
        Dim b As System.Drawing.Bitmap = bmp
        Dim orgW As Integer = b.Width
        Dim orgH As Integer = b.Height

        Dim thumbW As Integer = 100
        Dim thumbH As Integer = 75
        Dim posW As Integer = 0
        Dim posH As Integer = 0
        '判断是否同比例缩小
        If orgW < 100 And orgH < 75 Then
            ' Images under 100x75 on both sides keep their native size and are not enlarged.
            thumbW = orgW
            thumbH = orgH
        ElseIf orgW / orgH < thumbW / thumbH Then
            thumbH = 75
            ' Source taller than 4:3: height is fixed at 75. For 300x400, the width is
            ' 75*0.75=56.25, stored as 56, and it is centred with posW=22.
            thumbW = thumbH * (orgW / orgH)
        Else
            thumbW = 100
            ' Source 4:3 or wider: width is fixed at 100. For 800x200, thumbH=25 and
            ' posH=(75-25)/2=25.
            thumbH = thumbW * (orgH / orgW)
        End If

        ' Centres the image on the canvas; the Integer assignment rounds halves to even, so
        ' (75-74)/2 gives 0.
        posH = (75 - thumbH) / 2
        posW = (100 - thumbW) / 2

        ' The canvas is always 100x75, and areas the image does not cover stay transparent.
        Dim tBmp As System.Drawing.Bitmap = New System.Drawing.Bitmap(100, 75)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(tBmp)
        g.Clear(System.Drawing.Color.Transparent)
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        ' Maps the whole source onto the computed rectangle; only the Graphics is disposed, and
        ' the caller owns tBmp.
        g.DrawImage(b, New Rectangle(posW, posH, thumbW, thumbH), New Rectangle(0, 0, orgW, orgH), GraphicsUnit.Pixel)
        g.Dispose()

        Return tBmp
    End Function

    ''' <summary>
    ''' Only acts when the camera is open: Timer_check is stopped, then after a 50 ms pause the
    ''' camera is closed. OpenImgNotice uses the same sequence.
    ''' </summary>
    Private Sub ImageVSImage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If isOpenMainCam Then
            Timer_check.Enabled = False
            System.Threading.Thread.Sleep(50)
            CloseCamera()
            isOpenMainCam = False
        End If

    End Sub


    Private Sub ImageVSImage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '加载配置文件
        Get_SavePath_Language_Cfg()
        '加载语言
        If language = 0 Or language = 1 Then  '取中文  
            LanguageHelper.ChangeLanguage("zh-CN", Me)
        Else  '默认的话 取英文
            LanguageHelper.ChangeLanguage("en-US", Me)

        End If

        ' The ini file lives in the roaming ApplicationData folder.
        Dim filepath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\wifidev.ini"


        ' GetPrivateProfileInt returns the default 0 when the key or file is missing.
        isNewWifiDevice = GetPrivateProfileInt("CFG", "wifidev", 0, filepath) '新的wifi设备
        isNewWifiDevice = 0
        If isNewWifiDevice = 1 Then
            Dim tmp As New System.Text.StringBuilder(255)
            ' The 255-character buffer caps the device list; the list is later split on "|" to
            ' fill ComboBox1.
            Dim getCount As Integer = GetPrivateProfileString("CFG", "device", "", tmp, tmp.Capacity, filepath)
            newWifiDevList = tmp.ToString()
            NW_sdk_init()
        End If

        ' Get_SavePath_Language_Cfg runs earlier because WindowInit reads SavePath; the camera and
        ' dll setup follow the layout.
        WindowInit()
        CamControl_Load()
        initdll()
    End Sub

    Public Sub WindowInit()


        Dim boardO As Process
        ' CloseMainWindow asks each matching process to close its main window; it does not end the
        ' process.
        For Each boardO In Process.GetProcessesByName("CyviRio_Window_2010")

            If boardO.ProcessName = "CyviRio_Window_2010" Then boardO.CloseMainWindow()
        Next

        ' The working area excludes the taskbar, so the form fills the usable screen.
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height
        Me.Top = 0
        Me.Left = 0

        Panel线型.Width = 150
        '顶部下拉布局设置
        PictureBox7.BackgroundImage = My.Resources.二分屏_down
        PictureBox13.Left = Me.Width - PictureBox13.Width - 3
        PictureBox12.Left = Me.Width - PictureBox12.Width - PictureBox13.Width - 3

        ' Centres four 41-pixel icons with 30-pixel gaps (284 pixels in all): at a width of 1920,
        ' the first icon sits at (1920-284)/2=818. Each later icon is 71 pixels further, and 联动 is
        ' 81 after the fourth.
        PictureBox6.Left = CInt((Me.Width - 4 * 41 - 4 * 30) / 2)
        PictureBox7.Left = PictureBox6.Left + 41 + 30
        PictureBox8.Left = PictureBox7.Left + 41 + 30
        PictureBox9.Left = PictureBox8.Left + 41 + 30
        PictureBox联动.Left = PictureBox9.Left + 41 + 40

        ' Each caption is centred under its icon.
        Label16.Left = CInt(PictureBox6.Left + (PictureBox6.Width - Label16.Width) / 2)
        Label16.Top = PictureBox6.Top + PictureBox6.Height
        Label17.Left = CInt(PictureBox7.Left + (PictureBox7.Width - Label17.Width) / 2)
        Label17.Top = PictureBox6.Top + PictureBox7.Height
        Label18.Left = CInt(PictureBox8.Left + (PictureBox8.Width - Label18.Width) / 2)
        Label18.Top = PictureBox6.Top + PictureBox8.Height
        Label19.Left = CInt(PictureBox9.Left + (PictureBox9.Width - Label19.Width) / 2)
        Label19.Top = PictureBox6.Top + PictureBox9.Height
        Label25.Left = CInt(PictureBox联动.Left + (PictureBox联动.Width - Label25.Width) / 2)
        Label25.Top = PictureBox联动.Top + PictureBox联动.Height


        '菜单
        ListView1.Left = 1
        ' The list fills the height between the top panel and the bottom toolstrip, and the folder
        ' button sits directly below it.
        ListView1.Top = Panel7.Height
        ListView1.Height = Me.Height - Panel7.Height - ToolStrip1.Height

        BtSelectFolder.Width = ListView1.Width
        BtSelectFolder.Left = 1
        BtSelectFolder.Top = ListView1.Top + ListView1.Height

        '默认显示两栏
        分屏变化函数(2)
        PictureBox7.BackgroundImage = My.Resources.二分屏_down
        formId = 0 '默认显示第一栏
        '将已生成的(即已是显示的)定为被选中的对象
        ImgForm(0).SetSelectStatus(True)


        '右下角的logo布局
        Panel14.Top = Panel7.Height + CInt((Me.Height - Panel7.Height - ToolStrip1.Height - Panel14.Height) / 2)
        ' Panel14 is centred vertically in the middle region, flush with the right edge.
        Panel14.Left = Me.Width - Panel14.Width


        '底部标注菜单布局

        Dim alllabelWidth = ToolStripButton1.Width + ToolStripButton2.Width + ToolStripButton3.Width + ToolStripButton4.Width + ToolStripButton5.Width + ToolStripButton6.Width + ToolStripButton7.Width + ToolStripButton8.Width + ToolStripButton9.Width + ToolStripButton49.Width + ToolStripButton55.Width + ToolStripButton56.Width
        ' Left padding centres the twelve buttons: at a width of 1920 with buttons totalling 1200,
        ' it is 360. It is clamped to 0 when the buttons are wider than the form.
        Dim laLeftWidth As Integer = (Me.Width - alllabelWidth) / 2
        If laLeftWidth < 0 Then
            laLeftWidth = 0
        End If
        ToolStrip1.Padding = New Padding(laLeftWidth, 0, 0, 0)


        Panel1.Top = Me.Height - ToolStrip1.Height - Panel1.Height
        ' Panel1 starts just right of the last button and sits directly above the toolstrip.
        Panel1.Left = ToolStrip1.Left + ToolStrip1.Padding.Left + alllabelWidth

        ' Highlights the move tool, matching labelBoardUiChage.
        PictureBox移动.BackColor = Color.LightGreen
        PictureBox画笔1.BackColor = Color.Transparent
        PictureBox画笔2.BackColor = Color.Transparent
        PictureBox画笔3.BackColor = Color.Transparent
        PictureBox荧光笔.BackColor = Color.Transparent
        PictureBox橡皮刷.BackColor = Color.Transparent
        PictureBox图形.BackColor = Color.Transparent

        ImageList1.Images.Clear()
        Dim dir = New System.IO.DirectoryInfo(SavePath)
        Dim files() = dir.GetFiles()
        Dim intIndex As Integer = 0
        Dim extension As String
        If files.Length > 0 Then
            Dim i As Integer = 0
            For i = 0 To files.Length - 1
                ' Only the last three characters are checked, lowercased, so "A.JPG" matches but
                ' ".jpeg" or ".tiff" does not.
                extension = Microsoft.VisualBasic.Strings.Right(files(i).Name, 3)
                extension = extension.ToLower()
                If extension = "jpg" Or extension = "bmp" Or extension = "png" Or extension = "tif" Or extension = "gif" Then
                    Using stream2 As New System.IO.FileStream(SavePath & "\" & files(i).Name, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                        Dim map2 As System.Drawing.Bitmap = StreamThumbnail(stream2)
                        ' Continue For disposes the stream and skips the intIndex increment, so
                        ' ListView image indices stay aligned with ImageList1 entries.
                        If map2 Is Nothing Then Continue For
                        ImageList1.Images.Add(map2)
                        ListView1.Items.Add(files(i).Name, intIndex)
                        stream2.Flush()
                        stream2.Close()
                    End Using
                    intIndex = intIndex + 1
                End If
            Next
        End If

        ' The tick runs after the layout is done, so ImgForm(0) already has its final size.
        TimerInit.Enabled = True

        If isNewWifiDevice = 1 Then  '新的wifi设备

            Dim i As Integer
            ' isAddingItems stays True until both combo boxes are filled and their first items
            ' selected.
            isAddingItems = True
            Dim arrwifidev() As String = newWifiDevList.Split("|")
            For i = 0 To arrwifidev.Length - 1
                ComboBox1.Items.Add(arrwifidev(i))
            Next ' 添加下拉列表条目
            ComboBox2.Items.Add("1920*1080")
            ComboBox2.Items.Add("3840*2160")
            ComboBox2.SelectedIndex = 0
            ComboBox1.SelectedIndex = 0 ' 添加下拉列表条目

            isAddingItems = False
        Else
            ' Without the new device, periodic checking through Timer_check starts instead.
            Timer_check.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' A one-shot tick that disables itself after creating the buffers and giving each pen object
    ''' its default properties.
    ''' </summary>
    Private Sub TimerInit_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerInit.Tick
        '初始化新模式
        mIsPaint = False
        显示区域缓冲 = New Bitmap(ImgForm(0).Width, ImgForm(0).Height)

        ' Both overlay bitmaps use premultiplied ARGB and match the first pane's size.
        glitterBmp = New Bitmap(ImgForm(0).Width, ImgForm(0).Height, Drawing.Imaging.PixelFormat.Format32bppPArgb)
        bufBmp = New Bitmap(ImgForm(0).Width, ImgForm(0).Height, Drawing.Imaging.PixelFormat.Format32bppPArgb)

        ''初始化画笔属性
        画笔对象1.透明度 = 100
        画笔对象1.线宽 = 5
        画笔对象1.线型 = 1
        画笔对象1.形状 = 2
        画笔对象1.颜色 = Color.Yellow

        画笔对象2.透明度 = 100
        画笔对象2.线宽 = 5
        画笔对象2.线型 = 2
        画笔对象2.形状 = 3
        画笔对象2.颜色 = Color.Yellow

        画笔对象3.透明度 = 100
        画笔对象3.线宽 = 5
        画笔对象3.线型 = 4
        画笔对象3.形状 = 1
        画笔对象3.颜色 = Color.Yellow

        '    '荧光笔属性
        荧光笔对象.透明度 = 100
        荧光笔对象.线宽 = 5
        荧光笔对象.线型 = 1
        荧光笔对象.形状 = 8
        荧光笔对象.颜色 = Color.LightGreen

        '橡皮刷属性
        橡皮刷对象.透明度 = 100
        橡皮刷对象.线宽 = 5
        橡皮刷对象.线型 = 1
        橡皮刷对象.形状 = 9
        橡皮刷对象.颜色 = Color.Black

        ''图形工具箱属性
        图形对象.透明度 = 100
        图形对象.线宽 = 5
        图形对象.线型 = 1
        图形对象.形状 = 6
        图形对象.颜色 = Color.Yellow


        myCursor = Cursors.Default
        TimerInit.Enabled = False

    End Sub

    ''' <summary>
    ''' sender.ToString() must be an integer pane index, or CInt throws. Only that pane among the
    ''' first ScreenType panes is marked selected.
    ''' </summary>
    Private Sub ImgFormClick(ByVal sender As Object, ByVal e As System.EventArgs)
        formId = CInt(sender.ToString())
        For i As Integer = 0 To ScreenType - 1

            If i = formId Then ImgForm(i).SetSelectStatus(True) Else ImgForm(i).SetSelectStatus(False)
        Next
        HidePanel()
    End Sub


    ''' <summary>
    ''' The camera is closed only when the opened pane is VideoFormID and the camera panel is
    ''' visible.
    ''' </summary>
    Private Sub OpenImgNotice(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim VideoFormID As Integer = CInt(sender.ToString()) '如果是视频要打开的话 要关闭视频
        If VideoFormID = Me.VideoFormID Then

            If PanelCam.Visible Then
                PanelCam.Visible = False
                If isOpenMainCam Then
                    Timer_check.Enabled = False
                    System.Threading.Thread.Sleep(50)
                    CloseCamera()
                    isOpenMainCam = False
                End If
            End If

        End If

    End Sub


    Private Sub Linkage(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim pointInfo As String
        Dim linkx As Integer
        Dim linky As Integer
        Dim pointNum As Integer

        pointInfo = sender.ToString()
        ' The text is "x*y", split at the last "*": "120*-35" gives x=120 and y=-35.
        pointNum = pointInfo.LastIndexOf("*")
        linkx = CInt(pointInfo.Substring(0, pointNum))
        linky = CInt(pointInfo.Substring(pointNum + 1, pointInfo.Length - pointNum - 1))


        For i = 0 To ScreenType - 1 '控制屏幕联动的代码没有问题

            ' Every shown pane receives the same offset, and the camera view follows when it is
            ' open.
            ImgForm(i).Linkage(linkx, linky)

        Next

        If isOpenMainCam Then
            视频联动移动(linkx, linky)
        End If

    End Sub


    ''' <summary>
    ''' Resets the tool highlight to the move tool, using the same colours WindowInit sets.
    ''' </summary>
    Public Sub labelBoardUiChage()
        PictureBox移动.BackColor = Color.LightGreen
        PictureBox画笔1.BackColor = Color.Transparent
        PictureBox画笔2.BackColor = Color.Transparent
        PictureBox画笔3.BackColor = Color.Transparent
        PictureBox荧光笔.BackColor = Color.Transparent
        PictureBox橡皮刷.BackColor = Color.Transparent
        PictureBox图形.BackColor = Color.Transparent
    End Sub

End Class
