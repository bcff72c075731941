// Stand-in for the outside CAD library's text styles (VectorDraw.Render.grTextStyle, grTextStyleExtra): a TrueType
// family and an em height, measured with System.Drawing. It has no SHX fonts and no outline engine of its own.
using System.Drawing;
using System.Drawing.Drawing2D;
using VectorDraw.Geometry;

namespace VectorDraw.Render
{
    public class grTextStyleExtra
    {
        public bool IsUnderLine { get; set; }
        public bool IsStrikeOut { get; set; }
        public bool IsOverLine { get; set; }
        public bool Bold { get; set; }
    }

    /// <summary>
    /// Text is laid out as GDI lays a string at (0, 0) with Y turned up: the cell's top is y = 0 and the baseline is at
    /// y = -Ascent.
    /// </summary>
    public class grTextStyle
    {
        public grTextStyle(FontFamily family, float emHeight)
        {
            FontFamily = family;
            EmHeight = emHeight;
            Extra = new grTextStyleExtra();
        }

        public FontFamily FontFamily { get; private set; }
        /// <summary>The em size in drawing units.</summary>
        public float EmHeight { get; set; }
        /// <summary>Extrusion along Z; 0 is flat text.</summary>
        public double Thickness { get; set; }
        public grTextStyleExtra Extra { get; set; }
        public double Ascent { get; private set; }
        /// <summary>From the cell's top down to the top of the ascent; GDI puts the cell's top at the layout origin.</summary>
        public double TopLeftOffsetY { get { return 0.0; } }
        public Font DrawFont { get; private set; }

        /// <summary>Works out the metrics for the current family and em height.</summary>
        public void Calculate()
        {
            Ascent = EmHeight * FontFamily.GetCellAscent(FontStyle.Regular) / (double)FontFamily.GetEmHeight(FontStyle.Regular);
            if (DrawFont == null || DrawFont.Size != EmHeight)
                DrawFont = new Font(FontFamily, EmHeight, GraphicsUnit.Pixel);
        }

        /// <summary>The box the glyphs of <paramref name="str"/> cover, in text coordinates.</summary>
        public Box GetBaseTextBox(string str, grTextStyleExtra extra)
        {
            Box box = new Box();
            using (GraphicsPath path = new GraphicsPath())
            {
                path.AddString(str, FontFamily, (int)(extra.Bold ? FontStyle.Bold : FontStyle.Regular), EmHeight, new Point(0, 0), new StringFormat());
                RectangleF r = path.GetBounds();
                box.AddPoint(new gPoint(r.Left, -r.Bottom));
                box.AddPoint(new gPoint(r.Right, -r.Top));
            }
            return box;
        }

        /// <summary>Draws <paramref name="str"/> with the style's SHX font through <paramref name="render"/>; false: this
        /// style has no SHX font, the caller draws the text.</summary>
        public bool DrawSHXString(object sender, vdRender render, grTextStyleExtra extra, string str) { return false; }

        /// <summary>Draws the outlines of a TrueType style through <paramref name="render"/>; false: the stand-in leaves
        /// TrueType outlines to the renderer's own path.</summary>
        public bool DrawTTFString(object sender, vdRender render, grTextStyleExtra extra, string str) { return false; }
    }
}
