/*
 * Shows the stop control while a video is recorded: pressing it tells the owning VideoRecDlg to
 * stop, closes this window and shows a TipsDlg with the saved path. Hovering swaps the button
 * image between two packaged pictures.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Imaging;

namespace sylatec
{
    /// <summary>
    /// VideoTime.xaml 的交互逻辑
    /// </summary>
    public partial class VideoTime : System.Windows.Window
    {
        public TipsDlg mTipsDlg;
        public string videoSavePath = "";
        public VideoTime()
        {
            InitializeComponent();
        }

        private void VideoStopBt_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // The Owner must be a VideoRecDlg, or this cast throws.
            VideoRecDlg tempDlg = (VideoRecDlg)this.Owner;
            tempDlg.StopVideoRecord();
            this.Close();

            // Clearing the owner's reference lets it create a new timer window for the next
            // recording.
            tempDlg.mVideoTime = null;
            // The tips window is created only once per instance and shown non-modally, with
            // videoSavePath set by the caller beforehand.
            if (mTipsDlg == null)
            {
                mTipsDlg = new TipsDlg();
                mTipsDlg.videoPathText.Text = this.videoSavePath;
                mTipsDlg.Show();
            }

            tempDlg.Focus();
        }

        private void Window_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {
        }

        private void VideoStopBt_MouseEnter(object sender, MouseEventArgs e)
        {
            this.VideoStopBt.Source = (ImageSource)new BitmapImage(new Uri("/Images/VideoStopB.png", UriKind.Relative));
        }

        private void VideoStopBt_MouseLeave(object sender, MouseEventArgs e)
        {
            this.VideoStopBt.Source = (ImageSource)new BitmapImage(new Uri("/Images/VideoStop.png", UriKind.Relative));
        }
    }
}
