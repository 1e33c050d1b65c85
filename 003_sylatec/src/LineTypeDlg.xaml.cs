/*
 * A small picker window for the line style of the four line paint types. On load, it swaps in the
 * program's language dictionary and highlights the button that matches the global pPaintType. A
 * click on one of the four buttons takes effect only while pPaintType is already a line type. In
 * that case it writes the new type into pPaintType, copies it to the per-pen slot chosen by
 * PenType, refreshes the highlight and calls the owner's LineTypeDlgEvent. It then sets isDrawing
 * and closes. Every click closes the window, whether or not anything changed.
 */
using System;
using System.Windows;
using System.Drawing;
using System.Windows.Media;
using System.Windows.Controls;

namespace sylatec
{
    /// <summary>
    /// LineTypeDlg.xaml 的交互逻辑
    /// </summary>
    public partial class LineTypeDlg : Window
    {
        /// <summary>
        /// InitializeComponent creates the BtLineType buttons that every other method touches.
        /// Nothing else happens here, so the first highlight is left to Window_Loaded.
        /// </summary>
        public LineTypeDlg()
        {
            InitializeComponent();
        }
        /// <summary>
        /// Each branch assigns all four buttons, so after a match exactly one button has a
        /// one-pixel border and a DeepSkyBlue background, and the rest are borderless and
        /// Transparent. For example, ptDottedL lights BtLineType3 and clears 1, 2 and 4. A type
        /// outside these four, such as a shape type, matches no branch and leaves every button as
        /// it was.
        /// </summary>
        private void UpdateLineTypeToolsUI(@global.PaintType type)
        {
            if (type == @global.PaintType.ptArbitraryL)
            {
                BtLineType1.BorderThickness = new Thickness(1, 1, 1, 1);
                BtLineType1.Background = System.Windows.Media.Brushes.DeepSkyBlue;

                BtLineType2.BorderThickness = new Thickness(0, 0, 0, 0);
                BtLineType2.Background = System.Windows.Media.Brushes.Transparent;

                BtLineType3.BorderThickness = new Thickness(0, 0, 0, 0);
                BtLineType3.Background = System.Windows.Media.Brushes.Transparent;

                BtLineType4.BorderThickness = new Thickness(0, 0, 0, 0);
                BtLineType4.Background = System.Windows.Media.Brushes.Transparent;
            }
            if (type == @global.PaintType.ptStraightL)
            {
                BtLineType1.BorderThickness = new Thickness(0, 0, 0, 0);
                BtLineType1.Background = System.Windows.Media.Brushes.Transparent;

                BtLineType2.BorderThickness = new Thickness(1, 1, 1, 1);
                BtLineType2.Background = System.Windows.Media.Brushes.DeepSkyBlue;

                BtLineType3.BorderThickness = new Thickness(0, 0, 0, 0);
                BtLineType3.Background = System.Windows.Media.Brushes.Transparent;

                BtLineType4.BorderThickness = new Thickness(0, 0, 0, 0);
                BtLineType4.Background = System.Windows.Media.Brushes.Transparent;
            }
            if (type == @global.PaintType.ptDottedL)
            {
                BtLineType1.BorderThickness = new Thickness(0, 0, 0, 0);
                BtLineType1.Background = System.Windows.Media.Brushes.Transparent;

                BtLineType2.BorderThickness = new Thickness(0, 0, 0, 0);
                BtLineType2.Background = System.Windows.Media.Brushes.Transparent;

                BtLineType3.BorderThickness = new Thickness(1, 1, 1, 1);
                BtLineType3.Background = System.Windows.Media.Brushes.DeepSkyBlue;

                BtLineType4.BorderThickness = new Thickness(0, 0, 0, 0);
                BtLineType4.Background = System.Windows.Media.Brushes.Transparent;
            }
            if (type == @global.PaintType.ptArrowL)
            {
                BtLineType1.BorderThickness = new Thickness(0, 0, 0, 0);
                BtLineType1.Background = System.Windows.Media.Brushes.Transparent;

                BtLineType2.BorderThickness = new Thickness(0, 0, 0, 0);
                BtLineType2.Background = System.Windows.Media.Brushes.Transparent;

                BtLineType3.BorderThickness = new Thickness(0, 0, 0, 0);
                BtLineType3.Background = System.Windows.Media.Brushes.Transparent;

                BtLineType4.BorderThickness = new Thickness(1, 1, 1, 1);
                BtLineType4.Background = System.Windows.Media.Brushes.DeepSkyBlue;
            }
        }
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            ResourceDictionary langRd = null;

            // The program's language dictionary; null leaves the current dictionaries.
            langRd = @global.GetResourceDictionary(@global.pLangusge);

            if (langRd != null)
            {
                // Clear removes every merged dictionary of this window, including any merged from
                // the XAML, so afterwards only the language dictionary remains merged. Clear runs
                // before Add so that the new dictionary is not removed again.
                if (this.Resources.MergedDictionaries.Count > 0)
                { this.Resources.MergedDictionaries.Clear(); }

                this.Resources.MergedDictionaries.Add(langRd);
            }

            // The highlight comes from the shared pPaintType rather than from the per-pen slots.
            // When a non-line type is active, no button is highlighted.
            UpdateLineTypeToolsUI(@global.pPaintType);
        }
        /// <summary>
        /// Picks the freehand line type (ptArbitraryL). BtLineType2 to BtLineType4 follow the same
        /// steps with their own type, so a change to this sequence has to be repeated in all four
        /// handlers.
        /// </summary>
        private void BtLineType1_Click(object sender, RoutedEventArgs e)
        {
            // This guard keeps the dialog from replacing a shape or other non-line paint type. If
            // pPaintType is none of the four line types, the click only closes the window.
            if (@global.pPaintType == @global.PaintType.ptArbitraryL 
                || @global.pPaintType == @global.PaintType.ptStraightL 
                || @global.pPaintType == @global.PaintType.ptDottedL 
                || @global.pPaintType == @global.PaintType.ptArrowL)
            {
                @global.pPaintType = @global.PaintType.ptArbitraryL;

                // PenType picks which stored line type is updated: RingPen writes pLineTypeA,
                // PainBucketPen writes pLineTypeB and FreePen writes pLineTypeC. For any other
                // PenType no slot changes, although pPaintType has already been set above.
                if (@global.PenType == (int)@global.penType.RingPen)
                    @global.pLineTypeA = @global.pPaintType;
                else if (@global.PenType == (int)@global.penType.PainBucketPen)
                    @global.pLineTypeB = @global.pPaintType;
                else if (@global.PenType == (int)@global.penType.FreePen)
                    @global.pLineTypeC = @global.pPaintType;

                // This repaints the buttons just before the window closes, so the only visible
                // result is a brief change of highlight.
                UpdateLineTypeToolsUI(@global.pPaintType);

                // The hard cast requires the dialog's Owner to be a BottomToolDlg. With no owner,
                // LineTypeDlgEvent is called on null; an owner of another type makes the cast
                // throw.
                BottomToolDlg pBottomToolDlg2 = (BottomToolDlg)this.Owner;

                // The globals are already updated when the owner is notified, so LineTypeDlgEvent
                // reads the new type. If this call throws, those globals stay changed while
                // isDrawing is not set and the window stays open.
                pBottomToolDlg2.LineTypeDlgEvent();

                // isDrawing is set only on the path that changed the line type, after the owner
                // has been notified. The else branch leaves it as it was.
                @global.isDrawing = true;

                this.Close();
            }
            else
            {
                // The click had no effect, so closing is the only outcome.
                this.Close();
            }
        }
        /// <summary>
        /// Same steps as BtLineType1_Click, but selects ptStraightL, which highlights the second
        /// button.
        /// </summary>
        private void BtLineType2_Click(object sender, RoutedEventArgs e)
        {
            if (@global.pPaintType == @global.PaintType.ptArbitraryL
                || @global.pPaintType == @global.PaintType.ptStraightL
                || @global.pPaintType == @global.PaintType.ptDottedL
                || @global.pPaintType == @global.PaintType.ptArrowL)
            {
                @global.pPaintType = @global.PaintType.ptStraightL;

                if (@global.PenType == (int)@global.penType.RingPen)
                    @global.pLineTypeA = @global.pPaintType;
                else if (@global.PenType == (int)@global.penType.PainBucketPen)
                    @global.pLineTypeB = @global.pPaintType;
                else if (@global.PenType == (int)@global.penType.FreePen)
                    @global.pLineTypeC = @global.pPaintType;

                UpdateLineTypeToolsUI(@global.pPaintType);

                BottomToolDlg pBottomToolDlg2 = (BottomToolDlg)this.Owner;

                pBottomToolDlg2.LineTypeDlgEvent();

                @global.isDrawing = true;

                this.Close();
            }
            else
            {
                this.Close();
            }
        }
        /// <summary>
        /// Same steps as BtLineType1_Click, but selects ptDottedL, which highlights the third
        /// button.
        /// </summary>
        private void BtLineType3_Click(object sender, RoutedEventArgs e)
        {
            if (@global.pPaintType == @global.PaintType.ptArbitraryL
                || @global.pPaintType == @global.PaintType.ptStraightL
                || @global.pPaintType == @global.PaintType.ptDottedL
                || @global.pPaintType == @global.PaintType.ptArrowL)
            {
                @global.pPaintType = @global.PaintType.ptDottedL;

                if (@global.PenType == (int)@global.penType.RingPen)
                    @global.pLineTypeA = @global.pPaintType;
                else if (@global.PenType == (int)@global.penType.PainBucketPen)
                    @global.pLineTypeB = @global.pPaintType;
                else if (@global.PenType == (int)@global.penType.FreePen)
                    @global.pLineTypeC = @global.pPaintType;

                UpdateLineTypeToolsUI(@global.pPaintType);

                BottomToolDlg pBottomToolDlg2 = (BottomToolDlg)this.Owner;

                pBottomToolDlg2.LineTypeDlgEvent();

                @global.isDrawing = true;

                this.Close();
            }
            else
            {
                this.Close();
            }
        }
        /// <summary>
        /// Same steps as BtLineType1_Click, but selects ptArrowL, which highlights the fourth
        /// button. A call to LineTypeDlgEvent here runs before isDrawing is set, the same as in the
        /// other three handlers.
        /// </summary>
        private void BtLineType4_Click(object sender, RoutedEventArgs e)
        {
            if (@global.pPaintType == @global.PaintType.ptArbitraryL
                || @global.pPaintType == @global.PaintType.ptStraightL
                || @global.pPaintType == @global.PaintType.ptDottedL
                || @global.pPaintType == @global.PaintType.ptArrowL)
            {
                @global.pPaintType = @global.PaintType.ptArrowL;

                if (@global.PenType == (int)@global.penType.RingPen)
                    @global.pLineTypeA = @global.pPaintType;
                else if (@global.PenType == (int)@global.penType.PainBucketPen)
                    @global.pLineTypeB = @global.pPaintType;
                else if (@global.PenType == (int)@global.penType.FreePen)
                    @global.pLineTypeC = @global.pPaintType;

                UpdateLineTypeToolsUI(@global.pPaintType);

                BottomToolDlg pBottomToolDlg2 = (BottomToolDlg)this.Owner;

                pBottomToolDlg2.LineTypeDlgEvent();

                @global.isDrawing = true;

                this.Close();
            }
            else
            {
                this.Close();
            }
        }
    }
}
