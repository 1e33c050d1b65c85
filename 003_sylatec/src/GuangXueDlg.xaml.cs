/*
 * A draggable tool window whose buttons each call a static GuangXueCtl routine, with the
 * zoom-related buttons then reading GX_GetCurrentVal back into the ZoomText label so the label
 * follows the controller after each change. SetZoomText lets other code refresh the label the same
 * way. The settings button shows or hides the owning MainWindow's mGuangxueSet, placing it
 * relative to this window.
 */
using System;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Media3D;
using System.Windows.Controls;


namespace sylatec
{
    /// <summary>
    /// Interaction logic for GuangXueDlg.xaml
    /// </summary>
    public partial class GuangXueDlg : Window
    {
        public GuangXueDlg()
        {
            InitializeComponent();
        }

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            ZoomText.Content = Convert.ToString(GuangXueCtl.GX_GetCurrentVal());
        }

        public void SetZoomText()
        {
            ZoomText.Content = Convert.ToString(GuangXueCtl.GX_GetCurrentVal());
        }

        private void Bt_GX_Max_Click(object sender, RoutedEventArgs e)
        {
            GuangXueCtl.GX_TrueSize();
            // The value is read after the call, so the label shows the state GX_TrueSize produced
            // rather than the previous one.
            ZoomText.Content = Convert.ToString(GuangXueCtl.GX_GetCurrentVal());
        }

        private void Bt_GX_ZoomIn_Click(object sender, RoutedEventArgs e)
        {
            
            GuangXueCtl.GX_ZoomIn();
            ZoomText.Content = Convert.ToString(GuangXueCtl.GX_GetCurrentVal());
            
        }

        private void Bt_GX_ZoomOut_Click(object sender, RoutedEventArgs e)
        {
            GuangXueCtl.GX_ZoomOut();
            ZoomText.Content = Convert.ToString(GuangXueCtl.GX_GetCurrentVal());
        }

        private void Bt_GX_Min_Click(object sender, RoutedEventArgs e)
        {
            GuangXueCtl.GX_BestSize();
            ZoomText.Content = Convert.ToString(GuangXueCtl.GX_GetCurrentVal());
        }

        private void Bt_GX_AF_Click(object sender, RoutedEventArgs e)
        {
            // Unlike the other buttons, this one leaves ZoomText unchanged.
            GuangXueCtl.GX_Foucs();
        }

        private void Bt_GX_Set_Click(object sender, RoutedEventArgs e)
        {
            // The cast throws InvalidCastException if Owner is a window other than MainWindow, and
            // a null Owner fails on the next line.
            MainWindow pMainWin = (MainWindow)this.Owner;
            if (pMainWin.mGuangxueSet.Visibility == System.Windows.Visibility.Visible)
            {
                pMainWin.mGuangxueSet.Visibility = System.Windows.Visibility.Hidden;
            }
            else
            {
                Window mW = Window.GetWindow(Bt_GX_Set);
                // Converts the button's top-left corner into this window's coordinates; adding
                // this.Left lines the panel up with the button, e.g. Left 100 and X 40 give 140.
                Point mPoint = Bt_GX_Set.TransformToAncestor(mW).Transform(new Point(0, 0));
                pMainWin.mGuangxueSet.Left = this.Left + mPoint.X;
                // The panel sits a fixed 38 units above this window's top edge.
                pMainWin.mGuangxueSet.Top = this.Top - 38;
                pMainWin.mGuangxueSet.Owner = (Window)pMainWin;
                pMainWin.mGuangxueSet.Visibility = System.Windows.Visibility.Visible;
            }
        }
        private void ToolPanel_MouseMove(object sender, MouseEventArgs e)
        {
            // DragMove throws InvalidOperationException unless the left button is down, so the
            // check is required.
            if (e.LeftButton == MouseButtonState.Pressed)
            {
                this.DragMove();
            }
        }
    }
}
