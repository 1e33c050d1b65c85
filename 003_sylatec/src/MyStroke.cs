using System;
using System.Windows;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Imaging;

namespace sylatec
{
    /// <summary>
    /// The stroke MainWindow adds for a straight, dotted or arrow line, an outlined or filled
    /// triangle, rectangle, circle or diamond, and a text. Its first and last stylus points are
    /// the two corners the user dragged. It keeps the tool, and the pen or brush MainWindow left
    /// in global.pubPaintPen and global.pubPaintbRrush when it was created; a text takes the
    /// bitmap that global.textBitmapSource holds when it is first drawn, because MainWindow
    /// renders that bitmap after it creates the stroke. Any other tool draws as plain ink.
    /// </summary>
    public class MyStroke : Stroke
    {
        private global.PaintType mType;
        private Pen mPen;
        private Brush mBrush;
        private BitmapSource mTextBitmap;

        public MyStroke(StylusPointCollection stylusPoints, DrawingAttributes drawingAttributes)
            : base(stylusPoints, drawingAttributes)
        {
            mType = global.pPaintType;
            if (global.pubPaintPen != null)
            {
                mPen = global.pubPaintPen.Clone();
                mPen.Freeze();
            }
            if (global.pubPaintbRrush != null)
            {
                mBrush = global.pubPaintbRrush.Clone();
                mBrush.Freeze();
            }
        }

        protected override void DrawCore(DrawingContext drawingContext, DrawingAttributes drawingAttributes)
        {
            if (StylusPoints.Count < 2)
            {
                base.DrawCore(drawingContext, drawingAttributes);
                return;
            }
            Point p1 = (Point)StylusPoints[0];
            Point p2 = (Point)StylusPoints[StylusPoints.Count - 1];
            Rect rect = new Rect(p1, p2);
            Point top = new Point(rect.Left + rect.Width / 2, rect.Top);
            Point bottom = new Point(rect.Left + rect.Width / 2, rect.Bottom);
            Point left = new Point(rect.Left, rect.Top + rect.Height / 2);
            Point right = new Point(rect.Right, rect.Top + rect.Height / 2);
            Point center = new Point(top.X, left.Y);

            switch (mType)
            {
                case global.PaintType.ptStraightL:
                case global.PaintType.ptDottedL:
                    drawingContext.DrawLine(mPen, p1, p2);
                    break;
                case global.PaintType.ptArrowL:
                    drawingContext.DrawLine(mPen, p1, p2);
                    DrawArrowHead(drawingContext, p1, p2);
                    break;
                case global.PaintType.ptRectangle:
                    drawingContext.DrawRectangle(null, mPen, rect);
                    break;
                case global.PaintType.ptFillRectangle:
                    drawingContext.DrawRectangle(mBrush, null, rect);
                    break;
                case global.PaintType.ptCircular:
                    drawingContext.DrawEllipse(null, mPen, center, rect.Width / 2, rect.Height / 2);
                    break;
                case global.PaintType.ptFillCircular:
                    drawingContext.DrawEllipse(mBrush, null, center, rect.Width / 2, rect.Height / 2);
                    break;
                case global.PaintType.ptTriangle:
                    drawingContext.DrawGeometry(null, mPen, Polygon(top, rect.BottomRight, rect.BottomLeft));
                    break;
                case global.PaintType.ptFillTriangle:
                    drawingContext.DrawGeometry(mBrush, null, Polygon(top, rect.BottomRight, rect.BottomLeft));
                    break;
                case global.PaintType.ptDiamond:
                    drawingContext.DrawGeometry(null, mPen, Polygon(top, right, bottom, left));
                    break;
                case global.PaintType.ptFillDiamond:
                    drawingContext.DrawGeometry(mBrush, null, Polygon(top, right, bottom, left));
                    break;
                case global.PaintType.ptWords:
                    if (mTextBitmap == null)
                    {
                        mTextBitmap = global.textBitmapSource;
                    }
                    if (mTextBitmap != null)
                    {
                        drawingContext.DrawImage(mTextBitmap, rect);
                    }
                    break;
                default:
                    base.DrawCore(drawingContext, drawingAttributes);
                    break;
            }
        }

        /// <summary>
        /// Two barbs at the end point, 30 degrees off the line, as long as three line widths
        /// plus 10 (at most the line's length).
        /// </summary>
        private void DrawArrowHead(DrawingContext drawingContext, Point p1, Point p2)
        {
            Vector v = p1 - p2;
            if (v.Length == 0)
            {
                return;
            }
            double len = Math.Min(v.Length, mPen.Thickness * 3 + 10);
            v.Normalize();
            v *= len;
            Matrix m = Matrix.Identity;
            m.Rotate(30);
            drawingContext.DrawLine(mPen, p2, p2 + m.Transform(v));
            m.Rotate(-60);
            drawingContext.DrawLine(mPen, p2, p2 + m.Transform(v));
        }

        private static Geometry Polygon(params Point[] points)
        {
            StreamGeometry geometry = new StreamGeometry();
            using (StreamGeometryContext ctx = geometry.Open())
            {
                ctx.BeginFigure(points[0], true, true);
                for (int i = 1; i < points.Length; i++)
                {
                    ctx.LineTo(points[i], true, true);
                }
            }
            geometry.Freeze();
            return geometry;
        }
    }
}
