Namespace Global.mColor

    ''' <summary>
    ''' A colour swatch of the colour popup. myColor is one of the form's eight colour names; the
    ''' swatch fills itself with that colour, frames itself when isSelect, and on a click calls
    ''' ClickEvent with the name as the sender's text.
    ''' </summary>
    Public Class mColor
        Inherits System.Windows.Forms.UserControl

        Public myColor As String = "黑色"
        Public isSelect As Boolean
        Public ClickEvent As EventHandler

        Public Sub New()
            Me.DoubleBuffered = True
        End Sub

        '与窗体 AssignObjColor 相同的颜色
        Private Function 颜色() As Color
            Select Case myColor
                Case "白色" : Return Color.White
                Case "黄色" : Return Color.Yellow
                Case "洋红" : Return Color.Magenta
                Case "青色" : Return Color.Cyan
                Case "蓝色" : Return Color.Blue
                Case "绿色" : Return Color.LightGreen
                Case "红色" : Return Color.Red
                Case Else : Return Color.Black
            End Select
        End Function

        Public Sub NormalRefresh()
            Invalidate()
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            If ClickEvent IsNot Nothing Then ClickEvent(myColor, e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using b As New SolidBrush(颜色())
                e.Graphics.FillRectangle(b, 3, 3, Me.Width - 6, Me.Height - 6)
            End Using
            Using pen As New Pen(If(isSelect, Color.Green, Color.Gray), If(isSelect, 3, 1))
                e.Graphics.DrawRectangle(pen, 1, 1, Me.Width - 3, Me.Height - 3)
            End Using
        End Sub
    End Class

End Namespace
