/*
 * Runs the main camera window: live frames from a native camera library are painted into a
 * WriteableBitmap shown by image1, with an InkCanvas (inkContent) laid exactly over it for drawing
 * lines, shapes and text. StartCameraTimer_Tick, ForSetDialogToOpenCamera and ChangResolution open
 * a device, size the display through SetUiSize and CalculateTheFitScale, and allocate the bitmap.
 * The native callback CameraProFunc hands each frame to CameraPaint on the UI thread. CFLAG and
 * the frame counters drop the first frames after every open. Mouse and touch handlers share one
 * TransformGroup (translate, scale, rotate) for panning and zooming both layers, and settings
 * persist in an INI file.
 */
using System;
using System.IO;
using System.Drawing;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Controls;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Windows.Media.Imaging;
using System.Windows.Threading;
using System.Windows.Interop;
using System.Text;
using Microsoft.Win32;
using System.Windows.Resources;
using System.IO.Ports;
using System.Collections.Generic;
using Spire.Presentation;
using Spire.Presentation.Collections;
using System.Windows.Ink;

namespace sylatec
{
    /// <summary>
    /// MainWindow.xaml 的交互逻辑
    /// </summary>
    public partial class MainWindow : Window
    {
        /* --------------------- sdk api ---------------*/

        /// 写INI文件  
        [DllImport("kernel32.dll")]
        public static extern int WritePrivateProfileString(string lpApplicationName, string lpKeyName, string lpString, string lpFileName);
        /// 读INI文件  
        [DllImport("kernel32.dll")]
        public static extern int GetPrivateProfileString(string lpApplicationName, string lpKeyName, string lpDefault, StringBuilder lpReturnedString, int nSize, string lpFileName);

        /// <summary>
        /// Shell ShellExecute import: opens or runs lpFile with the given verb, parameters and
        /// working directory, and nShowCmd selects how a new window is shown.
        /// </summary>
        [DllImport("Shell32.dll")]
        public static extern int ShellExecute(IntPtr hwnd, String lpOperation, String lpFile, String lpParameters, String lpDirectory, Int32 nShowCmd);

        /// <summary>
        /// Frees a GDI object. Each GetHbitmap call in this class creates a GDI bitmap that the
        /// managed Bitmap does not own, so each one is paired with DeleteObject once the WPF
        /// BitmapSource has been built from it; without that, one GDI handle would leak per
        /// thumbnail or per text insertion.
        /// </summary>
        [DllImport("gdi32.dll")]
        public static extern bool DeleteObject(IntPtr hObject);

      
		/// <summary>
		/// Native frame callback registered through CameraHelp.SetCallBackFunction. It never
		/// paints: it filters frames and queues CameraPaint on the Dispatcher, because mWBitmap and
		/// the text blocks belong to the UI thread. The return value is always 0.
		/// </summary>
		public int CameraProFunc(IntPtr buf, int width, int height)
        {
            // While a mouse or touch press is held in move mode (not drawing), incoming frames are
            // dropped, so panning the image does not compete with frame repaints queued on the
            // Dispatcher.
            if (isMousedown || tpMousedown)
            {
                if (!global.isDrawing)
                {
                    return 0;
                }
            }
            // During a two-finger gesture every frame is dropped as well, whatever the drawing
            // mode, leaving the Dispatcher to the manipulation and touch events.
            if (isMousedown || tpMousedown)
            {
                if (isMultipointTouch)
                {
                    return 0;
                }
                
            }

            // FrameCount is reset to 0 whenever a device is opened and is held at 3 here so it
            // cannot keep growing; after the increment it is at least 1 when tested below.
            FrameCount++;
            if (FrameCount > 2)
            {
                FrameCount = 3;
            }

            // The frame must have the size recorded in pCamera, which is the size mWBitmap was
            // created with; a frame still arriving at an old resolution during a switch would
            // otherwise be written into a bitmap of a different size.
            if (FrameCount > 0 && global.isOpenCameraA && global.pCamera.width == width && global.pCamera.height == height)
            {
                // Only the pointer and the dimensions are queued, not a copy of the pixels;
                // CameraPaint reads the buffer later, on the UI thread.
                this.Dispatcher.BeginInvoke(new UpdateUiDelegate(CameraPaint), buf, width, height);
                
            }
           
            return 0;
        }

        //实时数据处理函数
        private void CameraPaint(IntPtr buf, int width, int height)
        {
            // Runs on the UI thread for each frame queued by CameraProFunc. CFLAG is a countdown
            // of frames to discard: each discarded frame calls ClearMemory and restarts
            // CamPaintCount. The open paths set it to 1, so exactly the next frame is dropped;
            // TemporaryCloseCamera and Window_Closing set it to 10000 so late frames are ignored
            // until a reopen sets it back to 1.
            if (CFLAG != 0)
            {
                global.ClearMemory();
                CFLAG--;
                CamPaintCount = 0;
                return;
            }
            
            // CamPaintCount skips two more frames after the CFLAG countdown, and painting starts
            // when it reaches 3. Trace after an open with CFLAG = 1: frame 1 only decrements
            // CFLAG, frames 2 and 3 raise the count to 1 and 2 and are skipped, frame 4 is the
            // first one written. The clamp at 20 keeps the counter bounded over a long session.
            CamPaintCount++;
            if (CamPaintCount > 20)
            {
                CamPaintCount = 20;
            }
           
            // Checked again because the camera may have been closed or reopened at another size
            // between CameraProFunc queuing this call and the Dispatcher running it.
            if (global.isOpenCameraA && global.pCamera.width == width && global.pCamera.height == height)
            {
                if (buf != IntPtr.Zero && CamPaintCount > 2)
                {
                    // Copies one Bgr24 frame, 3 bytes per pixel, over the whole bitmap: for
                    // 1920x1080 that is 1920*1080*3 = 6,220,800 bytes read from buf. CamRect and
                    // mWBitmap are created together from the same pCamera size that the checks
                    // above compare with the frame.
                    mWBitmap.WritePixels(CamRect, buf, width * height * 3, mWBitmap.BackBufferStride);
                    // UpdateText flips between "6" and "8" on every painted frame, so it keeps
                    // changing while frames are being written and stops changing when painting
                    // stops.
                    if (!isChange)
                    {
                        isChange = true;
                        UpdateText.Text = "6";
                    }
                    else
                    {
                        isChange = false;
                        UpdateText.Text = "8";
                    }
                    // Auto-hide for the zoom percentage set by ShowScaleText: ShowScaleCount
                    // restarts at 0 there and counts painted frames, so the text is cleared on the
                    // fourth painted frame after it was set. With no frames being painted, the
                    // text stays visible.
                    if (ShowScalFlag == true)
                    {
                        ShowScaleCount++;
                        if (ShowScaleCount > 3)
                        {
                            ShowScaleCount = 0;
                            ShowScalFlag = false;
                            SizeText.Text = "";
                        }
                    }
                }
            }

        }



        /// <summary>
        /// Signature shared with CameraPaint so the native buffer pointer and frame size can be
        /// passed through Dispatcher.BeginInvoke.
        /// </summary>
        private delegate void UpdateUiDelegate(IntPtr buf, int w, int h);

        private delegate void WaitDlgDelegate(int show);

        //USB状态监视
        private int Pro_UsbCheckCallback(int in_out, int deviceType)
        {

            // USB plug callback from the native library, registered in Window_Loaded. It only
            // forwards the event to UsbCheckPro on the UI thread and always returns 0, so dialogs,
            // timers and controls are touched only from their owning thread.
            this.Dispatcher.BeginInvoke(new UsbCheckProDelegate(UsbCheckPro), in_out, deviceType);
            return 0;
        }


        /// <summary>
        /// Signature of UsbCheckPro, used to marshal the USB event onto the Dispatcher.
        /// </summary>
        private delegate void UsbCheckProDelegate(int in_out, int deviceType);
        //In_out： 1 插入设备  0 拔出设备

        //eUsbDeviceType：
        //USB_UNKNOWN = 0, // unknow device
        //USB_DISK = 1, // identify as disk
        //USB_CAMERA = 2, // identify as camera(audio and video)
        //USB_HID = 3, //HID device
        //USB_MICROPHONE = 4, //audio device
        private void UsbCheckPro(int in_out, int deviceType)
        {
            // Insertion (in_out == 1) and removal are handled by two separate tests, so any in_out
            // other than 1 is treated as a removal.
            if (in_out == 1)//设备插入
            {
                // For an HID device the handle held by the bottom toolbar is closed and reopened,
                // so it is bound to the device just attached rather than to an earlier one.
                if (deviceType == 3 )
                {
                    mBottomToolDlg.CloseTheHidDevice();
                    mBottomToolDlg.OpenTheHidDevice();
                }
                else
                {
                    // checkCount is nonzero only while a poll timer started by an earlier
                    // insertion is still counting, so a repeated notification does not start a
                    // second timer.
                    if (checkCount > 0)
                    {
                        return;
                    }

                    checkCount = 0;
                    // Polls every 500 ms, for at most about 10 seconds (20 ticks), until
                    // GetDeviceCount differs from the CamsCount baseline; a newly plugged camera
                    // may not yet be listed by the library when the USB event arrives.
                    DispatcherTimer timer = new DispatcherTimer(); //新建计时器
                    timer.Interval = new TimeSpan(0, 0, 0, 0, 500); //系统运行时执行方法的时间间隔,第一个参数为天数
                    timer.Tick += (a, b) =>
                    {
                        // On tick 21 checkCount exceeds 20: the poll gives up, stops, and resets
                        // checkCount so a later insertion can start a new poll.
                        checkCount++;
                        if (checkCount > 20)
                        {
                            timer.Stop();
                            checkCount = 0;
                            return;
                        }

                        int tempCount = CameraHelp.GetDeviceCount();
                        // Example: CamsCount is 0 after the last camera was removed; a tick that
                        // sees 1 device stores 1 as the new baseline and starts StartCameraTimer,
                        // whose single tick enumerates devices and opens index 0.
                        if (CamsCount != tempCount)
                        {
                            CamsCount = tempCount;
                            isCheckDeviceInput = true;

                            StartCameraTimer.Start();
                           
                            timer.Stop();
                            checkCount = 0;
                        }

                    };
                    timer.Start();
                }

            }

            // Removal of anything but an HID device: the open camera is closed and everything
            // shown over it is discarded, because strokes and paint records were placed over the
            // old picture.
            if (in_out != 1)//设备拔出
            {
                if (deviceType == 3)
                {
                    mBottomToolDlg.CloseTheHidDevice();
                }
                else
                {
                    if (global.isOpenCameraA)
                    {
                        CameraHelp.CloseDevice();
                        global.isOpenCameraA = false;
                        // Clearing the source, strokes, child elements and both paint-record lists
                        // leaves an empty canvas; CameraPaint cannot refill it because
                        // isOpenCameraA is now false.
                        image1.Source = null;
                        inkContent.Strokes.Clear();
                        inkContent.Children.Clear();
                        global.pItemLocationsLi.Clear();
                        global.PaitRecordObjLi.Clear();
                    }
                    // The assist camera dialog stops its own camera before it is closed.
                    if (mAssistCamDlg != null)
                    {
                        mAssistCamDlg.toCloseSlaveCamera();
                        mAssistCamDlg.Close();
                    }

                    // StartCameraTimer looks for a remaining device and shows the MsgDialog tip if
                    // there is none. CamsCount is refreshed to the current count so the next
                    // insertion poll compares against it, and checkCount is zeroed so that poll
                    // can start.
                    StartCameraTimer.Start();
                    CamsCount = CameraHelp.GetDeviceCount();
                    checkCount = 0;
                }

            }
            
        }

        /// <summary>
        /// Shows a display scale as a whole percentage in SizeText, truncating: 1.444 becomes
        /// "144%", 0.056 becomes "5%". In image mode nothing is shown. Setting ShowScalFlag and
        /// zeroing ShowScaleCount arms the auto-hide in CameraPaint.
        /// </summary>
        public void ShowScaleText(double scale, bool isShowAngle)
        {
            if (global.isImageMode)
            {
                return;
            }
            SizeText.Text = Convert.ToString((int)(scale*100))+"%";
            ShowScalFlag = true; //显示倍数计时开启
            ShowScaleCount = 0;

        }


        /// <summary>
        /// Loads settings from the INI file at global.IniPath into global. The video parameters
        /// first get 10000 each, the value kept when nothing is stored. For each key,
        /// GetPrivateProfileString returns the number of characters copied; 0 means the key is
        /// missing or empty, and then the current default is written back so the file gains the
        /// key. If the file does not exist, WriteConfigPramas writes every persisted value instead.
        /// </summary>
        public void ConfigParams()
        {
            global.pVideoParamObj.Bright = 10000;//亮度 
            global.pVideoParamObj.Contrast = 10000;//对比度    
            global.pVideoParamObj.Hun = 10000;//色度  
            global.pVideoParamObj.Saturation = 10000; // 饱和度  
            global.pVideoParamObj.Sharpness = 10000;//锐度
            global.pVideoParamObj.Gamma = 10000;//伽玛
            global.pVideoParamObj.BacklightCs = 10000;//逆光对比
            global.pVideoParamObj.Gain = 10000;//增益
            global.pVideoParamObj.Exposure = 10000;//曝光值
            global.pVideoParamObj.isAutoExp = 1;//自动曝光 0关；1开
            // The Win32 profile functions compare section and key names without regard to letter
            // case, so the "Set" and "SET" spellings below address the same section.
            string path = @global.IniPath;
            if (File.Exists(path))
            {
                int res;
                StringBuilder temp = new StringBuilder(256);
                // Ver is read but never written here: when it is missing or empty, global.Version
                // keeps its built-in value.
                res = GetPrivateProfileString("Set", "Ver", "", temp, 256, @global.IniPath);
                if (res != 0)
                {
                    string tempVer = temp.ToString();
                    if (tempVer != "")
                    {
                        global.Version = tempVer;
                    }
                }

                // A non-numeric language value makes Convert.ToInt32 throw; this read is outside
                // the try block below, so the exception leaves ConfigParams and none of the later
                // keys are read.
                res = GetPrivateProfileString("Set", "pLangusge", "", temp, 256, @global.IniPath);
                if (res == 0)
                {
                    WritePrivateProfileString("Set", "pLangusge", Convert.ToString(global.pLangusge), @global.IniPath);
                }
                else
                {
                    string tempLage = temp.ToString();
                    if (tempLage != "")
                    {
                        global.pLangusge = Convert.ToInt32(tempLage);
                    }
                }

                // Image folder path; an empty stored value keeps the default folder.
                res = GetPrivateProfileString("Set", "FolderPath", "", temp, 256, @global.IniPath);
                if (res == 0)
                {
                    WritePrivateProfileString("Set", "FolderPath", global.ImagesFolder, @global.IniPath);
                }
                else
                {
                    string tempPath = temp.ToString();
                    if (tempPath != "")
                    {
                        global.ImagesFolder = tempPath;
                    }
                }


                // If the folder cannot be created (missing drive, no permission, invalid path),
                // images go to GpyImages under the user's local application data folder. That
                // fallback path is held only in memory here and reaches the INI file when
                // WriteConfigPramas runs.
                try
                {
                    if (!Directory.Exists(global.ImagesFolder))
                    {
                        Directory.CreateDirectory(global.ImagesFolder);
                    }
                }
                catch (Exception)
                {
                    global.ImagesFolder = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\\GpyImages";
                    if (!Directory.Exists(global.ImagesFolder))
                    {
                        Directory.CreateDirectory(global.ImagesFolder);
                    }
                }




                // Each key in this block is parsed with Convert; the first value that fails to
                // parse jumps to the empty catch, so that key and every key after it keep their
                // defaults for this run. Example: FileFormat = "abc" leaves pRecordType through
                // isAutoExp unread.
                try
                {
                    res = GetPrivateProfileString("SET", "FileFormat", "", temp, 256, @global.IniPath);
                    if (res == 0)
                    {
                        global.FileFormat = 0;
                        WritePrivateProfileString("SET", "FileFormat", Convert.ToString(global.FileFormat), @global.IniPath);
                    }
                    else
                    {
                        // Only a stored format is passed to the camera library; when the key is
                        // missing, 0 is written to the file but SetFormatType is not called.
                        global.FileFormat = Convert.ToInt32(temp.ToString());
                        CameraHelp.SetFormatType(global.FileFormat);
                    }


                    res = GetPrivateProfileString("SET", "pRecordType", "", temp, 256, @global.IniPath);
                    if (res == 0)
                    {
                        global.pRecordType = 0;
                        WritePrivateProfileString("SET", "pRecordType", Convert.ToString(global.pRecordType), @global.IniPath);
                    }
                    else
                    {
                        global.pRecordType = Convert.ToInt32(temp.ToString());
                    }
                    // pRecordType is forced to 1 after reading, whatever the file holds, so
                    // WriteConfigPramas later stores 1 as well.
                    global.pRecordType = 1;//2018-09-26
                    res = GetPrivateProfileString("SET", "pRecordFormat", "", temp, 256, @global.IniPath);
                    if (res == 0)
                    {
                        global.pRecordFormat = 0;
                        WritePrivateProfileString("SET", "pRecordFormat", Convert.ToString(global.pRecordFormat), @global.IniPath);
                    }
                    else
                    {
                        global.pRecordFormat = Convert.ToInt32(temp.ToString());
                    }

                    // A missing frame-rate setting defaults to 1, unlike the other record
                    // settings, which default to 0.
                    res = GetPrivateProfileString("SET", "pRecordFps", "", temp, 256, @global.IniPath);
                    if (res == 0)
                    {
                        global.pRecordFps = 1;
                        WritePrivateProfileString("SET", "pRecordFps", Convert.ToString(global.pRecordFps), @global.IniPath);
                    }
                    else
                    {
                        global.pRecordFps = Convert.ToInt32(temp.ToString());
                    }

                    res = GetPrivateProfileString("SET", "OcrOutFormat", "", temp, 256, @global.IniPath);
                    if (res == 0)
                    {
                        global.OcrOutFormat = 0;
                        WritePrivateProfileString("SET", "OcrOutFormat", Convert.ToString(global.OcrOutFormat), @global.IniPath);
                    }
                    else
                    {
                        global.OcrOutFormat = Convert.ToInt32(temp.ToString());
                    }

                    // String values are taken as stored, without parsing, so these keys cannot end
                    // the try block early.
                    res = GetPrivateProfileString("SET", "OcrOutLanguage", "", temp, 256, @global.IniPath);
                    if (res == 0)
                    {
                        WritePrivateProfileString("SET", "OcrOutLanguage", global.OcrOutLanguage, @global.IniPath);
                    }
                    else
                    {
                        global.OcrOutLanguage = temp.ToString();
                    }



                    // The preview resolution is stored as "width*height", for example "1920*1080".
                    // The value "0*0" asks the open paths to pick the listed entry with the
                    // greatest height.
                    res = GetPrivateProfileString("SET", "Resolution", "", temp, 256, @global.IniPath);
                    if (res == 0)
                    {
                        WritePrivateProfileString("SET", "Resolution", global.saveResolution, @global.IniPath);
                    }
                    else
                    {
                        global.saveResolution = temp.ToString();
                    }

                    // Convert.ToString(bool) writes "True" or "False", and Convert.ToBoolean reads
                    // those back in any letter case; any other text throws and ends the block.
                    // When the value is false, the open paths reset the video parameters to their
                    // defaults.
                    res = GetPrivateProfileString("SET", "isSaveConfig", "", temp, 256, @global.IniPath);
                    if (res == 0)
                    {
                        WritePrivateProfileString("SET", "isSaveConfig", Convert.ToString(global.isSaveConfig), @global.IniPath);
                    }
                    else
                    {
                        global.isSaveConfig = Convert.ToBoolean(temp.ToString());
                    }
                    
                    // Of the video parameters only Bright, Contrast, Exposure and isAutoExp are
                    // persisted; Hun, Saturation, Sharpness, Gamma, BacklightCs and Gain stay at
                    // 10000 on every start.
                    res = GetPrivateProfileString("SET", "Bright", "", temp, 256, @global.IniPath);
                    if (res == 0)
                    {
                        WritePrivateProfileString("SET", "Bright", Convert.ToString(global.pVideoParamObj.Bright), @global.IniPath);
                        
                    }
                    else
                    {
                        global.pVideoParamObj.Bright = Convert.ToInt32(temp.ToString());
                    }
                    res = GetPrivateProfileString("SET", "Contrast", "", temp, 256, @global.IniPath);
                    if (res == 0)
                    {
                        WritePrivateProfileString("SET", "Contrast", Convert.ToString(global.pVideoParamObj.Contrast), @global.IniPath);
                        
                    }
                    else
                    {
                        global.pVideoParamObj.Contrast = Convert.ToInt32(temp.ToString());
                    }
                    res = GetPrivateProfileString("SET", "Exposure", "", temp, 256, @global.IniPath);
                    if (res == 0)
                    {
                        WritePrivateProfileString("SET", "Exposure", Convert.ToString(global.pVideoParamObj.Exposure), @global.IniPath);
                        
                    }
                    else
                    {
                        global.pVideoParamObj.Exposure = Convert.ToInt32(temp.ToString());                       
                    }
                    res = GetPrivateProfileString("SET", "isAutoExp", "", temp, 256, @global.IniPath);
                    if (res == 0)
                    {
                        WritePrivateProfileString("SET", "isAutoExp", Convert.ToString(global.pVideoParamObj.isAutoExp), @global.IniPath);
                      
                    }
                    else
                    {
                        global.pVideoParamObj.isAutoExp = Convert.ToInt32(temp.ToString());
                    }
                  
                }
                catch (Exception)
                {

                }
            }
            else
            {

                // First run: WritePrivateProfileString creates the file, so this call both creates
                // and fills it. pLangusge and Ver are not among the keys written; the language key
                // is added by the missing-key branch above on the next start.
                WriteConfigPramas();

                // Unlike the branch above there is no fallback folder here: a failure to create
                // ImagesFolder throws out of ConfigParams.
                if (!Directory.Exists(global.ImagesFolder))
                {
                    Directory.CreateDirectory(global.ImagesFolder);
                }
            }

        }

        /// <summary>
        /// 写配置文件
        /// </summary>
        public static int WriteConfigPramas()
        {

            // Writes the thirteen persisted settings from global to the INI file, creating the
            // file if needed; called on first run and from Window_Closing. The results of the
            // Win32 calls are ignored and 0 is always returned.
            WritePrivateProfileString("SET", "isSaveConfig", Convert.ToString(global.isSaveConfig), @global.IniPath);
            WritePrivateProfileString("SET", "pRecordType", Convert.ToString(global.pRecordType), @global.IniPath);
            WritePrivateProfileString("SET", "pRecordFormat", Convert.ToString(global.pRecordFormat), @global.IniPath);
            WritePrivateProfileString("SET", "pRecordFps", Convert.ToString(global.pRecordFps), @global.IniPath);
            WritePrivateProfileString("Set", "FolderPath", global.ImagesFolder, @global.IniPath);
            WritePrivateProfileString("SET", "FileFormat", Convert.ToString(global.FileFormat), @global.IniPath);
            WritePrivateProfileString("SET", "OcrOutFormat", Convert.ToString(global.OcrOutFormat), @global.IniPath);
            WritePrivateProfileString("SET", "OcrOutLanguage", global.OcrOutLanguage, @global.IniPath);

            WritePrivateProfileString("SET", "Resolution", global.saveResolution, @global.IniPath);

            WritePrivateProfileString("SET", "Bright", Convert.ToString(global.pVideoParamObj.Bright), @global.IniPath);
            WritePrivateProfileString("SET", "Contrast", Convert.ToString(global.pVideoParamObj.Contrast), @global.IniPath);
            WritePrivateProfileString("SET", "Exposure", Convert.ToString(global.pVideoParamObj.Exposure), @global.IniPath);
            WritePrivateProfileString("SET", "isAutoExp", Convert.ToString(global.pVideoParamObj.isAutoExp), @global.IniPath);

            return 0;
        }
        /// <summary>
        /// 保存文件时创建缩略图
        /// </summary>
        public ImageSource CreateImageSourceThumbnia(string fileName, double width, double height)
        {

            // Returns a thumbnail for a saved file, or null when the file does not exist. Office,
            // text and video files get a fixed icon chosen by the last three or four characters of
            // the name, compared case-sensitively, so "REPORT.DOC" is treated as an image. Any
            // exception, including Substring on a name shorter than four characters, shows the
            // exception text in a MessageBox and returns null.
            if (!File.Exists(fileName))
            {
                return null;
            }

            BitmapSource pImageSource = null;
            try
            {
                // Both tests are needed: "a.docx" ends in "ocx", so only the four-character test
                // matches it.
                if (fileName.Substring(fileName.Length - 3, 3) == "doc" || fileName.Substring(fileName.Length - 4, 4) == "docx")
                {
                    pImageSource = new BitmapImage(new Uri(@"\Images\word.png", UriKind.Relative));
                }
                else if (fileName.Substring(fileName.Length - 3, 3) == "xls" || fileName.Substring(fileName.Length - 4, 4) == "xlsx" || fileName.Substring(fileName.Length - 3, 3) == "csv")
                {
                    pImageSource = new BitmapImage(new Uri(@"\Images\excel.png", UriKind.Relative));
                }
                else if (fileName.Substring(fileName.Length - 3, 3) == "txt")
                {
                    pImageSource = new BitmapImage(new Uri(@"\Images\txt.png", UriKind.Relative));
                }
                else if (fileName.Substring(fileName.Length - 3, 3) == "mp4" || fileName.Substring(fileName.Length - 3, 3) == "wmv" || fileName.Substring(fileName.Length - 3, 3) == "avi")
                {
                    pImageSource = new BitmapImage(new Uri(@"\Images\videof.png", UriKind.Relative));
                }
                else
                {
                    // A PDF is not rendered here: its thumbnail is the file tpdf.jpg in the user's
                    // Documents folder when that exists, whatever PDF was passed, and the PDF logo
                    // otherwise.
                    if (fileName.Substring(fileName.Length - 3, 3) == "pdf")
                    {


                        string tempJpgPath = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) + "\\tpdf.jpg";
                        if (!File.Exists(tempJpgPath))
                        {
                            pImageSource = new BitmapImage(new Uri(@"\Images\PdfLogo.png", UriKind.Relative));
                            return pImageSource;
                        }
                        else
                        {
                            fileName = tempJpgPath;
                        }


                    }


                    // Shrinks to fit the width x height box, keeping the aspect ratio, and never
                    // enlarges. Example: 4000x3000 into 200x150 gives a = b = 0.05, so 200x150;
                    // 100x80 into the same box gives xs = 1.875, not below 1, so 100x80 is kept.
                    System.Drawing.Image bitmap = System.Drawing.Image.FromFile(fileName);
                    float a = (float)(width / bitmap.Width);
                    float b = (float)(height / bitmap.Height);
                    float xs = (float)Math.Min(a, b);
                    int nWidth = bitmap.Width;
                    int nHeight = bitmap.Height;
                    if (xs < 1)
                    {
                        nWidth = (int)Math.Round(((double)(bitmap.Width) * xs));
                        nHeight = (int)Math.Round(((double)(bitmap.Height) * xs));
                    }
                    Bitmap image = new Bitmap(bitmap, nWidth, nHeight);
                    // GetHbitmap creates a new GDI bitmap, released by DeleteObject once the
                    // BitmapSource has been created from it. Freeze makes the result read-only and
                    // usable from any thread, and disposing both System.Drawing images releases
                    // the source file, which Image.FromFile keeps open until then.
                    IntPtr hbitmap = image.GetHbitmap();
                    pImageSource = System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(hbitmap, IntPtr.Zero, System.Windows.Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions());

                    pImageSource.Freeze();
                    DeleteObject(hbitmap);
                    bitmap.Dispose();
                    image.Dispose();
                }

            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.ToString());
                return null;

            }
            return (pImageSource);

        }

        /// <summary>
        /// 调整UI布局
        /// </summary>
        public void SetUiSize(double preWidth,double pewHeight)
        {
            // Letterboxes a preview of preWidth x pewHeight into the screen work area and puts
            // image1 and inkContent on exactly the same rectangle, so ink coordinates line up with
            // the image. The side whose aspect is the limit fills the area and the other is
            // centred. Example: work area 1920x1040 (1.846) and preview 1280x720 (1.778): height
            // limits, so the image is 1848.9x1040, scale 1040/720 = 1.444, X offset
            // (1920-1848.9)/2 = 35.6, Y offset 0.
            double sw = global.ScreenAreaWidth;
            double sh = global.ScreenAreaHeight;

            double w1 = sw / sh;
            double w2 = preWidth / pewHeight;

            if (w1 > w2)
            {
                global.pImgShowHeight = sh;
                global.pImgShowWidth = sh * preWidth / pewHeight;
                global.pImgShowScale = sh / pewHeight;
            }
            else
            {
                global.pImgShowWidth = sw;
                global.pImgShowHeight = sw * pewHeight / preWidth;
                global.pImgShowScale = sw / preWidth;
            }
            
            global.pImgShowStartX = (sw - global.pImgShowWidth) / 2;
            global.pImgShowStartY = (sh - global.pImgShowHeight) / 2;

            image1.SetValue(Canvas.LeftProperty, global.pImgShowStartX);//2018-6-15
            image1.SetValue(Canvas.TopProperty, global.pImgShowStartY);
            image1.SetValue(Canvas.WidthProperty, global.pImgShowWidth);
            image1.SetValue(Canvas.HeightProperty, global.pImgShowHeight);

            inkContent.SetValue(Canvas.LeftProperty, global.pImgShowStartX);
            inkContent.SetValue(Canvas.TopProperty, global.pImgShowStartY);
            inkContent.SetValue(Canvas.WidthProperty, global.pImgShowWidth);
            inkContent.SetValue(Canvas.HeightProperty, global.pImgShowHeight);
        }


        /// <summary>
        /// 计算展开缩放比
        /// </summary>
        public void CalculateTheFitScale(int pw,int ph)
        {
            // Reads the display size stored by SetUiSize, so it is called right after it.
            // FactScale is camera pixels per displayed unit of width; FitScale90 is the factor
            // DefaultBestSize uses when the image is turned 90 or 270 degrees, so the turned image
            // fits the same rectangle. The 640 starting values are replaced on every path.
            double cuiScreenW = 640;
            double cuiScreenH = 640;

            double tempW = global.pImgShowWidth;
            double tempH = global.pImgShowHeight;

            double a = (double)pw/ph;
            double b = tempW / tempH;
            // First pass: the displayed width of a pw x ph image fitted into tempW x tempH.
            // Example with 1280x720 in 1848.9x1040: the aspects are equal, a < b is false,
            // cuiScreenW = 1848.9, and FactScale = 1280/1848.9 = 0.692.
            if (a < b)
            {
                cuiScreenW = tempH * pw / ph;
            }
            else
            {
                cuiScreenW = tempW;
            }
            global.FactScale = pw / cuiScreenW;

            // Second pass uses the turned aspect ph/pw. In the same example 0.5625 < 1.778, so
            // cuiScreenH = 1040 and FitScale90 = 1040/1848.9 = 0.5625: the turned image, 1848.9
            // long and scaled by 0.5625, becomes 1040 tall and fits the height.
            a = (double)ph / pw;
            b = tempW / tempH;
            if (a < b)
            {
                cuiScreenH = tempH;
            }
            else
            {
                cuiScreenH = tempW * ph / pw;
            }

            global.FitScale90 = cuiScreenH/cuiScreenW;
        }


        /// <summary>
        /// UI界面初始化
        /// </summary>
        private void UiLoad()
        {
            // Sizes the window and CamCanvas to the work area, the primary screen minus the
            // taskbar, truncated to whole units; SetUiSize later fits the preview inside it.
            // Called from the constructor, after InitializeComponent has created the named
            // controls and after the field initializers have created the four dialogs hidden at
            // the end.
            Rect working = System.Windows.SystemParameters.WorkArea;

            global.ScreenAreaWidth =  (int)working.Width;
            global.ScreenAreaHeight = (int)working.Height;

            // The full primary-screen size is stored separately from the work area used for
            // layout.
            global.ScreenWidth = (int)System.Windows.SystemParameters.PrimaryScreenWidth;
            global.ScreenHeight = (int)System.Windows.SystemParameters.PrimaryScreenHeight;
            

            this.Width = global.ScreenAreaWidth;
            this.Height = global.ScreenAreaHeight;


            this.WindowStartupLocation = System.Windows.WindowStartupLocation.CenterScreen;

            
            CamCanvas.SetValue(Canvas.LeftProperty, 0.0);
            CamCanvas.SetValue(Canvas.TopProperty, 0.0);
            CamCanvas.SetValue(Canvas.WidthProperty, (double)global.ScreenAreaWidth);
            CamCanvas.SetValue(Canvas.HeightProperty, (double)global.ScreenAreaHeight);
           

            mImageListDlg.Visibility = Visibility.Hidden;
            mPPTListDlg.Visibility = Visibility.Hidden;
            mVideoRecDlg.Visibility = Visibility.Hidden;
            mAssistCamDlg.Visibility = Visibility.Hidden;
        }

        /// <summary>
        /// 顺时旋转90
        /// </summary>
        private void DefaultRotate()
        {
            // Turns the view to 90 degrees clockwise; does nothing when neither a camera nor an
            // image is shown. The TransformGroup is used by index throughout this class: 0
            // translate, 1 scale, 2 rotate. A clone is edited and then assigned to both image1 and
            // inkContent, so the two layers always carry the same transform and ink stays over the
            // image.
            if (!global.isOpenCameraA && !global.isImageMode)
            {
               
                return;
            }
           
            var transformGroup = image1.RenderTransform as TransformGroup;
           
            TransformGroup tempTg = transformGroup.CloneCurrentValue();
            if (tempTg != null)
            {
                var rotate = tempTg.Children[2] as RotateTransform;
                image1.RenderTransformOrigin = new System.Windows.Point(0.5, 0.5);
                // RotateCount counts quarter turns (1 = 90 degrees); the camera library is told
                // the same count, and GetResultImage, ToFinishInsertWords and DefaultBestSize read
                // it.
                global.RotateCount = 1;
                CameraHelp.SetRotateAngle(global.RotateCount);
                rotate.Angle = 90.0;
                global.RotateAngle = rotate.Angle;

                // If the rotate dialog is open, its slider and label are brought in line with the
                // new angle.
                if (mBottomToolDlg.mRotateDlg != null)
                {
                    mBottomToolDlg.mRotateDlg.AngleSlider.Value = global.RotateAngle;
                    mBottomToolDlg.mRotateDlg.AngleLabel.Content = Convert.ToString((int)global.RotateAngle);
                }
            }

            image1.RenderTransform = tempTg;
            inkContent.RenderTransform = tempTg;
        }
        /// <summary>
        /// 恢复到顺时旋转0度
        /// </summary>
        private void DefaultBestSize()
        {
            // Resets zoom and pan to the fitted view without changing the rotation. For 0 or 180
            // degrees the scale is 1; for 90 or 270 it is FitScale90, which CalculateTheFitScale
            // derived so the turned image fits the display rectangle. The translation goes back to
            // 0.
            if (!global.isOpenCameraA && !global.isImageMode)
            {
                return;
            }

            var transformGroup = image1.RenderTransform as TransformGroup;

            TransformGroup tempTg = transformGroup.CloneCurrentValue();
            if (tempTg != null)
            {
                var scale = tempTg.Children[1] as ScaleTransform;
                image1.RenderTransformOrigin = new System.Windows.Point(0.5, 0.5);

                if (global.RotateCount == 0||global.RotateCount==2)//horizontal
                {
                    scale.ScaleX = 1.0;
                    scale.ScaleY = 1.0;
                }
                if (global.RotateCount == 1 || global.RotateCount == 3)//vertical
                {
                    scale.ScaleX = 1.0*global.FitScale90;
                    scale.ScaleY = 1.0 * global.FitScale90;

                }
                var translate = tempTg.Children[0] as TranslateTransform;
                translate.X = 0;
                translate.Y = 0;
            }

            image1.RenderTransform = tempTg;
            inkContent.RenderTransform = tempTg;
        }

        /// <summary>
        /// 设置窗口切换视频格式后重新打开相机
        /// </summary>
        public void ForSetDialogToOpenCamera(int id, SetDlg mSetDlg)
        {
            // Opens the current camera again after the settings dialog changed the video format,
            // with the same sequence as StartCameraTimer_Tick, and also fills the dialog's format
            // and resolution combo boxes. One difference: when isSaveConfig is false the saved
            // resolution is reset to "0*0", so the highest resolution is chosen.
            int videoform = -1;
            // Returns the number of video formats and outputs the selected one in videoform; a
            // count of 0 leaves everything unchanged.
            int tempcout = CameraHelp.GetVideoFormatCount(global.pCamera.id, ref videoform);
            if (tempcout > 0)
            {
                // Format 2 is shown at combo index 0; any other value is used as the combo index
                // unchanged.
                global.GaoqingGaosu = videoform;
                if (global.GaoqingGaosu == 2)
                {
                    global.GaoqingGaosu = 0;
                }
                int count = CameraHelp.GetResolutionCountEx(global.pCamera.id, videoform);
                mSetDlg.VideoFormatCbBox.SelectedIndex = global.GaoqingGaosu;

                int res = -1;
                if (count > 0)
                {
                    // The resolution lists are rebuilt from scratch, and entries whose query fails
                    // are skipped, so a list index need not equal the library's index.
                    global.pCamera.pResWidths.Clear();
                    global.pCamera.pResHeights.Clear();

                    int revw = 0;
                    int revh = 0;
                    for (int i = 0; i < count; i++)
                    {
                        if (!global.isWifiCamera)
                        {
                            res = CameraHelp.GetResolution(i, ref revw, ref revh);
                        }

                        if (res == 0)
                        {
                            global.pCamera.pResWidths.Add(revw);
                            global.pCamera.pResHeights.Add(revh);
                        }
                    }

                    if (global.pCamera.pResWidths.Count > 0 && global.pCamera.pResHeights.Count > 0)
                    {
                        //填充分辨率列表
                        mSetDlg.PreResCbBox.Items.Clear();
                        // Combo entries are written as "width*height" in list order, so a combo
                        // index is also an index into pResWidths and pResHeights.
                        for (int i = 0; i < global.pCamera.pResWidths.Count; i++)
                        {
                            string resText = Convert.ToString(global.pCamera.pResWidths[i]) + "*" + Convert.ToString(global.pCamera.pResHeights[i]);
                            mSetDlg.PreResCbBox.Items.Add(resText);
                        }

                        // Fallback size if the saved resolution is not found in the list below.
                        global.pCamera.width = global.pCamera.pResWidths[0];
                        global.pCamera.height = global.pCamera.pResHeights[0];

                        //设置最大清晰度分辨率
                        int tempResHV = 0;
                        int tempLoc1 = 0;
                        if (!global.isSaveConfig)
                        {
                            global.saveResolution = "0*0";
                        }
                        // Picks the entry with the greatest height; ties keep the first because
                        // the test is strict. Example: heights 720, 1080, 480, 1080 select index
                        // 1.
                        if (global.saveResolution == "0*0")
                        {
                            for (int i = 0; i < global.pCamera.pResWidths.Count; i++)
                            {
                                if (global.pCamera.pResHeights[i] > tempResHV)
                                {
                                    tempResHV = global.pCamera.pResHeights[i];
                                    tempLoc1 = i;
                                }
                            }
                            global.saveResolution = Convert.ToString(global.pCamera.pResWidths[tempLoc1]) + "*" + Convert.ToString(global.pCamera.pResHeights[tempLoc1]);
                        }

                        int rw, rh;
                        int tempIndexCh;
                        // Parses the saved "width*height" at the last '*': "1920*1080" gives 1920
                        // and 1080. A saved string without '*' makes Substring throw out of this
                        // method. With no match, the first entry's size stays and ResPos keeps its
                        // earlier value.
                        for (int i = 0; i < global.pCamera.pResWidths.Count; i++)
                        {
                            tempIndexCh = global.saveResolution.LastIndexOf('*');
                            rw = Convert.ToInt32(global.saveResolution.Substring(0, tempIndexCh));
                            rh = Convert.ToInt32(global.saveResolution.Substring(tempIndexCh + 1, global.saveResolution.Length - tempIndexCh - 1));
                            if (rw == global.pCamera.pResWidths[i] && rh == global.pCamera.pResHeights[i])
                            {
                                global.pCamera.width = global.pCamera.pResWidths[i];
                                global.pCamera.height = global.pCamera.pResHeights[i];
                                global.pCamera.ResPos = i;
                                break;
                            }
                        }
                        mSetDlg.PreResCbBox.SelectedIndex = global.pCamera.ResPos;

                        int setVideoWidth = global.pCamera.width;
                        int setVideoHeight = global.pCamera.height;

                        //设置相机数据回调函数
                        if (CallBackFunc == null)
                        {
                            // The callbacks are registered once and kept in fields, so the garbage
                            // collector cannot reclaim the delegates while the native library
                            // still holds their function pointers.
                            CallBackFunc = new CameraHelp.PFCALLBACK(CameraProFunc);
                            CameraHelp.SetCallBackFunction(CallBackFunc);
                        }

                        if (VideoParamsCallBackFunc == null && !global.isWifiCamera)
                        {
                            VideoParamsCallBackFunc = new CameraHelp.VIDEOPARAMCALLBACK(mSetDlg.VideoParamsChangeCallBackFunc);
                            CameraHelp.SetVideoParamsCallBack(VideoParamsCallBackFunc);
                        }

                        //显示需要
                        image1.Source = null;
                        // The old bitmap is dropped before opening; CFLAG = 1 and FrameCount = 0
                        // make the first frame after opening a discard, as traced in CameraPaint.
                        mWBitmap = null;
                        global.ClearMemory();
                        CFLAG = 1;
                        FrameCount = 0;

                        // OpenDevice receives the handle of the window hosting image1;
                        // PresentationSource.FromVisual needs image1 to be inside a shown window.
                        IntPtr temphandle = ((System.Windows.Interop.HwndSource)PresentationSource.FromVisual(image1)).Handle;

                        if (!global.isWifiCamera)
                        {
                            // GuangxueDevice is set only when the device id string splits at '&'
                            // into exactly two parts, the first equal to the fixed string compared
                            // here, and the last four characters of the second, read as hex, are
                            // at most 0x200. Example: a second part ending in "0105" gives 0x105 =
                            // 261, which sets the flag. Non-hex characters there make Int32.Parse
                            // throw.
                            global.GuangxueDevice = false;
                            IntPtr strpt = CameraHelp.GetVidPid(global.pCamera.id);
                            string str = Marshal.PtrToStringAnsi(strpt);
                            if (str != "")
                            {
                                string[] chstr = str.Split('&');
                                if (chstr.Length == 2 && chstr[0] == "VID_1B1E")
                                {
                                    string cubstr = chstr[1].Substring(chstr[1].Length - 4, 4);
                                    Int32 aa = Int32.Parse(cubstr, System.Globalization.NumberStyles.HexNumber);
                                    if (aa <= 0x200)
                                    {
                                        global.GuangxueDevice = true;
                                    }
                                }
                            }

                            res = CameraHelp.OpenDevice(global.pCamera.id, setVideoWidth, setVideoHeight, temphandle, false);
                        }
                        else
                        {
                            res = CameraHelp.SetWfCamResolution(setVideoWidth, setVideoHeight);//wifi
                            if (res == 0)
                            {
                                res = CameraHelp.OpenWfCamera();
                            }
                        }

                        // On failure the device is closed and a modal tip is shown; mWBitmap stays
                        // null, and CameraPaint does not write to it because isOpenCameraA is
                        // false.
                        if (res != 0)
                        {
                            global.isOpenCameraA = false;
                            if (!global.isWifiCamera)
                            {
                                CameraHelp.CloseDevice();
                            }

                            iMsgDialog = new MsgDialog();
                            iMsgDialog.TipsIndex = 0;
                            iMsgDialog.ShowDialog();
                            return;
                        }

                        // The device may deliver a size other than the one requested; the actual
                        // size replaces pCamera's, and the layout, the bitmap and the frame-size
                        // checks all follow it.
                        global.isOpenCameraA = true;
                        if (!global.isWifiCamera)
                        {
                            CameraHelp.GetActualPreWidthHeight(ref global.pCamera.width, ref global.pCamera.height);
                        }

                        // SetUiSize must come first, because CalculateTheFitScale reads the
                        // display size it stores.
                        SetUiSize(global.pCamera.width, global.pCamera.height);
                        CalculateTheFitScale(global.pCamera.width, global.pCamera.height);

                        //调节默认值
                        if (!global.isWifiCamera)
                        {
                            // Reads the current video parameters from the device into the dialog;
                            // when settings are not being kept, the dialog then applies its
                            // defaults.
                            mSetDlg.GetAndSetVideoParameter();
                        }

                        if (global.isSaveConfig == false)
                        {
                            mSetDlg.SetVideoDefaultParam();
                        }

                        ShowScaleText(global.pImgShowScale, false);

                        image1.Source = null;
                        // The bitmap is created from pCamera's final size, so the size test in
                        // CameraProFunc and CameraPaint passes only for frames of this size. The
                        // 72 dpi only affects the bitmap's natural size; image1's Width and Height
                        // are set explicitly by SetUiSize.
                        mWBitmap = new WriteableBitmap(global.pCamera.width, global.pCamera.height, 72, 72, PixelFormats.Bgr24, null);
                        CamRect = new Int32Rect(0, 0, global.pCamera.width, global.pCamera.height);
                        image1.Source = mWBitmap;

                        // CFLAG is armed again after allocation, so the first frame queued after
                        // this point is discarded as well.
                        global.ClearMemory();
                        CFLAG = 1;
                    }
                }
            }
        }


        //SDK接口初始化布局
        public BottomToolDlg mBottomToolDlg = new BottomToolDlg();//2018-12-24
        /// <summary>
        /// Dialogs created together with the window by field initializers, so they exist before the
        /// constructor body runs; UiLoad hides four of them and CloseAllDialog closes them on exit.
        /// </summary>
        public VideoRecDlg mVideoRecDlg = new VideoRecDlg();
        public ImageListDlg mImageListDlg = new ImageListDlg();
       
        public QrResultDlg mQrResultDlg = new QrResultDlg();

        public SetDlg mSetDlg = new SetDlg();

        public AssistCamDlg mAssistCamDlg = new AssistCamDlg();

        
        public PPTListDlg mPPTListDlg = new PPTListDlg();

        public ProgressDlg mProgressDlg = new ProgressDlg();
        public SecondDlg.GuangxueSet mGuangxueSet = new SecondDlg.GuangxueSet();
        

        /// <summary>
        /// Tool dialogs created elsewhere on demand; they stay null until first opened, so every
        /// use in this class checks for null and closes only a visible one.
        /// </summary>
        public GeomDlg mGeomDlg;
        public FillGeomDlg mFillGeomDlg;
        public LineTypeDlg mLineTypeDlg;
        public LineWidthDlg mLineWidthDlg;
        public ColorDlg mColorDlg;
        public TransDlg mTransDlg;
        public sylatec.SecondDialog.PenParamDlg mPenParamDlg;
        public sylatec.SecondDialog.ZoomDlg mZoomDlg;
        public sylatec.SecondDialog.EraserDlg mEraserDlg;
        public sylatec.SecondDialog.WordsDlg mWordsDlg;

       
        
        public sylatec.SecondDialog.ProcessDlg mOcrProcessDlg;

        private List<UIElement> pUIElementList = new List<UIElement>();
         /// <summary>
         /// Modal tip shown when no camera can be opened; StartCameraTimer_Tick closes an earlier
         /// one after a later successful open.
         /// </summary>
         private MsgDialog iMsgDialog = null;//2018-8-7


        /// <summary>
        /// Scratch stylus point shared by all drawing handlers. StylusPoint is a struct, so each
        /// Add stores a copy, and reusing the field does not alter points already added.
        /// </summary>
        private StylusPoint sp;
        /// <summary>
        /// Only X and Y are used: the fixed corner of the shape being drawn, in image1 coordinates,
        /// set on press and used as the first point on every move.
        /// </summary>
        private Rect LocationRect;
        /// <summary>
        /// Device-count baseline compared by the insertion poll in UsbCheckPro.
        /// </summary>
        private int CamsCount = 0;

         /// <summary>
         /// Callback delegates kept in fields so they stay alive while registered with the native
         /// library.
         /// </summary>
         private CameraHelp.VIDEOPARAMCALLBACK VideoParamsCallBackFunc;
        private CameraHelp.UsbCheckCallback pUsbCheckCallback = null;

        private CameraHelp.PFCALLBACK CallBackFunc;
        
        private Int32Rect CamRect;
        private WriteableBitmap mWBitmap;       
        /// <summary>
        /// One-shot device search and open: its tick stops the timer first, so each Start performs
        /// one attempt. Started by Window_Loaded, by USB insertion and removal, and by
        /// CloseImgBt_Click.
        /// </summary>
        public DispatcherTimer StartCameraTimer;

        /// <summary>
        /// Auto-hide state for the zoom text: set by ShowScaleText and counted by painted frames in
        /// CameraPaint.
        /// </summary>
        private bool ShowScalFlag = false;
        private int ShowScaleCount = 0;

        /// <summary>
        /// Frames seen by CameraProFunc since the last open, held at 3.
        /// </summary>
        private int FrameCount = 0;




        /// <summary>
        /// 2018-8-30
        /// </summary>
        private int CFLAG = 0;
        /// <summary>
        /// Frames received by CameraPaint after the CFLAG countdown, held at 20; painting starts at
        /// 3. CFLAG above is that countdown of frames to discard.
        /// </summary>
        private int CamPaintCount = 0;


        /// <summary>
        /// Toggle behind the alternating UpdateText value.
        /// </summary>
        private bool isChange = false;


        /// <summary>
        /// Set when the insertion poll sees the device count change.
        /// </summary>
        private bool isCheckDeviceInput = false;
        /// <summary>
        /// Ticks of the current insertion poll; nonzero means a poll is running.
        /// </summary>
        private int checkCount = 0;




        #region 临时新加部分

        /// <summary>
        /// True between a left press and release on inkContent; gates mouse panning and shape
        /// drawing in inkContent_MouseMove and frame dropping in CameraProFunc.
        /// </summary>
        private bool isMousedown = false;
        /// <summary>
        /// Touch devices currently down, in press order. d_touchPointLi and m_touchPointLi are
        /// parallel lists: index i in all three refers to the same finger, so they are added to and
        /// removed from together.
        /// </summary>
        private List<TouchDevice> pStylusDeviceLi = new List<TouchDevice>();
        /// <summary>
        /// Text insertion point in inkContent coordinates, taken on the press that showed
        /// WordsTextbox.
        /// </summary>
        private System.Windows.Point WordsPosition = new System.Windows.Point();
        /// <summary>
        /// Mouse press point relative to inkContent; the pan in inkContent_MouseMove measures the
        /// current pointer against it.
        /// </summary>
        private System.Windows.Point StartPosition = new System.Windows.Point();
        private System.Windows.Point EndPosition = new System.Windows.Point();


        /// <summary>
        /// Per finger: the point where it went down and its latest position.
        /// </summary>
        private List<TouchPoint> d_touchPointLi = new List<TouchPoint>();
        private List<TouchPoint> m_touchPointLi = new List<TouchPoint>();

        /// <summary>
        /// The stroke being drawn; created on press with two equal points, with its points replaced
        /// on every move.
        /// </summary>
        private System.Windows.Ink.Stroke newStroke;
        


        private DrawingAttributes TransInkDA = new DrawingAttributes();

        /// <summary>
        /// True from a second finger down until all fingers are lifted; suppresses drawing and
        /// frame painting while it lasts.
        /// </summary>
        private bool isMultipointTouch = false;
        /// <summary>
        /// Counts ManipulationDelta events so that only every second one is applied.
        /// </summary>
        private int MultiZoomCount = 0;


        /// <summary>
        /// Touch counterpart of isMousedown, for a single finger.
        /// </summary>
        private bool tpMousedown = false;

        /// <summary>
        /// Touch down point relative to inkContent, used as the reference for touch panning.
        /// </summary>
        private TouchPoint tpStartPosition;
        private TouchPoint tpEndPosition;
        
        private bool isSingleDownPaint = false;
        
       

        /// <summary>
        /// Stroke count at touch down in flash mode; TouchUp compares against it to tell whether
        /// the touch added a stroke.
        /// </summary>
        private int tmpStrokeCount = 0;

        #endregion


        public MainWindow()
        {
            // Deletes a file left at a fixed path if present, then sets the library mode, lays out
            // the window for the current work area, and registers the ink press handler.
            InitializeComponent();

            string tempver = "D:\\log.txt";

            if (File.Exists(tempver))
            {
                File.Delete(tempver);
            }


            CameraHelp.SetZhanTaiMode(1);

            //初始化UI界面，适应当前显示器分辨率 
            UiLoad();


            // Registered with handledEventsToo = true because InkCanvas marks left presses as
            // handled for its own inking; an ordinary handler would not see them.
            this.inkContent.AddHandler(UIElement.MouseLeftButtonDownEvent, new MouseButtonEventHandler(inkContent_MouseLeftButtonDown), true);


        }

     
      
        /// <summary>
        /// Repositions the two floating dialogs whenever the window resizes. The PPT list sits at
        /// the left, centred for a 600-unit height; the bottom toolbar is centred for an 886-unit
        /// width and placed 43 units above the bottom of the work area. Example: a 1920x1040 work
        /// area gives the toolbar Left 517 and Top 997. Setting Owner keeps both above the main
        /// window.
        /// </summary>
        private void Window_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            double x = 2;
            double y = (this.ActualHeight - 600) / 2;
            mPPTListDlg.Left = x;
            mPPTListDlg.Top = y;
            mPPTListDlg.Owner = this;
           
            x = (global.ScreenAreaWidth - 886) / 2;
            y = global.ScreenAreaHeight - 42 - 1;

            mBottomToolDlg.Top = y;
            mBottomToolDlg.Left = x;
            mBottomToolDlg.Owner = this;
            mBottomToolDlg.Show();
        }

       

        /// <summary>
        /// 初始化窗体
        /// 包括相机打开、设置、保存按钮的初始化
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {

            // Runs once the window exists, so its handle and visuals are available to the steps
            // below.
            CameraHelp.SetZhanTaiMode(1);

            //切换语言界面
            var dict = global.GetResourceDictionary(global.pLangusge);
            // The merged dictionaries are cleared before the language dictionary is added, so only
            // one set of localized strings is active.
            if (dict != null)
            {
                if (this.Resources.MergedDictionaries.Count > 0)
                {
                    this.Resources.MergedDictionaries.Clear();
                }
                this.Resources.MergedDictionaries.Add(dict);
            }



            //2018--9-19
            global.InitCameraStruct();
            // Camera and paint state must be initialized before UpdatePaintToolsUI reads the
            // current tool.
            global.InitPaintObject();
           
            UpdatePaintToolsUI();


            // A 5 ms one-shot delay: the open starts after Loaded returns, when image1 has the
            // presentation source whose window handle OpenDevice needs.
            StartCameraTimer = new DispatcherTimer();
            StartCameraTimer.Tick += new EventHandler(StartCameraTimer_Tick);
            StartCameraTimer.Interval = new TimeSpan(0, 0, 0, 0, 5);
            StartCameraTimer.Start();

            CameraHelp.SetShowReferenceLine(0);



            //2018-11-22 视频设备状态监视
            HwndSource pHwndSource = HwndSource.FromHwnd(new WindowInteropHelper(this).Handle);
            // Messages sent to the main window are also passed to the bottom toolbar's WndProc.
            if (pHwndSource != null)
                pHwndSource.AddHook(mBottomToolDlg.WndProc);
           

            // Registered once; the delegate stays in a field for the life of the window so the
            // native callback remains valid.
            if(pUsbCheckCallback == null)
            {
                pUsbCheckCallback = Pro_UsbCheckCallback;
                CameraHelp.SetUsbCheckCallback(pUsbCheckCallback);
            }

            if(mQrResultDlg != null)
            {
                mQrResultDlg.Owner = this;
                mQrResultDlg.Visibility = Visibility.Hidden;
            }
           
        }

        /// <summary>
        /// 关闭全部子窗口
        /// </summary>
        public void CloseAllDialog()
        {
          

            // Closes every dialog the window owns, on shutdown. The assist camera stops its
            // camera, and a running recording is stopped, before their dialogs close, so neither
            // keeps running.
            if (mQrResultDlg != null)
            {
                mQrResultDlg.Close();
            }

            if (mAssistCamDlg != null)
            {
                mAssistCamDlg.toCloseSlaveCamera();
                mAssistCamDlg.Close();
            }
            //geometry  
            if (mGeomDlg != null)
            {
                if (mGeomDlg.IsVisible)
                {
                    mGeomDlg.Close();
                }
            }
            //fillGeometry
            if (mFillGeomDlg != null)
            {
                if (mFillGeomDlg.IsVisible)
                {
                    mFillGeomDlg.Close();
                }
            }
            //lineType
            if (mLineTypeDlg != null)
            {
                if (mLineTypeDlg.IsVisible)
                    mLineTypeDlg.Close();
            }
            //LineWidth
            if (mLineWidthDlg != null)
            {
                if (mLineWidthDlg.IsVisible)
                    mLineWidthDlg.Close();
            }
            //color
            if (mColorDlg != null)
            {
                if (mColorDlg.IsVisible)
                    mColorDlg.Close();
            }
            //trans
            if (mTransDlg != null)
            {
                if (mTransDlg.IsVisible)
                    mTransDlg.Close();
            }


            //mSetDlg
            if (mSetDlg != null)
            {
                mSetDlg.Close();
            }

           

            //mImageListDlg
            if (mImageListDlg != null)
            {
                mImageListDlg.Close();
            }

            if (mPPTListDlg != null)
            {
                mPPTListDlg.Close();
            }
            if (mGuangxueSet != null)
            {
                mGuangxueSet.Close();
            }
            //mBottomToolDlg
            if (mBottomToolDlg != null)
            {
                mBottomToolDlg.Close();
            }


            //mRecord
            if (mVideoRecDlg != null)
            {
               
                if (mVideoRecDlg.isRecord)
                {
                    mVideoRecDlg.StopVideoRecord();
                }
                mVideoRecDlg.Close();
            }
           
           
        }

        /// <summary>
        /// 暂时关闭相机
        /// </summary>
        public void TemporaryCloseCamera()
        {
            // Stops the camera without tearing down the display: isOpenCameraA = false stops
            // frames in CameraProFunc, and CFLAG = 10000 makes CameraPaint discard frames already
            // queued. Any open path sets CFLAG back to 1.
            CFLAG = 10000;
            global.isOpenCameraA = false;
            if (!global.isWifiCamera)
            {
                CameraHelp.CloseDevice();
            }
            else
            {
                CameraHelp.CloseWfCamera();
            }

            
            
        }

        /// <summary>
        /// 关闭相机
        /// </summary>
        private void Window_Closing(object sender, CancelEventArgs e)
        {
            // Order matters: dialogs close first, painting is stopped, settings are written while
            // global still holds this session's values, and only then is the device closed.
            mProgressDlg.Close();
            CloseAllDialog();

            CFLAG = 10000;
            global.isOpenCameraA = false;
            WriteConfigPramas();

            if (!global.isWifiCamera)
            {
                CameraHelp.CloseDevice();
            }
            else
            {
                CameraHelp.CloseWfCamera();
            }

        }

      

        /// <summary>
        /// 关闭窗口
        /// </summary>
        public void DialogClose(string dlgDame)
        {
            // Keeps at most one tool dialog open. The name is the dialog that stays: each matching
            // branch closes every other visible tool dialog and hides SetDlg, leaving the named
            // one untouched. A name with no branch, such as "RotateDlg", only closes the rotate
            // dialog, which every call closes first. Exceptions are swallowed.
            try
            {

                // The rotate dialog is closed and its reference cleared on every call, so a later
                // open creates a new one.
                if (mBottomToolDlg != null && mBottomToolDlg.mRotateDlg != null)
                {
                    mBottomToolDlg.mRotateDlg.Close();
                    mBottomToolDlg.mRotateDlg = null;
                }

                if (dlgDame == "GeomDlg")
                {

                    if (mLineTypeDlg != null)
                    {
                        if (mLineTypeDlg.IsVisible)
                            mLineTypeDlg.Close();
                    }

                    if (mLineWidthDlg != null)
                    {
                        if (mLineWidthDlg.IsVisible)
                            mLineWidthDlg.Close();
                    }

                    if (mColorDlg != null)
                    {
                        if (mColorDlg.IsVisible)
                            mColorDlg.Close();
                    }

                    if (mTransDlg != null)
                    {
                        if (mTransDlg.IsVisible)
                            mTransDlg.Close();
                    }

                    // SetDlg is hidden rather than closed because it is one instance created with
                    // the window, and a closed WPF window cannot be shown again.
                    if (mSetDlg != null)
                    {
                        if (mSetDlg.IsVisible)
                            mSetDlg.Visibility = Visibility.Hidden;
                    }
                 
                    if (mFillGeomDlg != null)
                    {
                        if (mFillGeomDlg.IsVisible)
                        {
                            mFillGeomDlg.Close();
                        }
                    }

                  

                    if (mPenParamDlg != null)
                    {
                        if (mPenParamDlg.IsVisible)
                        {
                            mPenParamDlg.Close();
                        }
                    }

                    if (mZoomDlg != null)
                    {
                        if (mZoomDlg.IsVisible)
                        {
                            mZoomDlg.Close();
                        }
                    }

                    if (mEraserDlg != null)
                    {
                        if (mEraserDlg.IsVisible)
                        {
                            mEraserDlg.Close();
                        }
                    }

                    if (mWordsDlg != null)
                    {
                        if (mWordsDlg.IsVisible)
                        {
                            mWordsDlg.Close();
                        }
                    }
                }
                // Same pattern for each name that follows: the dialogs listed are the ten tool
                // dialogs other than the named one, plus SetDlg hidden.
                if (dlgDame == "LineTypeDlg")
                {
                    if (mGeomDlg != null)
                    {
                        if (mGeomDlg.IsVisible)
                            mGeomDlg.Close();
                    }

                    if (mLineWidthDlg != null)
                    {
                        if (mLineWidthDlg.IsVisible)
                            mLineWidthDlg.Close();
                    }

                    if (mColorDlg != null)
                    {
                        if (mColorDlg.IsVisible)
                            mColorDlg.Close();
                    }

                    if (mTransDlg != null)
                    {
                        if (mTransDlg.IsVisible)
                            mTransDlg.Close();
                    }

                    if (mSetDlg != null)
                    {
                        if (mSetDlg.IsVisible)
                            mSetDlg.Visibility = Visibility.Hidden;
                    }

                    if (mFillGeomDlg != null)
                    {
                        if (mFillGeomDlg.IsVisible)
                        {
                            mFillGeomDlg.Close();
                        }
                    }
                   

                    if (mPenParamDlg != null)
                    {
                        if (mPenParamDlg.IsVisible)
                        {
                            mPenParamDlg.Close();
                        }
                    }

                    if (mZoomDlg != null)
                    {
                        if (mZoomDlg.IsVisible)
                        {
                            mZoomDlg.Close();
                        }
                    }

                    if (mEraserDlg != null)
                    {
                        if (mEraserDlg.IsVisible)
                        {
                            mEraserDlg.Close();
                        }
                    }

                    if (mWordsDlg != null)
                    {
                        if (mWordsDlg.IsVisible)
                        {
                            mWordsDlg.Close();
                        }
                    }

                }
                if (dlgDame == "LineWidthDlg")
                {

                    if (mGeomDlg != null)
                    {
                        if (mGeomDlg.IsVisible)
                            mGeomDlg.Close();
                    }

                    if (mLineTypeDlg != null)
                    {
                        if (mLineTypeDlg.IsVisible)
                            mLineTypeDlg.Close();
                    }

                    if (mColorDlg != null)
                    {
                        if (mColorDlg.IsVisible)
                            mColorDlg.Close();
                    }

                    if (mTransDlg != null)
                    {
                        if (mTransDlg.IsVisible)
                            mTransDlg.Close();
                    }

                    if (mSetDlg != null)
                    {
                        if (mSetDlg.IsVisible)
                            mSetDlg.Visibility = Visibility.Hidden;
                    }

                    if (mFillGeomDlg != null)
                    {
                        if (mFillGeomDlg.IsVisible)
                        {
                            mFillGeomDlg.Close();
                        }
                    }

                   
                    if (mPenParamDlg != null)
                    {
                        if (mPenParamDlg.IsVisible)
                        {
                            mPenParamDlg.Close();
                        }
                    }

                    if (mZoomDlg != null)
                    {
                        if (mZoomDlg.IsVisible)
                        {
                            mZoomDlg.Close();
                        }
                    }

                    if (mEraserDlg != null)
                    {
                        if (mEraserDlg.IsVisible)
                        {
                            mEraserDlg.Close();
                        }
                    }

                    if (mWordsDlg != null)
                    {
                        if (mWordsDlg.IsVisible)
                        {
                            mWordsDlg.Close();
                        }
                    }

                }
                if (dlgDame == "ColorDlg")
                {

                    if (mGeomDlg != null)
                    {
                        if (mGeomDlg.IsVisible)
                            mGeomDlg.Close();
                    }

                    if (mLineTypeDlg != null)
                    {
                        if (mLineTypeDlg.IsVisible)
                            mLineTypeDlg.Close();
                    }

                    if (mLineWidthDlg != null)
                    {
                        if (mLineWidthDlg.IsVisible)
                            mLineWidthDlg.Close();
                    }

                    if (mTransDlg != null)
                    {
                        if (mTransDlg.IsVisible)
                            mTransDlg.Close();
                    }

                    if (mSetDlg != null)
                    {
                        if (mSetDlg.IsVisible)
                            mSetDlg.Visibility = Visibility.Hidden;
                    }

                    if (mFillGeomDlg != null)
                    {
                        if (mFillGeomDlg.IsVisible)
                        {
                            mFillGeomDlg.Close();
                        }
                    }

                   
                    if (mPenParamDlg != null)
                    {
                        if (mPenParamDlg.IsVisible)
                        {
                            mPenParamDlg.Close();
                        }
                    }

                    if (mZoomDlg != null)
                    {
                        if (mZoomDlg.IsVisible)
                        {
                            mZoomDlg.Close();
                        }
                    }

                    if (mEraserDlg != null)
                    {
                        if (mEraserDlg.IsVisible)
                        {
                            mEraserDlg.Close();
                        }
                    }

                    if (mWordsDlg != null)
                    {
                        if (mWordsDlg.IsVisible)
                        {
                            mWordsDlg.Close();
                        }
                    }

                }
                if (dlgDame == "TransDlg")
                {

                    if (mGeomDlg != null)
                    {
                        if (mGeomDlg.IsVisible)
                            mGeomDlg.Close();
                    }

                    if (mLineTypeDlg != null)
                    {
                        if (mLineTypeDlg.IsVisible)
                            mLineTypeDlg.Close();
                    }

                    if (mLineWidthDlg != null)
                    {
                        if (mLineWidthDlg.IsVisible)
                            mLineWidthDlg.Close();
                    }

                    if (mColorDlg != null)
                    {
                        if (mColorDlg.IsVisible)
                            mColorDlg.Close();
                    }

                    if (mSetDlg != null)
                    {
                        if (mSetDlg.IsVisible)
                            mSetDlg.Visibility = Visibility.Hidden;
                    }

                    if (mFillGeomDlg != null)
                    {
                        if (mFillGeomDlg.IsVisible)
                        {
                            mFillGeomDlg.Close();
                        }
                    }

                  
                    if (mPenParamDlg != null)
                    {
                        if (mPenParamDlg.IsVisible)
                        {
                            mPenParamDlg.Close();
                        }
                    }

                    if (mZoomDlg != null)
                    {
                        if (mZoomDlg.IsVisible)
                        {
                            mZoomDlg.Close();
                        }
                    }

                    if (mEraserDlg != null)
                    {
                        if (mEraserDlg.IsVisible)
                        {
                            mEraserDlg.Close();
                        }
                    }

                    if (mWordsDlg != null)
                    {
                        if (mWordsDlg.IsVisible)
                        {
                            mWordsDlg.Close();
                        }
                    }


                }
                // SetDlg branch: all ten tool dialogs are closed and SetDlg itself is left as it
                // is.
                if (dlgDame == "SetDlg")
                {

                    if (mGeomDlg != null)
                    {
                        if (mGeomDlg.IsVisible)
                            mGeomDlg.Close();
                    }

                    if (mLineTypeDlg != null)
                    {
                        if (mLineTypeDlg.IsVisible)
                            mLineTypeDlg.Close();
                    }

                    if (mLineWidthDlg != null)
                    {
                        if (mLineWidthDlg.IsVisible)
                            mLineWidthDlg.Close();
                    }

                    if (mColorDlg != null)
                    {
                        if (mColorDlg.IsVisible)
                            mColorDlg.Close();
                    }

                    if (mTransDlg != null)
                    {
                        if (mTransDlg.IsVisible)
                            mTransDlg.Close();
                    }
                   

                    if (mFillGeomDlg != null)
                    {
                        if (mFillGeomDlg.IsVisible)
                        {
                            mFillGeomDlg.Close();
                        }
                    }

                 
                    if (mPenParamDlg != null)
                    {
                        if (mPenParamDlg.IsVisible)
                        {
                            mPenParamDlg.Close();
                        }
                    }

                    if (mZoomDlg != null)
                    {
                        if (mZoomDlg.IsVisible)
                        {
                            mZoomDlg.Close();
                        }
                    }

                    if (mEraserDlg != null)
                    {
                        if (mEraserDlg.IsVisible)
                        {
                            mEraserDlg.Close();
                        }
                    }

                    if (mWordsDlg != null)
                    {
                        if (mWordsDlg.IsVisible)
                        {
                            mWordsDlg.Close();
                        }
                    }

                    
                }
                // The filled-shape branch also closes the outline shape dialog, so only one shape
                // picker can be open at a time.
                if (dlgDame == "FillGeomDlg")
                {
                    if (mLineTypeDlg != null)
                    {
                        if (mLineTypeDlg.IsVisible)
                            mLineTypeDlg.Close();
                    }

                    if (mLineWidthDlg != null)
                    {
                        if (mLineWidthDlg.IsVisible)
                            mLineWidthDlg.Close();
                    }

                    if (mColorDlg != null)
                    {
                        if (mColorDlg.IsVisible)
                            mColorDlg.Close();
                    }

                    if (mTransDlg != null)
                    {
                        if (mTransDlg.IsVisible)
                            mTransDlg.Close();
                    }

                    if (mSetDlg != null)
                    {
                        if (mSetDlg.IsVisible)
                            mSetDlg.Visibility = Visibility.Hidden;
                    }


                    if (mGeomDlg != null)
                    {
                        if (mGeomDlg.IsVisible)
                            mGeomDlg.Close();
                    }
                   

                    if (mPenParamDlg != null)
                    {
                        if (mPenParamDlg.IsVisible)
                        {
                            mPenParamDlg.Close();
                        }
                    }

                    if (mZoomDlg != null)
                    {
                        if (mZoomDlg.IsVisible)
                        {
                            mZoomDlg.Close();
                        }
                    }

                    if (mEraserDlg != null)
                    {
                        if (mEraserDlg.IsVisible)
                        {
                            mEraserDlg.Close();
                        }
                    }

                    if (mWordsDlg != null)
                    {
                        if (mWordsDlg.IsVisible)
                        {
                            mWordsDlg.Close();
                        }
                    }

                    
                }
                // Opening the pen parameters closes both shape pickers along with the others.
                if (dlgDame == "PenParamDlg")
                {
                    if (mLineTypeDlg != null)
                    {
                        if (mLineTypeDlg.IsVisible)
                            mLineTypeDlg.Close();
                    }

                    if (mLineWidthDlg != null)
                    {
                        if (mLineWidthDlg.IsVisible)
                            mLineWidthDlg.Close();
                    }

                    if (mColorDlg != null)
                    {
                        if (mColorDlg.IsVisible)
                            mColorDlg.Close();
                    }

                    if (mTransDlg != null)
                    {
                        if (mTransDlg.IsVisible)
                            mTransDlg.Close();
                    }

                    if (mSetDlg != null)
                    {
                        if (mSetDlg.IsVisible)
                            mSetDlg.Visibility = Visibility.Hidden;
                    }

                    if (mGeomDlg != null)
                    {
                        if (mGeomDlg.IsVisible)
                            mGeomDlg.Close();
                    }
                    if (mFillGeomDlg != null)
                    {
                        if (mFillGeomDlg.IsVisible)
                        {
                            mFillGeomDlg.Close();
                        }
                    }
                   

                    if (mZoomDlg != null)
                    {
                        if (mZoomDlg.IsVisible)
                        {
                            mZoomDlg.Close();
                        }
                    }

                    if (mEraserDlg != null)
                    {
                        if (mEraserDlg.IsVisible)
                        {
                            mEraserDlg.Close();
                        }
                    }

                    if (mWordsDlg != null)
                    {
                        if (mWordsDlg.IsVisible)
                        {
                            mWordsDlg.Close();
                        }
                    }

                }
                if (dlgDame == "ZoomDlg")
                {
                    if (mLineTypeDlg != null)
                    {
                        if (mLineTypeDlg.IsVisible)
                            mLineTypeDlg.Close();
                    }

                    if (mLineWidthDlg != null)
                    {
                        if (mLineWidthDlg.IsVisible)
                            mLineWidthDlg.Close();
                    }

                    if (mColorDlg != null)
                    {
                        if (mColorDlg.IsVisible)
                            mColorDlg.Close();
                    }

                    if (mTransDlg != null)
                    {
                        if (mTransDlg.IsVisible)
                            mTransDlg.Close();
                    }

                    if (mSetDlg != null)
                    {
                        if (mSetDlg.IsVisible)
                            mSetDlg.Visibility = Visibility.Hidden;
                    }

                    if (mGeomDlg != null)
                    {
                        if (mGeomDlg.IsVisible)
                            mGeomDlg.Close();
                    }
                    if (mFillGeomDlg != null)
                    {
                        if (mFillGeomDlg.IsVisible)
                        {
                            mFillGeomDlg.Close();
                        }
                    }

                    if (mPenParamDlg != null)
                    {
                        if (mPenParamDlg.IsVisible)
                        {
                            mPenParamDlg.Close();
                        }
                    }
                    
                    if (mEraserDlg != null)
                    {
                        if (mEraserDlg.IsVisible)
                        {
                            mEraserDlg.Close();
                        }
                    }

                    if (mWordsDlg != null)
                    {
                        if (mWordsDlg.IsVisible)
                        {
                            mWordsDlg.Close();
                        }
                    }

                }
                if (dlgDame == "EraserDlg")
                {
                    if (mLineTypeDlg != null)
                    {
                        if (mLineTypeDlg.IsVisible)
                            mLineTypeDlg.Close();
                    }

                    if (mLineWidthDlg != null)
                    {
                        if (mLineWidthDlg.IsVisible)
                            mLineWidthDlg.Close();
                    }

                    if (mColorDlg != null)
                    {
                        if (mColorDlg.IsVisible)
                            mColorDlg.Close();
                    }

                    if (mTransDlg != null)
                    {
                        if (mTransDlg.IsVisible)
                            mTransDlg.Close();
                    }

                    if (mSetDlg != null)
                    {
                        if (mSetDlg.IsVisible)
                            mSetDlg.Visibility = Visibility.Hidden;
                    }

                    if (mGeomDlg != null)
                    {
                        if (mGeomDlg.IsVisible)
                            mGeomDlg.Close();
                    }
                    if (mFillGeomDlg != null)
                    {
                        if (mFillGeomDlg.IsVisible)
                        {
                            mFillGeomDlg.Close();
                        }
                    }

                    if (mPenParamDlg != null)
                    {
                        if (mPenParamDlg.IsVisible)
                        {
                            mPenParamDlg.Close();
                        }
                    }

                    if (mZoomDlg != null)
                    {
                        if (mZoomDlg.IsVisible)
                        {
                            mZoomDlg.Close();
                        }
                    }

                    if (mWordsDlg != null)
                    {
                        if (mWordsDlg.IsVisible)
                        {
                            mWordsDlg.Close();
                        }
                    }

                }
                if (dlgDame == "WordsDlg")
                {
                    if (mLineTypeDlg != null)
                    {
                        if (mLineTypeDlg.IsVisible)
                            mLineTypeDlg.Close();
                    }

                    if (mLineWidthDlg != null)
                    {
                        if (mLineWidthDlg.IsVisible)
                            mLineWidthDlg.Close();
                    }

                    if (mColorDlg != null)
                    {
                        if (mColorDlg.IsVisible)
                            mColorDlg.Close();
                    }

                    if (mTransDlg != null)
                    {
                        if (mTransDlg.IsVisible)
                            mTransDlg.Close();
                    }

                    if (mSetDlg != null)
                    {
                        if (mSetDlg.IsVisible)
                            mSetDlg.Visibility = Visibility.Hidden;
                    }

                    if (mGeomDlg != null)
                    {
                        if (mGeomDlg.IsVisible)
                            mGeomDlg.Close();
                    }
                    if (mFillGeomDlg != null)
                    {
                        if (mFillGeomDlg.IsVisible)
                        {
                            mFillGeomDlg.Close();
                        }
                    }

                    if (mPenParamDlg != null)
                    {
                        if (mPenParamDlg.IsVisible)
                        {
                            mPenParamDlg.Close();
                        }
                    }

                    if (mZoomDlg != null)
                    {
                        if (mZoomDlg.IsVisible)
                        {
                            mZoomDlg.Close();
                        }
                    }

                    if (mEraserDlg != null)
                    {
                        if (mEraserDlg.IsVisible)
                        {
                            mEraserDlg.Close();
                        }
                    }
                }
            }
            catch (Exception)
            {
               
            }
        }

        //根据绘制工具变换InkContent的鼠标状态
        public void SetInkContentCursor()
        {
            // Sets inkContent's cursor for the current tool from cursor resources of the
            // application. The diamond tools reuse the rectangle cursor, and any tool with no test
            // here keeps the previous cursor.
            if (global.pPaintType == global.PaintType.ptTouch)
            {
                inkContent.Cursor = System.Windows.Input.Cursors.Arrow;
            }
            if(global.pPaintType == global.PaintType.ptWords)
            { 
                 inkContent.Cursor = System.Windows.Input.Cursors.Cross;
            }
            if (global.pPaintType == global.PaintType.ptArbitraryL)
            {

                StreamResourceInfo pCursorInfo =
                    Application.GetResourceStream(new Uri("Images/freeline.cur", UriKind.Relative));
                inkContent.Cursor = new System.Windows.Input.Cursor(pCursorInfo.Stream);

            }
            if (global.pPaintType == global.PaintType.ptArrowL)
            {

                StreamResourceInfo pCursorInfo =
                    Application.GetResourceStream(new Uri("Images/Arrow.cur", UriKind.Relative));
                inkContent.Cursor = new System.Windows.Input.Cursor(pCursorInfo.Stream);

            }
            if (global.pPaintType == global.PaintType.ptDottedL)
            {

                StreamResourceInfo pCursorInfo =
                    Application.GetResourceStream(new Uri("Images/dash.cur", UriKind.Relative));
                inkContent.Cursor = new System.Windows.Input.Cursor(pCursorInfo.Stream);

            }
            if (global.pPaintType == global.PaintType.ptStraightL)
            {

                StreamResourceInfo pCursorInfo =
                    Application.GetResourceStream(new Uri("Images/line.cur", UriKind.Relative));
                inkContent.Cursor = new System.Windows.Input.Cursor(pCursorInfo.Stream);

            }
            if (global.pPaintType == global.PaintType.ptCircular || global.pPaintType == global.PaintType.ptFillCircular)
            {

                StreamResourceInfo pCursorInfo =
                    Application.GetResourceStream(new Uri("Images/circul.cur", UriKind.Relative));
                inkContent.Cursor = new System.Windows.Input.Cursor(pCursorInfo.Stream);

            }
            if (global.pPaintType == global.PaintType.ptRectangle || global.pPaintType == global.PaintType.ptFillRectangle)
            {

                StreamResourceInfo pCursorInfo =
                    Application.GetResourceStream(new Uri("Images/rectangle.cur", UriKind.Relative));
                inkContent.Cursor = new System.Windows.Input.Cursor(pCursorInfo.Stream);

            }
            if (global.pPaintType == global.PaintType.ptTriangle || global.pPaintType == global.PaintType.ptFillTriangle)
            {

                StreamResourceInfo pCursorInfo =
                    Application.GetResourceStream(new Uri("Images/triangle.cur", UriKind.Relative));
                inkContent.Cursor = new System.Windows.Input.Cursor(pCursorInfo.Stream);

            }
            if (global.pPaintType == global.PaintType.ptDiamond || global.pPaintType == global.PaintType.ptFillDiamond)
            {

                StreamResourceInfo pCursorInfo =
                    Application.GetResourceStream(new Uri("Images/rectangle.cur", UriKind.Relative));
                inkContent.Cursor = new System.Windows.Input.Cursor(pCursorInfo.Stream);

            }
            if (global.pPaintType == global.PaintType.ptFlashL)
            {

                StreamResourceInfo pCursorInfo =
                    Application.GetResourceStream(new Uri("Images/flash.cur", UriKind.Relative));
                inkContent.Cursor = new System.Windows.Input.Cursor(pCursorInfo.Stream);

            }
           

            if (global.pPaintType == global.PaintType.ptEraser)
            {
                // The eraser cursor is a bitmap sized to the eraser; only widths 8, 12, 16, 20 and
                // 28 have one, and any other width keeps the current cursor.
                if (global.PaintEraserObj.mLineWidth == 8)
                {
                    StreamResourceInfo pCursorInfo =
                    Application.GetResourceStream(new Uri("Images/eraser_8.png", UriKind.Relative));
                    System.Drawing.Image pImage = System.Drawing.Image.FromStream(pCursorInfo.Stream);
                    inkContent.Cursor = BitmapCursor.CreateBmpCursor( (System.Drawing.Bitmap)pImage );
                }
                if (global.PaintEraserObj.mLineWidth == 12)
                {
                    StreamResourceInfo pCursorInfo =
                    Application.GetResourceStream(new Uri("Images/eraser_12.png", UriKind.Relative));
                    System.Drawing.Image pImage = System.Drawing.Image.FromStream(pCursorInfo.Stream);
                    inkContent.Cursor = BitmapCursor.CreateBmpCursor((System.Drawing.Bitmap)pImage);
                }
                if (global.PaintEraserObj.mLineWidth == 16)
                {
                    StreamResourceInfo pCursorInfo =
                    Application.GetResourceStream(new Uri("Images/eraser_16.png", UriKind.Relative));
                    System.Drawing.Image pImage = System.Drawing.Image.FromStream(pCursorInfo.Stream);
                    inkContent.Cursor = BitmapCursor.CreateBmpCursor((System.Drawing.Bitmap)pImage);
                }
                if (global.PaintEraserObj.mLineWidth == 20)
                {
                    StreamResourceInfo pCursorInfo =
                    Application.GetResourceStream(new Uri("Images/eraser_20.png", UriKind.Relative));
                    System.Drawing.Image pImage = System.Drawing.Image.FromStream(pCursorInfo.Stream);
                    inkContent.Cursor = BitmapCursor.CreateBmpCursor((System.Drawing.Bitmap)pImage);
                }
                if (global.PaintEraserObj.mLineWidth == 28)
                {
                    StreamResourceInfo pCursorInfo =
                    Application.GetResourceStream(new Uri("Images/eraser_28.png", UriKind.Relative));
                    System.Drawing.Image pImage = System.Drawing.Image.FromStream(pCursorInfo.Stream);
                    inkContent.Cursor = BitmapCursor.CreateBmpCursor((System.Drawing.Bitmap)pImage);
                }

            }
        }

        //根据绘制工具变换底部工具栏的显示状态
        public void UpdatePaintToolsUI()
        {
            // Highlights the toolbar button of the current tool with a 1-unit border and a
            // DeepSkyBlue background and clears the other five buttons. A tool in none of the
            // groups leaves the buttons as they were.
            if (global.pPaintType == global.PaintType.ptTouch && mBottomToolDlg != null)
            {
                mBottomToolDlg.BtMove.BorderThickness = new Thickness(1, 1, 1, 1);
                mBottomToolDlg.BtMove.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                
                mBottomToolDlg.BtPen.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtPen.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtLFlash.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtLFlash.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtShape.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtShape.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtEraser.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtEraser.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtWord.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtWord.Background = System.Windows.Media.Brushes.Transparent;
               
            }


            // Every straight or freehand pen type shares the pen button.
            if (global.pPaintType == global.PaintType.ptArbitraryL ||
                global.pPaintType == global.PaintType.ptArrowL ||
                global.pPaintType == global.PaintType.ptDottedL ||
                global.pPaintType == global.PaintType.ptStraightL)
            {
                mBottomToolDlg.BtMove.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtMove.Background = System.Windows.Media.Brushes.Transparent;
               
                mBottomToolDlg.BtPen.BorderThickness = new Thickness(1, 1, 1, 1);
                mBottomToolDlg.BtPen.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                mBottomToolDlg.BtLFlash.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtLFlash.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtShape.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtShape.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtEraser.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtEraser.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtWord.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtWord.Background = System.Windows.Media.Brushes.Transparent;
            }
            // Outline and filled shapes share the shape button.
            if (global.pPaintType == global.PaintType.ptRectangle ||
                global.pPaintType == global.PaintType.ptTriangle ||
                global.pPaintType == global.PaintType.ptCircular ||
                global.pPaintType == global.PaintType.ptDiamond ||
                global.pPaintType == global.PaintType.ptFillRectangle ||
                global.pPaintType == global.PaintType.ptFillTriangle ||
                global.pPaintType == global.PaintType.ptFillCircular ||
                global.pPaintType == global.PaintType.ptFillDiamond)
            {
                mBottomToolDlg.BtMove.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtMove.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtPen.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtPen.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtLFlash.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtLFlash.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtShape.BorderThickness = new Thickness(1, 1, 1, 1);
                mBottomToolDlg.BtShape.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                mBottomToolDlg.BtEraser.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtEraser.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtWord.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtWord.Background = System.Windows.Media.Brushes.Transparent;
            }
            if (global.pPaintType == global.PaintType.ptEraser)
            {
                mBottomToolDlg.BtMove.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtMove.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtPen.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtPen.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtLFlash.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtLFlash.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtShape.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtShape.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtEraser.BorderThickness = new Thickness(1, 1, 1, 1);
                mBottomToolDlg.BtEraser.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                mBottomToolDlg.BtWord.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtWord.Background = System.Windows.Media.Brushes.Transparent;

            }
            if (global.pPaintType == global.PaintType.ptFlashL)
            {
                mBottomToolDlg.BtMove.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtMove.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtPen.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtPen.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtLFlash.BorderThickness = new Thickness(1, 1, 1, 1);
                mBottomToolDlg.BtLFlash.Background = System.Windows.Media.Brushes.DeepSkyBlue;
                mBottomToolDlg.BtShape.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtShape.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtEraser.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtEraser.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtWord.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtWord.Background = System.Windows.Media.Brushes.Transparent;
            }
            if (global.pPaintType == global.PaintType.ptWords)
            {
                mBottomToolDlg.BtMove.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtMove.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtPen.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtPen.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtLFlash.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtLFlash.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtShape.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtShape.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtEraser.BorderThickness = new Thickness(0, 0, 0, 0);
                mBottomToolDlg.BtEraser.Background = System.Windows.Media.Brushes.Transparent;
                mBottomToolDlg.BtWord.BorderThickness = new Thickness(1, 1, 1, 1);
                mBottomToolDlg.BtWord.Background = System.Windows.Media.Brushes.DeepSkyBlue;

            }

        }


        
       

       

        //导出绘制Ink的结果
        public void GetResultImage(string path)
        {
            // Renders inkContent to a PNG at path, replacing any file there, and copies the same
            // image to the clipboard. The output is 1024x768, or 768x1024 when the view is turned
            // 90 or 270 degrees.
            Rect r = new Rect(0, 0, 1024, 768);
            if (global.RotateCount == 0 || global.RotateCount == 2)
            {
                r = new Rect(0, 0, 1024, 768);
            }
            if (global.RotateCount == 1 || global.RotateCount == 3)
            {
                r = new Rect(0, 0, 768, 1024);
            }
           
            Rect clipRect = new Rect();
            clipRect.X = r.X; clipRect.Y = r.Y;
            clipRect.Width = r.Width; clipRect.Height = r.Height;

            RectangleGeometry myRectangleGeometry = new RectangleGeometry();
            myRectangleGeometry.Rect = clipRect;


            // CopyUIElementToClipboard scales the whole element into the rectangle's size; the
            // rectangle's X and Y do not select a region.
            RenderTargetBitmap renderTargetBitmap = CopyUIElementToClipboard(inkContent, clipRect);

            //选择Location
            FileStream mStream = new FileStream(path, FileMode.Create, FileAccess.Write);
            BitmapEncoder encoder = new PngBitmapEncoder();
            encoder.Frames.Add(BitmapFrame.Create(renderTargetBitmap));
            encoder.Save(mStream);
            mStream.Close();

            // The clip is reset to none after export.
            inkContent.Clip = (System.Windows.Media.Geometry)null;
            
        }

        /// <summary>
        /// Draws ui through a VisualBrush, whose default Fill stretch maps the element's bounds
        /// onto width x height, into a 96-dpi bitmap; for example a 1848.9x1040 canvas lands in
        /// 1024x768 with unequal horizontal and vertical factors. The bitmap also replaces the
        /// clipboard contents.
        /// </summary>
        public RenderTargetBitmap CopyUIElementToClipboard(FrameworkElement ui, Rect rect)
        {
            double width = rect.Width;
            double height = rect.Height;
            RenderTargetBitmap rtb = new RenderTargetBitmap(
            (int)width, (int)height,
            96, 96,
            PixelFormats.Default
            );

            DrawingVisual dv = new DrawingVisual();
            using (DrawingContext dc = dv.RenderOpen())
            {
                VisualBrush vb = new VisualBrush(ui);
                dc.DrawRectangle(vb, null, new Rect(new System.Windows.Point(), new System.Windows.Size(width, height)));
            }
            rtb.Render(dv);

            Clipboard.SetImage(rtb);

            return rtb;
        }

        //用于判定线条是否绘制到图片区域内
        private bool dequals(double a, double b)
        {
            // Slope comparison for JudgePointInObject: equal when the difference is under 0.1.
            return Math.Abs(a - b) < 0.1;
        }
        //用于判定线条是否绘制到图片区域内
        private bool dequalsB(double a, double b)
        {
            // The same test with a 0.002 tolerance.
            return Math.Abs(a - b) < 0.002;
        }

        //用于判定是否 纸审或者画笔等是否 Erase 到图片数据。
        private bool JudgePointInObject(global.PaitItemLocations pItem, System.Windows.Point p)
        {
            // Hit test of point p against a recorded item. For the types here X,Y and Width,Height
            // act as opposite corners, not a size, and X <= Width and Y <= Height must hold, or no
            // point passes the box test. Lines hit when p is in the box and on the line's slope
            // within 0.1; shapes hit anywhere in their box; any other type never hits.
            if (pItem.ptype == global.PaintType.ptStraightL ||
                pItem.ptype == global.PaintType.ptDottedL ||
                pItem.ptype == global.PaintType.ptArrowL)
            {
                if (p.X >= pItem.X && p.X <= pItem.Width &&
                    p.Y >= pItem.Y && p.Y <= pItem.Height)
                {
                    if (pItem.Width != pItem.X)
                    {
                        double dTemp1 = pItem.X;
                        double dTemp2 = pItem.Y;
                        double dTemp3 = pItem.Width;
                        double dTemp4 = pItem.Height;

                        // A reversed line runs from (X, Height) to (Width, Y), bottom-left to
                        // top-right on screen, so the endpoints' Y values swap.
                        if (pItem.reverse)
                        {
                            dTemp1 = pItem.X;
                            dTemp2 = pItem.Height;
                            dTemp3 = pItem.Width;
                            dTemp4 = pItem.Y;
                        }

                        // Example, not reversed, X=0 Y=0 Width=100 Height=50: ex = 0.5; p = (40,
                        // 20) gives 0.5 and hits, p = (40, 25) gives 0.625, off by 0.125, and
                        // misses. A point with p.X equal to X divides by zero, and an infinite or
                        // NaN slope never compares equal.
                        double ex = (dTemp4 - dTemp2) / (dTemp3 - dTemp1);
                        double ex1 = (p.Y - dTemp2) / (p.X - dTemp1);
                        if (dequals(ex, ex1))
                        {
                            return true;
                        }
                    }
                    else
                    {
                        // A vertical line (Width == X) hits anywhere inside its box.
                        return true;
                    }

                }

            }
            if (pItem.ptype == global.PaintType.ptTriangle ||
                 pItem.ptype == global.PaintType.ptRectangle ||
                 pItem.ptype == global.PaintType.ptCircular ||
                 pItem.ptype == global.PaintType.ptDiamond ||
                 pItem.ptype == global.PaintType.ptFillTriangle ||
                 pItem.ptype == global.PaintType.ptFillRectangle ||
                 pItem.ptype == global.PaintType.ptFillCircular ||
                 pItem.ptype == global.PaintType.ptFillDiamond)
            {
                if (p.X >= pItem.X && p.X <= pItem.Width &&
                    p.Y >= pItem.Y && p.Y <= pItem.Height)
                {
                    return true;
                }

            }

            return false;
        }

        //完成文本输入
        public void ToFinishInsertWords()
        {
            // Commits the text in WordsTextbox: adds a two-point stroke spanning the text's box
            // and renders the text into global.textBitmapSource. Empty text adds nothing; the box
            // is always cleared and collapsed at the end.
            if (WordsTextbox.Text != "")
            {
                global.WordsContent = WordsTextbox.Text;
                // FormattedText measures the text at the chosen size in the same typeface the
                // bitmap uses; only its Width and Height are used, to size the stroke box.
                FormattedText formattedText = new FormattedText(global.WordsContent, System.Globalization.CultureInfo.GetCultureInfo(""), System.Windows.FlowDirection.LeftToRight, new Typeface("Microsoft YaHei"), (double)(global.PaintWordsObj.mLineWidth), global.PaintWordsObj.mColor);
                StylusPoint p = new StylusPoint();
                StylusPointCollection sc = new StylusPointCollection();
                // The first corner is one unit past the click, moved so the text still starts at
                // the click when the view is turned: RotateCount 1 shifts it up by 1.05 x the text
                // width, 2 up and left by 1.05 x height and width, 3 left by 1.05 x height.
                sp.X = WordsPosition.X+1;
                sp.Y = WordsPosition.Y+1;


                if (global.RotateCount == 1)
                {
                    sp.X = WordsPosition.X + 1;
                    sp.Y = WordsPosition.Y + 1 - formattedText.Width*1.05;
                }
                if (global.RotateCount == 2)
                {
                    sp.X = WordsPosition.X + 1 - formattedText.Width*1.05;
                    sp.Y = WordsPosition.Y + 1 - formattedText.Height*1.05;
                }
                if (global.RotateCount == 3)
                {
                    sp.X = WordsPosition.X + 1 - formattedText.Height*1.05;
                    sp.Y = WordsPosition.Y + 1;
                }

                sc.Add(sp);

                // Second corner: width and height swap when the view is turned 90 or 270 degrees.
                // Example, RotateCount 0, click (100, 50), text 120x30: corners (101, 51) and
                // (221, 81).
                if (global.RotateCount == 0 || global.RotateCount == 2)
                {
                    p.X = sp.X + formattedText.Width;
                    p.Y = sp.Y + formattedText.Height;
                }
                if (global.RotateCount == 1 || global.RotateCount == 3)
                {
                    p.X = sp.X + formattedText.Height;
                    p.Y = sp.Y + formattedText.Width;
                }
               
                sc.Add(p);

                newStroke = new MyStroke(sc, inkContent.DefaultDrawingAttributes);


                //添加生成的水平旋转90度的文字Ink图
                int tempSize = 80;
                // The raster font size is 80, or 60 when the chosen size is below 60, and does not
                // otherwise follow the chosen size. Example: size 24 renders at 60, size 72 at 80.
                if (global.PaintWordsObj.mLineWidth < 60)
                {
                    tempSize = 60;
                }
                System.Drawing.Font fontToDraw = new System.Drawing.Font("Microsoft YaHei", tempSize);
               
                //create dummy bitmap just to run measurestring function
                System.Drawing.Bitmap dummyBmp = new System.Drawing.Bitmap(2, 2);//width, height

                // The 2x2 bitmap exists only to obtain a Graphics for MeasureString; the final
                // bitmap is sized from that measurement, truncated to whole pixels.
                System.Drawing.Graphics bmpGraphics1 = System.Drawing.Graphics.FromImage(dummyBmp);
                //measure string.
                System.Drawing.SizeF sizeOfText = bmpGraphics1.MeasureString(global.WordsContent, fontToDraw);

                bmpGraphics1.Dispose();
                dummyBmp.Dispose();

                //create a bitmap from the string width n height using the sizeOfTheString that we calculated above.
                System.Drawing.Bitmap finalBitmap = new System.Drawing.Bitmap((int)sizeOfText.Width, (int)sizeOfText.Height);
                System.Drawing.Graphics bmpGraphics = System.Drawing.Graphics.FromImage(finalBitmap);
               
                // The GDI+ brush copies the chosen colour, alpha included, and the bitmap is
                // cleared to transparent before drawing so only the glyphs are opaque.
                bmpGraphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality;

                //select font color accordingly
                System.Drawing.SolidBrush brush1 = new System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(global.PaintWordsObj.mColor.Color.A, global.PaintWordsObj.mColor.Color.R, global.PaintWordsObj.mColor.Color.G, global.PaintWordsObj.mColor.Color.B));
                //clear the drawn bmp
                bmpGraphics.Clear(System.Drawing.Color.Transparent);
                //draw the text
                bmpGraphics.DrawString(global.WordsContent, fontToDraw, brush1, 0, 0);

                bmpGraphics.Dispose();
                fontToDraw.Dispose();

                // The text bitmap is turned 360 - 90 x RotateCount degrees clockwise (270, 180,
                // 90), the opposite of the view's rotation.
                if (global.RotateCount == 1)
                {
                    finalBitmap.RotateFlip(System.Drawing.RotateFlipType.Rotate270FlipNone);
                }
                else if (global.RotateCount == 2)
                {
                    finalBitmap.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone);
                }
                else if (global.RotateCount == 3)
                {
                    finalBitmap.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone);
                }
              
                // The BitmapSource is built and frozen before the GDI handle and the bitmap are
                // released, and it is stored before the stroke is added to inkContent.
                IntPtr hbitmap = finalBitmap.GetHbitmap();
                global.textBitmapSource = System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(hbitmap, IntPtr.Zero, System.Windows.Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions());
               
                global.textBitmapSource.Freeze();
                DeleteObject(hbitmap);
                finalBitmap.Dispose();

                inkContent.Strokes.Add(newStroke);

            }
           
            WordsTextbox.Text = "";
            WordsTextbox.Visibility = Visibility.Collapsed;
        }

        //鼠标点击移动视频画面 或者 触摸移动视频画面
        //缩放处理在 MainWindow_MouseWheel
        private void image1_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {

        }
        private void image1_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {

    

        }
        private void image1_MouseMove(object sender, System.Windows.Input.MouseEventArgs e)
        {

        }

        

        /// <summary>
        /// Starts a mouse action. In move mode only isMousedown and StartPosition matter, for
        /// panning. In drawing mode each shape tool prepares global.pubPaintPen or
        /// global.pubPaintbRrush from its settings and adds a MyStroke with two identical points at
        /// the press, which inkContent_MouseMove then stretches. Positions come from image1 while
        /// strokes go to inkContent; SetUiSize and every transform change give both the same
        /// rectangle and transform.
        /// </summary>
        private void inkContent_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            try
            {
                isMousedown = true;
                StartPosition = e.GetPosition(inkContent);
                if (global.isDrawing)
                {
                    switch (global.pPaintType)
                    {
                        #region MyStraightLine
                        case global.PaintType.ptStraightL:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = System.Windows.Input.Mouse.GetPosition(image1);
                                // PenType picks one of three presets A, B, C for the line tools;
                                // any other value keeps the pen from the previous press, and the
                                // caps are then set on that pen.
                                if (global.PenType == 0)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintStraightLObjA.mColor, global.PaintStraightLObjA.mLineWidth);
                                }
                                else if (global.PenType == 1)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintStraightLObjB.mColor, global.PaintStraightLObjB.mLineWidth);
                                }
                                else if (global.PenType == 2)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintStraightLObjC.mColor, global.PaintStraightLObjC.mLineWidth);
                                }
                                global.pubPaintPen.StartLineCap = System.Windows.Media.PenLineCap.Round;
                                global.pubPaintPen.EndLineCap = System.Windows.Media.PenLineCap.Round;

                                StylusPointCollection spc = new StylusPointCollection();
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);
                                // Two identical points make a valid stroke from the first moment;
                                // the second point is the one that moves replace.
                                spc.Add(sp);
                                newStroke = new MyStroke(spc, inkContent.DefaultDrawingAttributes);
                                inkContent.Strokes.Add(newStroke);

                                // LocationRect keeps the press point as the fixed corner for the
                                // moves that follow.
                                LocationRect.X = pPoint.X;
                                LocationRect.Y = pPoint.Y;
                            }
                            break;
                        #endregion

                        #region MyDottedLine
                        case global.PaintType.ptDottedL:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = System.Windows.Input.Mouse.GetPosition(image1);

                                if (global.PenType == 0)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintDottedLObjA.mColor, global.PaintDottedLObjA.mLineWidth);
                                }
                                else if (global.PenType == 1)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintDottedLObjB.mColor, global.PaintDottedLObjB.mLineWidth);
                                }
                                else if (global.PenType == 2)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintDottedLObjC.mColor, global.PaintDottedLObjC.mLineWidth);
                                }
                                // Only the dotted line gets a dash style; the other line pens are
                                // created new on each press and so have none.
                                global.pubPaintPen.DashStyle = System.Windows.Media.DashStyles.Dot;
                                global.pubPaintPen.StartLineCap = System.Windows.Media.PenLineCap.Round;
                                global.pubPaintPen.EndLineCap = System.Windows.Media.PenLineCap.Round;

                                StylusPointCollection spc = new StylusPointCollection();
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);
                                spc.Add(sp);
                                newStroke = new MyStroke(spc, inkContent.DefaultDrawingAttributes);
                                inkContent.Strokes.Add(newStroke);

                                LocationRect.X = pPoint.X;
                                LocationRect.Y = pPoint.Y;
                            }
                            break;
                        #endregion

                        #region MyArrowLine
                        case global.PaintType.ptArrowL:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = System.Windows.Input.Mouse.GetPosition(image1);

                                if (global.PenType == 0)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintArrowLObjA.mColor, global.PaintArrowLObjA.mLineWidth);
                                }
                                else if (global.PenType == 1)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintArrowLObjB.mColor, global.PaintArrowLObjB.mLineWidth);
                                }
                                else if (global.PenType == 2)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintArrowLObjC.mColor, global.PaintArrowLObjC.mLineWidth);
                                }
                                global.pubPaintPen.StartLineCap = System.Windows.Media.PenLineCap.Round;
                                global.pubPaintPen.EndLineCap = System.Windows.Media.PenLineCap.Round;

                                StylusPointCollection spc = new StylusPointCollection();
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);
                                spc.Add(sp);
                                newStroke = new MyStroke(spc, inkContent.DefaultDrawingAttributes);
                                inkContent.Strokes.Add(newStroke);


                                LocationRect.X = pPoint.X;
                                LocationRect.Y = pPoint.Y;

                            }
                            break;
                        #endregion

                        #region MyRectangle
                        case global.PaintType.ptRectangle:
                        case global.PaintType.ptFillRectangle:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = System.Windows.Input.Mouse.GetPosition(image1);


                                // Outline shapes use a pen; filled shapes use a brush from the
                                // fill settings, and the pen from an earlier press is left as it
                                // was.
                                if (global.pPaintType == global.PaintType.ptRectangle)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintRectObj.mColor, global.PaintRectObj.mLineWidth);
                                }
                                else if (global.pPaintType == global.PaintType.ptFillRectangle)
                                {
                                    global.pubPaintbRrush = new SolidColorBrush(global.PaintFillRectObj.mColor.Color);
                                }


                                StylusPointCollection spc = new StylusPointCollection();
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);
                                spc.Add(sp);
                                newStroke = new MyStroke(spc, inkContent.DefaultDrawingAttributes);
                                inkContent.Strokes.Add(newStroke);


                                LocationRect.X = pPoint.X;
                                LocationRect.Y = pPoint.Y;

                            }
                            break;
                        #endregion

                        #region MyCircle
                        case global.PaintType.ptCircular:
                        case global.PaintType.ptFillCircular:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = System.Windows.Input.Mouse.GetPosition(image1);

                                if (global.pPaintType == global.PaintType.ptCircular)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintCirlObj.mColor, global.PaintCirlObj.mLineWidth);
                                }
                                else if (global.pPaintType == global.PaintType.ptFillCircular)
                                {
                                    global.pubPaintbRrush = new SolidColorBrush(global.PaintFillCirlObj.mColor.Color);
                                }

                                StylusPointCollection spc = new StylusPointCollection();
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);
                                spc.Add(sp);
                                newStroke = new MyStroke(spc, inkContent.DefaultDrawingAttributes);
                                inkContent.Strokes.Add(newStroke);

                                LocationRect.X = pPoint.X;
                                LocationRect.Y = pPoint.Y;

                            }
                            break;
                        #endregion

                        #region MyTriangleShape
                        case global.PaintType.ptTriangle:
                        case global.PaintType.ptFillTriangle:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = System.Windows.Input.Mouse.GetPosition(image1);


                                if (global.pPaintType == global.PaintType.ptTriangle)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintTriaObj.mColor, global.PaintTriaObj.mLineWidth);
                                }
                                else if (global.pPaintType == global.PaintType.ptFillTriangle)
                                {
                                    global.pubPaintbRrush = new SolidColorBrush(global.PaintFillTriaObj.mColor.Color);
                                }

                                StylusPointCollection spc = new StylusPointCollection();
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);
                                spc.Add(sp);
                                newStroke = new MyStroke(spc, inkContent.DefaultDrawingAttributes);
                                inkContent.Strokes.Add(newStroke);


                                LocationRect.X = pPoint.X;
                                LocationRect.Y = pPoint.Y;

                            }
                            break;
                        #endregion

                        #region MyDiamondShape
                        case global.PaintType.ptDiamond:
                        case global.PaintType.ptFillDiamond:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = System.Windows.Input.Mouse.GetPosition(image1);


                                if (global.pPaintType == global.PaintType.ptDiamond)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintDiamondObj.mColor, global.PaintDiamondObj.mLineWidth);
                                    global.pubPaintPen.StartLineCap = System.Windows.Media.PenLineCap.Round;
                                    global.pubPaintPen.EndLineCap = System.Windows.Media.PenLineCap.Round;
                                }
                                else if (global.pPaintType == global.PaintType.ptFillDiamond)
                                {
                                    global.pubPaintbRrush = new SolidColorBrush(global.PaintFillDiamondObj.mColor.Color);
                                }


                                StylusPointCollection spc = new StylusPointCollection();
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);
                                spc.Add(sp);
                                newStroke = new MyStroke(spc, inkContent.DefaultDrawingAttributes);
                                inkContent.Strokes.Add(newStroke);


                                LocationRect.X = pPoint.X;
                                LocationRect.Y = pPoint.Y;

                            }
                            break;
                        #endregion

                        default:
                            break;
                    }

                    // A pending paint record, queued when a flash-line press ended, means the last
                    // stroke in the collection is removed as the next press begins, and the record
                    // list is emptied. An empty stroke collection makes RemoveAt throw, and the
                    // catch below then also skips the dialog closing.
                    if (global.PaitRecordObjLi.Count > 0)
                    {
                        inkContent.Strokes.RemoveAt(inkContent.Strokes.Count - 1);
                        global.PaitRecordObjLi.RemoveAt(global.PaitRecordObjLi.Count - 1);
                        global.PaitRecordObjLi.Clear();
                    }



                    // Text tool: the first click shows WordsTextbox at the click, with the chosen
                    // size multiplied by the current zoom factor as its font size; a click while
                    // it is visible commits the text instead.
                    if (global.pPaintType == global.PaintType.ptWords)
                    {
                        if (WordsTextbox.Visibility == Visibility.Collapsed)
                        {
                            var transformGroup = image1.RenderTransform as TransformGroup;
                            TransformGroup tempTg = transformGroup.CloneCurrentValue();
                            var scale = tempTg.Children[1] as ScaleTransform;


                            WordsTextbox.Text = "";
                            WordsTextbox.FontSize = global.PaintWordsObj.mLineWidth * scale.ScaleX;
                            WordsPosition = e.GetPosition(inkContent);
                            WordsTextbox.SetValue(Canvas.LeftProperty, e.GetPosition(CamCanvas).X);
                            WordsTextbox.SetValue(Canvas.TopProperty, e.GetPosition(CamCanvas).Y);
                            WordsTextbox.Visibility = Visibility.Visible;
                            WordsTextbox.Focus();
                        }
                        else
                        {
                            ToFinishInsertWords();
                        }

                    }


                }

                // Calling DialogClose with each name in turn closes every tool dialog: each call
                // closes all but the named one, and a later call closes that one. SetDlg ends up
                // hidden rather than closed.
                DialogClose("GeomDlg");
                DialogClose("FillGeomDlg");
                DialogClose("TransDlg");
                DialogClose("LineTypeDlg");
                DialogClose("LineWidthDlg");
                DialogClose("ColorDlg");
                DialogClose("SetDlg");
                DialogClose("EraserDlg");
                DialogClose("PenParamDlg");
                DialogClose("RotateDlg");
                DialogClose("ZoomDlg");
                DialogClose("WordsDlg");
            }
            catch (Exception)
            {
                
            }
            
        }
        /// <summary>
        /// Ends a mouse action. In flash-line mode a record is queued, so the stroke just drawn is
        /// removed when the next press starts; ClearMemory runs on every release.
        /// </summary>
        private void inkContent_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            try
            {
                global.ClearMemory();
                if (global.isDrawing && isMousedown && global.pPaintType == global.PaintType.ptFlashL)
                {
                    global.PaitRecordObj pr = new global.PaitRecordObj();
                    pr.inktype = 2;
                    global.PaitRecordObjLi.Add(pr);
                }
                isMousedown = false;
            }
            catch (Exception)
            {
            }
        }
        
        /// <summary>
        /// Move mode pans by the pointer's offset, read relative to image1, from the press point
        /// read relative to inkContent; the two layers share placement and transform. Because the
        /// layers move with the translation, the grab point returns under the pointer: pressing at
        /// local (100, 100) and moving 5 right reads (105, 100), adds 5 to the translation, and the
        /// next read is (100, 100) again.
        /// </summary>
        private void inkContent_MouseMove(object sender, System.Windows.Input.MouseEventArgs e)
        {
            try
            {
                if (e.LeftButton == MouseButtonState.Pressed) //the mouse button is down  
                {
                    if (!global.isDrawing)
                    {
                        if (isMousedown)
                        {
                            EndPosition = e.GetPosition(image1);
                            double dx = EndPosition.X - StartPosition.X;
                            double dy = EndPosition.Y - StartPosition.Y;


                            var transformGroup = image1.RenderTransform as TransformGroup;
                            TransformGroup tempTg = transformGroup.CloneCurrentValue();
                            if (tempTg != null)
                            {
                                var translate = tempTg.Children[0] as TranslateTransform;
                                translate.X += dx;
                                translate.Y += dy;
                            }

                            inkContent.RenderTransform = tempTg;
                            image1.RenderTransform = tempTg;
                        }
                    }

                    
                }

                // Drawing mode: each move rebuilds the stroke from the fixed corner in
                // LocationRect and the current pointer, so the shape follows the pointer. Nothing
                // is drawn while two fingers are down.
                if (e.LeftButton == MouseButtonState.Pressed && global.isDrawing && isMousedown && !isMultipointTouch)
                {
                    switch (global.pPaintType)
                    {
                        #region MyStraightLine

                        case global.PaintType.ptStraightL:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = System.Windows.Input.Mouse.GetPosition(image1);

                                StylusPointCollection spc = new StylusPointCollection();
                                spc.Add(new StylusPoint(LocationRect.X, LocationRect.Y));
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);

                                // Assigning StylusPoints redraws the same stroke in place; it
                                // keeps its position in the collection.
                                newStroke.StylusPoints = spc;
                            }
                            break;
                        #endregion

                        #region MyDottedLine
                        case global.PaintType.ptDottedL:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = System.Windows.Input.Mouse.GetPosition(image1);

                                StylusPointCollection spc = new StylusPointCollection();
                                spc.Add(new StylusPoint(LocationRect.X, LocationRect.Y));
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);

                                newStroke.StylusPoints = spc;
                            }
                            break;
                        #endregion

                        #region MyArrowLine
                        case global.PaintType.ptArrowL:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = System.Windows.Input.Mouse.GetPosition(image1);


                                StylusPointCollection spc = new StylusPointCollection();
                                spc.Add(new StylusPoint(LocationRect.X, LocationRect.Y));
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);

                                newStroke.StylusPoints = spc;
                            }
                            break;
                        #endregion

                        #region MyRectangle
                        case global.PaintType.ptRectangle:
                        case global.PaintType.ptFillRectangle:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = System.Windows.Input.Mouse.GetPosition(image1);

                                StylusPointCollection spc = new StylusPointCollection();
                                spc.Add(new StylusPoint(LocationRect.X, LocationRect.Y));
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);


                                newStroke.StylusPoints = spc;
                            }
                            break;
                        #endregion

                        #region MyCircle
                        case global.PaintType.ptCircular:
                        case global.PaintType.ptFillCircular:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = System.Windows.Input.Mouse.GetPosition(image1);

                                StylusPointCollection spc = new StylusPointCollection();
                                spc.Add(new StylusPoint(LocationRect.X, LocationRect.Y));
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);


                                newStroke.StylusPoints = spc;
                            }
                            break;
                        #endregion


                        #region MyTriangleShape
                        case global.PaintType.ptTriangle:
                        case global.PaintType.ptFillTriangle:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = System.Windows.Input.Mouse.GetPosition(image1);

                                StylusPointCollection spc = new StylusPointCollection();
                                spc.Add(new StylusPoint(LocationRect.X, LocationRect.Y));
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);


                                newStroke.StylusPoints = spc;
                            }
                            break;
                        #endregion


                        #region MyDiamondShape
                        case global.PaintType.ptDiamond:
                        case global.PaintType.ptFillDiamond:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = System.Windows.Input.Mouse.GetPosition(image1);

                                StylusPointCollection spc = new StylusPointCollection();
                                spc.Add(new StylusPoint(LocationRect.X, LocationRect.Y));
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);


                                newStroke.StylusPoints = spc;
                            }
                            break;
                        #endregion


                        default:
                            break;
                    }
                    
                }
            }
            catch (Exception)
            {
            }
        }

        #region 隐藏窗口显示控件

        /// <summary>
        /// A press anywhere on the window closes the tool dialogs through the same chain of
        /// DialogClose calls with seven names; the first call already closes the pen, zoom, eraser
        /// and words dialogs.
        /// </summary>
        private void Window_MouseDown(object sender, MouseButtonEventArgs e)
        {
            DialogClose("GeomDlg");
            DialogClose("FillGeomDlg");
            DialogClose("TransDlg");
            DialogClose("LineTypeDlg");
            DialogClose("LineWidthDlg");
            DialogClose("ColorDlg");
            DialogClose("SetDlg");
        }

        #endregion

        #region 视频放大缩小功能

        /// <summary>
        /// Only the wheel's direction matters: a positive Delta zooms with ZoomVideo(0), a zero or
        /// negative one with ZoomVideo(1); dividing by 10000 does not change the sign. Nothing
        /// happens when neither a camera nor an image is shown.
        /// </summary>
        private void inkContent_MouseWheel(object sender, System.Windows.Input.MouseWheelEventArgs e)
        {
            if (!global.isOpenCameraA && !global.isImageMode)
            {
                return;
            }
            double tempScale = e.Delta;
            tempScale = tempScale / 10000;

            if (tempScale > 0.0)
            {
                mBottomToolDlg.CloseSecondDialog();
                mBottomToolDlg.ZoomVideo(0);

            }
            else
            {
                mBottomToolDlg.CloseSecondDialog();
                mBottomToolDlg.ZoomVideo(1);
            }
            // An open text box takes the new zoom into its font size, read from the transform
            // after ZoomVideo has run.
            if (WordsTextbox.Visibility == Visibility.Visible)
            {

                var transformGroup = image1.RenderTransform as TransformGroup;
                TransformGroup tempTg = transformGroup.CloneCurrentValue();
                var scale = tempTg.Children[1] as ScaleTransform;

                WordsTextbox.FontSize = global.PaintWordsObj.mLineWidth * scale.ScaleX;
            }



        }

        

        private void CamCanvas_MouseWheel(object sender, System.Windows.Input.MouseWheelEventArgs e)
        {
            // A wheel turn over the canvas outside the ink layer is handled the same way.
            inkContent_MouseWheel(sender, e);
        }

        #endregion

       

       

          
        //数据处理
        private void inkContent_TouchDown(object sender, System.Windows.Input.TouchEventArgs e)
        {
            // Every finger is recorded in the three parallel lists before anything else, so
            // TouchUp and TouchMove can find it by device Id.
            try
            {

                pStylusDeviceLi.Add(e.TouchDevice);
                d_touchPointLi.Add(e.GetTouchPoint(inkContent));
                m_touchPointLi.Add(e.GetTouchPoint(inkContent));

                // A second finger switches to a gesture: the cursor is hidden, mouse capture is
                // released, and a freehand or flash stroke smaller than 60x60 left by the first
                // finger is removed so the gesture leaves no mark.
                if (pStylusDeviceLi.Count > 1)
                {
                    global.WriteMessage(">>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>pStylusDeviceLi.Count > 1");
                    isMultipointTouch = true;
                    inkContent.Cursor = System.Windows.Input.Cursors.None;
                    inkContent.ReleaseMouseCapture();

                    //第一个接触点是画了条线的情况
                    //也可能是第一个画点
                    //需要删除已经画出来的那条线
                    //让多点触控优先级高于画线

                    if (global.pPaintType == global.PaintType.ptArbitraryL || global.pPaintType == global.PaintType.ptFlashL)
                    {
                        if (inkContent.Strokes.Count > 0)
                        {
                            var bounds = inkContent.Strokes[inkContent.Strokes.Count - 1].GetBounds();
                            if (bounds.Width < 60 && bounds.Height < 60)
                            {
                                inkContent.Strokes.RemoveAt(inkContent.Strokes.Count - 1);
                            }
                        }
                    }
                    return;
                }


                // Single finger: the same shape setup as the mouse press, with positions taken
                // from the touch point relative to image1.
                tpMousedown = true;
                tpStartPosition = e.GetTouchPoint(inkContent);

                if (global.isDrawing && pStylusDeviceLi.Count <= 1)
                {
                    switch (global.pPaintType)
                    {


                        #region MyStraightLine
                        case global.PaintType.ptStraightL:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = e.GetTouchPoint(image1).Position;
                                if (global.PenType == 0)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintStraightLObjA.mColor, global.PaintStraightLObjA.mLineWidth);
                                }
                                else if (global.PenType == 1)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintStraightLObjB.mColor, global.PaintStraightLObjB.mLineWidth);
                                }
                                else if (global.PenType == 2)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintStraightLObjC.mColor, global.PaintStraightLObjC.mLineWidth);
                                }
                                global.pubPaintPen.StartLineCap = System.Windows.Media.PenLineCap.Round;
                                global.pubPaintPen.EndLineCap = System.Windows.Media.PenLineCap.Round;

                                StylusPointCollection spc = new StylusPointCollection();
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);
                                spc.Add(sp);
                                newStroke = new MyStroke(spc, inkContent.DefaultDrawingAttributes);
                                inkContent.Strokes.Add(newStroke);

                                LocationRect.X = pPoint.X;
                                LocationRect.Y = pPoint.Y;

                            }
                            break;
                        #endregion

                        #region MyDottedLine
                        case global.PaintType.ptDottedL:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = e.GetTouchPoint(image1).Position;

                                if (global.PenType == 0)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintDottedLObjA.mColor, global.PaintDottedLObjA.mLineWidth);
                                }
                                else if (global.PenType == 1)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintDottedLObjB.mColor, global.PaintDottedLObjB.mLineWidth);
                                }
                                else if (global.PenType == 2)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintDottedLObjC.mColor, global.PaintDottedLObjC.mLineWidth);
                                }
                                global.pubPaintPen.DashStyle = System.Windows.Media.DashStyles.Dot;
                                global.pubPaintPen.StartLineCap = System.Windows.Media.PenLineCap.Round;
                                global.pubPaintPen.EndLineCap = System.Windows.Media.PenLineCap.Round;

                                StylusPointCollection spc = new StylusPointCollection();
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);
                                spc.Add(sp);
                                newStroke = new MyStroke(spc, inkContent.DefaultDrawingAttributes);
                                inkContent.Strokes.Add(newStroke);

                                LocationRect.X = pPoint.X;
                                LocationRect.Y = pPoint.Y;

                            }
                            break;
                        #endregion

                        #region MyArrowLine
                        case global.PaintType.ptArrowL:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = e.GetTouchPoint(image1).Position;

                                if (global.PenType == 0)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintArrowLObjA.mColor, global.PaintArrowLObjA.mLineWidth);
                                }
                                else if (global.PenType == 1)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintArrowLObjB.mColor, global.PaintArrowLObjB.mLineWidth);
                                }
                                else if (global.PenType == 2)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintArrowLObjC.mColor, global.PaintArrowLObjC.mLineWidth);
                                }
                                global.pubPaintPen.StartLineCap = System.Windows.Media.PenLineCap.Round;
                                global.pubPaintPen.EndLineCap = System.Windows.Media.PenLineCap.Round;

                                StylusPointCollection spc = new StylusPointCollection();
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);
                                spc.Add(sp);
                                newStroke = new MyStroke(spc, inkContent.DefaultDrawingAttributes);
                                inkContent.Strokes.Add(newStroke);

                                LocationRect.X = pPoint.X;
                                LocationRect.Y = pPoint.Y;

                            }
                            break;
                        #endregion

                        #region MyRectangle
                        case global.PaintType.ptRectangle:
                        case global.PaintType.ptFillRectangle:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = e.GetTouchPoint(image1).Position;


                                if (global.pPaintType == global.PaintType.ptRectangle)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintRectObj.mColor, global.PaintRectObj.mLineWidth);
                                }
                                else if (global.pPaintType == global.PaintType.ptFillRectangle)
                                {
                                    global.pubPaintbRrush = new SolidColorBrush(global.PaintFillRectObj.mColor.Color);
                                }


                                StylusPointCollection spc = new StylusPointCollection();
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);
                                spc.Add(sp);
                                newStroke = new MyStroke(spc, inkContent.DefaultDrawingAttributes);
                                inkContent.Strokes.Add(newStroke);

                                LocationRect.X = pPoint.X;
                                LocationRect.Y = pPoint.Y;
                            }
                            break;
                        #endregion

                        #region MyCircle
                        case global.PaintType.ptCircular:
                        case global.PaintType.ptFillCircular:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = e.GetTouchPoint(image1).Position;

                                if (global.pPaintType == global.PaintType.ptCircular)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintCirlObj.mColor, global.PaintCirlObj.mLineWidth);
                                }
                                else if (global.pPaintType == global.PaintType.ptFillCircular)
                                {
                                    global.pubPaintbRrush = new SolidColorBrush(global.PaintFillCirlObj.mColor.Color);
                                }

                                StylusPointCollection spc = new StylusPointCollection();
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);
                                spc.Add(sp);
                                newStroke = new MyStroke(spc, inkContent.DefaultDrawingAttributes);
                                inkContent.Strokes.Add(newStroke);

                                LocationRect.X = pPoint.X;
                                LocationRect.Y = pPoint.Y;

                            }
                            break;
                        #endregion

                        #region MyTriangleShape
                        case global.PaintType.ptTriangle:
                        case global.PaintType.ptFillTriangle:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = e.GetTouchPoint(image1).Position;


                                if (global.pPaintType == global.PaintType.ptTriangle)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintTriaObj.mColor, global.PaintTriaObj.mLineWidth);
                                }
                                else if (global.pPaintType == global.PaintType.ptFillTriangle)
                                {
                                    global.pubPaintbRrush = new SolidColorBrush(global.PaintFillTriaObj.mColor.Color);
                                }

                                StylusPointCollection spc = new StylusPointCollection();
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);
                                spc.Add(sp);
                                newStroke = new MyStroke(spc, inkContent.DefaultDrawingAttributes);
                                inkContent.Strokes.Add(newStroke);

                                LocationRect.X = pPoint.X;
                                LocationRect.Y = pPoint.Y;

                            }
                            break;
                        #endregion

                        #region MyDiamondShape
                        case global.PaintType.ptDiamond:
                        case global.PaintType.ptFillDiamond:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = e.GetTouchPoint(image1).Position;


                                if (global.pPaintType == global.PaintType.ptDiamond)
                                {
                                    global.pubPaintPen = new System.Windows.Media.Pen(global.PaintDiamondObj.mColor, global.PaintDiamondObj.mLineWidth);
                                    global.pubPaintPen.StartLineCap = System.Windows.Media.PenLineCap.Round;
                                    global.pubPaintPen.EndLineCap = System.Windows.Media.PenLineCap.Round;
                                }
                                else if (global.pPaintType == global.PaintType.ptFillDiamond)
                                {
                                    global.pubPaintbRrush = new SolidColorBrush(global.PaintFillDiamondObj.mColor.Color);
                                }

                                StylusPointCollection spc = new StylusPointCollection();
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);
                                spc.Add(sp);
                                newStroke = new MyStroke(spc, inkContent.DefaultDrawingAttributes);
                                inkContent.Strokes.Add(newStroke);

                                LocationRect.X = pPoint.X;
                                LocationRect.Y = pPoint.Y;

                            }
                            break;
                        #endregion
                        default:
                            break;
                    }

                    // Same pending-record removal as in the mouse press handler.
                    if (global.PaitRecordObjLi.Count > 0)
                    {
                        inkContent.Strokes.RemoveAt(inkContent.Strokes.Count - 1);
                        global.PaitRecordObjLi.RemoveAt(global.PaitRecordObjLi.Count - 1);
                        global.PaitRecordObjLi.Clear();
                    }
                    // In flash mode the stroke count is remembered, so TouchUp can tell whether
                    // this touch added a stroke.
                    if (global.pPaintType == global.PaintType.ptFlashL)
                    {
                        tmpStrokeCount = inkContent.Strokes.Count;
                    }
                }

                // Closes the seven dialogs listed, as Window_MouseDown does.
                DialogClose("GeomDlg");
                DialogClose("FillGeomDlg");
                DialogClose("TransDlg");
                DialogClose("LineTypeDlg");
                DialogClose("LineWidthDlg");
                DialogClose("ColorDlg");
                DialogClose("SetDlg");
            }
            catch (Exception)
            {
              
            }
           
        }


        /// <summary>
        /// Removes the lifted finger from all three lists at the same index. Once no finger
        /// remains, gesture mode ends and the tool cursor returns; while any finger remains,
        /// nothing else happens.
        /// </summary>
        private void inkContent_TouchUp(object sender, System.Windows.Input.TouchEventArgs e)
        {
            try
            {
                int id = e.TouchDevice.Id;
                for (int i = 0; i < pStylusDeviceLi.Count; i++)
                {
                    if (pStylusDeviceLi[i].Id == id)
                    {
                        pStylusDeviceLi.RemoveAt(i);
                        d_touchPointLi.RemoveAt(i);
                        m_touchPointLi.RemoveAt(i);
                        break;
                    }
                }

                if (pStylusDeviceLi.Count <= 0)
                {
                    isMultipointTouch = false;
                    SetInkContentCursor();
                    global.WriteMessage("------pStylusDeviceLi item zero------");
                }



                if (pStylusDeviceLi.Count > 0)
                {
                    return;
                }


                // Freehand and flash strokes smaller than 20x20 are treated as taps and removed;
                // in flash mode the pending records go too.
                if (global.isDrawing && tpMousedown)
                {
                    switch (global.pPaintType)
                    {
                        case global.PaintType.ptArbitraryL:
                        case global.PaintType.ptFlashL:
                            {
                                if (inkContent.Strokes.Count > 0)
                                {
                                    var bounds = inkContent.Strokes[inkContent.Strokes.Count - 1].GetBounds();
                                    if (bounds.Width < 20 && bounds.Height < 20)
                                    {
                                        inkContent.Strokes.RemoveAt(inkContent.Strokes.Count - 1);

                                        if (global.pPaintType == global.PaintType.ptFlashL)
                                        {
                                            global.PaitRecordObjLi.Clear();
                                        }
                                    }
                                }
                            }
                            break;
                    }

                    // If the touch added a stroke since TouchDown, a flash record is queued so the
                    // next press removes it, as on the mouse path.
                    if (global.pPaintType == global.PaintType.ptFlashL)
                    {
                        int strokeCount = inkContent.Strokes.Count;
                        if (strokeCount > tmpStrokeCount)
                        {
                            global.PaitRecordObj pr = new global.PaitRecordObj();
                            pr.inktype = 2;
                            global.PaitRecordObjLi.Add(pr);
                        }

                    }
                }
                // Both single-touch flags are reset on every final release.
                tpMousedown = false;
                isSingleDownPaint = false;
            }
            catch (Exception)
            {
            }
        }


        /// <summary>
        /// Records the finger's latest position, then leaves gestures to ManipulationDelta when
        /// more than one finger is down.
        /// </summary>
        private void inkContent_TouchMove(object sender, System.Windows.Input.TouchEventArgs e)
        {
            try
            {
                int id = e.TouchDevice.Id;
                for (int i = 0; i < pStylusDeviceLi.Count; i++)
                {
                    if (pStylusDeviceLi[i].Id == id)
                    {
                        // The finger's entry is replaced; a device not in the list changes
                        // nothing.
                        m_touchPointLi[i] = e.GetTouchPoint(image1);
                    }
                }


                if (pStylusDeviceLi.Count > 1)
                {
                    return;
                }

                // Single-finger pan, measured like the mouse pan but from tpStartPosition. A move
                // of more than 200 units right of or below the start point is ignored for that
                // event.
                if (!global.isDrawing && tpMousedown)
                {
                    tpEndPosition = e.GetTouchPoint(image1);
                    double dx = tpEndPosition.Position.X - tpStartPosition.Position.X;
                    double dy = tpEndPosition.Position.Y - tpStartPosition.Position.Y;

                    if (dx > 200 || dy > 200)
                        return;

                    var transformGroup = image1.RenderTransform as TransformGroup;
                    TransformGroup tempTg = transformGroup.CloneCurrentValue();
                    if (tempTg != null)
                    {
                        var translate = tempTg.Children[0] as TranslateTransform;
                        translate.X += dx;
                        translate.Y += dy;
                    }

                    inkContent.RenderTransform = tempTg;
                    image1.RenderTransform = tempTg;

                }

                // Single-finger drawing stretches the current shape as the mouse handler does,
                // with the touch point relative to image1.
                if (global.isDrawing && tpMousedown)
                {
                    switch (global.pPaintType)
                    {
                        #region MyStraightLine
                        case global.PaintType.ptStraightL:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = e.GetTouchPoint(image1).Position;

                                StylusPointCollection spc = new StylusPointCollection();
                                spc.Add(new StylusPoint(LocationRect.X, LocationRect.Y));
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);

                                newStroke.StylusPoints = spc;
                            }
                            break;
                        #endregion

                        #region MyDottedLine
                        case global.PaintType.ptDottedL:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = e.GetTouchPoint(image1).Position;

                                StylusPointCollection spc = new StylusPointCollection();
                                spc.Add(new StylusPoint(LocationRect.X, LocationRect.Y));
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);

                                newStroke.StylusPoints = spc;
                            }
                            break;
                        #endregion

                        #region MyArrowLine
                        case global.PaintType.ptArrowL:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = e.GetTouchPoint(image1).Position;


                                StylusPointCollection spc = new StylusPointCollection();
                                spc.Add(new StylusPoint(LocationRect.X, LocationRect.Y));
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);

                                newStroke.StylusPoints = spc;
                            }
                            break;
                        #endregion

                        #region MyRectangle
                        case global.PaintType.ptRectangle:
                        case global.PaintType.ptFillRectangle:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = e.GetTouchPoint(image1).Position;

                                StylusPointCollection spc = new StylusPointCollection();
                                spc.Add(new StylusPoint(LocationRect.X, LocationRect.Y));
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);


                                newStroke.StylusPoints = spc;
                            }
                            break;
                        #endregion

                        #region MyCircle
                        case global.PaintType.ptCircular:
                        case global.PaintType.ptFillCircular:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = e.GetTouchPoint(image1).Position;

                                StylusPointCollection spc = new StylusPointCollection();
                                spc.Add(new StylusPoint(LocationRect.X, LocationRect.Y));
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);


                                newStroke.StylusPoints = spc;
                            }
                            break;
                        #endregion

                        #region MyTriangleShape
                        case global.PaintType.ptTriangle:
                        case global.PaintType.ptFillTriangle:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = e.GetTouchPoint(image1).Position;

                                StylusPointCollection spc = new StylusPointCollection();
                                spc.Add(new StylusPoint(LocationRect.X, LocationRect.Y));
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);


                                newStroke.StylusPoints = spc;
                            }
                            break;
                        #endregion

                        #region MyDiamondShape
                        case global.PaintType.ptDiamond:
                        case global.PaintType.ptFillDiamond:
                            {
                                System.Windows.Point pPoint = new System.Windows.Point();
                                pPoint = e.GetTouchPoint(image1).Position;

                                StylusPointCollection spc = new StylusPointCollection();
                                spc.Add(new StylusPoint(LocationRect.X, LocationRect.Y));
                                sp.X = pPoint.X;
                                sp.Y = pPoint.Y;
                                spc.Add(sp);


                                newStroke.StylusPoints = spc;
                            }
                        break;
                        #endregion
                        default:
                            break;
                    }
                }
            }
            catch (Exception)
            {
            }
        }
        private void inkContent_ManipulationInertiaStarting(object sender, System.Windows.Input.ManipulationInertiaStartingEventArgs e)
        {

        }
        /// <summary>
        /// Pinch zoom with two or more fingers while a camera or image is shown. Only every second
        /// event is applied; MultiZoomCount wraps to 0 past 20,000,000 so the counter stays far
        /// from overflow and the parity test keeps working.
        /// </summary>
        private void inkContent_ManipulationDelta(object sender, System.Windows.Input.ManipulationDeltaEventArgs e)
        {
            try
            {
                if (!global.isOpenCameraA && !global.isImageMode)
                {
                    return;
                }

                if (pStylusDeviceLi.Count <= 1)
                {
                    return;
                }
                MultiZoomCount++;
                if (MultiZoomCount > 20000000)
                {
                    MultiZoomCount = 0;
                }
                if (MultiZoomCount % 2 != 0)
                {
                    return;
                }
                var transformGroup2 = image1.RenderTransform as TransformGroup;
                TransformGroup tempTg2 = transformGroup2.CloneCurrentValue();
                ScaleTransform S = null;
                if (tempTg2 != null)
                {
                    S = tempTg2.Children[1] as ScaleTransform;


                    // Scale factors multiply per event. The shown scale is pImgShowScale x ScaleX,
                    // clamped to 0.05..6.0, and at a limit ScaleY is set equal to ScaleX. Example:
                    // pImgShowScale 1.444 and ScaleX 4.5 give 6.5, so ScaleX becomes 6/1.444 =
                    // 4.155.
                    S.ScaleX *= e.DeltaManipulation.Scale.X;
                    S.ScaleY *= e.DeltaManipulation.Scale.Y;

                    double temps = global.pImgShowScale * S.ScaleX;
                    temps = global.pImgShowScale * S.ScaleX;
                    if (temps >= 6.0)
                    {
                        S.ScaleX = 6.0 / (global.pImgShowScale);
                        S.ScaleY = S.ScaleX;
                        temps = 6.0;
                    }
                    if (temps <= 0.05)
                    {
                        S.ScaleX = 0.05 / (global.pImgShowScale);
                        S.ScaleY = S.ScaleX;
                        temps = 0.05;
                    }
                    // The clamped scale is shown as a percentage, and both layers receive the same
                    // group.
                    ShowScaleText(temps, false);

                }
                image1.RenderTransform = tempTg2;
                inkContent.RenderTransform = tempTg2;

            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Leaves image mode and returns to the live camera. With the PPT list visible, its
        /// previews are cleared and the ppt folder under ImagesFolder is emptied and removed,
        /// ignoring any failure. StartCameraTimer then opens a camera again.
        /// </summary>
        private void CloseImgBt_Click(object sender, RoutedEventArgs e)
        {
            global.isImageMode = false;
            if(mPPTListDlg.Visibility == Visibility.Visible)
            {
                mPPTListDlg.Visibility = Visibility.Hidden;
                //删除图片
                mPPTListDlg.PreviewImgList.Items.Clear();
                try
                {
                    
                    string tempPath = global.ImagesFolder + "\\" + "ppt";
                    if (Directory.Exists(tempPath))
                    {
                        //删除新文件夹下所有文件夹  
                        DelectDir(tempPath);
                        Directory.Delete(tempPath);
                    }
                }
                catch (Exception)
                {
                   

                }
            }
          
            CloseImgBt.Visibility = Visibility.Collapsed;
            image1.Source = null;
            global.ClearMemory();
            StartCameraTimer.Start();
        }

        //递归函数，遍历指定文件  
        private void DelectDir(string srcPath)
        {
            // Deletes every file and subfolder inside srcPath but keeps srcPath. The first failure
            // ends the loop silently, so entries after it remain, and the caller's
            // Directory.Delete of a non-empty folder then throws into its own catch.
            try
            {

                DirectoryInfo dir = new DirectoryInfo(srcPath);
                FileSystemInfo[] fileinfo = dir.GetFileSystemInfos();  //返回目录中所有文件和子目录  
                foreach (FileSystemInfo i in fileinfo)
                {
                    if (i is DirectoryInfo)            //判断是否文件夹  
                    {
                        DirectoryInfo subdir = new DirectoryInfo(i.FullName);
                        subdir.Delete(true);          //删除子目录和文件  
                    }
                    else
                    {
                        File.Delete(i.FullName);      //删除指定文件  

                    }
                }
            }
            catch (Exception)
            {
            }
        }

        #region 循环事例
        /// <summary>
        /// One attempt to find and open a camera; the timer is stopped first, so this runs once per
        /// Start. A USB camera takes priority over the wifi camera. Any exception is swallowed, and
        /// nothing retries until StartCameraTimer is started again.
        /// </summary>
        private void StartCameraTimer_Tick(object sender, EventArgs e)
        {

            try
            {
                StartCameraTimer.Stop();//关闭相机定时器

                int res = -1;
                //通过时钟获取摄像头设备列表
                global.pCameraNamesList.Clear();

                int count = CameraHelp.GetDeviceCount();
                // USB devices appeared while the wifi camera was in use: it is closed and the USB
                // path is taken.
                if (count > 0 && global.isWifiCamera)
                {
                    if (global.isOpenCameraA)
                    {
                        global.isOpenCameraA = false;
                        CameraHelp.CloseWfCamera();
                    }
                    global.isWifiCamera = false;
                }
                // No USB device: the wifi camera is used if it reports resolutions, listed under
                // one name; otherwise a modal tip is shown and the attempt ends.
                if (count <= 0)
                {
                    int wifiCAmCount = CameraHelp.GetWfCamResolutionCount();//wifi
                    if (wifiCAmCount > 0)
                    {
                        global.pCameraNamesList.Add("HD_Camera");
                        global.isWifiCamera = true;
                        count = 1;
                    }
                    else
                    {

                        iMsgDialog = new MsgDialog();
                        iMsgDialog.TipsIndex = 0;
                        iMsgDialog.ShowDialog();

                        return;
                    }
                    
                }

                


                SizeText.Text = "";

                if (count > 0)
                {


                    if (!global.isWifiCamera)
                    {
                        // Each name arrives in a 100-byte buffer ending at the first zero byte and
                        // is decoded with Encoding.Default. With no zero byte in the 100 bytes,
                        // total stays 0 and the name is empty. The buffer is reused for each
                        // device.
                        byte[] temp = new byte[100];
                        for (int i = 0; i < count; i++)
                        {
                            res = CameraHelp.GetDeviceName(i, temp);
                            if (res == 0)
                            {
                                int total = 0;
                                int m;
                                for (m = 0; m < 100; m++)
                                {
                                    if (temp[m] == 0)
                                    {
                                        total = m;
                                        break;
                                    }
                                }

                                string str = System.Text.Encoding.Default.GetString(temp, 0, total);
                                global.pCameraNamesList.Add(str);
                            }
                        }
                    }
                    

                    //把找到的摄像头的名称显示到列表中,可以通过设备的名字搜索到 想要打开的设备
                    if (global.pCameraNamesList.Count > 0)
                    {

                        if (!global.isWifiCamera)
                        {
                            // Device index 0 is always the one opened; the names list is filled
                            // but not used to choose.
                            global.pCamera.id = 0;

                            int videoform = -1;
                            int tempcout = CameraHelp.GetVideoFormatCount(global.pCamera.id, ref videoform);
                            // Same format selection as ForSetDialogToOpenCamera.
                            if (tempcout > 0)//2019-05-31获取视频高清分辨率数
                            {
                                global.GaoqingGaosu = videoform;
                                if (global.GaoqingGaosu == 2)
                                {
                                    global.GaoqingGaosu = 0;
                                }
                                count = CameraHelp.GetResolutionCountEx(global.pCamera.id, videoform);//2019-05-31添加指定高清分辨率个数
                            }


                        }
                        else
                        {
                            count = CameraHelp.GetWfCamResolutionCount();//wifi
                        }
                        if (count > 0)
                        {


                            
                            // The lists are rebuilt and entries whose query fails are skipped; the
                            // wifi camera uses its own resolution query.
                            global.pCamera.pResWidths.Clear();
                            global.pCamera.pResHeights.Clear();

                            int revw = 0;
                            int revh = 0;
                            for (int i = 0; i < count; i++)
                            {
                                if (!global.isWifiCamera)
                                {
                                    res = CameraHelp.GetResolution(i, ref revw, ref revh);
                                }
                                else
                                {
                                    res = CameraHelp.GetWfCamResolution(i, ref revw, ref revh);//wifi
                                }

                                if (res == 0)
                                {
                                    global.pCamera.pResWidths.Add(revw);
                                    global.pCamera.pResHeights.Add(revh);
                                }

                            }
                            if (global.pCamera.pResWidths.Count > 0 && global.pCamera.pResHeights.Count > 0)
                            {
                                //记录极限分辨率大小
                                global.pCamera.width = global.pCamera.pResWidths[0];
                                global.pCamera.height = global.pCamera.pResHeights[0];

                                //设置最大清晰度分辨率
                                int tempResHV = 0;
                                int tempLoc1 = 0;
                                // Unlike ForSetDialogToOpenCamera, "0*0" is not forced here, so a
                                // saved resolution is used at start whenever it matches an entry.
                                if (global.saveResolution == "0*0")//设置成最大分辨率
                                {
                                    for (int i = 0; i < global.pCamera.pResWidths.Count; i++)
                                    {
                                        if (global.pCamera.pResHeights[i] > tempResHV)
                                        {
                                            tempResHV = global.pCamera.pResHeights[i];
                                            tempLoc1 = i;
                                        }
                                    }
                                    global.saveResolution = Convert.ToString(global.pCamera.pResWidths[tempLoc1]) + "*" + Convert.ToString(global.pCamera.pResHeights[tempLoc1]);
                                }
                                int rw, rh;
                                int tempIndexCh;
                                // Same "width*height" match as ForSetDialogToOpenCamera; here an
                                // exception from a saved string without '*' is caught by the outer
                                // catch, leaving the camera closed.
                                for (int i = 0; i < global.pCamera.pResWidths.Count; i++)
                                {
                                    
                                    tempIndexCh = global.saveResolution.LastIndexOf('*');
                                    rw = Convert.ToInt32(global.saveResolution.Substring(0,tempIndexCh));
                                    rh = Convert.ToInt32(global.saveResolution.Substring(tempIndexCh+1, global.saveResolution.Length-tempIndexCh-1));
                                    if (rw == global.pCamera.pResWidths[i] && rh == global.pCamera.pResHeights[i] )
                                    {
                                        global.pCamera.width = global.pCamera.pResWidths[i];
                                        global.pCamera.height = global.pCamera.pResHeights[i];
                                        global.pCamera.ResPos = i;
                                        break;
                                    }
                                }

                                int setVideoWidth = global.pCamera.width;
                                int setVideoHeight = global.pCamera.height;


                                //设置相机数据回调函数
                                if (CallBackFunc == null)
                                {
                                    CallBackFunc = new CameraHelp.PFCALLBACK(CameraProFunc);
                                    CameraHelp.SetCallBackFunction(CallBackFunc);
                                }

                                 // The parameter callback is registered only for a USB camera.
                                 if (VideoParamsCallBackFunc == null)
                                    if (!global.isWifiCamera)
                                 {
                                     VideoParamsCallBackFunc = new CameraHelp.VIDEOPARAMCALLBACK(mSetDlg.VideoParamsChangeCallBackFunc);
                                     CameraHelp.SetVideoParamsCallBack(VideoParamsCallBackFunc);
                                 }




                                //显示需要
                                image1.Source = null;
                                // Old bitmap dropped and the first post-open frame marked for
                                // discard, as traced in CameraPaint.
                                mWBitmap = null;
                                global.ClearMemory();
                                CFLAG = 1;
                                FrameCount = 0;



                                IntPtr temphandle = ((System.Windows.Interop.HwndSource)PresentationSource.FromVisual(image1)).Handle;

                                // Same id-string check as in ForSetDialogToOpenCamera decides
                                // GuangxueDevice before the device is opened.
                                if (!global.isWifiCamera)
                                {
                                    global.GuangxueDevice = false;
                                    IntPtr strpt = CameraHelp.GetVidPid(global.pCamera.id);
                                    string str = Marshal.PtrToStringAnsi(strpt);
                                    if (str != "")
                                    {
                                        string[] chstr = str.Split('&');
                                        if (chstr.Length == 2)
                                        {
                                            if (chstr[0] == "VID_1B1E")
                                            {
                                                string cubstr = chstr[1].Substring(chstr[1].Length - 4, 4);
                                                Int32 aa = Int32.Parse(cubstr, System.Globalization.NumberStyles.HexNumber);
                                                if (aa <= 0x200)
                                                {
                                                    global.GuangxueDevice = true;
                                                }
                                            }
                                        }
                                    }
                                    
                                    res = CameraHelp.OpenDevice(global.pCamera.id, setVideoWidth, setVideoHeight, temphandle, false);
                                }
                                else
                                {
                                    res = CameraHelp.SetWfCamResolution(setVideoWidth, setVideoHeight);//wifi
                                    if(res== 0)
                                    {
                                        res = CameraHelp.OpenWfCamera();
                                    }
                                }

                                // On failure the tip is shown and the attempt ends with
                                // isOpenCameraA false.
                                if (res != 0)
                                {
                                    global.isOpenCameraA = false;
                                    if (!global.isWifiCamera)
                                    {
                                        CameraHelp.CloseDevice();
                                    }
                                   
                                    iMsgDialog = new MsgDialog();
                                    iMsgDialog.TipsIndex = 0;
                                    iMsgDialog.ShowDialog();
                                    return;
                                }

                                global.isOpenCameraA = true;
                                if (!global.isWifiCamera)
                                {
                                    CameraHelp.GetActualPreWidthHeight(ref global.pCamera.width, ref global.pCamera.height);
                                }
                                
                                SetUiSize(global.pCamera.width, global.pCamera.height);//2018-6-15
                                CalculateTheFitScale(global.pCamera.width, global.pCamera.height);

                                //调节默认值
                                if (!global.isWifiCamera)
                                {
                                    mSetDlg.GetAndSetVideoParameter();
                                }

                                if (global.isSaveConfig == false)//2019-06-05//配置视频参数
                                {
                                    mSetDlg.SetVideoDefaultParam();
                                }

                                ShowScaleText(global.pImgShowScale, false);

                                //关闭未显示的打开设备提示窗口
                                try
                                {
                                    // Closes a tip left open by an earlier attempt; when none was
                                    // ever created, the null reference is caught and ignored.
                                    iMsgDialog.Close();
                                }
                                catch (Exception)
                                {
                                }



                                // The bitmap and CamRect are created from pCamera's final size and
                                // CFLAG is armed again, as in ForSetDialogToOpenCamera.
                                image1.Source = null;
                                mWBitmap = new WriteableBitmap(global.pCamera.width, global.pCamera.height, 72, 72, PixelFormats.Bgr24, null);
                                CamRect = new Int32Rect(0, 0, global.pCamera.width, global.pCamera.height);
                                image1.Source = mWBitmap;


                                global.ClearMemory();
                                CFLAG = 1;



                            }
                        }
                    }
                }
            }
            catch (Exception)
            {
                
            }


        }

        /// <summary>
        /// 切换摄像头分辨率
        /// </summary>
        public void ChangResolution(int preW, int preH)
        {

            // Reopens the current device at preW x preH without refreshing the resolution list.
            // The old device is closed first when open.
            if (global.isOpenCameraA)
            {
                if (!global.isWifiCamera)
                {
                    CameraHelp.CloseDevice();
                }
                else
                {
                    CameraHelp.CloseWfCamera();//wifi
                }
            }
            global.isOpenCameraA = false;

            if (CallBackFunc == null)
            {
                // The frame callback is registered if not yet done; the parameter callback is not
                // touched here.
                CallBackFunc = new CameraHelp.PFCALLBACK(CameraProFunc);
                CameraHelp.SetCallBackFunction(CallBackFunc);
            }



            //显示需要
            image1.Source = null;
            // Display reset and one-frame discard armed before reopening, as on every open path.
            mWBitmap = null;
            global.ClearMemory();
            CFLAG = 1;
            FrameCount = 0;


            
            IntPtr temphandle = ((System.Windows.Interop.HwndSource)PresentationSource.FromVisual(image1)).Handle;

            int res;
            if (!global.isWifiCamera)
            {
                // The USB device is reopened by id at the requested size; the wifi camera is given
                // the size first and then opened.
                res = CameraHelp.OpenDevice(global.pCamera.id, preW, preH, temphandle, false);
            }
            else
            {
                res = CameraHelp.SetWfCamResolution(preW, preH);//wifi
                if (res == 0)
                {
                    res = CameraHelp.OpenWfCamera();
                }
            }

            // Languages 0 and 1 both show the Chinese message, 2 shows English, and any other
            // value keeps the initial Chinese text; the camera then stays closed.
            if (res != 0)
            {
                string info = "切换分辨率失败！";
                if (global.pLangusge == 0)
                {
                    info = "切换分辨率失败！";
                    
                }
                if (global.pLangusge == 1)
                {
                    info = "切换分辨率失败！";
                }
                if (global.pLangusge == 2)
                {
                    info = "Failure to open device！";
                }
                MessageBox.Show(info);

                global.isOpenCameraA = false;
            }
            else
            {
                global.isOpenCameraA = true;
                // For a USB device the size actually delivered becomes pCamera's size, and the
                // layout and fit scale follow it.
                if (!global.isWifiCamera)
                {
                    CameraHelp.GetActualPreWidthHeight(ref global.pCamera.width, ref global.pCamera.height);
                }

                SetUiSize(global.pCamera.width, global.pCamera.height);//2018-6-15
                CalculateTheFitScale(global.pCamera.width, global.pCamera.height);
            }
            // The bitmap is recreated at pCamera's size whether or not opening succeeded, so it
            // always matches the size test in CameraProFunc and CameraPaint.
            image1.Source = null;
            mWBitmap = new WriteableBitmap(global.pCamera.width, global.pCamera.height, 72, 72, PixelFormats.Bgr24, null);
            CamRect = new Int32Rect(0, 0, global.pCamera.width, global.pCamera.height);
            image1.Source = mWBitmap;

            global.ClearMemory();
            CFLAG = 1;
        }

       

        #endregion

    }
}
