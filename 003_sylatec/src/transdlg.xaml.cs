/*
 * Lets the user set the alpha (opacity) of the current drawing tool's color. On load it picks the
 * brush for global.pPaintType (and, for the four line types, the global.PenType slot 0 to 2) and
 * shows it in a color label, a 1 to 255 slider and a percent text. After a one-second delay, each
 * slider move builds a new brush with the slider's alpha and the old red, green and blue. It
 * stores that brush back on the same global object and calls TransDlgEvent on the owner, which
 * must be a BottomToolDlg.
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

namespace sylatec
{
    /// <summary>
    /// TransDlg.xaml 的交互逻辑
    /// </summary>
    public partial class TransDlg : System.Windows.Window
    {
        /// <summary>
        /// Becomes true only when the one-second timer started in Window_Loaded ticks. Until then
        /// Slider_ValueChanged ignores every change, including the one caused by filling the slider
        /// from the stored color.
        /// </summary>
        private Boolean isCanChange = false;

        public TransDlg()
        {
            InitializeComponent();
        }
        
        /// <summary>
        /// Shows a brush's alpha in three places. The label gets the brush itself as its
        /// background, the slider gets the raw alpha, and the text gets a truncated percent: alpha
        /// 128 gives 128 / 255 * 100 = 50.19, shown as "50%". The slider keeps its value within 1
        /// to 255, so alpha 0 puts it at 1 while the text still reads "0%".
        /// </summary>
        private void UpdateTransUI(System.Windows.Media.SolidColorBrush mColor)
        {
            Color tmpColor = mColor.Color;
            double tmpVal = tmpColor.A;

            this.LabelColorVal.Background = mColor;
            this.TransSlider.Value = tmpVal;
            this.LabelTextVal.Content = Convert.ToString((int)((tmpVal / 255.0) * 100)) + "%";
        }

        /// <summary>
        /// Rebuilds the current tool's brush with the slider's alpha. The lookup starts from
        /// ArbitraryLObjA's color, so a paint type not listed below, such as ptEraser, takes its
        /// red, green and blue from that object.
        /// </summary>
        private void SetPaintObjTransVal()
        {
            // The slider limits are 1 to 255, so the truncated value fits the byte cast below; for
            // example, 200.6 becomes 200.
            int A = (int)this.TransSlider.Value;
            Color tmpA = global.PaintArbitraryLObjA.mColor.Color;
            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {
                if (global.PenType == 0)
                    tmpA = global.PaintArbitraryLObjA.mColor.Color;
                else if (global.PenType == 1)
                    tmpA = global.PaintArbitraryLObjB.mColor.Color;
                else if (global.PenType == 2)
                    tmpA = global.PaintArbitraryLObjC.mColor.Color;
            }
            if (global.pPaintType == global.PaintType.ptArrowL)
            {
                if (global.PenType == 0)
                    tmpA = global.PaintArrowLObjA.mColor.Color;
                else if (global.PenType == 1)
                    tmpA = global.PaintArrowLObjB.mColor.Color;
                else if (global.PenType == 2)
                    tmpA = global.PaintArrowLObjC.mColor.Color;
            }
            if (global.pPaintType == global.PaintType.ptDottedL)
            {
                if (global.PenType == 0)
                    tmpA = global.PaintDottedLObjA.mColor.Color;
                else if (global.PenType == 1)
                    tmpA = global.PaintDottedLObjB.mColor.Color;
                else if (global.PenType == 2)
                    tmpA = global.PaintDottedLObjC.mColor.Color;
            }
            if (global.pPaintType == global.PaintType.ptStraightL)
            {
                if (global.PenType == 0)
                    tmpA = global.PaintStraightLObjA.mColor.Color;
                else if (global.PenType == 1)
                    tmpA = global.PaintStraightLObjB.mColor.Color;
                else if (global.PenType == 2)
                    tmpA = global.PaintStraightLObjC.mColor.Color;
            }
            if (global.pPaintType == global.PaintType.ptCircular)
                tmpA = global.PaintCirlObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptRectangle)
                tmpA = global.PaintRectObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptTriangle)
                tmpA = global.PaintTriaObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptDiamond)
                tmpA = global.PaintDiamondObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptFillTriangle)
                tmpA = global.PaintFillTriaObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptFillRectangle)
                tmpA = global.PaintFillRectObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptFillCircular)
                tmpA = global.PaintFillCirlObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptFillDiamond)
                tmpA = global.PaintFillDiamondObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptFlashL)
                tmpA = global.PaintFlashLObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptWords)
                tmpA = global.PaintWordsObj.mColor.Color;

            // new Color() starts with every channel at 0, and only the alpha changes. In ARGB
            // order, opaque red (255,255,0,0) with the slider at 128 becomes (128,255,0,0).
            Color tmp = new Color();
            tmp.A = (byte)A;
            tmp.R = tmpA.R;
            tmp.G = tmpA.G;
            tmp.B = tmpA.B;
            // The Brushes properties return frozen brushes that cannot be edited, so a new brush
            // is made for each change. The label preview and the stored object share this fresh
            // instance, and PenParamDlg's reference check against Brushes values does not match
            // it.
            System.Windows.Media.SolidColorBrush tmpBrush = new System.Windows.Media.SolidColorBrush();
            tmpBrush.Color = tmp;
            this.LabelColorVal.Background = tmpBrush;

            // The write-back uses the same paint type and PenType choice as the lookup above, so
            // the brush returns to the object its color was read from. For an unlisted type such
            // as ptEraser, it reaches only the label.
            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {
                if (global.PenType == 0)
                    global.PaintArbitraryLObjA.mColor = tmpBrush;
                else if (global.PenType == 1)
                    global.PaintArbitraryLObjB.mColor = tmpBrush;
                else if (global.PenType == 2)
                    global.PaintArbitraryLObjC.mColor = tmpBrush;
            }
            if (global.pPaintType == global.PaintType.ptArrowL)
            {
                if (global.PenType == 0)
                    global.PaintArrowLObjA.mColor = tmpBrush;
                else if (global.PenType == 1)
                    global.PaintArrowLObjB.mColor = tmpBrush;
                else if (global.PenType == 2)
                    global.PaintArrowLObjC.mColor = tmpBrush;
            }
            if (global.pPaintType == global.PaintType.ptDottedL)
            {
                if (global.PenType == 0)
                    global.PaintDottedLObjA.mColor = tmpBrush;
                else if (global.PenType == 1)
                    global.PaintDottedLObjB.mColor = tmpBrush;
                else if (global.PenType == 2)
                    global.PaintDottedLObjC.mColor = tmpBrush;
            }
            if (global.pPaintType == global.PaintType.ptStraightL)
            {
                if (global.PenType == 0)
                    global.PaintStraightLObjA.mColor = tmpBrush;
                else if (global.PenType == 1)
                    global.PaintStraightLObjB.mColor = tmpBrush;
                else if (global.PenType == 2)
                    global.PaintStraightLObjC.mColor = tmpBrush;
            }
            if (global.pPaintType == global.PaintType.ptCircular)
                global.PaintCirlObj.mColor = tmpBrush;
            if (global.pPaintType == global.PaintType.ptRectangle)
                global.PaintRectObj.mColor = tmpBrush;
            if (global.pPaintType == global.PaintType.ptTriangle)
                global.PaintTriaObj.mColor = tmpBrush;
            if (global.pPaintType == global.PaintType.ptDiamond)
                global.PaintDiamondObj.mColor = tmpBrush;
            if (global.pPaintType == global.PaintType.ptFillTriangle)
                global.PaintFillTriaObj.mColor = tmpBrush;
            if (global.pPaintType == global.PaintType.ptFillRectangle)
                global.PaintFillRectObj.mColor = tmpBrush;
            if (global.pPaintType == global.PaintType.ptFillCircular)
                global.PaintFillCirlObj.mColor = tmpBrush;
            if (global.pPaintType == global.PaintType.ptFillDiamond)
                global.PaintFillDiamondObj.mColor = tmpBrush;
            if (global.pPaintType == global.PaintType.ptFlashL)
                global.PaintFlashLObj.mColor = tmpBrush;
            if (global.pPaintType == global.PaintType.ptWords)
                global.PaintWordsObj.mColor = tmpBrush;
        
        }



        /// <summary>
        /// The range is set before any value is assigned, because WPF keeps Value within
        /// Minimum..Maximum. A stored alpha outside a narrower range from the XAML would otherwise
        /// be clipped.
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            this.TransSlider.Minimum = 1;
            this.TransSlider.Maximum = 255;

            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {
                if (global.PenType == 0)
                    UpdateTransUI(global.PaintArbitraryLObjA.mColor);
                else if(global.PenType == 1)
                    UpdateTransUI(global.PaintArbitraryLObjB.mColor);
                else if (global.PenType == 2)
                    UpdateTransUI(global.PaintArbitraryLObjC.mColor);
            }
            if (global.pPaintType == global.PaintType.ptArrowL)
            {
                if (global.PenType == 0)
                    UpdateTransUI(global.PaintArrowLObjA.mColor);
                else if (global.PenType == 1)
                    UpdateTransUI(global.PaintArrowLObjB.mColor);
                else if (global.PenType == 2)
                    UpdateTransUI(global.PaintArrowLObjC.mColor);
            }
            if (global.pPaintType == global.PaintType.ptDottedL)
            {
                if (global.PenType == 0)
                    UpdateTransUI(global.PaintDottedLObjA.mColor);
                else if (global.PenType == 1)
                    UpdateTransUI(global.PaintDottedLObjB.mColor);
                else if (global.PenType == 2)
                    UpdateTransUI(global.PaintDottedLObjC.mColor);
            }
            if (global.pPaintType == global.PaintType.ptStraightL)
            {
                if (global.PenType == 0)
                    UpdateTransUI(global.PaintStraightLObjA.mColor);
                else if (global.PenType == 1)
                    UpdateTransUI(global.PaintStraightLObjB.mColor);
                else if (global.PenType == 2)
                    UpdateTransUI(global.PaintStraightLObjC.mColor);
            }
            if (global.pPaintType == global.PaintType.ptCircular)
                UpdateTransUI(global.PaintCirlObj.mColor);
            if (global.pPaintType == global.PaintType.ptRectangle)
                UpdateTransUI(global.PaintRectObj.mColor);
            if (global.pPaintType == global.PaintType.ptTriangle)
                UpdateTransUI(global.PaintTriaObj.mColor);
            if (global.pPaintType == global.PaintType.ptDiamond)
                UpdateTransUI(global.PaintDiamondObj.mColor);
            if (global.pPaintType == global.PaintType.ptFillTriangle)
                UpdateTransUI(global.PaintFillTriaObj.mColor);
            if (global.pPaintType == global.PaintType.ptFillRectangle)
                UpdateTransUI(global.PaintFillRectObj.mColor);
            if (global.pPaintType == global.PaintType.ptFillCircular)
                UpdateTransUI(global.PaintFillCirlObj.mColor);
            if (global.pPaintType == global.PaintType.ptFillDiamond)
                UpdateTransUI(global.PaintFillDiamondObj.mColor);
            if (global.pPaintType == global.PaintType.ptFlashL)
            {
                UpdateTransUI(global.PaintFlashLObj.mColor);
                this.TransSlider.Value = global.PaintFlashLObj.mColor.Color.A;
            }
            if (global.pPaintType == global.PaintType.ptWords)
            {
                UpdateTransUI(global.PaintWordsObj.mColor);
                this.TransSlider.Value = global.PaintWordsObj.mColor.Color.A;
            }
            if (global.pPaintType == global.PaintType.ptEraser)
                UpdateTransUI(global.PaintEraserObj.mColor);

            // A one-shot timer: after one second its first Tick sets isCanChange and stops the
            // timer, reaching it through the captured local. Slider moves in that first second are
            // dropped, not queued.
            System.Windows.Threading.DispatcherTimer myTimer = new System.Windows.Threading.DispatcherTimer();
            myTimer.Interval = new TimeSpan(0, 0, 1);
            myTimer.Tick += delegate (object a, EventArgs b) {
                this.isCanChange = true;
                myTimer.Stop();
            };
            myTimer.Start();
        }

        /// <summary>
        /// After the delay, updates the percent text, stores the new alpha and notifies the owner.
        /// Owner is cast without a check, so it must be a BottomToolDlg whenever the slider moves.
        /// </summary>
        private void Slider_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            if (this.isCanChange)
            {
                this.LabelTextVal.Content = Convert.ToString((int)((this.TransSlider.Value / 255.0) * 100)) + "%";
                SetPaintObjTransVal();
                BottomToolDlg tmp = (BottomToolDlg)this.Owner;
                tmp.TransDlgEvent();
            }
        }

        private void TransSlider_SizeChanged(object sender, System.Windows.SizeChangedEventArgs e)
        {

        }
    }
}
