// Stand-in for the outside CAD library's geometry and generic types (VectorDraw.Geometry, VectorDraw.Generics,
// VectorDraw.Serialize.BaseObject): points, vectors, 4x4 matrices, boxes, point lists and their triangulation.
using System;
using System.Collections.Generic;

namespace VectorDraw.Generics
{
    /// <summary>A growable list whose AddItem can be overridden (the collections of the library derive from it).</summary>
    public class vdArray<T> : List<T>
    {
        public vdArray() { }
        public virtual bool AddItem(T item) { Add(item); return true; }
    }

    /// <summary>A list of ints; polyface face lists hold 5 ints per face.</summary>
    public class Int32Array : List<int>
    {
    }
}

namespace VectorDraw.Serialize
{
    /// <summary>Root of the library's serializable objects.</summary>
    public class BaseObject
    {
        public BaseObject() { }
    }
}

namespace VectorDraw.Geometry
{
    /// <summary>Object snap modes (flags).</summary>
    [Flags]
    public enum OsnapMode
    {
        END = 1,
    }

    public class gPoint
    {
        public double x, y, z;
        public gPoint() { }
        public gPoint(double x, double y) { this.x = x; this.y = y; }
        public gPoint(double x, double y, double z) { this.x = x; this.y = y; this.z = z; }
        public gPoint(gPoint p) { x = p.x; y = p.y; z = p.z; }

        /// <summary>XY angle in radians from this point to <paramref name="p"/>, in 0..2pi.</summary>
        public double GetAngle(gPoint p)
        {
            double a = Math.Atan2(p.y - y, p.x - x);
            return a < 0 ? a + 2 * Math.PI : a;
        }

        public double Distance2D(gPoint p) { return Math.Sqrt((p.x - x) * (p.x - x) + (p.y - y) * (p.y - y)); }

        public static gPoint operator *(gPoint p, double d) { return new gPoint(p.x * d, p.y * d, p.z * d); }

    }

    public class Vector
    {
        public double x, y, z;
        public Vector() { }
        /// <summary>The unit XY vector at <paramref name="angle"/> radians.</summary>
        public Vector(double angle) { x = Math.Cos(angle); y = Math.Sin(angle); }
        public Vector(double x, double y, double z) { this.x = x; this.y = y; this.z = z; }
        public Vector(Vector v) { x = v.x; y = v.y; z = v.z; }

        internal double Length { get { return Math.Sqrt(x * x + y * y + z * z); } }
        internal static Vector Cross(double ax, double ay, double az, double bx, double by, double bz)
        {
            return new Vector(ay * bz - az * by, az * bx - ax * bz, ax * by - ay * bx);
        }
        internal Vector Normalized()
        {
            double l = Length;
            return l == 0 ? new Vector(this) : new Vector(x / l, y / l, z / l);
        }

        /// <summary>Unit normal of the face p1 p2 p3 p4 (Newell's method, so a repeated 4th point gives the triangle's normal).</summary>
        public static void NormalVector(gPoint p1, gPoint p2, gPoint p3, gPoint p4, ref Vector normal)
        {
            gPoint[] p = { p1, p2, p3, p4 };
            double nx = 0, ny = 0, nz = 0;
            for (int i = 0; i < 4; i++)
            {
                gPoint a = p[i], b = p[(i + 1) % 4];
                nx += (a.y - b.y) * (a.z + b.z);
                ny += (a.z - b.z) * (a.x + b.x);
                nz += (a.x - b.x) * (a.y + b.y);
            }
            normal = new Vector(nx, ny, nz).Normalized();
        }

        public static void NormalVector(gPoint p1, gPoint p2, gPoint p3, ref Vector normal)
        {
            normal = Cross(p2.x - p1.x, p2.y - p1.y, p2.z - p1.z, p3.x - p1.x, p3.y - p1.y, p3.z - p1.z).Normalized();
        }

        public static Vector operator *(Vector v, double d) { return new Vector(v.x * d, v.y * d, v.z * d); }

    }

    /// <summary>The decomposition of a matrix built as scale, rotate about Z, orient to Zdir, translate.</summary>
    public class MatrixProperties
    {
        public Vector Scales;
        public Vector Zdir;
        public double Zangle;
        public gPoint Offset;
    }

    /// <summary>
    /// A 4x4 matrix acting on column points (p' = M p). Every builder call (Scale/Rotate/Translate/ApplyECS2WCS/
    /// ApplyWCS2ECS/Multiply) appends its transform after the ones already held, so build order is apply order.
    /// </summary>
    public class Matrix
    {
        readonly double[,] m = new double[4, 4];

        public Matrix() { for (int i = 0; i < 4; i++) m[i, i] = 1.0; }
        public Matrix(Matrix other) { Array.Copy(other.m, m, 16); }

        static Matrix Rows(double[,] a) { Matrix r = new Matrix(); Array.Copy(a, r.m, 16); return r; }

        /// <summary>this = a * this.</summary>
        void PreMultiply(double[,] a)
        {
            double[,] r = new double[4, 4];
            for (int i = 0; i < 4; i++)
                for (int j = 0; j < 4; j++)
                    for (int k = 0; k < 4; k++)
                        r[i, j] += a[i, k] * m[k, j];
            Array.Copy(r, m, 16);
        }

        public void ScaleMatrix(double sx, double sy, double sz)
        {
            PreMultiply(new double[,] { { sx, 0, 0, 0 }, { 0, sy, 0, 0 }, { 0, 0, sz, 0 }, { 0, 0, 0, 1 } });
        }

        public void RotateXMatrix(double rad)
        {
            double c = Math.Cos(rad), s = Math.Sin(rad);
            PreMultiply(new double[,] { { 1, 0, 0, 0 }, { 0, c, -s, 0 }, { 0, s, c, 0 }, { 0, 0, 0, 1 } });
        }

        public void RotateYMatrix(double rad)
        {
            double c = Math.Cos(rad), s = Math.Sin(rad);
            PreMultiply(new double[,] { { c, 0, s, 0 }, { 0, 1, 0, 0 }, { -s, 0, c, 0 }, { 0, 0, 0, 1 } });
        }

        public void RotateZMatrix(double rad)
        {
            double c = Math.Cos(rad), s = Math.Sin(rad);
            PreMultiply(new double[,] { { c, -s, 0, 0 }, { s, c, 0, 0 }, { 0, 0, 1, 0 }, { 0, 0, 0, 1 } });
        }

        public void TranslateMatrix(double dx, double dy, double dz)
        {
            PreMultiply(new double[,] { { 1, 0, 0, dx }, { 0, 1, 0, dy }, { 0, 0, 1, dz }, { 0, 0, 0, 1 } });
        }

        public void TranslateMatrix(gPoint p) { TranslateMatrix(p.x, p.y, p.z); }

        /// <summary>The axes of the coordinate system whose Z is <paramref name="zdir"/> (the arbitrary axis rule of DXF).</summary>
        static Vector[] EcsAxes(Vector zdir)
        {
            Vector n = zdir.Normalized();
            Vector ax = (Math.Abs(n.x) < 1.0 / 64 && Math.Abs(n.y) < 1.0 / 64)
                ? Vector.Cross(0, 1, 0, n.x, n.y, n.z) : Vector.Cross(0, 0, 1, n.x, n.y, n.z);
            ax = ax.Normalized();
            Vector ay = Vector.Cross(n.x, n.y, n.z, ax.x, ax.y, ax.z).Normalized();
            return new[] { ax, ay, n };
        }

        /// <summary>Appends the map from the system whose Z is <paramref name="zdir"/> to world coordinates.</summary>
        public void ApplyECS2WCS(Vector zdir)
        {
            Vector[] a = EcsAxes(zdir);
            PreMultiply(new double[,] { { a[0].x, a[1].x, a[2].x, 0 }, { a[0].y, a[1].y, a[2].y, 0 }, { a[0].z, a[1].z, a[2].z, 0 }, { 0, 0, 0, 1 } });
        }

        /// <summary>Appends the map from world coordinates into the system whose Z is <paramref name="zdir"/>.</summary>
        public void ApplyWCS2ECS(Vector zdir)
        {
            Vector[] a = EcsAxes(zdir);
            PreMultiply(new double[,] { { a[0].x, a[0].y, a[0].z, 0 }, { a[1].x, a[1].y, a[1].z, 0 }, { a[2].x, a[2].y, a[2].z, 0 }, { 0, 0, 0, 1 } });
        }

        /// <summary>Appends <paramref name="other"/> after this matrix (this = other * this).</summary>
        public void Multiply(Matrix other) { PreMultiply(other.m); }

        /// <summary>a then b.</summary>
        public static Matrix operator *(Matrix a, Matrix b) { Matrix r = new Matrix(a); r.Multiply(b); return r; }

        public void Invert()
        {
            double[,] a = (double[,])m.Clone();
            double[,] inv = new Matrix().m;
            for (int c = 0; c < 4; c++)
            {
                int piv = c;
                for (int r = c + 1; r < 4; r++) if (Math.Abs(a[r, c]) > Math.Abs(a[piv, c])) piv = r;
                if (a[piv, c] == 0) throw new InvalidOperationException("Matrix is singular.");
                for (int k = 0; k < 4; k++)
                {
                    double t = a[c, k]; a[c, k] = a[piv, k]; a[piv, k] = t;
                    t = inv[c, k]; inv[c, k] = inv[piv, k]; inv[piv, k] = t;
                }
                double d = a[c, c];
                for (int k = 0; k < 4; k++) { a[c, k] /= d; inv[c, k] /= d; }
                for (int r = 0; r < 4; r++)
                {
                    if (r == c || a[r, c] == 0) continue;
                    double f = a[r, c];
                    for (int k = 0; k < 4; k++) { a[r, k] -= f * a[c, k]; inv[r, k] -= f * inv[c, k]; }
                }
            }
            Array.Copy(inv, m, 16);
        }

        public Matrix GetInvertion() { Matrix r = new Matrix(this); r.Invert(); return r; }

        /// <summary>Returns the transformed point; <paramref name="p"/> is left alone.</summary>
        public gPoint Transform(gPoint p)
        {
            double w = m[3, 0] * p.x + m[3, 1] * p.y + m[3, 2] * p.z + m[3, 3];
            if (w == 0) w = 1;
            return new gPoint((m[0, 0] * p.x + m[0, 1] * p.y + m[0, 2] * p.z + m[0, 3]) / w,
                              (m[1, 0] * p.x + m[1, 1] * p.y + m[1, 2] * p.z + m[1, 3]) / w,
                              (m[2, 0] * p.x + m[2, 1] * p.y + m[2, 2] * p.z + m[2, 3]) / w);
        }

        /// <summary>Transforms the direction <paramref name="v"/> in place (no translation).</summary>
        public void TransformVector(Vector v)
        {
            double x = m[0, 0] * v.x + m[0, 1] * v.y + m[0, 2] * v.z;
            double y = m[1, 0] * v.x + m[1, 1] * v.y + m[1, 2] * v.z;
            double z = m[2, 0] * v.x + m[2, 1] * v.y + m[2, 2] * v.z;
            v.x = x; v.y = y; v.z = z;
        }

        /// <summary>Decomposes this matrix as translate(Offset) * ECS2WCS(Zdir) * RotateZ(Zangle) * Scale(Scales).</summary>
        public MatrixProperties Properties
        {
            get
            {
                Vector c0 = new Vector(m[0, 0], m[1, 0], m[2, 0]);
                Vector c1 = new Vector(m[0, 1], m[1, 1], m[2, 1]);
                Vector c2 = new Vector(m[0, 2], m[1, 2], m[2, 2]);
                double sx = c0.Length, sy = c1.Length, sz = c2.Length;
                Vector cr = Vector.Cross(c0.x, c0.y, c0.z, c1.x, c1.y, c1.z);
                if (cr.x * c2.x + cr.y * c2.y + cr.z * c2.z < 0) sz = -sz;
                Vector zdir = sz == 0 ? new Vector(0, 0, 1) : c2 * (1.0 / sz);
                Vector[] a = EcsAxes(zdir);
                Vector xd = c0.Normalized();
                double ex = xd.x * a[0].x + xd.y * a[0].y + xd.z * a[0].z;
                double ey = xd.x * a[1].x + xd.y * a[1].y + xd.z * a[1].z;
                double ang = Math.Atan2(ey, ex);
                if (ang < 0) ang += 2 * Math.PI;
                return new MatrixProperties { Scales = new Vector(sx, sy, sz), Zdir = zdir, Zangle = ang, Offset = new gPoint(m[0, 3], m[1, 3], m[2, 3]) };
            }
        }

        public override bool Equals(object obj)
        {
            Matrix o = obj as Matrix;
            if (o == null) return false;
            for (int i = 0; i < 4; i++)
                for (int j = 0; j < 4; j++)
                    if (m[i, j] != o.m[i, j]) return false;
            return true;
        }

        public override int GetHashCode()
        {
            int h = 17;
            foreach (double d in m) h = h * 31 + d.GetHashCode();
            return h;
        }
    }

    /// <summary>The XY extents of points; empty until a point is added.</summary>
    public class Box
    {
        double left = double.MaxValue, bottom = double.MaxValue, right = double.MinValue, top = double.MinValue;

        public Box() { }
        public Box(Box b)
        {
            left = b.left; bottom = b.bottom; right = b.right; top = b.top;
        }

        public bool IsEmpty { get { return left > right; } }
        public double Left { get { return left; } }
        public double Right { get { return right; } }
        public double Bottom { get { return bottom; } }
        public double Top { get { return top; } }

        public void AddPoint(gPoint p)
        {
            left = Math.Min(left, p.x); right = Math.Max(right, p.x);
            bottom = Math.Min(bottom, p.y); top = Math.Max(top, p.y);
        }

        public void AddPoints(gPoints pts) { foreach (gPoint p in pts) AddPoint(p); }
    }

    public class gTriangle
    {
        public gPoint mp1, mp2, mp3;
        public gTriangle(gPoint p1, gPoint p2, gPoint p3) { mp1 = p1; mp2 = p2; mp3 = p3; }
    }

    public class gTriangles : List<gTriangle>
    {
    }

    public class gPoints : List<gPoint>
    {
        public gPoints() { }
        public gPoints(IEnumerable<gPoint> pts) : base(pts) { }

        /// <summary>
        /// Signed XY area. The library's sign convention: positive for a clockwise contour, negative for an
        /// anticlockwise one (the render side turns positive into a -Z normal).
        /// </summary>
        public double Area()
        {
            double a = 0;
            for (int i = 0; i < Count; i++)
            {
                gPoint p = this[i], q = this[(i + 1) % Count];
                a += p.x * q.y - q.x * p.y;
            }
            return -a / 2;
        }

        /// <summary>Appends the first point when the contour is open.</summary>
        public void makeClosed()
        {
            if (Count < 2) return;
            gPoint f = this[0], l = this[Count - 1];
            if (f.x != l.x || f.y != l.y || f.z != l.z) Add(new gPoint(f));
        }

        /// <summary>Ear-clipping triangulation of this simple contour, seen along <paramref name="normal"/>.</summary>
        public gTriangles Triangulate(Vector normal)
        {
            gTriangles res = new gTriangles();
            List<gPoint> pts = new List<gPoint>(this);
            while (pts.Count > 1 && pts[0].x == pts[pts.Count - 1].x && pts[0].y == pts[pts.Count - 1].y && pts[0].z == pts[pts.Count - 1].z)
                pts.RemoveAt(pts.Count - 1);
            if (pts.Count < 3) return res;

            Matrix toPlane = new Matrix();
            toPlane.ApplyWCS2ECS(normal);
            List<gPoint> flat = pts.ConvertAll(p => toPlane.Transform(p));
            List<int> idx = new List<int>();
            for (int i = 0; i < pts.Count; i++) idx.Add(i);
            double orient = 0;
            for (int i = 0; i < flat.Count; i++)
                orient += flat[i].x * flat[(i + 1) % flat.Count].y - flat[(i + 1) % flat.Count].x * flat[i].y;
            double sign = orient >= 0 ? 1 : -1;

            int guard = 0;
            while (idx.Count > 3 && guard < 10 * pts.Count * pts.Count)
            {
                guard++;
                bool cut = false;
                for (int i = 0; i < idx.Count; i++)
                {
                    int ia = idx[(i + idx.Count - 1) % idx.Count], ib = idx[i], ic = idx[(i + 1) % idx.Count];
                    gPoint a = flat[ia], b = flat[ib], c = flat[ic];
                    double cr = ((b.x - a.x) * (c.y - a.y) - (b.y - a.y) * (c.x - a.x)) * sign;
                    if (cr <= 0) continue;
                    bool inside = false;
                    foreach (int k in idx)
                    {
                        if (k == ia || k == ib || k == ic) continue;
                        gPoint p = flat[k];
                        double d1 = ((b.x - a.x) * (p.y - a.y) - (b.y - a.y) * (p.x - a.x)) * sign;
                        double d2 = ((c.x - b.x) * (p.y - b.y) - (c.y - b.y) * (p.x - b.x)) * sign;
                        double d3 = ((a.x - c.x) * (p.y - c.y) - (a.y - c.y) * (p.x - c.x)) * sign;
                        if (d1 >= 0 && d2 >= 0 && d3 >= 0) { inside = true; break; }
                    }
                    if (inside) continue;
                    res.Add(new gTriangle(pts[ia], pts[ib], pts[ic]));
                    idx.RemoveAt(i);
                    cut = true;
                    break;
                }
                if (!cut)
                {
                    // Degenerate or self-touching rest: drop a collinear vertex and go on.
                    idx.RemoveAt(0);
                }
            }
            if (idx.Count == 3) res.Add(new gTriangle(pts[idx[0]], pts[idx[1]], pts[idx[2]]));
            return res;
        }
    }

    public static class Globals
    {
        const double DefaultLinearEquality = 1e-9;

        public static bool AreEqualLength(double a, double b) { return Math.Abs(a - b) <= DefaultLinearEquality; }

        /// <summary>Signed XY area of the triangle, with the sign convention of <see cref="gPoints.Area"/>.</summary>
        public static double GetAreaFrom3Pts(gPoint p1, gPoint p2, gPoint p3)
        {
            return -((p2.x - p1.x) * (p3.y - p1.y) - (p2.y - p1.y) * (p3.x - p1.x)) / 2;
        }
    }

    /// <summary>A polyline vertex: position and the bulge (tan of a quarter of the arc's included angle) to the next vertex.</summary>
    public class Vertex
    {
        public double x, y, z, Bulge;
        public Vertex() { }
        public Vertex(double x, double y, double z, double bulge) { this.x = x; this.y = y; this.z = z; Bulge = bulge; }
    }

    public class Vertexes : List<Vertex>, IDisposable
    {
        public void Add(double x, double y, double z, double bulge) { Add(new Vertex(x, y, z, bulge)); }
        public void Dispose() { Clear(); }
    }
}
