' Builds and drives the toolbar popups for line width, line type, color and transparency, and also
' handles saving the picture and reading the current tool's settings. Each popup button places its
' panel beside Panel14 and hides the other popups. Each popup's option controls are configured in
' a Paint handler, which marks the option matching the first tool object whose chageBackColor is
' set. A pick reaches the matching AssignObj method either as the clicked option's sender text or
' as the slider value, and SetPainting then runs. The transparency popup shares pColor and
' VTrackBar1.isScroll between InitTrans, the drag handlers and its Paint handler.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.Control


Partial Public Class ImageVSImage
    Inherits System.Windows.Forms.Form

#Region "初始化图形菜单"
    '显示线宽设置面板
    Private Sub showLineWidthPanel()
        ' The tools are checked in the order 画笔对象1, 画笔对象2, 画笔对象3, 荧光笔对象, 橡皮刷对象, 图形对象. The first
        ' one whose chageBackColor is set supplies the width to mark, so if two are set at once
        ' the earlier one wins.
        If 画笔对象1.chageBackColor Then

            Check_Lwidth(画笔对象1.线宽)
        ElseIf 画笔对象2.chageBackColor Then
            Check_Lwidth(画笔对象2.线宽)
        ElseIf 画笔对象3.chageBackColor Then
            Check_Lwidth(画笔对象3.线宽)
        ElseIf 荧光笔对象.chageBackColor Then
            Check_Lwidth(荧光笔对象.线宽)
        ElseIf 橡皮刷对象.chageBackColor Then
            Check_Lwidth(橡皮刷对象.线宽)
        ElseIf 图形对象.chageBackColor Then
            Check_Lwidth(图形对象.线宽)
        Else
            ' With no tool selected, width 3 is marked.
            Check_Lwidth(3)
        End If

        ' The six options get the fixed widths 1, 3, 5, 10, 20 and 30, and each is redrawn with
        ' NormalRefresh after its width is set. ClickEvent is a plain assignment, so repeated
        ' calls replace the callback instead of adding another.
        Me.LineWidth1.LinWidth = 1
        Me.LineWidth1.NormalRefresh()
        Me.LineWidth1.ClickEvent = AddressOf LineWidthClick
        ' This method runs on every paint, and RemoveHandler does nothing for a delegate that is
        ' not attached. Removing before adding therefore keeps exactly one MouseEnter and one
        ' MouseLeave subscription per control. Without the removal, each repaint would add one
        ' more call to Panel14_MouseEnter and Panel14_MouseLeave. The same pattern repeats for
        ' every option control below.
        RemoveHandler LineWidth1.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler LineWidth1.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler LineWidth1.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler LineWidth1.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
        Me.LineWidth2.LinWidth = 3
        Me.LineWidth2.NormalRefresh()
        Me.LineWidth2.ClickEvent = AddressOf LineWidthClick
        RemoveHandler LineWidth2.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler LineWidth2.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler LineWidth2.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler LineWidth2.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
        Me.LineWidth3.LinWidth = 5
        Me.LineWidth3.NormalRefresh()
        Me.LineWidth3.ClickEvent = AddressOf LineWidthClick
        RemoveHandler LineWidth3.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler LineWidth3.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler LineWidth3.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler LineWidth3.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
        Me.LineWidth4.LinWidth = 10
        Me.LineWidth4.NormalRefresh()
        Me.LineWidth4.ClickEvent = AddressOf LineWidthClick
        RemoveHandler LineWidth4.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler LineWidth4.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler LineWidth4.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler LineWidth4.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
        Me.LineWidth5.LinWidth = 20
        Me.LineWidth5.NormalRefresh()
        Me.LineWidth5.ClickEvent = AddressOf LineWidthClick
        RemoveHandler LineWidth5.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler LineWidth5.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler LineWidth5.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler LineWidth5.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
        Me.LineWidth6.LinWidth = 30
        Me.LineWidth6.NormalRefresh()
        Me.LineWidth6.ClickEvent = AddressOf LineWidthClick
        RemoveHandler LineWidth6.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler LineWidth6.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler LineWidth6.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler LineWidth6.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
    End Sub
    ''' <summary>
    ''' The option marks are rebuilt each time Panel线宽 paints, so the marked width follows whichever
    ''' tool is selected when the popup is drawn.
    ''' </summary>
    Private Sub Panel线宽_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel线宽.Paint
        showLineWidthPanel()
    End Sub
    ''' <summary>
    ''' Hover highlight; the MouseLeave handler restores a transparent background.
    ''' </summary>
    Private Sub PictureBox线型_MouseEnter(sender As Object, e As System.EventArgs) Handles PictureBox线型.MouseEnter
        Me.PictureBox线型.BackColor = Color.LightGreen
    End Sub
    Private Sub PictureBox线型_MouseLeave(sender As Object, e As System.EventArgs) Handles PictureBox线型.MouseLeave
        Me.PictureBox线型.BackColor = Color.Transparent
    End Sub

    Private Sub PictureBox线型_Click(sender As Object, e As System.EventArgs) Handles PictureBox线型.Click
        ' The popup opens to the right of Panel14 unless the gap between Panel14's right edge and
        ' the form's width is narrower than the popup; in that case it opens to the left with a
        ' 1-pixel gap. Example: form width 1000, Panel14.Left 900 and Panel14.Width 60 leave 40,
        ' so a 200-wide popup goes to Left 900 - 200 - 1 = 699. Top is the same in both branches:
        ' Panel14.Top plus the button's Top, raised by 30.
        If (Me.Width - Me.Panel14.Left - Me.Panel14.Width) < Me.Panel线型.Width Then
            Me.Panel线型.Top = Me.Panel14.Top + Me.PictureBox线型.Top - 30
            Me.Panel线型.Left = Me.Panel14.Left - Me.Panel线型.Width - 1
        Else
            Me.Panel线型.Top = Me.Panel14.Top + Me.PictureBox线型.Top - 30
            Me.Panel线型.Left = Me.Panel14.Left + Me.Panel14.Width + 1
        End If
        ' Only one popup is visible at a time: showing this one hides the width, color, shape and
        ' transparency popups.
        Me.Panel线型.Visible = True
        Me.Panel线宽.Visible = False
        Me.Panel颜色.Visible = False
        Me.Panel图形.Visible = False
        Me.Panel透明度.Visible = False

    End Sub

    '线型点击事件函数
    Private Sub LineTypeClick(ByVal seder As System.Object, ByVal e As System.EventArgs)
        ' The sender's ToString text is converted implicitly to Byte, so it must be a number from
        ' 0 to 255, or the conversion throws. The value goes to AssignObjLinType, the popup
        ' closes, and SetPainting runs only after the new type is assigned.
        Dim lintype As Byte = seder.ToString()
        Me.AssignObjLinType(lintype)
        Me.Panel线型.Visible = False
        Me.SetPainting()

    End Sub

    ''' <summary>
    ''' Types 1 to 4 mark exactly one of LineType1 to LineType4. Any other value matches no Case and
    ''' leaves the previous marks unchanged.
    ''' </summary>
    Private Sub Check_Ltype(ByVal type As Byte)
        Select Case type
            Case 1
                Me.LineType1.isSelect = True
                Me.LineType2.isSelect = False
                Me.LineType3.isSelect = False
                Me.LineType4.isSelect = False
            Case 2
                Me.LineType1.isSelect = False
                Me.LineType2.isSelect = True
                Me.LineType3.isSelect = False
                Me.LineType4.isSelect = False
            Case 3
                Me.LineType1.isSelect = False
                Me.LineType2.isSelect = False
                Me.LineType3.isSelect = True
                Me.LineType4.isSelect = False
            Case 4
                Me.LineType1.isSelect = False
                Me.LineType2.isSelect = False
                Me.LineType3.isSelect = False
                Me.LineType4.isSelect = True
        End Select
    End Sub

    '显示线型设置面板
    Private Sub showLineTypePanel()
        ' Only the three 画笔对象 are consulted here. For 荧光笔对象, 橡皮刷对象, 图形对象 or no selection, type 1
        ' is marked.
        If 画笔对象1.chageBackColor Then
            Check_Ltype(画笔对象1.线型)
        ElseIf 画笔对象2.chageBackColor Then
            Check_Ltype(画笔对象2.线型)
        ElseIf 画笔对象3.chageBackColor Then
            Check_Ltype(画笔对象3.线型)
        Else
            Check_Ltype(1)
        End If
        ' Codes 1 to 4 are tied to the labels shown on each option. These codes must stay in step
        ' with the Case values in Check_Ltype, or the marked option will not match the tool's 线型.
        Me.LineType1.LinType = 1
        Me.LineType1.mStr = "直线"
        Me.LineType1.NormalRefresh()
        Me.LineType1.ClickEvent = AddressOf LineTypeClick
        RemoveHandler LineType1.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler LineType1.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler LineType1.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler LineType1.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
        Me.LineType2.LinType = 2
        Me.LineType2.mStr = "虚线"
        Me.LineType2.NormalRefresh()
        Me.LineType2.ClickEvent = AddressOf LineTypeClick
        RemoveHandler LineType2.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler LineType2.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler LineType2.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler LineType2.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
        Me.LineType3.LinType = 3
        Me.LineType3.mStr = "箭头"
        Me.LineType3.NormalRefresh()
        Me.LineType3.ClickEvent = AddressOf LineTypeClick
        RemoveHandler LineType3.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler LineType3.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler LineType3.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler LineType3.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
        Me.LineType4.LinType = 4
        Me.LineType4.mStr = "任意线"
        Me.LineType4.NormalRefresh()
        Me.LineType4.ClickEvent = AddressOf LineTypeClick
        RemoveHandler LineType4.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler LineType4.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler LineType4.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler LineType4.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
    End Sub
    ''' <summary>
    ''' These options are rebuilt whenever the PictureBox线型 button repaints, not when Panel线型
    ''' paints.
    ''' </summary>
    Private Sub PictureBox线型_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PictureBox线型.Paint
        showLineTypePanel()
    End Sub

    Private Sub PictureBox颜色_MouseEnter(sender As Object, e As System.EventArgs) Handles PictureBox颜色.MouseEnter
        Me.PictureBox颜色.BackColor = Color.LightGreen
    End Sub

    Private Sub PictureBox颜色_MouseLeave(sender As Object, e As System.EventArgs) Handles PictureBox颜色.MouseLeave
        Me.PictureBox颜色.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Uses the same left-or-right placement rule as the line-type popup, with the panel raised 30
    ''' above the button's offset.
    ''' </summary>
    Private Sub PictureBox颜色_Click(sender As Object, e As System.EventArgs) Handles PictureBox颜色.Click
        If (Me.Width - Me.Panel14.Left - Me.Panel14.Width) < Me.Panel颜色.Width Then
            Me.Panel颜色.Top = Me.Panel14.Top + Me.PictureBox颜色.Top - 30
            Me.Panel颜色.Left = Me.Panel14.Left - Me.Panel颜色.Width - 1
        Else
            Me.Panel颜色.Top = Me.Panel14.Top + Me.PictureBox颜色.Top - 30
            Me.Panel颜色.Left = Me.Panel14.Left + Me.Panel14.Width + 1
        End If
        Me.Panel颜色.Visible = True
        Me.Panel线型.Visible = False
        Me.Panel线宽.Visible = False
        Me.Panel图形.Visible = False
        Me.Panel透明度.Visible = False
    End Sub
    '颜色点击函数
    Private Sub ColorClick(ByVal seder As System.Object, ByVal e As System.EventArgs)
        ' The sender's text is passed to AssignObjColor as one of the eight name strings used by
        ' the swatches. The popup is then hidden, and SetPainting runs after the color is
        ' assigned.
        Dim colstr As String = seder.ToString()
        Me.AssignObjColor(colstr)
        Me.Panel颜色.Visible = False
        Me.SetPainting()
    End Sub

    ''' <summary>
    ''' Names outside the eight Case labels leave every swatch's mark unchanged. getColorName
    ''' returns only one of these eight, so calls routed through it always mark one swatch.
    ''' </summary>
    Private Sub Check_Color(ByVal colstr As String)
        Select Case colstr
            Case "白色"
                Me.MColor1.isSelect = True
                Me.MColor2.isSelect = False
                Me.MColor3.isSelect = False
                Me.MColor4.isSelect = False
                Me.MColor5.isSelect = False
                Me.MColor6.isSelect = False
                Me.MColor7.isSelect = False
                Me.MColor8.isSelect = False
            Case "黄色"
                Me.MColor1.isSelect = False
                Me.MColor2.isSelect = True
                Me.MColor3.isSelect = False
                Me.MColor4.isSelect = False
                Me.MColor5.isSelect = False
                Me.MColor6.isSelect = False
                Me.MColor7.isSelect = False
                Me.MColor8.isSelect = False
            Case "洋红"
                Me.MColor1.isSelect = False
                Me.MColor2.isSelect = False
                Me.MColor3.isSelect = True
                Me.MColor4.isSelect = False
                Me.MColor5.isSelect = False
                Me.MColor6.isSelect = False
                Me.MColor7.isSelect = False
                Me.MColor8.isSelect = False
            Case "青色"
                Me.MColor1.isSelect = False
                Me.MColor2.isSelect = False
                Me.MColor3.isSelect = False
                Me.MColor4.isSelect = True
                Me.MColor5.isSelect = False
                Me.MColor6.isSelect = False
                Me.MColor7.isSelect = False
                Me.MColor8.isSelect = False
            Case "蓝色"
                Me.MColor1.isSelect = False
                Me.MColor2.isSelect = False
                Me.MColor3.isSelect = False
                Me.MColor4.isSelect = False
                Me.MColor5.isSelect = True
                Me.MColor6.isSelect = False
                Me.MColor7.isSelect = False
                Me.MColor8.isSelect = False
            Case "绿色"
                Me.MColor1.isSelect = False
                Me.MColor2.isSelect = False
                Me.MColor3.isSelect = False
                Me.MColor4.isSelect = False
                Me.MColor5.isSelect = False
                Me.MColor6.isSelect = True
                Me.MColor7.isSelect = False
                Me.MColor8.isSelect = False
            Case "红色"
                Me.MColor1.isSelect = False
                Me.MColor2.isSelect = False
                Me.MColor3.isSelect = False
                Me.MColor4.isSelect = False
                Me.MColor5.isSelect = False
                Me.MColor6.isSelect = False
                Me.MColor7.isSelect = True
                Me.MColor8.isSelect = False
            Case "黑色"
                Me.MColor1.isSelect = False
                Me.MColor2.isSelect = False
                Me.MColor3.isSelect = False
                Me.MColor4.isSelect = False
                Me.MColor5.isSelect = False
                Me.MColor6.isSelect = False
                Me.MColor7.isSelect = False
                Me.MColor8.isSelect = True
        End Select
    End Sub

    ''' <summary>
    ''' Maps a color back to a swatch name and defaults to 黑色. Select Case uses Color equality,
    ''' which also compares named-color state. A Color.FromArgb value with the same channels as
    ''' Color.Red therefore does not match and falls back to 黑色. Note that 绿色 corresponds to
    ''' Color.LightGreen.
    ''' </summary>
    Private Function getColorName(ByVal xColor As Color) As String
        Dim colstr As String = "黑色"
        Select Case xColor
            Case Color.White
                colstr = "白色"
            Case Color.Yellow
                colstr = "黄色"
            Case Color.Magenta
                colstr = "洋红"
            Case Color.Cyan
                colstr = "青色"
            Case Color.Blue
                colstr = "蓝色"
            Case Color.LightGreen
                colstr = "绿色"
            Case Color.Red
                colstr = "红色"
            Case Color.Black
                colstr = "黑色"
        End Select
        Return colstr
    End Function
    '显示颜色设置面板
    Private Sub showColorPanel()
        ' Uses the same priority chain as the width panel but skips 橡皮刷对象. With that tool
        ' selected, or with nothing selected, black is marked.
        If 画笔对象1.chageBackColor Then
            Check_Color(getColorName(画笔对象1.颜色))
        ElseIf 画笔对象2.chageBackColor Then
            Check_Color(getColorName(画笔对象2.颜色))
        ElseIf 画笔对象3.chageBackColor Then
            Check_Color(getColorName(画笔对象3.颜色))
        ElseIf 荧光笔对象.chageBackColor Then
            Check_Color(getColorName(荧光笔对象.颜色))
        ElseIf 图形对象.chageBackColor Then
            Check_Color(getColorName(图形对象.颜色))
        Else
            Check_Color(getColorName(Color.Black))
        End If
        ' Each swatch's myColor must be spelled exactly like the Case labels in Check_Color and
        ' the results of getColorName. A swatch whose name differs would never be marked.
        Me.MColor1.myColor = "白色"
        Me.MColor1.NormalRefresh()
        Me.MColor1.ClickEvent = AddressOf ColorClick
        RemoveHandler MColor1.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler MColor1.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler MColor1.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler MColor1.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
        Me.MColor2.myColor = "黄色"
        Me.MColor2.NormalRefresh()
        Me.MColor2.ClickEvent = AddressOf ColorClick
        RemoveHandler MColor2.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler MColor2.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler MColor2.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler MColor2.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
        Me.MColor3.myColor = "洋红"
        Me.MColor3.NormalRefresh()
        Me.MColor3.ClickEvent = AddressOf ColorClick
        RemoveHandler MColor3.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler MColor3.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler MColor3.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler MColor3.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
        Me.MColor4.myColor = "青色"
        Me.MColor4.NormalRefresh()
        Me.MColor4.ClickEvent = AddressOf ColorClick
        RemoveHandler MColor4.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler MColor4.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler MColor4.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler MColor4.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
        Me.MColor5.myColor = "蓝色"
        Me.MColor5.NormalRefresh()
        Me.MColor5.ClickEvent = AddressOf ColorClick
        RemoveHandler MColor5.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler MColor5.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler MColor5.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler MColor5.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
        Me.MColor6.myColor = "绿色"
        Me.MColor6.NormalRefresh()
        Me.MColor6.ClickEvent = AddressOf ColorClick
        RemoveHandler MColor6.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler MColor6.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler MColor6.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler MColor6.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
        Me.MColor7.myColor = "红色"
        Me.MColor7.NormalRefresh()
        Me.MColor7.ClickEvent = AddressOf ColorClick
        RemoveHandler MColor7.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler MColor7.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler MColor7.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler MColor7.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
        Me.MColor8.myColor = "黑色"
        Me.MColor8.NormalRefresh()
        Me.MColor8.ClickEvent = AddressOf ColorClick
        RemoveHandler MColor8.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler MColor8.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler MColor8.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler MColor8.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面
    End Sub

    ''' <summary>
    ''' The swatch marks are recomputed on every paint of Panel颜色.
    ''' </summary>
    Private Sub Panel颜色_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel颜色.Paint
        showColorPanel()
    End Sub


    Private Sub PictureBox透明度_MouseEnter(sender As Object, e As System.EventArgs) Handles PictureBox透明度.MouseEnter
        Me.PictureBox透明度.BackColor = Color.LightGreen
    End Sub

    Private Sub PictureBox透明度_MouseLeave(sender As Object, e As System.EventArgs) Handles PictureBox透明度.MouseLeave
        Me.PictureBox透明度.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' InitTrans runs before the popup is placed and shown, so the slider, preview and percentage
    ''' already reflect the selected tool.
    ''' </summary>
    Private Sub PictureBox透明度_Click(sender As Object, e As System.EventArgs) Handles PictureBox透明度.Click
        Me.InitTrans()
        If (Me.Width - Me.Panel14.Left - Me.Panel14.Width) < Me.Panel透明度.Width Then
            Me.Panel透明度.Top = Me.Panel14.Top + Me.PictureBox透明度.Top - 30
            Me.Panel透明度.Left = Me.Panel14.Left - Me.Panel透明度.Width - 1
        Else
            Me.Panel透明度.Top = Me.Panel14.Top + Me.PictureBox透明度.Top - 30
            Me.Panel透明度.Left = Me.Panel14.Left + Me.Panel14.Width + 1
        End If
        Me.Panel透明度.Visible = True
        Me.Panel线型.Visible = False
        Me.Panel线宽.Visible = False
        Me.Panel颜色.Visible = False
        Me.Panel图形.Visible = False
    End Sub

    ''' <summary>
    ''' The slider range is fixed at 0 to 100. The percentage and alpha math elsewhere divides by
    ''' maxValue - minValue, which is 100 here.
    ''' </summary>
    Private Sub InitTrans()
        Me.VTrackBar1.Refresh()
        Me.VTrackBar1.minValue = 0
        Me.VTrackBar1.maxValue = 100
        RemoveHandler VTrackBar1.MouseEnter, AddressOf Panel14_MouseEnter
        RemoveHandler VTrackBar1.MouseLeave, AddressOf Panel14_MouseLeave
        AddHandler VTrackBar1.MouseEnter, AddressOf Panel14_MouseEnter  '非透明界面
        AddHandler VTrackBar1.MouseLeave, AddressOf Panel14_MouseLeave  '非透明界面

        ' pColor keeps the selected tool's base color, so slider drags can recolor the preview
        ' without consulting the tools again. For every tool the same steps follow: preview color,
        ' percentage label and slider position.
        If 画笔对象1.chageBackColor Then
            pColor = 画笔对象1.颜色
            ' Scales 透明度 from 0–100 to an alpha of 0–255. For example, 50 gives 127.5, which CInt
            ' rounds to even, 128. Color.FromArgb throws for an alpha outside 0 to 255, so 透明度
            ' must stay between 0 and 100.
            Dim alpha As Integer = CInt(255 * 画笔对象1.透明度 / 100)
            Dim strCol As Color = Color.FromArgb(alpha, 画笔对象1.颜色)
            Me.Panel_Tran.BackColor = strCol
            Me.Label_Tran.Text = 画笔对象1.透明度 & "%"
            Me.VTrackBar1.setValue(画笔对象1.透明度)
        ElseIf 画笔对象2.chageBackColor Then
            pColor = 画笔对象2.颜色
            Dim alpha As Integer = CInt(255 * 画笔对象2.透明度 / 100)
            Dim strCol As Color = Color.FromArgb(alpha, 画笔对象2.颜色)
            Me.Panel_Tran.BackColor = strCol
            Me.Label_Tran.Text = 画笔对象2.透明度 & "%"
            Me.VTrackBar1.setValue(画笔对象2.透明度)
        ElseIf 画笔对象3.chageBackColor Then
            pColor = 画笔对象3.颜色
            Dim alpha As Integer = CInt(255 * 画笔对象3.透明度 / 100)
            Dim strCol As Color = Color.FromArgb(alpha, 画笔对象3.颜色)
            Me.Panel_Tran.BackColor = strCol
            Me.Label_Tran.Text = 画笔对象3.透明度 & "%"
            Me.VTrackBar1.setValue(画笔对象3.透明度)
        ElseIf 荧光笔对象.chageBackColor Then
            pColor = 荧光笔对象.颜色
            Dim alpha As Integer = CInt(255 * 荧光笔对象.透明度 / 100)
            Dim strCol As Color = Color.FromArgb(alpha, 荧光笔对象.颜色)
            Me.Panel_Tran.BackColor = strCol
            Me.Label_Tran.Text = 荧光笔对象.透明度 & "%"
            Me.VTrackBar1.setValue(荧光笔对象.透明度)
        ElseIf 图形对象.chageBackColor Then
            pColor = 图形对象.颜色
            Dim alpha As Integer = CInt(255 * 图形对象.透明度 / 100)
            Dim strCol As Color = Color.FromArgb(alpha, 图形对象.颜色)
            Me.Panel_Tran.BackColor = strCol
            Me.Label_Tran.Text = 图形对象.透明度 & "%"
            Me.VTrackBar1.setValue(图形对象.透明度)
        Else
            ' With no tool selected, the preview shows opaque black at 100%.
            pColor = Color.Black
            Dim alpha As Integer = 255
            Dim strCol As Color = Color.FromArgb(alpha, Color.Black)
            Me.Panel_Tran.BackColor = strCol
            Me.Label_Tran.Text = 100 & "%"
            Me.VTrackBar1.setValue(100)
        End If

    End Sub


    ''' <summary>
    ''' The preview updates only while the left button is held and isScroll is set. Nothing is
    ''' committed to a tool until MouseUp.
    ''' </summary>
    Private Sub VTrackBar1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles VTrackBar1.MouseMove

        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Me.VTrackBar1.isScroll = True Then
                ' The Double quotient is converted to Integer on assignment. For a slider value of
                ' 40, alpha = 255 * 40 / 100 = 102 and the label reads 40%.
                Dim alpha As Integer = 255 * Me.VTrackBar1.value / (Me.VTrackBar1.maxValue - Me.VTrackBar1.minValue)
                Dim strCol As Color = Color.FromArgb(alpha, Me.pColor)
                Me.Panel_Tran.BackColor = strCol
                Me.Label_Tran.Text = CInt(Me.VTrackBar1.value / (Me.VTrackBar1.maxValue - Me.VTrackBar1.minValue) * 100) & "%"
            End If
        End If
    End Sub

    ''' <summary>
    ''' isScroll is cleared before committing, so later Panel透明度 paints go back through InitTrans.
    ''' The slider value is passed to AssignObjTransp, and SetPainting runs only after that.
    ''' </summary>
    Private Sub VTrackBar1_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles VTrackBar1.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Me.VTrackBar1.isScroll = True Then
                Me.VTrackBar1.isScroll = False
                Me.AssignObjTransp(Me.VTrackBar1.value)
                Me.SetPainting()
            End If
        End If
    End Sub

    '显示透明度设置面板
    Private Sub Panel透明度_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel透明度.Paint
        ' During a drag InitTrans is skipped, because it would reset the slider to the tool's
        ' stored 透明度 and undo the drag. In both cases, the preview and label are then recomputed
        ' from the slider's current value.
        If Me.VTrackBar1.isScroll = False Then
            Me.InitTrans()
        End If
        Dim alpha As Integer = 255 * Me.VTrackBar1.value / (Me.VTrackBar1.maxValue - Me.VTrackBar1.minValue)
        Dim strCol As Color = Color.FromArgb(alpha, Me.pColor)
        Me.Panel_Tran.BackColor = strCol
        Me.Label_Tran.Text = CInt(Me.VTrackBar1.value / (Me.VTrackBar1.maxValue - Me.VTrackBar1.minValue) * 100) & "%"
    End Sub
#End Region


    ''' <summary>
    ''' Hover highlight for the save button; MouseLeave restores transparency.
    ''' </summary>
    Private Sub PictureBox保存_MouseEnter(sender As Object, e As System.EventArgs) Handles PictureBox保存.MouseEnter
        Me.PictureBox保存.BackColor = Color.LightGreen
    End Sub
    Private Sub PictureBox保存_MouseLeave(sender As Object, e As System.EventArgs) Handles PictureBox保存.MouseLeave
        Me.PictureBox保存.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' HidePanel and JiePing run before BackBmp is written.
    ''' </summary>
    Private Sub PictureBox保存_Click(sender As Object, e As System.EventArgs) Handles PictureBox保存.Click
        Me.HidePanel()
        Me.JiePing()
        ' The file name comes from the local time to the second, as Pic_yyyyMMddHHmmss.jpg, so two
        ' saves within the same second produce the same path.
        Dim picName As String = "Pic_" & Format(Now(), "yyyyMMddHHmmss") & ".jpg"
        tipsPath = SavePath & "\" & picName
        ' Mono's GDI+ takes "\" as part of the file name; on Windows the Replace changes nothing.
        BackBmp.Save(tipsPath.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ' tipsPath is assigned before SaveTips is shown.
        My.Forms.SaveTips.Show()
    End Sub

    ''' <summary>
    ''' Uses the same priority chain as the width panel, including 橡皮刷对象. It returns the first
    ''' selected tool's 形状 and, as a side effect, copies its 线宽, 颜色 and 透明度 into the form's fields
    ''' of the same names. With no tool selected, it returns 0, the default of a Byte result, and
    ''' those fields keep their previous values.
    ''' </summary>
    Private Function CheckShape() As Byte
        If 画笔对象1.chageBackColor Then
            CheckShape = 画笔对象1.形状
            线宽 = 画笔对象1.线宽
            颜色 = 画笔对象1.颜色
            透明度 = 画笔对象1.透明度
        ElseIf 画笔对象2.chageBackColor Then
            CheckShape = 画笔对象2.形状
            线宽 = 画笔对象2.线宽
            颜色 = 画笔对象2.颜色
            透明度 = 画笔对象2.透明度
        ElseIf 画笔对象3.chageBackColor Then
            CheckShape = 画笔对象3.形状
            线宽 = 画笔对象3.线宽
            颜色 = 画笔对象3.颜色
            透明度 = 画笔对象3.透明度
        ElseIf 荧光笔对象.chageBackColor Then
            CheckShape = 荧光笔对象.形状
            线宽 = 荧光笔对象.线宽
            颜色 = 荧光笔对象.颜色
            透明度 = 荧光笔对象.透明度
        ElseIf 橡皮刷对象.chageBackColor Then
            CheckShape = 橡皮刷对象.形状
            线宽 = 橡皮刷对象.线宽
            颜色 = 橡皮刷对象.颜色
            透明度 = 橡皮刷对象.透明度
        ElseIf 图形对象.chageBackColor Then
            CheckShape = 图形对象.形状
            线宽 = 图形对象.线宽
            颜色 = 图形对象.颜色
            透明度 = 图形对象.透明度
        End If
    End Function

End Class
