using System.Windows;

namespace sylatec
{
    /// <summary>
    /// The fly-out preview of a new shot: BtShoot_Click fills sImage, shows it above the toolbar
    /// and shrinks it until it closes.
    /// </summary>
    public partial class PhotoDlg : Window
    {
        public PhotoDlg()
        {
            InitializeComponent();
        }
    }
}
