using System;
using System.Windows;
using System.Windows.Media;
using System.Windows.Media.Imaging;

namespace sylatec
{
    /// <summary>
    /// The second camera's live view, opened and closed by the toolbar's AssistBt through
    /// DevCaptureB.dll, the library's copy for a second device.
    /// </summary>
    public partial class AssistCamDlg : Window
    {
        /// <summary>
        /// Kept in a field so the garbage collector cannot reclaim it while native code holds it.
        /// </summary>
        private CameraHelp.PFCALLBACK CallBackFuncB = null;
        private WriteableBitmap mWBitmapB;
        private Int32Rect CamRectB;
        private bool isOpenCameraB = false;
        private delegate void UpdateUiDelegate(IntPtr buf, int width, int height);

        public AssistCamDlg()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Opens the camera that the main view does not use at its tallest resolution. A failure
        /// shows MsgDialog tip 15.
        /// </summary>
        public void toOpenSlaveCamera()
        {
            if (isOpenCameraB)
                return;
            int index = (global.pCamera.id == 0) ? 1 : 0;

            int width = 640, height = 480, pos = 0;
            int count = CameraHelp.GetResolutionCountB(index);
            int revw = 0, revh = 0;
            for (int i = 0; i < count; i++)
            {
                if (CameraHelp.GetResolutionB(i, ref revw, ref revh) == 0 && (i == 0 || revh > height))
                {
                    width = revw;
                    height = revh;
                    pos = i;
                }
            }
            CameraHelp.SetResolutionB(pos, pos);

            mWBitmapB = new WriteableBitmap(width, height, 72, 72, PixelFormats.Bgr24, null);
            CamRectB = new Int32Rect(0, 0, width, height);
            SlaveImage.Source = mWBitmapB;

            if (CallBackFuncB == null)
            {
                CallBackFuncB = new CameraHelp.PFCALLBACK(SlaveCameraProFunc);
                CameraHelp.SetCallBackFunctionB(CallBackFuncB);
            }
            if (CameraHelp.OpenDeviceB(index, width, height, IntPtr.Zero, false) != 0)
            {
                CameraHelp.CloseDeviceB();
                MsgDialog mMsgDialog = new MsgDialog();
                mMsgDialog.TipsIndex = 15;
                mMsgDialog.Bt_check.Visibility = System.Windows.Visibility.Hidden;
                mMsgDialog.ShowDialog();
                return;
            }
            isOpenCameraB = true;
        }

        public void toCloseSlaveCamera()
        {
            if (!isOpenCameraB)
                return;
            isOpenCameraB = false;
            CameraHelp.CloseDeviceB();
        }

        /// <summary>
        /// Frame callback of the second camera: queues the Bgr24 frame for the UI thread.
        /// </summary>
        private int SlaveCameraProFunc(IntPtr buf, int width, int height)
        {
            if (isOpenCameraB)
            {
                this.Dispatcher.BeginInvoke(new UpdateUiDelegate(SlaveCameraPaint), buf, width, height);
            }
            return 0;
        }

        private void SlaveCameraPaint(IntPtr buf, int width, int height)
        {
            if (isOpenCameraB && buf != IntPtr.Zero && width == CamRectB.Width && height == CamRectB.Height)
            {
                mWBitmapB.WritePixels(CamRectB, buf, width * height * 3, mWBitmapB.BackBufferStride);
            }
        }
    }
}
