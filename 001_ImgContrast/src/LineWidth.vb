Namespace Global.LineWidth

    ''' <summary>
    ''' A swatch of the line-width popup: draws a line LinWidth pixels thick, frames itself when
    ''' isSelect, and on a click calls ClickEvent with the width as the sender's text.
    ''' </summary>
    Public Class LineWidth
        Inherits System.Windows.Forms.UserControl

        Public LinWidth As Integer = 1
        Public isSelect As Boolean
        Public ClickEvent As EventHandler

        Public Sub New()
            Me.DoubleBuffered = True
        End Sub

        Public Sub NormalRefresh()
            Invalidate()
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            If ClickEvent IsNot Nothing Then ClickEvent(LinWidth.ToString(), e)
        End Sub

        ' The background is cleared here rather than painted through the parent, whose Paint
        ' handler refreshes these swatches again.
        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            e.Graphics.Clear(If(Parent IsNot Nothing, Parent.BackColor, SystemColors.Control))
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim y As Integer = Me.Height \ 2
            Using pen As New Pen(Color.Black, Math.Min(LinWidth, Math.Max(Me.Height - 4, 1)))
                e.Graphics.DrawLine(pen, 6, y, Me.Width - 6, y)
            End Using
            If isSelect Then
                Using pen As New Pen(Color.Green, 2)
                    e.Graphics.DrawRectangle(pen, 1, 1, Me.Width - 2, Me.Height - 2)
                End Using
            End If
        End Sub
    End Class

End Namespace
