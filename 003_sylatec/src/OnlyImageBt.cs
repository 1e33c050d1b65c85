/*
 * A button with three dependency properties, a picture and its width and height, which XAML can
 * set or bind. Its static constructor points the default style key at OnlyImageBt itself, so WPF
 * looks up that type's style in the assembly's theme dictionary rather than reusing Button's.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace sylatec
{
    public class OnlyImageBt : System.Windows.Controls.Button
    {


        public static readonly DependencyProperty ImageProperty = DependencyProperty.Register("Image", typeof(ImageSource), typeof(OnlyImageBt), new PropertyMetadata(null));
        /// <summary>
        /// ImageWidth and ImageHeight default to NaN, which WPF sizing treats as automatic until a
        /// value is set.
        /// </summary>
        public static readonly DependencyProperty ImageWidthProperty = DependencyProperty.Register("ImageWidth", typeof(double), typeof(OnlyImageBt), new PropertyMetadata(double.NaN));
        public static readonly DependencyProperty ImageHeightProperty = DependencyProperty.Register("ImageHeight", typeof(double), typeof(OnlyImageBt), new PropertyMetadata(double.NaN));
        static OnlyImageBt()
        {
            // Without this override the control would draw with Button's default style, and its
            // picture properties would go unshown.
            DefaultStyleKeyProperty.OverrideMetadata(typeof(OnlyImageBt), new FrameworkPropertyMetadata(typeof(OnlyImageBt)));
        }

        public ImageSource Image
        {
            get { return GetValue(ImageProperty) as ImageSource; }
            set { SetValue(ImageProperty, value); }
        }

        public double ImageWidth
        {
            get { return (double)GetValue(ImageWidthProperty); }
            set { SetValue(ImageWidthProperty, value); }
        }

        public double ImageHeight
        {
            get { return (double)GetValue(ImageHeightProperty); }
            set { SetValue(ImageHeightProperty, value); }
        }
    }
}
