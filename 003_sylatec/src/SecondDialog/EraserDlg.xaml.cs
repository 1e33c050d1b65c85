/*
 * Lets the user choose one of five eraser sizes for the ink canvas of the main window. Each size
 * button stores its width in the shared @global.PaintEraserObj.mLineWidth, applies that width to
 * the canvas through SetEraserSize, then marks the chosen button through
 * UpdateEraserSizeControlUI. Window_Loaded reads the same shared width, so the dialog opens with
 * the stored size marked. The dialog's owner's owner must be the MainWindow.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Microsoft.Win32;
using System.Windows.Ink;
using sylatec.Properties;


namespace sylatec.SecondDialog
{
    /// <summary>
    /// EraserDlg.xaml 的交互逻辑
    /// </summary>
    public partial class EraserDlg : Window
    {
        public EraserDlg()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Casts Owner.Owner to MainWindow, so this throws if the dialog has no owner, its owner
        /// has no owner, or that window is not a MainWindow. It switches the canvas to point
        /// erasing, sets a round eraser of eraserSize by eraserSize, and replaces the default
        /// drawing attributes with new ones that keep the current color but take eraserSize as
        /// width and height. SetInkContentCursor is called only after the shape and attributes are
        /// set.
        /// </summary>
        private void SetEraserSize(int eraserSize)
        {
            MainWindow callWindow = (MainWindow)this.Owner.Owner;

            callWindow.inkContent.EditingMode = InkCanvasEditingMode.EraseByPoint;

            DrawingAttributes drawingAttributes = new DrawingAttributes();
            drawingAttributes.Color = callWindow.inkContent.DefaultDrawingAttributes.Color;
            drawingAttributes.Width = eraserSize;
            drawingAttributes.Height = eraserSize;
            callWindow.inkContent.EraserShape = new EllipseStylusShape(eraserSize, eraserSize);
            callWindow.inkContent.DefaultDrawingAttributes = drawingAttributes;

            callWindow.SetInkContentCursor();
        }

        /// <summary>
        /// Reads the shared width rather than its eraserSize parameter, and every call here passes
        /// that same field.
        /// </summary>
        void UpdateEraserSizeControlUI(int eraserSize)
        {
            // Gives a 0.3 border to the button whose width matches and 0 to the rest. For example,
            // width 16 marks BtSize3 only. A width other than 8, 12, 16, 20 or 28 leaves all
            // borders as they were.
            if (@global.PaintEraserObj.mLineWidth == 8) {
                BtSize1.BorderThickness = new Thickness(0.3);
                BtSize2.BorderThickness = new Thickness(0);
                BtSize3.BorderThickness = new Thickness(0);
                BtSize4.BorderThickness = new Thickness(0);
                BtSize5.BorderThickness = new Thickness(0);
            }
            else if (@global.PaintEraserObj.mLineWidth == 12) {
                BtSize1.BorderThickness = new Thickness(0);
                BtSize2.BorderThickness = new Thickness(0.3);
                BtSize3.BorderThickness = new Thickness(0);
                BtSize4.BorderThickness = new Thickness(0);
                BtSize5.BorderThickness = new Thickness(0);
            }
            else if (@global.PaintEraserObj.mLineWidth == 16) {
                BtSize1.BorderThickness = new Thickness(0);
                BtSize2.BorderThickness = new Thickness(0);
                BtSize3.BorderThickness = new Thickness(0.3);
                BtSize4.BorderThickness = new Thickness(0);
                BtSize5.BorderThickness = new Thickness(0);
            }
            else if (@global.PaintEraserObj.mLineWidth == 20)
            {
                BtSize1.BorderThickness = new Thickness(0);
                BtSize2.BorderThickness = new Thickness(0);
                BtSize3.BorderThickness = new Thickness(0);
                BtSize4.BorderThickness = new Thickness(0.3);
                BtSize5.BorderThickness = new Thickness(0);
            }
            else if (@global.PaintEraserObj.mLineWidth == 28) {
                BtSize1.BorderThickness = new Thickness(0);
                BtSize2.BorderThickness = new Thickness(0);
                BtSize3.BorderThickness = new Thickness(0);
                BtSize4.BorderThickness = new Thickness(0);
                BtSize5.BorderThickness = new Thickness(0.3);
            }
        }

        /// <summary>
        /// Marks the button for the width already stored before any size is chosen in this dialog.
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            UpdateEraserSizeControlUI(@global.PaintEraserObj.mLineWidth);
        }

        /// <summary>
        /// The width is stored before the UI update because UpdateEraserSizeControlUI reads the
        /// shared field, not its argument. The other four handlers follow the same order with 12,
        /// 16, 20 and 28.
        /// </summary>
        private void BtSize1_Click(object sender, RoutedEventArgs e)
        {
            @global.PaintEraserObj.mLineWidth = 8;
            SetEraserSize(@global.PaintEraserObj.mLineWidth);

            UpdateEraserSizeControlUI(@global.PaintEraserObj.mLineWidth);
        }

        private void BtSize2_Click(object sender, RoutedEventArgs e)
        {
            @global.PaintEraserObj.mLineWidth = 12;
            SetEraserSize(@global.PaintEraserObj.mLineWidth);

            UpdateEraserSizeControlUI(@global.PaintEraserObj.mLineWidth);
        }

        private void BtSize3_Click(object sender, RoutedEventArgs e)
        {
            @global.PaintEraserObj.mLineWidth = 16;
            SetEraserSize(@global.PaintEraserObj.mLineWidth);

            UpdateEraserSizeControlUI(@global.PaintEraserObj.mLineWidth);
        }
              

        private void BtSize4_Click(object sender, RoutedEventArgs e)
        {
            @global.PaintEraserObj.mLineWidth = 20;
            SetEraserSize(@global.PaintEraserObj.mLineWidth);

            UpdateEraserSizeControlUI(@global.PaintEraserObj.mLineWidth);
        }
               
        private void BtSize5_Click(object sender, RoutedEventArgs e)
        {
            @global.PaintEraserObj.mLineWidth = 28;
            SetEraserSize(@global.PaintEraserObj.mLineWidth);

            UpdateEraserSizeControlUI(@global.PaintEraserObj.mLineWidth);
        }
}
}
