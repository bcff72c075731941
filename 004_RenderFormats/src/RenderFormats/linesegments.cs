using System;
using VectorDraw.Geometry;
using VectorDraw.Generics;

namespace RenderFormats
{
    /// <summary>
    /// The segments where a polyface's faces cross a section plane, which is z = 0 in the clip space the faces are
    /// given in, joined into the curves that outline the cut.
    /// </summary>
    public class linesegments
    {
        vdArray<gPoints> segments = new vdArray<gPoints>();

        static bool Same(gPoint a, gPoint b, double tol)
        {
            return Math.Abs(a.x - b.x) <= tol && Math.Abs(a.y - b.y) <= tol && Math.Abs(a.z - b.z) <= tol;
        }

        /// <summary>
        /// The two points where the face p1 p2 p3 p4 (p4 repeating p1 for a triangle) crosses the plane, or null when
        /// it only touches the plane at one point, lies in it, or misses it.
        /// </summary>
        public static gPoints getFaceSectionLineSegment(gPoint p1, gPoint p2, gPoint p3, gPoint p4, double tol)
        {
            gPoint[] face = { p1, p2, p3, p4 };
            gPoints cut = new gPoints();
            for (int i = 0; i < 4; i++)
            {
                gPoint a = face[i], b = face[(i + 1) % 4];
                gPoint p = null;
                if (Math.Abs(a.z) <= tol)
                    p = new gPoint(a.x, a.y, 0);
                else if (Math.Abs(b.z) > tol && (a.z < 0) != (b.z < 0))
                {
                    double t = a.z / (a.z - b.z);
                    p = new gPoint(a.x + (b.x - a.x) * t, a.y + (b.y - a.y) * t, 0);
                }
                if (p != null && !cut.Exists(q => Same(q, p, tol)))
                    cut.Add(p);
            }
            return cut.Count == 2 ? cut : null;
        }

        /// <summary>Keeps <paramref name="segment"/> unless it is null or already held, in either direction.</summary>
        public void AddUnique(gPoints segment, double tol)
        {
            if (segment == null)
                return;
            foreach (gPoints s in segments)
                if ((Same(s[0], segment[0], tol) && Same(s[1], segment[1], tol)) || (Same(s[0], segment[1], tol) && Same(s[1], segment[0], tol)))
                    return;
            segments.AddItem(segment);
        }

        /// <summary>Chains the segments end to end; a chain whose ends meet is closed (its last point is its first).</summary>
        public vdArray<gPoints> getJoinCurves(double tol)
        {
            vdArray<gPoints> curves = new vdArray<gPoints>();
            vdArray<gPoints> rest = new vdArray<gPoints>();
            rest.AddRange(segments);
            while (rest.Count > 0)
            {
                gPoints c = new gPoints(rest[0]);
                rest.RemoveAt(0);
                bool grown = true;
                while (grown && !(c.Count > 2 && Same(c[0], c[c.Count - 1], tol)))
                {
                    grown = false;
                    for (int i = 0; i < rest.Count && !grown; i++)
                    {
                        gPoint end = c[c.Count - 1], start = c[0];
                        gPoints s = rest[i];
                        grown = true;
                        if (Same(end, s[0], tol)) c.Add(s[1]);
                        else if (Same(end, s[1], tol)) c.Add(s[0]);
                        else if (Same(start, s[1], tol)) c.Insert(0, s[0]);
                        else if (Same(start, s[0], tol)) c.Insert(0, s[1]);
                        else grown = false;
                        if (grown) rest.RemoveAt(i);
                    }
                }
                if (c.Count > 2 && Same(c[0], c[c.Count - 1], tol))
                    c[c.Count - 1] = c[0];
                curves.AddItem(c);
            }
            return curves;
        }
    }
}
