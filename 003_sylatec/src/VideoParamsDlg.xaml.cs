/*
 * Dialog that shows the recording format and frame rate stored as indices in global, applies the
 * language dictionary when it loads, and writes each new selection straight back to global.
 */
using System.Windows;
using System.Windows.Controls;


namespace sylatec
{
    public partial class VideoParamsDlg : Window
    {

        public VideoParamsDlg()
        {
            InitializeComponent();    
        }

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            ResourceDictionary rd = global.GetResourceDictionary(global.pLangusge);
            if (rd != null)
            {
                // Clearing first leaves only the current language dictionary merged, so a second
                // load does not stack dictionaries.
                if (Resources.MergedDictionaries.Count > 0)
                    Resources.MergedDictionaries.Clear();
                Resources.MergedDictionaries.Add(rd);
            }
            // These indices pick items by position, so the stored values must match the order of
            // the items in each box.
            RecordFormatBox.SelectedIndex = global.pRecordFormat;
            RecordFpsBox.SelectedIndex = global.pRecordFps;
        }

        private void Window_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {
                   
        }

        private void RecordFormatBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            global.pRecordFormat = RecordFormatBox.SelectedIndex;
        }

        private void RecordFpsBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            global.pRecordFps = RecordFpsBox.SelectedIndex;
        }        
        
    }
}
