/*
 * A small window that opens the path typed in videoPathText, or the folder that holds it, through
 * global.OpenFileAndPreview and then closes. On load it swaps in the language resource dictionary
 * chosen by global.pLangusge. Both buttons do nothing while the text is empty.
 */
using System;
using System.Windows;
using System.Windows.Threading;
using System.Windows.Interop;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Ink;
using System.Windows.Media.Media3D;
using System.Windows.Forms;
using System.Drawing.Imaging;
namespace sylatec
{
    /// <summary>
    /// TipsDlg.xaml 的交互逻辑
    /// </summary>
    public partial class TipsDlg : Window
    {
        public TipsDlg()
        {
            InitializeComponent();
        }

        private void Button_Click(object sender, RoutedEventArgs e)
        {
            if(videoPathText.Text != "")
            {
                global.OpenFileAndPreview(videoPathText.Text);
                this.Close();
            }
        }
        /// <summary>
        /// Opens the parent folder by cutting the path at its last backslash, so "C:\v\a.mp4"
        /// becomes "C:\v". Text with no backslash gives an index of -1, and Substring(0, -1) throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        private void Button_Click_1(object sender, RoutedEventArgs e)
        {
            if(videoPathText.Text != "")
            {
                string openPath = videoPathText.Text;
                int indexV = openPath.LastIndexOf("\\");
                openPath = openPath.Substring(0, indexV);
                global.OpenFileAndPreview(openPath);
                this.Close();
            }
        }
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            System.Windows.ResourceDictionary tmpL = null;
            tmpL = global.GetResourceDictionary(global.pLangusge);
            if (tmpL != null)
            {
                // The existing merged dictionaries are cleared first so only the selected
                // language's strings remain. When no dictionary comes back, the window keeps its
                // XAML resources.
                if (this.Resources.MergedDictionaries.Count > 0)
                    this.Resources.MergedDictionaries.Clear();
                this.Resources.MergedDictionaries.Add(tmpL);
            }
        }

        private void Window_Closed(object sender, EventArgs e)
        {

        }
    }
}
