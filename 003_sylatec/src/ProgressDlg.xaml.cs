using System.Windows;

namespace sylatec
{
    /// <summary>
    /// The progress of a slide deck's conversion: PPTShowDlg sets progressBar1 and hides the
    /// dialog when the last slide is done.
    /// </summary>
    public partial class ProgressDlg : Window
    {
        public ProgressDlg()
        {
            InitializeComponent();
        }
    }
}
