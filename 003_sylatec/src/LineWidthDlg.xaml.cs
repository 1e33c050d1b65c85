/*
 * A picker window for the stroke width of whatever paint object is current. It offers eight fixed
 * widths: 2, 3, 5, 8, 12, 16, 20 and 25. On load, Window_Loaded reads mLineWidth from the object
 * chosen by the global pPaintType and highlights the matching button. A click stores the chosen
 * width into the same object through SetPaintObjLineWidth, calls the owner's LineWidthEvent and
 * closes. For the four line types, PenType 0, 1 or 2 picks the A, B or C object, and each other
 * type has a single object. Window_Loaded and SetPaintObjLineWidth use the same selection table,
 * so a paint type added to one must be added to the other.
 */
using System.Windows;
using System.Windows.Controls;


namespace sylatec
{
    public partial class LineWidthDlg : Window
    {
        /// <summary>
        /// InitializeComponent creates the eight BtLW buttons, so the highlight can only be set
        /// after this call, in Window_Loaded.
        /// </summary>
        public LineWidthDlg()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Marks the button for lWidth by giving it a DeepSkyBlue background and making the other
        /// seven Transparent. Only the background changes here, not the border. Each branch assigns
        /// all eight buttons, so a matching width leaves exactly one highlighted. A width that is
        /// not one of the eight values, such as 4 or 0, matches no branch, and every button keeps
        /// the background it had.
        /// </summary>
        private void UpdateLWToolUI(int lWidth)
        {
            // For example, a width of 2 lights BtLW2 and clears the seven others.
            if (lWidth == 2)
            {
                BtLW2.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                BtLW3.Background = System.Windows.Media.Brushes.Transparent;
                BtLW5.Background = System.Windows.Media.Brushes.Transparent;
                BtLW8.Background = System.Windows.Media.Brushes.Transparent;
                BtLW12.Background = System.Windows.Media.Brushes.Transparent;
                BtLW16.Background = System.Windows.Media.Brushes.Transparent;
                BtLW20.Background = System.Windows.Media.Brushes.Transparent;
                BtLW25.Background = System.Windows.Media.Brushes.Transparent;
            }


            if (lWidth == 3)
            {
                BtLW2.Background = System.Windows.Media.Brushes.Transparent;
                BtLW3.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                BtLW5.Background = System.Windows.Media.Brushes.Transparent;
                BtLW8.Background = System.Windows.Media.Brushes.Transparent;
                BtLW12.Background = System.Windows.Media.Brushes.Transparent;
                BtLW16.Background = System.Windows.Media.Brushes.Transparent;
                BtLW20.Background = System.Windows.Media.Brushes.Transparent;
                BtLW25.Background = System.Windows.Media.Brushes.Transparent;
            }

            if (lWidth == 5)
            {
                BtLW2.Background = System.Windows.Media.Brushes.Transparent;
                BtLW3.Background = System.Windows.Media.Brushes.Transparent;
                BtLW5.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                BtLW8.Background = System.Windows.Media.Brushes.Transparent;
                BtLW12.Background = System.Windows.Media.Brushes.Transparent;
                BtLW16.Background = System.Windows.Media.Brushes.Transparent;
                BtLW20.Background = System.Windows.Media.Brushes.Transparent;
                BtLW25.Background = System.Windows.Media.Brushes.Transparent;
            }

            if (lWidth == 8)
            {
                BtLW2.Background = System.Windows.Media.Brushes.Transparent;
                BtLW3.Background = System.Windows.Media.Brushes.Transparent;
                BtLW5.Background = System.Windows.Media.Brushes.Transparent;
                BtLW8.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                BtLW12.Background = System.Windows.Media.Brushes.Transparent;
                BtLW16.Background = System.Windows.Media.Brushes.Transparent;
                BtLW20.Background = System.Windows.Media.Brushes.Transparent;
                BtLW25.Background = System.Windows.Media.Brushes.Transparent;
            }

            if (lWidth == 12)
            {
                BtLW2.Background = System.Windows.Media.Brushes.Transparent;
                BtLW3.Background = System.Windows.Media.Brushes.Transparent;
                BtLW5.Background = System.Windows.Media.Brushes.Transparent;
                BtLW8.Background = System.Windows.Media.Brushes.Transparent;
                BtLW12.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                BtLW16.Background = System.Windows.Media.Brushes.Transparent;
                BtLW20.Background = System.Windows.Media.Brushes.Transparent;
                BtLW25.Background = System.Windows.Media.Brushes.Transparent;
            }

            if (lWidth == 16)
            {
                BtLW2.Background = System.Windows.Media.Brushes.Transparent;
                BtLW3.Background = System.Windows.Media.Brushes.Transparent;
                BtLW5.Background = System.Windows.Media.Brushes.Transparent;
                BtLW8.Background = System.Windows.Media.Brushes.Transparent;
                BtLW12.Background = System.Windows.Media.Brushes.Transparent;
                BtLW16.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                BtLW20.Background = System.Windows.Media.Brushes.Transparent;
                BtLW25.Background = System.Windows.Media.Brushes.Transparent;
            }

            if (lWidth == 20)
            {
                BtLW2.Background = System.Windows.Media.Brushes.Transparent;
                BtLW3.Background = System.Windows.Media.Brushes.Transparent;
                BtLW5.Background = System.Windows.Media.Brushes.Transparent;
                BtLW8.Background = System.Windows.Media.Brushes.Transparent;
                BtLW12.Background = System.Windows.Media.Brushes.Transparent;
                BtLW16.Background = System.Windows.Media.Brushes.Transparent;
                BtLW20.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                BtLW25.Background = System.Windows.Media.Brushes.Transparent;
            }

            if (lWidth == 25)
            {
                BtLW2.Background = System.Windows.Media.Brushes.Transparent;
                BtLW3.Background = System.Windows.Media.Brushes.Transparent;
                BtLW5.Background = System.Windows.Media.Brushes.Transparent;
                BtLW8.Background = System.Windows.Media.Brushes.Transparent;
                BtLW12.Background = System.Windows.Media.Brushes.Transparent;
                BtLW16.Background = System.Windows.Media.Brushes.Transparent;
                BtLW20.Background = System.Windows.Media.Brushes.Transparent;
                BtLW25.Background = System.Windows.Media.Brushes.DeepSkyBlue;
            }
        }

        /// <summary>
        /// Writes lWidth into the mLineWidth of the object for the current paint type. For the four
        /// line types, it picks the object by PenType: 0 selects A, 1 selects B and 2 selects C.
        /// Any other PenType stores nothing for a line type. The six other types each write to a
        /// single object whatever the pen. For a paint type that is not listed, the width is not
        /// stored anywhere, but the click handler still notifies the owner and closes.
        /// </summary>
        private void SetPaintObjLineWidth(int lWidth)
        {
            // The freehand line keeps a separate width for each pen. Setting the width for pen 0
            // leaves the widths of pens 1 and 2 unchanged.
            if (@global.pPaintType == @global.PaintType.ptArbitraryL)
            {
                if (@global.PenType == 0)
                {
                    @global.PaintArbitraryLObjA.mLineWidth = lWidth;
                }
                else if (@global.PenType == 1)
                {
                    @global.PaintArbitraryLObjB.mLineWidth = lWidth;
                }
                else if (@global.PenType == 2)
                {
                    @global.PaintArbitraryLObjC.mLineWidth = lWidth;
                }
            }

            if (@global.pPaintType == @global.PaintType.ptArrowL)
            {
                if (@global.PenType == 0)
                {
                    @global.PaintArrowLObjA.mLineWidth = lWidth;
                }
                else if (@global.PenType == 1)
                {
                    @global.PaintArrowLObjB.mLineWidth = lWidth;
                }
                else if (@global.PenType == 2)
                {
                    @global.PaintArrowLObjC.mLineWidth = lWidth;
                }
            }

            if (@global.pPaintType == @global.PaintType.ptDottedL)
            {
                if (@global.PenType == 0)
                {
                    @global.PaintDottedLObjA.mLineWidth = lWidth;
                }
                else if (@global.PenType == 1)
                {
                    @global.PaintDottedLObjB.mLineWidth = lWidth;
                }
                else if (@global.PenType == 2)
                {
                    @global.PaintDottedLObjC.mLineWidth = lWidth;
                }
            }

            if (@global.pPaintType == @global.PaintType.ptStraightL)
            {
                if (@global.PenType == 0)
                {
                    @global.PaintStraightLObjA.mLineWidth = lWidth;
                }
                else if (@global.PenType == 1)
                {
                    @global.PaintStraightLObjB.mLineWidth = lWidth;
                }
                else if (@global.PenType == 2)
                {
                    @global.PaintStraightLObjC.mLineWidth = lWidth;
                }
            }

            // From here on, each type has one shared object, so a width set here applies whichever
            // pen is active.
            if (@global.pPaintType == @global.PaintType.ptCircular)
            {
                @global.PaintCirlObj.mLineWidth = lWidth;
            }

            if (@global.pPaintType == @global.PaintType.ptRectangle)
            {
                @global.PaintRectObj.mLineWidth = lWidth;
            }

            if (@global.pPaintType == @global.PaintType.ptTriangle)
            {
                @global.PaintTriaObj.mLineWidth = lWidth;
            }

            if (@global.pPaintType == @global.PaintType.ptDiamond)
            {
                @global.PaintDiamondObj.mLineWidth = lWidth;
            }

            if (@global.pPaintType == @global.PaintType.ptFlashL)
            {
                @global.PaintFlashLObj.mLineWidth = lWidth;
            }

            // The eraser width is stored the same way as a stroke width, so the same eight buttons
            // also size the eraser.
            if (@global.pPaintType == @global.PaintType.ptEraser)
            {
                @global.PaintEraserObj.mLineWidth = lWidth;
            }
        }

        /// <summary>
        /// Mirrors SetPaintObjLineWidth: it reads from the same object that a click would write to.
        /// For example, with pPaintType ptDottedL, PenType 1 and PaintDottedLObjB.mLineWidth 8,
        /// BtLW8 is highlighted. Nothing is highlighted if the stored width is not one of the eight
        /// values, if PenType is outside 0 to 2 for a line type, or if the paint type is not
        /// listed.
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            // The line-type branches read the per-pen A, B or C object, so each pen shows its own
            // width.
            if (@global.pPaintType == @global.PaintType.ptArbitraryL)
            {
                if (@global.PenType == 0)
                {
                    UpdateLWToolUI(@global.PaintArbitraryLObjA.mLineWidth);
                }
                else if (@global.PenType == 1)
                {
                    UpdateLWToolUI(@global.PaintArbitraryLObjB.mLineWidth);
                }
                else if (@global.PenType == 2)
                {
                    UpdateLWToolUI(@global.PaintArbitraryLObjC.mLineWidth);
                }
            }

            if (@global.pPaintType == @global.PaintType.ptArrowL)
            {
                if (@global.PenType == 0)
                {
                    UpdateLWToolUI(@global.PaintArrowLObjA.mLineWidth);
                }
                else if (@global.PenType == 1)
                {
                    UpdateLWToolUI(@global.PaintArrowLObjB.mLineWidth);
                }
                else if (@global.PenType == 2)
                {
                    UpdateLWToolUI(@global.PaintArrowLObjC.mLineWidth);
                }
            }

            if (@global.pPaintType == @global.PaintType.ptDottedL)
            {
                if (@global.PenType == 0)
                {
                    UpdateLWToolUI(@global.PaintDottedLObjA.mLineWidth);
                }
                else if (@global.PenType == 1)
                {
                    UpdateLWToolUI(@global.PaintDottedLObjB.mLineWidth);
                }
                else if (@global.PenType == 2)
                {
                    UpdateLWToolUI(@global.PaintDottedLObjC.mLineWidth);
                }
            }

            if (@global.pPaintType == @global.PaintType.ptStraightL)
            {
                if (@global.PenType == 0)
                {
                    UpdateLWToolUI(@global.PaintStraightLObjA.mLineWidth);
                }
                else if (@global.PenType == 1)
                {
                    UpdateLWToolUI(@global.PaintStraightLObjB.mLineWidth);
                }
                else if (@global.PenType == 2)
                {
                    UpdateLWToolUI(@global.PaintStraightLObjC.mLineWidth);
                }
            }

            // The single-object types need no PenType check, as in SetPaintObjLineWidth.
            if (@global.pPaintType == @global.PaintType.ptCircular)
            {
                UpdateLWToolUI(@global.PaintCirlObj.mLineWidth);
            }

            if (@global.pPaintType == @global.PaintType.ptRectangle)
            {
                UpdateLWToolUI(@global.PaintRectObj.mLineWidth);
            }

            if (@global.pPaintType == @global.PaintType.ptTriangle)
            {
                UpdateLWToolUI(@global.PaintTriaObj.mLineWidth);
            }

            if (@global.pPaintType == @global.PaintType.ptDiamond)
            {
                UpdateLWToolUI(@global.PaintDiamondObj.mLineWidth);
            }

            if (@global.pPaintType == @global.PaintType.ptFlashL)
            {
                UpdateLWToolUI(@global.PaintFlashLObj.mLineWidth);
            }

            if (@global.pPaintType == @global.PaintType.ptEraser)
            {
                UpdateLWToolUI(@global.PaintEraserObj.mLineWidth);
            }
        }

        /// <summary>
        /// The order matters. The width is stored first so that LineWidthEvent on the owner sees
        /// the new value, and the window closes only afterwards. Owner must be set to a
        /// BottomToolDlg before the window is shown. Any other owner type makes the cast throw
        /// InvalidCastException, and a null Owner makes the call on viewer throw
        /// NullReferenceException. In both cases the width has already been stored and the window
        /// stays open.
        /// </summary>
        private void BtLW2_Click(object sender, RoutedEventArgs e)
        {
            SetPaintObjLineWidth(2);
            BottomToolDlg viewer = (BottomToolDlg)Owner;
            viewer.LineWidthEvent();                  
            Close();
        }

        /// <summary>
        /// Same steps and order as BtLW2_Click, with a width of 3.
        /// </summary>
        private void BtLW3_Click(object sender, RoutedEventArgs e)
        {
            SetPaintObjLineWidth(3);
            BottomToolDlg viewer = (BottomToolDlg)Owner;
            viewer.LineWidthEvent();
            Close();
        }

        /// <summary>
        /// Same steps and order as BtLW2_Click, with a width of 5.
        /// </summary>
        private void BtLW5_Click(object sender, RoutedEventArgs e)
        {
            SetPaintObjLineWidth(5);
            BottomToolDlg viewer = (BottomToolDlg)Owner;
            viewer.LineWidthEvent();
            Close();
        }

        /// <summary>
        /// Same steps and order as BtLW2_Click, with a width of 8.
        /// </summary>
        private void BtLW8_Click(object sender, RoutedEventArgs e)
        {
            SetPaintObjLineWidth(8);
            BottomToolDlg viewer = (BottomToolDlg)Owner;
            viewer.LineWidthEvent();
            Close();
        }

        /// <summary>
        /// Same steps and order as BtLW2_Click, with a width of 12.
        /// </summary>
        private void BtLW12_Click(object sender, RoutedEventArgs e)
        {
            SetPaintObjLineWidth(12);
            BottomToolDlg viewer = (BottomToolDlg)Owner;
            viewer.LineWidthEvent();
            Close();
        }

        /// <summary>
        /// Same steps and order as BtLW2_Click, with a width of 16.
        /// </summary>
        private void BtLW16_Click(object sender, RoutedEventArgs e)
        {
            SetPaintObjLineWidth(16);
            BottomToolDlg viewer = (BottomToolDlg)Owner;
            viewer.LineWidthEvent();
            Close();
        }

        /// <summary>
        /// Same steps and order as BtLW2_Click, with a width of 20.
        /// </summary>
        private void BtLW20_Click(object sender, RoutedEventArgs e)
        {
            SetPaintObjLineWidth(20);
            BottomToolDlg viewer = (BottomToolDlg)Owner;
            viewer.LineWidthEvent();
            Close();
        }

        /// <summary>
        /// Same steps and order as BtLW2_Click, with a width of 25, the largest width offered. Any
        /// width added later also needs a branch in UpdateLWToolUI so that its button can be
        /// highlighted.
        /// </summary>
        private void BtLW25_Click(object sender, RoutedEventArgs e)
        {
            SetPaintObjLineWidth(25);
            BottomToolDlg viewer = (BottomToolDlg)Owner;
            viewer.LineWidthEvent();
            Close();
        }
    }
}
