/*
 * Shows a full-window overlay where the user picks a screen region, starts and stops recording it
 * through CameraHelp, and displays the elapsed time. The region is kept in
 * global.pVideoRecordDlgX/Y/W/H in owner-window units. The size-changed handler, the MyMark
 * drag-complete handler and bt1 to bt4 all write that region and re-place ButtonPanel, StartBt,
 * StopBt and TimeStr around it. Starting scales the region to desktop pixels and uses a one-shot
 * 100 ms timer to call Start_REC, register RecordCallBackFunc, lock the region and open VideoTime.
 * Elapsed time flows from the callback through Dispatcher.BeginInvoke into UiUpdate, and
 * StopVideoRecord (StopBt or F9) undoes all of this and adds the file to the owner's preview list.
 */
using System;
using System.Windows.Threading;

using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Imaging;
using RisCaptureLib;
using System.Windows.Media;
using System.ComponentModel;
using System.Windows.Input;
using System.Threading;

namespace sylatec
{
    /// <summary>
    /// Interaction logic for VideoRecDlg.xaml
    /// </summary>
    public partial class VideoRecDlg : Window
    {
        /// <summary>
        /// Set true when a start is requested, cleared again if Start_REC fails or when
        /// StopVideoRecord runs. It guards against double start and double stop, and UiUpdate
        /// checks it so queued time updates arriving after a stop are dropped.
        /// </summary>
        public bool isRecord = false;                               //是否正在录像
        /// <summary>
        /// Elapsed seconds computed by RecordCallBackFunc. It is reset to 0 on each start and stop.
        /// </summary>
        private int count = 0;                                      //录制视频的时间
        /// <summary>
        /// Overwritten by CameraHelp.GetDeskTopWidthHeight on every start, with 1920x1080 used when
        /// the query gives a non-positive value.
        /// </summary>
        int DeskTopWidth = 1024, DeskTopHeight = 768;               //视频的宽和高（桌面的宽、高）
        string videoSavePath = "";                                  //视频保存的路径
        int fps = 10;                                               //录制视频的帧数
        /// <summary>
        /// Held in a field so the delegate handed to CameraHelp.SetRECCallBack stays referenced by
        /// this window until StopVideoRecord sets it back to null.
        /// </summary>
        private CameraHelp.PMYRECORDCALLBACK CallBackFunc = null;   //callback录像时间

        public VideoTime mVideoTime;                                //视频定时录制的dlg
        public VideoParamsDlg mVideoParamsDlg;                      //视频参数的dlg
        public TipsDlg mTipsDlg;                                    //提示对话框（es）

        /// <summary>
        /// Lets RecordCallBackFunc queue UiUpdate on the dispatcher with the elapsed seconds as its
        /// single argument.
        /// </summary>
        private delegate void RecordUiDelegate(int show);

        //初始化视频录制dlg
        public VideoRecDlg()
        {
            InitializeComponent();
        }

        // 关闭所有dlg
        private void Window_Closing(object sender, CancelEventArgs e)
        {
            //关闭参数视频dlg
            if (mVideoParamsDlg != null)
            {
                // Child dialogs are closed and their fields nulled so bt6 and the start handler
                // see them as absent.
                mVideoParamsDlg.Close();
                mVideoParamsDlg = null;
            }
            //关闭视频定时录制时间设置dlg
            if (mVideoTime != null)
            {
                mVideoTime.Close();
                mVideoTime = null;
            }

            // Unsubscribes the same handlers Window_Loaded added, so the static MyMark delegates
            // stop calling into a closed window.
            MyMark.pMarkDragStartDelegate -= MarkDragStartEvent;
            MyMark.pMarkDragCompleteDelegate -= MarkDragCompleteEvent;
        }

        // 初始化加载视频录制dlg
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            ResourceDictionary dict = null;
            // The language resource dictionary replaces any previously merged one, so only one
            // language set is active.
            dict = global.GetResourceDictionary(global.pLangusge);
            if (dict != null)
            {
                if (this.Resources.MergedDictionaries.Count > 0)
                {
                    this.Resources.MergedDictionaries.Clear();
                }
                this.Resources.MergedDictionaries.Add(dict);
            }

            // Subscribed here and removed in Window_Closing, so they must stay paired. Each load
            // without a matching close would add another subscription.
            MyMark.pMarkDragStartDelegate += new MaskCanvas.MarkDragStartDelegate(MarkDragStartEvent);
            MyMark.pMarkDragCompleteDelegate += new MaskCanvas.MarkDragCompleteDelegate(MarkDragCompleteEvent);
        }

        private void Window_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            // Assumes Owner is a MainWindow and stretches this overlay over it at 0,0, so canvas
            // coordinates equal owner-window coordinates.
            MainWindow pMainWindow = (MainWindow)(this.Owner);
            this.Width = pMainWindow.Width;
            this.Height = pMainWindow.Height;
            this.Top = 0;
            this.Left = 0;

            double tLeft = 0;
            double tTop = 0;
            tLeft = global.pVideoRecordDlgX;
            tTop = global.pVideoRecordDlgY;
            // Both stored coordinates below -10 means no saved position, so the region is centred.
            // For example, an owner of 1920x1080 with a 1024x768 region gives left 448 and top
            // 156.
            if ((global.pVideoRecordDlgX < -10) && (global.pVideoRecordDlgY < -10))
            {
                tLeft = (pMainWindow.Width - global.pVideoRecordDlgW) / 2;
                tTop = (pMainWindow.Height - global.pVideoRecordDlgH) / 2;
            }
            //根据录像dlg的left和top属性，在屏幕中间显示。

            global.pVideoRecordDlgX = (int)tLeft;
            global.pVideoRecordDlgY = (int)tTop;
            // The indicator is set first because the controls below are placed from the region
            // MyMark reports back, not from the raw values.
            MyMark.SetIndicatoRect(tLeft, tTop, global.pVideoRecordDlgW, global.pVideoRecordDlgH, true);
            Rect sizeRect = MyMark.GetIndicatorRegion();
            // ButtonPanel sits 3 px in from the left and 2 px above the bottom edge, and is 6 px
            // narrower than the region so it stays inside.
            tLeft = sizeRect.Left + 3;              //居中显示录像时间的UI控件
            tTop = sizeRect.Bottom - ButtonPanel.ActualHeight - 2;
            ButtonPanel.SetValue(Canvas.LeftProperty, tLeft);
            ButtonPanel.SetValue(Canvas.TopProperty, tTop);
            double btWidth = (double)(global.pVideoRecordDlgW - 6);
            ButtonPanel.SetValue(Canvas.WidthProperty, btWidth);

            tLeft = sizeRect.Left + (sizeRect.Width - StartBt.ActualWidth) / 2;              //居中显示开始图片
            tTop = sizeRect.Top + (sizeRect.Height - StartBt.ActualHeight) / 2;
            StartBt.SetValue(Canvas.LeftProperty, tLeft);
            StartBt.SetValue(Canvas.TopProperty, tTop);

            // StopBt goes 2 px beyond the right edge of the region, outside the recorded area, and
            // is vertically centred.
            tLeft = sizeRect.Left + global.pVideoRecordDlgW + 2;              //居中显示停止图片
            tTop = sizeRect.Top + (global.pVideoRecordDlgH - StopBt.ActualHeight) / 2;
            StopBt.SetValue(Canvas.LeftProperty, tLeft);
            StopBt.SetValue(Canvas.TopProperty, tTop);

            // TimeStr is right-aligned to the region's right edge, 2 px below its top.
            tLeft = sizeRect.Left + global.pVideoRecordDlgW - TimeStr.ActualWidth;              //右沿显示录像时间
            tTop = sizeRect.Top + 2;
            TimeStr.SetValue(Canvas.LeftProperty, tLeft);
            TimeStr.SetValue(Canvas.TopProperty, tTop);
        }

        // 录像范围可以拉动时，开始更改范围，暂时隐藏UI
        private void MarkDragStartEvent()
        {
            // Hides the controls while the region is dragged. MarkDragCompleteEvent shows them
            // again; StopBt and TimeStr are left as they are.
            ButtonPanel.Visibility = Visibility.Hidden;
            StartBt.Visibility = Visibility.Hidden;
        }

        // 录像范围可以拉动改变完成，更新定时录像dlg中开始和结束的文本，保存新的右键范围，隐藏UI
        private void MarkDragCompleteEvent(double x, double y, double w, double h)
        {
            // The region is read back from MyMark rather than taken from the handler's arguments.
            // It is then stored in the globals that the next start scales to desktop pixels.
            Rect rect2 = MyMark.GetIndicatorRegion();
            global.pVideoRecordDlgX = (int)(rect2.X);
            global.pVideoRecordDlgY = (int)(rect2.Y);
            global.pVideoRecordDlgW = (int)(rect2.Width);
            global.pVideoRecordDlgH = (int)(rect2.Height);
            // Same layout rules as Window_SizeChanged, applied to the new region.
            double tLeft = rect2.Left + 3;
            double tTop = rect2.Bottom - ButtonPanel.ActualHeight - 2;
            ButtonPanel.SetValue(Canvas.LeftProperty, tLeft);
            ButtonPanel.SetValue(Canvas.TopProperty, tTop);
            double btWidth = rect2.Width - 6;
            ButtonPanel.SetValue(Canvas.WidthProperty, btWidth);

            tLeft = rect2.Left + (rect2.Width - StartBt.ActualWidth) / 2;
            tTop = rect2.Top + (rect2.Height - StartBt.ActualHeight) / 2;
            StartBt.SetValue(Canvas.LeftProperty, tLeft);
            StartBt.SetValue(Canvas.TopProperty, tTop);

            tLeft = rect2.Left + global.pVideoRecordDlgW + 2;
            tTop = rect2.Top + (global.pVideoRecordDlgH - StopBt.ActualHeight) / 2;
            StopBt.SetValue(Canvas.LeftProperty, tLeft);
            StopBt.SetValue(Canvas.TopProperty, tTop);

            tLeft = rect2.Left + global.pVideoRecordDlgW - TimeStr.ActualWidth;
            tTop = rect2.Top + 2;
            TimeStr.SetValue(Canvas.LeftProperty, tLeft);
            TimeStr.SetValue(Canvas.TopProperty, tTop);
            StartBt.Visibility = Visibility.Visible;
            ButtonPanel.Visibility = Visibility.Visible;
        }

        private void StartBt_MouseEnter(object sender, MouseEventArgs e)
        {
            // Swaps the start image for its hover version; StartBt_MouseLeave restores it.
            StartBt.Source = new BitmapImage(new Uri("/Images/StartRecB.png", UriKind.Relative));
        }

        private void StartBt_MouseLeave(object sender, MouseEventArgs e)
        {
            StartBt.Source = new BitmapImage(new Uri("/Images/StartRec.png", UriKind.Relative));
        }

        //回调函数记录当前录制视频的时间
        private void RecordCallBackFunc(int videoFps)
        {
            // The callback value is divided by fps to get seconds, or for record format 1 by 1000.
            // With fps 8, a value of 240 gives 30; in format 1, a value of 30000 gives 30.
            count = videoFps / fps;     //定时：视频录制定时控制
            if (global.pRecordFormat == 1)
            {
                count = videoFps / 1000;
            }

            // BeginInvoke queues UiUpdate on this window's dispatcher thread, so TimeStr is only
            // changed there and the callback does not wait for the UI.
            this.Dispatcher.BeginInvoke(new RecordUiDelegate(UiUpdate), new Object[] { count });
        }

        //更新录制视频的时间
        private void UiUpdate(int timeCount)
        {
            // Updates queued before a stop arrive after isRecord is cleared and are ignored, so
            // the hidden text is not rewritten.
            if (isRecord == false) return;
            // Splits seconds into hours, minutes and seconds. For example, 3725 gives h=1,
            // m=(3725-3600)/60=2 and s=3725-3600-120=5. Each part is passed to
            // global.SuffixSupplyZero with 2.
            int h = timeCount / 60 / 60;
            int m = (timeCount - h * 60 * 60) / 60;
            int s = timeCount - (h * 60 * 60) - (m * 60);
            TimeStr.Text = global.SuffixSupplyZero(h, 2) + ":" +
                  global.SuffixSupplyZero(m, 2) + ":" +
                  global.SuffixSupplyZero(s, 2);
        }

        /// <summary>
        /// 开始录制视频
        /// isRecord视频正在录制
        /// </summary>
        private void StartBt_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // The parameters dialog is closed before starting so its settings cannot be edited
            // during recording.
            if (mVideoParamsDlg != null)
            {
                mVideoParamsDlg.Close();
                mVideoParamsDlg = null;
            }

            //开始录像时如果正在录像则不改变UI
            if (isRecord == false)
            {
                //设置视频保存
                isRecord = true;
                // Set before anything else so a second click during the 100 ms delay falls through
                // the guard above.
                count = 0;//开始录制视频

                //视频保存路径
                string timeStr = System.DateTime.Now.ToString("yyyyMMddHHmmssfff");
                // The file name is a timestamp down to milliseconds in global.ImagesFolder. The
                // extension is .avi by default, .wmv for format 1 and .mp4 for format 2.
                videoSavePath = global.ImagesFolder + "\\" + timeStr + ".avi";
                if (global.pRecordFormat == 1)      //录制格式wmv
                {
                    videoSavePath = global.ImagesFolder + "\\" + timeStr + ".wmv";
                }
                if (global.pRecordFormat == 2)      //录制格式mp4
                {
                    videoSavePath = global.ImagesFolder + "\\" + timeStr + ".mp4";
                }
                // The path is passed to Start_REC as bytes in the system default encoding.
                byte[] pBuf = System.Text.Encoding.Default.GetBytes(videoSavePath);

                //录制类型:正常模式Normal and 轮询模式(每秒4张图片，2秒一个视频)
                if (global.pRecordType == 0)
                {
                    CameraHelp.SetRECType(0);
                }
                else
                {
                    CameraHelp.SetRECType(1);
                }

                //录制视频的fps和分辨率
                if (global.pRecordFps == 0)
                {
                    fps = 10;
                }
                if (global.pRecordFps == 1)
                {
                    fps = 15;
                }
                if (global.pRecordFps == 2)
                {
                    fps = 20;
                }
                if (global.pRecordFps == 3)
                {
                    fps = 25;
                }
                if (global.pRecordFps == 4)
                {
                    fps = 30;
                }

                fps = 8;    //一个小时的视频保证没有断开
                //视频大小：桌面的大小
                CameraHelp.GetDeskTopWidthHeight(ref DeskTopWidth, ref DeskTopHeight);
                // A non-positive width or height from the query is replaced with 1920 or 1080.
                if (DeskTopWidth <= 0)
                {
                    DeskTopWidth = 1920;
                }
                if (DeskTopHeight <= 0)
                {
                    DeskTopHeight = 1080;
                }
                MainWindow window = (MainWindow)(this.Owner);
                // Desktop pixels per owner-window unit, used to map the region into screen
                // coordinates.
                double rateW = DeskTopWidth / window.Width;
                double rateH = DeskTopHeight / window.Height;
                int x = (int)(global.pVideoRecordDlgX * rateW);
                int y = (int)(global.pVideoRecordDlgY * rateH);
                int w = (int)(global.pVideoRecordDlgW * rateW);
                int h = (int)(global.pVideoRecordDlgH * rateH);
                // The region is moved 4 px inward and shrunk by 5, then width and height are
                // rounded down to a multiple of 4. For example, a desktop of 1920x1080 over a
                // 1280x720 window gives rate 1.5, so a region of 128,72,640x480 becomes
                // 196,112,952x712.
                x += 4; y += 4;
                w -= 5; h -= 5;
                w = w / 4;
                h = h / 4;
                w = w * 4;
                h = h * 4;
                CameraHelp.SetScreenRect(x, y, w, h);
                
                // Moves focus to the main window before the delayed start.
                window.Focus();

                //设置视频录制的视频开始时间
                DispatcherTimer timer = new DispatcherTimer();
                // One-shot delay: Start_REC runs about 100 ms after this handler returns, on the
                // UI thread.
                timer.Interval = new TimeSpan(0/*时*/, 0/*分*/, 0/*秒*/, 0, 100/*毫秒*/);
                timer.Tick += new EventHandler(delegate(object s, EventArgs args)
                {
                    // Stopped first so the tick fires only once.
                    timer.Stop();//停止定时
                    // A non-zero result means recording did not start. isRecord is cleared so
                    // StartBt can be clicked again, and a message is shown.
                    int res = CameraHelp.Start_REC(pBuf, fps, 1, 0);
                    if (res != 0)
                    {
                        isRecord = false;
                        this.Visibility = Visibility.Visible;
                        //启动录制失败
                        string tipsStr = "启动录像失败！";
                        if (global.pLangusge == 0)
                        {
                            tipsStr = "启动录像失败！";
                        }
                        if (global.pLangusge == 1)
                        {
                            tipsStr = "启动录像失败！";
                        }
                        if (global.pLangusge == 2)
                        {
                            tipsStr = "Start video failed!";
                        }
                        MessageBox.Show(tipsStr);
                        return;
                    }

                    // The callback is registered only when none is held. StopVideoRecord nulls the
                    // field, so each successful start registers it again.
                    if (CallBackFunc == null)
                    {
                        CallBackFunc = new CameraHelp.PMYRECORDCALLBACK(RecordCallBackFunc);
                        CameraHelp.SetRECCallBack(CallBackFunc);
                    }

                    //启动录制成功：更改按钮的状态，更改文本的状态
                    StartBt.Visibility = Visibility.Hidden;
                    ButtonPanel.Visibility = Visibility.Hidden;
                    TimeStr.Visibility = Visibility.Visible;
                    StopBt.Visibility = Visibility.Visible;

                    // Disabling MyMark stops the region from being dragged during recording;
                    // StopVideoRecord enables it again.
                    MyMark.IsEnabled = false;

                    // The timer window lives as long as the recording; its stop button and
                    // BottomToolDlg.BtVideo_Click close it.
                    mVideoTime = new VideoTime();
                    mVideoTime.Owner = this;
                    mVideoTime.videoSavePath = videoSavePath;
                    mVideoTime.Show();
                });
                timer.Start();
            }
        }

        //手动停止视频录制
        public void StopVideoRecord()
        {
            //停止录像时如果没有录像则不改变UI
            if (isRecord == true)
            {
                //Stop video save
                isRecord = false;
                // Recording is stopped before the callback is cleared and null is passed to
                // SetRECCallBack.
                CameraHelp.Stop_REC();
                this.CallBackFunc = null;
                CameraHelp.SetRECCallBack(CallBackFunc);

                TimeStr.Visibility = Visibility.Hidden;
                StopBt.Visibility = Visibility.Hidden;
                StartBt.Visibility = Visibility.Visible;
                ButtonPanel.Visibility = Visibility.Visible;
                // The whole overlay is hidden after a stop, and the controls are reset to their
                // pre-recording state for the next time it is shown.
                this.Visibility = Visibility.Hidden;

                MyMark.IsEnabled = true;
                // 停止后录像时间变为0
                Thread.Sleep(100);
                // Blocks the UI thread for 100 ms before resetting the elapsed count.
                count = 0;

                //提示对话框（es）：显示路径
                mTipsDlg = new TipsDlg();
                mTipsDlg.videoPathText.Text = videoSavePath;
                // Modal, so the preview list is updated only after the path dialog is closed.
                mTipsDlg.ShowDialog();

                //保存后新的图片后更新预览列表
                try
                {
                    MainWindow mMainWindow = (MainWindow)(this.Owner);
                    //获取文件名和文件路径
                    string filePath = videoSavePath;
                    // Takes everything after the last backslash as the file name. For example, a
                    // path "D:\out\a.avi" gives "a.avi".
                    int subPos = filePath.LastIndexOf("\\");
                    string fileName = filePath.Substring(subPos + 1, filePath.Length - subPos - 1);

                    PreviewPhoto photo = new PreviewPhoto();
                    photo.SourceImage = mMainWindow.CreateImageSourceThumbnia(filePath, 100, 75);       //创建缩略图
                    photo.ImageName = fileName;
                    photo.ImagePath = filePath;

                    // Adds the thumbnail to the owner's preview list and scrolls to the new last
                    // item.
                    mMainWindow.mImageListDlg.PreviewImgList.Items.Add(photo);
                    mMainWindow.mImageListDlg.PreviewImgList.ScrollIntoView(mMainWindow.mImageListDlg.PreviewImgList.Items[mMainWindow.mImageListDlg.PreviewImgList.Items.Count - 1]);
                }
                catch (Exception ex) { }
            }
        }

        //设置视频录制大小：全屏
        private void bt1_Click(object sender, RoutedEventArgs e)
        {
            // Full-window region at 0,0 with the owner's size.
            MainWindow window = (MainWindow)(this.Owner);
            double tLeft = 0;
            double tTop = 0;
            tLeft = 0;
            tTop = 0;

            MyMark.SetIndicatoRect(tLeft, tTop, window.Width, window.Height, true);

            double btLeft = tLeft + 3;
            double btTop = tTop + window.Height - ButtonPanel.ActualHeight - 2;
            ButtonPanel.SetValue(Canvas.LeftProperty, btLeft);
            ButtonPanel.SetValue(Canvas.TopProperty, btTop);

            double w = window.Width - 6;
            ButtonPanel.SetValue(Canvas.WidthProperty, w);
            btLeft = tLeft + (window.Width - StartBt.ActualWidth) / 2;
            btTop = tTop + (window.Height - StartBt.ActualHeight) / 2;
            StartBt.SetValue(Canvas.LeftProperty, btLeft);
            StartBt.SetValue(Canvas.TopProperty, btTop);
            // Unlike the other sizes, StopBt is placed 1 px inside the right edge, because the
            // region's right edge is the window's edge.
            btLeft = tLeft + window.Width - StopBt.ActualWidth - 1;
            btTop = tTop + (window.Height - StopBt.ActualHeight) / 2;
            StopBt.SetValue(Canvas.LeftProperty, btLeft);
            StopBt.SetValue(Canvas.TopProperty, btTop);
            btLeft = tLeft + window.Width - TimeStr.ActualWidth;
            btTop = tTop + 2;
            TimeStr.SetValue(Canvas.LeftProperty, btLeft);
            TimeStr.SetValue(Canvas.TopProperty, btTop);

            // Saved so the next start and the next size change use this region.
            global.pVideoRecordDlgX = (int)tLeft;
            global.pVideoRecordDlgY = (int)tTop;
            global.pVideoRecordDlgW = (int)window.Width;
            global.pVideoRecordDlgH = (int)window.Height;
        }

        //设置视频录制大小：XGA
        private void bt2_Click(object sender, RoutedEventArgs e)
        {
            MainWindow window = (MainWindow)(this.Owner);
            double tLeft = 0;
            double tTop = 0;
            // A fixed 1024x768 region centred in the owner window. The width and height are
            // repeated as literals below, including 1018 for the panel (1024 minus 6).
            tLeft = (window.Width - 1024) / 2;
            tTop = (window.Height - 768) / 2;

            MyMark.SetIndicatoRect(tLeft, tTop, 1024, 768, true);

            double btLeft = tLeft + 3;
            double btTop = tTop + 768 - ButtonPanel.ActualHeight - 2;
            ButtonPanel.SetValue(Canvas.LeftProperty, btLeft);
            ButtonPanel.SetValue(Canvas.TopProperty, btTop);
            double w = 1018;
            ButtonPanel.SetValue(Canvas.WidthProperty, w);
            btLeft = tLeft + (1024 - StartBt.ActualWidth) / 2;
            btTop = tTop + (768 - StartBt.ActualHeight) / 2;
            StartBt.SetValue(Canvas.LeftProperty, btLeft);
            StartBt.SetValue(Canvas.TopProperty, btTop);
            btLeft = tLeft + 1024 + 2;
            btTop = tTop + (768 - StopBt.ActualHeight) / 2;
            StopBt.SetValue(Canvas.LeftProperty, btLeft);
            StopBt.SetValue(Canvas.TopProperty, btTop);
            btLeft = tLeft + 1024 - TimeStr.ActualWidth;
            btTop = tTop + 2;
            TimeStr.SetValue(Canvas.LeftProperty, btLeft);
            TimeStr.SetValue(Canvas.TopProperty, btTop);

            global.pVideoRecordDlgX = (int)tLeft;
            global.pVideoRecordDlgY = (int)tTop;
            global.pVideoRecordDlgW = 1024;
            global.pVideoRecordDlgH = 768;
        }

        //设置视频录制大小：SVGA
        private void bt3_Click(object sender, RoutedEventArgs e)
        {
            MainWindow window = (MainWindow)(this.Owner);
            double tLeft = 0;
            double tTop = 0;
            // A fixed 800x600 region centred in the owner; the layout rules are the same as for
            // bt2.
            tLeft = (window.Width - 800) / 2;
            tTop = (window.Height - 600) / 2;

            MyMark.SetIndicatoRect(tLeft, tTop, 800, 600, true);

            double btLeft = tLeft + 3;
            double btTop = tTop + 600 - ButtonPanel.ActualHeight - 2;
            ButtonPanel.SetValue(Canvas.LeftProperty, btLeft);
            ButtonPanel.SetValue(Canvas.TopProperty, btTop);
            double w = 800 - 6;
            ButtonPanel.SetValue(Canvas.WidthProperty, w);
            btLeft = tLeft + (800 - StartBt.ActualWidth) / 2;
            btTop = tTop + (600 - StartBt.ActualHeight) / 2;
            StartBt.SetValue(Canvas.LeftProperty, btLeft);
            StartBt.SetValue(Canvas.TopProperty, btTop);
            btLeft = tLeft + 800 + 2;
            btTop = tTop + (600 - StopBt.ActualHeight) / 2;
            StopBt.SetValue(Canvas.LeftProperty, btLeft);
            StopBt.SetValue(Canvas.TopProperty, btTop);
            btLeft = tLeft + 800 - TimeStr.ActualWidth;
            btTop = tTop + 2;
            TimeStr.SetValue(Canvas.LeftProperty, btLeft);
            TimeStr.SetValue(Canvas.TopProperty, btTop);

            global.pVideoRecordDlgX = (int)tLeft;
            global.pVideoRecordDlgY = (int)tTop;
            global.pVideoRecordDlgW = 800;
            global.pVideoRecordDlgH = 600;
        }

        //设置视频录制大小：VGA
        private void bt4_Click(object sender, RoutedEventArgs e)
        {
            MainWindow window = (MainWindow)(this.Owner);
            double tLeft = 0;
            double tTop = 0;
            // A fixed 640x480 region centred in the owner; the layout rules are the same as for
            // bt2.
            tLeft = (window.Width - 640) / 2;
            tTop = (window.Height - 480) / 2;

            MyMark.SetIndicatoRect(tLeft, tTop, 640, 480, true);

            double btLeft = tLeft + 3;
            double btTop = tTop + 480 - ButtonPanel.ActualHeight - 2;
            ButtonPanel.SetValue(Canvas.LeftProperty, btLeft);
            ButtonPanel.SetValue(Canvas.TopProperty, btTop);
            double w = 640 - 6;
            ButtonPanel.SetValue(Canvas.WidthProperty, w);
            btLeft = tLeft + (640 - StartBt.ActualWidth) / 2;
            btTop = tTop + (480 - StartBt.ActualHeight) / 2;
            StartBt.SetValue(Canvas.LeftProperty, btLeft);
            StartBt.SetValue(Canvas.TopProperty, btTop);
            btLeft = tLeft + 640 + 2;
            btTop = tTop + (480 - StopBt.ActualHeight) / 2;
            StopBt.SetValue(Canvas.LeftProperty, btLeft);
            StopBt.SetValue(Canvas.TopProperty, btTop);
            btLeft = tLeft + 640 - TimeStr.ActualWidth;
            btTop = tTop + 2;
            TimeStr.SetValue(Canvas.LeftProperty, btLeft);
            TimeStr.SetValue(Canvas.TopProperty, btTop);

            global.pVideoRecordDlgX = (int)tLeft;
            global.pVideoRecordDlgY = (int)tTop;
            global.pVideoRecordDlgW = 640;
            global.pVideoRecordDlgH = 480;
        }

        //回到窗口
        private void bt5_Click(object sender, RoutedEventArgs e)
        {
            // Closes both child dialogs and hides the overlay. It does not call StopVideoRecord or
            // change isRecord.
            if (mVideoParamsDlg != null)
            {
                mVideoParamsDlg.Close();
                mVideoParamsDlg = null;
            }
            //关闭视频定时录制时间设置dlg
            if (mVideoTime != null)
            {
                mVideoTime.Close();
                mVideoTime = null;
            }

            this.Visibility = Visibility.Hidden;
            MainWindow window = (MainWindow)(this.Owner);
            window.Focus();
        }

        //设置录像参数
        private void bt6_Click(object sender, RoutedEventArgs e)
        {
            // Toggles the parameters dialog: it opens when absent and closes and clears when
            // present.
            if (mVideoParamsDlg == null)
            {
                Window window = Window.GetWindow(bt6);
                // The button's top-left corner in this window's coordinates. The dialog opens at
                // that point offset by the window's position, 40 px higher.
                Point p = bt6.TransformToAncestor(window).Transform(new Point(0, 0));
                //dlg跳到录像的上放显示
                mVideoParamsDlg = new VideoParamsDlg();
                mVideoParamsDlg.Owner = this;
                mVideoParamsDlg.Left = this.Left + p.X;
                mVideoParamsDlg.Top = this.Top + p.Y - 40;
                mVideoParamsDlg.Show();
            }
            else
            {
                mVideoParamsDlg.Close();
                mVideoParamsDlg = null;
            }
        }

        //鼠标点击显示：关闭当前dlg：结束录像
        private void StopBt_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Same path as F9; StopVideoRecord ignores the call when nothing is recording.
            StopVideoRecord();
        }

        private void Window_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            // Previewed at window level, so F9 stops recording whichever control has focus.
            if (e.Key == Key.F9)
            {
                StopVideoRecord();
            }
        }
    }
}
