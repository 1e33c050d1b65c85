using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
  
namespace sylatec
{
    #region Declaration

    /// <summary>
    /// Image and Text Button class.
    /// </summary>
    public class ImageButtonB : Button
    {
        #region Image Dependency Property
        public static readonly DependencyProperty ImageProperty = DependencyProperty.Register(
          "Image", typeof(ImageSource), typeof(ImageButtonB));

        /// <summary>
        /// Gets or sets the Image property. This dependency property indicates the image to be drawn on the control.
        /// </summary>
        public ImageSource Image
        {
            get { return (ImageSource)GetValue(ImageProperty); }
            set { SetValue(ImageProperty, value); }
        }
        #endregion

        // Using a DependencyProperty as the backing store for ImageWidth.  This enables animation, styling, binding, etc...
        public static readonly DependencyProperty ImageWidthProperty =
            DependencyProperty.Register("ImageWidth", typeof(double), typeof(ImageButtonB), new UIPropertyMetadata(double.NaN));

        /// <summary>
        /// Width to draw the image at. Defaults to NaN, which in WPF sizing means no explicit
        /// width, so the image keeps its natural size unless a value is set.
        /// </summary>
        public double ImageWidth
        {
            get { return (double)GetValue(ImageWidthProperty); }
            set { SetValue(ImageWidthProperty, value); }
        }

        // Using a DependencyProperty as the backing store for ImageHeight.  This enables animation, styling, binding, etc...
        public static readonly DependencyProperty ImageHeightProperty =
            DependencyProperty.Register("ImageHeight", typeof(double), typeof(ImageButtonB), new UIPropertyMetadata(double.NaN));

        /// <summary>
        /// Height to draw the image at. Defaults to NaN like ImageWidth, leaving the height unset
        /// until a value is given.
        /// </summary>
        public double ImageHeight
        {
            get { return (double)GetValue(ImageHeightProperty); }
            set { SetValue(ImageHeightProperty, value); }
        }

        #region GeneratedStaticsConstructor
        /// <summary>
        /// Points the default style key at this type, so the control takes its look from a style
        /// keyed to ImageButtonB rather than the plain Button template.
        /// </summary>
        static ImageButtonB()
        {
            DefaultStyleKeyProperty.OverrideMetadata(typeof(ImageButtonB), new FrameworkPropertyMetadata(typeof(ImageButtonB)));
        }
        #endregion
    }
    #endregion
}
