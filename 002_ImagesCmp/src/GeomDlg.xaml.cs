/*
 * Defines an image-only button type and a picker window for four outline shapes (triangle,
 * rectangle, circle, diamond). OnlyImageBt adds Image, ImageWidth and ImageHeight dependency
 * properties that a style or template can bind to. GeomDlg highlights the button for the current
 * global.pPaintType when it loads. A click writes the shape to global.pPaintType and
 * global.pGemoType, updates the highlight, calls GeomDlgEvent on the owning PaintToolDlg and
 * closes the window. State passes only through those static globals, because GeomDlgEvent takes no
 * arguments.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace ImagesCmp
{
    /// <summary>
    /// A Button whose look comes from a style keyed to this type. Its three properties carry the
    /// picture and its size for that style to use.
    /// </summary>
    public class OnlyImageBt : System.Windows.Controls.Button
    {


        /// <summary>
        /// Each property is registered under the same name as its CLR wrapper below, so XAML
        /// setters and bindings on Image, ImageWidth and ImageHeight go through the property
        /// system.
        /// </summary>
        public static readonly DependencyProperty ImageProperty = DependencyProperty.Register("Image", typeof(ImageSource), typeof(OnlyImageBt), new PropertyMetadata(null));
        /// <summary>
        /// NaN is the default for both size properties. It is the same value FrameworkElement uses
        /// for an unset Width or Height, so a template that binds to them sizes the image
        /// automatically until a number is set.
        /// </summary>
        public static readonly DependencyProperty ImageWidthProperty = DependencyProperty.Register("ImageWidth", typeof(double), typeof(OnlyImageBt), new PropertyMetadata(double.NaN));
        public static readonly DependencyProperty ImageHeightProperty = DependencyProperty.Register("ImageHeight", typeof(double), typeof(OnlyImageBt), new PropertyMetadata(double.NaN));
        static OnlyImageBt()
        {
            // Overriding the default style key makes WPF look up a theme style keyed by
            // OnlyImageBt instead of reusing Button's style. Without a matching style, the control
            // has no template to render.
            DefaultStyleKeyProperty.OverrideMetadata(typeof(OnlyImageBt), new FrameworkPropertyMetadata(typeof(OnlyImageBt)));
        }

        public ImageSource Image
        {
            // Returns null while no source is set, because null is the registered default.
            get { return GetValue(ImageProperty) as ImageSource; }
            set { SetValue(ImageProperty, value); }
        }

        public double ImageWidth
        {
            // The cast cannot fail, because the property is registered as double with a double
            // default.
            get { return (double)GetValue(ImageWidthProperty); }
            set { SetValue(ImageWidthProperty, value); }
        }

        public double ImageHeight
        {
            get { return (double)GetValue(ImageHeightProperty); }
            set { SetValue(ImageHeightProperty, value); }
        }
    }
    public partial class GeomDlg : Window
    {


        public GeomDlg()
        {
            InitializeComponent();
        }



        /// <summary>
        /// Highlights the button for the given outline shape with a 1-pixel border and a
        /// DeepSkyBlue background, and resets the other three to no border and a transparent
        /// background. The four checks are separate ifs, not an else-if chain, but a value can
        /// equal at most one of them, so at most one block runs. A fill type or any other value
        /// leaves all four buttons unchanged.
        /// </summary>
        private void UpdateGemoToolsUI(global.PaintType type)
        {
            if (type == global.PaintType.ptTriangle)
            {
                BtGeomTria.BorderThickness = new Thickness(1, 1, 1, 1);
                BtGeomTria.Background = Brushes.DeepSkyBlue;

                BtGeomRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomRect.Background = Brushes.Transparent;
                BtGeomCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomCir.Background = Brushes.Transparent;
                BtGeomDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomDiamond.Background = Brushes.Transparent;
            }
            if (type == global.PaintType.ptRectangle)
            {
                BtGeomTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomTria.Background = Brushes.Transparent;


                BtGeomRect.BorderThickness = new Thickness(1, 1, 1, 1);
                BtGeomRect.Background = Brushes.DeepSkyBlue;
                BtGeomCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomCir.Background = Brushes.Transparent;
                BtGeomDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomDiamond.Background = Brushes.Transparent;
            }
            if (type == global.PaintType.ptCircular)
            {
                BtGeomTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomTria.Background = Brushes.Transparent;
                BtGeomRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomRect.Background = Brushes.Transparent;

                BtGeomCir.BorderThickness = new Thickness(1, 1, 1, 1);
                BtGeomCir.Background = Brushes.DeepSkyBlue;
                BtGeomDiamond.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomDiamond.Background = Brushes.Transparent;
            }
            if (type == global.PaintType.ptDiamond)
            {
                BtGeomTria.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomTria.Background = Brushes.Transparent;
                BtGeomRect.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomRect.Background = Brushes.Transparent;
                BtGeomCir.BorderThickness = new Thickness(0, 0, 0, 0);
                BtGeomCir.Background = Brushes.Transparent;
                BtGeomDiamond.BorderThickness = new Thickness(1, 1, 1, 1);
                BtGeomDiamond.Background = Brushes.DeepSkyBlue;
            }

        }

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            // Shows the active tool as selected when the dialog opens.
            UpdateGemoToolsUI(global.pPaintType);
        }

        private void BtGeomTria_Click(object sender, RoutedEventArgs e)
        {
            // pPaintType selects the active tool and pGemoType holds the outline shape picked
            // here. Both are set before the owner is notified so that GeomDlgEvent reads the new
            // values.
            global.pPaintType = global.PaintType.ptTriangle;

            global.pGemoType = global.pPaintType;
            UpdateGemoToolsUI(global.pGemoType);

            // Owner must be a PaintToolDlg. Any other type fails the cast, and a missing owner
            // leaves dlg null, so the call throws.
            PaintToolDlg dlg = (PaintToolDlg)Owner;
            dlg.GeomDlgEvent();

            // A closed Window cannot be reopened, so another pick needs a new GeomDlg instance.
            this.Close();
        }

        private void BtGeomRect_Click(object sender, RoutedEventArgs e)
        {
            // Same steps as the triangle handler, using the rectangle type.
            global.pPaintType = global.PaintType.ptRectangle;

            global.pGemoType = global.pPaintType;
         
            UpdateGemoToolsUI(global.pGemoType);

            PaintToolDlg dlg = (PaintToolDlg)Owner;
            dlg.GeomDlgEvent();

            this.Close();
        }

        private void BtGeomCir_Click(object sender, RoutedEventArgs e)
        {
            // Same steps as the triangle handler, using the circle type.
            global.pPaintType = global.PaintType.ptCircular;

            global.pGemoType = global.pPaintType;
         
            UpdateGemoToolsUI(global.pGemoType);

            PaintToolDlg dlg = (PaintToolDlg)Owner;
            dlg.GeomDlgEvent();

            this.Close();
        }

        private void BtGeomDiamond_Click(object sender, RoutedEventArgs e)
        {
            // Same steps as the triangle handler, using the diamond type.
            global.pPaintType = global.PaintType.ptDiamond;

            global.pGemoType = global.pPaintType;

            UpdateGemoToolsUI(global.pGemoType);

            PaintToolDlg dlg = (PaintToolDlg)Owner;
            dlg.GeomDlgEvent();

            this.Close();
        }
    }
}
