using System;
using System.Windows;

namespace sylatec
{
    /// <summary>
    /// Turns the picture to any angle: the slider sets global.RotateAngle and the owning
    /// BottomToolDlg applies it with RotateAnyAngle.
    /// </summary>
    public partial class RotateDlg : Window
    {
        /// <summary>
        /// False until Window_Loaded has shown the current angle, so that value is not applied
        /// again.
        /// </summary>
        private bool isCanDo = false;

        public RotateDlg()
        {
            InitializeComponent();
        }

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            AngleSlider.Value = global.RotateAngle;
            AngleLabel.Content = Convert.ToString((int)global.RotateAngle);
            isCanDo = true;
        }

        private void AngleSlider_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            if (!isCanDo)
                return;
            global.RotateAngle = (int)AngleSlider.Value;
            AngleLabel.Content = Convert.ToString((int)global.RotateAngle);
            BottomToolDlg pBottomToolDlg = (BottomToolDlg)this.Owner;
            pBottomToolDlg.RotateAnyAngle();
        }
    }
}
