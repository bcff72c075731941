// Stand-in for the outside CAD library's figures and primaries (VectorDraw.Professional.vdFigures/vdPrimaries):
// line, arc, circle, polyline with bulges, point, block insert, block, layer, line type; each yields its outline.
using System;
using System.Collections.Generic;
using VectorDraw.Geometry;
using VectorDraw.Professional.vdCollections;
using VectorDraw.Professional.vdObjects;
using VectorDraw.Professional.vdPrimaries;

namespace VectorDraw.Professional.vdFigures
{
    /// <summary>Receives one outline in world coordinates (a single point for a point figure).</summary>
    internal delegate void OutlineSink(gPoints worldPoints, vdLayer layer, bool highlight);

    /// <summary>Base of the drawable figures.</summary>
    public abstract class vdFigure : vdPrimary
    {
        public vdLayer Layer { get; set; }
        public bool Deleted { get; set; }

        /// <summary>The figure's outlines in its own coordinates.</summary>
        internal abstract IEnumerable<gPoints> Shapes();

        internal virtual void Outline(Matrix toWorld, vdLayer inherited, bool highlight, OutlineSink sink)
        {
            if (Deleted) return;
            foreach (gPoints s in Shapes())
                sink(new gPoints(s.ConvertAll(p => toWorld.Transform(p))), Layer ?? inherited, highlight);
        }

        public override void setDocumentDefaults()
        {
            if (Document != null) Layer = Document.Layers.FindName("0");
        }

        /// <summary>Points of the arc about c with radius r from angle a0 sweeping by sweep (radians, + is anticlockwise).</summary>
        internal static void AddArc(gPoints pts, gPoint c, double r, double a0, double sweep)
        {
            int n = Math.Max(2, (int)Math.Ceiling(Math.Abs(sweep) / (Math.PI / 36)));
            for (int i = 0; i <= n; i++)
            {
                double a = a0 + sweep * i / n;
                pts.Add(new gPoint(c.x + r * Math.Cos(a), c.y + r * Math.Sin(a), c.z));
            }
        }
    }

    public class vdLine : vdFigure
    {
        public gPoint StartPoint { get; set; } = new gPoint();
        public gPoint EndPoint { get; set; } = new gPoint();

        internal override IEnumerable<gPoints> Shapes()
        {
            yield return new gPoints { StartPoint, EndPoint };
        }
    }

    public class vdCircle : vdFigure
    {
        public gPoint Center { get; set; } = new gPoint();
        public double Radius { get; set; }

        internal override IEnumerable<gPoints> Shapes()
        {
            gPoints p = new gPoints();
            AddArc(p, Center, Radius, 0, 2 * Math.PI);
            yield return p;
        }
    }

    /// <summary>An arc from StartAngle anticlockwise to EndAngle, both in radians.</summary>
    public class vdArc : vdFigure
    {
        public gPoint Center { get; set; } = new gPoint();
        public double Radius { get; set; }
        public double StartAngle { get; set; }
        public double EndAngle { get; set; }

        internal override IEnumerable<gPoints> Shapes()
        {
            double sweep = EndAngle - StartAngle;
            while (sweep <= 0) sweep += 2 * Math.PI;
            gPoints p = new gPoints();
            AddArc(p, Center, Radius, StartAngle, sweep);
            yield return p;
        }
    }

    /// <summary>A polyline; a vertex's Bulge curves the segment to the next vertex (tan of a quarter of the included angle, + is anticlockwise).</summary>
    public class vdPolyline : vdFigure
    {
        Vertexes vertexes = new Vertexes();

        /// <summary>Set keeps a copy, so the caller may dispose its list afterwards.</summary>
        public Vertexes VertexList
        {
            get { return vertexes; }
            set
            {
                vertexes = new Vertexes();
                foreach (Vertex v in value) vertexes.Add(v.x, v.y, v.z, v.Bulge);
            }
        }

        /// <summary>True when the last vertex joins back to the first.</summary>
        public bool Closed { get; set; }

        internal override IEnumerable<gPoints> Shapes()
        {
            gPoints p = new gPoints();
            int n = vertexes.Count;
            int segs = Closed ? n : n - 1;
            if (n > 0) p.Add(new gPoint(vertexes[0].x, vertexes[0].y, vertexes[0].z));
            for (int i = 0; i < segs; i++)
            {
                Vertex a = vertexes[i], b = vertexes[(i + 1) % n];
                gPoint pb = new gPoint(b.x, b.y, b.z);
                double chord = Math.Sqrt((b.x - a.x) * (b.x - a.x) + (b.y - a.y) * (b.y - a.y));
                if (a.Bulge != 0 && chord > 0)
                {
                    double sweep = 4 * Math.Atan(a.Bulge);
                    double r = chord / (2 * Math.Sin(sweep / 2));
                    // centre lies on the chord's perpendicular bisector, at distance r*cos(sweep/2) to the left for + sweep
                    double h = r * Math.Cos(sweep / 2);
                    double mx = (a.x + b.x) / 2, my = (a.y + b.y) / 2;
                    double ux = -(b.y - a.y) / chord, uy = (b.x - a.x) / chord;
                    gPoint c = new gPoint(mx + ux * h, my + uy * h, a.z);
                    gPoints arc = new gPoints();
                    AddArc(arc, c, Math.Abs(r), Math.Atan2(a.y - c.y, a.x - c.x), sweep);
                    arc.RemoveAt(0);
                    arc.RemoveAt(arc.Count - 1);
                    p.AddRange(arc);
                }
                p.Add(pb);
            }
            yield return p;
        }
    }

    public class vdPoint : vdFigure
    {
        public gPoint InsertionPoint { get; set; } = new gPoint();

        internal override IEnumerable<gPoints> Shapes()
        {
            yield return new gPoints { InsertionPoint };
        }
    }

    /// <summary>A block placed at InsertionPoint, scaled, and turned by the matrices passed to Transformby.</summary>
    public class vdInsert : vdFigure
    {
        Matrix orientation = new Matrix();

        public gPoint InsertionPoint { get; set; } = new gPoint();
        public vdBlock Block { get; set; }
        public string ToolTip { get; set; }
        public bool HighLight { get; set; }
        public double Xscale { get; set; } = 1.0;
        public double Yscale { get; set; } = 1.0;
        public double Zscale { get; set; } = 1.0;

        /// <summary>Moves the insert by <paramref name="m"/>: the insertion point is transformed and the turn is kept.</summary>
        public void Transformby(Matrix m)
        {
            InsertionPoint = m.Transform(InsertionPoint);
            Matrix turn = new Matrix(m);
            turn.TranslateMatrix(m.Transform(new gPoint()) * -1);
            orientation.Multiply(turn);
        }

        /// <summary>Outlines are computed when drawn, so nothing is cached to refresh here.</summary>
        public void Update() { }

        internal override IEnumerable<gPoints> Shapes() { yield break; }

        internal override void Outline(Matrix toWorld, vdLayer inherited, bool highlight, OutlineSink sink)
        {
            if (Deleted || Block == null) return;
            Matrix m = new Matrix();
            if (Block.Origin != null) m.TranslateMatrix(Block.Origin * -1);
            m.ScaleMatrix(Xscale, Yscale, Zscale);
            m.Multiply(orientation);
            m.TranslateMatrix(InsertionPoint);
            m.Multiply(toWorld);
            foreach (vdFigure f in Block.Entities)
                f.Outline(m, Layer ?? inherited, highlight || HighLight, sink);
        }
    }
}

namespace VectorDraw.Professional.vdPrimaries
{
    public class vdLineType : vdPrimary
    {
        public string Name { get; set; }
    }

    public class vdLayer : vdPrimary
    {
        public string Name { get; set; }
        public vdColor PenColor { get; set; } = new vdColor();
        public vdLineType LineType { get; set; }
    }

    /// <summary>A named group of figures placed by inserts, relative to Origin.</summary>
    public class vdBlock : vdPrimary
    {
        public string Name { get; set; }
        public gPoint Origin { get; set; } = new gPoint();
        public vdEntities Entities { get; } = new vdEntities();
    }
}
