using System.Windows;

namespace sylatec
{
    /// <summary>
    /// The slide pictures of a deck, down the left edge of the main window (PreviewPhoto items).
    /// </summary>
    public partial class PPTListDlg : Window
    {
        public PPTListDlg()
        {
            InitializeComponent();
        }
    }
}
