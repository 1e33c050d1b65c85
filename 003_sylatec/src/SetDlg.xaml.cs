/*
 * Implements a WPF camera settings dialog. It fills its device, resolution, video-format,
 * file-format, folder and OCR controls from the shared `global` state, and sends user changes to
 * the native DevCapture library and to the owning MainWindow. Video parameters move three ways:
 * GetAndSetVideoParameter pushes stored values to the device (replacing out-of-range ones with the
 * device's current value), SetVideoDefaultParam applies the device defaults, and
 * VideoParamsChangeEvent pulls device values back after a change notification. Most handlers do
 * nothing until isCanChange turns true, one second after Window_Loaded, so the programmatic setup
 * of the controls does not reach the device. The Owner must be a MainWindow, because several
 * handlers cast it.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using System.Windows.Forms;
using Microsoft.Win32;
using System.IO;
using System.Runtime.InteropServices;
namespace sylatec
{
    /// <summary>
    /// SetDlg.xaml 的交互逻辑
    /// </summary>
    public partial class SetDlg : Window
    {
        /// <summary>
        /// Parameter IDs passed as ParamID to GetVideoProcParms and SetVideoProcParms.
        /// </summary>
        const int VideoBright = 0;
        const int VideoContrast = 1;
        const int VideoHun = 2;
        const int VideoSaturation = 3;
        const int VideoSharpness = 4;
        const int VideoGamma =5;
        const int VideoBalance = 7;
        const int VideoBacklightCs = 8;
        const int VideoGain =9;
        /// <summary>
        /// VideoExposure is passed only to GetCameraCotrolParms and SetCameraCotrolParms, never to
        /// the video-proc calls that take the IDs above.
        /// </summary>
        const int VideoExposure =4;
        
        /// <summary>
        /// Gate checked by most event handlers: false during construction and loading, and set true
        /// by the one-shot timer in Window_Loaded, so selection and value changes raised while
        /// controls are being filled are ignored.
        /// </summary>
        bool isCanChange = false;
        /// <summary>
        /// Its return value is used as the number of video formats;
        /// VideoFormatCbBox_SelectionChanged does nothing when it is 1 or less.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int GetVideoFormatCount(int index, ref int videoFormat);
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int GetResolutionCountEx(int index, int videoFormat);
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int GetResolution(int R_index, ref int width, ref int height);

        /// <summary>
        /// Fills the parameter's minimum, maximum, default and current values; every caller here
        /// treats a return of 0 as success and skips the parameter otherwise.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int GetVideoProcParms(int ParamID, ref int min, ref int max,ref int def, ref int current); 

        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int GetVideoProcParmsEx(int ParamID, ref int min, ref int max,ref int def,ref int current,ref int flag);
        
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int SetVideoProcParms(int ParamID,int val);
        
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int SetVideoProcParmsEx(int ParamID, int val, int flag);
        /// <summary>
        /// Like GetVideoProcParms, with an extra flag out value; VideoParamsChangeEvent reads flag
        /// 1 as automatic exposure and 0 or 2 as manual.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern  int GetCameraCotrolParms(int ParamID,ref int min,ref int max,ref int def,ref int current,ref int flag);
        
        /// <summary>
        /// Callers pass flag 1 to select automatic exposure and 0 for manual.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int SetCameraCotrolParms(int ParamID, int val,int flag);
        /// <summary>
        /// Opened by Bt_More_Click while a camera is open.
        /// </summary>
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern void ShowCameraSettingWindow();
         /// <summary>
         /// Used by SelectFolderBt_Click to save the image folder under section "Set", key
         /// "FolderPath", in the file at global.IniPath.
         /// </summary>
         [DllImport("kernel32")]
        public static extern int WritePrivateProfileString(string lpApplicationName,//段名  
               string lpKeyName, //键名  
               string lpString, //字符串  
               string lpFileName //ini文件的完整路径和文件名
            );

         /// <summary>
         /// OpenFolderBt_Click uses this with the "open" verb to show the image folder.
         /// </summary>
         [DllImport("shell32.dll", EntryPoint = "ShellExecute")]
         public static extern int ShellExecute(
                             IntPtr hwnd,
                             String lpOperation,
                             String lpFile,
                             String lpParameters,
                             String lpDirectory,
                             int nShowCmd);
           //设置分辨率
        [DllImport("DevCapture.dll", CallingConvention = CallingConvention.Cdecl)]
        public static extern int SetResolution(int stillIndex, int previewIndex);
        
        /// <summary>
        /// Builds the dialog from XAML and wires OcrFormatCbBox to the handler that stores the OCR
        /// output format.
        /// </summary>
        public SetDlg()
        {
            this.InitializeComponent();
            // The handler ignores its event arguments, so passing null for them is harmless.
            OcrFormatCbBox.SelectionChanged += (s, args) => OcrFormatCbBox_RequestBringIntoView(s, null);
            
        }
        /// <summary>
        /// Pushes the stored video parameters to the open camera. For each parameter it reads the
        /// device range; if the stored value is outside [min, max] it is replaced by the device's
        /// current value. For example, with range 0..255, stored 300 and current 128, the value 128
        /// is stored, shown and sent. Brightness, contrast and exposure also update their sliders
        /// and labels; the other parameters are only checked and sent. Each block is independent,
        /// so a failed read skips only that parameter.
        /// </summary>
        public void GetAndSetVideoParameter()
        {
            if (false == global.isOpenCameraA)
            {
                return;
            }
            // These out variables are shared by all the reads below; each successful call
            // overwrites them before they are used.
            int ret = -1;
            int min = 0;
            int max = 0;
            int descVal = 0;
            int curVal = 0;
            int flag = 0;
            ret = GetVideoProcParms(VideoBright,ref min,ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                // The range is set before Value because a WPF Slider coerces Value into [Minimum,
                // Maximum]; in the other order a valid stored value could be clamped to the old
                // range.
                SliderBright.Minimum = min;
                SliderBright.Maximum = max;
                if (global.pVideoParamObj.Bright < min || global.pVideoParamObj.Bright > max)
                {
                    global.pVideoParamObj.Bright = curVal;
                }
                // Setting Value raises SliderBright_ValueChanged, which acts only when isCanChange
                // is true and would then send the same value again.
                SliderBright.Value = global.pVideoParamObj.Bright;
                LableBright.Content = Convert.ToString(SliderBright.Value);
                SetVideoProcParms(VideoBright,global.pVideoParamObj.Bright);
            }
            ret = GetVideoProcParms(VideoContrast, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                SliderContrast.Minimum = min;
                SliderContrast.Maximum = max;
                if (global.pVideoParamObj.Contrast < min || global.pVideoParamObj.Contrast > max)
                {
                    global.pVideoParamObj.Contrast = curVal;
                }
                SliderContrast.Value = global.pVideoParamObj.Contrast;
                LableContrast.Content = Convert.ToString(SliderContrast.Value);
                SetVideoProcParms(VideoContrast, global.pVideoParamObj.Contrast);
            }
            ret = GetCameraCotrolParms(VideoExposure, ref min, ref max, ref descVal, ref curVal, ref flag);
            if (0 == ret)
            {
                SliderExp.Minimum = min;
                SliderExp.Maximum = max;
                if (global.pVideoParamObj.Exposure < min || global.pVideoParamObj.Exposure > max)
                {
                    global.pVideoParamObj.Exposure = curVal;
                }
                SliderExp.Value = global.pVideoParamObj.Exposure;
                LableExp.Content = Convert.ToString(SliderExp.Value);
                // A stored isAutoExp other than 0 or 1 leaves the checkbox unchanged, but it is
                // still passed below as the flag.
                if (0 == global.pVideoParamObj.isAutoExp)
                {
                    CheckBoxExp.IsChecked = false;
                }
                else
                    if (1 == global.pVideoParamObj.isAutoExp)
                    {
                        CheckBoxExp.IsChecked = true;
                    }
                SetCameraCotrolParms(VideoExposure,global.pVideoParamObj.Exposure, global.pVideoParamObj.isAutoExp);
            }
            // Runs whether or not the exposure read above succeeded, sending the stored exposure
            // and auto flag again when saving of the configuration is on.
            if (global.isSaveConfig)
            {
                SetCameraCotrolParms(VideoExposure,global.pVideoParamObj.Exposure, global.pVideoParamObj.isAutoExp);
            }
            // Hue, saturation, sharpness, gamma, backlight and gain have no controls in this
            // dialog; they are only range-checked and sent.
            ret = GetVideoProcParms(VideoHun, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                if (global.pVideoParamObj.Hun < min || global.pVideoParamObj.Hun > max)
                {
                    global.pVideoParamObj.Hun = curVal;
                }
                SetVideoProcParms(VideoHun, global.pVideoParamObj.Hun);
            }
            ret = GetVideoProcParms(VideoSaturation, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                if (global.pVideoParamObj.Saturation < min || global.pVideoParamObj.Saturation > max)
                {
                    global.pVideoParamObj.Saturation = curVal;
                }
                SetVideoProcParms(VideoSaturation, global.pVideoParamObj.Saturation);
            }
            ret = GetVideoProcParms(VideoSharpness, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                if (global.pVideoParamObj.Sharpness < min || global.pVideoParamObj.Sharpness > max)
                {
                    global.pVideoParamObj.Sharpness = curVal;
                }
                SetVideoProcParms(VideoSharpness, global.pVideoParamObj.Sharpness);
            }
            ret = GetVideoProcParms(VideoGamma, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                if (global.pVideoParamObj.Gamma < min || global.pVideoParamObj.Gamma > max)
                {
                    global.pVideoParamObj.Gamma = curVal;
                }
                SetVideoProcParms(VideoGamma, global.pVideoParamObj.Gamma);
            }
           
            ret = GetVideoProcParms(VideoBacklightCs, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                if (global.pVideoParamObj.BacklightCs < min || global.pVideoParamObj.BacklightCs > max)
                {
                    global.pVideoParamObj.BacklightCs = curVal;
                }
                SetVideoProcParms(VideoBacklightCs, global.pVideoParamObj.BacklightCs);
            }
            ret = GetVideoProcParms(VideoGain, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                if (global.pVideoParamObj.Gain < min || global.pVideoParamObj.Gain > max)
                {
                    global.pVideoParamObj.Gain = curVal;
                }
                SetVideoProcParms(VideoGain, global.pVideoParamObj.Gain);
            }

           
        }
        /// <summary>
        /// Resets every parameter to the device default, which is the fourth out value (descVal),
        /// then sends it, stores it in global.pVideoParamObj and updates the sliders and labels
        /// that exist. The exposure reset also switches exposure to automatic.
        /// </summary>
        public  void SetVideoDefaultParam()
        {
            if (false == global.isOpenCameraA)
            {
                return;
            }
            int ret = -1;
            int min = 0;
            int max = 0;
            int descVal = 0;
            int curVal = 0;
            int flag = 0;
            ret = GetVideoProcParms(VideoBright, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                SetVideoProcParms(VideoBright, descVal);//设置默认值
                global.pVideoParamObj.Bright = descVal;
                SliderBright.Value = descVal;
                LableBright.Content = Convert.ToString(descVal);
            }
            ret = GetVideoProcParms(VideoContrast, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                SetVideoProcParms(VideoContrast, descVal);//设置默认值
                global.pVideoParamObj.Contrast = descVal;
                SliderContrast.Value = descVal;
                LableContrast.Content = Convert.ToString(descVal);
            }

            ret = GetCameraCotrolParms(VideoExposure, ref min, ref max, ref descVal, ref curVal, ref flag);
            if (0 == ret)
            {
                // Replaces the flag read from the device, so the default exposure is applied
                // together with automatic mode, matching isAutoExp = 1 and the checked box below.
                flag = 1;
                SetCameraCotrolParms(VideoExposure, descVal, flag);//设置默认值

                global.pVideoParamObj.Exposure = descVal;
                SliderExp.Value = descVal;
                LableExp.Content = Convert.ToString(descVal);
                global.pVideoParamObj.isAutoExp = 1;
                // Setting IsChecked raises CheckBoxExp_Checked, which, when gated open, reads the
                // current exposure and sends it with flag 1 again.
                CheckBoxExp.IsChecked = true;
            }
            ret = GetVideoProcParms(VideoHun, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                global.pVideoParamObj.Hun = descVal;
                SetVideoProcParms(VideoHun, global.pVideoParamObj.Hun);
            }
            ret = GetVideoProcParms(VideoSaturation, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                global.pVideoParamObj.Saturation = descVal;
                SetVideoProcParms(VideoSaturation, global.pVideoParamObj.Saturation);
            }
            ret = GetVideoProcParms(VideoSharpness, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                global.pVideoParamObj.Sharpness = descVal;
                SetVideoProcParms(VideoSharpness, global.pVideoParamObj.Sharpness);
            }
            ret = GetVideoProcParms(VideoGamma, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                global.pVideoParamObj.Gamma = descVal;
                SetVideoProcParms(VideoGamma, global.pVideoParamObj.Gamma);
            }
            
            ret = GetVideoProcParms(VideoBacklightCs, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                global.pVideoParamObj.BacklightCs = descVal;
                SetVideoProcParms(VideoBacklightCs, global.pVideoParamObj.BacklightCs);
            }
            ret = GetVideoProcParms(VideoGain, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                global.pVideoParamObj.Gain = descVal;
                SetVideoProcParms(VideoGain, global.pVideoParamObj.Gain);
            }

          
        }
        /// <summary>
        /// Dispatcher.BeginInvoke queues VideoParamsChangeEvent on this window's UI thread and
        /// returns without waiting, so the callback can come from another thread. It always returns
        /// 0.
        /// </summary>
        public int VideoParamsChangeCallBackFunc()
        {
            this.Dispatcher.BeginInvoke(new global.VideoParamsChangeDelegate(VideoParamsChangeEvent));
            return 0;
        }
        /// <summary>
        /// Reads each parameter's current device value (curVal, not the default) into
        /// global.pVideoParamObj and refreshes the brightness, contrast and exposure controls.
        /// Unlike GetAndSetVideoParameter, it does not send values back itself; it returns at once
        /// when no camera is open.
        /// </summary>
        private void VideoParamsChangeEvent()
        {
            if (false == global.isOpenCameraA)
            {
                return;
            }
            int ret = -1;
            int min = 0;
            int max = 0;
            int descVal = 0;
            int curVal = 0;
            int flag = 0;
            ret = GetVideoProcParms(VideoBright, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                global.pVideoParamObj.Bright = curVal;
                SliderBright.Value = curVal;
                LableBright.Content = Convert.ToString(curVal);
            }
            ret = GetVideoProcParms(VideoContrast, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                global.pVideoParamObj.Contrast = curVal;
                SliderContrast.Value = curVal;
                LableContrast.Content = Convert.ToString(curVal);
            }
            ret = GetCameraCotrolParms(VideoExposure, ref min, ref max, ref descVal, ref curVal, ref flag);
            if (0 == ret)
            {
                global.pVideoParamObj.Exposure = curVal;
                SliderExp.Value = curVal;
                LableExp.Content = Convert.ToString(SliderExp.Value);
                // Flag 0 or 2 maps to manual (isAutoExp 0) and flag 1 to automatic; any other flag
                // leaves isAutoExp and the checkbox as they were.
                if (2 == flag || 0 == flag)
                {
                    global.pVideoParamObj.isAutoExp = 0;
                    CheckBoxExp.IsChecked = false;
                }
                else
                    if (1 == flag)
                    {
                        global.pVideoParamObj.isAutoExp = 1;
                        CheckBoxExp.IsChecked = true;
                    }
            }
            ret = GetVideoProcParms(VideoHun, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                global.pVideoParamObj.Hun = curVal;
            }
            ret = GetVideoProcParms(VideoSaturation, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                global.pVideoParamObj.Saturation = curVal;
            }
            ret = GetVideoProcParms(VideoSharpness, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                global.pVideoParamObj.Sharpness = curVal;
            }
            ret = GetVideoProcParms(VideoGamma, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                global.pVideoParamObj.Gamma = curVal;
            }
            
            ret = GetVideoProcParms(VideoBacklightCs, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                global.pVideoParamObj.BacklightCs = curVal;
            }
            ret = GetVideoProcParms(VideoGain, ref min, ref max, ref descVal, ref curVal);
            if (0 == ret)
            {
                global.pVideoParamObj.Gain = curVal;
            }
        }
        /// <summary>
        /// Fills OcrLanguageCbBox with the language names reported by CameraHelp, read from native
        /// memory as ANSI strings. It then selects the entry equal to global.OcrOutLanguage, or
        /// else falls back to "English" and writes that back to the global. If neither text is
        /// found, the selection and the global are left unchanged.
        /// </summary>
        private void LoadOcrLanguage()
        {
            int num = CameraHelp.GetOcrLanguageCount();
            for (var i = 0; i < num; i++)
            {
                IntPtr ptr = CameraHelp.GetOcrLanguageName(i);
                string sName = Marshal.PtrToStringAnsi(ptr);
                OcrLanguageCbBox.Items.Add(sName);
            }
            // Inserted after the loop, so this combined entry is always first, ahead of the
            // library's names.
            OcrLanguageCbBox.Items.Insert(0, "中文,English");
            if (OcrLanguageCbBox.Items.Count > 0)
            {
                bool isFind = false;
                for (var i = 0; i < OcrLanguageCbBox.Items.Count; i++)
                {
                    if (OcrLanguageCbBox.Items[i].ToString() == global.OcrOutLanguage)
                    {
                        isFind = true;
                        OcrLanguageCbBox.SelectedIndex = i;
                        break;
                    }
                }
                // Only runs when no item matched the saved language exactly; the comparison is by
                // full string.
                if (false == isFind)
                {
                    for (var i = 0; i < OcrLanguageCbBox.Items.Count; i++)
                    {
                        if (OcrLanguageCbBox.Items[i].ToString() == "English")
                        {
                            global.OcrOutLanguage = "English";
                            OcrLanguageCbBox.SelectedIndex = i;
                            break;
                        }
                    }
                }
               
            }
        }
        /// <summary>
        /// Merges the dialog's resource dictionary for global.pLangusge, replacing any merged
        /// dictionaries, then loads the control values from `global`. The control setup runs inside
        /// a try whose catch is empty, so an exception there stops the remaining setup without any
        /// message. It finally starts the timer that opens the isCanChange gate.
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            ResourceDictionary dictionary = null;
            dictionary = global.GetResourceDictionary(global.pLangusge);
            if (dictionary != null)
            {
                if (this.Resources.MergedDictionaries.Count > 0)
                    this.Resources.MergedDictionaries.Clear();
                this.Resources.MergedDictionaries.Add(dictionary);
            }
            try
            {
                SaveCheckBox.IsChecked = global.isSaveConfig;
                VideoFormatCbBox.SelectedIndex = global.GaoqingGaosu;
                for (var i = 0; i < global.pCameraNamesList.Count; ++i)
                {
                    DevCbBox.Items.Add(global.pCameraNamesList[i]);
                }
                if (DevCbBox.Items.Count > 0)
                {
                    // The device list is added in the same order as pCameraNamesList, so the
                    // camera id is used directly as the combo index.
                    DevCbBox.SelectedIndex = global.pCamera.id;
                }
                if (true == global.isOpenCameraA)
                {
                    // Widths and heights are parallel lists; entry i shows as "width*height", for
                    // example 1920 and 1080 give "1920*1080", which PreResCbBox_SelectionChanged
                    // parses back.
                    if (global.pCamera.pResWidths.Count > 0 && global.pCamera.pResHeights.Count > 0)
                    {
                        for (int i = 0; i < global.pCamera.pResWidths.Count; i++)
                        {
                            string sRes = Convert.ToString(global.pCamera.pResWidths[i]) + "*" + Convert.ToString(global.pCamera.pResHeights[i]);
                            PreResCbBox.Items.Add(sRes);
                        }
                    }
                    if (PreResCbBox.Items.Count > 0 && PreResCbBox.Items.Count >= global.pCamera.ResPos)
                        PreResCbBox.SelectedIndex = global.pCamera.ResPos;
                }
                ImgFolderTexBox.Text = global.ImagesFolder;
                FormatCbBox.SelectedIndex = global.FileFormat;
                OcrFormatCbBox.SelectedIndex = global.OcrOutFormat;
                LoadOcrLanguage();
            }
            catch (Exception)
            {

            }
            // One-shot timer: after one second it sets isCanChange and stops itself. Selection
            // changes raised by the assignments above happen before that, while the gate is still
            // closed.
            DispatcherTimer timer = new DispatcherTimer();
            timer.Interval = new TimeSpan(0, 0, 1);
            timer.Tick += (object _sender, EventArgs __e) =>
            {
                isCanChange = true;
                timer.Stop();
            };
            timer.Start();
        }
        /// <summary>
        /// Lets the user pick the image folder; on Cancel nothing changes. Otherwise the trimmed
        /// path is stored in global.ImagesFolder, shown, and written to the INI file at once.
        /// </summary>
        private void SelectFolderBt_Click(object sender, RoutedEventArgs e)
        {
            FolderBrowserDialog oDlg = new FolderBrowserDialog();
            DialogResult result = oDlg.ShowDialog();

            if (result == System.Windows.Forms.DialogResult.Cancel)
                return;
            string sFolderPath = oDlg.SelectedPath.Trim();
            global.ImagesFolder = sFolderPath;
            ImgFolderTexBox.Text = global.ImagesFolder;
            WritePrivateProfileString("Set", "FolderPath", global.ImagesFolder, global.IniPath);
        }
        /// <summary>
        /// Opens the image folder in the shell only if it exists on disk. The window handle comes
        /// from this window's HwndSource, so the dialog must already be shown.
        /// </summary>
        private void OpenFolderBt_Click(object sender, RoutedEventArgs e)
        {
            if (Directory.Exists(global.ImagesFolder) == true)
            {
                IntPtr handle = ((System.Windows.Interop.HwndSource)PresentationSource.FromVisual(this)).Handle;
                ShellExecute(handle, "open", global.ImagesFolder, null, null, 4);
            }
        }

        /// <summary>
        /// Switches to the selected camera through the owner MainWindow, passing this dialog along.
        /// isCanChange is cleared while the camera reopens, so selection and value changes that the
        /// reopening causes in this dialog are ignored, and it is set again afterwards.
        /// </summary>
        private void DevCbBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (false == isCanChange)
            {
                return;
            }
            isCanChange = false;
            MainWindow pMainWindows = (MainWindow)Owner;
            global.pCamera.id = DevCbBox.SelectedIndex;
            pMainWindows.ForSetDialogToOpenCamera(global.pCamera.id, this);
            isCanChange = true;
        }

        /// <summary>
        /// Applies the chosen preview resolution. The "width*height" text is split at its last '*'.
        /// The size and index are stored in global.pCamera and global.saveResolution, the native
        /// preview resolution is set, the main window is resized, and the dialog is hidden. An
        /// empty list, as right after Items.Clear in VideoFormatCbBox_SelectionChanged, is ignored.
        /// </summary>
        private void PreResCbBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (false == isCanChange)
            {
                return;
            }
            if (PreResCbBox.Items.Count <= 0)
            {
                return;
            }
            MainWindow pMain = (MainWindow)Owner;
            string sRes = PreResCbBox.SelectedItem.ToString();
            global.saveResolution = sRes;
            // Example: "1920*1080" gives pos 4, so width is Substring(0, 4) = "1920" and height is
            // Substring(5, 4) = "1080".
            int pos = sRes.LastIndexOf('*');
            global.pCamera.width = Convert.ToInt32(sRes.Substring(0, pos));
            global.pCamera.height = Convert.ToInt32(sRes.Substring(pos + 1, sRes.Length - pos - 1));
            int width = global.pCamera.width;
            int height = global.pCamera.height;
            global.pCamera.ResPos = PreResCbBox.SelectedIndex;
            // The combo index is passed as the preview index with still index 0, so the combo's
            // order must follow the order in which the library lists resolutions.
            SetResolution(0, PreResCbBox.SelectedIndex);
            pMain.ChangResolution(width, height);
            Visibility = System.Windows.Visibility.Hidden;
        }

        /// <summary>
        /// Stores the chosen file-format index and passes the same index to
        /// CameraHelp.SetFormatType.
        /// </summary>
        private void FormatCbBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (false == isCanChange)
            {
                return;
            }
            global.FileFormat = FormatCbBox.SelectedIndex;
            CameraHelp.SetFormatType(FormatCbBox.SelectedIndex);
        }

        /// <summary>
        /// The slider value is truncated by the int cast (12.7 becomes 12). That integer is sent to
        /// the device, shown, and stored.
        /// </summary>
        private void SliderBright_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            if (false == isCanChange)
            {
                return;
            }
            if (false == global.isOpenCameraA)
            {
                return;
            }
            int nBright = (int)SliderBright.Value;
            SetVideoProcParms(VideoBright, nBright);
            LableBright.Content = Convert.ToString(nBright);
            global.pVideoParamObj.Bright = nBright;
        }

        private void SliderContrast_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            if (false == isCanChange)
            {
                return;
            }
            if (false == global.isOpenCameraA)
            {
                return;
            }
            int nContrast = (int)SliderContrast.Value;
            SetVideoProcParms(VideoContrast, nContrast);
            LableContrast.Content = Convert.ToString(nContrast);
            global.pVideoParamObj.Contrast = nContrast;
        }

        /// <summary>
        /// Moving the exposure slider always switches to manual exposure. Clearing CheckBoxExp
        /// raises CheckBoxExp_Unchecked first, which sends the device's current exposure with flag
        /// 0; after that this handler sends the new slider value with flag 0.
        /// </summary>
        private void SliderExp_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            if (false == isCanChange)
            {
                return;
            }
            if (false == global.isOpenCameraA)
            {
                return;
            }
            CheckBoxExp.IsChecked = false;
            int nExposure = (int)SliderExp.Value;
            int flag = 0;
            global.pVideoParamObj.isAutoExp = flag;
            SetCameraCotrolParms(VideoExposure, nExposure, flag);
            LableExp.Content = Convert.ToString(nExposure);
            global.pVideoParamObj.Exposure = nExposure;
        }

        /// <summary>
        /// Turns automatic exposure on while keeping the device's current exposure value. It
        /// updates the label but not the slider, and does nothing if the device read fails.
        /// </summary>
        private void CheckBoxExp_Checked(object sender, RoutedEventArgs e)
        {
            if (false == isCanChange)
            {
                return;
            }
            if (false == global.isOpenCameraA)
            {
                return;
            }
            int min = 0;
            int max = 0;
            int descVal = 0;
            int curVal = 0;
            int flag = 0;
            int ret = GetCameraCotrolParms(VideoExposure, ref min, ref max, ref descVal, ref curVal, ref flag);
            if (0 == ret)
            {
                flag = 1;
                global.pVideoParamObj.isAutoExp = flag;
                SetCameraCotrolParms(VideoExposure, curVal, flag);
                LableExp.Content = Convert.ToString(curVal);
            }
        }

        /// <summary>
        /// Turns automatic exposure off, keeping the device's current exposure as the manual value;
        /// the slider is not moved.
        /// </summary>
        private void CheckBoxExp_Unchecked(object sender, RoutedEventArgs e)
        {
            if (false == isCanChange)
            {
                return;
            }
            if (false == global.isOpenCameraA)
            {
                return;
            }
            int min = 0;
            int max = 0;
            int descVal = 0;
            int curVal = 0;
            int flag = 0;
            int ret = GetCameraCotrolParms(VideoExposure, ref min, ref max, ref descVal, ref curVal, ref flag);
            if (0 == ret)
            {
                flag = 0;
                global.pVideoParamObj.isAutoExp = flag;
                SetCameraCotrolParms(VideoExposure, curVal, flag);
                LableExp.Content = Convert.ToString(curVal);
            }
        }

        /// <summary>
        /// Restores the device defaults through SetVideoDefaultParam, but only after the gate opens
        /// and while a camera is open.
        /// </summary>
        private void Bt_Default_Click(object sender, RoutedEventArgs e)
        {
            if (false == isCanChange)
            {
                return;
            }
            if (false == global.isOpenCameraA)
            {
                return;
            }
            SetVideoDefaultParam();
        }

        /// <summary>
        /// Shows the native camera settings window; VideoParamsChangeCallBackFunc is the path for
        /// bringing any resulting changes back into this dialog.
        /// </summary>
        private void Bt_More_Click(object sender, RoutedEventArgs e)
        {
            if (false == isCanChange)
            {
                return;
            }
            if (false == global.isOpenCameraA)
            {
                return;
            }
            ShowCameraSettingWindow();
        }

        /// <summary>
        /// Switches the video format and rebuilds the resolution list. It is skipped for Wi-Fi
        /// cameras and when the device reports one format or fewer. global.GaoqingGaosu is stored
        /// before the resolution count is checked, so it keeps the new index even when no
        /// resolutions are found. The new selection is the previously chosen "width*height" if it
        /// is still listed, otherwise the tallest resolution.
        /// </summary>
        private void VideoFormatCbBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (false == isCanChange)
            {
                return;
            }
            if (true == global.isWifiCamera)
            {
                return;
            }
            // The current resolution text is saved before Items.Clear below removes it, so the
            // same size can be selected again in the new format.
            string sRes = "";
            if (PreResCbBox.Items.Count > 0 && PreResCbBox.SelectedItem != null)
            {
                sRes = PreResCbBox.SelectedItem.ToString();
            }
            int formatType = -1;
            int videoCount = GetVideoFormatCount(global.pCamera.id, ref formatType);
            if (videoCount <= 1)
            {
                return;
            }
            global.GaoqingGaosu = VideoFormatCbBox.SelectedIndex;
            //更新分辨率
            int count = GetResolutionCountEx(global.pCamera.id, global.GaoqingGaosu);
            if (count <= 0)
            {
                return;
            }
            MainWindow pMain = (MainWindow)Owner;
            // The combo and the width and height lists are cleared and rebuilt together, so index
            // i means the same size in all three. A failed GetResolution skips the entry in all of
            // them.
            PreResCbBox.Items.Clear();
            global.pCamera.pResWidths.Clear();
            global.pCamera.pResHeights.Clear();
            int width, height;
            width = 0;
            height = 0;
            for (var i = 0; i < count; i++)
            {
                // GetResolution is given only an index; it is called right after
                // GetResolutionCountEx for this device and format.
                int ret = GetResolution(i, ref width, ref height);
                if (0 == ret)
                {
                    global.pCamera.pResWidths.Add(width);
                    global.pCamera.pResHeights.Add(height);
                    string str = Convert.ToString(width) + "*" + Convert.ToString(height);
                    PreResCbBox.Items.Add(str);
                }
                
            }
            // Finds the first entry with the largest height. For heights 480, 720 and 1080,
            // max_pos becomes 2; on a tie the earlier index is kept.
            int max = 0;
            int max_pos = 0;
            for (int i = 0; i < global.pCamera.pResHeights.Count; i++)
            {
                if (global.pCamera.pResHeights[i] > max)
                {
                    max = global.pCamera.pResHeights[i];
                    max_pos = i;
                }
            }
            // A saved selection that is still present overrides the tallest pick. For example,
            // with saved "1280*720" at index 1, max_pos becomes 1.
            for (int i = 0; i < PreResCbBox.Items.Count; i++)
            {
                if (PreResCbBox.Items[i].ToString() == sRes)
                {
                    max_pos = i;
                    break;
                }
            }
            // After Items.Clear the selection is empty, so this assignment raises
            // PreResCbBox_SelectionChanged, which applies the resolution and hides the dialog.
            PreResCbBox.SelectedIndex =max_pos;
        }

        /// <summary>
        /// Stores the selected language text, which LoadOcrLanguage matches against when the dialog
        /// loads again.
        /// </summary>
        private void OcrLanguageCbBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (false == isCanChange)
            {
                return;
            }
            global.OcrOutLanguage = OcrLanguageCbBox.SelectedItem.ToString();
        }

        /// <summary>
        /// Stores the selected OCR output format index once the gate is open. It is reached both
        /// from the RequestBringIntoView event and from the SelectionChanged hook set up in the
        /// constructor.
        /// </summary>
        private void OcrFormatCbBox_RequestBringIntoView(object sender, RequestBringIntoViewEventArgs e)
        {
            if (false == isCanChange)
            {
                return;
            }
            // The format is stored on a selection change and when the combo box requests to be
            // brought into view.
            global.OcrOutFormat = OcrFormatCbBox.SelectedIndex;
        }

        /// <summary>
        /// Not gated by isCanChange, so setting SaveCheckBox.IsChecked in Window_Loaded also runs
        /// this and writes the same value back. GetAndSetVideoParameter reads this flag.
        /// </summary>
        private void SaveCheckBox_Checked(object sender, RoutedEventArgs e)
        {
            global.isSaveConfig = true;
        }

        /// <summary>
        /// Also ungated; clearing the box turns off the extra exposure send in
        /// GetAndSetVideoParameter.
        /// </summary>
        private void SaveCheckBox_Unchecked(object sender, RoutedEventArgs e)
        {
            global.isSaveConfig = false;
        }
    }
}
