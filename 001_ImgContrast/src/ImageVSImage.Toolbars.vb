' Handles the comparison window's toolbars: choosing how many image panes (1 to 64) are shown,
' sending zoom, rotate and navigation commands to panes or to the live camera, starting the
' camera, and swapping the drawing cursor. 分屏变化函数 is the core of the file. Each split-count button
' calls it, and it adds or removes imageVSform panes in Me.Controls and the ImgForm array, lays
' them out in a grid, and keeps the camera panel, its bitmaps and the selected index formId valid
' for the new count. The view commands share one routing rule built on isAllMove, formId,
' VideoFormID, PanelCam.Visible and isOpenMainCam. The cursor handlers switch between the default
' arrow over controls and a drawn tool cursor elsewhere.
Imports System.Threading
Partial Public Class ImageVSImage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the pane grid for fcount panes. The toolbar only ever passes 1, 2, 3, 4, 6, 8, 16,
    ''' 32 or 64, which are exactly the counts the layout below handles. ScreenType holds the
    ''' current count and is updated before the layout runs, so all later steps use the new value.
    ''' </summary>
    Public Sub 分屏变化函数(fcount As Integer)
        '清空窗体上所有关于图片绘画窗体的副本
        Select Case fcount
            ' Asking for the count already shown does nothing at all, not even a relayout.
            Case ScreenType

            Case Else

                ' Removes every pane whose two-digit suffix is fcount or above. The For Each is
                ' abandoned after each removal and started again, because removing from
                ' Me.Controls while enumerating it would break the enumerator. The loop ends on a
                ' pass that removes nothing.
                Dim removed As Boolean
                Do
                    removed = False
                    For Each obj As Control In Me.Controls
                        ' Only names of exactly 13 characters are tested, meaning 'imageVSform'
                        ' (11 characters) plus a two-digit index. This is why new panes get a
                        ' zero-padded name below.
                        If obj.Name.Length = 13 Then
                            If obj.Name.Substring(0, 11) = "imageVSform" And CInt(obj.Name.Substring(11, 2)) >= fcount Then
                                Me.Controls.Remove(obj)
                                removed = True
                                Exit For
                            End If
                        End If
                    Next
                Loop While removed

                ' When the count grows, only indexes from the old count up to fcount - 1 get new
                ' panes, and existing panes keep their images. For example, going from 4 to 6
                ' creates ImgForm(4) and ImgForm(5).
                If fcount > ScreenType Then
                    For i As Integer = ScreenType To fcount - 1
                        ImgForm(i) = New imageVSform.imageVSform
                        ImgForm(i).ID = i
                        ' Pads the index to two digits, so pane 7 becomes 'imageVSform07' and
                        ' matches the 13-character test in the removal loop. The largest index,
                        ' 63, already has two digits.
                        If (i < 10) Then
                            ImgForm(i).Name = "imageVSform0" & i
                        Else
                            ImgForm(i).Name = "imageVSform" & i
                        End If
                        ' Each new pane reports clicks, image opens and linkage changes back to
                        ' this form through these three handlers.
                        ImgForm(i).ClickEvent = New System.EventHandler(AddressOf ImgFormClick)
                        ImgForm(i).OpenImgEvent = New System.EventHandler(AddressOf OpenImgNotice)
                        ImgForm(i).LinksgeEvent = New System.EventHandler(AddressOf Linkage)

                        Me.Controls.Add(ImgForm(i))          '加入控件
                    Next
                End If
                ' Recorded here so that the layout, camera and formId checks below all see the new
                ' count.
                ScreenType = fcount

                '设置布局

                Dim hIndex As Integer = 0
                Dim vIndex As Integer = 0
                ' F_Top and F_Left end up holding the height and width of a single pane, not
                ' positions. fHei and fWid are the top and left origin of the grid, and vColum is
                ' the column count, which stays 0 for the single-row layouts of 1, 2 and 3 panes.
                Dim fHei As Integer
                Dim fWid As Integer
                Dim F_Top As Integer
                Dim F_Left As Integer
                Dim vColum As Integer = 0
                Dim F_Width As Integer = 0

                ' isHide decides whether the file list column is shown. When it is hidden,
                ' ListView1's width is dropped from the reserved width F_Width, and the grid
                ' starts 2 pixels from the left edge instead of just past ListView1.
                If isHide = False Then

                    fHei = Panel7.Height
                    fWid = 2 + ListView1.Width

                    F_Width = ListView1.Width + Panel14.Width

                    ListView1.Visible = True
                    BtSelectFolder.Visible = True

                Else

                    fHei = Panel7.Height
                    fWid = 2
                    F_Width = Panel14.Width
                    ListView1.Visible = False
                    BtSelectFolder.Visible = False

                End If

                ' The height available for panes is the form height minus Panel7 and ToolStrip1.
                ' The width is the form width minus 4 minus F_Width. Each case divides these by
                ' its row and column counts. '/' is floating division and the assignment to
                ' Integer rounds, so 1000 pixels of width over 3 columns gives panes 333 wide.
                If ScreenType = 1 Then
                    F_Top = Me.Height - Panel7.Height - ToolStrip1.Height

                    F_Left = Me.Width - 4 - F_Width
                ElseIf ScreenType = 2 Then
                    F_Top = Me.Height - Panel7.Height - ToolStrip1.Height

                    F_Left = (Me.Width - 4 - F_Width) / 2

                ElseIf ScreenType = 3 Then
                    F_Top = Me.Height - Panel7.Height - ToolStrip1.Height

                    F_Left = (Me.Width - 4 - F_Width) / 3
                ElseIf ScreenType = 4 Then
                    F_Top = (Me.Height - Panel7.Height - ToolStrip1.Height) / 2

                    F_Left = (Me.Width - 4 - F_Width) / 2
                    vColum = 2

                ElseIf ScreenType = 6 Then
                    F_Top = (Me.Height - Panel7.Height - ToolStrip1.Height) / 2
                    F_Left = (Me.Width - 4 - F_Width) / 3

                    vColum = 3

                ElseIf ScreenType = 8 Then
                    F_Top = (Me.Height - Panel7.Height - ToolStrip1.Height) / 2
                    F_Left = (Me.Width - 4 - F_Width) / 4
                    vColum = 4
                ElseIf ScreenType = 16 Then
                    F_Top = (Me.Height - Panel7.Height - ToolStrip1.Height) / 4

                    F_Left = (Me.Width - 4 - F_Width) / 4

                    vColum = 4
                ElseIf ScreenType = 32 Then
                    F_Top = (Me.Height - Panel7.Height - ToolStrip1.Height) / 4

                    F_Left = (Me.Width - 4 - F_Width) / 8
                    vColum = 8
                ElseIf ScreenType = 64 Then
                    F_Top = (Me.Height - Panel7.Height - ToolStrip1.Height) / 8
                    F_Left = (Me.Width - 4 - F_Width) / 8
                    vColum = 8

                End If



                ' Places panes row by row, with hIndex counting columns and vIndex counting rows.
                ' With 6 panes of width W in 3 columns, panes 0 to 2 sit in row 0 at fWid, fWid+W
                ' and fWid+2W, and pane 3 starts row 1 at fWid.
                For i As Integer = 0 To ScreenType - 1

                    ' Rows only wrap for counts above 3. The ScreenType > 3 test also keeps i Mod
                    ' vColum from running while vColum is 0, because AndAlso skips its right side.
                    If ScreenType > 3 AndAlso (i > 0 And i Mod vColum = 0) Then
                        vIndex += 1
                        hIndex = 0

                    End If
                    ImgForm(i).Width = F_Left
                    ImgForm(i).Height = F_Top

                    ImgForm(i).Top = fHei + vIndex * F_Top
                    ImgForm(i).Left = fWid + hIndex * F_Left

                    ' Each pane is redrawn at its new size.
                    ImgForm(i).画布刷新()
                    hIndex += 1
                Next
                ' The live camera panel sits on top of pane VideoFormID. If that pane no longer
                ' exists (for example VideoFormID 5 with fcount 4), the panel is hidden and an
                ' open camera is shut. Otherwise the panel is refitted 2 pixels inside the pane on
                ' every side.
                If PanelCam.Visible = True Then
                    If fcount < VideoFormID + 1 Then
                        PanelCam.Visible = False
                        If isOpenMainCam = True Then
                            ' Timer_check is disabled and a 50 ms pause is taken before
                            ' CloseCamera, so no further tick of that timer is started against the
                            ' camera while it closes.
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

                ' If the selected pane was removed, the selection falls back to pane 0, which is
                ' marked selected.
                If formId > ScreenType - 1 Then
                    formId = 0
                    ImgForm(0).SetSelectStatus(True)

                End If

                Dim g As System.Drawing.Graphics

                Dim seeBmp1 As Bitmap = Nothing

                ' Rescales the last camera frame seeBmp to the panel's current size. It is first
                ' drawn into a default-format temporary bitmap, the old seeBmp is disposed, and
                ' then the temporary is drawn into a fresh Format32bppPArgb seeBmp. Nothing
                ' happens when no frame exists yet.
                If Not seeBmp Is Nothing Then
                    seeBmp1 = New Bitmap(PanelCam.Width, PanelCam.Height)   '创建和工作区及窗体相同大小的bitmap对象
                    g = Graphics.FromImage(seeBmp1)     '创建绘图上下文对象
                    g.DrawImage(seeBmp, 0, 0, PanelCam.Width, PanelCam.Height)     '将原图画在bitmap对象
                    g.Dispose()
                    seeBmp.Dispose()

                End If

                If Not seeBmp1 Is Nothing Then
                    seeBmp = New Bitmap(PanelCam.Width, PanelCam.Height, System.Drawing.Imaging.PixelFormat.Format32bppPArgb) '创建底图 
                    g = Graphics.FromImage(seeBmp)      '创建绘图上下文对象
                    g.DrawImage(seeBmp1, 0, 0, PanelCam.Width, PanelCam.Height)     '将原图画在bitmap对象

                    g.Dispose()
                    seeBmp1.Dispose()
                End If


                ' bufBmp and glitterBmp are recreated empty at the panel size on every layout
                ' change, so whatever they held is discarded.
                If Not bufBmp Is Nothing Then
                    bufBmp.Dispose()

                End If


                If Not glitterBmp Is Nothing Then
                    glitterBmp.Dispose()

                End If

                bufBmp = New Bitmap(PanelCam.Width, PanelCam.Height, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
                glitterBmp = New Bitmap(PanelCam.Width, PanelCam.Height, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)

                ' Newly created panes do not yet carry the current drawing-mode and linkage
                ' settings, so both are reapplied to every pane in the new count.
                EnableImgformPaint(mIsPaint)

                If isAllMove = True Then
                    For i As Integer = 0 To ScreenType - 1
                        ImgForm(i).SetIsLinkage(True)
                    Next

                Else
                    For i As Integer = 0 To ScreenType - 1
                        ImgForm(i).SetIsLinkage(False)
                    Next

                End If

        End Select

    End Sub
   
    ''' <summary>
    ''' Each split-count button lays out its own count, then shows its own icon in the down state
    ''' and the other eight icons up. The eight handlers that follow use the same pattern.
    ''' </summary>
    Private Sub PictureBox6_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox6.Click
        分屏变化函数(1)
        PictureBox6.BackgroundImage = My.Resources.一分屏_down
        PictureBox7.BackgroundImage = My.Resources.二分屏_up
        PictureBox8.BackgroundImage = My.Resources.三分屏_up
        PictureBox9.BackgroundImage = My.Resources.四分屏_up
        PictureBox10.BackgroundImage = My.Resources.六分屏_up
        PictureBox1.BackgroundImage = My.Resources.八分屏_up
        PictureBox2.BackgroundImage = My.Resources.十六分屏_up
        PictureBox3.BackgroundImage = My.Resources.三二分屏_up
        PictureBox4.BackgroundImage = My.Resources.六四分屏_up

    End Sub

    Private Sub PictureBox7_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox7.Click
        分屏变化函数(2)
        PictureBox6.BackgroundImage = My.Resources.一分屏_up
        PictureBox7.BackgroundImage = My.Resources.二分屏_down
        PictureBox8.BackgroundImage = My.Resources.三分屏_up
        PictureBox9.BackgroundImage = My.Resources.四分屏_up
        PictureBox10.BackgroundImage = My.Resources.六分屏_up
        PictureBox1.BackgroundImage = My.Resources.八分屏_up
        PictureBox2.BackgroundImage = My.Resources.十六分屏_up
        PictureBox3.BackgroundImage = My.Resources.三二分屏_up
        PictureBox4.BackgroundImage = My.Resources.六四分屏_up

    End Sub

    Private Sub PictureBox8_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox8.Click
        分屏变化函数(3)
        PictureBox6.BackgroundImage = My.Resources.一分屏_up
        PictureBox7.BackgroundImage = My.Resources.二分屏_up
        PictureBox8.BackgroundImage = My.Resources.三分屏_down
        PictureBox9.BackgroundImage = My.Resources.四分屏_up
        PictureBox10.BackgroundImage = My.Resources.六分屏_up
        PictureBox1.BackgroundImage = My.Resources.八分屏_up
        PictureBox2.BackgroundImage = My.Resources.十六分屏_up
        PictureBox3.BackgroundImage = My.Resources.三二分屏_up
        PictureBox4.BackgroundImage = My.Resources.六四分屏_up

    End Sub

    Private Sub PictureBox9_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox9.Click
        分屏变化函数(4)
        PictureBox6.BackgroundImage = My.Resources.一分屏_up
        PictureBox7.BackgroundImage = My.Resources.二分屏_up
        PictureBox8.BackgroundImage = My.Resources.三分屏_up
        PictureBox9.BackgroundImage = My.Resources.四分屏_down
        PictureBox10.BackgroundImage = My.Resources.六分屏_up
        PictureBox1.BackgroundImage = My.Resources.八分屏_up
        PictureBox2.BackgroundImage = My.Resources.十六分屏_up
        PictureBox3.BackgroundImage = My.Resources.三二分屏_up
        PictureBox4.BackgroundImage = My.Resources.六四分屏_up

    End Sub

    Private Sub PictureBox10_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox10.Click
        分屏变化函数(6)
        PictureBox6.BackgroundImage = My.Resources.一分屏_up
        PictureBox7.BackgroundImage = My.Resources.二分屏_up
        PictureBox8.BackgroundImage = My.Resources.三分屏_up
        PictureBox9.BackgroundImage = My.Resources.四分屏_up
        PictureBox10.BackgroundImage = My.Resources.六分屏_down
        PictureBox1.BackgroundImage = My.Resources.八分屏_up
        PictureBox2.BackgroundImage = My.Resources.十六分屏_up
        PictureBox3.BackgroundImage = My.Resources.三二分屏_up
        PictureBox4.BackgroundImage = My.Resources.六四分屏_up

    End Sub

    Private Sub PictureBox1_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox1.Click

        分屏变化函数(8)
        PictureBox6.BackgroundImage = My.Resources.一分屏_up
        PictureBox7.BackgroundImage = My.Resources.二分屏_up
        PictureBox8.BackgroundImage = My.Resources.三分屏_up
        PictureBox9.BackgroundImage = My.Resources.四分屏_up
        PictureBox10.BackgroundImage = My.Resources.六分屏_up
        PictureBox1.BackgroundImage = My.Resources.八分屏_down
        PictureBox2.BackgroundImage = My.Resources.十六分屏_up
        PictureBox3.BackgroundImage = My.Resources.三二分屏_up
        PictureBox4.BackgroundImage = My.Resources.六四分屏_up


    End Sub

    Private Sub PictureBox2_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox2.Click
        分屏变化函数(16)
        PictureBox6.BackgroundImage = My.Resources.一分屏_up
        PictureBox7.BackgroundImage = My.Resources.二分屏_up
        PictureBox8.BackgroundImage = My.Resources.三分屏_up
        PictureBox9.BackgroundImage = My.Resources.四分屏_up
        PictureBox10.BackgroundImage = My.Resources.六分屏_up
        PictureBox1.BackgroundImage = My.Resources.八分屏_up
        PictureBox2.BackgroundImage = My.Resources.十六分屏_down
        PictureBox3.BackgroundImage = My.Resources.三二分屏_up
        PictureBox4.BackgroundImage = My.Resources.六四分屏_up
    End Sub

    Private Sub PictureBox3_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox3.Click
        分屏变化函数(32)
        PictureBox6.BackgroundImage = My.Resources.一分屏_up
        PictureBox7.BackgroundImage = My.Resources.二分屏_up
        PictureBox8.BackgroundImage = My.Resources.三分屏_up
        PictureBox9.BackgroundImage = My.Resources.四分屏_up
        PictureBox10.BackgroundImage = My.Resources.六分屏_up
        PictureBox1.BackgroundImage = My.Resources.八分屏_up
        PictureBox2.BackgroundImage = My.Resources.十六分屏_up
        PictureBox3.BackgroundImage = My.Resources.三二分屏_down
        PictureBox4.BackgroundImage = My.Resources.六四分屏_up
    End Sub

    Private Sub PictureBox4_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox4.Click
        分屏变化函数(64)
        PictureBox6.BackgroundImage = My.Resources.一分屏_up
        PictureBox7.BackgroundImage = My.Resources.二分屏_up
        PictureBox8.BackgroundImage = My.Resources.三分屏_up
        PictureBox9.BackgroundImage = My.Resources.四分屏_up
        PictureBox10.BackgroundImage = My.Resources.六分屏_up
        PictureBox1.BackgroundImage = My.Resources.八分屏_up
        PictureBox2.BackgroundImage = My.Resources.十六分屏_up
        PictureBox3.BackgroundImage = My.Resources.三二分屏_up
        PictureBox4.BackgroundImage = My.Resources.六四分屏_down
    End Sub

    ''' <summary>
    ''' Zoom command. With isAllMove set, every pane zooms, and the camera view also changes through
    ''' ZoomOut when the camera is open. Otherwise only the selected pane is affected. The exception
    ''' is when the selected pane carries the visible camera panel: the command then goes to the
    ''' camera instead, and does nothing if the camera is not open.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        If isAllMove Then
            For j As Integer = 0 To ScreenType - 1
                ImgForm(j).放大()
            Next
            If isOpenMainCam Then
                ZoomOut()

            End If
        Else

            If formId <> VideoFormID Then

                ImgForm(formId).放大()
            End If
            If formId = VideoFormID Then
                If PanelCam.Visible Then
                    If isOpenMainCam Then
                        ZoomOut()


                    End If

                Else
                    ImgForm(formId).放大()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same routing as ToolStripButton1_Click, pairing the panes' 缩小 with the camera's ZoomIn.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click
        If isAllMove Then
            For j As Integer = 0 To ScreenType - 1
                ImgForm(j).缩小()
            Next
            If isOpenMainCam Then
                ZoomIn()


            End If
        Else

            If formId <> VideoFormID Then

                ImgForm(formId).缩小()
            End If
            If formId = VideoFormID Then
                If PanelCam.Visible Then
                    If isOpenMainCam Then
                        ZoomIn()


                    End If
                Else
                    ImgForm(formId).缩小()
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Same routing, pairing 左旋转 on panes with RoatR on the camera.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click
        If isAllMove Then
            For j As Integer = 0 To ScreenType - 1
                ImgForm(j).左旋转()
            Next
            If isOpenMainCam Then

                RoatR()



            End If
        Else

            If formId <> VideoFormID Then
                ImgForm(formId).左旋转()

            End If
            If formId = VideoFormID Then
                If PanelCam.Visible Then
                    If isOpenMainCam Then
                        RoatR()


                    End If
                Else
                    ImgForm(formId).左旋转()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same routing, pairing 右旋转 on panes with RoatL on the camera.
    ''' </summary>
    Private Sub ToolStripButton4_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton4.Click
        If isAllMove Then
            For j As Integer = 0 To ScreenType - 1
                ImgForm(j).右旋转()
            Next
            If isOpenMainCam Then

                RoatL()


            End If
        Else

            If formId <> VideoFormID Then
                ImgForm(formId).右旋转()

            End If
            If formId = VideoFormID Then
                If PanelCam.Visible Then
                    If isOpenMainCam Then
                        RoatL()


                    End If
                Else
                    ImgForm(formId).右旋转()
                End If

            End If
        End If


    End Sub

    ''' <summary>
    ''' Same routing, pairing 实际大小 on panes with RealitySize on the camera.
    ''' </summary>
    Private Sub ToolStripButton5_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton5.Click
        If isAllMove Then
            For j As Integer = 0 To ScreenType - 1
                ImgForm(j).实际大小()
            Next
            If isOpenMainCam Then
                RealitySize()

            End If
        Else
            If formId <> VideoFormID Then
                ImgForm(formId).实际大小()

            End If
            If formId = VideoFormID Then
                If PanelCam.Visible Then
                    If isOpenMainCam Then
                        RealitySize()

                    End If
                Else
                    ImgForm(formId).实际大小()
                End If

            End If
        End If


    End Sub

    ''' <summary>
    ''' Same routing, pairing 适合大小 on panes with SuitableSize on the camera.
    ''' </summary>
    Private Sub ToolStripButton6_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton6.Click
        If isAllMove Then
            For j As Integer = 0 To ScreenType - 1
                ImgForm(j).适合大小()
            Next
            If isOpenMainCam Then
                SuitableSize()

            End If
        Else
            If formId <> VideoFormID Then
                ImgForm(formId).适合大小()

            End If
            If formId = VideoFormID Then
                If PanelCam.Visible Then
                    If isOpenMainCam Then
                        SuitableSize()

                    End If

                Else
                    ImgForm(formId).适合大小()
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Previous image, next image and opening an image act only on the selected pane, whatever
    ''' isAllMove or the camera state is.
    ''' </summary>
    Private Sub ToolStripButton7_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton7.Click

        ImgForm(formId).上一张()

    End Sub

    Private Sub ToolStripButton8_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton8.Click
        ImgForm(formId).下一张()

    End Sub


    Private Sub ToolStripButton49_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton49.Click
        ImgForm(formId).OpenImage()

    End Sub

    ''' <summary>
    ''' Invoke runs 打开设备 on the thread that owns this form and waits for it to finish, so the camera
    ''' open has completed before the caller continues.
    ''' </summary>
    Public Sub 委托打开()
        Me.Invoke(New EventHandler(AddressOf 打开设备))
    End Sub
    ''' <summary>
    ''' A return of 0 from OpenCamera counts as success. Only then is isOpenMainCam set, the camera
    ''' control call made and the view fitted with SuitableSize. Any other return clears the flag.
    ''' An exception is swallowed and leaves isOpenMainCam as it was.
    ''' </summary>
    Public Sub 打开设备(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim ret As Integer = OpenCamera(mMainCam.id, mMainCam.videoMode, mMainCam.width, mMainCam.height)
            If (ret = 0) Then
                isOpenMainCam = True
                CAM_CtlSetA(4, 0, 1)


                SuitableSize()
            Else
                isOpenMainCam = False
            End If

        Catch exc As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Starts the live camera over the selected pane. The device count comes from ComboBox1's items
    ''' when isNewWifiDevice is 1, and from DevCount otherwise. With no device, only a message is
    ''' shown.
    ''' </summary>
    Private Sub ToolStripButton56_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton56.Click
        Dim devNum As Integer = 0
        If isNewWifiDevice = 1 Then
            devNum = Me.ComboBox1.Items.Count
        Else
            devNum = DevCount
        End If

        If devNum > 0 Then
            PanelCam.Top = ImgForm(formId).Top + 2
            PanelCam.Left = ImgForm(formId).Left + 2
            PanelCam.Width = ImgForm(formId).Width - 4
            PanelCam.Height = ImgForm(formId).Height - 4
            ' The camera is opened only when the panel is hidden. VideoFormID follows the panel to
            ' the selected pane either way.
            If PanelCam.Visible = False Then
                委托打开()
                PanelCam.Visible = True
            End If
            VideoFormID = formId

            ' Fresh frame, buffer and overlay bitmaps at the panel size replace the old ones on
            ' each click, even when the camera was already showing.
            seeBmp = New Bitmap(PanelCam.Width, PanelCam.Height, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
            '底层
            bufBmp = New Bitmap(PanelCam.Width, PanelCam.Height, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
            glitterBmp = New Bitmap(PanelCam.Width, PanelCam.Height, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)

            ' The pane under the camera is given a blank bitmap of its own size.
            Dim b As New Bitmap(ImgForm(formId).Width, ImgForm(formId).Height, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
            ImgForm(formId).SetBmp(b)

        Else
            MsgBox("没有检测到设备")
        End If
    End Sub

    ''' <summary>
    ''' Only raises isGetBmp, and only while the camera panel is shown; no frame is taken here.
    ''' </summary>
    Private Sub ToolStripButton55_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton55.Click
        If PanelCam.Visible = True Then
            isGetBmp = True
        End If
    End Sub

    Private Sub ToolStripButton9_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton9.Click

        If Panel1.Visible = False Then
            Panel1.Visible = True

        Else
            Panel1.Visible = False

        End If


    End Sub

    ''' <summary>
    ''' Writes ImgCmp=0 into the SET section of StartCMP.ini in the user's Documents folder before
    ''' closing the window.
    ''' </summary>
    Private Sub PictureBox13_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox13.Click
        Dim Path As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\StartCMP.ini"
        WritePrivateProfileString("SET", "ImgCmp", "0", Path)
       
        Me.Close()

    End Sub

    Private Sub PictureBox13_MouseEnter(sender As System.Object, e As System.EventArgs) Handles PictureBox13.MouseEnter
        PictureBox13.BackgroundImage = My.Resources.close_in
    End Sub

    Private Sub PictureBox13_MouseLeave(sender As System.Object, e As System.EventArgs) Handles PictureBox13.MouseLeave
        PictureBox13.BackgroundImage = My.Resources.close_nor
    End Sub

    Private Sub PictureBox12_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox12.Click
        Me.WindowState = FormWindowState.Minimized

    End Sub

    Private Sub PictureBox12_MouseEnter(sender As System.Object, e As System.EventArgs) Handles PictureBox12.MouseEnter
        PictureBox12.BackgroundImage = My.Resources.min_in
    End Sub

    Private Sub PictureBox12_MouseLeave(sender As System.Object, e As System.EventArgs) Handles PictureBox12.MouseLeave
        PictureBox12.BackgroundImage = My.Resources.min_nor
    End Sub

    ''' <summary>
    ''' Over any toolbar control the normal arrow cursor is shown. Leaving one restores the drawing
    ''' cursor for the active tool through ChangCursor.
    ''' </summary>
    Private Sub Panel14_MouseEnter(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.MouseEnter, ToolStripButton2.MouseEnter, ToolStripButton3.MouseEnter, ToolStripButton4.MouseEnter, ToolStripButton5.MouseEnter, ToolStripButton6.MouseEnter, ToolStripButton7.MouseEnter, ToolStripButton8.MouseEnter, PictureBox13.MouseEnter, PictureBox12.MouseEnter, PictureBox10.MouseEnter, PictureBox9.MouseEnter, PictureBox8.MouseEnter, PictureBox7.MouseEnter, PictureBox6.MouseEnter, ToolStripButton49.MouseEnter, ToolStripButton56.MouseEnter, PictureBox联动.MouseEnter, ToolStripButton55.MouseEnter, Panel14.MouseEnter, PictureBox移动.MouseEnter, PictureBox保存.MouseEnter, PictureBox图形.MouseEnter, PictureBox透明度.MouseEnter, PictureBox线型.MouseEnter, PictureBox颜色.MouseEnter, PictureBox线宽.MouseEnter, PictureBox删除.MouseEnter, PictureBox橡皮刷.MouseEnter, PictureBox荧光笔.MouseEnter, PictureBox画笔3.MouseEnter, PictureBox画笔2.MouseEnter, PictureBox画笔1.MouseEnter, Panel线宽.MouseEnter, Panel线型.MouseEnter, Panel图形.MouseEnter, PictureBox矩形.MouseEnter, PictureBox圆形.MouseEnter, PictureBox三角.MouseEnter, Panel透明度.MouseEnter, Panel_Tran.MouseEnter, Label_Tran.MouseEnter, Panel颜色.MouseEnter, PictureBox4.MouseEnter, PictureBox3.MouseEnter, PictureBox2.MouseEnter, PictureBox1.MouseEnter, ToolStripButton9.MouseEnter, ComboBox2.MouseEnter, ComboBox1.MouseEnter, Button1.MouseEnter
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Panel14_MouseLeave(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.MouseLeave, ToolStripButton2.MouseLeave, ToolStripButton3.MouseLeave, ToolStripButton4.MouseLeave, ToolStripButton5.MouseLeave, ToolStripButton6.MouseLeave, ToolStripButton7.MouseLeave, ToolStripButton8.MouseLeave, PictureBox13.MouseLeave, PictureBox12.MouseLeave, PictureBox10.MouseLeave, PictureBox9.MouseLeave, PictureBox8.MouseLeave, PictureBox7.MouseLeave, PictureBox6.MouseLeave, ToolStripButton49.MouseLeave, ToolStripButton56.MouseLeave, PictureBox联动.MouseLeave, ToolStripButton55.MouseLeave, Panel14.MouseLeave, PictureBox移动.MouseLeave, PictureBox保存.MouseLeave, PictureBox图形.MouseLeave, PictureBox透明度.MouseLeave, PictureBox线型.MouseLeave, PictureBox颜色.MouseLeave, PictureBox线宽.MouseLeave, PictureBox删除.MouseLeave, PictureBox橡皮刷.MouseLeave, PictureBox荧光笔.MouseLeave, PictureBox画笔3.MouseLeave, PictureBox画笔2.MouseLeave, PictureBox画笔1.MouseLeave, Panel线宽.MouseLeave, Panel线型.MouseLeave, Panel图形.MouseLeave, PictureBox矩形.MouseLeave, PictureBox圆形.MouseLeave, PictureBox三角.MouseLeave, Panel透明度.MouseLeave, Panel_Tran.MouseLeave, Label_Tran.MouseLeave, Panel颜色.MouseLeave, PictureBox4.MouseLeave, PictureBox3.MouseLeave, PictureBox2.MouseLeave, PictureBox1.MouseLeave, ToolStripButton9.MouseLeave, ComboBox2.MouseLeave, ComboBox1.MouseLeave, Button1.MouseLeave
        ChangCursor(Get_Object)
    End Sub

    ''' <summary>
    ''' A left press on the toolbar strip or either of these panels calls HidePanel.
    ''' </summary>
    Private Sub Panel14_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseDown, Panel7.MouseDown, Panel14.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            HidePanel()
        End If

    End Sub

    ''' <summary>
    ''' Returns the first of six tool objects whose chageBackColor is True, checked in the order
    ''' 画笔对象1, 画笔对象2, 画笔对象3, 荧光笔对象, 橡皮刷对象, 图形对象. When none is set, it returns Nothing.
    ''' </summary>
    Private Function Get_Object() As pObject
        If 画笔对象1.chageBackColor = True Then
            Return 画笔对象1
        End If
        If 画笔对象2.chageBackColor = True Then
            Return 画笔对象2
        End If
        If 画笔对象3.chageBackColor = True Then
            Return 画笔对象3
        End If
        If 荧光笔对象.chageBackColor = True Then
            Return 荧光笔对象
        End If
        If 橡皮刷对象.chageBackColor = True Then
            Return 橡皮刷对象
        End If
        If 图形对象.chageBackColor = True Then
            Return 图形对象
        End If

    End Function
    ''' <summary>
    ''' Builds a cursor image from the tool's 线宽 and 颜色, but only while mIsPaint is True; otherwise
    ''' the cursor is left unchanged. The result is kept in myCursor and set on the form.
    ''' </summary>
    Private Sub ChangCursor(ByVal mObject As pObject)
        If mIsPaint = True Then
            ' Shape 9 gets a ring. For a 线宽 of 5, the bitmap is 15 pixels square and the ellipse
            ' spans 11 by 11 from (2,2), drawn with a 2-pixel pen.
            If mObject.形状 = 9 Then '橡皮筋
                Dim Dimension As Integer
                Dim myBit As Bitmap
                Dim Cur As IntPtr


                Dimension = mObject.线宽 + 10
                myBit = New Bitmap(Dimension, Dimension)


                Using g As Graphics = Graphics.FromImage(myBit)
                    Dim mColor As Color

                    mColor = mObject.颜色
                    ' White and black are both replaced by the same dark grey before drawing.
                    If mColor = Color.White Then
                        mColor = Color.FromArgb(&HFF, &H32, &H32, &H32)
                    End If
                    If mColor = Color.Black Then
                        mColor = Color.FromArgb(&HFF, &H32, &H32, &H32)
                    End If
                    Dim pen As Pen = New Pen(mColor, 2)


                    g.DrawEllipse(pen, 2, 2, Dimension - 4, Dimension - 4)
                    g.Dispose()
                End Using


                ' GetHicon turns the bitmap into an icon handle, and the new Cursor is built from
                ' that handle.
                Cur = myBit.GetHicon()


                myCursor = New Cursor(Cur)
                Me.Cursor = myCursor


            Else


                Dim Dimension As Integer
                Dim myBit As Bitmap
                Dim Cur As IntPtr


                ' Every other shape gets a plus sign drawn in a square of 线宽 + 6 pixels.
                Dimension = mObject.线宽 + 6
                myBit = New Bitmap(Dimension, Dimension)


                Using g As Graphics = Graphics.FromImage(myBit)

                    Dim mColor As Color

                    mColor = mObject.颜色
                    If mColor = Color.White Then
                        mColor = Color.FromArgb(&HFF, &H32, &H32, &H32)
                    End If
                    If mColor = Color.Black Then
                        mColor = Color.FromArgb(&HFF, &H32, &H32, &H32)
                    End If
                    ' For shape 8, LightGreen is drawn as Green.
                    If mObject.形状 = 8 Then
                        If mColor = Color.LightGreen Then
                            mColor = Color.Green
                        End If

                    End If

                    Dim brush As SolidBrush = New SolidBrush(mColor)
                    ' Two bars a quarter of Dimension thick, each centred. For a 线宽 of 6,
                    ' Dimension is 12 and the thickness is 3. (12 - 3) / 2 = 4.5 rounds to 4 on
                    ' conversion to Integer, giving a horizontal bar at (0,4,12,3) and a vertical
                    ' bar at (4,0,3,12).
                    g.FillRectangle(brush, New Rectangle(0, (Dimension - Dimension / 4) / 2, Dimension, Dimension / 4))
                    g.FillRectangle(brush, New Rectangle((Dimension - Dimension / 4) / 2, 0, Dimension / 4, Dimension))

                    g.Dispose()
                End Using

                Cur = myBit.GetHicon()


                myCursor = New Cursor(Cur)
                Me.Cursor = myCursor
            End If
        End If
    End Sub


End Class
