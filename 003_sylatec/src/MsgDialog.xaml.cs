/*
 * Shows a localized message chosen by the number in TipsIndex, which the caller sets before the
 * window loads. On load the window merges the dictionary for the current language, then binds
 * TipsMsg to the resource key that matches the index. OK closes the window, and the check button
 * opens a FailureCheckDlg modally on top of it.
 */
using System.Windows;
using System.Windows.Controls;

namespace sylatec
{
    /// <summary>
    /// Interaction logic for MsgDialog.xaml
    /// </summary>
    public partial class MsgDialog : System.Windows.Window
    {
        public int TipsIndex;                   //tips 类型 ， 0：没找到相机   1.打开相机失败
        public MsgDialog()
        {
            InitializeComponent();
        }

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            ResourceDictionary dict = null;
            dict = global.GetResourceDictionary(global.pLangusge);
            if (dict != null)
            {
                // Clearing first leaves only the current language's dictionary merged, so keys
                // resolve against it; a null dictionary keeps whatever resources were already
                // there.
                if (this.Resources.MergedDictionaries.Count > 0)
                {
                    this.Resources.MergedDictionaries.Clear();
                }
                this.Resources.MergedDictionaries.Add(dict);
            }
            // TipsIndex is read only here, so changing it after the window has loaded has no
            // effect on the text.
            if (TipsIndex == 1)
            {
                 // SetResourceReference makes a dynamic reference, so the text follows the key if
                 // the merged dictionary is later replaced.
                 TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_OpenCamFail");
                 return;
            }
            else if (TipsIndex == 0)
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_CheckDevice");
                return;
            }
            else if (TipsIndex == 2)
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_ShootFail");
                return;
            }
            else if (TipsIndex == 3)
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_ZpFail");
                return;
            }
            else if (TipsIndex == 4)
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_CardRecog");
                return;
            }
            else if (TipsIndex == 5)
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_CardRecogB");
                return;
            }
            else if (TipsIndex == 6)
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_CardRecogC");
                return;
            }
            else if (TipsIndex == 7)    //用户还没有导入模板，无法设置识别区域
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_SetManualArea");
                return;
            }
            else if (TipsIndex == 8)    //导入模板时，模板里含有特殊字符
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_SpecialChar");
                return;
            }
            else if (TipsIndex == 9)    //导入模板时 ，加载ocr引擎失败
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_OcrLoadFail");
                return;
            }
            else if (TipsIndex == 10)    //没有可用的U盘
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_UdiskFail");
                return;
            }
            else if (TipsIndex == 11)    //打印有可能失败提示
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_ExportPdf");
                return;
            }
            else if (TipsIndex == 12)
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_ExportFail");
                return;
            }
            else if (TipsIndex == 13)
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_RecFail");
                return;
            }
            else if (TipsIndex == 14)
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_NoAssistCam");
                return;
            }
            else if (TipsIndex == 15)
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_OpenAsCamFail");
                return;
            }
            else if (TipsIndex == 21)
            {
                TipsMsg.SetResourceReference(TextBlock.TextProperty, "Tip_NoQR");
                return;
            }
            else
            {
                // Every index without a mapping, including negative ones, leaves the message empty
                // instead of showing a stale value.
                this.TipsMsg.Text = "";
            }
        }

        private void Bt_ok_Click(object sender, RoutedEventArgs e)
        {
            this.Close();
        }

        private void Bt_check_Click(object sender, RoutedEventArgs e)
        {
            // ShowDialog blocks this handler until the check dialog closes, while this message
            // window stays open.
            FailureCheckDlg dlg = new FailureCheckDlg();
            dlg.ShowDialog();
        }
    }
}
