Imports System.Drawing.Drawing2D

Namespace Global.LineType

    ''' <summary>
    ''' A swatch of the line-type popup: LinType 1 straight, 2 dashed, 3 arrow, 4 freehand, with its
    ''' name mStr beside the sample. It frames itself when isSelect, and on a click calls ClickEvent
    ''' with the type number as the sender's text.
    ''' </summary>
    Public Class LineType
        Inherits System.Windows.Forms.UserControl

        Public LinType As Integer = 1
        Public mStr As String = ""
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
            If ClickEvent IsNot Nothing Then ClickEvent(LinType.ToString(), e)
        End Sub

        ' The background is cleared here rather than painted through the parent, whose Paint
        ' handler refreshes these swatches again.
        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            e.Graphics.Clear(If(Parent IsNot Nothing, Parent.BackColor, SystemColors.Control))
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim w As Integer = Math.Min(Me.Width - 8, 50), y As Integer = Me.Height \ 2
            Using pen As New Pen(Color.Black, 2)
                Select Case LinType
                    Case 2
                        pen.DashStyle = DashStyle.Dash
                    Case 3
                        pen.CustomEndCap = New AdjustableArrowCap(4, 4)
                End Select
                If LinType = 4 Then
                    g.DrawBezier(pen, 4, y, 4 + w \ 3, y - 8, 4 + w * 2 \ 3, y + 8, 4 + w, y)
                Else
                    g.DrawLine(pen, 4, y, 4 + w, y)
                End If
            End Using
            TextRenderer.DrawText(g, mStr, Me.Font, New Point(w + 10, y - Me.Font.Height \ 2), Color.Black)
            If isSelect Then
                Using pen As New Pen(Color.Green, 2)
                    g.DrawRectangle(pen, 1, 1, Me.Width - 2, Me.Height - 2)
                End Using
            End If
        End Sub
    End Class

End Namespace
