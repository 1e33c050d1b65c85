Namespace Global.mTrack

    ''' <summary>
    ''' A vertical track bar, maxValue at the top. Pressing the left button on it sets isScroll
    ''' and moves the thumb to the pointer; while the button is held the thumb follows the pointer
    ''' and value is updated before MouseMove is raised. The owner clears isScroll.
    ''' </summary>
    Public Class vTrackBar
        Inherits System.Windows.Forms.UserControl

        Public minValue As Integer = 0
        Public maxValue As Integer = 100
        Public value As Integer = 0
        Public isScroll As Boolean

        Private Const 滑块高 As Integer = 10

        Public Sub New()
            Me.DoubleBuffered = True
        End Sub

        Public Sub setValue(ByVal v As Integer)
            value = Math.Max(minValue, Math.Min(maxValue, v))
            Invalidate()
        End Sub

        Private Sub 跟随(ByVal y As Integer)
            Dim h As Integer = Math.Max(Me.Height - 滑块高, 1)
            setValue(CInt(maxValue - (y - 滑块高 / 2) / h * (maxValue - minValue)))
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then
                isScroll = True
                跟随(e.Y)
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If isScroll And e.Button = MouseButtons.Left Then 跟随(e.Y)
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim x As Integer = Me.Width \ 2
            Using pen As New Pen(Color.Gray, 3)
                e.Graphics.DrawLine(pen, x, 滑块高 \ 2, x, Me.Height - 滑块高 \ 2)
            End Using
            Dim range As Integer = Math.Max(maxValue - minValue, 1)
            Dim top As Integer = CInt((maxValue - value) / range * (Me.Height - 滑块高))
            e.Graphics.FillRectangle(Brushes.SteelBlue, 2, top, Me.Width - 4, 滑块高)
        End Sub
    End Class

End Namespace
