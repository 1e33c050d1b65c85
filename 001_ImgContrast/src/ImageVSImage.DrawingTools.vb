' Handles the drawing toolbar of the comparison form, made up of six tools: three pens, a
' highlighter, an eraser and a shape tool. Each tool object's chageBackColor flag marks it as
' selected, and each tool's click handler sets its own flag while clearing the other five. The
' Assign routines use those flags to send a chosen width, line type, color or transparency to the
' selected tool. After a selection or setting changes, EnableImgformPaint or SetPainting pushes
' the shape, width, color and transparency to each ImgForm from index 0 to ScreenType - 1. The
' move tool clears every flag and turns painting off on those forms.
Imports System.Drawing.Bitmap

Partial Public Class ImageVSImage
    Inherits Form

#Region "选择画图笔形"

    ''' <summary>
    ''' Stores a line width on whichever tool is selected. The eraser is included here but not in
    ''' the color or transparency routines. If no flag is set, nothing is stored.
    ''' </summary>
    Private Sub AssignObjLinWidth(ByVal LW As Byte)
        Dim linWidth As Byte = LW   '定义线宽
        ' The first true flag in this order wins. The click handlers set at most one flag, so in
        ' practice only the clicked tool is updated.
        If 画笔对象1.chageBackColor Then
            画笔对象1.线宽 = linWidth
        ElseIf 画笔对象2.chageBackColor Then
            画笔对象2.线宽 = linWidth
        ElseIf 画笔对象3.chageBackColor Then
            画笔对象3.线宽 = linWidth
        ElseIf 荧光笔对象.chageBackColor Then
            荧光笔对象.线宽 = linWidth
        ElseIf 橡皮刷对象.chageBackColor Then
            橡皮刷对象.线宽 = linWidth
        ElseIf 图形对象.chageBackColor Then
            图形对象.线宽 = linWidth
        End If
    End Sub

    ''' <summary>
    ''' Only the three pens accept a line type. Each value 1 to 4 also swaps the pen's toolbar icon
    ''' and sets its 形状 code: 1 gives 2 (line icon), 2 gives 3 (dash), 3 gives 4 (arrow) and 4 gives
    ''' 1 (curve).
    ''' </summary>
    Private Sub AssignObjLinType(ByVal LT As Byte)
        Dim linType As Byte = LT     '定义线型
        If 画笔对象1.chageBackColor Then
            画笔对象1.线型 = linType
            ' Any value outside 1 to 4 is still stored in 线型, but the icon and 形状 keep their old
            ' values. For example, LT = 3 on pen 2 sets 线型 = 3, shows the arrow icon and sets 形状 =
            ' 4.
            Select Case linType
                Case 1
                    PictureBox画笔1.BackgroundImage = My.Resources.PenLine_Normal_0
                    画笔对象1.形状 = 2
                Case 2
                    PictureBox画笔1.BackgroundImage = My.Resources.PenDash_Normal_0
                    画笔对象1.形状 = 3
                Case 3
                    PictureBox画笔1.BackgroundImage = My.Resources.PenArrow_Normal_0
                    画笔对象1.形状 = 4
                Case 4
                    PictureBox画笔1.BackgroundImage = My.Resources.PenCurve_Normal_0
                    画笔对象1.形状 = 1
            End Select
        ElseIf 画笔对象2.chageBackColor Then
            画笔对象2.线型 = linType
            Select Case linType
                Case 1
                    PictureBox画笔2.BackgroundImage = My.Resources.PenLine_Normal_0
                    画笔对象2.形状 = 2
                Case 2
                    PictureBox画笔2.BackgroundImage = My.Resources.PenDash_Normal_0
                    画笔对象2.形状 = 3
                Case 3
                    PictureBox画笔2.BackgroundImage = My.Resources.PenArrow_Normal_0
                    画笔对象2.形状 = 4
                Case 4
                    PictureBox画笔2.BackgroundImage = My.Resources.PenCurve_Normal_0
                    画笔对象2.形状 = 1
            End Select
        ElseIf 画笔对象3.chageBackColor Then
            画笔对象3.线型 = linType
            Select Case linType
                Case 1
                    PictureBox画笔3.BackgroundImage = My.Resources.PenLine_Normal_0
                    画笔对象3.形状 = 2
                Case 2
                    PictureBox画笔3.BackgroundImage = My.Resources.PenDash_Normal_0
                    画笔对象3.形状 = 3
                Case 3
                    PictureBox画笔3.BackgroundImage = My.Resources.PenArrow_Normal_0
                    画笔对象3.形状 = 4
                Case 4
                    PictureBox画笔3.BackgroundImage = My.Resources.PenCurve_Normal_0
                    画笔对象3.形状 = 1
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Turns a Chinese color name into a Color for the selected pen, highlighter or shape tool. The
    ''' eraser has no branch, and an unknown name leaves the color unchanged.
    ''' </summary>
    Private Sub AssignObjColor(ByVal mColor As String)
        Dim Lcolor As String = mColor

        If 画笔对象1.chageBackColor Then
            Select Case Lcolor
                Case "白色"
                    画笔对象1.颜色 = Color.White
                Case "黄色"
                    画笔对象1.颜色 = Color.Yellow
                Case "洋红"
                    画笔对象1.颜色 = Color.Magenta
                Case "青色"
                    画笔对象1.颜色 = Color.Cyan
                Case "蓝色"
                    画笔对象1.颜色 = Color.Blue
                ' The name 绿色 gives Color.LightGreen, not Color.Green. The same mapping is used in
                ' every branch below.
                Case "绿色"
                    画笔对象1.颜色 = Color.LightGreen
                Case "红色"
                    画笔对象1.颜色 = Color.Red
                Case "黑色"
                    画笔对象1.颜色 = Color.Black
            End Select

        ElseIf 画笔对象2.chageBackColor Then
            Select Case Lcolor
                Case "白色"
                    画笔对象2.颜色 = Color.White
                Case "黄色"
                    画笔对象2.颜色 = Color.Yellow
                Case "洋红"
                    画笔对象2.颜色 = Color.Magenta
                Case "青色"
                    画笔对象2.颜色 = Color.Cyan
                Case "蓝色"
                    画笔对象2.颜色 = Color.Blue
                Case "绿色"
                    画笔对象2.颜色 = Color.LightGreen
                Case "红色"
                    画笔对象2.颜色 = Color.Red
                Case "黑色"
                    画笔对象2.颜色 = Color.Black
            End Select

        ElseIf 画笔对象3.chageBackColor Then
            Select Case Lcolor
                Case "白色"
                    画笔对象3.颜色 = Color.White
                Case "黄色"
                    画笔对象3.颜色 = Color.Yellow
                Case "洋红"
                    画笔对象3.颜色 = Color.Magenta
                Case "青色"
                    画笔对象3.颜色 = Color.Cyan
                Case "蓝色"
                    画笔对象3.颜色 = Color.Blue
                Case "绿色"
                    画笔对象3.颜色 = Color.LightGreen
                Case "红色"
                    画笔对象3.颜色 = Color.Red
                Case "黑色"
                    画笔对象3.颜色 = Color.Black
            End Select

        ElseIf 荧光笔对象.chageBackColor Then
            Select Case Lcolor
                Case "白色"
                    荧光笔对象.颜色 = Color.White
                Case "黄色"
                    荧光笔对象.颜色 = Color.Yellow
                Case "洋红"
                    荧光笔对象.颜色 = Color.Magenta
                Case "青色"
                    荧光笔对象.颜色 = Color.Cyan
                Case "蓝色"
                    荧光笔对象.颜色 = Color.Blue
                Case "绿色"
                    荧光笔对象.颜色 = Color.LightGreen
                Case "红色"
                    荧光笔对象.颜色 = Color.Red
                Case "黑色"
                    荧光笔对象.颜色 = Color.Black
            End Select

        ElseIf 图形对象.chageBackColor Then
            Select Case Lcolor
                Case "白色"
                    图形对象.颜色 = Color.White
                Case "黄色"
                    图形对象.颜色 = Color.Yellow
                Case "洋红"
                    图形对象.颜色 = Color.Magenta
                Case "青色"
                    图形对象.颜色 = Color.Cyan
                Case "蓝色"
                    图形对象.颜色 = Color.Blue
                Case "绿色"
                    图形对象.颜色 = Color.LightGreen
                Case "红色"
                    图形对象.颜色 = Color.Red
                Case "黑色"
                    图形对象.颜色 = Color.Black
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Stores the transparency value on the selected tool without checking its range. The eraser
    ''' has no branch here.
    ''' </summary>
    Private Sub AssignObjTransp(ByVal tran As Integer)
        Dim transp As Integer = tran
        If 画笔对象1.chageBackColor Then
            画笔对象1.透明度 = transp
        ElseIf 画笔对象2.chageBackColor Then
            画笔对象2.透明度 = transp
        ElseIf 画笔对象3.chageBackColor Then
            画笔对象3.透明度 = transp
        ElseIf 荧光笔对象.chageBackColor Then
            荧光笔对象.透明度 = transp
        ElseIf 图形对象.chageBackColor Then
            图形对象.透明度 = transp
        End If
    End Sub

    ''' <summary>
    ''' Turns painting on or off on every image form and sends the current drawing settings. When
    ''' enabling, the shape comes from CheckShape; when disabling, the stored mshape is sent
    ''' instead.
    ''' </summary>
    Public Sub EnableImgformPaint(ByVal isEnable As Boolean)
        Dim i As Integer
        Dim shape As Byte
        If isEnable = True Then
            shape = CheckShape()
            ' The loop runs ScreenType times, so a ScreenType of 0 updates no form.
            For i = 0 To ScreenType - 1
                ImgForm(i).EnablePaint(True)
                ImgForm(i).SetPainting(shape, 线宽, 颜色, 透明度)
            Next
        Else
            For i = 0 To ScreenType - 1
                ImgForm(i).EnablePaint(False)
                ' Settings are still sent while painting is off, so each form holds current values
                ' for when it is enabled again.
                ImgForm(i).SetPainting(mshape, 线宽, 颜色, 透明度)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Resends the shape, width, color and transparency to each form without changing whether
    ''' painting is enabled. It is used after a setting changes under an already chosen tool.
    ''' </summary>
    Public Sub SetPainting()
        Dim i As Integer
        Dim shape As Byte
        shape = CheckShape()
        For i = 0 To ScreenType - 1
            ImgForm(i).SetPainting(shape, 线宽, 颜色, 透明度)
        Next
    End Sub

    Private Sub PictureBox移动_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox移动.MouseEnter
        PictureBox移动.BackColor = Color.LightGreen
    End Sub

    Private Sub PictureBox移动_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox移动.MouseLeave
        ' While in move mode (mIsPaint False), the move button keeps its highlight after the
        ' pointer leaves. It clears only when a drawing tool is active.
        If mIsPaint = True Then
            PictureBox移动.BackColor = Color.Transparent
        End If
    End Sub
    ''' <summary>
    ''' Selects move mode by making the move button the only highlighted one and clearing every
    ''' tool's selection flag, so the Assign routines then change nothing.
    ''' </summary>
    Private Sub PictureBox移动_Click(sender As Object, e As EventArgs) Handles PictureBox移动.Click
        PictureBox移动.BackColor = Color.LightGreen
        PictureBox画笔1.BackColor = Color.Transparent
        PictureBox画笔2.BackColor = Color.Transparent
        PictureBox画笔3.BackColor = Color.Transparent
        PictureBox荧光笔.BackColor = Color.Transparent
        PictureBox橡皮刷.BackColor = Color.Transparent
        PictureBox图形.BackColor = Color.Transparent
        '取消所有画笔的选择状态
        画笔对象2.chageBackColor = False
        画笔对象1.chageBackColor = False
        画笔对象3.chageBackColor = False
        荧光笔对象.chageBackColor = False
        橡皮刷对象.chageBackColor = False
        图形对象.chageBackColor = False

        ' The flag must be cleared before the call, because EnableImgformPaint reads the argument
        ' to choose between CheckShape and mshape.
        mIsPaint = False
        EnableImgformPaint(mIsPaint)
        myCursor = Cursors.Default
    End Sub
    '******************************
    Private Sub PictureBox画笔1_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox画笔1.MouseEnter
        PictureBox画笔1.BackColor = Color.LightGreen
    End Sub

    ''' <summary>
    ''' A selected pen keeps its highlight when the pointer leaves; only unselected pens revert to
    ''' transparent.
    ''' </summary>
    Private Sub PictureBox画笔1_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox画笔1.MouseLeave
        If 画笔对象1.chageBackColor = False Then
            PictureBox画笔1.BackColor = Color.Transparent
        End If
    End Sub

    ''' <summary>
    ''' Makes pen 1 the only selected tool. It highlights only its own button, sets only its own
    ''' flag, closes the option panels and turns painting on for all forms. The pen 2, pen 3,
    ''' highlighter and eraser handlers below follow the same order.
    ''' </summary>
    Private Sub PictureBox画笔1_Click(sender As Object, e As EventArgs) Handles PictureBox画笔1.Click
        PictureBox画笔1.BackColor = Color.LightGreen
        PictureBox画笔2.BackColor = Color.Transparent
        PictureBox画笔3.BackColor = Color.Transparent
        PictureBox荧光笔.BackColor = Color.Transparent
        PictureBox橡皮刷.BackColor = Color.Transparent
        PictureBox图形.BackColor = Color.Transparent
        PictureBox移动.BackColor = Color.Transparent

        画笔对象1.chageBackColor = True
        画笔对象2.chageBackColor = False
        画笔对象3.chageBackColor = False
        荧光笔对象.chageBackColor = False
        橡皮刷对象.chageBackColor = False
        图形对象.chageBackColor = False

        '隐藏线宽、线型、颜色、图形面板
        HidePanel()

        ' Must follow the flag changes, since CheckShape inside EnableImgformPaint reads the shape
        ' for the new selection.
        mIsPaint = True
        EnableImgformPaint(mIsPaint)

    End Sub
    '*************************
    Private Sub PictureBox画笔2_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox画笔2.MouseEnter
        PictureBox画笔2.BackColor = Color.LightGreen
    End Sub

    Private Sub PictureBox画笔2_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox画笔2.MouseLeave
        If 画笔对象2.chageBackColor = False Then
            PictureBox画笔2.BackColor = Color.Transparent
        End If
    End Sub

    ''' <summary>
    ''' Same exclusive selection as pen 1, applied to pen 2.
    ''' </summary>
    Private Sub PictureBox画笔2_Click(sender As Object, e As EventArgs) Handles PictureBox画笔2.Click
        PictureBox画笔2.BackColor = Color.LightGreen
        PictureBox画笔1.BackColor = Color.Transparent
        PictureBox画笔3.BackColor = Color.Transparent
        PictureBox荧光笔.BackColor = Color.Transparent
        PictureBox橡皮刷.BackColor = Color.Transparent
        PictureBox图形.BackColor = Color.Transparent
        PictureBox移动.BackColor = Color.Transparent

        画笔对象2.chageBackColor = True
        画笔对象1.chageBackColor = False
        画笔对象3.chageBackColor = False
        荧光笔对象.chageBackColor = False
        橡皮刷对象.chageBackColor = False
        图形对象.chageBackColor = False

        '隐藏线宽、线型、颜色、图形面板
        HidePanel()

        mIsPaint = True
        EnableImgformPaint(mIsPaint)

    End Sub
    '***********************
    Private Sub PictureBox画笔3_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox画笔3.MouseEnter
        PictureBox画笔3.BackColor = Color.LightGreen
    End Sub

    Private Sub PictureBox画笔3_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox画笔3.MouseLeave
        If 画笔对象3.chageBackColor = False Then
            PictureBox画笔3.BackColor = Color.Transparent
        End If
    End Sub

    ''' <summary>
    ''' Same exclusive selection as pen 1, applied to pen 3.
    ''' </summary>
    Private Sub PictureBox画笔3_Click(sender As Object, e As EventArgs) Handles PictureBox画笔3.Click
        PictureBox画笔3.BackColor = Color.LightGreen
        PictureBox画笔2.BackColor = Color.Transparent
        PictureBox画笔1.BackColor = Color.Transparent
        PictureBox荧光笔.BackColor = Color.Transparent
        PictureBox橡皮刷.BackColor = Color.Transparent
        PictureBox图形.BackColor = Color.Transparent
        PictureBox移动.BackColor = Color.Transparent

        画笔对象3.chageBackColor = True
        画笔对象2.chageBackColor = False
        画笔对象1.chageBackColor = False
        荧光笔对象.chageBackColor = False
        橡皮刷对象.chageBackColor = False
        图形对象.chageBackColor = False

        '隐藏线宽、线型、颜色、图形面板
        HidePanel()

        mIsPaint = True
        EnableImgformPaint(mIsPaint)

    End Sub
    '************************
    Private Sub PictureBox荧光笔_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox荧光笔.MouseEnter
        PictureBox荧光笔.BackColor = Color.LightGreen
    End Sub

    Private Sub PictureBox荧光笔_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox荧光笔.MouseLeave
        If 荧光笔对象.chageBackColor = False Then
            PictureBox荧光笔.BackColor = Color.Transparent
        End If
    End Sub

    ''' <summary>
    ''' Same exclusive selection, applied to the highlighter.
    ''' </summary>
    Private Sub PictureBox荧光笔_Click(sender As Object, e As EventArgs) Handles PictureBox荧光笔.Click
        PictureBox荧光笔.BackColor = Color.LightGreen
        PictureBox画笔3.BackColor = Color.Transparent
        PictureBox画笔2.BackColor = Color.Transparent
        PictureBox画笔1.BackColor = Color.Transparent
        PictureBox橡皮刷.BackColor = Color.Transparent
        PictureBox图形.BackColor = Color.Transparent
        PictureBox移动.BackColor = Color.Transparent

        荧光笔对象.chageBackColor = True
        画笔对象3.chageBackColor = False
        画笔对象2.chageBackColor = False
        画笔对象1.chageBackColor = False
        橡皮刷对象.chageBackColor = False
        图形对象.chageBackColor = False

        '隐藏线宽、线型、颜色、图形面板
        HidePanel()

        mIsPaint = True
        EnableImgformPaint(mIsPaint)

    End Sub
    '***************************
    Private Sub PictureBox橡皮刷_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox橡皮刷.MouseEnter
        PictureBox橡皮刷.BackColor = Color.LightGreen
    End Sub

    Private Sub PictureBox橡皮刷_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox橡皮刷.MouseLeave
        If 橡皮刷对象.chageBackColor = False Then
            PictureBox橡皮刷.BackColor = Color.Transparent
        End If
    End Sub

    ''' <summary>
    ''' Same exclusive selection, applied to the eraser. Only line width is assigned to it through
    ''' the Assign routines.
    ''' </summary>
    Private Sub PictureBox橡皮刷_Click(sender As Object, e As EventArgs) Handles PictureBox橡皮刷.Click
        PictureBox橡皮刷.BackColor = Color.LightGreen
        PictureBox画笔3.BackColor = Color.Transparent
        PictureBox画笔2.BackColor = Color.Transparent
        PictureBox画笔1.BackColor = Color.Transparent
        PictureBox荧光笔.BackColor = Color.Transparent
        PictureBox图形.BackColor = Color.Transparent
        PictureBox移动.BackColor = Color.Transparent

        橡皮刷对象.chageBackColor = True
        荧光笔对象.chageBackColor = False
        画笔对象3.chageBackColor = False
        画笔对象2.chageBackColor = False
        画笔对象1.chageBackColor = False
        图形对象.chageBackColor = False


        '隐藏线宽、线型、颜色、图形面板
        HidePanel()

        mIsPaint = True
        EnableImgformPaint(mIsPaint)

    End Sub
    '**************************
    Private Sub PictureBox图形_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox图形.MouseEnter
        PictureBox图形.BackColor = Color.LightGreen
    End Sub

    Private Sub PictureBox图形_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox图形.MouseLeave
        If 图形对象.chageBackColor = False Then
            PictureBox图形.BackColor = Color.Transparent
        End If
    End Sub

    ''' <summary>
    ''' Selects the shape tool. Unlike the pens, it opens the shape panel next to the toolbar and
    ''' marks the stored shape before turning painting on.
    ''' </summary>
    Private Sub PictureBox图形_Click(sender As Object, e As EventArgs) Handles PictureBox图形.Click
        PictureBox图形.BackColor = Color.LightGreen
        PictureBox画笔3.BackColor = Color.Transparent
        PictureBox画笔2.BackColor = Color.Transparent
        PictureBox画笔1.BackColor = Color.Transparent
        PictureBox荧光笔.BackColor = Color.Transparent
        PictureBox橡皮刷.BackColor = Color.Transparent
        PictureBox移动.BackColor = Color.Transparent

        图形对象.chageBackColor = True
        荧光笔对象.chageBackColor = False
        画笔对象3.chageBackColor = False
        画笔对象2.chageBackColor = False
        画笔对象1.chageBackColor = False
        橡皮刷对象.chageBackColor = False


        '显示并设置图形面板位置
        If (Width - Panel14.Left - Panel14.Width) < Panel图形.Width Then
            ' Reached when the space to the right of Panel14 inside the form is narrower than the
            ' panel, so the panel goes to the left with a 1-pixel gap. For example, Width 1000,
            ' Panel14.Left 900 and Panel14.Width 60 leave 40 pixels; a 120-wide panel then gets
            ' Left = 900 - 120 - 1 = 779.
            Panel图形.Top = Panel14.Top + PictureBox图形.Top
            Panel图形.Left = Panel14.Left - Panel图形.Width - 1
        Else
            ' Enough room on the right: the panel sits 1 pixel past Panel14's right edge, level
            ' with the shape button.
            Panel图形.Top = Panel14.Top + PictureBox图形.Top
            Panel图形.Left = Panel14.Left + Panel14.Width + 1
        End If
        ' The other option panels are then hidden, so only one panel is open at a time.
        Panel图形.Visible = True

        '隐藏线型、线宽、颜色、透明度面板
        Panel线型.Visible = False
        Panel线宽.Visible = False
        Panel颜色.Visible = False
        Panel透明度.Visible = False

        ' Highlights the button that matches the shape tool's current code, so reopening the panel
        ' shows the last choice.
        check_geometric(图形对象.形状)

        mIsPaint = True
        EnableImgformPaint(mIsPaint)

    End Sub

    ''' <summary>
    ''' Codes 5, 6 and 7 highlight the triangle, circle or rectangle button and clear the other two.
    ''' Any other code leaves all three highlights unchanged.
    ''' </summary>
    Private Sub check_geometric(ByVal geo As Byte)

        Select Case geo
            Case 5
                PictureBox三角.BackColor = Color.LightGreen
                PictureBox圆形.BackColor = Color.Transparent
                PictureBox矩形.BackColor = Color.Transparent
            Case 6
                PictureBox三角.BackColor = Color.Transparent
                PictureBox圆形.BackColor = Color.LightGreen
                PictureBox矩形.BackColor = Color.Transparent
            Case 7
                PictureBox三角.BackColor = Color.Transparent
                PictureBox圆形.BackColor = Color.Transparent
                PictureBox矩形.BackColor = Color.LightGreen
        End Select
    End Sub
    '****************************
    Private Sub PictureBox三角_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox三角.MouseEnter
        PictureBox三角.BackColor = Color.LightGreen
    End Sub

    ''' <summary>
    ''' Unlike the tool buttons, the shape buttons always lose their highlight on leave, even the
    ''' selected one. check_geometric restores it the next time the panel opens.
    ''' </summary>
    Private Sub PictureBox三角_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox三角.MouseLeave
        PictureBox三角.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Picks the triangle (code 5) for the shape tool. The circle and rectangle handlers below do
    ''' the same with codes 6 and 7.
    ''' </summary>
    Private Sub PictureBox三角_Click(sender As Object, e As EventArgs) Handles PictureBox三角.Click
        PictureBox三角.BackColor = Color.LightGreen
        PictureBox圆形.BackColor = Color.Transparent
        PictureBox矩形.BackColor = Color.Transparent

        图形对象.形状 = 5

        ' Closes the panel once a shape is chosen, so one click both picks the shape and returns
        ' to drawing.
        Panel图形.Visible = False

        ' Resends settings using the current mode, so the forms receive the new shape code without
        ' toggling painting.
        EnableImgformPaint(mIsPaint)
    End Sub
    '***************************
    Private Sub PictureBox圆形_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox圆形.MouseEnter
        PictureBox圆形.BackColor = Color.LightGreen
    End Sub

    Private Sub PictureBox圆形_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox圆形.MouseLeave
        PictureBox圆形.BackColor = Color.Transparent
    End Sub

    Private Sub PictureBox圆形_Click(sender As Object, e As EventArgs) Handles PictureBox圆形.Click
        PictureBox三角.BackColor = Color.Transparent
        PictureBox圆形.BackColor = Color.LightGreen
        PictureBox矩形.BackColor = Color.Transparent

        图形对象.形状 = 6

        Panel图形.Visible = False

        EnableImgformPaint(mIsPaint)
    End Sub
    '****************************
    Private Sub PictureBox矩形_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox矩形.MouseEnter
        PictureBox矩形.BackColor = Color.LightGreen
    End Sub

    Private Sub PictureBox矩形_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox矩形.MouseLeave
        PictureBox矩形.BackColor = Color.Transparent
    End Sub

    Private Sub PictureBox矩形_Click(sender As Object, e As EventArgs) Handles PictureBox矩形.Click
        PictureBox三角.BackColor = Color.Transparent
        PictureBox圆形.BackColor = Color.Transparent
        PictureBox矩形.BackColor = Color.LightGreen

        图形对象.形状 = 7

        Panel图形.Visible = False

        EnableImgformPaint(mIsPaint)
    End Sub
    '**************************************
    Private Sub PictureBox删除_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox删除.MouseEnter
        PictureBox删除.BackColor = Color.LightGreen
    End Sub

    Private Sub PictureBox删除_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox删除.MouseLeave
        PictureBox删除.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Clears every image form's drawing and replaces the three working bitmaps with new blank ones
    ''' sized to PanelCam.
    ''' </summary>
    Private Sub PictureBox删除_Click(sender As Object, e As EventArgs) Handles PictureBox删除.Click
        Dim i As Integer

        ' Blocks the UI thread for 50 ms before clearing.
        System.Threading.Thread.Sleep(50)   '延时

        HidePanel()

        ' Each form's delete runs before the bitmaps are recreated, once per screen from 0 to
        ' ScreenType - 1.
        For i = 0 To ScreenType - 1
            ImgForm(i).delete()
        Next
        ' The old bitmaps are disposed before reassignment so their GDI+ memory is released at
        ' once and not left waiting for finalization.
        If seeBmp IsNot Nothing Then
            seeBmp.Dispose()
        End If
        If bufBmp IsNot Nothing Then
            bufBmp.Dispose()
        End If
        If glitterBmp IsNot Nothing Then
            glitterBmp.Dispose()
        End If

        ' 32bppPArgb stores premultiplied alpha. A PanelCam width or height of zero makes the
        ' Bitmap constructor throw ArgumentException.
        seeBmp = New Bitmap(PanelCam.Width, PanelCam.Height, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
        bufBmp = New Bitmap(PanelCam.Width, PanelCam.Height, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
        glitterBmp = New Bitmap(PanelCam.Width, PanelCam.Height, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)

    End Sub
    '*************************************
    Private Sub PictureBox线宽_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox线宽.MouseEnter
        PictureBox线宽.BackColor = Color.LightGreen
    End Sub

    Private Sub PictureBox线宽_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox线宽.MouseLeave
        PictureBox线宽.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Opens the line width panel beside the toolbar, using the same left-or-right placement rule
    ''' as the shape panel, and hides the other option panels.
    ''' </summary>
    Private Sub PictureBox线宽_Click(sender As Object, e As EventArgs) Handles PictureBox线宽.Click

        '显示并设置线宽面板
        If (Width - Panel14.Left - Panel14.Width) < Panel线宽.Width Then
            ' The panel is raised 30 pixels above the width button, unlike the shape panel, which
            ' is aligned with its button's top.
            Panel线宽.Top = Panel14.Top + PictureBox线宽.Top - 30
            Panel线宽.Left = Panel14.Left - Panel线宽.Width - 1
        Else
            Panel线宽.Top = Panel14.Top + PictureBox线宽.Top - 30
            Panel线宽.Left = Panel14.Left + Panel14.Width + 1
        End If
        Panel线宽.Visible = True

        '隐藏线型、颜色、透明度、图形面板
        Panel线型.Visible = False
        Panel颜色.Visible = False
        Panel图形.Visible = False
        Panel透明度.Visible = False
    End Sub

    ''' <summary>
    ''' No Handles clause binds this method, so it runs only when attached with AddHandler. It takes
    ''' the width from the sender's ToString text, stores it on the selected tool, closes the panel
    ''' and resends settings to the forms.
    ''' </summary>
    Private Sub LineWidthClick(ByVal seder As Object, ByVal e As EventArgs)
        ' CByte needs text for a whole number from 0 to 255. For example "10" gives 10, while
        ' non-numeric text throws InvalidCastException and "300" throws OverflowException.
        Dim linWidth As Byte = CByte(seder.ToString)  '定义线宽
        AssignObjLinWidth(linWidth)
        Panel线宽.Visible = False
        ' Painting stays in its current enabled state; only the settings are refreshed.
        SetPainting()
    End Sub

    ''' <summary>
    ''' Marks exactly one of the six width buttons for the widths 1, 3, 5, 10, 20 and 30, in that
    ''' order. For example, w = 10 selects LineWidth4. Any other width leaves every isSelect flag as
    ''' it was.
    ''' </summary>
    Private Sub Check_Lwidth(ByVal w As Byte)
        Select Case w
            Case 1
                LineWidth1.isSelect = True
                LineWidth2.isSelect = False
                LineWidth3.isSelect = False
                LineWidth4.isSelect = False
                LineWidth5.isSelect = False
                LineWidth6.isSelect = False
            Case 3
                LineWidth1.isSelect = False
                LineWidth2.isSelect = True
                LineWidth3.isSelect = False
                LineWidth4.isSelect = False
                LineWidth5.isSelect = False
                LineWidth6.isSelect = False
            Case 5
                LineWidth1.isSelect = False
                LineWidth2.isSelect = False
                LineWidth3.isSelect = True
                LineWidth4.isSelect = False
                LineWidth5.isSelect = False
                LineWidth6.isSelect = False
            Case 10
                LineWidth1.isSelect = False
                LineWidth2.isSelect = False
                LineWidth3.isSelect = False
                LineWidth4.isSelect = True
                LineWidth5.isSelect = False
                LineWidth6.isSelect = False
            Case 20
                LineWidth1.isSelect = False
                LineWidth2.isSelect = False
                LineWidth3.isSelect = False
                LineWidth4.isSelect = False
                LineWidth5.isSelect = True
                LineWidth6.isSelect = False
            Case 30
                LineWidth1.isSelect = False
                LineWidth2.isSelect = False
                LineWidth3.isSelect = False
                LineWidth4.isSelect = False
                LineWidth5.isSelect = False
                LineWidth6.isSelect = True
        End Select
    End Sub
#End Region
End Class
