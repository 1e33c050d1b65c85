using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace sylatec.SecondDialog
{
    /// <summary>
    /// The text tool's settings: the font size (PaintWordsObj.mLineWidth) and colour
    /// (PaintWordsObj.mColor) that MainWindow uses for the next text it places.
    /// </summary>
    public partial class WordsDlg : Window
    {
        /// <summary>
        /// False until Window_Loaded has shown the stored size, so that value is not written back.
        /// </summary>
        private Boolean isCanDo = false;

        public WordsDlg()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Marks the button whose colour is the stored brush (the shared Brushes instances).
        /// </summary>
        private void UpdateWordsColorUI()
        {
            foreach (Button bt in new Button[] { BtRed, BtYellowGreen, BtSkyBlue, BtYellow, BtOrange, BtBlack })
            {
                bt.BorderThickness = new Thickness(bt.Background == global.PaintWordsObj.mColor ? 2 : 0);
            }
        }

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            WordsSizeSlider.Value = global.PaintWordsObj.mLineWidth;
            WordsSizeLabel.Content = Convert.ToString(global.PaintWordsObj.mLineWidth);
            UpdateWordsColorUI();
            isCanDo = true;
        }

        private void WordsSizeSlider_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            if (!isCanDo)
                return;
            global.PaintWordsObj.mLineWidth = (int)WordsSizeSlider.Value;
            WordsSizeLabel.Content = Convert.ToString(global.PaintWordsObj.mLineWidth);
        }

        private void BtColor_Click(object sender, RoutedEventArgs e)
        {
            global.PaintWordsObj.mColor = (SolidColorBrush)((Button)sender).Background;
            UpdateWordsColorUI();
        }
    }
}
