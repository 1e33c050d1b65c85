/*
 * Keeps a small toolbar window docked in the bottom-right corner of the work area and drives a
 * MainWindow that it creates itself. Each image button swaps its picture on hover and, when
 * clicked, forwards to the main window's bottom tool dialog or changes which windows are visible.
 * The isDeakTop and isCmpMode flags record the current mode, and while either is set the shoot,
 * tool and freeze clicks do nothing. On load, WndProc is hooked into the main window's message
 * loop, where WM_COPYDATA text messages close the OCR progress dialog, report an error, add a
 * result thumbnail or move the progress bar. A hide button slides the toolbar off the right edge
 * and back with a timer.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Imaging;
using System.Windows.Threading;
using System.Runtime.InteropServices;

namespace sylatec
{
    /// <summary>
    /// ShowStand.xaml 的交互逻辑
    /// </summary>
    public partial class ShowStand : Window
    {
        public const int WM_USER = 0x400;//1024
        public const int WM_COPYDATA = 74;
        /// <summary>
        /// Created together with this window, so every handler below can reach it. Window_Loaded
        /// shows it and Window_Closing closes it.
        /// </summary>
        public MainWindow zpMainWin = new MainWindow();
        /// <summary>
        /// True while the toolbar is slid off the right edge. The hide button's hover images and
        /// the slide timer read it to choose a picture and a direction.
        /// </summary>
        private bool isHideForm = false;
        /// <summary>
        /// Set by the desktop button and cleared by the stand button. While it is true, the shoot,
        /// tool and freeze clicks return early.
        /// </summary>
        private bool isDeakTop = false;
        /// <summary>
        /// Set after the compare tool is launched and cleared by the stand and desktop buttons. It
        /// blocks the same clicks as isDeakTop.
        /// </summary>
        private bool isCmpMode = false;
        /// <summary>
        /// Tracks whether the bottom tool dialog is shown, so the tool button can toggle it. The
        /// stand button resets it to true because it shows the dialog.
        /// </summary>
        private bool isShowTool = true;
        delegate void OcrResultDelegate(bool loadResult, bool isRecogFinish, int value, IntPtr filepath);   
        CameraHelp.OCRRESULTCALLBACK OcrCallback;
		private int hCount;
        /// <summary>
        /// Mirrors the Win32 COPYDATASTRUCT that WM_COPYDATA passes in lParam. lpData is marshalled
        /// as a null-terminated ANSI string, so senders must pass text in that form, and cbData is
        /// not consulted.
        /// </summary>
        public struct CopyDataStruct
        {
            public IntPtr dwData;
            public int cbData;
            [MarshalAs(UnmanagedType.LPStr)]
            public string lpData;
        }
        
        public ShowStand()
        {
            InitializeComponent();
        }
        /// <summary>
        /// Callback entry point that may run off the UI thread. It queues OcrResultFunc on this
        /// window's Dispatcher with the same arguments and returns 0 at once without waiting.
        /// </summary>
        public int OcrResultPro(bool loadResult, bool isRecogFinish, int value, IntPtr filepath)
        {
            Dispatcher.BeginInvoke(new OcrResultDelegate(OcrResultFunc), loadResult, isRecogFinish, value, filepath);
            return 0;
        }
        /// <summary>
        /// Only a successful load is acted on; isRecogFinish, value and filepath are ignored. It
        /// re-enables this window and, if the main window is not yet visible, shows it and makes
        /// this window fully opaque.
        /// </summary>
        private void OcrResultFunc(bool loadResult, bool isRecogFinish, int value, IntPtr filepath)
        {
            if (loadResult)
            {
                this.IsEnabled = true;
                if (zpMainWin.Visibility != Visibility.Visible)
                {
                    zpMainWin.Show();
                    this.Opacity = 1;
                }
            }
        }
        /// <summary>
        /// Hooked onto the main window's HWND in Window_Loaded. Only WM_COPYDATA is handled.
        /// Because handled is never set and IntPtr.Zero is returned, the message still reaches
        /// other hooks and default processing.
        /// </summary>
        public IntPtr WndProc(IntPtr hwnd, int msg, IntPtr wParam,
             IntPtr lParam, ref bool handled)
        {
            switch (msg)
            {
                case WM_COPYDATA:
                    {
                       CopyDataStruct localCopyData =  (CopyDataStruct)Marshal.PtrToStructure(lParam, typeof(CopyDataStruct));
                       // The text is pipe-separated: the first token is a status code and, for
                       // code 100, the second is a file path. A message with no '|' yields one
                       // token and is dropped by the length check.
                       string[] strData = localCopyData.lpData.Split('|');
                       if (strData.Length > 1)
                        {
                            // Code -99 ends OCR quietly by closing the progress dialog and
                            // clearing the reference, so later progress messages find null and are
                            // skipped.
                            if (strData[0] == "-99")
                            {
                                if (zpMainWin.mOcrProcessDlg != null)
                                {
                                    zpMainWin.mOcrProcessDlg.Close();
                                    zpMainWin.mOcrProcessDlg = null;
                                }
                            }
                             else if (strData[0] == "-100")
                             {
                                // Code -100 closes the progress dialog the same way and then
                                // reports the failure in a message box.
                                if (zpMainWin.mOcrProcessDlg != null)
                                {
                                    zpMainWin.mOcrProcessDlg.Close();
                                    zpMainWin.mOcrProcessDlg = null;
                                }
                                MessageBox.Show("OCR error!");
                            }
                             else if (strData[0] == "100")
                             {
                                 // Code 100 marks a finished result: strData[1] is the output file
                                 // path, which is added to the image list as a thumbnail.
                                 if (zpMainWin.mOcrProcessDlg != null)
                                 {
                                     zpMainWin.mOcrProcessDlg.Close();
                                     zpMainWin.mOcrProcessDlg = null;
                                 }
                                 string strFilePath = strData[1];
                                 // Takes the text after the last backslash as the name. For
                                 // C:\a\b.jpg, sIndex is 4 and Substring(5, 10 - 4 - 1) gives
                                 // b.jpg. With no backslash, sIndex is -1 and the whole path is
                                 // kept.
                                 int sIndex = strFilePath.LastIndexOf("\\");
                                 String outFilename = strFilePath.Substring(sIndex + 1, strFilePath.Length - sIndex - 1);

                                 PreviewPhoto item = new PreviewPhoto();
                                 // The thumbnail is built at 100 by 75 by the main window's
                                 // helper.
                                 item.SourceImage = zpMainWin.CreateImageSourceThumbnia(strFilePath, 100, 75);
                                 item.ImageName = outFilename;
                                 item.ImagePath = strFilePath;
                                 zpMainWin.mImageListDlg.PreviewImgList.Items.Add(item);
                                 // Scrolls to the last item, which is the one just added, so the
                                 // newest result is in view.
                                 zpMainWin.mImageListDlg.PreviewImgList.ScrollIntoView(zpMainWin.mImageListDlg.PreviewImgList.Items[zpMainWin.mImageListDlg.PreviewImgList.Items.Count - 1]);
                             }
                             else
                             {
                                 // Any other code is treated as progress: it is parsed as an
                                 // integer and written to the progress bar, but only while the
                                 // dialog is open.
                                 if (zpMainWin.mOcrProcessDlg != null)
                                 {
                                     zpMainWin.mOcrProcessDlg.OcrProgressBar.Value = Convert.ToInt32(strData[0]);
                                 }
                             }
                       }
                    }
                    break;
                default:
                    break;
            }
            return IntPtr.Zero;
        }
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            // Configuration is applied to the main window before it is shown below.
            zpMainWin.ConfigParams();
            ResourceDictionary dict = null;
            // Replaces any merged dictionaries with the one for the configured language, so
            // resource keys such as Show and Hide resolve from it. If no dictionary is found, the
            // existing ones stay.
            dict = @global.GetResourceDictionary(@global.pLangusge);
            if (dict != null)
            {
                if (this.Resources.MergedDictionaries.Count > 0)
                {
                    this.Resources.MergedDictionaries.Clear();
                }
                this.Resources.MergedDictionaries.Add(dict);
            }
            try
            {
                int w = (int)SystemParameters.WorkArea.Width;
                int h = (int)SystemParameters.WorkArea.Height;
                // Docks the toolbar 2 px inside the bottom-right corner of the work area. With a
                // 1920-wide area and a 400-wide window, Left is 1518. The slide-back target below
                // uses the same formula.
                Left = w - Width - 2;
                Top = h - Height - 2;
				zpMainWin.Show();
                // The camera DLL posts OCR progress (WM_COPYDATA) to the main window, whose handle it
                // was given in OpenDevice, so WndProc listens there beside BottomToolDlg.WndProc.
                System.Windows.Interop.HwndSource.FromHwnd(new System.Windows.Interop.WindowInteropHelper(zpMainWin).Handle).AddHook(WndProc);
            }
            catch (Exception err)
            {
                MessageBox.Show(err.ToString());
            }
        }
        private void Window_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // The compare process is killed before the main window is closed, so it does not
            // outlive the toolbar.
            @global.KillProcess("ImagesCmp");
            zpMainWin.Close();
        }
        /// <summary>
        /// Each hover pair swaps the button image: the plain name on enter and the name ending in 2
        /// on leave, with the exit button using them the other way round. Load failures are
        /// swallowed, so the previous image stays.
        /// </summary>
        private void bt_shoot_MouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                bt_shoot.Source = new BitmapImage(new Uri("/Images/s_shoot.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        private void bt_shoot_MouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                bt_shoot.Source = new BitmapImage(new Uri("/Images/s_shoot2.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        private void bt_zhantai_MouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                bt_zhantai.Source = new BitmapImage(new Uri("/Images/s_zhantai.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        private void bt_zhantai_MouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                bt_zhantai.Source = new BitmapImage(new Uri("/Images/s_zhantai2.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        private void bt_record_MouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                bt_record.Source = new BitmapImage(new Uri("/Images/s_record.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        private void bt_record_MouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                bt_record.Source = new BitmapImage(new Uri("/Images/s_record2.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

		private void bt_desktop_MouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                bt_desktop.Source = new BitmapImage(new Uri("/Images/s_desktop.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

		private void bt_desktop_MouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                bt_desktop.Source = new BitmapImage(new Uri("/Images/s_desktop2.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        private void bt_tool_MouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                bt_tool.Source = new BitmapImage(new Uri("/Images/s_tool.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        private void bt_tool_MouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                bt_tool.Source = new BitmapImage(new Uri("/Images/s_tool2.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        private void bt_set_MouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                bt_set.Source = new BitmapImage(new Uri("/Images/s_set.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        private void bt_set_MouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                bt_set.Source = new BitmapImage(new Uri("/Images/s_set2.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        private void bt_cmp_MouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                bt_cmp.Source = new BitmapImage(new Uri("/Images/s_cmp.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        private void bt_cmp_MouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                bt_cmp.Source = new BitmapImage(new Uri("/Images/s_cmp2.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        private void bt_freeze_MouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                bt_freeze.Source = new BitmapImage(new Uri("/Images/s_freeze.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        private void bt_freeze_MouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                bt_freeze.Source = new BitmapImage(new Uri("/Images/s_freeze2.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        private void bt_exit_MouseEnter(object sender, MouseEventArgs e)
        {
            try
            {
                bt_exit.Source = new BitmapImage(new Uri("/Images/s_exit2.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        private void bt_exit_MouseLeave(object sender, MouseEventArgs e)
        {
            try
            {
                bt_exit.Source = new BitmapImage(new Uri("/Images/s_exit.png", UriKind.Relative));
            }
            catch (Exception)
            {

            }
        }

        /// <summary>
        /// Forwards to the tool dialog's shoot handler with null arguments, unless desktop or
        /// compare mode is active.
        /// </summary>
        private void bt_shoot_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            try
            {
                if (isDeakTop || isCmpMode)
                { return; }
                zpMainWin.mBottomToolDlg.BtShoot_Click(null, null);
            }
            catch (Exception)
            {

            }
        }

        /// <summary>
        /// The stand button leaves desktop or compare mode. It kills the compare process, shows the
        /// tool dialog, then hides and reshows the main window so that window is shown after the
        /// tool dialog, and clears both mode flags.
        /// </summary>
        private void bt_zhantai_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            try
            {
                @global.KillProcess("ImagesCmp");
                isShowTool = true;
                zpMainWin.Hide();
                zpMainWin.mBottomToolDlg.Show();
                zpMainWin.Show();
                isDeakTop = false;
                isCmpMode = false;
            }
            catch (Exception)
            {

            }
        }

        /// <summary>
        /// Recording is forwarded without the mode check, so it also works in desktop and compare
        /// mode.
        /// </summary>
        private void bt_record_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            try
            {
                zpMainWin.mBottomToolDlg.BtVideo_Click(null, null);
            }
            catch (Exception)
            {

            }
        }

		/// <summary>
		/// Desktop mode hides the main window, the tool dialog and the image list, and kills the
		/// compare process. isShowTool is left as it was.
		/// </summary>
		private void bt_desktop_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            try
            {
                @global.KillProcess("ImagesCmp");
                zpMainWin.mBottomToolDlg.Hide();
                zpMainWin.mImageListDlg.Visibility = Visibility.Hidden;
                zpMainWin.Hide();
                isDeakTop = true;
                isCmpMode = false;
            }
            catch (Exception)
            {

            }
        }

        /// <summary>
        /// Toggles the tool dialog and keeps isShowTool in step with it. It does nothing in desktop
        /// or compare mode.
        /// </summary>
        private void bt_tool_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            try
            {
                if (isDeakTop || isCmpMode)
                { return; }
                if (isShowTool)
                {
                    isShowTool = false;
                    zpMainWin.mBottomToolDlg.Hide();
                }
                else
                {
                    isShowTool = true;
                    zpMainWin.mBottomToolDlg.Show();
                }
            }
            catch (Exception)
            {

            }
        }

        /// <summary>
        /// Settings are forwarded without the mode check.
        /// </summary>
        private void bt_set_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            try
            {
                zpMainWin.mBottomToolDlg.BtSet_Click(null, null);
            }
            catch (Exception)
            {

            }
        }

        /// <summary>
        /// Closes the drawing and settings dialogs by name, hides the main window's pieces, then
        /// starts the compare tool. isCmpMode is set only if all of these return without throwing,
        /// because an exception jumps to the empty catch.
        /// </summary>
        private void bt_cmp_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            try
            {
                // The flag is set before BtFreeze_Click so it takes its unfreeze branch: the camera
                // is handed to the compare tool live, and the icon and flag match the reopened camera.
                zpMainWin.mBottomToolDlg.isFreezeVideo = true;
                zpMainWin.mBottomToolDlg.BtFreeze_Click(null, null);
                zpMainWin.DialogClose("GeomDlg");
                zpMainWin.DialogClose("FillGeomDlg");
                zpMainWin.DialogClose("TransDlg");
                zpMainWin.DialogClose("LineTypeDlg");
                zpMainWin.DialogClose("LineWidthDlg");
                zpMainWin.DialogClose("ColorDlg");
                zpMainWin.DialogClose("SetDlg");
                zpMainWin.DialogClose("EraserDlg");
                zpMainWin.DialogClose("PenParamDlg");
                zpMainWin.DialogClose("RotateDlg");
                zpMainWin.DialogClose("ZoomDlg");
                zpMainWin.DialogClose("WordsDlg");
                zpMainWin.Hide();
                zpMainWin.mBottomToolDlg.Hide();
                zpMainWin.mSetDlg.Visibility = Visibility.Hidden;
                zpMainWin.mImageListDlg.Visibility = Visibility.Hidden;
                zpMainWin.mBottomToolDlg.BtImgCompare_Click(null, null);
                isCmpMode = true;
            }
            catch (Exception)
            {

            }
        }

        /// <summary>
        /// Freeze is toggled by the tool dialog's handler, whose branch depends on its
        /// isFreezeVideo flag. The click is blocked in desktop and compare mode.
        /// </summary>
        private void bt_freeze_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            try
            {
                if (isDeakTop || isCmpMode)
                { return; }
                zpMainWin.mBottomToolDlg.BtFreeze_Click(null, null);
            }
            catch (Exception)
            {

            }
        }

        private void bt_exit_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            try
            {
                // Closing raises Window_Closing, which kills the compare process and closes the
                // main window.
                Close();
            }
            catch (Exception)
            {

            }
        }

        /// <summary>
        /// Shows the hover image for the action the button will perform next: hide while the
        /// toolbar is docked, show while it is slid away.
        /// </summary>
        private void hide_bt_MouseEnter(object sender, MouseEventArgs e)
        {
            if (isHideForm == false)
            {
                hide_bt.Source = new BitmapImage(new Uri("/Images/hide_b.png", UriKind.Relative));
            }
            else
            {
                hide_bt.Source = new BitmapImage(new Uri("/Images/show_b.png", UriKind.Relative));
            }

        }

        private void hide_bt_MouseLeave(object sender, MouseEventArgs e)
        {
            if (isHideForm == false)
            {
                hide_bt.Source = new BitmapImage(new Uri("/Images/hide_a.png", UriKind.Relative));
            }
            else
            {
                hide_bt.Source = new BitmapImage(new Uri("/Images/show_a.png", UriKind.Relative));
            }
        }

        /// <summary>
        /// A left press starts a 10 ms timer that moves the window 20 px per tick toward its target
        /// and stops itself there. isHideForm decides the direction on each tick.
        /// </summary>
        private void hide_bt_MouseDown(object sender, MouseButtonEventArgs e)
        {
            if (e.ButtonState == e.LeftButton)
            {
				hCount = 0;
                DispatcherTimer timer = new DispatcherTimer();
                timer.Interval = new TimeSpan(0, 0, 0, 0, 10);
                timer.Tick += delegate
                {
                    int h;
                    if (!isHideForm)
                    {
                        Rect rt = SystemParameters.WorkArea;
                        h = (int)rt.Width;
                        // Slides right until Left reaches w - 16, then clamps it there, so a 16 px
                        // strip stays on screen. From Left 1518 in a 1920 work area this takes 20
                        // ticks: 1518 + 20 × 20 = 1918, which is at least 1904.
                        Left += 20;
                        if (Left >= h - 16)
                        {
                            timer.Stop();
                            isHideForm = true;
                            Left = h - 16;
                            hide_bt.Source = new BitmapImage(new Uri("/Images/show_a.png", UriKind.Relative));
                            // The tooltip is bound to the Show resource key, so it follows the
                            // merged language dictionary.
                            hide_bt.SetResourceReference(Image.ToolTipProperty, "Show");
                        }
                    }
                    else
                    {
                        int w = (int)SystemParameters.WorkArea.Width;
                        // Slides left back to the docked position w - Width - 2, snaps to it, and
                        // restores the hide image and tooltip.
                        Left -= 20;
                        if (Left <= w - this.Width - 2)
                        {
                            timer.Stop();
                            isHideForm = false;
                            Left = w - this.Width - 2;
                            hide_bt.Source = new BitmapImage(new Uri("/Images/hide_a.png", UriKind.Relative));
                            hide_bt.SetResourceReference(Image.ToolTipProperty, "Hide");
                        }
                    }
                };
                timer.Start();
            }
        }
    }
}
