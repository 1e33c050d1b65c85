/*
 * A WPF dialog that runs a staged self-check of a capture device, video decoder, display, camera
 * availability and software version, and shows a localized result for each. Clicking Check starts
 * a DispatcherTimer that runs one stage per 1.2-second tick. Each stage calls native
 * DevCapture.dll functions and sets text through resource references, so the text follows the
 * language dictionary merged in Window_Loaded. The checkCount field is the stage counter shared by
 * the click handler and the tick delegate. When the decoder check fails, an Install button appears
 * that launches an installer stored next to the executable through ShellExecute.
 */
using Microsoft.Win32;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
namespace sylatec
{
    /// <summary>
    /// FailureCheckDlg.xaml 的交互逻辑
    /// </summary>
    public partial class FailureCheckDlg : Window
    {
        /// <summary>
        /// Stage counter shared by BtCheck_Click and its tick delegate: 0 after a reset, 1 to 5
        /// select a check, and above 5 ends the run.
        /// </summary>
        private int checkCount;

        [System.Runtime.InteropServices.DllImport("shell32.dll")]
        public static extern int ShellExecute(IntPtr hwnd, string lpOperation, string lpFile, string lpParameters, string lpDirectory, int nShowCmd);

        [System.Runtime.InteropServices.DllImport("DevCapture.dll", CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
        public static extern int GetDeviceCount();

        [System.Runtime.InteropServices.DllImport("DevCapture.dll", CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
        public static extern int GetResolutionCount(int index);

        /// <summary>
        /// Writes a format into videoFormat by ref; BtCheck_Click passes that value on to
        /// GetResolutionCountEx.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("DevCapture.dll", CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
        public static extern int GetVideoFormatCount(int index, ref int videoFormat);

        [System.Runtime.InteropServices.DllImport("DevCapture.dll", CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
        public static extern int GetResolutionCountEx(int index, int videoFormat);

        [System.Runtime.InteropServices.DllImport("DevCapture.dll", CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
        public static extern int DeviceIsBusy(int index);

        [System.Runtime.InteropServices.DllImport("DevCapture.dll", CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
        public static extern int CheckVideoDecoderInstall();

        public FailureCheckDlg()
        {
            this.InitializeComponent();
        }

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            // If no dictionary is returned, the current resources stay as they are.
            ResourceDictionary resourceDictionary = global.GetResourceDictionary(global.pLangusge);
            if (resourceDictionary != null)
            {
                // Clearing removes any earlier language dictionary, so keys missing from the new
                // one stop resolving to old text.
                if (this.Resources.MergedDictionaries.Count > 0)
                {
                    this.Resources.MergedDictionaries.Clear();
                }
                this.Resources.MergedDictionaries.Add(resourceDictionary);
            }
        }

        private void BtCheck_Click(object sender, RoutedEventArgs e)
        {
            // Disabling Check stops a second click from starting another timer while this run
            // still uses checkCount.
            BtInstall.Visibility = Visibility.Collapsed;
            BtCheck.IsEnabled = false;
            checkCount = 0;
            StatusText.SetResourceReference(TextBlock.TextProperty, "CheckStarting");
            // A DispatcherTimer ticks on the UI thread, so the delegate can change controls
            // directly. Ticks 1 to 5 run the checks and tick 6 stops the timer, so a run takes
            // about 6 × 1.2 = 7.2 seconds.
            DispatcherTimer dispatcherTimer = new DispatcherTimer();
            dispatcherTimer.Interval = new TimeSpan(0, 0, 0, 0, 1200);
            dispatcherTimer.Tick += delegate (object a, EventArgs b)
            {
                // The counter goes up before it is tested, so the first check runs on the first
                // tick, 1.2 seconds after the click.
                checkCount++;
                if (checkCount > 5)
                {
                    dispatcherTimer.Stop();
                    checkCount = 0;
                    BtCheck.IsEnabled = true;
                    StatusText.SetResourceReference(TextBlock.TextProperty, "CheckFinish");
                }
                else if (checkCount == 1)
                {
                    StatusText.SetResourceReference(TextBlock.TextProperty, "CheckDeviceing");
                    int deviceCount = GetDeviceCount();
                    if (deviceCount <= 0)
                    {
                        DevConectText.SetResourceReference(TextBlock.TextProperty, "TipsDevNoConect");
                    }
                    else
                    {
                        // Only device index 0 is probed. If no video format is reported, resCount
                        // stays 0 and the device is shown as not normal.
                        int resCount = 0;
                        // Starts at -1 and is overwritten by the native call through ref.
                        int videoFormat = -1;
                        int videoFormatCount = GetVideoFormatCount(0, ref videoFormat);
                        if (videoFormatCount > 0)
                        {
                            resCount = GetResolutionCountEx(0, videoFormat);
                        }
                        if (resCount > 0)
                        {
                            DevConectText.SetResourceReference(TextBlock.TextProperty, "TipsDevOK");
                        }
                        else
                        {
                            DevConectText.SetResourceReference(TextBlock.TextProperty, "TipsDevNotNormal");
                        }
                    }
                }
                else if (checkCount == 2)
                {
                    StatusText.SetResourceReference(TextBlock.TextProperty, "CheckDecodering");
                    // A return of 0 counts as installed; any other value shows the Install button.
                    int imgCodeInstalled = CheckVideoDecoderInstall();
                    if (imgCodeInstalled == 0)
                    {
                        ImgCodeText.SetResourceReference(TextBlock.TextProperty, "TipsDecoderOK");
                    }
                    else
                    {
                        ImgCodeText.SetResourceReference(TextBlock.TextProperty, "TipsDecoderNo");
                        BtInstall.Visibility = Visibility.Visible;
                    }
                }
                else if (checkCount == 3)
                {
                    StatusText.SetResourceReference(TextBlock.TextProperty, "CheckDisplaying");
                    // This stage makes no native call and always shows the OK text.
                    VideoCardText.SetResourceReference(TextBlock.TextProperty, "TipsDisplayOK");
                }
                else if (checkCount == 4)
                {
                    StatusText.SetResourceReference(TextBlock.TextProperty, "CheckCamIsUseing");
                    // 0 means the camera is free and 99 is shown as not connected; any other value
                    // is shown as in use.
                    int busy = DeviceIsBusy(0);
                    if (busy == 0)
                    {
                        CamStatusText.SetResourceReference(TextBlock.TextProperty, "TipsCameraOK");
                    }
                    else if (busy == 99)
                    {
                        CamStatusText.SetResourceReference(TextBlock.TextProperty, "TipsDevNoConect");
                    }
                    else
                    {
                        CamStatusText.SetResourceReference(TextBlock.TextProperty, "TipsCameraNo");
                    }
                }
                else if (checkCount == 5)
                {
                    StatusText.SetResourceReference(TextBlock.TextProperty, "CheckSofting");
                    // A pLangusge of 2 selects English text and any other value selects Chinese. A
                    // Version of "0.0" is reported as a broken installation.
                    if (global.pLangusge == 2)
                    {
                        if (global.Version != "0.0")
                        {
                            // These lines set Text directly instead of a resource reference, so
                            // this line does not follow a later change of the merged dictionary.
                            SoftVerText.Text = "Software version: V" + global.Version;
                        }
                        else
                        {
                            SoftVerText.Text = "Abnormal application installation! Please reinstall the application.";
                        }
                    }
                    else if (global.Version != "0.0")
                    {
                        SoftVerText.Text = "当前软件版本：V" + global.Version;
                    }
                    else
                    {
                        SoftVerText.Text = "软件安装异常，请重新安装！";
                    }
                }
            };
            dispatcherTimer.Start();
        }

        private void BtInstall_Click(object sender, RoutedEventArgs e)
        {
            // The installer is looked for in the application's startup folder; if the file is
            // missing, the click does nothing.
            string text = System.Windows.Forms.Application.StartupPath + "\\LAVFilters-0.65.exe";
            if (System.IO.File.Exists(text))
            {
                // The handle of this window's HwndSource is passed to ShellExecute as the owner
                // window.
                IntPtr hwnd = ((System.Windows.Interop.HwndSource)PresentationSource.FromVisual(this)).Handle;
                ShellExecute(hwnd, "open", text, null, null, 4);
            }
        }
    }
}
