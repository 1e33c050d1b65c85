Imports System.Drawing.Drawing2D
Imports System.IO

Namespace Global.imageVSform

    ''' <summary>
    ''' One image pane of ImageVSImage (imageVSform00 to imageVSform63). It shows a picture, zooms,
    ''' rotates, pans, steps through the picture's folder and draws on the picture with the form's
    ''' pen settings. The form is told of clicks, opened pictures and linked moves through the three
    ''' EventHandler fields; the sender's text carries the pane index or "dx*dy".
    ''' </summary>
    Public Class imageVSform
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Sent as the sender's text, through ToString, on ClickEvent and OpenImgEvent, so the
        ''' handler can tell which pane raised them.
        ''' </summary>
        Public ID As Integer
        Public ClickEvent As EventHandler
        Public OpenImgEvent As EventHandler
        ''' <summary>
        ''' Raised from OnMouseMove instead of panning when isLinkage is set, with the sender's text
        ''' "dx*dy" such as "5*-3". In that case this pane moves only if the handler calls its
        ''' Linkage.
        ''' </summary>
        Public LinksgeEvent As EventHandler

        ''' <summary>
        ''' Compared against Path.GetExtension after ToLower, so every entry must be lower-case and
        ''' start with a dot.
        ''' </summary>
        Private Shared ReadOnly 图片类型() As String = {".jpg", ".jpeg", ".bmp", ".png", ".gif", ".tif", ".tiff"}

        ''' <summary>
        ''' 图片 and 画布 always have the same pixel size: both are made from 图片, rotated together and
        ''' drawn into one rectangle. This keeps marks aligned with the picture.
        ''' </summary>
        Private 图片 As Bitmap            '显示的图片（已旋转）
        Private 画布 As Bitmap            '绘画层，与图片同大小
        Private 文件路径 As String = ""
        ''' <summary>
        ''' 比例 is control pixels per image pixel, and 偏移 is in control pixels. A control point p
        ''' maps to the image point (p − 偏移) / 比例.
        ''' </summary>
        Private 比例 As Double = 1
        Private 偏移 As PointF            '图片左上角在控件中的位置

        Private isSelect As Boolean
        Private isLinkage As Boolean
        Private isPaint As Boolean
        Private 形状 As Byte = 1
        Private 线宽 As Byte = 3
        Private 颜色 As Color = Color.Red
        Private 透明度 As Integer = 100

        ''' <summary>
        ''' Set only by a left-button press and cleared on every mouse-up. It gates both drawing and
        ''' panning.
        ''' </summary>
        Private 按下 As Boolean
        Private 上次坐标 As Point
        Private 起点 As PointF
        Private 终点 As PointF
        ''' <summary>
        ''' Holds the freehand and highlighter stroke in image coordinates. It is reset at the start
        ''' and at the end of each stroke.
        ''' </summary>
        Private 路径 As New GraphicsPath

        Public Sub New()
            Me.DoubleBuffered = True
            Me.BackColor = Color.FromArgb(64, 64, 64)
            Me.AllowDrop = True
        End Sub

#Region "图片"
        Public Sub OpenImage()
            Using dlg As New OpenFileDialog()
                dlg.Filter = "Images|*.jpg;*.jpeg;*.bmp;*.png;*.gif;*.tif;*.tiff|All|*.*"
                If dlg.ShowDialog() = DialogResult.OK Then
                    LoadFile(dlg.FileName)
                End If
            End Using
        End Sub

        ''' <summary>
        ''' The file is copied into memory so it is not locked while shown.
        ''' </summary>
        Private Function LoadFile(ByVal path As String) As Boolean
            ' If opening or decoding fails, it returns False and leaves the current picture,
            ' canvas and 文件路径 unchanged.
            Dim bmp As Bitmap
            Try
                Using fs As New FileStream(path, FileMode.Open, FileAccess.Read)
                    Using img As Image = Image.FromStream(fs)
                        ' The copy must be made while the stream is still open, because an Image
                        ' from FromStream needs its stream.
                        bmp = New Bitmap(img)
                    End Using
                End Using
            Catch ex As Exception
                Return False
            End Try
            文件路径 = System.IO.Path.GetFullPath(path)
            SetPicture(bmp)
            ' Raised only for file loads; SetBmp does not raise it.
            If OpenImgEvent IsNot Nothing Then OpenImgEvent(ID.ToString(), EventArgs.Empty)
            Return True
        End Function

        ''' <summary>
        ''' Shows a bitmap that has no file, such as a camera photo.
        ''' </summary>
        Public Sub SetBmp(ByVal bmp As Bitmap)
            文件路径 = ""
            ' The pane keeps a copy, so the caller still owns bmp. An empty 文件路径 makes 同目录图片
            ' return nothing, so stepping is disabled.
            SetPicture(New Bitmap(bmp))
        End Sub

        Private Sub SetPicture(ByVal bmp As Bitmap)
            ' Takes ownership of bmp and disposes the previous picture. The new canvas drops all
            ' earlier drawing.
            If 图片 IsNot Nothing Then 图片.Dispose()
            图片 = bmp
            ' 图片 must be assigned before this call, because the canvas is sized from it; 适合大小 then
            ' resets zoom and position.
            NewCanvas()
            适合大小()
        End Sub

        Private Sub NewCanvas()
            If 画布 IsNot Nothing Then 画布.Dispose()
            画布 = New Bitmap(图片.Width, 图片.Height, Imaging.PixelFormat.Format32bppArgb)
        End Sub

        Private Function 同目录图片() As List(Of String)
            Dim list As New List(Of String)
            If 文件路径 = "" Then Return list
            For Each f As String In Directory.GetFiles(Path.GetDirectoryName(文件路径))
                If Array.IndexOf(图片类型, Path.GetExtension(f).ToLower()) >= 0 Then list.Add(f)
            Next
            ' Sorting makes previous and next follow name order whatever order the file system
            ' returns.
            list.Sort(StringComparer.OrdinalIgnoreCase)
            Return list
        End Function

        Public Sub 上一张()
            Dim list As List(Of String) = 同目录图片()
            ' i is −1 when the current file is not in the list, for example after it was renamed;
            ' then nothing loads. Stepping does not wrap at either end.
            Dim i As Integer = list.IndexOf(文件路径)
            If i > 0 Then LoadFile(list(i - 1))
        End Sub

        Public Sub 下一张()
            Dim list As List(Of String) = 同目录图片()
            Dim i As Integer = list.IndexOf(文件路径)
            If i >= 0 And i < list.Count - 1 Then LoadFile(list(i + 1))
        End Sub
#End Region

#Region "缩放 旋转 移动"
        Public Sub 放大()
            缩放(1.1)
        End Sub

        Public Sub 缩小()
            缩放(1 / 1.1)
        End Sub

        '以控件中心为基点缩放
        Private Sub 缩放(ByVal k As Double)
            If 图片 Is Nothing Then Exit Sub
            ' Keeps the image point under the control's center fixed. With cx 100, 偏移.X 40 and k
            ' 1.1, 偏移.X becomes 34, and (100−40)/s equals (100−34)/(1.1s).
            Dim cx As Single = Me.Width / 2, cy As Single = Me.Height / 2
            偏移 = New PointF(cx - (cx - 偏移.X) * k, cy - (cy - 偏移.Y) * k)
            比例 *= k
            Invalidate()
        End Sub

        Public Sub 左旋转()
            旋转(-90)
        End Sub

        Public Sub 右旋转()
            旋转(90)
        End Sub

        Private Sub 旋转(ByVal angle As Integer)
            ' 转 disposes its source, so both fields are replaced. Drawings turn with the picture;
            ' 比例 is kept and the picture is re-centered.
            If 图片 Is Nothing Then Exit Sub
            图片 = 转(图片, angle)
            画布 = 转(画布, angle)
            居中()
        End Sub

        '转四分之一圈；不用 Bitmap.RotateFlip，Mono 的 libgdiplus 在其中会崩溃
        Private Shared Function 转(ByVal src As Bitmap, ByVal angle As Integer) As Bitmap
            ' Width and height swap for a quarter turn. For a 400×300 source, the 300×400 target's
            ' origin moves to (150,200), and the source is drawn from (−200,−150) and rotated to
            ' fill it.
            Dim dst As New Bitmap(src.Height, src.Width, src.PixelFormat)
            Using g As Graphics = Graphics.FromImage(dst)
                g.TranslateTransform(dst.Width / 2.0F, dst.Height / 2.0F)
                g.RotateTransform(angle)
                g.DrawImage(src, -src.Width / 2.0F, -src.Height / 2.0F, src.Width, src.Height)
            End Using
            ' The caller must not use the old reference after this call.
            src.Dispose()
            Return dst
        End Function

        Public Sub 实际大小()
            If 图片 Is Nothing Then Exit Sub
            比例 = 1
            居中()
        End Sub

        Public Sub 适合大小()
            If 图片 Is Nothing Then Exit Sub
            比例 = Math.Min(Me.Width / 图片.Width, Me.Height / 图片.Height)
            ' A zero-size control gives 0. Keeping 比例 positive matters because 图片坐标 and both pens
            ' divide by it.
            If 比例 <= 0 Then 比例 = 1
            居中()
        End Sub

        Private Sub 居中()
            偏移 = New PointF((Me.Width - 图片.Width * 比例) / 2, (Me.Height - 图片.Height * 比例) / 2)
            Invalidate()
        End Sub

        ''' <summary>
        ''' The shift is in control pixels, so linked panes move the same on screen whatever their
        ''' zoom.
        ''' </summary>
        Public Sub Linkage(ByVal dx As Integer, ByVal dy As Integer)
            偏移 = New PointF(偏移.X + dx, 偏移.Y + dy)
            Invalidate()
        End Sub

        Public Sub SetIsLinkage(ByVal b As Boolean)
            isLinkage = b
        End Sub

        Public Sub SetSelectStatus(ByVal b As Boolean)
            isSelect = b
            Invalidate()
        End Sub

        Public Sub 画布刷新()
            ' Re-fits the picture, so any zoom, pan or rotation centering is lost.
            If 图片 IsNot Nothing Then 适合大小() Else Invalidate()
        End Sub
#End Region

#Region "绘画"
        Public Sub EnablePaint(ByVal b As Boolean)
            isPaint = b
        End Sub

        ''' <summary>
        ''' shape uses the form's codes: 1 freehand, 2 line, 3 dashed, 4 arrow, 5 triangle,
        ''' 6 circle, 7 rectangle, 8 highlighter, 9 eraser. transparency is an opacity percentage.
        ''' </summary>
        Public Sub SetPainting(ByVal shape As Byte, ByVal width As Byte, ByVal color As Color, ByVal transparency As Integer)
            形状 = shape
            线宽 = width
            颜色 = color
            透明度 = transparency
        End Sub

        Public Sub delete()
            ' 画布 exists only once a picture is set, so NewCanvas always has 图片 to size from.
            If 画布 IsNot Nothing Then NewCanvas()
            Invalidate()
        End Sub

        Private Function 图片坐标(ByVal p As Point) As PointF
            Return New PointF(CSng((p.X - 偏移.X) / 比例), CSng((p.Y - 偏移.Y) / 比例))
        End Function

        Private Function 画笔() As Pen
            ' Alpha is 255 × 透明度 / 100; for example, 40 gives 102. 透明度 must stay within 0 to 100,
            ' or FromArgb throws. The width is divided by 比例 so strokes look 线宽 pixels wide on
            ' screen; at 比例 0.5, width 3 becomes 6 image pixels.
            Dim pen As New Pen(Color.FromArgb(CInt(255 * 透明度 / 100), 颜色), CSng(线宽 / 比例))
            pen.StartCap = LineCap.Round
            pen.EndCap = LineCap.Round
            pen.LineJoin = LineJoin.Round
            '虚线两端不加圆头：Mono 会把圆头加在每一段上，把空隙填满
            If 形状 = 3 Then pen.DashStyle = DashStyle.Dash : pen.StartCap = LineCap.Flat : pen.EndCap = LineCap.Flat
            If 形状 = 4 Then pen.CustomEndCap = New AdjustableArrowCap(4, 4)
            Return pen
        End Function

        '把一笔画到g上；橡皮擦在画布上直接擦除
        Private Sub 画图形(ByVal g As Graphics)
            ' Coordinates are in image pixels, so the same call previews under OnPaint's transform
            ' and commits onto 画布. Shape 9 matches no case and draws nothing.
            g.SmoothingMode = SmoothingMode.AntiAlias
            Using pen As Pen = 画笔()
                Select Case 形状
                    Case 1, 8
                        g.DrawPath(pen, 路径)
                    Case 2, 3, 4
                        g.DrawLine(pen, 起点, 终点)
                    Case 5
                        ' With start (0,0) and end (10,10), the vertices are (0,10), (5,0) and
                        ' (10,10).
                        g.DrawPolygon(pen, New PointF() {New PointF(起点.X, 终点.Y), New PointF((起点.X + 终点.X) / 2, 起点.Y), 终点})
                    Case 6
                        ' The circle is centered on the start point. With start (10,10) and end
                        ' (13,14), r is 4, and the bounding square is at (6,6) with size 8×8.
                        Dim r As Single = Math.Max(Math.Abs(终点.X - 起点.X), Math.Abs(终点.Y - 起点.Y))
                        g.DrawEllipse(pen, 起点.X - r, 起点.Y - r, r * 2, r * 2)
                    Case 7
                        ' Min and Abs normalize the rectangle, so dragging in any direction gives
                        ' a positive size.
                        g.DrawRectangle(pen, Math.Min(起点.X, 终点.X), Math.Min(起点.Y, 终点.Y), Math.Abs(终点.X - 起点.X), Math.Abs(终点.Y - 起点.Y))
                End Select
            End Using
        End Sub

        Private Sub 擦除(ByVal a As PointF, ByVal b As PointF)
            Using g As Graphics = Graphics.FromImage(画布)
                ' SourceCopy writes transparent pixels instead of blending them, because blending
                ' transparent paint would leave the canvas unchanged. The eraser is twice the pen
                ' width.
                g.CompositingMode = CompositingMode.SourceCopy
                Using pen As New Pen(Color.Transparent, CSng(线宽 * 2 / 比例))
                    pen.StartCap = LineCap.Round
                    pen.EndCap = LineCap.Round
                    g.DrawLine(pen, a, b)
                End Using
            End Using
        End Sub
#End Region

#Region "鼠标 拖放 绘制"
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            ' Raised before the button check, so any button selects the pane.
            If ClickEvent IsNot Nothing Then ClickEvent(ID.ToString(), EventArgs.Empty)
            If e.Button <> MouseButtons.Left Then Exit Sub
            按下 = True
            上次坐标 = e.Location
            If isPaint And 图片 IsNot Nothing Then
                起点 = 图片坐标(e.Location)
                终点 = 起点
                路径.Reset()
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If Not 按下 Then Exit Sub
            If isPaint Then
                If 图片 Is Nothing Then Exit Sub
                Dim p As PointF = 图片坐标(e.Location)
                ' The eraser changes 画布 on every move. The other shapes are only previewed until
                ' mouse-up; freehand adds a segment from the previous 终点.
                If 形状 = 9 Then
                    擦除(终点, p)
                ElseIf 形状 = 1 Or 形状 = 8 Then
                    路径.AddLine(终点, p)
                End If
                终点 = p
                Invalidate()
            Else
                ' 上次坐标 is updated on every move, so each event pans by the increment since the
                ' last one.
                Dim dx As Integer = e.X - 上次坐标.X
                Dim dy As Integer = e.Y - 上次坐标.Y
                上次坐标 = e.Location
                If isLinkage And LinksgeEvent IsNot Nothing Then
                    LinksgeEvent(dx & "*" & dy, EventArgs.Empty)
                Else
                    Linkage(dx, dy)
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            ' The eraser is excluded because it has already been applied during the moves.
            If 按下 And isPaint And 图片 IsNot Nothing And 形状 <> 9 Then
                终点 = 图片坐标(e.Location)
                Using g As Graphics = Graphics.FromImage(画布)
                    画图形(g)
                End Using
                路径.Reset()
            End If
            按下 = False
            Invalidate()
        End Sub

        Protected Overrides Sub OnDragEnter(ByVal e As DragEventArgs)
            MyBase.OnDragEnter(e)
            ' Only text data is accepted, because a drop supplies a path string.
            If e.Data.GetDataPresent(DataFormats.Text) Then e.Effect = DragDropEffects.Copy
        End Sub

        '列表拖来的是图片的完整路径
        Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
            MyBase.OnDragDrop(e)
            Dim path As String = CStr(e.Data.GetData(DataFormats.Text))
            If path <> "" AndAlso File.Exists(path) Then LoadFile(path)
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            ' Only repaints; 比例 and 偏移 stay as they were, so the picture does not re-fit.
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            If 图片 IsNot Nothing Then
                Dim rect As New RectangleF(偏移.X, 偏移.Y, CSng(图片.Width * 比例), CSng(图片.Height * 比例))
                g.InterpolationMode = InterpolationMode.HighQualityBilinear
                g.DrawImage(图片, rect)
                g.DrawImage(画布, rect)
                ' Translating and then scaling maps an image point p to 偏移 + p × 比例, which is the
                ' inverse of 图片坐标. Save and Restore keep the frame below untransformed.
                If 按下 And isPaint And 形状 <> 9 Then
                    Dim state As GraphicsState = g.Save()
                    g.TranslateTransform(偏移.X, 偏移.Y)
                    g.ScaleTransform(CSng(比例), CSng(比例))
                    画图形(g)
                    g.Restore(state)
                End If
            End If
            ' The frame is red and 3 wide when the pane is selected, otherwise gray and 1 wide.
            Using pen As New Pen(If(isSelect, Color.Red, Color.Gray), If(isSelect, 3, 1))
                g.DrawRectangle(pen, 1, 1, Me.Width - 3, Me.Height - 3)
            End Using
        End Sub
#End Region

    End Class

End Namespace
