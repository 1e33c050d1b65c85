using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace RisCaptureLib
{
    /// <summary>
    /// The canvas of the screen-record dialog: it darkens everything outside the region to
    /// record (the indicator) and lets the user move the region, or resize it by its edges and
    /// corners, with the left mouse button. Children stay on top of the mask.
    /// </summary>
    public class MaskCanvas : Canvas
    {
        public delegate void MarkDragStartDelegate();
        public delegate void MarkDragCompleteDelegate(double x, double y, double w, double h);

        public MarkDragStartDelegate pMarkDragStartDelegate;
        public MarkDragCompleteDelegate pMarkDragCompleteDelegate;

        private const double EdgeSize = 6;          //拖拽边框的宽度
        private const double MinSize = 20;          //录像范围的最小宽高

        private Rect indicatorRect = Rect.Empty;
        private Brush maskBrush = new SolidColorBrush(Color.FromArgb(0x80, 0, 0, 0));
        private Pen indicatorPen = new Pen(Brushes.Red, 2);

        private bool isDragging = false;
        private Point dragStart;
        private Rect dragStartRect;
        private bool dragLeft, dragTop, dragRight, dragBottom;     //all false = move

        /// <summary>
        /// Sets the region to record; refresh redraws the mask at once.
        /// </summary>
        public void SetIndicatoRect(double x, double y, double w, double h, bool refresh)
        {
            indicatorRect = new Rect(x, y, Math.Max(0, w), Math.Max(0, h));
            if (refresh)
            {
                InvalidateVisual();
            }
        }

        public Rect GetIndicatorRegion()
        {
            return indicatorRect;
        }

        protected override void OnRender(DrawingContext dc)
        {
            base.OnRender(dc);
            Rect all = new Rect(0, 0, ActualWidth, ActualHeight);
            if (indicatorRect.IsEmpty)
            {
                dc.DrawRectangle(maskBrush, null, all);
                return;
            }
            Geometry mask = new CombinedGeometry(GeometryCombineMode.Exclude, new RectangleGeometry(all), new RectangleGeometry(indicatorRect));
            dc.DrawGeometry(maskBrush, null, mask);
            // Transparent (not null) so the region itself takes the mouse.
            dc.DrawRectangle(Brushes.Transparent, indicatorPen, indicatorRect);
        }

        protected override void OnMouseLeftButtonDown(MouseButtonEventArgs e)
        {
            base.OnMouseLeftButtonDown(e);
            if (indicatorRect.IsEmpty || e.Handled) return;
            Point p = e.GetPosition(this);
            Rect outer = indicatorRect;
            outer.Inflate(EdgeSize, EdgeSize);
            if (!outer.Contains(p)) return;

            dragLeft = Math.Abs(p.X - indicatorRect.Left) <= EdgeSize;
            dragRight = Math.Abs(p.X - indicatorRect.Right) <= EdgeSize;
            dragTop = Math.Abs(p.Y - indicatorRect.Top) <= EdgeSize;
            dragBottom = Math.Abs(p.Y - indicatorRect.Bottom) <= EdgeSize;
            dragStart = p;
            dragStartRect = indicatorRect;
            isDragging = true;
            CaptureMouse();
            e.Handled = true;

            if (pMarkDragStartDelegate != null)
            {
                pMarkDragStartDelegate();
            }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (!isDragging) return;
            Point p = e.GetPosition(this);
            double dx = p.X - dragStart.X;
            double dy = p.Y - dragStart.Y;
            double left = dragStartRect.Left, top = dragStartRect.Top, right = dragStartRect.Right, bottom = dragStartRect.Bottom;

            if (!dragLeft && !dragTop && !dragRight && !dragBottom)
            {
                // move: keep the region inside the canvas
                left = Math.Max(0, Math.Min(left + dx, ActualWidth - dragStartRect.Width));
                top = Math.Max(0, Math.Min(top + dy, ActualHeight - dragStartRect.Height));
                right = left + dragStartRect.Width;
                bottom = top + dragStartRect.Height;
            }
            else
            {
                if (dragLeft) left = Math.Max(0, Math.Min(left + dx, right - MinSize));
                if (dragRight) right = Math.Min(ActualWidth, Math.Max(right + dx, left + MinSize));
                if (dragTop) top = Math.Max(0, Math.Min(top + dy, bottom - MinSize));
                if (dragBottom) bottom = Math.Min(ActualHeight, Math.Max(bottom + dy, top + MinSize));
            }
            SetIndicatoRect(left, top, right - left, bottom - top, true);
        }

        protected override void OnMouseLeftButtonUp(MouseButtonEventArgs e)
        {
            base.OnMouseLeftButtonUp(e);
            if (!isDragging) return;
            isDragging = false;
            ReleaseMouseCapture();
            e.Handled = true;

            if (pMarkDragCompleteDelegate != null)
            {
                pMarkDragCompleteDelegate(indicatorRect.X, indicatorRect.Y, indicatorRect.Width, indicatorRect.Height);
            }
        }
    }
}
