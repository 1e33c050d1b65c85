/*
 * Edits the line width and the color of the current drawing tool, which are held in objects on the
 * shared global class and chosen by global.pPaintType (and, for color, by global.PenType). On load
 * the width slider and the highlighted color button are filled from those objects. After that,
 * each slider move or button click writes the new value back and calls LineWidthEvent or
 * ColorDlgEvent on the owner window, so the owner must be a BottomToolDlg set before the dialog is
 * shown. The isCanDo flag keeps the slider from writing back while the controls are being filled.
 */
using System;
using System.Windows;
using System.Windows.Media;
using System.Windows.Threading;
using System.Windows.Interop;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Ink;
using System.Windows.Forms;
using System.Drawing.Imaging;
using Spire.Presentation.Drawing;

namespace sylatec.SecondDialog
{
    /// <summary>
    /// PenParamDlg.xaml 的交互逻辑
    /// </summary>
    public partial class PenParamDlg : System.Windows.Window
    {
        /// <summary>
        /// Stays false until Window_Loaded has filled the controls. While it is false, slider
        /// changes are not written to the paint objects, so loading the current width is not echoed
        /// back to the owner.
        /// </summary>
        private Boolean isCanDo = false;


        public PenParamDlg()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Reads the width from the A object of the current line type, whatever PenType is. For any
        /// other paint type, such as a shape, the slider shows the default 5. It is called while
        /// isCanDo is still false, so the assignment below raises ValueChanged without writing
        /// anything back.
        /// </summary>
        private void UpdatePensizeControlUI()
        {
            int tmpVal = 5;
            if (global.pPaintType == global.PaintType.ptArbitraryL)
                tmpVal = global.PaintArbitraryLObjA.mLineWidth;
            if (global.pPaintType == global.PaintType.ptArrowL)
                tmpVal = global.PaintArrowLObjA.mLineWidth;
            if (global.pPaintType == global.PaintType.ptDottedL)
                tmpVal = global.PaintDottedLObjA.mLineWidth;
            if (global.pPaintType == global.PaintType.ptStraightL)
                tmpVal = global.PaintStraightLObjA.mLineWidth;
            this.PenSizeSlider.Value = tmpVal;
        }

        /// <summary>
        /// Gives the button whose color matches the current line tool's brush a 0.3 border and sets
        /// the other five to 0. As with the width, the A object of each line type is read, and
        /// non-line types fall back to black.
        /// </summary>
        private void UpdatePencolorControlUI()
        {
            SolidColorBrush tmpBrush = System.Windows.Media.Brushes.Black;
            if (global.pPaintType == global.PaintType.ptArbitraryL)
                tmpBrush = global.PaintArbitraryLObjA.mColor;
            if (global.pPaintType == global.PaintType.ptArrowL)
                tmpBrush = global.PaintArrowLObjA.mColor;
            if (global.pPaintType == global.PaintType.ptDottedL)
                tmpBrush = global.PaintDottedLObjA.mColor;
            if (global.pPaintType == global.PaintType.ptStraightL)
                tmpBrush = global.PaintStraightLObjA.mColor;

            // SolidColorBrush has no == overload, so the brushes are compared by reference. The
            // stored brush matches only when it is the same object the Brushes property returns,
            // as when the click handlers here set it. A brush built elsewhere, such as the new
            // brush TransDlg stores after an alpha change, matches none of the cases and leaves
            // every border as it was.
            if (tmpBrush == System.Windows.Media.Brushes.Red)
            {
                this.BtRed.BorderThickness = new Thickness(0.3);
                this.BtOrange.BorderThickness = new Thickness(0);
                this.BtYellow.BorderThickness = new Thickness(0);
                this.BtYellowGreen.BorderThickness = new Thickness(0);
                this.BtSkyBlue.BorderThickness = new Thickness(0);
                this.BtBlack.BorderThickness = new Thickness(0);
            } else if (tmpBrush == System.Windows.Media.Brushes.Orange)
            {
                this.BtRed.BorderThickness = new Thickness(0);
                this.BtOrange.BorderThickness = new Thickness(0.3);
                this.BtYellow.BorderThickness = new Thickness(0);
                this.BtYellowGreen.BorderThickness = new Thickness(0);
                this.BtSkyBlue.BorderThickness = new Thickness(0);
                this.BtBlack.BorderThickness = new Thickness(0);
            }
            else if (tmpBrush == System.Windows.Media.Brushes.Yellow)
            {
                this.BtRed.BorderThickness = new Thickness(0);
                this.BtOrange.BorderThickness = new Thickness(0);
                this.BtYellow.BorderThickness = new Thickness(0.3);
                this.BtYellowGreen.BorderThickness = new Thickness(0);
                this.BtSkyBlue.BorderThickness = new Thickness(0);
                this.BtBlack.BorderThickness = new Thickness(0);
            }
            else if (tmpBrush == System.Windows.Media.Brushes.GreenYellow)
            {
                this.BtRed.BorderThickness = new Thickness(0);
                this.BtOrange.BorderThickness = new Thickness(0);
                this.BtYellow.BorderThickness = new Thickness(0);
                this.BtYellowGreen.BorderThickness = new Thickness(0.3);
                this.BtSkyBlue.BorderThickness = new Thickness(0);
                this.BtBlack.BorderThickness = new Thickness(0);
            }
            else if (tmpBrush == System.Windows.Media.Brushes.SkyBlue)
            {
                this.BtRed.BorderThickness = new Thickness(0);
                this.BtOrange.BorderThickness = new Thickness(0);
                this.BtYellow.BorderThickness = new Thickness(0);
                this.BtYellowGreen.BorderThickness = new Thickness(0);
                this.BtSkyBlue.BorderThickness = new Thickness(0.3);
                this.BtBlack.BorderThickness = new Thickness(0);
            }
            else if (tmpBrush == System.Windows.Media.Brushes.Black)
            {
                this.BtRed.BorderThickness = new Thickness(0);
                this.BtOrange.BorderThickness = new Thickness(0);
                this.BtYellow.BorderThickness = new Thickness(0);
                this.BtYellowGreen.BorderThickness = new Thickness(0);
                this.BtSkyBlue.BorderThickness = new Thickness(0);
                this.BtBlack.BorderThickness = new Thickness(0.3);
            }
        }

        /// <summary>
        /// Writes the width to the A object of the current line type. Shape types are left alone,
        /// and an unmatched paint type does nothing.
        /// </summary>
        private void SetPaintObjLineWidth(int lWidth)
        {
            if (global.pPaintType == global.PaintType.ptArbitraryL)
                global.PaintArbitraryLObjA.mLineWidth = lWidth;
            else if (global.pPaintType == global.PaintType.ptArrowL)
                global.PaintArrowLObjA.mLineWidth = lWidth;
            else if (global.pPaintType == global.PaintType.ptDottedL)
                global.PaintDottedLObjA.mLineWidth = lWidth;
            else if (global.pPaintType == global.PaintType.ptStraightL)
                global.PaintStraightLObjA.mLineWidth = lWidth;
        }

        /// <summary>
        /// Stores the brush in the object for the current paint type. For the four line types, slot
        /// A, B or C is picked by PenType 0, 1 or 2, and any other PenType value writes nothing.
        /// Shape and flash types have one object each, and types not listed here, such as ptWords,
        /// are ignored.
        /// </summary>
        private void SetPaintObjColor(System.Windows.Media.SolidColorBrush pColor)
        {
            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {
                if (global.PenType == 0)
                    global.PaintArbitraryLObjA.mColor = pColor;
                else if(global.PenType == 1)
                    global.PaintArbitraryLObjB.mColor = pColor;
                else if(global.PenType == 2)
                    global.PaintArbitraryLObjC.mColor = pColor;
            }
            if (global.pPaintType == global.PaintType.ptArrowL)
            {
                if (global.PenType == 0)
                    global.PaintArrowLObjA.mColor = pColor;
                else if (global.PenType == 1)
                    global.PaintArrowLObjB.mColor = pColor;
                else if (global.PenType == 2)
                    global.PaintArrowLObjC.mColor = pColor;
            }
            if (global.pPaintType == global.PaintType.ptDottedL)
            {
                if (global.PenType == 0)
                    global.PaintDottedLObjA.mColor = pColor;
                else if (global.PenType == 1)
                    global.PaintDottedLObjB.mColor = pColor;
                else if (global.PenType == 2)
                    global.PaintDottedLObjC.mColor = pColor;
            }

            if (global.pPaintType == global.PaintType.ptStraightL)
            {
                if (global.PenType == 0)
                    global.PaintStraightLObjA.mColor = pColor;
                else if(global.PenType == 1)
                    global.PaintStraightLObjB.mColor = pColor;
                else if (global.PenType == 2)
                    global.PaintStraightLObjC.mColor = pColor;
            }
            if (global.pPaintType == global.PaintType.ptCircular)
                global.PaintCirlObj.mColor = pColor;
            if (global.pPaintType == global.PaintType.ptRectangle)
                global.PaintRectObj.mColor = pColor;
            if (global.pPaintType == global.PaintType.ptTriangle)
                global.PaintTriaObj.mColor = pColor;
            if (global.pPaintType == global.PaintType.ptDiamond)
                global.PaintDiamondObj.mColor = pColor;
            if (global.pPaintType == global.PaintType.ptFillTriangle)
                global.PaintFillTriaObj.mColor = pColor;
            if (global.pPaintType == global.PaintType.ptFillRectangle)
                global.PaintFillRectObj.mColor = pColor;
            if (global.pPaintType == global.PaintType.ptFillCircular)
                global.PaintFillCirlObj.mColor = pColor;
            if (global.pPaintType == global.PaintType.ptFillDiamond)
                global.PaintFillDiamondObj.mColor = pColor;
            if (global.pPaintType == global.PaintType.ptFlashL)
                global.PaintFlashLObj.mColor = pColor;
        }


        /// <summary>
        /// Order matters here: both controls are filled before isCanDo turns true, so the slider
        /// assignment does not write back or notify the owner.
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            this.UpdatePensizeControlUI();
            this.UpdatePencolorControlUI();
            isCanDo = true;
        }

        /// <summary>
        /// After load, copies the truncated slider value (3.7 becomes 3) to the paint object and
        /// tells the owner to apply it.
        /// </summary>
        private void PenSizeSlider_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            // Any exception, such as one from a null Owner or an Owner that is not a
            // BottomToolDlg, is swallowed and the change is dropped without notice. The button
            // handlers below have no such guard.
            try
            {
                if (this.isCanDo)
                {
                    SetPaintObjLineWidth((int)PenSizeSlider.Value);
                    BottomToolDlg tmp = (BottomToolDlg)this.Owner;
                    tmp.LineWidthEvent();
                }
            }
            catch (Exception)
            {
                return;
            }
        }

        /// <summary>
        /// Steps the width down by one but never lets it reach the slider minimum itself. With a
        /// value of 2 and a minimum of 1, tmpVal is 1, 1 &lt;= 1 holds, and nothing changes.
        /// </summary>
        private void BtReduce_Click(object sender, RoutedEventArgs e)
        {
            int tmpVal = (int)PenSizeSlider.Value - 1;
            if (tmpVal <= PenSizeSlider.Minimum)
                return;
            // Setting Value raises ValueChanged, which after load already writes the width and
            // notifies the owner, so the two calls after it repeat that work.
            PenSizeSlider.Value = tmpVal;
            this.SetPaintObjLineWidth(tmpVal);
            BottomToolDlg tmp = (BottomToolDlg)this.Owner;
            tmp.LineWidthEvent();
        }

        /// <summary>
        /// Works like BtReduce_Click in the other direction: the width rises by one but never
        /// reaches the slider maximum, because tmpVal &gt;= Maximum returns early.
        /// </summary>
        private void BtAdd_Click(object sender, RoutedEventArgs e)
        {
            int tmpVal = (int)PenSizeSlider.Value + 1;
            if (tmpVal >= PenSizeSlider.Maximum)
                return;
            PenSizeSlider.Value = tmpVal;
            this.SetPaintObjLineWidth(tmpVal);
            BottomToolDlg tmp = (BottomToolDlg)this.Owner;
            tmp.LineWidthEvent();
        }

        /// <summary>
        /// Each color button follows the same order: store the brush for the current tool, let the
        /// owner apply it, then redraw the button borders from the stored value.
        /// </summary>
        private void BtRed_Click(object sender, RoutedEventArgs e)
        {
            this.SetPaintObjColor(System.Windows.Media.Brushes.Red);
            BottomToolDlg tmp = (BottomToolDlg)this.Owner;
            tmp.ColorDlgEvent();

            UpdatePencolorControlUI();
        }

        private void BtYellowGreen_Click(object sender, RoutedEventArgs e)
        {
            // The yellow-green button uses the GreenYellow brush, and UpdatePencolorControlUI
            // compares against the same property, so its highlight can match.
            this.SetPaintObjColor(System.Windows.Media.Brushes.GreenYellow);
            BottomToolDlg tmp = (BottomToolDlg)this.Owner;
            tmp.ColorDlgEvent();

            UpdatePencolorControlUI();
        }

        private void BtSkyBlue_Click(object sender, RoutedEventArgs e)
        {
            this.SetPaintObjColor(System.Windows.Media.Brushes.SkyBlue);
            BottomToolDlg tmp = (BottomToolDlg)this.Owner;
            tmp.ColorDlgEvent();
            UpdatePencolorControlUI();
        }

        private void BtYellow_Click(object sender, RoutedEventArgs e)
        {
            this.SetPaintObjColor(System.Windows.Media.Brushes.Yellow);
            BottomToolDlg tmp = (BottomToolDlg)this.Owner;
            tmp.ColorDlgEvent();
            UpdatePencolorControlUI();
        }

        private void BtOrange_Click(object sender, RoutedEventArgs e)
        {
            this.SetPaintObjColor(System.Windows.Media.Brushes.Orange);
            BottomToolDlg tmp = (BottomToolDlg)this.Owner;
            tmp.ColorDlgEvent();
            UpdatePencolorControlUI();
        }

        private void BtBlack_Click(object sender, RoutedEventArgs e)
        {
            this.SetPaintObjColor(System.Windows.Media.Brushes.Black);
            BottomToolDlg tmp = (BottomToolDlg)this.Owner;
            tmp.ColorDlgEvent();
            UpdatePencolorControlUI();
        }
    }
}
