/*
 * A window whose code-behind does nothing beyond loading its XAML, so all of its content comes
 * from that markup.
 */
using System.Windows;
using System.Windows.Threading;
using System.Windows.Interop;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Ink;
using System.Windows.Forms;
using System.Drawing.Imaging;

namespace sylatec.SecondDialog
{
    /// <summary>
    /// ProcessDlg.xaml 的交互逻辑
    /// </summary>
    public partial class ProcessDlg : System.Windows.Window
    {
        public ProcessDlg()
        {
            InitializeComponent();
        }
    }
}
