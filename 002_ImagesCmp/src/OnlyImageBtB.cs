/*
 * Defines a Button subclass that carries an image source and an image width and height as
 * dependency properties, so a control template can bind to them. The static constructor points the
 * default style lookup at this type instead of Button.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace ImagesCmp
{
    public class OnlyImageBtB : Button
    {
        /// <summary>
        /// Defaults to null, so no image shows until one is set or bound.
        /// </summary>
        public static readonly DependencyProperty ImageProperty = DependencyProperty.Register("Image",typeof(ImageSource),typeof(OnlyImageBtB),new PropertyMetadata(null));
        public ImageSource Image
        {
            get { return GetValue(ImageProperty) as ImageSource; }
            set { this.SetValue(ImageProperty,value); }
        }

        /// <summary>
        /// Registered as "ImageWidth", the name that XAML bindings and templates use. It defaults
        /// to NaN, which WPF sizing treats as automatic.
        /// </summary>
        public static readonly DependencyProperty ImageWidthProperty = DependencyProperty.Register("ImageWidth",typeof(Double),typeof(OnlyImageBtB),new PropertyMetadata(Double.NaN));
        public double ImageWidth
        {
            get { return (double)this.GetValue(ImageWidthProperty); }
            set { this.SetValue(ImageWidthProperty, value); }
        }
        /// <summary>
        /// Like ImageWidth, this defaults to NaN until it is set.
        /// </summary>
        public static readonly DependencyProperty ImageHeightProperty = DependencyProperty.Register("ImageHeight", typeof(Double), typeof(OnlyImageBtB), new PropertyMetadata(Double.NaN));
        public double ImageHeight
        {
            get { return (double)this.GetValue(ImageHeightProperty); }
            set { this.SetValue(ImageHeightProperty, value); }
        }

        static OnlyImageBtB()
        {
            // Without this override the control would keep Button's default style, which has no
            // bindings to these properties.
            DefaultStyleKeyProperty.OverrideMetadata(typeof(OnlyImageBtB), new FrameworkPropertyMetadata(typeof(OnlyImageBtB)));
        }
    }
}
