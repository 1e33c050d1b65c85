/*
 * Runs a WPF dialog that picks one of eight shape tools (outline or filled triangle, rectangle,
 * circle, diamond) and a colour for the picked shape. All selection state lives in static members
 * of `global`: `pPaintType` and `pGemoType` hold the current tool, and each shape has its own
 * paint object whose `mColor` keeps that shape's colour. A shape click writes both tool fields,
 * restyles the tool buttons, notifies the owning `BottomToolDlg`, then re-reads the shape's stored
 * colour to restyle the palette. A colour click writes `mColor` on the current shape's object and
 * restyles the palette. On load the dialog applies the language dictionary and draws both button
 * groups from the existing global state.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace sylatec
{
    /// <summary>
    /// Interaction logic for GeomDlg.xaml
    /// </summary>
    public partial class GeomDlg : Window
    {
        public GeomDlg()
        {
            // Builds the XAML tree and assigns the named button fields; every later method touches
            // those fields, so nothing may run before this call.
            InitializeComponent();
        }

        /// <summary>
        /// Highlights exactly one of the eight tool buttons for `type`: that button gets a 1-unit
        /// border and a DeepSkyBlue background, and the other seven get zero border and a
        /// transparent background. Each branch sets all eight buttons, so the result does not
        /// depend on the previous highlight. The `if` blocks are independent but test one value, so
        /// at most one runs; a `type` matching none of the eight leaves every button as it was.
        /// </summary>
        private void UpdateGemoToolsUI(global.PaintType type)
        {
            if(type == global.PaintType.ptTriangle)
            {
                // Outline triangle selected: only `BtGeomTria` is styled as active.
                BtGeomTria.BorderThickness = new Thickness(1, 1, 1, 1);
                BtGeomTria.Background = Brushes.DeepSkyBlue;
                BtGeomRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomRect.Background = Brushes.Transparent;
                BtGeomCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomCir.Background = Brushes.Transparent;
                BtGeomDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomDiamond.Background = Brushes.Transparent;

                // Filled buttons are cleared too, so switching from a filled tool to an outline
                // tool removes the old highlight.
                BtFillTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillTria.Background = Brushes.Transparent;
                BtFillRect.BorderThickness = new Thickness(0,0, 0, 0);
                BtFillRect.Background = Brushes.Transparent;
                BtFillCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillCir.Background = Brushes.Transparent;
                BtFillDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillDiamond.Background = Brushes.Transparent;
            }

            // Same pattern as above with `BtGeomRect` as the active button.
            if (type == global.PaintType.ptRectangle)
            {
                BtGeomTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomTria.Background = Brushes.Transparent;
                BtGeomRect.BorderThickness = new Thickness(1, 1, 1, 1);
                BtGeomRect.Background = Brushes.DeepSkyBlue;
                BtGeomCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomCir.Background = Brushes.Transparent;
                BtGeomDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomDiamond.Background = Brushes.Transparent;

                BtFillTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillTria.Background = Brushes.Transparent;
                BtFillRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillRect.Background = Brushes.Transparent;
                BtFillCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillCir.Background = Brushes.Transparent;
                BtFillDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillDiamond.Background = Brushes.Transparent;
            }
            // `ptCircular` maps to `BtGeomCir`.
            if (type == global.PaintType.ptCircular)
            {
                BtGeomTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomTria.Background = Brushes.Transparent;
                BtGeomRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomRect.Background = Brushes.Transparent;
                BtGeomCir.BorderThickness = new Thickness(1, 1, 1, 1);
                BtGeomCir.Background = Brushes.DeepSkyBlue;
                BtGeomDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomDiamond.Background = Brushes.Transparent;

                BtFillTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillTria.Background = Brushes.Transparent;
                BtFillRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillRect.Background = Brushes.Transparent;
                BtFillCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillCir.Background = Brushes.Transparent;
                BtFillDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillDiamond.Background = Brushes.Transparent;
            }
            // `ptDiamond` maps to `BtGeomDiamond`.
            if (type == global.PaintType.ptDiamond)
            {
                BtGeomTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomTria.Background = Brushes.Transparent;
                BtGeomRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomRect.Background = Brushes.Transparent;
                BtGeomCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomCir.Background = Brushes.Transparent;
                BtGeomDiamond.BorderThickness = new Thickness(1, 1, 1, 1);
                BtGeomDiamond.Background = Brushes.DeepSkyBlue;

                BtFillTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillTria.Background = Brushes.Transparent;
                BtFillRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillRect.Background = Brushes.Transparent;
                BtFillCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillCir.Background = Brushes.Transparent;
                BtFillDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillDiamond.Background = Brushes.Transparent;
            }
            // From here on the active button is in the filled row and all four outline buttons are
            // cleared.
            if (type == global.PaintType.ptFillTriangle)
            {
                BtGeomTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomTria.Background = Brushes.Transparent;
                BtGeomRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomRect.Background = Brushes.Transparent;
                BtGeomCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomCir.Background = Brushes.Transparent;
                BtGeomDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomDiamond.Background = Brushes.Transparent;

                BtFillTria.BorderThickness = new Thickness(1, 1, 1, 1);
                BtFillTria.Background = Brushes.DeepSkyBlue;
                BtFillRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillRect.Background = Brushes.Transparent;
                BtFillCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillCir.Background = Brushes.Transparent;
                BtFillDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillDiamond.Background = Brushes.Transparent;
            }
            if (type == global.PaintType.ptFillRectangle)
            {
                BtGeomTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomTria.Background = Brushes.Transparent;
                BtGeomRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomRect.Background = Brushes.Transparent;
                BtGeomCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomCir.Background = Brushes.Transparent;
                BtGeomDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomDiamond.Background = Brushes.Transparent;

                BtFillTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillTria.Background = Brushes.Transparent;
                BtFillRect.BorderThickness = new Thickness(1, 1, 1, 1);
                BtFillRect.Background = Brushes.DeepSkyBlue;
                BtFillCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillCir.Background = Brushes.Transparent;
                BtFillDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillDiamond.Background = Brushes.Transparent;
            }
            // Example: `ptFillCircular` gives `BtFillCir` a border of 1 and DeepSkyBlue, and the
            // other seven are cleared.
            if (type == global.PaintType.ptFillCircular)
            {
                BtGeomTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomTria.Background = Brushes.Transparent;
                BtGeomRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomRect.Background = Brushes.Transparent;
                BtGeomCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomCir.Background = Brushes.Transparent;
                BtGeomDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomDiamond.Background = Brushes.Transparent;

                BtFillTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillTria.Background = Brushes.Transparent;
                BtFillRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillRect.Background = Brushes.Transparent;
                BtFillCir.BorderThickness = new Thickness(1, 1, 1, 1);
                BtFillCir.Background = Brushes.DeepSkyBlue;
                BtFillDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillDiamond.Background = Brushes.Transparent;
            }
            if (type == global.PaintType.ptFillDiamond)
            {
                BtGeomTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomTria.Background = Brushes.Transparent;
                BtGeomRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomRect.Background = Brushes.Transparent;
                BtGeomCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomCir.Background = Brushes.Transparent;
                BtGeomDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomDiamond.Background = Brushes.Transparent;

                BtFillTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillTria.Background = Brushes.Transparent;
                BtFillRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillRect.Background = Brushes.Transparent;
                BtFillCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillCir.Background = Brushes.Transparent;
                BtFillDiamond.BorderThickness = new Thickness(1, 1, 1, 1);
                BtFillDiamond.Background = Brushes.DeepSkyBlue;
            }
        }

        /// <summary>
        /// Finds the colour stored for the shape named by `global.pGemoType` and marks the matching
        /// palette button with a 0.3 border, clearing the other five. The shape click handlers set
        /// `pGemoType` equal to `pPaintType`, which keeps this read in step with the object that
        /// `SetPaintObjColor` writes.
        /// </summary>
        private void UpdateColorControlUI()
        {
            // The Black start value is overwritten on the next line, so it never reaches the
            // comparisons.
            SolidColorBrush pColor = Brushes.Black;

            // Default taken before the chain: if `pGemoType` matches none of the eight types, the
            // triangle object's colour decides the highlight.
            pColor = global.PaintTriaObj.mColor;
            if (global.pGemoType == global.PaintType.ptTriangle)
            {
                pColor = global.PaintTriaObj.mColor;
            }
            else if (global.pGemoType == global.PaintType.ptRectangle)
            {
                pColor = global.PaintRectObj.mColor;
            }
            else if (global.pGemoType == global.PaintType.ptCircular)
            {
                pColor = global.PaintCirlObj.mColor;
            }
            else if (global.pGemoType == global.PaintType.ptDiamond)
            {
                pColor = global.PaintDiamondObj.mColor;
            }
            else if (global.pGemoType == global.PaintType.ptFillTriangle)
            {
                pColor = global.PaintFillTriaObj.mColor;
            }
            else if (global.pGemoType == global.PaintType.ptFillRectangle)
            {
                pColor = global.PaintFillRectObj.mColor;
            }
            else if (global.pGemoType == global.PaintType.ptFillCircular)
            {
                pColor = global.PaintFillCirlObj.mColor;
            }
            else if (global.pGemoType == global.PaintType.ptFillDiamond)
            {
                pColor = global.PaintFillDiamondObj.mColor;
            }

            // `==` between two `SolidColorBrush` values compares references, because `Brush`
            // defines no equality operator. A match needs the very instance returned by the
            // `Brushes` property. A brush with the same colour made some other way, or a colour
            // outside these six, matches no branch and leaves every border as it was.
            if (pColor == Brushes.Red)
            {
                // Active colour gets a thin 0.3 outline; the other five get none.
                BtRed.BorderThickness = new Thickness(0.3);
                BtOrange.BorderThickness = new Thickness(0);
                BtYellow.BorderThickness = new Thickness(0);
                BtYellowGreen.BorderThickness = new Thickness(0);
                BtSkyBlue.BorderThickness = new Thickness(0);
                BtBlack.BorderThickness = new Thickness(0);
            }
            else if (pColor == Brushes.Orange)
            {
                BtRed.BorderThickness = new Thickness(0);
                BtOrange.BorderThickness = new Thickness(0.3);
                BtYellow.BorderThickness = new Thickness(0);
                BtYellowGreen.BorderThickness = new Thickness(0);
                BtSkyBlue.BorderThickness = new Thickness(0);
                BtBlack.BorderThickness = new Thickness(0);
            }
            else if (pColor == Brushes.Yellow)
            {
                BtRed.BorderThickness = new Thickness(0);
                BtOrange.BorderThickness = new Thickness(0);
                BtYellow.BorderThickness = new Thickness(0.3);
                BtYellowGreen.BorderThickness = new Thickness(0);
                BtSkyBlue.BorderThickness = new Thickness(0);
                BtBlack.BorderThickness = new Thickness(0);
            }
            else if (pColor == Brushes.GreenYellow)
            {
                BtRed.BorderThickness = new Thickness(0);
                BtOrange.BorderThickness = new Thickness(0);
                BtYellow.BorderThickness = new Thickness(0);
                BtYellowGreen.BorderThickness = new Thickness(0.3);
                BtSkyBlue.BorderThickness = new Thickness(0);
                BtBlack.BorderThickness = new Thickness(0);
            }
            else if (pColor == Brushes.SkyBlue)
            {
                BtRed.BorderThickness = new Thickness(0);
                BtOrange.BorderThickness = new Thickness(0);
                BtYellow.BorderThickness = new Thickness(0);
                BtYellowGreen.BorderThickness = new Thickness(0);
                BtSkyBlue.BorderThickness = new Thickness(0.3);
                BtBlack.BorderThickness = new Thickness(0);
            }
            else if (pColor == Brushes.Black)
            {
                BtRed.BorderThickness = new Thickness(0);
                BtOrange.BorderThickness = new Thickness(0);
                BtYellow.BorderThickness = new Thickness(0);
                BtYellowGreen.BorderThickness = new Thickness(0);
                BtSkyBlue.BorderThickness = new Thickness(0);
                BtBlack.BorderThickness = new Thickness(0.3);
            }
        }

        /// <summary>
        /// Stores `pColor` on the paint object for the tool in `global.pPaintType`, so each shape
        /// keeps its own colour across tool switches. The tests are separate `if`s on one value, so
        /// at most one assignment runs; an unmatched type writes nothing. The palette is not
        /// updated here; every caller calls `UpdateColorControlUI` right after.
        /// </summary>
        private void SetPaintObjColor(SolidColorBrush pColor)
        {
            if (global.pPaintType == global.PaintType.ptCircular)
            {
                global.PaintCirlObj.mColor = pColor;
            }
            if (global.pPaintType == global.PaintType.ptRectangle)
            {
                global.PaintRectObj.mColor = pColor;
            }
            if (global.pPaintType == global.PaintType.ptTriangle)
            {
                global.PaintTriaObj.mColor = pColor;
            }
            if (global.pPaintType == global.PaintType.ptDiamond)
            {
                global.PaintDiamondObj.mColor = pColor;
            }
            
            // Filled shapes have objects separate from the outline ones, so a filled rectangle and
            // an outline rectangle can hold different colours.
            if (global.pPaintType == global.PaintType.ptFillTriangle)
            {
                global.PaintFillTriaObj.mColor = pColor;
            }
            if (global.pPaintType == global.PaintType.ptFillRectangle)
            {
                global.PaintFillRectObj.mColor = pColor;
            }
            if (global.pPaintType == global.PaintType.ptFillCircular)
            {
                global.PaintFillCirlObj.mColor = pColor;
            }
            if (global.pPaintType == global.PaintType.ptFillDiamond)
            {
                global.PaintFillDiamondObj.mColor = pColor;
            }
            
        }

        /// <summary>
        /// Applies the localized resources first, then brings both button groups in line with the
        /// global state, so the first render shows the current tool and its colour.
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            ResourceDictionary shared = null;

            // If this returns null, the block is skipped and whatever merged dictionaries the
            // window already has stay in use.
            shared = global.GetResourceDictionary(global.pLangusge);
            if (shared != null)
            {
                if (this.Resources.MergedDictionaries.Count > 0)
                {
                    // Clearing before adding leaves only the one language dictionary merged, so
                    // keys cannot resolve from a dictionary loaded earlier.
                    this.Resources.MergedDictionaries.Clear();
                }
                this.Resources.MergedDictionaries.Add(shared);
            }


            // The tool highlight follows `pPaintType`, while `UpdateColorControlUI` reads
            // `pGemoType`; the two agree when both were last set by a shape click here.
            UpdateGemoToolsUI(global.pPaintType);
            UpdateColorControlUI();
        }

        /// <summary>
        /// Every shape handler runs the same steps: set `pPaintType`, copy it into `pGemoType`,
        /// restyle the tools, tell the owner, restyle the palette. The copy must happen before
        /// `UpdateColorControlUI`, which reads `pGemoType` to choose whose colour to show.
        /// </summary>
        private void BtGeomTria_Click(object sender, RoutedEventArgs e)
        {
            global.pPaintType = global.PaintType.ptTriangle;
            global.pGemoType = global.pPaintType;
            UpdateGemoToolsUI(global.pGemoType);

            // Requires `Owner` to be a `BottomToolDlg`. Any other window type makes the cast throw
            // `InvalidCastException`; a null owner casts to null and the next call throws
            // `NullReferenceException`. By then the global tool has already changed.
            BottomToolDlg dlg = (BottomToolDlg)Owner;
            dlg.GeomDlgEvent();
            // Runs last so the palette shows the colour stored for the newly chosen shape, e.g.
            // switching to rectangle after painting red triangles shows the rectangle's own
            // colour.
            UpdateColorControlUI();
        }

        /// <summary>
        /// Same sequence with `ptRectangle`.
        /// </summary>
        private void BtGeomRect_Click(object sender, RoutedEventArgs e)
        {
            global.pPaintType = global.PaintType.ptRectangle;
            global.pGemoType = global.pPaintType;
            UpdateGemoToolsUI(global.pGemoType);

            BottomToolDlg dlg = (BottomToolDlg)Owner;
            dlg.GeomDlgEvent();
            UpdateColorControlUI();
        }

        /// <summary>
        /// Same sequence with `ptCircular`.
        /// </summary>
        private void BtGeomCir_Click(object sender, RoutedEventArgs e)
        {
            global.pPaintType = global.PaintType.ptCircular;
            global.pGemoType = global.pPaintType;
            UpdateGemoToolsUI(global.pGemoType);

            BottomToolDlg dlg = (BottomToolDlg)Owner;
            dlg.GeomDlgEvent();
            UpdateColorControlUI();
        }

        

        /// <summary>
        /// Same sequence with `ptDiamond`.
        /// </summary>
        private void BtGeomDiamond_Click(object sender, RoutedEventArgs e)
        {
            global.pPaintType = global.PaintType.ptDiamond;
            global.pGemoType = global.pPaintType;
            UpdateGemoToolsUI(global.pGemoType);

            BottomToolDlg dlg = (BottomToolDlg)Owner;
            dlg.GeomDlgEvent();
            UpdateColorControlUI();
        }

        /// <summary>
        /// Same sequence with `ptFillTriangle`; the filled shape uses its own paint object and
        /// colour.
        /// </summary>
        private void BtFillTria_Click(object sender, RoutedEventArgs e)
        {
            global.pPaintType = global.PaintType.ptFillTriangle;
            global.pGemoType = global.pPaintType;
            UpdateGemoToolsUI(global.pGemoType);

            BottomToolDlg dlg = (BottomToolDlg)Owner;
            dlg.GeomDlgEvent();
            UpdateColorControlUI();
        }

        /// <summary>
        /// Same sequence with `ptFillRectangle`.
        /// </summary>
        private void BtFillRect_Click(object sender, RoutedEventArgs e)
        {
            global.pPaintType = global.PaintType.ptFillRectangle;
            global.pGemoType = global.pPaintType;
            UpdateGemoToolsUI(global.pGemoType);

            BottomToolDlg dlg = (BottomToolDlg)Owner;
            dlg.GeomDlgEvent();
            UpdateColorControlUI();
        }

        /// <summary>
        /// Same sequence with `ptFillCircular`.
        /// </summary>
        private void BtFillCir_Click(object sender, RoutedEventArgs e)
        {
            global.pPaintType = global.PaintType.ptFillCircular;
            global.pGemoType = global.pPaintType;
            UpdateGemoToolsUI(global.pGemoType);

            BottomToolDlg dlg = (BottomToolDlg)Owner;
            dlg.GeomDlgEvent();
            UpdateColorControlUI();
        }

        /// <summary>
        /// Same sequence with `ptFillDiamond`, the last of the eight tools.
        /// </summary>
        private void BtFillDiamond_Click(object sender, RoutedEventArgs e)
        {
            global.pPaintType = global.PaintType.ptFillDiamond;
            global.pGemoType = global.pPaintType;
            UpdateGemoToolsUI(global.pGemoType);

            BottomToolDlg dlg = (BottomToolDlg)Owner;
            dlg.GeomDlgEvent();
            UpdateColorControlUI();
        }

        /// <summary>
        /// Colour handlers write first and refresh second; refreshing first would still show the
        /// old colour's border.
        /// </summary>
        private void BtRed_Click(object sender, RoutedEventArgs e)
        {
            SetPaintObjColor(Brushes.Red);
            UpdateColorControlUI();
        }

        /// <summary>
        /// Passes `Brushes.GreenYellow`, the same instance `UpdateColorControlUI` compares against
        /// for this button, so the highlight matches.
        /// </summary>
        private void BtYellowGreen_Click(object sender, RoutedEventArgs e)
        {
            SetPaintObjColor(Brushes.GreenYellow);
            UpdateColorControlUI();
        }

        /// <summary>
        /// Sky blue follows the same write-then-refresh order.
        /// </summary>
        private void BtSkyBlue_Click(object sender, RoutedEventArgs e)
        {
            SetPaintObjColor(Brushes.SkyBlue);
            UpdateColorControlUI();
        }

        /// <summary>
        /// Yellow follows the same write-then-refresh order.
        /// </summary>
        private void BtYellow_Click(object sender, RoutedEventArgs e)
        {
            SetPaintObjColor(Brushes.Yellow);
            UpdateColorControlUI();
        }

        /// <summary>
        /// Orange follows the same write-then-refresh order.
        /// </summary>
        private void BtOrange_Click(object sender, RoutedEventArgs e)
        {
            SetPaintObjColor(Brushes.Orange);
            UpdateColorControlUI();
        }

        /// <summary>
        /// Black follows the same write-then-refresh order, and the `Brushes.Black` instance
        /// matches the last palette branch.
        /// </summary>
        private void BtBlack_Click(object sender, RoutedEventArgs e)
        {
            SetPaintObjColor(Brushes.Black);            
            UpdateColorControlUI();
        }

        
    }
}
