/*
 * Holds data for a photo preview: a WPF image source and a logo image source, plus name and path
 * strings, all freely settable.
 */
using System.Windows;
using System.Windows.Media;
using System.Drawing.Imaging;
using Shapes = System.Windows.Shapes;


public class PreviewPhoto
{
    public System.Windows.Media.ImageSource SourceImage { get; set; }
    public System.Windows.Media.ImageSource LogoImage { get; set; }

    public string ImageName { get; set; }

    public string ImagePath { get; set; }

    public PreviewPhoto()
    {
        
    }

}
