/*
 * Lets the user change the alpha (opacity) of the colour brush of the current paint tool while
 * keeping its RGB. The static `global` class holds the shared state: `pPaintType` and `PenType`
 * pick which paint object's `mColor` brush is in play. `Window_Loaded` reads that brush into the
 * colour swatch, the slider and the percent label, then starts a one-second timer. Only after the
 * timer fires do slider moves build a new brush with the slider's alpha, store it back on the same
 * paint object through `SetPaintObjTransVal`, and call `TransDlgEvent` on the owning
 * `PaintToolDlg`.
 */
using System;
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;
using System.Windows.Threading;

namespace ImagesCmp
{
    /// <summary>
    /// Interaction logic for TransDlg.xaml
    /// </summary>
    public partial class TransDlg : Window
    {
        /// <summary>
        /// Gate for `Slider_ValueChanged`. It stays false until one second after load. Setting the
        /// slider's range and initial value in `Window_Loaded` raises `ValueChanged`, and without
        /// this gate those setup writes would be stored back as a user change and sent to the
        /// owner.
        /// </summary>
        bool isCanChange = false;

        public TransDlg()
        {
            InitializeComponent();
        }

        #region Update UI Function
        /// <summary>
        /// Shows the brush in the swatch and puts its alpha byte on the slider. The label shows
        /// alpha as a whole percent of 255, and the cast truncates rather than rounds. For example,
        /// A = 128 gives 128 / 255 * 100 = 50.19, shown as "50 %". `valueA` is a double, so the
        /// division is floating point and not integer division that would give 0.
        /// </summary>
        private void UpdateTransUI(SolidColorBrush mColor)
        {
            Color tempColor = mColor.Color;
            double valueA;
            valueA = tempColor.A;
            LabelColorVal.Background = mColor;
            TransSlider.Value = valueA;
            LabelTextVal.Content = Convert.ToString((int)((valueA / 255) * 100)) + " %";
        } 
        #endregion

        #region SetPaintObjTransVal
        /// <summary>
        /// Truncates the slider value to an int. The slider range of 1 to 255 set on load keeps
        /// this inside a byte. `tempColor` starts from `PaintArbitraryLObjA` so it is definitely
        /// assigned, and that colour is used as-is when no branch below matches the current paint
        /// type.
        /// </summary>
        private void SetPaintObjTransVal()
        {
            int valueA = (int)TransSlider.Value;
            Color tempColor = global.PaintArbitraryLObjA.mColor.Color;

            // Line tools have three pens picked by `PenType` 0, 1 or 2. A `PenType` outside that
            // range leaves `tempColor` unchanged.
            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {
                if (global.PenType == 0)
                    tempColor = global.PaintArbitraryLObjA.mColor.Color;
                else if (global.PenType == 1)
                    tempColor = global.PaintArbitraryLObjB.mColor.Color;
                else if (global.PenType == 2)
                    tempColor = global.PaintArbitraryLObjC.mColor.Color;
            }
            if (global.pPaintType == global.PaintType.ptArrowL)
            {
                if (global.PenType == 0)
                    tempColor = global.PaintArrowLObjA.mColor.Color;
                else if (global.PenType == 1)
                    tempColor = global.PaintArrowLObjB.mColor.Color;
                else if (global.PenType == 2)
                    tempColor = global.PaintArrowLObjC.mColor.Color;
            }
            if (global.pPaintType == global.PaintType.ptDottedL)
            {
                if (global.PenType == 0)
                    tempColor = global.PaintDottedLObjA.mColor.Color;
                else if (global.PenType == 1)
                    tempColor = global.PaintDottedLObjB.mColor.Color;
                else if (global.PenType == 2)
                    tempColor = global.PaintDottedLObjC.mColor.Color;
            }
            if (global.pPaintType == global.PaintType.ptStraightL)
            {
                if (global.PenType == 0)
                    tempColor = global.PaintStraightLObjA.mColor.Color;
                else if (global.PenType == 1)
                    tempColor = global.PaintStraightLObjB.mColor.Color;
                else if (global.PenType == 2)
                    tempColor = global.PaintStraightLObjC.mColor.Color;

            }
            // The shape and flash tools have a single paint object each, so `PenType` is not
            // consulted for them.
            if (global.pPaintType == global.PaintType.ptCircular)
                tempColor = global.PaintCirlObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptRectangle)
                tempColor = global.PaintRectObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptTriangle)
                tempColor = global.PaintTriaObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptDiamond)
                tempColor = global.PaintDiamondObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptFillTriangle)
                tempColor = global.PaintFillTriaObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptFillRectangle)
                tempColor = global.PaintFillRectObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptFillCircular)
                tempColor = global.PaintFillCirlObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptFillDiamond)
                tempColor = global.PaintFillDiamondObj.mColor.Color;
            if (global.pPaintType == global.PaintType.ptFlashL)
                tempColor = global.PaintFlashLObj.mColor.Color;


            // Builds the new colour from the slider's alpha and the current brush's RGB. For
            // example, slider 64.7 truncates to 64, and (A 255, R 10, G 20, B 30) becomes (A 64, R
            // 10, G 20, B 30). A fresh `SolidColorBrush` is created and assigned, not a change to
            // the existing brush's `Color`.
            Color mtempColor;
            mtempColor = new Color();
            mtempColor.A = (byte)valueA;
            mtempColor.R = tempColor.R;
            mtempColor.G = tempColor.G;
            mtempColor.B = tempColor.B;
            SolidColorBrush tempSolidColorBrush = new SolidColorBrush();
            tempSolidColorBrush.Color = mtempColor;
            LabelColorVal.Background = tempSolidColorBrush;

            // Stores the new brush on the object picked by the same `pPaintType` and `PenType`
            // tests used to read `tempColor` above. The two selection blocks must list the same
            // cases, or the RGB read from one tool would be saved onto another.
            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {
                if (global.PenType == 0)
                    global.PaintArbitraryLObjA.mColor = tempSolidColorBrush;
                else if (global.PenType == 1)
                    global.PaintArbitraryLObjB.mColor = tempSolidColorBrush;
                else if (global.PenType == 2)
                    global.PaintArbitraryLObjC.mColor = tempSolidColorBrush;
            }
            if (global.pPaintType == global.PaintType.ptArrowL)
            {
                if (global.PenType == 0)
                    global.PaintArrowLObjA.mColor = tempSolidColorBrush;
                else if (global.PenType == 1)
                    global.PaintArrowLObjB.mColor = tempSolidColorBrush;
                else if (global.PenType == 2)
                    global.PaintArrowLObjC.mColor = tempSolidColorBrush;

            }
            if (global.pPaintType == global.PaintType.ptDottedL)
            {
                if (global.PenType == 0)
                    global.PaintDottedLObjA.mColor = tempSolidColorBrush;
                else if (global.PenType == 1)
                    global.PaintDottedLObjB.mColor = tempSolidColorBrush;
                else if (global.PenType == 2)
                    global.PaintDottedLObjC.mColor = tempSolidColorBrush;

            }
            if (global.pPaintType == global.PaintType.ptStraightL)
            {
                if (global.PenType == 0)
                    global.PaintStraightLObjA.mColor = tempSolidColorBrush;
                else if (global.PenType == 1)
                    global.PaintStraightLObjB.mColor = tempSolidColorBrush;
                else if (global.PenType == 2)
                    global.PaintStraightLObjC.mColor = tempSolidColorBrush;

            }
            if (global.pPaintType == global.PaintType.ptCircular)
                global.PaintCirlObj.mColor = tempSolidColorBrush;
            if (global.pPaintType == global.PaintType.ptRectangle)
                global.PaintRectObj.mColor = tempSolidColorBrush;
            if (global.pPaintType == global.PaintType.ptTriangle)
                global.PaintTriaObj.mColor = tempSolidColorBrush;
            if (global.pPaintType == global.PaintType.ptDiamond)
                global.PaintDiamondObj.mColor = tempSolidColorBrush;
            if (global.pPaintType == global.PaintType.ptFillTriangle)
                global.PaintFillTriaObj.mColor = tempSolidColorBrush;
            if (global.pPaintType == global.PaintType.ptFillRectangle)
                global.PaintFillRectObj.mColor = tempSolidColorBrush;
            if (global.pPaintType == global.PaintType.ptFillCircular)
                global.PaintFillCirlObj.mColor = tempSolidColorBrush;
            if (global.pPaintType == global.PaintType.ptFillDiamond)
                global.PaintFillDiamondObj.mColor = tempSolidColorBrush;
            if (global.pPaintType == global.PaintType.ptFlashL)
                global.PaintFlashLObj.mColor = tempSolidColorBrush;

        } 
        #endregion

        /// <summary>
        /// Sets the range before any value is shown, so the slider always maps to an alpha byte
        /// from 1 to 255. `UpdateTransUI` then fills the swatch, slider and label from whichever
        /// brush matches the current paint type and pen. The eraser is among the types read here.
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            TransSlider.Minimum = 1;
            TransSlider.Maximum = 255;

            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {
                if (global.PenType == 0)
                    UpdateTransUI(global.PaintArbitraryLObjA.mColor);
                else if (global.PenType == 1)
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
                TransSlider.Value = global.PaintFlashLObj.mColor.Color.A;
            }
            if (global.pPaintType == global.PaintType.ptEraser)
                UpdateTransUI(global.PaintEraserObj.mColor);


            // One-shot delay: after one second the tick opens the `isCanChange` gate and stops the
            // timer, so it fires once per load. The lambda captures the local `timer` so it can
            // stop itself.
            DispatcherTimer timer = new DispatcherTimer();
            timer.Interval = new TimeSpan(0, 0, 1);
            timer.Tick += (tickSender, tickArgs) => { isCanChange = true; timer.Stop(); }; timer.Start();
        }
        /// <summary>
        /// Runs only once the load delay has passed. It recomputes the percent label with the same
        /// truncating formula as `UpdateTransUI`, writes the new alpha into the global paint
        /// object, and then notifies the owner. `Owner` must be a `PaintToolDlg`: a different
        /// window type makes the cast throw, and a null owner makes the `TransDlgEvent` call throw.
        /// </summary>
        private void Slider_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            if (isCanChange)
            {
                LabelTextVal.Content = Convert.ToString((int)((TransSlider.Value / 255) * 100)) + " %";
                SetPaintObjTransVal();
                PaintToolDlg t = (PaintToolDlg)this.Owner;
                t.TransDlgEvent();
            }
        }

        private void TransSlider_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            
        }
    }

}
