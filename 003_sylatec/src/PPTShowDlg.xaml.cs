/*
 * Converts each slide of a presentation file into PNG files on a background thread and shows the
 * slides in a preview window. Window_Loaded starts the worker and opens the owner's progress
 * dialog as a modal dialog. The worker reports back only through Dispatcher.BeginInvoke calls to
 * SetProgressValuePro, which fills the thumbnail list and finally shows the first slide. Clicking
 * a thumbnail or turning the mouse wheel then changes the shown slide. The shared index pptPos
 * ties these handlers together. Every handler assumes this.Owner.Owner is a MainWindow.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.Windows.Shapes;
using Microsoft.Win32;
using System.Drawing;
using System.IO;
using System.Threading;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using Size = System.Windows.Size;
using System.Windows.Input;
using Spire.Presentation;

namespace sylatec
{
    public partial class PPTShowDlg : System.Windows.Window
    {
        /// <summary>
        /// Read by the worker thread, so it must be set before the window loads; each slide is
        /// written into pptFolderPath as "&lt;index&gt;.png".
        /// </summary>
        public string pptPath;
        public string pptFolderPath = "";
        /// <summary>
        /// Index into PreviewImgList of the slide on display, kept in step by completion, click and
        /// wheel handling.
        /// </summary>
        private int pptPos;
        /// <summary>
        /// Written only by the worker thread; it counts the slides saved so far.
        /// </summary>
        private int ppCount;

        public PPTShowDlg()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Fits the image inside the canvas, keeping its aspect ratio and centering it. For an
        /// 800x400 canvas (ratio 2) and a 960x540 slide (ratio about 1.78), the canvas is wider, so
        /// the height is 400, the width is 400*960/540 ≈ 711.1, x ≈ 44.4 and y = 0.
        /// </summary>
        private void SetBestSize(double preWidth, double pewHeight)
        {
            double newWidth;
            double newHeight;

            double cw = ImgCanvas.ActualWidth;
            double ch = ImgCanvas.ActualHeight;

            double canvas_ratio = cw / ch;
            double ppt_ratio = preWidth / pewHeight;

            if (canvas_ratio > ppt_ratio)
            {
                //if canvas wider, then scale so that height fills
                newHeight = ch;
                newWidth = ch * preWidth / pewHeight;
            }
            else
            {
                //otherwise scale so that width fills
                newWidth = cw;
                newHeight = cw * pewHeight / preWidth;
            }

            // Half of the unused space on each axis, so one offset is always zero and the other
            // centers the image.
            double x = (cw - newWidth) / 2;
            double y = (ch - newHeight) / 2;

            image1.SetValue(Canvas.LeftProperty, x);
            image1.SetValue(Canvas.TopProperty, y);
            image1.SetValue(FrameworkElement.WidthProperty, newWidth);
            image1.SetValue(FrameworkElement.HeightProperty, newHeight);



        }

        /// <summary>
        /// Reads the whole file into a byte array and decodes the bitmap from a MemoryStream, so
        /// the bitmap depends on no open file handle.
        /// </summary>
        private void toOpenImageAndShow(string ImgPath)
        {
            using (BinaryReader binReader = new BinaryReader(File.Open(ImgPath, FileMode.Open)))
            {

                @global.OpenImgPath = ImgPath;
                FileInfo fileInfo = new FileInfo(ImgPath);
                int numBytes = (int)fileInfo.Length;
                byte[] imagebytes = new byte[numBytes];
                imagebytes = binReader.ReadBytes((int)fileInfo.Length);
                binReader.Dispose();
                binReader.Close();

                // Detaches the previous bitmap before the new one is built.
                image1.Source = null;
                @global.ClearMemory();
                BitmapImage imageSource = new BitmapImage();
                imageSource.BeginInit();
                imageSource.StreamSource = new MemoryStream(imagebytes);
                imageSource.EndInit();
                image1.Source = imageSource;
                @global.ClearMemory();

                // BitmapImage.Width and Height are in device-independent units, the same units as
                // the canvas sizes.
                SetBestSize(imageSource.Width, imageSource.Height);

            }
        }

        /// <summary>
        /// Runs on a worker thread and touches no UI directly. Messages to SetProgressValuePro use
        /// -99 to send the slide count as the bar maximum, values from 1 up for each saved slide
        /// with its PNG path, and -100 to finish.
        /// </summary>
        private void ProgressRunPro()
        {

            Spire.Presentation.Presentation ppt = new Spire.Presentation.Presentation();
            try
            {
                ppt.LoadFromFile(pptPath);
            }
            catch (Exception)
            {
                ppt.Dispose();
                // A failed load still sends -100, so the progress dialog is hidden; the list stays
                // empty, so no slide is shown.
                this.Dispatcher.BeginInvoke(new ProgressUpdateDelegate(SetProgressValuePro), -100, 0, 0, "");
                return;
            }

            ppCount = 0;
            this.Dispatcher.BeginInvoke(new ProgressUpdateDelegate(SetProgressValuePro), -99, 0, ppt.Slides.Count, "");

            for (int i = 0; i < ppt.Slides.Count; i++)
            {
                // Slide 0 becomes "0.png", slide 1 "1.png", and so on.
                string filename = System.IO.Path.Combine(pptFolderPath, string.Format("{0}.png", i.ToString()));
                System.Drawing.Image img = ppt.Slides[i].SaveAsImage();
                img.Save(filename, System.Drawing.Imaging.ImageFormat.Png);

                ppCount++;
                // The count is 1-based, so the bar reaches its maximum on the last slide and the
                // thumbnails are labelled 1 to N.
                this.Dispatcher.BeginInvoke(new ProgressUpdateDelegate(SetProgressValuePro), ppCount, 0, 0,filename);
            }

            int slideCount = ppt.Slides.Count;
            ppt.Dispose();

            if ( ppCount == slideCount )
            {
                this.Dispatcher.BeginInvoke(new ProgressUpdateDelegate(SetProgressValuePro), -100, 0, 0, "");
            }

        }

        private delegate void ProgressUpdateDelegate(int val, int min, int max , string path);

        /// <summary>
        /// Runs on the UI thread and sorts on the Val code: -99 sets up the bar range, -100 hides
        /// the dialog and shows slide 0, and any other value adds a thumbnail.
        /// </summary>
        private void SetProgressValuePro(int Val, int min, int max , string path)
        {



            MainWindow main = (MainWindow)this.Owner.Owner;
            if (Val == -99)
            {
                main.mProgressDlg.progressBar1.Minimum = min;
                main.mProgressDlg.progressBar1.Maximum = max;
                main.mProgressDlg.progressBar1.Value = 0;
                return;
            }
            else if (Val == -100)
            {
                main.mProgressDlg.Hide();

                main.mProgressDlg.progressBar1.Value = 0;

                // Resets pptPos to 0 together with the displayed image, so the wheel starts from
                // the first slide.
                if (PreviewImgList.Items.Count > 0)
                {
                    PreviewImgList.ScrollIntoView(PreviewImgList.Items[0]);

                    PreviewPhoto preViewPhoto = (PreviewPhoto)PreviewImgList.Items[0];
                    pptPos = 0;
                    
                    toOpenImageAndShow( preViewPhoto.ImagePath);
                }
            }
            else
            {

                main.mProgressDlg.progressBar1.Value = Val;
                PreviewPhoto newPhotoData = new PreviewPhoto();
                string fileName = path;
                // Builds a 100x75 thumbnail through the main window's helper.
                newPhotoData.SourceImage = main.CreateImageSourceThumbnia(fileName, 100, 75);
                newPhotoData.ImageName = Convert.ToString(Val);
                newPhotoData.ImagePath = path;
                PreviewImgList.Items.Add(newPhotoData);
                PreviewImgList.ScrollIntoView(PreviewImgList.Items[PreviewImgList.Items.Count - 1]);
            }

        }

        /// <summary>
        /// The 50 ms timer defers the work until after Loaded returns; stopping the timer first
        /// makes the tick run only once.
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {

            //显示进度窗口
            DispatcherTimer timer = new DispatcherTimer();
            timer.Interval = new TimeSpan(0, 0, 0, 0, 50);
            timer.Tick += new EventHandler((o2, e2) =>
            {
                timer.Stop();

                // Starting the thread before the list is cleared is fine. BeginInvoke callbacks
                // queue on this same dispatcher and cannot run until this handler yields inside
                // ShowDialog's nested message loop.
                Thread thread = new Thread(new ThreadStart(ProgressRunPro));
                thread.Start();

                MainWindow main = (MainWindow)this.Owner.Owner;

                PreviewImgList.Items.Clear();
                PreviewImgList.Visibility = Visibility.Visible;
                main.mProgressDlg.progressBar1.Minimum = 0;
                main.mProgressDlg.progressBar1.Maximum = 10;
                main.mProgressDlg.progressBar1.Value = 0;

                main.mProgressDlg.Owner = this.Owner.Owner;
                // This call blocks the tick handler, while the dispatcher keeps processing the
                // worker's queued updates.
                main.mProgressDlg.ShowDialog();


            });
            timer.Start();

        }

        /// <summary>
        /// Restores the bar to the same 0 to 10 range Window_Loaded sets, and clears the flag
        /// marking this dialog as running.
        /// </summary>
        private void Window_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {

            MainWindow main = (MainWindow)this.Owner.Owner;
            main.mProgressDlg.progressBar1.Value = 0;
            main.mProgressDlg.progressBar1.Minimum = 0;
            main.mProgressDlg.progressBar1.Maximum = 10;

            @global.isPPTDlgRun = false;

            @global.ClearMemory();
        }

        /// <summary>
        /// The outer loop runs at most once because of the final break. It shows SelectedItem, then
        /// finds its index by path so the wheel continues from the clicked slide. Any exception is
        /// swallowed.
        /// </summary>
        private void Grid_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {

            try
            {


                if (PreviewImgList.Items.Count > 0)
                {
                    for (int i = 0; i < PreviewImgList.SelectedItems.Count; i++)
                    {
                        PreviewPhoto previewItem = (PreviewPhoto)PreviewImgList.SelectedItem;

                        string imgPath = previewItem.ImagePath;

                        if (System.IO.File.Exists(imgPath) == false)
                        {
                            break;
                        }

                        toOpenImageAndShow(imgPath);

                        for (int j = 0; j < PreviewImgList.Items.Count; j++)
                        {
                            previewItem = (PreviewPhoto)PreviewImgList.Items[j];
                            if (previewItem.ImagePath == imgPath)
                            {
                                pptPos = j;
                                break;
                            }
                        }

                        break;
                    }

                }

            }
            catch (Exception)
            {

            }

        }

        private void Grid_MouseWheel(object sender, System.Windows.Input.MouseWheelEventArgs e)
        {


            if (PreviewImgList.Items.Count <= 0)
            {
                return;
            }

            // Only the sign of the result is used; dividing by 5000 does not change it.
            double t = (double)e.Delta / 5000;

            if (t < 0)
            {
                // Wheel down (negative delta) moves to the next slide. At the last slide the index
                // is clamped and nothing is redrawn.
                pptPos++;
                if (pptPos >= PreviewImgList.Items.Count)
                {
                    pptPos = PreviewImgList.Items.Count - 1;
                    return;
                }

            }
            else
            {
                // Wheel up moves to the previous slide, clamped at 0.
                pptPos--;
                if (pptPos < 0)
                {
                    pptPos = 0;
                    return;
                }

            }


            PreviewPhoto previewItem = (PreviewPhoto)PreviewImgList.Items[pptPos];

            string imgPath = previewItem.ImagePath;

            // If the PNG is missing, pptPos has already moved while the old image stays on screen.
            if (System.IO.File.Exists(imgPath) == false)
            {
                return;
            }

            toOpenImageAndShow(imgPath);



        }
    }
}
