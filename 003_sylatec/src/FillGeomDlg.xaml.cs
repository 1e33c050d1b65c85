/*
 * Lets the user pick one of four filled shapes and keeps the choice in the static fields of global
 * rather than in the dialog. On load it highlights the button matching global.pPaintType. A click
 * writes the fill type into both pPaintType and pFillGemoType, re-highlights, and calls
 * GeomDlgEvent on the owner so it can react to the new values. The dialog is then closed, so it
 * must be opened with a BottomToolDlg as Owner.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace sylatec
{
    public partial class FillGeomDlg : Window
    {


        /// <summary>
        /// Shows the four filled-shape choices. Each click stores the choice in the shared paint
        /// state, tells the owning BottomToolDlg, and closes the dialog.
        /// </summary>
        public FillGeomDlg()
        {
            InitializeComponent();
        }



        /// <summary>
        /// Marks the selected button with a 1-pixel border and DeepSkyBlue background, and gives
        /// the other three no border and a transparent background. A type that is not one of the
        /// four fill types matches no branch and leaves every button as it was. For example, at the
        /// default ptMove no button is highlighted.
        /// </summary>
        private void UpdateGemoToolsUI(global.PaintType type)
        {
            if (type == global.PaintType.ptFillTriangle)
            {
                BtFillTria.BorderThickness = new Thickness(1, 1, 1, 1);
                BtFillTria.Background = Brushes.DeepSkyBlue;

                BtFillRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillRect.Background = Brushes.Transparent;
                BtFillCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillCir.Background = Brushes.Transparent;
                BtFillDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillDiamond.Background = Brushes.Transparent;
            }
            else if (type == global.PaintType.ptFillRectangle)
            {
                BtFillTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillTria.Background = Brushes.Transparent;


                BtFillRect.BorderThickness = new Thickness(1, 1, 1, 1);
                BtFillRect.Background = Brushes.DeepSkyBlue;
                BtFillCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillCir.Background = Brushes.Transparent;
                BtFillDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillDiamond.Background = Brushes.Transparent;
            }
            else if (type == global.PaintType.ptFillCircular)
            {
                BtFillTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillTria.Background = Brushes.Transparent;
                BtFillRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillRect.Background = Brushes.Transparent;

                BtFillCir.BorderThickness = new Thickness(1, 1, 1, 1);
                BtFillCir.Background = Brushes.DeepSkyBlue;
                BtFillDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtFillDiamond.Background = Brushes.Transparent;
            }
            else if (type == global.PaintType.ptFillDiamond)
            {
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

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
                  // Reads pPaintType, not pFillGemoType, so a button is highlighted on opening
                  // only when the current tool is already a filled shape.
                  UpdateGemoToolsUI(global.pPaintType);
        }

        private void BtFillTria_Click(object sender, RoutedEventArgs e)
        {
            global.pPaintType = global.PaintType.ptFillTriangle;


            // pFillGemoType is only written with fill types here, so it keeps the last filled
            // shape whatever pPaintType holds later.
            global.pFillGemoType = global.pPaintType;

            // The new highlight is visible only briefly, because the dialog closes a few lines
            // later.
            UpdateGemoToolsUI(global.pFillGemoType);

            // Owner must be a BottomToolDlg. If the dialog is shown without an owner, or with
            // another window type, this cast or the call below throws and the dialog stays open.
            BottomToolDlg dlg = (BottomToolDlg)Owner;
            // The statics are written before this call, so the owner already sees the new tool
            // when GeomDlgEvent runs; Close comes after it.
            dlg.GeomDlgEvent();

            // Close runs only if the owner call returned without throwing.
            this.Close();
        }

        private void BtFillRect_Click(object sender, RoutedEventArgs e)
        {
            // Same steps as the triangle handler, with the rectangle type.
            global.pPaintType = global.PaintType.ptFillRectangle;

            global.pFillGemoType = global.pPaintType;

            UpdateGemoToolsUI(global.pFillGemoType);

            BottomToolDlg dlg = (BottomToolDlg)Owner;
            dlg.GeomDlgEvent();

            this.Close();
        }

        private void BtFillCir_Click(object sender, RoutedEventArgs e)
        {
            // Same steps as the triangle handler, with the circle type.
            global.pPaintType = global.PaintType.ptFillCircular;

            global.pFillGemoType = global.pPaintType;

            UpdateGemoToolsUI(global.pFillGemoType);

            BottomToolDlg dlg = (BottomToolDlg)Owner;
            dlg.GeomDlgEvent();

            this.Close();
        }

        private void BtFillDiamond_Click(object sender, RoutedEventArgs e)
        {
            // Same steps as the triangle handler, with the diamond type.
            global.pPaintType = global.PaintType.ptFillDiamond;


            global.pFillGemoType = global.pPaintType;

            UpdateGemoToolsUI(global.pFillGemoType);

            BottomToolDlg dlg = (BottomToolDlg)Owner;
            dlg.GeomDlgEvent();

            this.Close();
        }

    }
}
