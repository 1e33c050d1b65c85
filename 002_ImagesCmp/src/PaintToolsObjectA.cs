namespace ImagesCmp
{
    /// <summary>
    /// Tool object that the toolbox (PaintToolDlg) creates when it opens and then drops. Its
    /// constructor does nothing, so creating it has no effect.
    /// </summary>
    public class PaintToolsObjectA
    {
    }
}
