/*
 * Shows the text of a scanned QR code in a dialog that can be dragged and that hides instead of
 * closing. A caller sets qrString, then either shows the window, whose load handler copies the
 * string into the text box, or calls SetQrResultValue to refresh a window that is already loaded.
 * The open button passes the text to the default handler only when it parses as an absolute http
 * or https address.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace sylatec
{
    public partial class QrResultDlg : Window
    {
        /// <summary>
        /// Empty by default, so the open button does nothing until a caller assigns it.
        /// </summary>
        public string qrString = "";

        public QrResultDlg()
        {
            InitializeComponent();
        }
        #region 公共函数
        //显示扫描到的二维码内容
        public void SetQrResultValue()
        {
            ResultTexBox.Text = qrString;
        }
        #endregion
        #region 界面设置

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            ResourceDictionary myResourceDictionary = null;
            myResourceDictionary = (ResourceDictionary)@global.GetResourceDictionary(@global.pLangusge);
            if (myResourceDictionary != null)
            {
                if (this.Resources.MergedDictionaries.Count > 0)
                {
                    this.Resources.MergedDictionaries.Clear();
                }
                this.Resources.MergedDictionaries.Add(myResourceDictionary);
            }

            ResultTexBox.Text = qrString;
        }
        #endregion
        #region 按钮们的事件
        //打开
        private void btgo_Click(object sender, RoutedEventArgs e)
        {
            Uri qrUri;
            if (qrString != "" && Uri.TryCreate(qrString, UriKind.Absolute, out qrUri)
                && (qrUri.Scheme == Uri.UriSchemeHttp || qrUri.Scheme == Uri.UriSchemeHttps))
                System.Diagnostics.Process.Start(qrUri.AbsoluteUri);
        }
        //退出
        private void btexit_Click(object sender, RoutedEventArgs e)
        {
            // The window is hidden rather than closed, so the same window can be shown again.
            this.Visibility = Visibility.Hidden;
        }
        #endregion
        #region 窗体界面事件

        //窗体移动
        private void Grid_MouseMove(object sender, MouseEventArgs e)
        {
            if (e.LeftButton == MouseButtonState.Pressed)
            {
                this.DragMove();

            }
        }
        #endregion

    }
}
