// Stand-in for the outside CAD library's drawing-file reader (VectorDraw.Serialize): reads the LINE, ARC, CIRCLE
// and LWPOLYLINE entities of an ASCII DXF file's ENTITIES section; anything else is skipped.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using VectorDraw.Generics;
using VectorDraw.Geometry;
using VectorDraw.Professional.vdFigures;

namespace VectorDraw.Serialize
{
    internal static class DxfReader
    {
        /// <summary>One entity's group codes in file order.</summary>
        class Entity
        {
            public string Type;
            public List<KeyValuePair<int, string>> Codes = new List<KeyValuePair<int, string>>();

            public double Get(int code, double dflt = 0)
            {
                foreach (var c in Codes) if (c.Key == code) return D(c.Value);
                return dflt;
            }
        }

        static double D(string s) { return double.Parse(s, NumberStyles.Float, CultureInfo.InvariantCulture); }

        public static vdArray<vdFigure> Read(string fileName)
        {
            string[] lines = File.ReadAllLines(fileName);
            vdArray<vdFigure> res = new vdArray<vdFigure>();
            bool inEntities = false;
            Entity cur = null;
            for (int i = 0; i + 1 < lines.Length; i += 2)
            {
                int code = int.Parse(lines[i].Trim(), CultureInfo.InvariantCulture);
                string val = lines[i + 1].Trim();
                if (code == 0)
                {
                    if (cur != null) { vdFigure f = Make(cur); if (f != null) res.AddItem(f); cur = null; }
                    if (val == "ENDSEC") inEntities = false;
                    else if (inEntities) cur = new Entity { Type = val };
                }
                else if (code == 2 && val == "ENTITIES" && cur == null) inEntities = true;
                else if (cur != null) cur.Codes.Add(new KeyValuePair<int, string>(code, val));
            }
            return res;
        }

        /// <summary>
        /// Builds the figure. An extrusion of (0,0,-1) (a figure drawn mirrored) is turned into the same
        /// figure seen from +Z: x negated, arc angles mirrored, bulges negated.
        /// </summary>
        static vdFigure Make(Entity e)
        {
            double mx = e.Get(230, 1) < 0 ? -1 : 1;
            switch (e.Type)
            {
                case "LINE":
                    return new vdLine
                    {
                        StartPoint = new gPoint(e.Get(10), e.Get(20), e.Get(30)),
                        EndPoint = new gPoint(e.Get(11), e.Get(21), e.Get(31)),
                    };
                case "CIRCLE":
                    return new vdCircle { Center = new gPoint(mx * e.Get(10), e.Get(20), e.Get(30)), Radius = e.Get(40) };
                case "ARC":
                    double sa = e.Get(50) * Math.PI / 180, ea = e.Get(51) * Math.PI / 180;
                    if (mx < 0) { double t = sa; sa = Math.PI - ea; ea = Math.PI - t; }
                    return new vdArc
                    {
                        Center = new gPoint(mx * e.Get(10), e.Get(20), e.Get(30)),
                        Radius = e.Get(40),
                        StartAngle = Norm(sa),
                        EndAngle = Norm(ea),
                    };
                case "LWPOLYLINE":
                    vdPolyline pl = new vdPolyline { Closed = ((int)e.Get(70) & 1) == 1 };
                    double z = e.Get(38);
                    foreach (var c in e.Codes)
                    {
                        if (c.Key == 10) pl.VertexList.Add(mx * D(c.Value), 0, z, 0);
                        else if (c.Key == 20) pl.VertexList[pl.VertexList.Count - 1].y = D(c.Value);
                        else if (c.Key == 42) pl.VertexList[pl.VertexList.Count - 1].Bulge = mx * D(c.Value);
                    }
                    return pl;
            }
            return null;
        }

        static double Norm(double a)
        {
            a %= 2 * Math.PI;
            return a < 0 ? a + 2 * Math.PI : a;
        }
    }
}
