// Stand-in for the outside CAD library's render-side small types (VectorDraw.Render): lights, draw results, polygon
// kinds, bound images and mapped images, polyfaces, and the global render settings with their progress meter.
using System.Drawing;
using System.Threading;
using VectorDraw.Geometry;

namespace VectorDraw.Render
{
    public enum LightType
    {
        Point,
        Spot,
        Direct,
    }

    /// <summary>A light of the drawing, as handed to <see cref="vdRender.DrawLight"/>.</summary>
    public interface IRenderingLight
    {
        bool Enable { get; }
        /// <summary>True when Direction is relative to the view rather than to the world.</summary>
        bool GlobalLight { get; }
        LightType TypeOfLight { get; }
        double SpotAngle { get; }
        double SpotFallOff { get; }
        gPoint Position { get; }
        Vector Direction { get; }
        Color color { get; }
        byte IntensityValue { get; }
    }

    public enum DrawStatus
    {
        Successed,
    }

    /// <summary>How DrawSolidPolygon reads its points: a contour of unknown, clockwise or anticlockwise winding, or a triangle strip.</summary>
    public enum PolygonType
    {
        Default,
        Triangle,
        ClockWise,
        AntiClockWise,
    }

    /// <summary>An image bound to the drawing; each binding has its own Id.</summary>
    public class ImageBind
    {
        static int sLastId;
        Bitmap mBitmap;

        public ImageBind() { Id = Interlocked.Increment(ref sLastId); }

        public int Id { get; private set; }
        public int Width { get { return mBitmap == null ? 0 : mBitmap.Width; } }
        public int Height { get { return mBitmap == null ? 0 : mBitmap.Height; } }

        public void SelectImage(Bitmap bmp) { mBitmap = bmp; }

        public bool IsValid() { return mBitmap != null; }

        /// <summary>The part <paramref name="source"/> of the image (all of it when empty); <paramref name="profact"/> is the
        /// returned bitmap's pixels per source pixel (1: it is not resampled).</summary>
        public Bitmap GetBitmap(Rectangle source, out double profact)
        {
            profact = 1.0;
            if (mBitmap == null || source.IsEmpty)
                return mBitmap;
            return mBitmap.Clone(Rectangle.Intersect(source, new Rectangle(0, 0, Width, Height)), mBitmap.PixelFormat);
        }
    }

    /// <summary>An image laid on a figure through a material matrix.</summary>
    public interface IBindMappedImage
    {
        ImageBind ImageBind { get; }
        Matrix MaterialMatrix { get; }
        Rectangle SourceRectangle { get; }
    }

    public interface ISupportdMappedImages
    {
        IBindMappedImage[] GetMappedImages();
    }

    public interface IPolyface
    {
        /// <summary>Degrees; below 0 means GlobalProperties.SmoothAngle.</summary>
        double SmoothAngle { get; }
    }

    public static class GlobalProperties
    {
        /// <summary>Faces meeting at a vertex at no more than this angle (degrees) share a smoothed normal there.</summary>
        public static double SmoothAngle = 30.0;
        /// <summary>Whether polyfaces cut by a section clip get cover faces on the cut.</summary>
        public static bool SectionClipCoverFaces = true;
        public static readonly ProgressMeter MeterProgress = new ProgressMeter();
    }

    /// <summary>Counts the steps of a long job.</summary>
    public class ProgressMeter
    {
        public string Caption { get; private set; }
        public int Limit { get; private set; }
        public int Value { get; private set; }
        public bool Running { get; private set; }

        public void start(string caption, int limit) { Caption = caption; Limit = limit; Value = 0; Running = true; }
        public void Progress() { if (Running && Value < Limit) Value++; }
        public void stop() { Running = false; }
    }
}
