// Stand-in for Spire.Presentation (e-iceblue's PowerPoint library), which NuGet does not serve
// here. It holds only what sylatec's PPTShowDlg calls: new Presentation(), LoadFromFile,
// Slides.Count, Slides[i].SaveAsImage() and Dispose(). It reads the slide list and slide size
// from a .pptx (a zip: ppt/presentation.xml, p:sldIdLst and p:sldSz) and gives one blank
// picture of the slide's size per slide; it does not render slide content. An old binary .ppt
// is not a zip and cannot be read.
using System;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Xml.Linq;
using Spire.Presentation.Collections;

namespace Spire.Presentation
{
    public class Presentation : IDisposable
    {
        private static readonly XNamespace P = "http://schemas.openxmlformats.org/presentationml/2006/main";
        /// <summary>Slide size when presentation.xml gives none: 10 x 7.5 inches, in EMU.</summary>
        private const long DefaultCx = 9144000, DefaultCy = 6858000;

        public SlideCollection Slides { get; private set; }

        public Presentation()
        {
            Slides = new SlideCollection();
        }

        public void LoadFromFile(string file)
        {
            XDocument doc;
            using (ZipArchive zip = ZipFile.OpenRead(file))
            {
                ZipArchiveEntry entry = zip.GetEntry("ppt/presentation.xml");
                if (entry == null)
                {
                    throw new InvalidDataException("Not a PowerPoint .pptx file: " + file);
                }
                using (Stream s = entry.Open())
                {
                    doc = XDocument.Load(s);
                }
            }
            XElement size = doc.Root.Element(P + "sldSz");
            long cx = size != null ? (long)size.Attribute("cx") : DefaultCx;
            long cy = size != null ? (long)size.Attribute("cy") : DefaultCy;
            XElement list = doc.Root.Element(P + "sldIdLst");
            int count = list == null ? 0 : list.Elements(P + "sldId").Count();

            Slides = new SlideCollection();
            for (int i = 0; i < count; i++)
            {
                Slides.Add(new Slide(cx, cy));
            }
        }

        public void Dispose()
        {
        }
    }

    public class Slide
    {
        /// <summary>EMU per pixel at 96 dpi (914400 EMU per inch).</summary>
        private const double EmuPerPixel = 9525;

        internal int Width { get; private set; }
        internal int Height { get; private set; }

        internal Slide(long cx, long cy)
        {
            Width = Math.Max(1, (int)Math.Round(cx / EmuPerPixel));
            Height = Math.Max(1, (int)Math.Round(cy / EmuPerPixel));
        }

        public System.Drawing.Image SaveAsImage()
        {
            return Drawing.SlideRenderer.Blank(Width, Height);
        }
    }
}

namespace Spire.Presentation.Collections
{
    public class SlideCollection : System.Collections.Generic.List<Slide>
    {
    }
}

namespace Spire.Presentation.Drawing
{
    internal static class SlideRenderer
    {
        /// <summary>A white picture of the slide's size.</summary>
        internal static System.Drawing.Image Blank(int width, int height)
        {
            System.Drawing.Bitmap bmp = new System.Drawing.Bitmap(width, height);
            using (System.Drawing.Graphics g = System.Drawing.Graphics.FromImage(bmp))
            {
                g.Clear(System.Drawing.Color.White);
            }
            return bmp;
        }
    }
}
