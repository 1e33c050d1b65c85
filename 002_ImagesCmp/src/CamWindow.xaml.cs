/*
 * Shows a live camera preview in a WPF window and saves snapshots from it, using a native capture
 * library that handles either a wired device or a wireless camera. OpenTheCamera picks the camera
 * type and fills the resolution list. Choosing a resolution calls ChangResolution, which reopens
 * the camera, registers CameraProFunc as the frame callback and rebuilds the target bitmap. Each
 * native frame is marshalled to the UI thread and copied into that bitmap by CameraPaint. CFLAG,
 * FrameCount, isOpenCameraA and CamWidth/CamHeight are shared between these paths and decide which
 * frames are drawn.
 */
using BugWin;
using System;
using System.ComponentModel;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Interop;
using System.Windows.Media;
using System.Windows.Media.Imaging;

namespace ImagesCmp
{
    /// <summary>
    /// CamWindow.xaml 的交互逻辑
    /// </summary>
    public partial class CamWindow : Window
    {
        /// <summary>
        /// 获取无线相机分辨率数量
        /// </summary>
        /// <returns>返回无线相机分辨率个数，失败返回<0</returns>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int GetWfCamResolutionCount();
        /// <summary>
        ///  获取无线相机分辨率
        /// </summary>
        /// <param name="index">相机分辨率索引</param>
        /// <param name="width">宽度</param>
        /// <param name="height">高度</param>
        /// <returns>SUCCESS--OK,成功 1--不支持index对应的分辨率  98--没有找到对应的分辨率；99--无定义错误</returns>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int GetWfCamResolution(int index, ref int width, ref int height);
        /// <summary>
        /// 设置无线相机分辨率
        /// </summary>
        /// <param name="width">宽度</param>
        /// <param name="height">高度</param>
        /// <returns>SUCCESS--OK,成功 22--没有设置分辨率；99--无定义错误</returns>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int SetWfCamResolution(int width, int height);
        /// <summary>
        /// 打开无线相机
        /// </summary>
        /// <returns>SUCCESS--OK,成功 22--没有设置无线相机分辨率 14--没有找到无线相机 99--无定义错误</returns>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int OpenWfCamera();
        /// <summary>
        /// 关闭无线相机
        /// </summary>
        /// <returns>SUCCESS--OK,成功 10--没有素材，没有执行打开相机调用 99--无定义错误</returns>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int CloseWfCamera();
        //--------------------first camera----------------------//
        /// <summary>
        /// get devices number
        /// </summary>
        /// <returns>devices number></returns>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int GetDeviceCount();
        /// <summary>
        /// get device's name
        /// </summary>
        /// <param name="index">device's index</param>
        /// <param name="nbuf">device's name</param>
        /// <returns></returns>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int GetDeviceName(int index, byte[] nbuf);
        /// <summary>
        /// get device's Supportable resolution number;
        /// </summary>
        /// <param name="index">device's index</param>
        /// <returns></returns>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int GetResolutionCount(int index);
        /// <summary>
        /// get device's resolution
        /// </summary>
        /// <param name="R_index">resolution's index</param>
        /// <param name="width">resolution's width</param>
        /// <param name="height">resolution 's height</param>
        /// <returns></returns>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int GetResolution(int R_index, ref int width, ref int height);
        /// <summary>
        /// get the actual width and height of preview
        /// </summary>
        /// <param name="width">preview width</param>
        /// <param name="height">preview height</param>
        /// <returns></returns>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int GetActualPreWidthHeight(ref int width, ref int height);
        /// <summary>
        /// open the device
        /// </summary>
        /// <param name="index">device's index</param>
        /// <param name="width">preview width</param>
        /// <param name="height">preview height</param>
        /// <param name="mhwnd">the control's handle used to show the camera's view</param>
        /// <param name="isDisplay">False --false,not to  displayed;True--true, to displayed</param>
        /// <returns></returns>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int OpenDevice(int index, int width, int height, IntPtr mhwnd, bool isDisplay);
        /// <summary>
        /// close device
        /// </summary>
        /// <returns></returns>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int CloseDevice();
        /// <summary>
        /// set data Callback function
        /// </summary>
        /// <param name="mCB">PFCALLBACK's object</param>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern void SetCallBackFunction(PFCALLBACK mCB);
        /// <summary>
        /// Rotation function
        /// </summary>
        /// <param name="angle">angle:0,90,-90,180</param>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern void SetRotateAngle(int angle);
        /// <summary>
        /// Capture from preview
        /// </summary>
        /// <param name="Imagepath"></param>
        /// <returns></returns>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int CaptureFromPreview(byte[] Imagepath);
        /// <summary>
        /// 设置截图格式参数
        /// </summary>
        /// <param name="format">0--bmp，1--jpg</param>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern void SetFormatType(int format);
        /// <summary>
        /// 保存image
        /// </summary>
        /// <param name="path1">高清图路径</param>
        /// <param name="path2">展台图路径</param>
        /// <param name="path3">展台批注过路径</param>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern void SavePaintImage(byte[] path1, byte[] path2, byte[] path3);
        //-------------------------set camera property---------------------------
        /// <summary>
        /// show the dialog to set camera's property
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern void ShowCameraSettingWindow();


        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern void SetShowReferenceLine(int flag);

        /// <summary>
        /// Called with 1 each time the window loads, after the string resources are merged.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern void SetZhanTaiMode(int flag);

        #region//----------------------callback function--------------------

        /// <summary>
        /// Signature the native side uses for each frame: a pixel buffer pointer plus its width and
        /// height. The Cdecl attribute makes the delegate's calling convention match the one the
        /// library's exports use.
        /// </summary>
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate int PFCALLBACK(IntPtr buf, int ww, int hh);
	    #endregion

        /// <summary>
        /// Callback count since the last reopen, held at 15 or less; above 12 it turns on the
        /// status text toggle in CameraPaint.
        /// </summary>
        private int FrameCount = 0;
        /// <summary>
        /// Number of upcoming painted callbacks to drop. Each dropped one forces a GC instead of
        /// drawing. Reopening sets it to 1; closing sets it to 1000 so late frames are ignored.
        /// </summary>
        private int CFLAG = 0;
        /// <summary>
        /// Holding the callback delegate in a field keeps it reachable for the garbage collector
        /// while native code still has a pointer to it.
        /// </summary>
        private PFCALLBACK CallBackFunc;
        /// <summary>
        /// Full-frame rectangle passed to WritePixels; it is rebuilt together with mWBitmap.
        /// </summary>
        private Int32Rect CamRect;
        /// <summary>
        /// Bgr24 bitmap shown by image1; CameraPaint writes each frame into it.
        /// </summary>
        private WriteableBitmap mWBitmap;

        //camera's variable
        bool isOpenCameraA = false;
        /// <summary>
        /// Requested preview width; it is read back into the owning MainWindow when the user exits.
        /// </summary>
        public int OpenWidth = 0;
        public int OpenHeight = 0;
        /// <summary>
        /// Size of the frames CameraPaint accepts; a frame of any other size is skipped.
        /// </summary>
        int CamWidth, CamHeight;
        private delegate void UpdateUiDelegate(IntPtr buf, int w, int h);
        /// <summary>
        /// Letterboxed position and size of image1 inside the free client area, computed by
        /// SuitableSize.
        /// </summary>
        double pImgShowStartX = 0.0f;
        double pImgShowStartY = 0.0f;
        double pImgShowWidth = 0.0f;
        double pImgShowHeight = 0.0f;

        /// <summary>
        /// Stays false until the first SizeChanged, so resolution selections made before the window
        /// has a size do not reopen the camera.
        /// </summary>
        bool camdo = false;
        /// <summary>
        /// Chooses the wireless or wired set of native open and close calls.
        /// </summary>
        bool isWifiCamera = false;
        /// <summary>
        /// Tracks which of the two status strings UpdateText shows, so each drawn frame swaps to
        /// the other.
        /// </summary>
        bool isChange = false;
        public CamWindow()
        {
            InitializeComponent();
        }


        /// <summary>
        /// Fits the image into the window area below ToolPanel, keeping its aspect ratio and
        /// centring it. Example: a 1000x500 area with a 640x480 image has a window ratio of 2
        /// against 1.33. Height is then the limit, so the image becomes 666.7x500 at left 166.7,
        /// top 0.
        /// </summary>
        private void SuitableSize(double ImgWidth, double ImgHeight)
        {
            double vWidth = ActualWidth;
            double vHeight = ActualHeight - ToolPanel.ActualHeight;

            double vWinRatio = vWidth / vHeight;
            double vImgRatio = ImgWidth / ImgHeight;
            // A wider window than image means height limits the fit, leaving bars left and right;
            // otherwise width limits it, leaving bars top and bottom.
            if (vWinRatio > vImgRatio)
            {
                pImgShowHeight = vHeight;
                pImgShowWidth = vHeight * ImgWidth / ImgHeight;
            }
            else
            {
                pImgShowWidth = vWidth;
                pImgShowHeight = vWidth * ImgHeight / ImgWidth;
            }

            pImgShowStartX = (vWidth - pImgShowWidth) / 2;
            pImgShowStartY = (vHeight - pImgShowHeight) / 2;

            image1.SetValue(Canvas.LeftProperty, pImgShowStartX);
            image1.SetValue(Canvas.TopProperty, pImgShowStartY);
            image1.SetValue(Canvas.WidthProperty, pImgShowWidth);
            image1.SetValue(Canvas.HeightProperty, pImgShowHeight);
        }

        /// <summary>
        /// 摄影头回调函数代码
        /// </summary>
        /// <param name="buf"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <returns></returns>
        public int CameraProFunc(IntPtr buf, int width, int height)
        {
            // Runs on the library's thread. FrameCount is clamped so it never overflows however
            // long the preview runs.
            FrameCount++;
            if (FrameCount > 15)
            {
                FrameCount = 15;
            }
            if (FrameCount > 0)
            {
                // BeginInvoke queues the paint on the UI thread and returns at once, so the native
                // thread is not blocked on WPF.
                this.Dispatcher.BeginInvoke(new UpdateUiDelegate(CameraPaint), buf, width, height);
            }
            return 0;
        }

        /// <summary>
        /// 收到摄像头消息的刷新函数
        /// </summary>
        /// <param name="buf">传来的数据</param>
        /// <param name="width">图像宽</param>
        /// <param name="height">图像高</param>
        private void CameraPaint(IntPtr buf, int width, int height)
        {
            // While frames are being dropped after a reopen or close, each callback only collects
            // garbage and counts CFLAG down.
            if (CFLAG != 0)
            {
                GC.Collect();
                CFLAG--;
                return;
            }
            // Drawing needs an open camera and a frame that matches the bitmap's size, because
            // WritePixels fails if the rectangle is larger than the bitmap.
            if (isOpenCameraA && CamWidth == width && CamHeight == height)
            {
                if (buf != IntPtr.Zero)
                {
                    // The buffer size assumes 3 bytes per pixel, as in Bgr24; for example 640x480
                    // gives 921600 bytes. The bitmap's own stride is used for each row.
                    mWBitmap.WritePixels(CamRect, buf, width * height * 3, mWBitmap.BackBufferStride);
                    // From the 13th callback since the reopen onward, every drawn frame flips the
                    // status text between two string resources.
                    if (FrameCount > 12)
                    {
                        if (!isChange)
                        {
                            isChange = true;
                            UpdateText.Text = MainWindow.FindStringResource("change1");
                        }
                        else
                        {
                            isChange = false;
                            UpdateText.Text = MainWindow.FindStringResource("change2");
                        }
                    }
                }
            }
        }

        /// <summary>
        /// 改变分辨率，需要重新打开相机
        /// </summary>
        /// <param name="preW">分辨率宽</param>
        /// <param name="preH">分辨率宽</param>
        public void ChangResolution(int preW, int preH)
        {
            // The camera currently open must be closed through the close call of its own type
            // before another open.
            if (isOpenCameraA)
            {
                if (!isWifiCamera)
                {
                    CloseDevice();
                }
                else
                {
                    CloseWfCamera();
                }
            }
            isOpenCameraA = false;
            // The callback is registered with the library only once, on the first reopen; later
            // calls reuse the same delegate.
            if (CallBackFunc == null)
            {
                CallBackFunc = new PFCALLBACK(CameraProFunc);
                SetCallBackFunction(CallBackFunc);
            }
            // Start from the requested size; on success a wired camera replaces it with the actual
            // preview size.
            CamWidth = OpenWidth;
            CamHeight = OpenHeight;
            image1.Source = null;
            GC.Collect();
            // Drops the first callback that arrives after this point and resets the text toggle
            // counter.
            CFLAG = 1;
            FrameCount = 0;
            int vCount;
            // The window handle of the HwndSource that hosts image1 is passed to the library. This
            // needs image1 to be in a shown window, otherwise FromVisual yields null.
            IntPtr mhwnd = ((HwndSource)PresentationSource.FromVisual(image1)).Handle;
            if (!isWifiCamera)
            {
                int index = 0;
                // Wired path: device index 0 at the chosen size, with the library's own display
                // turned off so frames come only through the callback.
                vCount = OpenDevice(index, preW, preH, mhwnd, false);
            }
            else
            {
                // Wireless path: the camera is opened only if setting the resolution returned 0.
                vCount = SetWfCamResolution(OpenWidth, OpenHeight);
                if (vCount == 0)
                {
                    vCount = OpenWfCamera();
                }
            }

            // Any non-zero result from the open sequence counts as failure; a message chosen by
            // global.pLangusge is shown and the camera stays marked closed.
            if (vCount != 0)
            {
                String str1 = "打开相机失败！";
                if (global.pLangusge == 1)
                {
                    str1 = "打开相机失败！";
                }
                if (global.pLangusge == 2)
                {
                    str1 = "攝影機打開失敗！";
                }
                MessageBox.Show(str1);
                isOpenCameraA = false;
            }
            else
            {
                isOpenCameraA = true;
                if (!isWifiCamera)
                {
                    // The device may deliver a size other than the one requested, so the bitmap
                    // and layout use the size it reports.
                    GetActualPreWidthHeight(ref CamWidth, ref CamHeight);
                }
                SuitableSize(CamWidth, CamHeight);                
            }
            image1.Source = null;
            // The bitmap is recreated at 72 DPI for the current CamWidth/CamHeight even after a
            // failed open. The new size and CamRect stay in step with the size check in
            // CameraPaint.
            mWBitmap = new WriteableBitmap(CamWidth, CamHeight, 72, 72, PixelFormats.Bgr24, null);
            CamRect = new Int32Rect(0, 0, CamWidth, CamHeight);
            image1.Source = mWBitmap;
            GC.Collect();
            // Set again so the first callback after the new bitmap is in place is also dropped.
            CFLAG = 1;
        }

        /// <summary>
        /// 打开摄像头
        /// </summary>
        /// <returns>true成功打开</returns>
        public void OpenTheCamera()
        {
            // Wired devices are checked first; the wireless camera is used only when no wired
            // device is reported. If neither exists the method returns and leaves the list as it
            // was.
            int vDCount = -1;
            int vRCount = GetDeviceCount();
            isWifiCamera = false;
            if (vRCount <= 0)
            {
                int rcount = GetWfCamResolutionCount();
                if (rcount > 0)
                {
                    isWifiCamera = true;
                    vRCount = 1;
                }
                else
                {
                    return;
                }
            }

            if (vRCount > 0)
            {
                int index = 0;//索引、
                //获取分辨率的个数  
                if (!isWifiCamera)
                {
                    // Resolution count for device 0 or for the wireless camera; only entries whose
                    // getter returns 0 are added as "W*H" strings.
                    vRCount = GetResolutionCount(index);
                }
                else
                {
                    vRCount = GetWfCamResolutionCount();
                }
                if (vRCount > 0)
                {
                    int dWidth = 0;
                    int dHeigt = 0;
                    // Clearing the list raises SelectionChanged with no selected item; that
                    // handler swallows the exception this causes.
                    ResolutionCB.Items.Clear();
                    for (int i = 0; i < vRCount; i++)
                    {
			
                        if (!isWifiCamera)
                        {
                            vDCount = GetResolution(i, ref dWidth, ref dHeigt);
                        }
                        else
                        {
                            vDCount = GetWfCamResolution(i, ref dWidth, ref dHeigt);
                        }
			
                        if (vDCount == 0)
                        {
                            ResolutionCB.Items.Add(Convert.ToString(dWidth) + "*" + Convert.ToString(dHeigt));

                        }
                    }
                    bool isFind = false;
                    // Selects the entry equal to the current OpenWidth*OpenHeight. Setting
                    // SelectedIndex raises SelectionChanged, which reopens the camera once camdo
                    // is set.
                    for (int i = 0; i < ResolutionCB.Items.Count; i++)
                    {
                        string st = Convert.ToString(OpenWidth) + "*" + Convert.ToString(OpenHeight);
                        if (ResolutionCB.Items[i].ToString() == st)
                        {
                            isFind = true;
                            ResolutionCB.SelectedIndex = i;
                            break;
                        }
                    }
                    if (!isFind)
                    {
                        // With no match, the entry with the greatest height is chosen, and the
                        // first one wins a tie. Example: "640*480", "1280*720", "1920*1080"
                        // selects index 2, since its height after the last '*' is 1080.
                        int wm = 0;int hm = 0;
                        for (int i = 0; i < ResolutionCB.Items.Count; i++)
                        {
                            string st = ResolutionCB.Items[i].ToString();
                            int dm = st.LastIndexOf('*');
                            int hx = Convert.ToInt32(st.Substring(dm + 1, st.Length - dm - 1));
                            if(hx>hm)
                            {
                                hm = hx;
                                wm = i;
                            }
                        }
                        ResolutionCB.SelectedIndex = wm;
                    }
                }
            }
        }
        /// <summary>
        /// Loads the string table for global.pLangusge 0, 1 or 2 and puts it in place of any merged
        /// dictionaries. If loading fails or the value is something else, the current resources are
        /// kept.
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            ResourceDictionary dict = null;          
            try
            {
                if (global.pLangusge == 0)
                {
                    dict = Application.LoadComponent(new System.Uri("/ImagesCmp;component/Resources/StringTable_cn.xaml", System.UriKind.Relative)) as ResourceDictionary;

                }
                if (global.pLangusge == 1)
                {
                    dict = Application.LoadComponent(new System.Uri("/ImagesCmp;component/Resources/StringTable_en.xaml", System.UriKind.Relative)) as ResourceDictionary;
                }
                if (global.pLangusge == 2)
                {
                    dict = Application.LoadComponent(new System.Uri("/ImagesCmp;component/Resources/StringTable_tc.xaml", System.UriKind.Relative)) as ResourceDictionary;
                }

            }
            catch (Exception)
            { }
            if (dict != null)
            {
                if (this.Resources.MergedDictionaries.Count > 0)
                {
                    this.Resources.MergedDictionaries.Clear();
                }
                this.Resources.MergedDictionaries.Add(dict);
            }
	    SetZhanTaiMode(1);
        }

        private void Window_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            camdo = true;
        }

        /// <summary>
        /// Same shutdown as ExitBt. CFLAG is set high first so paints still queued on the
        /// dispatcher are dropped after the device is closed.
        /// </summary>
        private void Window_Closing(object sender, CancelEventArgs e)
        {

            CFLAG = 1000;
            isOpenCameraA = false;
            if (!isWifiCamera)
            {
                CloseDevice();
            }
            else
            {
                CloseWfCamera();
            }
        }

        private void TitleTop_MouseDown(object sender, MouseButtonEventArgs e)
        {

        }

        /// <summary>
        /// Dragging the title area with the left button held moves the borderless window.
        /// </summary>
        private void TitleTop_MouseMove(object sender, MouseEventArgs e)
        {
            if (e.LeftButton == MouseButtonState.Pressed)
            {
                DragMove();
            }
        }

        /// <summary>
        /// The settings dialog is only shown while a camera is open.
        /// </summary>
        private void ProBt_Click(object sender, RoutedEventArgs e)
        {
            if (!isOpenCameraA)
            {
                return;
            }
            ShowCameraSettingWindow();
        }

        private void ShootBt_Click(object sender, RoutedEventArgs e)
        {
            if (!isOpenCameraA)
            {
                return;
            }
            // The snapshot file is named by a second-resolution timestamp in a boardFileTest
            // folder under the user's documents; two shots within the same second get the same
            // name.
            String vTimeStr = DateTime.Now.ToString("yyyyMMddHHmmss");
            String vPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\boardFileTest\\" + vTimeStr + ".jpg";
            // The native call takes a byte string, so the path is encoded with Encoding.Default.
            byte[] vPathBuf = Encoding.Default.GetBytes(vPath);
            // Format 1 selects jpg, as the library declaration documents, which matches the file
            // extension.
            SetFormatType(1);
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(vPath));
            CaptureFromPreview(vPathBuf);
            // Owner must be a MainWindow, otherwise the cast throws; the saved file is handed to
            // it straight after capture.
            MainWindow ParentWin = (MainWindow)Owner;
            ParentWin.UpdateScreenImage(vPath, true);
        }

        /// <summary>
        /// Closes the camera and hides the window instead of closing it, so the same instance can
        /// be shown again. The chosen resolution is copied back to the owner for later use.
        /// </summary>
        private void ExitBt_Click(object sender, RoutedEventArgs e)
        {
            CFLAG = 1000;
            isOpenCameraA = false;
            if (!isWifiCamera)
            {
                CloseDevice();
            }
            else
            {
                CloseWfCamera();
            }
            image1.Source = null;
            MainWindow ParentWin = (MainWindow)Owner;
            ParentWin.OpenWidth = OpenWidth;
            ParentWin.OpenHeight = OpenHeight;
            this.Hide();
        }

        /// <summary>
        /// Parses "W*H" at the last '*' and reopens the camera at that size. Parsing is skipped
        /// when the separator is missing or first, in which case the previous OpenWidth/OpenHeight
        /// are reused. Exceptions, such as a null SelectedItem after the list is cleared, are
        /// ignored.
        /// </summary>
        private void ResolutionCB_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (!camdo)
            {
                return;
            }
            try
            {
                string dst = ResolutionCB.SelectedItem.ToString();
                int dm = dst.LastIndexOf('*');
                if (dm > 0)
                {
                    OpenWidth = Convert.ToInt32(dst.Substring(0, dm));
                    OpenHeight = Convert.ToInt32(dst.Substring(dm + 1, dst.Length - dm - 1));
                }
                ChangResolution(OpenWidth, OpenHeight);
            }
            catch (Exception)
            {
            }
        }
    }
}
