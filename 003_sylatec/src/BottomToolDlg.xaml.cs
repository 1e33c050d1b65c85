/*
 * Runs the bottom toolbar window that drives an owning MainWindow: every handler casts Owner to
 * MainWindow and works on its image1 and inkContent elements, its popup dialog fields, and shared
 * state in the @global class. View changes (zoom, 1:1, fit, rotate) clone image1's TransformGroup,
 * edit its translate (child 0), scale (child 1) or rotate (child 2) entry, and assign that one
 * clone to both image1 and inkContent so the drawings stay aligned with the picture. Drawing-tool
 * buttons set @global.pPaintType, the InkCanvas editing mode and DrawingAttributes, and open or
 * close small popups placed just above the pressed button. The same handlers are also reached from
 * hardware button signals, which a callback moves onto the UI thread, and from WM_USER-based
 * window messages through WndProc, which is why many of them are called with null sender and
 * arguments. Capture, save, OCR and QR features pass ANSI-encoded paths to CameraHelp and then
 * check whether the output file exists.
 */
using Spire.Presentation;
using System;
using System.Diagnostics;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.Windows.Threading;
using Microsoft.Win32;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Interop;
using System.Windows.Controls.Primitives;
using System.Windows.Ink;
using System.Threading;
using System.ComponentModel;

namespace sylatec
{
    /// <summary>
    /// BottomToolDlg.xaml 的交互逻辑
    /// </summary>
    public partial class BottomToolDlg : Window
    {
        /// <summary>
        /// Win32 ShellExecute import, used only by BtImgCompare_Click to launch the comparison
        /// program with this window's handle as parent; its int result is not checked.
        /// </summary>
        [DllImport("shell32.dll", EntryPoint = "ShellExecute")]
        public static extern int ShellExecute(IntPtr hwnd, String lpOperation, String lpFile, String lpParameters, String lpDirectory, int nShowCmd);

        /// <summary>
        /// True while live preview is frozen. Only BtFreeze_Click changes it, and it passes the new
        /// value to CameraHelp.FreezeVideo.
        /// </summary>
        public bool isFreezeVideo = false;
        /// <summary>
        /// True once the slide-down animation in hide_bt_MouseDown has parked the toolbar at the
        /// bottom of the screen; it selects which arrow images and tooltip the hide_bt handlers
        /// show and which way the next slide goes.
        /// </summary>
        private bool isHideForm = false;
        /// <summary>
        /// Mini-mode toggle for the WM_USER + 113 message: false means the next message minimizes
        /// the main window, true means it restores the main window to the work area.
        /// </summary>
        private bool isMixStatus = false;
        /// <summary>
        /// Colour mode sent to CameraHelp.SetColorType; WndProc flips it between 0 and 1 and resets
        /// it to 0 on the restore-default message.
        /// </summary>
        private int VideoColorType = 0;
        /// <summary>
        /// True after BtMax_Click has sized the main window to the whole primary screen; the hide
        /// animation then uses the primary screen height instead of the work-area height as the
        /// bottom edge.
        /// </summary>
        private bool isFullScreen = false;
        /// <summary>
        /// Resolution toggle for BtHD_Click: false means the next click switches to a 1920x1080 or
        /// 1280x720 mode, true means it switches to the tallest mode the camera lists.
        /// </summary>
        private bool isHS = false;
        /// <summary>
        /// Last value sent through CameraHelp.SetCutType by BtAutoCrop_Click: true corresponds to
        /// 1, false to 0.
        /// </summary>
        private bool iCuttype = false;
        /// <summary>
        /// The rotate dialog opened by BtRotate_Click, or null after that button closed it. The
        /// 90-degree rotate handlers update its slider and label whenever it is not null.
        /// </summary>
        public RotateDlg mRotateDlg;
        /// <summary>
        /// Signature used to queue a HID signal code to HidSignalDelegateFunction through
        /// Dispatcher.BeginInvoke.
        /// </summary>
        private delegate void HidSignalDelegate(int signal);

        /// <summary>
        /// Start of the Win32 private message range (0x0400); WndProc reacts to WM_USER + 101
        /// through WM_USER + 116.
        /// </summary>
        public const Int32 WM_USER = 0X0400;

        /// <summary>
        /// Builds the toolbar from its XAML; InitializeComponent also wires Window_Loaded and
        /// Window_Closing, where the HID device is opened and closed.
        /// </summary>
        public BottomToolDlg()
        {
            InitializeComponent();
        }

        /// <summary>
        /// (Re)opens the hardware button device. Closing first means repeated calls always start
        /// from a closed device. Returns 0 on success and -1 when CameraHelp.OpenHidDevice reports
        /// any nonzero code, after closing the device again so no half-open state stays behind.
        /// </summary>
        public int OpenTheHidDevice()
        {
            CameraHelp.CloseHidDevice();

            // The callback delegate is created once and kept in the static
            // CameraHelp.HidSignalCallBackFunc field; that reference keeps the delegate from being
            // garbage-collected while the device still holds it, and every open passes the same
            // delegate.
            if (CameraHelp.HidSignalCallBackFunc == null)
            {
                CameraHelp.HidSignalCallBackFunc = new CameraHelp.HIDDEVCALLBACK(this.GetHidSignalCallBackPro);
            }
            int ret = CameraHelp.OpenHidDevice(CameraHelp.HidSignalCallBackFunc);

            if (ret != 0)
            {
                CameraHelp.CloseHidDevice();
                return -1;
            }
            return 0;
        }

        /// <summary>
        /// Closes the hardware button device and always returns 0; Window_Closing calls it.
        /// </summary>
        public int CloseTheHidDevice()
        {
            CameraHelp.CloseHidDevice();

            return 0;
        }

        /// <summary>
        /// Entry point for hardware button signals, which may arrive on a thread other than the UI
        /// thread. It only queues the signal to the window's dispatcher with BeginInvoke and
        /// returns 0 at once, so the caller never waits on UI work and all UI changes happen on the
        /// window's own thread.
        /// </summary>
        private int GetHidSignalCallBackPro(int signal)
        {
            this.Dispatcher.BeginInvoke(new BottomToolDlg.HidSignalDelegate(this.HidSignalDelegateFunction), new object[] { signal });

            return 0;
        }

        /// <summary>
        /// Maps hardware signal codes to the same handlers the buttons use, passing null sender and
        /// arguments; codes not listed are ignored. The checks are separate ifs, but one value can
        /// match only one of them.
        /// </summary>
        private void HidSignalDelegateFunction(int signal)
        {
            if (signal == 82)//zoom out
            {
                BtZoomOut_Click(null, null);
            }

            if (signal == 83)//zoom in
            {
                BtZoomIn_Click(null, null);
            }

            if (signal == 7)//focus
            {
                FocusBt_Click(null, null);
            }

            if (signal == 84)//shoot
            {
                BtShoot_Click(null, null);
            }

            // For the device whose VID/PID string reads VID_EB1A&PID_279E, RotateCount is first
            // set to 4; BtRotateR_Click then increments it to 5, which wraps to 0, so when
            // rotation is allowed that device's button returns the view to 0 degrees instead of
            // stepping by 90.
            if (signal == 87)//rotate right
            {
                //VID_EB1A&PID_279E
                string vidpid = Marshal.PtrToStringAnsi(CameraHelp.GetVidPid(0));
                // GetVidPid(0) returns a pointer read above as an ANSI C string; any other string,
                // or a different device, gets the normal 90-degree step.
                if (vidpid == "VID_EB1A&PID_279E")
                {
                    @global.RotateCount = 4;
                }
                BtRotateR_Click(null, null);
            }
        }

        /// <summary>
        /// Public entry for one zoom step from outside the toolbar: flag 0 zooms in, any other
        /// value zooms out; both go through the button handlers and their limits.
        /// </summary>
        public void ZoomVideo(int flag)//放大与缩小视频
        {
            if(flag == 0)
            {
                BtZoomIn_Click(null, null);
            }
            else//缩小
            {
                BtZoomOut_Click(null, null);
            }
        }
        public void RotateAnyAngle()//旋转到任意角度
        {
            // Does nothing unless a camera preview or an opened image is showing; the same guard
            // starts the other view-transform handlers.
            if (!@global.isOpenCameraA && !@global.isImageMode)
                return;
            MainWindow mMainWindow = (MainWindow)Owner;
            //旋转
            TransformGroup imagegroup = mMainWindow.image1.RenderTransform as TransformGroup;
            // The edits below are made on this copy, which is then assigned as a whole to both
            // elements.
            TransformGroup tgin = imagegroup.CloneCurrentValue();

            if (tgin != null)
            {
                // Relies on the group layout used throughout this class: child 0
                // TranslateTransform, child 1 ScaleTransform, child 2 RotateTransform.
                RotateTransform rotateTransform = tgin.Children[2] as RotateTransform;
                // Rotation and scaling are made about the centre of the image.
                mMainWindow.image1.RenderTransformOrigin = new Point(0.5, 0.5);
                rotateTransform.Angle = @global.RotateAngle;
            }

            // image1 and inkContent get the same group object, so the ink layer turns with the
            // picture.
            mMainWindow.image1.RenderTransform = tgin;
            mMainWindow.inkContent.RenderTransform = tgin;
        }
        private void toOpenImageAndShow(string ImgPath)
        { 
            MainWindow mMainWindow = (MainWindow)Owner;
            // File.Open with FileMode.Open throws when the file is missing; the only caller here,
            // BtPic_Click, runs this inside a try block.
            using (BinaryReader br = new BinaryReader(File.Open(ImgPath, FileMode.Open)))
            {
                @global.OpenImgPath = ImgPath;
                FileInfo f = new FileInfo(ImgPath);
                // The length is cast to int, so this path handles files below 2 GB.
                int length = (int)f.Length;
                byte[] ImgBuf = new byte[length];

                ImgBuf = br.ReadBytes((int)f.Length);
                br.Dispose();
                br.Close();

                //解码显示
                mMainWindow.image1.Source = null;
                @global.ClearMemory();

                // BeginInit and EndInit bracket the StreamSource assignment; decoding happens when
                // EndInit runs.
                BitmapImage bi = new BitmapImage();
                bi.BeginInit();
                bi.StreamSource = new MemoryStream(ImgBuf);
                bi.EndInit();

                mMainWindow.image1.Source = bi;
                @global.ClearMemory();
                // The main window is sized from the bitmap's width and height in
                // device-independent units, then the fit scale is computed from the truncated
                // integers, e.g. 1600.0 x 1200.0 becomes 1600 x 1200.
                mMainWindow.SetUiSize(bi.Width,bi.Height);
                mMainWindow.CalculateTheFitScale((int)bi.Width, (int)bi.Height);
                mMainWindow.CloseImgBt.Visibility = System.Windows.Visibility.Visible;
                @global.isImageMode = true;
            }
        }



        /// <summary>
        /// Runs once the window has loaded: collapses BtAutoCrop, BtCaptureFile and BtOCR, swaps in
        /// the language resources, then registers the HID callback and opens the device.
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            BtAutoCrop.Visibility = System.Windows.Visibility.Collapsed;
            BtCaptureFile.Visibility = System.Windows.Visibility.Collapsed;
            BtOCR.Visibility = System.Windows.Visibility.Collapsed;

            //资源国际化
            ResourceDictionary rd = null;
            // The dictionary for @global.pLangusge replaces any merged dictionaries; resource keys
            // used later with SetResourceReference, such as "Show", "Hide", "ItemGaoqing" and
            // "ItemGaosu", resolve against what is merged here. When null comes back the existing
            // dictionaries stay.
            rd = @global.GetResourceDictionary(@global.pLangusge);
            if (rd != null)
            {
                if (this.Resources.MergedDictionaries.Count > 0)
                {
                    this.Resources.MergedDictionaries.Clear();
                }
                this.Resources.MergedDictionaries.Add(rd);
            }

            // The same static delegate goes to both SetBtCallback and OpenHidDevice; it is created
            // here if it does not exist yet.
            if (CameraHelp.HidSignalCallBackFunc == null)
            {
                CameraHelp.HidSignalCallBackFunc = new CameraHelp.HIDDEVCALLBACK(this.GetHidSignalCallBackPro);
            }

            CameraHelp.SetBtCallback(CameraHelp.HidSignalCallBackFunc);
            OpenTheHidDevice();
        }

        /// <summary>
        /// Closing the toolbar also closes the hardware button device; BtExit_Click reaches this by
        /// calling Close on this window.
        /// </summary>
        private void Window_Closing(object sender, CancelEventArgs e)
        {
            CloseTheHidDevice();
        }

        /// <summary>
        /// Hover image for the arrow: hide_b while the toolbar is up, show_b while it is parked;
        /// hide_bt_MouseLeave puts back the matching _a image.
        /// </summary>
        private void hide_bt_MouseEnter(object sender, MouseEventArgs e)
        {
            if (!isHideForm)
            {
                hide_bt.Source = new BitmapImage(new Uri("/Images/hide_b.png", UriKind.RelativeOrAbsolute));
            }
            else
            {
                hide_bt.Source = new BitmapImage(new Uri("/Images/show_b.png", UriKind.RelativeOrAbsolute));
            }
        }

        private void hide_bt_MouseLeave(object sender, MouseEventArgs e)
        {
            if (!isHideForm)
            {
                hide_bt.Source = new BitmapImage(new Uri("/Images/hide_a.png", UriKind.RelativeOrAbsolute));
            }
            else
            {
                hide_bt.Source = new BitmapImage(new Uri("/Images/show_a.png", UriKind.RelativeOrAbsolute));
            }
        }

        /// <summary>
        /// Toggles frozen preview and is ignored when no camera is open. The flag is flipped before
        /// FreezeVideo is called, so the argument is the new state: true to freeze, false to
        /// resume; the icon and tooltip switch with it.
        /// </summary>
        public void BtFreeze_Click(object sender, RoutedEventArgs e)
        {
            if (!@global.isOpenCameraA)
                return;
            if (!isFreezeVideo)
            {
                isFreezeVideo = true;
                //设备实时预览冻结、解冻
                CameraHelp.FreezeVideo(isFreezeVideo);

               
                BtFreeze.Image = new BitmapImage(new Uri("/Images/lock.png", UriKind.RelativeOrAbsolute));
                BtFreeze.ToolTip = "解除冻结";
            }
            else
            {
                isFreezeVideo = false;
                //设备实时预览冻结、解冻
                CameraHelp.FreezeVideo(isFreezeVideo);
                BtFreeze.Image = new BitmapImage(new Uri("/Images/freeze.png", UriKind.RelativeOrAbsolute));
                BtFreeze.ToolTip = "冻结视频";
            }
        }

        /// <summary>
        /// Digital zoom-in by 0.05 on the scale entry, capped so that pImgShowScale × ScaleX never
        /// exceeds 6.0. With an optical device, once the digital scale is at least the fit value
        /// (1.0, or FitScale90 when turned 90 or 270 degrees), the lens is asked first; if
        /// GX_ZoomIn returns true the digital scale stays as it is and the method returns.
        /// </summary>
        public void BtZoomIn_Click(object sender, RoutedEventArgs e)
        {
            if (!@global.isOpenCameraA && !@global.isImageMode)
                return;
            MainWindow mMainWindow = (MainWindow)Owner;
            
            //放大
            TransformGroup imagegroup = mMainWindow.image1.RenderTransform as TransformGroup;
            TransformGroup tgin = imagegroup.CloneCurrentValue();
            ScaleTransform scaleinlocal = null;

            if (tgin != null)
            {
                scaleinlocal = tgin.Children[1] as ScaleTransform;
                mMainWindow.image1.RenderTransformOrigin = new Point(0.5, 0.5);

                if (@global.GuangxueDevice)
                {
                    if (@global.RotateCount == 0 || @global.RotateCount == 2)
                    {
                        // Because of the && order, GX_ZoomIn is called only when the scale test
                        // passes; when it returns false the code falls through to the digital step
                        // below.
                        if (scaleinlocal.ScaleX >= (1.0 * 1.0) && GuangXueCtl.GX_ZoomIn())
                        {
                            return;
                        }
                    }

                    if (@global.RotateCount == 1 || @global.RotateCount == 3)
                    {
                        if (scaleinlocal.ScaleX >= (1.0 * @global.FitScale90)&& GuangXueCtl.GX_ZoomIn())
                        {
                            return;
                        }
                    }
                }

                // X and Y change together so the aspect ratio stays fixed.
                scaleinlocal.ScaleX += 0.05;
                scaleinlocal.ScaleY += 0.05;

                double mfloat = @global.pImgShowScale * scaleinlocal.ScaleX;
                mfloat = @global.pImgShowScale * scaleinlocal.ScaleX;
                // Example: pImgShowScale 0.5 and ScaleX 11.98 become 12.03, shown 6.015; this is
                // clamped to ScaleX 12.0 and shown as 6.0.
                if (mfloat >= 6.0)
                {
                    scaleinlocal.ScaleX = 6.0 / @global.pImgShowScale;
                    scaleinlocal.ScaleY = scaleinlocal.ScaleX;
                    mfloat = 6.0;

                }
                // ShowScaleText receives the product pImgShowScale × ScaleX, not ScaleX alone.
                mMainWindow.ShowScaleText(mfloat, false);
            }

            // The early returns on the optical path skip these assignments, so both elements keep
            // their previous group in that case.
            mMainWindow.image1.RenderTransform = tgin;
            mMainWindow.inkContent.RenderTransform = tgin;
        }

        /// <summary>
        /// Mirror of BtZoomIn_Click: steps ScaleX and ScaleY down by 0.05 with a floor of 0.05 on
        /// the shown scale, and with an optical device hands over to GX_ZoomOut once the digital
        /// scale is at or below the fit value.
        /// </summary>
        public void BtZoomOut_Click(object sender, RoutedEventArgs e)
        {
            if (!@global.isOpenCameraA && !@global.isImageMode)
                return;
            MainWindow mMainWindow = (MainWindow)Owner;
            
            //缩小
            TransformGroup imagegroup = mMainWindow.image1.RenderTransform as TransformGroup;
            TransformGroup tgin = imagegroup.CloneCurrentValue();
            if (tgin != null)
            {
                ScaleTransform scaleinlocal = tgin.Children[1] as ScaleTransform;
                mMainWindow.image1.RenderTransformOrigin = new Point(0.5, 0.5);

                if (@global.GuangxueDevice)
                {
                    if (@global.RotateCount == 0 || @global.RotateCount == 2)
                    {
                        if (scaleinlocal.ScaleX <= (1.0 * 1.0) && GuangXueCtl.GX_ZoomOut())
                        {
                            return;
                        }
                    }

                    if (@global.RotateCount == 1 || @global.RotateCount == 3)
                    {
                        if (scaleinlocal.ScaleX <= (1.0 * @global.FitScale90) && GuangXueCtl.GX_ZoomOut())
                        {
                            return;
                        }
                    }
                }

                scaleinlocal.ScaleX -= 0.05;
                scaleinlocal.ScaleY -= 0.05;

                double mfloat = @global.pImgShowScale * scaleinlocal.ScaleX;
                mfloat = @global.pImgShowScale * scaleinlocal.ScaleX;
                // Example: pImgShowScale 2.0 and ScaleX 0.05 become 0.0, shown 0.0; this is
                // clamped to ScaleX 0.025 and shown as 0.05, so the scale never reaches zero or
                // goes negative.
                if (mfloat <= 0.05)
                {
                    scaleinlocal.ScaleX = 0.05 / @global.pImgShowScale;
                    scaleinlocal.ScaleY = scaleinlocal.ScaleX;
                    mfloat = 0.05;
                }
                mMainWindow.ShowScaleText(mfloat, false);
            }
            mMainWindow.image1.RenderTransform = tgin;
            mMainWindow.inkContent.RenderTransform = tgin;
        }

        private void BtTrueSize_Click(object sender, RoutedEventArgs e)
        {
            if (!@global.isOpenCameraA && !@global.isImageMode)
                return;
            if (@global.GuangxueDevice)
            {
                GuangXueCtl.GX_TrueSize();
            }

            MainWindow mMainWindow = (MainWindow)Owner;
            
            TransformGroup imagegroup = mMainWindow.image1.RenderTransform as TransformGroup;
            TransformGroup tgin = imagegroup.CloneCurrentValue();
            if (tgin != null)
            {
                ScaleTransform scaleinlocal = tgin.Children[1] as ScaleTransform;
                mMainWindow.image1.RenderTransformOrigin = new Point(0.5, 0.5);

                scaleinlocal.ScaleX = 1.0 * @global.FactScale;
                scaleinlocal.ScaleY = 1.0 * @global.FactScale;

                double mfloat = @global.pImgShowScale * scaleinlocal.ScaleX;

                // The shown value is forced to 1.0 unless its integer part is already 1: a product
                // of 0.8 shows as 1.0, while 1.7 stays 1.7 because (int)1.7 is 1.
                if((int)mfloat != 1)
                {
                    mfloat = 1.0;
                }
                mMainWindow.ShowScaleText(mfloat, false);
            }

            mMainWindow.image1.RenderTransform = tgin;
            mMainWindow.inkContent.RenderTransform = tgin;
        }

        /// <summary>
        /// Fits the view: scale 1.0 when upright or upside down, FitScale90 when turned 90 or 270
        /// degrees, and the pan offset reset to 0,0. With an optical device GX_BestSize is called
        /// first. A RotateCount outside 0 to 3 leaves the scale as it was.
        /// </summary>
        public void BtBestSize_Click(object sender, RoutedEventArgs e)
        {
            if (!@global.isOpenCameraA && !@global.isImageMode)
                return;
            if(@global.GuangxueDevice)
            {
                GuangXueCtl.GX_BestSize();
            }

            MainWindow mMainWindow = (MainWindow)Owner;
            
            TransformGroup imagegroup = mMainWindow.image1.RenderTransform as TransformGroup;
            TransformGroup tgin = imagegroup.CloneCurrentValue();
            if (tgin != null)
            {
                ScaleTransform scaleinlocal = tgin.Children[1] as ScaleTransform;
                mMainWindow.image1.RenderTransformOrigin = new Point(0.5, 0.5);
                if (@global.RotateCount == 0 || @global.RotateCount == 2)
                {
                    scaleinlocal.ScaleX = 1.0;
                    scaleinlocal.ScaleY = 1.0;
                }
                if (@global.RotateCount == 1 || @global.RotateCount == 3)
                {
                    scaleinlocal.ScaleX = 1.0 * @global.FitScale90;
                    scaleinlocal.ScaleY = 1.0 * @global.FitScale90;
                }

                TranslateTransform ttlocal = tgin.Children[0] as TranslateTransform;
                ttlocal.X = 0.0;
                ttlocal.Y = 0.0;

                double mfloat = @global.pImgShowScale * scaleinlocal.ScaleX;
                mMainWindow.ShowScaleText(mfloat, false);
            }

            mMainWindow.image1.RenderTransform = tgin;
            mMainWindow.inkContent.RenderTransform = tgin;
        }

        /// <summary>
        /// Minimizes the owning main window; this toolbar's own state is not changed here.
        /// </summary>
        private void BtMin_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;

            mMainWindow.WindowState = System.Windows.WindowState.Minimized;
        }

        /// <summary>
        /// Exit path: kills at most one helper process, the first one found named ImageVSImage or
        /// ImgContrast, closes five popups the main window keeps, then closes this toolbar and the
        /// main window in that order.
        /// </summary>
        private void BtExit_Click(object sender, RoutedEventArgs e)
        {
            Process[] ps = Process.GetProcesses();
            foreach (Process pp in ps)
            {
                if (pp.ProcessName == "ImageVSImage" || pp.ProcessName == "ImgContrast")
                {
                    pp.Kill();
                    break;
                }
            }

            // Each popup is closed only when its field is set and it is still visible; a popup
            // that was never created or is already closed is skipped.
            MainWindow mMainWindow = (MainWindow)Owner;
            if (mMainWindow.mTransDlg != null)
            {
                if (mMainWindow.mTransDlg.IsVisible)
                {
                    mMainWindow.mTransDlg.Close();
                }
            }
            
            if (mMainWindow.mColorDlg != null)
            {
                if (mMainWindow.mColorDlg.IsVisible)
                {
                    mMainWindow.mColorDlg.Close();
                }
            }

            if (mMainWindow.mLineTypeDlg != null)
            {
                if (mMainWindow.mLineTypeDlg.IsVisible)
                {
                    mMainWindow.mLineTypeDlg.Close();
                }
            }
            if (mMainWindow.mLineWidthDlg != null)
            {
                if (mMainWindow.mLineWidthDlg.IsVisible)
                {
                    mMainWindow.mLineWidthDlg.Close();
                }
            }
            if (mMainWindow.mGeomDlg != null)
            {
                if (mMainWindow.mGeomDlg.IsVisible)
                {
                    mMainWindow.mGeomDlg.Close();
                }
            }
            // Closing this window runs Window_Closing, which closes the HID device before the main
            // window closes.
            this.Close();
            mMainWindow.Close();
         }

        public void BtShoot_Click(object sender, RoutedEventArgs e)
        {
            if (!@global.isOpenCameraA)
                return;
            //抓拍
            MainWindow mMainWindow = (MainWindow)Owner;

            string time0 = DateTime.Now.ToString("yyyyMMddHHmmss");

            string houzhui = ".jpg";
            if (@global.FileFormat == 1)
                houzhui = ".bmp";
            else if (@global.FileFormat == 2)
                houzhui = ".png";
            else if (@global.FileFormat == 3)
                houzhui = ".tif";
            else if (@global.FileFormat == 4)
                houzhui = ".pdf";

            // time0 is a 14-digit stamp of year, month, day, hour, minute and second, so with
            // FileFormat 2 the path is ImagesFolder\<stamp>.png.
            @global.ImgSavePath = @global.ImagesFolder + "\\" + time0 + houzhui;

            // Encoding.Default turns the path into bytes in the system ANSI code page before it
            // goes to CameraHelp.
            byte[] SavePath = Encoding.Default.GetBytes(@global.ImgSavePath);

            CameraHelp.CaptureFromPreview(SavePath,0);

            string filePath = @global.ImgSavePath;
            if (System.IO.File.Exists(filePath))
            {
                @global.PlaySound();

                PhotoDlg mPhotoDlg = new PhotoDlg();
                mPhotoDlg.Owner = mMainWindow;
                // The popup starts 180 units above the toolbar's top and 40 units in from its
                // right edge.
                mPhotoDlg.Top = Top - 180;
                mPhotoDlg.Left = Left + this.Width - 40;
                mPhotoDlg.sImage.Source = mMainWindow.CreateImageSourceThumbnia(filePath, 280, 210);
                mPhotoDlg.Show();

                // Every 5 ms the popup shrinks by 80 wide and 60 high while staying pinned just
                // above the toolbar; once either side is below 50 the timer stops and the popup
                // closes. Example from 300 x 220: 220 x 160, 140 x 100, 60 x 40, then closed on
                // the next tick.
                DispatcherTimer timer = new DispatcherTimer();
                timer.Interval = new TimeSpan(0, 0, 0, 0, 5);
                timer.Tick += (a, b) =>
                {
                    if (mPhotoDlg.Width < 50 || mPhotoDlg.Height < 50)
                    {
                        timer.Stop();
                        mPhotoDlg.Close();
                    }
                    else
                    {
                        if (mPhotoDlg.Width > 20)
                        {
                            mPhotoDlg.Width -= 80;
                        }
                        if (mPhotoDlg.Height > 20)
                        {
                            mPhotoDlg.Height -= 60;
                        }
                        mPhotoDlg.Top = Top - mPhotoDlg.Height;
                        mPhotoDlg.Left = Left + this.Width - 40;
                    }
                };
                timer.Start();

                // The file name is the part after the last backslash; with no backslash
                // LastIndexOf gives -1 and the whole path is used.
                int mIndex = filePath.LastIndexOf(@"\");
                string fileName = filePath.Substring(mIndex + 1, filePath.Length - mIndex - 1);

                PreviewPhoto mPreviewPhoto = new PreviewPhoto();
                String sourcePath = filePath;
                mPreviewPhoto.SourceImage = mMainWindow.CreateImageSourceThumbnia(sourcePath, 100, 75);
                mPreviewPhoto.ImageName = fileName;
                mPreviewPhoto.ImagePath = filePath;
 
                // The new entry goes to the end of the list and is scrolled into view.
                mMainWindow.mImageListDlg.PreviewImgList.Items.Add(mPreviewPhoto);
                mMainWindow.mImageListDlg.PreviewImgList.ScrollIntoView(mMainWindow.mImageListDlg.PreviewImgList.Items[mMainWindow.mImageListDlg.PreviewImgList.Items.Count - 1]);
            }
        }

        public void BtVideo_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                MainWindow mMainWindow = (MainWindow)Owner;
                if (mMainWindow.mVideoRecDlg.Visibility == System.Windows.Visibility.Hidden)
                {
                    if (!mMainWindow.mVideoRecDlg.isRecord)
                    {
                        mMainWindow.mVideoRecDlg.Width = @global.pVideoRecordDlgW;
                        mMainWindow.mVideoRecDlg.Height = @global.pVideoRecordDlgH;
                        mMainWindow.mVideoRecDlg.Owner = mMainWindow;
                        // Show runs before Left and Top are set to 0, and Visibility is then set
                        // explicitly.
                        mMainWindow.mVideoRecDlg.Show();
                        mMainWindow.mVideoRecDlg.Left = 0;
                        mMainWindow.mVideoRecDlg.Top = 0;
                        mMainWindow.mVideoRecDlg.Visibility = System.Windows.Visibility.Visible;
                    }
                    else
                    {
                        mMainWindow.mVideoRecDlg.StopVideoRecord();
                        mMainWindow.mVideoRecDlg.mVideoTime.Close();
                        mMainWindow.mVideoRecDlg.mVideoTime = null;
                        mMainWindow.mVideoRecDlg.Visibility = System.Windows.Visibility.Visible;
                    }
                }
                else
                {
                    // Recording is stopped before hiding, and mVideoTime is closed and cleared
                    // together with it.
                    if (mMainWindow.mVideoRecDlg.isRecord)
                    {
                        mMainWindow.mVideoRecDlg.StopVideoRecord();
                        mMainWindow.mVideoRecDlg.mVideoTime.Close();
                        mMainWindow.mVideoRecDlg.mVideoTime = null;
                    }
                    if(mMainWindow.mVideoRecDlg.mVideoParamsDlg != null)
                    {
                        mMainWindow.mVideoRecDlg.mVideoParamsDlg.Close();
                        mMainWindow.mVideoRecDlg.mVideoParamsDlg = null;
                    }
                    
                    mMainWindow.mVideoRecDlg.Visibility = System.Windows.Visibility.Hidden;
                }
            }
            catch (Exception e2)
            {
 
            }
        }

        /// <summary>
        /// Starts ImagesCmp.exe from the application folder unless a process of that name is
        /// already running. After launch it polls for the process; once it appears, the camera is
        /// released with TemporaryCloseCamera and an 800 ms timer watches for the process to exit,
        /// then restarts the camera timer unless image mode is active. If the executable is missing
        /// nothing happens.
        /// </summary>
        public void BtImgCompare_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;

            Process[] ps = Process.GetProcesses();
            foreach (Process pp in ps)
            {
                if (pp.ProcessName == "ImagesCmp")
                {
                    return;
                }
            }

            string strFile = System.Windows.Forms.Application.StartupPath + "\\ImagesCmp.exe";
            if (File.Exists(strFile))
            {
                // This toolbar's Win32 handle is passed to ShellExecute as the parent window.
                IntPtr hw = ((HwndSource)PresentationSource.FromVisual(this)).Handle;
                ShellExecute(hw, "open", strFile, null, null, 4);

                // Polling loop: up to 2000 rounds with a 5 ms sleep each, about ten seconds plus
                // enumeration time, on the calling thread. If the process never shows up the loop
                // ends and the camera keeps running.
                int i = 0;
                while (true)
                {
                    i++;
                    if (i > 2000)
                    {
                        i = 0;
                        break;
                    }

                    Process[] process = Process.GetProcesses();
                    foreach (Process p in process)
                    {
                        if (p.ProcessName == "ImagesCmp")
                        {
                            mMainWindow.TemporaryCloseCamera();
                            // This timer runs until ImagesCmp is gone; on that tick it restarts
                            // StartCameraTimer (if the main window has one and no image is open)
                            // and stops itself.
                            System.Windows.Threading.DispatcherTimer timer = new System.Windows.Threading.DispatcherTimer();
                            timer.Interval = new TimeSpan(0, 0, 0, 0, 800);
                            timer.Tick += (a, b) =>
                            {
                                bool mProcessExitFlag = false;
                                Process[] processList = Process.GetProcesses();
                                foreach (Process proc in processList)
                                {
                                    if (proc.ProcessName == "ImagesCmp")
                                    {
                                        mProcessExitFlag = true;
                                        break;
                                    }
                                }
                                if (!mProcessExitFlag)
                                {
                                    if(mMainWindow.StartCameraTimer != null)
                                    {
                                        if (!@global.isImageMode)
                                        {
                                            mMainWindow.StartCameraTimer.Start();
                                        }
                                    }
                                    timer.Stop();
                                }
                            };
                            timer.Start();
                            // Returning here ends both the process scan and the polling loop at
                            // the first match.
                            return;
                        }
                    }
                    System.Threading.Thread.Sleep(5);
                }
            }
        }

        /// <summary>
        /// Toggles the settings dialog: hides it when visible, otherwise shows it 400 units high
        /// with the OCR group collapsed, owned by the main window, and then passes "SetDlg" to
        /// DialogClose. Does nothing when the main window has no settings dialog.
        /// </summary>
        public void BtSet_Click(object sender, RoutedEventArgs e)
        { 
            MainWindow mMainWindow = (MainWindow)Owner;
            if (mMainWindow.mSetDlg != null)
            {
                if (mMainWindow.mSetDlg.IsVisible)
                {
                    mMainWindow.mSetDlg.Visibility = System.Windows.Visibility.Hidden;
                }
                else
                {
                    mMainWindow.mSetDlg.Height = 400;
                    mMainWindow.mSetDlg.OcrGroup.Visibility = System.Windows.Visibility.Collapsed;
                    mMainWindow.mSetDlg.Owner = mMainWindow;
                    mMainWindow.mSetDlg.Show();
                    mMainWindow.DialogClose("SetDlg");
                }
            }
        }


        /// <summary>
        /// Reads bar or QR codes from the current preview: the old qrscan.jpg in the Personal
        /// folder is deleted, a new capture is written there with second argument 2, and the text
        /// comes from GetBarQrCodeString. A non-empty result is shown in the main window's QR
        /// result dialog above the scan button; an empty one hides that dialog and shows tip 21
        /// modally.
        /// </summary>
        private void BtQrSccan_Click(object sender, RoutedEventArgs e)
        {
            string fileqrCodePath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\qrscan.jpg";
            // Deleting first means no file from an earlier scan remains at that path.
            if (File.Exists(fileqrCodePath))
            {
                File.Delete(fileqrCodePath);
            }

            //将当前页面存储为jpg图片
            byte[] qrCodePath = Encoding.Default.GetBytes(fileqrCodePath);

            CameraHelp.CaptureFromPreview(qrCodePath,2);

            IntPtr barcodes = CameraHelp.GetBarQrCodeString();

            string s2 = Marshal.PtrToStringAnsi(barcodes);

            MainWindow mMainWindow = (MainWindow)Owner;
            if (s2 != "")
            { 
                //显示
                if (mMainWindow.mQrResultDlg != null)
                {
                    mMainWindow.mQrResultDlg.qrString = s2;

                    Window window = Window.GetWindow(this.BtQrSccan);
                    // TransformToAncestor gives the button's top-left inside this window; adding
                    // the window's Left and Top gives a screen position. Example: Left 100, Top
                    // 700 and point (400, 10) place the dialog at 490, 624.
                    Point point = this.BtQrSccan.TransformToAncestor(window).Transform(new Point(0, 0));
                    mMainWindow.mQrResultDlg.Left = Left + point.X - 10;
                    mMainWindow.mQrResultDlg.Top = Top + point.Y - 86;
                    mMainWindow.mQrResultDlg.Show();
                    // SetQrResultValue runs after qrString is set and after the dialog is shown.
                    mMainWindow.mQrResultDlg.SetQrResultValue();
                }
            }
            else
            {
                if (mMainWindow.mQrResultDlg != null)
                {
                    mMainWindow.mQrResultDlg.Visibility = System.Windows.Visibility.Hidden;
                }
                MsgDialog mMsgDialog = new MsgDialog();
                mMsgDialog.TipsIndex = 21;
                mMsgDialog.Bt_check.Visibility = System.Windows.Visibility.Hidden;
                mMsgDialog.ShowDialog();
            }
        }

        /// <summary>
        /// Lets the user pick a jpg, bmp, png or tif file, starting on the Desktop. On OK the
        /// camera is released with TemporaryCloseCamera before toOpenImageAndShow loads the file;
        /// on cancel it returns with the camera untouched. Exceptions from reading or decoding are
        /// caught here.
        /// </summary>
        private void BtPic_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                MainWindow mMainWindow = (MainWindow)Owner;

                string filePath = "";
                OpenFileDialog openFileDialog = new OpenFileDialog();
                openFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop);
                openFileDialog.Filter = "All File|*.jpg;*.bmp;*.png;*.tif"
                    + "|JPG图片|*.jpg"
                    + "|PNG图片|*.png"
                    + "|BMP图片|*.bmp"
                    + "|TIF图片|*.tif";
                if (openFileDialog.ShowDialog() == true)
                {
                    mMainWindow.TemporaryCloseCamera();

                    filePath = openFileDialog.FileName;
                }
                else
                {
                    return;
                }
                toOpenImageAndShow(filePath);

            }
            catch (Exception e2)
            {
            }
        }

        private void PaintListBt_Click(object sender, RoutedEventArgs e)
        {

        }

        private void BtHelp_Click(object sender, RoutedEventArgs e)
        {
            if (@global.isPPTDlgRun)
                return;
            try
            {
                MainWindow mMainWindow = (MainWindow)Owner;

                string filePath = "";
                OpenFileDialog openFileDialog = new OpenFileDialog();
                openFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop);
                openFileDialog.Filter = "All File|*.ppt;*.pptx"
                    + "|ppt文件|*.ppt"
                    + "|pptx文件|*.pptx";
                if (openFileDialog.ShowDialog() == true)
                {
                    @global.isPPTDlgRun = true;
                    PPTShowDlg mPPTShowDlg = new PPTShowDlg();
                    mPPTShowDlg.pptFolderPath = @global.ImagesFolder + @"\ppt";
                    // Directory.CreateDirectory is reached only when the folder does not exist
                    // yet.
                    if (!Directory.Exists(mPPTShowDlg.pptFolderPath))
                    {
                        Directory.CreateDirectory(mPPTShowDlg.pptFolderPath);
                    }
                    filePath = openFileDialog.FileName;
                    mPPTShowDlg.pptPath = filePath;
                    mPPTShowDlg.Owner = this;
                    mPPTShowDlg.Show();
                }
                else
                {
                    return;
                }
            }
            catch (Exception e2)
            {
            }
        }

        private void BottomToolPanel_MouseEnter(object sender, MouseEventArgs e)//鼠标进入菜单栏
        {
        }

        private void BottomToolPanel_MouseLeave(object sender, MouseEventArgs e)//鼠标离开菜单栏
        {

        }

        /// <summary>
        /// Slides the toolbar down to a 16-unit strip at the bottom of the screen, or back up, by
        /// 14 units per 10 ms tick. The bottom edge is the work-area height, or the primary screen
        /// height in full-screen mode. It only starts when the changed button's state equals the
        /// left button's state, so a right press while the left button is up does nothing.
        /// </summary>
        private void hide_bt_MouseDown(object sender, MouseButtonEventArgs e)//箭头指示器按键按下
        {
            if (e.ButtonState == e.LeftButton)
            {
                DispatcherTimer timer = new DispatcherTimer();
                timer.Interval = new TimeSpan(0, 0, 0, 0, 10);
                timer.Tick += (a, b) =>
                {
                    if (!isHideForm)
                    {
                        Rect rect = SystemParameters.WorkArea;

                        int realAreaH = (int)rect.Height;

                        if (isFullScreen)
                        {
                            realAreaH = (int)SystemParameters.PrimaryScreenHeight;
                        }
                        Top += 14;//固定视频窗口的坐标，避免状态为隐藏时窗口改变位置

                        // Example: work area 1040 high and Top 960: ticks give 974, 988, 1002,
                        // 1016, 1030; at 1030 ≥ 1024 the timer stops and Top is set to exactly
                        // 1024, leaving 16 units visible.
                        if (this.Top >= realAreaH - 16)
                        {
                            timer.Stop();
                            isHideForm = true;
                            this.Top = realAreaH - 16;
                            hide_bt.Source = new BitmapImage(new Uri("/Images/show_a.png", UriKind.RelativeOrAbsolute));
                            // Tooltip text comes from the "Show" resource key, so it follows the
                            // loaded language.
                            hide_bt.SetResourceReference(ToolTipProperty, "Show");
                        }
                    }
                    else
                    {
                        int realAreaH = (int)SystemParameters.WorkArea.Height;

                        if (isFullScreen)
                        {
                            realAreaH = (int)SystemParameters.PrimaryScreenHeight;
                        }
                        Top -= 14;//固定视频窗口的坐标，避免状态为隐藏时窗口改变位置

                        // Going up, the toolbar stops once its top is at or above realAreaH −
                        // ActualHeight and is then placed one unit higher, e.g. 959 for an 80-high
                        // toolbar in a 1040 work area.
                        if (this.Top <= realAreaH - this.ActualHeight)
                        {
                            timer.Stop();
                            isHideForm = false;
                            this.Top = realAreaH - this.ActualHeight - 1;
                            hide_bt.Source = new BitmapImage(new Uri("/Images/hide_a.png", UriKind.RelativeOrAbsolute));
                            hide_bt.SetResourceReference(ToolTipProperty, "Hide");
                        }
                    }
                };
                timer.Start();
            }
        }

        /// <summary>
        /// Window message hook with the HwndSourceHook signature; WM_USER + 101 to + 116 trigger
        /// toolbar actions through the same handlers the buttons use. It returns IntPtr.Zero and
        /// never sets handled, so every message also goes on to normal handling; other messages
        /// fall through untouched.
        /// </summary>
        public IntPtr WndProc(IntPtr hwnd, int msg, IntPtr wParam, IntPtr lParam, ref bool handled)
        {
            MainWindow mMainWindow = (MainWindow)Owner;

            switch (msg)
            { 
                case WM_USER + 101://拍摄
                    {
                        BtShoot_Click(null,null);
                        break;
                    }
                case WM_USER + 102://右转
                    {
                        BtRotateR_Click(null, null);
                        break;
                    }
                case WM_USER + 103://左转
                    {
                        BtRotateL_Click(null, null);
                        break;
                    }
                case WM_USER + 104://缩小
                    {
                        BtZoomOut_Click(null, null);
                        break;
                    }
                case WM_USER + 105://放大
                    {
                        BtZoomIn_Click(null, null);
                        break;
                    }
                // Each message flips the mode between 0 and 1 and sends it to the camera.
                case WM_USER + 106://彩色、黑白
                    {
                        if (VideoColorType == 0)
                        {
                            VideoColorType = 1;
                        }
                        else
                        {
                            VideoColorType = 0;
                        }
                        CameraHelp.SetColorType(VideoColorType);
                        break;
                    }
                case WM_USER + 107://亮度+
                    {
                        SetBright(1);
                        break;
                    }
                case WM_USER + 108://亮度-
                    {
                        SetBright(0);
                        break;
                    }
                // Resets the colour mode to 0 and asks the settings dialog to restore its default
                // video parameters.
                case WM_USER + 109://彩色恢复默认
                    {
                        VideoColorType = 0;
                        CameraHelp.SetColorType(VideoColorType);
                        mMainWindow.mSetDlg.SetVideoDefaultParam();
                        break;
                    }
                case WM_USER + 110://聚焦
                    {
                        FocusBt_Click(null, null);
                        break;
                    }
                case WM_USER + 111://1:1大小
                    {
                        this.BtTrueSize_Click(null, null);
                        break;
                    }
                case WM_USER + 112://比例大小
                    {
                        this.BtBestSize_Click(null, null);
                        break;
                    }
                // The first message minimizes the main window; the second sizes it to the work
                // area at 0,0, sizes CamCanvas to match and clears isFullScreen, as the windowed
                // branch of BtMax_Click does.
                case WM_USER + 113://迷你模式
                    {
                        if (!isMixStatus)
                        {
                            isMixStatus = true;
                            mMainWindow.WindowState = System.Windows.WindowState.Minimized;
                        }
                        else
                        {
                            isMixStatus = false;
                            isFullScreen = false;
                            Rect rect = SystemParameters.WorkArea;
                            @global.ScreenAreaWidth = (int)rect.Width;

                            @global.ScreenAreaHeight = (int)SystemParameters.WorkArea.Height;
                            mMainWindow.Width = @global.ScreenAreaWidth;
                            mMainWindow.Height = @global.ScreenAreaHeight;
                            mMainWindow.Left = 0;
                            mMainWindow.Top = 0;
                            mMainWindow.Focus();
                            mMainWindow.CamCanvas.SetValue(Canvas.LeftProperty, 0.0);
                            mMainWindow.CamCanvas.SetValue(Canvas.TopProperty, 0.0);
                            mMainWindow.CamCanvas.SetValue(Canvas.WidthProperty, @global.ScreenAreaWidth * 1.0);
                            mMainWindow.CamCanvas.SetValue(Canvas.HeightProperty, @global.ScreenAreaHeight * 1.0);
                        }
                        break;
                    }
                case WM_USER + 114://窗口最大化显示 -- 恢复正常模式
                    {
                        BtMax_Click(null, null);
                        break;
                    }
                case WM_USER + 115://拉近
                    {
                        break;
                    }
                case WM_USER + 116://拉远
                    {
                        break;
                    }
                
            }
           return IntPtr.Zero;
        }

        private void SetBright(int flag)
        {
            int result = -1;
            int currentValue = 0;
            int min = 0, max = 0, defaultValue = 0;
            //亮度调节

            result = CameraHelp.GetVideoProcParms(0, ref min, ref max, ref defaultValue, ref currentValue);
            if (result == 0)
            {
                if (flag == 1)
                {
                    currentValue++;
                    // Example: range 0 to 64 with current 64; stepping up gives 65, which is
                    // clamped back to 64.
                    if (currentValue > max)
                    {
                        currentValue = max;
                    }
                }
                else
                {
                    currentValue--;
                    if (currentValue < min)
                    {
                        currentValue = min;
                    }
                }
                @global.pVideoParamObj.Bright = currentValue;
                MainWindow mMainWindow = (MainWindow)Owner;
                mMainWindow.mSetDlg.SliderBright.Value = @global.pVideoParamObj.Bright;
            }
        }

        /// <summary>
        /// Called when the shape choice changes; it only refreshes the ink canvas cursor.
        /// </summary>
        public void GeomDlgEvent()//形状值发生变化
        {
            MainWindow mMainWindow = (MainWindow)Owner;

            mMainWindow.SetInkContentCursor();
        }

        public void TransDlgEvent()//透明度发生变化
        {
            MainWindow mMainWindow = (MainWindow)Owner;

            DrawingAttributes drawingAttitube = new DrawingAttributes();
            // With a PenType outside 0 to 2, a default DrawingAttributes is still assigned.
            if (@global.pPaintType == @global.PaintType.ptArbitraryL)
            {
                if (@global.PenType == 0)
                {
                    drawingAttitube.Color = @global.PaintArbitraryLObjA.mColor.Color;
                    drawingAttitube.Width = @global.PaintArbitraryLObjA.mLineWidth * 1.0;
                    drawingAttitube.Height = @global.PaintArbitraryLObjA.mLineWidth * 1.0;
                }
                else if (@global.PenType == 1)
                {
                    drawingAttitube.Color = @global.PaintArbitraryLObjB.mColor.Color;
                    drawingAttitube.Width = @global.PaintArbitraryLObjB.mLineWidth * 1.0;
                    drawingAttitube.Height = @global.PaintArbitraryLObjB.mLineWidth * 1.0;
                }
                else if (@global.PenType == 2)
                {
                    drawingAttitube.Color = @global.PaintArbitraryLObjC.mColor.Color;
                    drawingAttitube.Width = @global.PaintArbitraryLObjC.mLineWidth * 1.0;
                    drawingAttitube.Height = @global.PaintArbitraryLObjC.mLineWidth * 1.0;
                }
                mMainWindow.inkContent.DefaultDrawingAttributes = drawingAttitube;
            }
            if (@global.pPaintType == @global.PaintType.ptFlashL)
            {
                drawingAttitube.Color = @global.PaintFlashLObj.mColor.Color;
                drawingAttitube.Width = @global.PaintFlashLObj.mLineWidth * 1.0;
                drawingAttitube.Height = @global.PaintFlashLObj.mLineWidth * 1.0;
                mMainWindow.inkContent.DefaultDrawingAttributes = drawingAttitube;
            }
        }

        /// <summary>
        /// Same rebuild after a line-width change, with an extra branch for the eraser.
        /// </summary>
        public void LineWidthEvent()//线宽发生变化
        {
            MainWindow mMainWindow = (MainWindow)Owner;

            DrawingAttributes drawingAttitube = new DrawingAttributes();

            if (@global.pPaintType == @global.PaintType.ptArbitraryL)
            {
                if (@global.PenType == 0)
                {
                    drawingAttitube.Color = @global.PaintArbitraryLObjA.mColor.Color;
                    drawingAttitube.Width = @global.PaintArbitraryLObjA.mLineWidth * 1.0;
                    drawingAttitube.Height = @global.PaintArbitraryLObjA.mLineWidth * 1.0;
                }
                else if (@global.PenType == 1)
                {
                    drawingAttitube.Color = @global.PaintArbitraryLObjB.mColor.Color;
                    drawingAttitube.Width = @global.PaintArbitraryLObjB.mLineWidth * 1.0;
                    drawingAttitube.Height = @global.PaintArbitraryLObjB.mLineWidth * 1.0;
                }
                else if (@global.PenType == 2)
                {
                    drawingAttitube.Color = @global.PaintArbitraryLObjC.mColor.Color;
                    drawingAttitube.Width = @global.PaintArbitraryLObjC.mLineWidth * 1.0;
                    drawingAttitube.Height = @global.PaintArbitraryLObjC.mLineWidth * 1.0;
                }
                mMainWindow.inkContent.DefaultDrawingAttributes = drawingAttitube;
            }
            if (@global.pPaintType == @global.PaintType.ptFlashL)
            {
                drawingAttitube.Color = @global.PaintFlashLObj.mColor.Color;
                drawingAttitube.Width = @global.PaintFlashLObj.mLineWidth * 1.0;
                drawingAttitube.Height = @global.PaintFlashLObj.mLineWidth * 1.0;
                mMainWindow.inkContent.DefaultDrawingAttributes = drawingAttitube;
            }
            // PaintEraserObj.mLineWidth is mapped to an eraser diameter: 2 or 3 gives 3, 5 gives
            // 5, 8, 12 or 16 give 12, 20 or 25 give 30, any other value 30. The ellipse eraser
            // shape and the attributes both take that size. BtEraser_Click uses the raw width
            // instead, so a width of 16 erases at 16 there but at 12 after this event.
            if (@global.pPaintType == @global.PaintType.ptEraser)
            {
              drawingAttitube.Color = mMainWindow.inkContent.DefaultDrawingAttributes.Color;
                double mLineWidth = 30;
                if (@global.PaintEraserObj.mLineWidth == 2 || @global.PaintEraserObj.mLineWidth == 3)
                    mLineWidth = 3;
                if (@global.PaintEraserObj.mLineWidth == 5)
                    mLineWidth = 5;
                if (@global.PaintEraserObj.mLineWidth == 8 || @global.PaintEraserObj.mLineWidth == 12 || @global.PaintEraserObj.mLineWidth == 16)
                    mLineWidth = 12;
                if (@global.PaintEraserObj.mLineWidth == 20 || @global.PaintEraserObj.mLineWidth == 25)
                    mLineWidth = 30;
                drawingAttitube.Width = mLineWidth;
                drawingAttitube.Height = mLineWidth;

                mMainWindow.inkContent.EraserShape = (StylusShape)new EllipseStylusShape(mLineWidth, mLineWidth);
                mMainWindow.inkContent.DefaultDrawingAttributes = drawingAttitube;
                mMainWindow.SetInkContentCursor();
            }
        }

        /// <summary>
        /// Applies a line-type change: freehand puts the canvas in Ink mode with the current pen's
        /// attributes; straight, dotted and arrow lines set EditingMode None, so the InkCanvas
        /// collects no strokes for them. Other types keep the current mode, and the tools UI and
        /// cursor are refreshed in every case.
        /// </summary>
        public void LineTypeDlgEvent()//线型发生变化
        {
            MainWindow mMainWindow = (MainWindow)Owner;
            DrawingAttributes drawingAttitube = new DrawingAttributes();

            if (@global.pPaintType == @global.PaintType.ptArbitraryL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.Ink; //设置墨迹样式
                if (@global.PenType == 0)
                {
                    drawingAttitube.Color = @global.PaintArbitraryLObjA.mColor.Color;
                    drawingAttitube.Width = @global.PaintArbitraryLObjA.mLineWidth * 1.0;
                    drawingAttitube.Height = @global.PaintArbitraryLObjA.mLineWidth * 1.0;
                }
                else if (@global.PenType == 1)
                {
                    drawingAttitube.Color = @global.PaintArbitraryLObjB.mColor.Color;
                    drawingAttitube.Width = @global.PaintArbitraryLObjB.mLineWidth * 1.0;
                    drawingAttitube.Height = @global.PaintArbitraryLObjB.mLineWidth * 1.0;
                }
                else if (@global.PenType == 2)
                {
                    drawingAttitube.Color = @global.PaintArbitraryLObjC.mColor.Color;
                    drawingAttitube.Width = @global.PaintArbitraryLObjC.mLineWidth * 1.0;
                    drawingAttitube.Height = @global.PaintArbitraryLObjC.mLineWidth * 1.0;
                }
                mMainWindow.inkContent.DefaultDrawingAttributes = drawingAttitube;
            }
            if (@global.pPaintType == @global.PaintType.ptStraightL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None; //设置墨迹样式
            }
            if (@global.pPaintType == @global.PaintType.ptDottedL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None; //设置墨迹样式
            }
            if (@global.pPaintType == @global.PaintType.ptArrowL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None; //设置墨迹样式
            }
            mMainWindow.UpdatePaintToolsUI();
            mMainWindow.SetInkContentCursor();
        }

        /// <summary>
        /// Same rebuild after a colour change, for freehand only; other paint types keep their
        /// attributes.
        /// </summary>
        public void ColorDlgEvent()//线颜色发生变化
        {
            MainWindow mMainWindow = (MainWindow)Owner;

            DrawingAttributes drawingAttitube = new DrawingAttributes();
            if (@global.pPaintType == @global.PaintType.ptArbitraryL)
            {
                if (@global.PenType == 0)
                {
                    drawingAttitube.Color = @global.PaintArbitraryLObjA.mColor.Color;
                    drawingAttitube.Width = @global.PaintArbitraryLObjA.mLineWidth * 1.0;
                    drawingAttitube.Height = @global.PaintArbitraryLObjA.mLineWidth * 1.0;
                }
                else if (@global.PenType == 1)
                {
                    drawingAttitube.Color = @global.PaintArbitraryLObjB.mColor.Color;
                    drawingAttitube.Width = @global.PaintArbitraryLObjB.mLineWidth * 1.0;
                    drawingAttitube.Height = @global.PaintArbitraryLObjB.mLineWidth * 1.0;
                }
                else if (@global.PenType == 2)
                {
                    drawingAttitube.Color = @global.PaintArbitraryLObjC.mColor.Color;
                    drawingAttitube.Width = @global.PaintArbitraryLObjC.mLineWidth * 1.0;
                    drawingAttitube.Height = @global.PaintArbitraryLObjC.mLineWidth * 1.0;
                }
                mMainWindow.inkContent.DefaultDrawingAttributes = drawingAttitube;
            }
        }

        /// <summary>
        /// Passes eleven dialog names to the main window's DialogClose; tool handlers call this
        /// after switching mode.
        /// </summary>
        public void CloseSecondDialog()
        {
            MainWindow mMainWindow = (MainWindow)Owner;

            mMainWindow.DialogClose("GeomDlg");
            mMainWindow.DialogClose("FillGeomDlg");
            mMainWindow.DialogClose("TransDlg");
            mMainWindow.DialogClose("LineTypeDlg");
            mMainWindow.DialogClose("LineWidthDlg");
            mMainWindow.DialogClose("ColorDlg");
            mMainWindow.DialogClose("SetDlg");

            mMainWindow.DialogClose("PenParamDlg");
            mMainWindow.DialogClose("ZoomDlg");
            mMainWindow.DialogClose("EraserDlg");
            mMainWindow.DialogClose("WordsDlg");
        }

        /// <summary>
        /// Switches to move mode: drawing off, EditingMode None and cursor refreshed, then
        /// secondary dialogs are closed.
        /// </summary>
        private void BtMove_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;

            // Any text being inserted is finished before the tool changes; most tool handlers
            // start with this check.
            if (@global.pPaintType == @global.PaintType.ptWords)
            {
                mMainWindow.ToFinishInsertWords();
            }
            @global.isDrawing = false;
            @global.pPaintType = @global.PaintType.ptMove;
            mMainWindow.UpdatePaintToolsUI();
            mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;
            mMainWindow.SetInkContentCursor();

            CloseSecondDialog();
        }

        private void BtPen_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;

            if (@global.pPaintType == @global.PaintType.ptWords)
            {
                mMainWindow.ToFinishInsertWords();
            }
            @global.isDrawing = true;
            @global.PenType = 0;
            @global.pPaintType = @global.pLineTypeA;
            mMainWindow.UpdatePaintToolsUI();
            DrawingAttributes drawingAttitube = new DrawingAttributes();
            if (@global.pPaintType == @global.PaintType.ptArbitraryL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.Ink; //设置墨迹样式
                drawingAttitube.Color = @global.PaintArbitraryLObjA.mColor.Color;
                drawingAttitube.Width = @global.PaintArbitraryLObjA.mLineWidth * 1.0;
                drawingAttitube.Height = @global.PaintArbitraryLObjA.mLineWidth * 1.0;
                mMainWindow.inkContent.DefaultDrawingAttributes = drawingAttitube;
            }
            if (@global.pPaintType == @global.PaintType.ptStraightL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;
            }
            if (@global.pPaintType == @global.PaintType.ptDottedL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None; //设置墨迹样式
            }
            if (@global.pPaintType == @global.PaintType.ptArrowL)
            {
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None; //设置墨迹样式
            }
            mMainWindow.SetInkContentCursor();
            mMainWindow.DialogClose("GeomDlg");
            mMainWindow.DialogClose("FillGeomDlg");
            mMainWindow.DialogClose("TransDlg");
            mMainWindow.DialogClose("LineTypeDlg");
            mMainWindow.DialogClose("LineWidthDlg");
            mMainWindow.DialogClose("ColorDlg");
            mMainWindow.DialogClose("SetDlg");

            if (mMainWindow.mPenParamDlg != null)
            {
                if (mMainWindow.mPenParamDlg.IsVisible)
                {
                    mMainWindow.mPenParamDlg.Close();
                    return;
                }
            }

            // Each opening creates a new popup instance and overwrites the previous reference.
            mMainWindow.mPenParamDlg = new sylatec.SecondDialog.PenParamDlg();
            Window window = Window.GetWindow(this.BtPen);
            Point point = this.BtPen.TransformToAncestor(window).Transform(new Point(0, 0));
            mMainWindow.mPenParamDlg.Owner = this;
            // The offsets −20 and −83 set the popup's position relative to the button's top-left;
            // the other popup handlers use their own offsets.
            mMainWindow.mPenParamDlg.Left = Left + point.X - 20;
            mMainWindow.mPenParamDlg.Top = Top + point.Y - 83;
            mMainWindow.mPenParamDlg.Show();
            mMainWindow.DialogClose("PenParamDlg");
        }

        /// <summary>
        /// Toggles the zoom popup above the zoom button; unlike the pen handler it leaves the paint
        /// type unchanged.
        /// </summary>
        private void BtZoom_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;
            if (@global.pPaintType == @global.PaintType.ptWords)
            {
                mMainWindow.ToFinishInsertWords();
            }

            if (mMainWindow.mZoomDlg != null)
            {
                if (mMainWindow.mZoomDlg.IsVisible)
                {
                    mMainWindow.mZoomDlg.Close();
                    return;
                }
            }

            mMainWindow.mZoomDlg = new sylatec.SecondDialog.ZoomDlg();
            Window window = Window.GetWindow(this.BtZoom);
            Point point = this.BtZoom.TransformToAncestor(window).Transform(new Point(0, 0));
            mMainWindow.mZoomDlg.Owner = this;
            mMainWindow.mZoomDlg.Left = Left + point.X - 20;
            mMainWindow.mZoomDlg.Top = Top + point.Y - 43;
            mMainWindow.mZoomDlg.Show();
            mMainWindow.DialogClose("ZoomDlg");
        }

        /// <summary>
        /// Toggles the transparency popup, placed 108 units above the button's top; the paint type
        /// is not changed.
        /// </summary>
        private void BtTrans_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                MainWindow mMainWindow = (MainWindow)Owner;
                if (@global.pPaintType == @global.PaintType.ptWords)
                {
                    mMainWindow.ToFinishInsertWords();
                }
                if (mMainWindow.mTransDlg != null)
                {
                    if (mMainWindow.mTransDlg.IsVisible)
                    {
                        mMainWindow.mTransDlg.Close();
                        return;
                    }
                }
                mMainWindow.mTransDlg = new TransDlg();
                Window window = Window.GetWindow(this.BtTrans);
                Point point = this.BtTrans.TransformToAncestor(window).Transform(new Point(0, 0));
                mMainWindow.mTransDlg.Left = Left + point.X - 20;
                mMainWindow.mTransDlg.Top = Top + point.Y - 108;
                mMainWindow.mTransDlg.Owner = this;
                mMainWindow.mTransDlg.Show();
                mMainWindow.DialogClose("TransDlg");
            }
            catch (Exception e2)
            {
            }
        }

        /// <summary>
        /// Toggles the line-type popup. Before it opens, pPaintType is set to the stored line type
        /// of the current pen (A, B or C by PenType); a PenType outside 0 to 2 leaves pPaintType
        /// unchanged.
        /// </summary>
        private void BtLType_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                MainWindow mMainWindow = (MainWindow)Owner;
                if (@global.pPaintType == @global.PaintType.ptWords)
                {
                    mMainWindow.ToFinishInsertWords();
                }
                if (mMainWindow.mLineTypeDlg != null)
                {
                    if (mMainWindow.mLineTypeDlg.IsVisible)
                    {
                        mMainWindow.mLineTypeDlg.Close();
                        return;
                    }
                }

                if (@global.PenType == 0)
                    @global.pPaintType = @global.pLineTypeA;
                else if (@global.PenType == 1)
                    @global.pPaintType = @global.pLineTypeB;
                else if (@global.PenType == 2)
                    @global.pPaintType = @global.pLineTypeC;

                mMainWindow.mLineTypeDlg = new LineTypeDlg();
                Window window = Window.GetWindow(this.BtLType);
                Point point = this.BtLType.TransformToAncestor(window).Transform(new Point(0, 0));
                mMainWindow.mLineTypeDlg.Left = Left + point.X - 20;
                mMainWindow.mLineTypeDlg.Top = Top + point.Y - 58;
                mMainWindow.mLineTypeDlg.Owner = this;
                mMainWindow.mLineTypeDlg.Show();
                mMainWindow.DialogClose("LineTypeDlg");
                mMainWindow.SetInkContentCursor();

            }
            catch (Exception e2)
            {
            }
        }

        /// <summary>
        /// Selects ptFlashL drawing: Ink mode with colour and width from PaintFlashLObj, cursor
        /// refreshed and secondary dialogs closed.
        /// </summary>
        private void BtLFlash_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;
            if (@global.pPaintType == @global.PaintType.ptWords)
            {
                mMainWindow.ToFinishInsertWords();
            }
            @global.isDrawing = true;
            @global.pPaintType = @global.PaintType.ptFlashL;
            mMainWindow.UpdatePaintToolsUI();

            mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.Ink; //设置墨迹样式
            DrawingAttributes drawingAttitube = new DrawingAttributes();
            drawingAttitube.Color = @global.PaintFlashLObj.mColor.Color;
            drawingAttitube.Width = @global.PaintFlashLObj.mLineWidth * 1.0;
            drawingAttitube.Height = @global.PaintFlashLObj.mLineWidth * 1.0;
            mMainWindow.inkContent.DefaultDrawingAttributes = drawingAttitube;
            mMainWindow.SetInkContentCursor();
            CloseSecondDialog();
        }

        /// <summary>
        /// Toggles the eraser popup; when it opens, erase mode is set: EraseByPoint with an ellipse
        /// of PaintEraserObj.mLineWidth units, keeping the canvas's current colour. A click that
        /// closes a visible popup returns before this, so the current tool stays.
        /// </summary>
        private void BtEraser_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;
            if (@global.pPaintType == @global.PaintType.ptWords)
            {
                mMainWindow.ToFinishInsertWords();
            }

            if (mMainWindow.mEraserDlg != null)
            {
                if (mMainWindow.mEraserDlg.IsVisible)
                {
                    mMainWindow.mEraserDlg.Close();
                    return;
                }
            }

            mMainWindow.mEraserDlg = new sylatec.SecondDialog.EraserDlg();
            Window window = Window.GetWindow(this.BtEraser);
            Point point = this.BtEraser.TransformToAncestor(window).Transform(new Point(0, 0));
            mMainWindow.mEraserDlg.Owner = this;
            mMainWindow.mEraserDlg.Left = Left + point.X - 20;
            mMainWindow.mEraserDlg.Top = Top + point.Y - 43;
            mMainWindow.mEraserDlg.Show();
            mMainWindow.DialogClose("EraserDlg");
             
            @global.isDrawing = true;
            @global.pPaintType = @global.PaintType.ptEraser;
            mMainWindow.UpdatePaintToolsUI();

            mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.EraseByPoint;//设置墨迹擦除
            DrawingAttributes drawingAttitube = new DrawingAttributes();
            drawingAttitube.Color = mMainWindow.inkContent.DefaultDrawingAttributes.Color;
            double mLineWidth = @global.PaintEraserObj.mLineWidth;
            drawingAttitube.Width = mLineWidth;
            drawingAttitube.Height = mLineWidth;

            mMainWindow.inkContent.EraserShape = (StylusShape)new EllipseStylusShape(mLineWidth, mLineWidth);
            mMainWindow.inkContent.DefaultDrawingAttributes = drawingAttitube;
            mMainWindow.SetInkContentCursor();
        }

        private void BtUndo_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;
            if (@global.pPaintType == @global.PaintType.ptWords)
            {
                mMainWindow.ToFinishInsertWords();
            }
            try
            {

                if (mMainWindow.inkContent.Strokes.Count > 0)
                {
                    mMainWindow.inkContent.Strokes.RemoveAt(mMainWindow.inkContent.Strokes.Count - 1); //撤销
                }
                else
                {
                    @global.WriteMessage("BtUndo_Click->Clear all!!!");

                    mMainWindow.inkContent.Strokes.Clear();
                    @global.PaitRecordObjLi.Clear();
                }
            }
            catch (Exception e2)
            {
            }
            CloseSecondDialog();
        }

        private void BtClear_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;
            if (@global.pPaintType == @global.PaintType.ptWords)
            {
                mMainWindow.ToFinishInsertWords();
            }

            try
            {
                mMainWindow.inkContent.Strokes.Clear();
                @global.PaitRecordObjLi.Clear();
            }
            catch (Exception e2)
            {
            }
            CloseSecondDialog();
        }

        private void BtShape_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;
            if (@global.pPaintType == @global.PaintType.ptWords)
            {
                mMainWindow.ToFinishInsertWords();
            }
            @global.isDrawing = true;
            if (mMainWindow.mGeomDlg != null)
            {
                if (mMainWindow.mGeomDlg.IsVisible)
                {
                    mMainWindow.mGeomDlg.Close();
                    return;
                }
            }

            //计算出传入坐标点相对于顶层原始根目录窗口坐标。
            Window window = Window.GetWindow(this.BtShape);
            Point point = this.BtShape.TransformToAncestor(window).Transform(new Point(0, 0));

            @global.pPaintType = @global.pGemoType;
            mMainWindow.mGeomDlg = new GeomDlg();
            mMainWindow.mGeomDlg.Left = Left + point.X - 20;
            mMainWindow.mGeomDlg.Top = Top + point.Y - 153;
            mMainWindow.mGeomDlg.Owner = this;
            mMainWindow.mGeomDlg.Show();
            mMainWindow.UpdatePaintToolsUI();
            mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;
            mMainWindow.DialogClose("GeomDlg");
            mMainWindow.SetInkContentCursor();
        }

        private void BtRotateL_Click(object sender, RoutedEventArgs e)
        {
            if (!@global.isOpenCameraA && !@global.isImageMode)
                return;
            try
            {
                MainWindow mMainWindow = (MainWindow)Owner;
                CloseSecondDialog();
                if (@global.pPaintType == @global.PaintType.ptWords)
                {
                    mMainWindow.ToFinishInsertWords();
                }

                //旋转
                TransformGroup imagegroup = mMainWindow.image1.RenderTransform as TransformGroup;
                TransformGroup tgin = imagegroup.CloneCurrentValue();
                if (tgin != null)
                {
                    RotateTransform rotateTransform = tgin.Children[2] as RotateTransform;
                    mMainWindow.image1.RenderTransformOrigin = new Point(0.5, 0.5);
                    
                    @global.RotateCount--;
                    // From 0, decrementing gives −1, which becomes 3 (270 degrees).
                    if(@global.RotateCount < 0)
                    {
                        @global.RotateCount = 3;
                    }
                    CameraHelp.SetRotateAngle(@global.RotateCount);

                    if (@global.RotateCount == 0)
                    { 
                        rotateTransform.Angle = 0;
                    }
                    if (@global.RotateCount == 1)
                    {
                        rotateTransform.Angle = 90;
                    }
                    if (@global.RotateCount == 2)
                    {
                        rotateTransform.Angle = 180;
                    }
                    if (@global.RotateCount == 3)
                    {
                        rotateTransform.Angle = 270;
                    }

                    @global.RotateAngle = rotateTransform.Angle;
                    if(mRotateDlg != null)
                    { 
                        mRotateDlg.AngleSlider.Value = @global.RotateAngle;
                        mRotateDlg.AngleLabel.Content = Convert.ToString((int)@global.RotateAngle);
                    }
                    // The scale itself is unchanged; only the text is refreshed, with true as
                    // second argument where the zoom handlers pass false.
                    ScaleTransform scaleTransform = tgin.Children[1] as ScaleTransform;
                    double mfloat = @global.pImgShowScale * scaleTransform.ScaleX;
                    mMainWindow.ShowScaleText(mfloat, true);

                    TranslateTransform translateTransform = tgin.Children[0] as TranslateTransform;
                    translateTransform.X = 0.0;
                    translateTransform.Y = 0.0;
                }

                mMainWindow.image1.RenderTransform = tgin;
                mMainWindow.inkContent.RenderTransform = tgin;
            }
            catch (Exception e2)
            {
            }
        }

        /// <summary>
        /// Opens the rotate dialog above the rotate button, or closes it and clears mRotateDlg;
        /// whether the field is null alone decides which.
        /// </summary>
        private void BtRotate_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                MainWindow mMainWindow = (MainWindow)Owner;
                if (@global.pPaintType == @global.PaintType.ptWords)
                {
                    mMainWindow.ToFinishInsertWords();
                }

                if (mRotateDlg == null)
                {
                     Window window = Window.GetWindow(this.BtRotate);
                     Point point = this.BtRotate.TransformToAncestor(window).Transform(new Point(0, 0));

                     mRotateDlg = new RotateDlg();
                     mRotateDlg.Owner = this;
                     mRotateDlg.Left = Left + point.X - 100;
                     mRotateDlg.Top = Top + point.Y - 46;
                     mRotateDlg.Show();
                }
                else
                {
                    mRotateDlg.Close();
                    mRotateDlg = null;
                }
            }
            catch (Exception e2)
            {
            }
        }

        /// <summary>
        /// Steps RotateCount 0 → 1 → 2 → 3 → 0, giving 0, 90, 180, 270 degrees, otherwise as
        /// BtRotateL_Click.
        /// </summary>
        private void BtRotateR_Click(object sender, RoutedEventArgs e)
        {
            if (!@global.isOpenCameraA && !@global.isImageMode)
                return;
            try
            {
                MainWindow mMainWindow = (MainWindow)Owner;
                CloseSecondDialog();
                if (@global.pPaintType == @global.PaintType.ptWords)
                {
                    mMainWindow.ToFinishInsertWords();
                }

                //旋转
                TransformGroup imagegroup = mMainWindow.image1.RenderTransform as TransformGroup;
                TransformGroup tgin = imagegroup.CloneCurrentValue();
                if (tgin != null)
                {
                    RotateTransform rotateTransform = tgin.Children[2] as RotateTransform;
                    mMainWindow.image1.RenderTransformOrigin = new Point(0.5, 0.5);

                    @global.RotateCount++;
                    // From 3, incrementing gives 4, which becomes 0; the HID handler relies on
                    // this by setting 4 first.
                    if (@global.RotateCount > 3)
                    {
                        @global.RotateCount = 0;
                    }
                    CameraHelp.SetRotateAngle(@global.RotateCount);

                    if (@global.RotateCount == 0)
                    {
                        rotateTransform.Angle = 0;
                    }
                    if (@global.RotateCount == 1)
                    {
                        rotateTransform.Angle = 90;
                    }
                    if (@global.RotateCount == 2)
                    {
                        rotateTransform.Angle = 180;
                    }
                    if (@global.RotateCount == 3)
                    {
                        rotateTransform.Angle = 270;
                    }

                    @global.RotateAngle = rotateTransform.Angle;
                    if (mRotateDlg != null)
                    {
                        mRotateDlg.AngleSlider.Value = @global.RotateAngle;
                        mRotateDlg.AngleLabel.Content = Convert.ToString((int)@global.RotateAngle);
                    }
                    ScaleTransform scaleTransform = tgin.Children[1] as ScaleTransform;
                    double mfloat = @global.pImgShowScale * scaleTransform.ScaleX;
                    mMainWindow.ShowScaleText(mfloat, true);

                    TranslateTransform translateTransform = tgin.Children[0] as TranslateTransform;
                    translateTransform.X = 0.0;
                    translateTransform.Y = 0.0;
                }

                mMainWindow.image1.RenderTransform = tgin;
                mMainWindow.inkContent.RenderTransform = tgin;
            }
            catch (Exception e2)
            {
            }
        }

        private void BtMax_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;
            if (@global.pPaintType == @global.PaintType.ptWords)
            {
                mMainWindow.ToFinishInsertWords();
            }
            if (!isFullScreen)
            {
                isFullScreen = true;
                @global.ScreenAreaWidth = (int)SystemParameters.PrimaryScreenWidth;
                @global.ScreenAreaHeight = (int)SystemParameters.PrimaryScreenHeight;
                mMainWindow.Width = @global.ScreenAreaWidth;
                mMainWindow.Height = @global.ScreenAreaHeight;
                mMainWindow.Left = 0;
                mMainWindow.Top = 0;
                mMainWindow.Focus();
                mMainWindow.CamCanvas.SetValue(Canvas.LeftProperty, 0.0);
                mMainWindow.CamCanvas.SetValue(Canvas.TopProperty, 0.0);
                mMainWindow.CamCanvas.SetValue(Canvas.WidthProperty, @global.ScreenAreaWidth * 1.0);
                mMainWindow.CamCanvas.SetValue(Canvas.HeightProperty, @global.ScreenAreaHeight * 1.0);
            }
            else
            {
                isFullScreen = false;
                Rect rect = SystemParameters.WorkArea;
                @global.ScreenAreaWidth = (int)rect.Width;
                @global.ScreenAreaHeight = (int)SystemParameters.WorkArea.Height;
                mMainWindow.Width = @global.ScreenAreaWidth;
                mMainWindow.Height = @global.ScreenAreaHeight;
                mMainWindow.Left = 0;
                mMainWindow.Top = 0;
                mMainWindow.Focus();
                mMainWindow.CamCanvas.SetValue(Canvas.LeftProperty, 0.0);
                mMainWindow.CamCanvas.SetValue(Canvas.TopProperty, 0.0);
                mMainWindow.CamCanvas.SetValue(Canvas.WidthProperty, @global.ScreenAreaWidth * 1.0);
                mMainWindow.CamCanvas.SetValue(Canvas.HeightProperty, @global.ScreenAreaHeight * 1.0);
            }
        }

        /// <summary>
        /// Triggers one focus action: the optical controller when GuangxueDevice is set, otherwise
        /// CameraHelp.ManualFocus. It runs even without an open camera.
        /// </summary>
        private void FocusBt_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;
            if (@global.pPaintType == @global.PaintType.ptWords)
            {
                mMainWindow.ToFinishInsertWords();
            }
            if (@global.GuangxueDevice)
            {
                GuangXueCtl.GX_Foucs();
            }
            else
            {
                CameraHelp.ManualFocus();
            }
        }

        private void BtHD_Click(object sender, RoutedEventArgs e)
        {
            if (!@global.isOpenCameraA)
                return;
            MainWindow mMainWindow = (MainWindow)Owner;
            if (@global.pPaintType == @global.PaintType.ptWords)
            {
                mMainWindow.ToFinishInsertWords();
            }
            if (mMainWindow.mSetDlg == null)
                return;
            try
            {
                if (!isHS)//高清转高速--高速最高分辨率
                {
                    Boolean isFind = false;
                    int HSWidth = 800, HSHeight = 600;

                    // pResWidths and pResHeights are parallel lists. 1920x1080 is searched first
                    // and 1280x720 second; with neither listed the method returns with isHS
                    // unchanged. ResPos keeps the matching index.
                    for (int i = 0; i < @global.pCamera.pResWidths.Count; i++)
                    {
                        if (@global.pCamera.pResWidths[i] == 1920 && @global.pCamera.pResHeights[i] == 1080)
                        {
                            isFind = true;
                            HSWidth = 1920;
                            HSHeight = 1080;
                            @global.pCamera.ResPos = i;
                            break;
                        }
                    }

                    if (!isFind)
                    {
                        for (int i = 0; i < @global.pCamera.pResWidths.Count; i++)
                        {
                            if (@global.pCamera.pResWidths[i] == 1280 && @global.pCamera.pResHeights[i] == 720)
                            {
                                isFind = true;
                                HSWidth = 1280;
                                HSHeight = 720;
                                @global.pCamera.ResPos = i;
                                break;
                            }
                        }
                    }

                    if (!isFind)
                    {
                        return;
                    }

                    if (mMainWindow.mSetDlg.PreResCbBox.Items.Count > 0)
                    {
                        mMainWindow.mSetDlg.PreResCbBox.SelectedIndex = @global.pCamera.ResPos;
                    }
                    else
                    {
                        mMainWindow.ChangResolution(HSWidth, HSHeight);
                    }
                    isHS = true;
                    BtHD.Image = new BitmapImage(new Uri("/Images/HD.png", UriKind.RelativeOrAbsolute));
                    BtHD.SetResourceReference(ToolTipProperty, "ItemGaoqing");
                }
                else//高速转高清--设置为设备最高分辨率
                {
                    // Picks the mode with the greatest height; on a tie the first one wins, since
                    // only a strictly greater height replaces it. Example: heights 1080, 2448,
                    // 2448 pick index 1. With an empty list ResPos is unchanged and the defaults
                    // 3264x2448 go to ChangResolution.
                    int width = 0, height = 0;
                    int preW = 3264, preH = 2448;

                    for (int i = 0; i < @global.pCamera.pResHeights.Count; i++)
                    {
                        if (@global.pCamera.pResHeights[i] > height)
                        {
                            height = @global.pCamera.pResHeights[i];
                            preW = @global.pCamera.pResWidths[i];
                            preH = @global.pCamera.pResHeights[i];
                            @global.pCamera.ResPos = i;
                        }
                    }

                    if (mMainWindow.mSetDlg.PreResCbBox.Items.Count > 0)
                    {
                        mMainWindow.mSetDlg.PreResCbBox.SelectedIndex = @global.pCamera.ResPos;
                    }
                    else
                    {
                        mMainWindow.ChangResolution(preW, preH);
                    }

                    isHS = false;
                    BtHD.Image = new BitmapImage(new Uri("/Images/HS.png", UriKind.RelativeOrAbsolute));
                    BtHD.SetResourceReference(ToolTipProperty, "ItemGaosu");
                }
            }
            catch (Exception e2)
            {
            }
        }

        /// <summary>
        /// Toggles the text popup; on opening, it switches to ptWords with the canvas collecting no
        /// ink, then refreshes the tools UI and cursor.
        /// </summary>
        private void BtWord_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                MainWindow mMainWindow = (MainWindow)Owner;
                if (@global.pPaintType == @global.PaintType.ptWords)
                {
                    mMainWindow.ToFinishInsertWords();
                }

                if (mMainWindow.mWordsDlg != null)
                {
                    if (mMainWindow.mWordsDlg.IsVisible)
                    {
                        mMainWindow.mWordsDlg.Close();
                        return;
                    }
                }

                mMainWindow.mWordsDlg = new sylatec.SecondDialog.WordsDlg();
                Window window = Window.GetWindow(this.BtWord);
                Point point = this.BtWord.TransformToAncestor(window).Transform(new Point(0, 0));
                mMainWindow.mWordsDlg.Owner = this;
                mMainWindow.mWordsDlg.Left = Left + point.X - 30;
                mMainWindow.mWordsDlg.Top = Top + point.Y - 48;
                mMainWindow.mWordsDlg.Show();
                mMainWindow.DialogClose("WordsDlg");
                
                @global.isDrawing = true;
                @global.pPaintType = @global.PaintType.ptWords;
                mMainWindow.inkContent.EditingMode = InkCanvasEditingMode.None;
                mMainWindow.UpdatePaintToolsUI();
                mMainWindow.SetInkContentCursor();
            }
            catch (Exception e2)
            {
            }
        }

        /// <summary>
        /// Flips iCuttype and sends 1 or 0 to CameraHelp.SetCutType. The button is collapsed in
        /// Window_Loaded.
        /// </summary>
        private void BtAutoCrop_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;
            if (@global.pPaintType == @global.PaintType.ptWords)
            {
                mMainWindow.ToFinishInsertWords();
            }
            if (iCuttype)
            {
                iCuttype = false;
                CameraHelp.SetCutType(0);
            }
            else
            {
                iCuttype = true;
                CameraHelp.SetCutType(1);
            }
        }

        /// <summary>
        /// Wraps a single BtShoot_Click in SetDelBgColor(1) and SetDelBgColor(0), so the setting is
        /// on only for that capture. The button is collapsed at load.
        /// </summary>
        private void BtCaptureFile_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;
            if (@global.pPaintType == @global.PaintType.ptWords)
            {
                mMainWindow.ToFinishInsertWords();
            }
            CameraHelp.SetDelBgColor(1);
            
            BtShoot_Click(null, null);

            CameraHelp.SetDelBgColor(0);
        }

        private void BtOCR_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;
            if (@global.pPaintType == @global.PaintType.ptWords)
            {
                mMainWindow.ToFinishInsertWords();
            }
            if (!@global.isOpenCameraA) 
            {
                return;
            }
            try
            {
                string time0 = DateTime.Now.ToString("yyyyMMddHHmmss");

                string houzhui = ".doc";

                if (@global.OcrOutFormat == 1)
                    houzhui = ".xls";
                else if (@global.OcrOutFormat == 2)
                    houzhui = ".txt";
                else if (@global.OcrOutFormat == 3)
                    houzhui = ".pdf";

                @global.ImgSavePath = @global.ImagesFolder + "\\" + time0 + houzhui;

                CameraHelp.SetFormatType(0);
                string filePath = @global.ImagesFolder + "\\" + time0 + ".jpg";
                byte[] imgPath = Encoding.Default.GetBytes(filePath);

                CameraHelp.CaptureFromPreview(imgPath, 0);

                CameraHelp.SetFormatType(@global.FileFormat);
                if (System.IO.File.Exists(filePath))
                {
                    string strLanguag = @global.OcrOutLanguage;

                    // The combined value "中文,English" is replaced by "English,ChinesePRC"; any
                    // other value is passed unchanged.
                    if (@global.OcrOutLanguage == "中文,English")
                        strLanguag = "English,ChinesePRC";

                    CameraHelp.OcrRecogSingleFile(imgPath, Encoding.Default.GetBytes(strLanguag), Encoding.Default.GetBytes(@global.ImgSavePath));

                    if (mMainWindow.mOcrProcessDlg == null)
                    { 
                        mMainWindow.mOcrProcessDlg = new SecondDialog.ProcessDlg();
                        mMainWindow.mOcrProcessDlg.ShowDialog();
                    } 
                }
            }
            catch (Exception e2)
            {

            }
        }

        private void BtSave_Click(object sender, RoutedEventArgs e)
        {

            if (!@global.isOpenCameraA && !@global.isImageMode)
                return;
            MainWindow mMainWindow = (MainWindow)Owner;

            if (@global.pPaintType == @global.PaintType.ptWords)
            {
                mMainWindow.ToFinishInsertWords();
            }
            mMainWindow.DialogClose("GeomDlg");
            mMainWindow.DialogClose("FillGeomDlg");
            mMainWindow.DialogClose("TransDlg");
            mMainWindow.DialogClose("LineTypeDlg");
            mMainWindow.DialogClose("LineWidthDlg");
            mMainWindow.DialogClose("ColorDlg");
            mMainWindow.DialogClose("SetDlg");

            string fileCamPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\cam.jpg";
            string filePaintPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\paint.png";

            string time0 = DateTime.Now.ToString("yyyyMMddHHmmss");

            string houzhui = ".jpg";
            if (@global.FileFormat == 1)
                houzhui = ".bmp";
            else if (@global.FileFormat == 2)
                houzhui = ".png";
            else if (@global.FileFormat == 3)
                houzhui = ".tif";
            else if (@global.FileFormat == 4)
                houzhui = ".pdf";

            @global.ImgSavePath = @global.ImagesFolder + "\\" + time0 + houzhui;

            if (@global.isImageMode)
            {
                @global.ImgSavePath = @global.OpenImgPath;
            }

            //将当前页面存储为jpg图片
            byte[] camPath = Encoding.Default.GetBytes(fileCamPath);
            byte[] mPaintPagePath = Encoding.Default.GetBytes(filePaintPath);
            byte[] mImgSavePath = Encoding.Default.GetBytes(@global.ImgSavePath);

            // The paint layer is written before the picture is captured or copied.
            mMainWindow.GetResultImage(filePaintPath);

            // The frame is captured in format 0 to match cam.jpg. FileFormat is restored before
            // SavePaintImage, so the merged output uses the chosen format. In image mode the opened
            // file is copied to cam.jpg instead of a new frame.
            CameraHelp.SetFormatType(0);
            if (!@global.isImageMode)
            {
                CameraHelp.CaptureFromPreview(camPath);
            }
            else
            {
                File.Copy(@global.OpenImgPath, fileCamPath, true);
            }
            CameraHelp.SetFormatType(@global.FileFormat);
            CameraHelp.SavePaintImage(camPath, mPaintPagePath, mImgSavePath);

            string filePath = @global.ImgSavePath;
            if (System.IO.File.Exists(filePath))
            {
                @global.PlaySound();
                PhotoDlg mPhotoDlg = new PhotoDlg();
                // Unlike BtShoot_Click, the popup here is owned by this toolbar.
                mPhotoDlg.Owner = this;
                mPhotoDlg.Top = Top - 180;
                mPhotoDlg.Left = Left + this.Width - 40;
                mPhotoDlg.sImage.Source = mMainWindow.CreateImageSourceThumbnia(filePath, 280, 210);
                mPhotoDlg.Show();

                DispatcherTimer timer = new DispatcherTimer();
                timer.Interval = new TimeSpan(0, 0,0,0, 5);
                timer.Tick += (a, b) =>
                {
                    if (mPhotoDlg.Width < 50 || mPhotoDlg.Height < 50)
                    {
                        timer.Stop();
                        mPhotoDlg.Close();
                    }
                    else
                    {
                        if (mPhotoDlg.Width > 20)
                        {
                            mPhotoDlg.Width -= 80;
                        }
                        if (mPhotoDlg.Height > 20)
                        {
                            mPhotoDlg.Height -= 60;
                        }
                        mPhotoDlg.Top = Top - mPhotoDlg.Height;
                        mPhotoDlg.Left = Left + this.Width - 40;
                    }
                };
                timer.Start();

                int mIndex = filePath.LastIndexOf(@"\");
                string fileName = filePath.Substring(mIndex + 1, filePath.Length - mIndex - 1);
               
                PreviewPhoto mPreviewPhoto = new PreviewPhoto();
                String sourcePath = filePath;
                mPreviewPhoto.SourceImage = mMainWindow.CreateImageSourceThumbnia(sourcePath, 100, 75); ;
                mPreviewPhoto.ImageName = fileName;
                mPreviewPhoto.ImagePath = filePath;

                mMainWindow.mImageListDlg.PreviewImgList.Items.Add(mPreviewPhoto);
                mMainWindow.mImageListDlg.PreviewImgList.ScrollIntoView(mMainWindow.mImageListDlg.PreviewImgList.Items[mMainWindow.mImageListDlg.PreviewImgList.Items.Count - 1]);
            }
        }

        /// <summary>
        /// Toggles the second-camera dialog; with at most one camera name listed it shows tip 14
        /// instead. Opening restores the saved position and starts the slave camera from a one-shot
        /// 50 ms timer after the dialog is made visible; hiding saves the position as integers and
        /// stops the slave camera.
        /// </summary>
        private void AssistBt_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;
            if (@global.pCameraNamesList.Count <= 1)
            {
                MsgDialog mMsgDialog = new MsgDialog();
                mMsgDialog.TipsIndex = 14;
                mMsgDialog.Bt_check.Visibility = System.Windows.Visibility.Hidden;
                mMsgDialog.ShowDialog();
            }
            else
            {
                if (mMainWindow.mAssistCamDlg.Visibility == System.Windows.Visibility.Hidden)
                {
                    mMainWindow.mAssistCamDlg.Owner = mMainWindow;
                    mMainWindow.mAssistCamDlg.Left = @global.pAssistDlgX;
                    mMainWindow.mAssistCamDlg.Top = @global.pAssistDlgY;
                    mMainWindow.mAssistCamDlg.Visibility = System.Windows.Visibility.Visible;

                    DispatcherTimer timer = new DispatcherTimer();
                    timer.Interval = new TimeSpan(0, 0, 0, 0, 50);
                    timer.Tick += (a, b) =>
                    {
                        timer.Stop();
                        mMainWindow.mAssistCamDlg.toOpenSlaveCamera();
                    };
                    timer.Start();
                }
                else
                {
                    //保存位置便于下次打开
                    @global.pAssistDlgX = (int)mMainWindow.mAssistCamDlg.Left;
                    @global.pAssistDlgY = (int)mMainWindow.mAssistCamDlg.Top;
                    mMainWindow.mAssistCamDlg.toCloseSlaveCamera();
                    mMainWindow.mAssistCamDlg.Visibility = System.Windows.Visibility.Hidden;
                }
            }
        }

        /// <summary>
        /// Toggles the image list dialog. While both saved coordinates are negative it is placed at
        /// the main window's right edge, 2 units from the top; e.g. main width 1920 and list width
        /// 300 give Left 1619. Otherwise it opens at the position saved when it was last hidden.
        /// </summary>
        private void ShowImgListBt_Click(object sender, RoutedEventArgs e)
        {
            MainWindow mMainWindow = (MainWindow)Owner;
            if (mMainWindow.mImageListDlg.Visibility == System.Windows.Visibility.Hidden)
            {
                if (@global.pImageListDlgX < 0 && @global.pImageListDlgY < 0)
                {
                    double mLeft = mMainWindow.Width - mMainWindow.mImageListDlg.Width - 1.0;
                    double mTop = (mMainWindow.Height - mMainWindow.mImageListDlg.Height) / 2.0;
                    mMainWindow.mImageListDlg.Left = mLeft;
                    mMainWindow.mImageListDlg.Top = 2;
                }
                else
                {
                    mMainWindow.mImageListDlg.Left =  @global.pImageListDlgX * 1.0;
                    mMainWindow.mImageListDlg.Top = @global.pImageListDlgY * 1.0;
                }

                mMainWindow.mImageListDlg.Owner = mMainWindow;
                mMainWindow.mImageListDlg.Visibility = System.Windows.Visibility.Visible;
            }
            else
            {
                @global.pImageListDlgX = (int)mMainWindow.mImageListDlg.Left;
                @global.pImageListDlgY = (int)mMainWindow.mImageListDlg.Top;
                mMainWindow.mImageListDlg.Visibility = System.Windows.Visibility.Hidden;
            }
        }

    }
}
