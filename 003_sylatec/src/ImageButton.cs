using System.Windows.Controls;

namespace sylatec
{
    /// <summary>
    /// The shape buttons of GeomDlg and FillGeomDlg: a Button whose Background and
    /// BorderThickness mark the shape in use.
    /// </summary>
    public class ImageButton : Button
    {
    }
}
