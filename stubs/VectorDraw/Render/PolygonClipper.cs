// Stand-in for the outside CAD library's polygon clipper (VectorDraw.Render.PolygonClipper): the union of XY contours,
// handed back as triangle strips.
using System;
using System.Collections.Generic;
using VectorDraw.Generics;
using VectorDraw.Geometry;

namespace VectorDraw.Render
{
    public static class PolygonClipper
    {
        public enum ClippingOperation
        {
            UNION,
        }

        class Edge
        {
            public double x0, y0, x1, y1;
            public int dir;
            public double X(double y) { return x0 + (x1 - x0) * (y - y0) / (y1 - y0); }
        }

        /// <summary>
        /// The polygon made by joining <paramref name="contours"/> with their operations. The union covers the points
        /// that the contours wind around a non-zero number of times, so a contour wound against the one around it (as
        /// glyph outlines wind their holes) stays a hole.
        /// </summary>
        public static object getCountoursPolygonObject(vdArray<gPoints> contours, vdArray<ClippingOperation> operations)
        {
            List<Edge> edges = new List<Edge>();
            for (int c = 0; c < contours.Count; c++)
            {
                gPoints pts = contours[c];
                for (int i = 0; i < pts.Count; i++)
                {
                    gPoint a = pts[i], b = pts[(i + 1) % pts.Count];
                    if (a.y == b.y) continue;
                    edges.Add(a.y < b.y ? new Edge { x0 = a.x, y0 = a.y, x1 = b.x, y1 = b.y, dir = 1 }
                                        : new Edge { x0 = b.x, y0 = b.y, x1 = a.x, y1 = a.y, dir = -1 });
                }
            }
            return edges;
        }

        /// <summary>
        /// The polygon as triangle strips, one a trapezoid between two neighbouring vertex (or crossing) heights:
        /// bottom-left, bottom-right, top-left, top-right (3 points where a side shrinks to a point).
        /// <paramref name="contours"/> are the contours the polygon was made from; the polygon already holds them.
        /// </summary>
        public static vdArray<gPoints> getCountoursTriangles(object polygon, vdArray<gPoints> contours)
        {
            List<Edge> edges = (List<Edge>)polygon;
            List<double> ys = new List<double>();
            foreach (Edge e in edges) { ys.Add(e.y0); ys.Add(e.y1); }
            // Where two edges cross, the order of the edges changes: that height starts a new band.
            for (int i = 0; i < edges.Count; i++)
                for (int j = i + 1; j < edges.Count; j++)
                {
                    double lo = Math.Max(edges[i].y0, edges[j].y0), hi = Math.Min(edges[i].y1, edges[j].y1);
                    if (lo >= hi) continue;
                    double dlo = edges[i].X(lo) - edges[j].X(lo), dhi = edges[i].X(hi) - edges[j].X(hi);
                    if (dlo * dhi < 0) ys.Add(lo + (hi - lo) * dlo / (dlo - dhi));
                }
            ys.Sort();

            vdArray<gPoints> strips = new vdArray<gPoints>();
            for (int k = 0; k + 1 < ys.Count; k++)
            {
                double ya = ys[k], yb = ys[k + 1], ym = (ya + yb) / 2;
                if (yb - ya < 1e-12) continue;
                List<Edge> band = edges.FindAll(e => e.y0 < ym && e.y1 > ym);
                band.Sort((e1, e2) => e1.X(ym).CompareTo(e2.X(ym)));
                int winding = 0;
                Edge left = null;
                foreach (Edge e in band)
                {
                    int before = winding;
                    winding += e.dir;
                    if (before == 0) left = e;
                    else if (winding == 0) strips.AddItem(Strip(left.X(ya), e.X(ya), left.X(yb), e.X(yb), ya, yb));
                }
            }
            return strips;
        }

        static gPoints Strip(double bl, double br, double tl, double tr, double ya, double yb)
        {
            gPoints s = new gPoints();
            if (br - bl > 1e-12) { s.Add(new gPoint(bl, ya)); s.Add(new gPoint(br, ya)); }
            else s.Add(new gPoint(bl, ya));
            s.Add(new gPoint(tl, yb));
            if (tr - tl > 1e-12) s.Add(new gPoint(tr, yb));
            return s;
        }
    }
}
