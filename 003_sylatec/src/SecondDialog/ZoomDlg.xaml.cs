/*
 * Gives a zoom panel for the image shown in the main window; its owner is the bottom toolbar
 * dialog, and that dialog's owner is the main window. The slider sets the scale held in the second
 * child of the image's render transform group. It works on a clone of that group and assigns the
 * clone to both the image and the ink layer. The buttons call the toolbar's zoom handlers, then
 * read the new scale back into the slider. isCanDo blocks ValueChanged while code sets the slider,
 * so reading the scale back never applies it again.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace sylatec.SecondDialog
{
    public partial class ZoomDlg : Window
    {
        bool isCanDo = false;//Slider完成初始化后才响应valuechanged

        public ZoomDlg()
        {
            InitializeComponent();
        }
        #region 初始界面控件文本的定义

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            ResourceDictionary myResourceDictionary = null;
            myResourceDictionary = (ResourceDictionary)@global.GetResourceDictionary(@global.pLangusge);
            if (myResourceDictionary != null)
            {
                if (this.Resources.MergedDictionaries.Count > 0)
                {
                    this.Resources.MergedDictionaries.Clear();
                }
                this.Resources.MergedDictionaries.Add(myResourceDictionary);
            }

            MainWindow pOwner = (MainWindow)Owner.Owner;
            TransformGroup currentGroup = pOwner.image1.RenderTransform as TransformGroup;
            TransformGroup endGroup = currentGroup.CloneCurrentValue() as TransformGroup;
            ScaleTransform st = endGroup.Children[1] as ScaleTransform;

            // Slider values are relative to pImgShowScale, so the shown scale stays between 0.05
            // and 6; for example, a pImgShowScale of 0.5 gives a slider range of 0.1 to 12.
            double maxScale = 6.0 / @global.pImgShowScale;
            double minScale = 0.05 / @global.pImgShowScale;
            ZoomSlider.Minimum = minScale;
            ZoomSlider.Maximum = maxScale;
            ZoomSlider.TickFrequency=0.05;
            // This is set before isCanDo becomes true, so the first assignment does not rewrite
            // the transform.
            ZoomSlider.Value = st.ScaleX;
            isCanDo = true;
        }
        #endregion
        #region 按钮事件

        private void BtBestSize_Click(object sender, RoutedEventArgs e)
        {
            // Does nothing unless either the isOpenCameraA flag or the isImageMode flag is set;
            // the other two buttons use the same check.
            if (@global.isOpenCameraA == false && @global.isImageMode == false)
                return;

            BottomToolDlg cam = (BottomToolDlg)this.Owner;
            // Called with a null sender and null args; the toolbar handler changes the transform,
            // and the slider is then synced from it.
            cam.BtBestSize_Click(null, null);

            SetZoomSliderValue();
        }

        private void BtZoomin_Click(object sender, RoutedEventArgs e)
        {
            if (@global.isOpenCameraA == false && @global.isImageMode == false)
                return;

            BottomToolDlg cam = (BottomToolDlg)this.Owner;
            cam.BtZoomIn_Click(null, null);

            SetZoomSliderValue();
        }

        private void BtZoomout_Click(object sender, RoutedEventArgs e)
        {
            if (@global.isOpenCameraA == false && @global.isImageMode == false)
                return;

            BottomToolDlg cam = (BottomToolDlg)this.Owner;
            cam.BtZoomOut_Click(null, null);

            SetZoomSliderValue();
        }
        #endregion
        #region Slider
        private void ZoomSlider_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            if (!isCanDo)
                return;

            if (@global.isOpenCameraA == false && @global.isImageMode == false)
                return;

            MainWindow pOwner = (MainWindow)Owner.Owner;
            TransformGroup currentGroup = pOwner.image1.RenderTransform as TransformGroup;
            // Changes go to a clone, and assigning the clone back below is what updates the image
            // and keeps both layers on one group.
            TransformGroup endGroup = currentGroup.CloneCurrentValue() as TransformGroup;
            ScaleTransform st = null;
            if (endGroup != null)
            {
                st = endGroup.Children[1] as ScaleTransform;
                // Scales about the centre of the image.
                pOwner.image1.RenderTransformOrigin = new Point(0.5, 0.5);
                st.ScaleX = ZoomSlider.Value;
                st.ScaleY = ZoomSlider.Value;
                // For example, a pImgShowScale of 0.5 with a slider value of 2 shows a scale of
                // 1.0.
                double scale = @global.pImgShowScale * st.ScaleX;

                pOwner.ShowScaleText(scale, false);
            }

            //画面变化
            pOwner.image1.RenderTransform = endGroup;
            pOwner.inkContent.RenderTransform = endGroup;
        }
        #endregion
        #region 公开方法
        //设置Slider的值
        public void SetZoomSliderValue()
        {
            // Exceptions are swallowed and the slider is left unchanged.
            try
            {
                isCanDo = false;//值变化会影响到右侧图尺寸值，所以这里要限制一下，防止解码线程的锁定
                MainWindow pOwner = (MainWindow)Owner.Owner;
                TransformGroup currentGroup = pOwner.image1.RenderTransform as TransformGroup;
                TransformGroup endGroup = currentGroup.CloneCurrentValue() as TransformGroup;

                ScaleTransform st = null;
                if (endGroup != null)
                {
                    st = endGroup.Children[1] as ScaleTransform;
                    ZoomSlider.Value = st.ScaleX;
                }
                isCanDo = true;
            }
            catch (Exception ex)
            {
            }
        }
        #endregion
    }
}
