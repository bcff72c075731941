// Stand-in for the outside CAD library's renderer base (VectorDraw.Render.vdRender): the state a drawing pass keeps
// (matrix stack, pen stack, palette, pixel size, section clips) and the drawing calls a renderer overrides.
using System;
using System.Collections.Generic;
using VectorDraw.Generics;
using VectorDraw.Geometry;

namespace VectorDraw.Render
{
    /// <summary>
    /// The host of a drawing pass: the document calls StartDraw, the Draw* members for each figure and EndDraw. The
    /// matrix on top of the stack maps the coordinates of the figure being drawn to the output.
    /// </summary>
    public abstract class vdRender
    {
        public enum DisplayMode
        {
            Boundary,
        }

        readonly List<Matrix> mMatrixes = new List<Matrix> { new Matrix() };
        readonly List<vdGdiPenStyle> mPens = new List<vdGdiPenStyle> { new vdGdiPenStyle() };
        readonly List<int> mSectionClipIds = new List<int>();

        /// <summary>The maps from the output coordinates into each active section clip's system (its plane is z = 0).</summary>
        protected readonly vdArray<Matrix> mSectionClipMatrixes = new vdArray<Matrix>();

        /// <summary>Drawing units per pixel of the output.</summary>
        public double PixelSize { get; set; } = 1.0;
        public double DpiY { get; set; } = 96.0;
        public bool CanUseProgressMeter { get; set; }
        /// <summary>The document's pens, indexed by a polyface's colour index.</summary>
        public vdGdiPenStyles Palette { get; set; } = new vdGdiPenStyles();

        public Matrix CurrentMatrix { get { return mMatrixes[mMatrixes.Count - 1]; } }
        public vdGdiPenStyle PenStyle { get { return mPens[mPens.Count - 1]; } }

        /// <summary>Replaces the matrix on top of the stack by a copy of <paramref name="m"/>.</summary>
        public void SetCurrentMatrix(Matrix m) { mMatrixes[mMatrixes.Count - 1] = new Matrix(m); }

        /// <summary>Makes <paramref name="m"/>, applied before the current matrix, the current matrix.</summary>
        public void PushMatrix(Matrix m) { mMatrixes.Add(m * CurrentMatrix); }

        public void PopMatrix() { if (mMatrixes.Count > 1) mMatrixes.RemoveAt(mMatrixes.Count - 1); }

        public void PushPenstyle(vdGdiPenStyle pen) { mPens.Add(pen); }

        public void PopPenstyle() { if (mPens.Count > 1) mPens.RemoveAt(mPens.Count - 1); }

        /// <summary>
        /// Starts a pass: the pen and matrix stacks go back to their bottom entries (the bottom matrix, which
        /// SetCurrentMatrix may have set, is kept) and no section clip is active.
        /// </summary>
        public virtual void StartDraw(bool updateproperties)
        {
            mMatrixes.RemoveRange(1, mMatrixes.Count - 1);
            mPens.RemoveRange(1, mPens.Count - 1);
            mSectionClipIds.Clear();
            mSectionClipMatrixes.Clear();
        }

        public virtual void EndDraw() { }

        /// <summary>Turns the section clip <paramref name="SectionId"/> on (plane through origin, normal direction) or off.</summary>
        public virtual void ApplySectionClip(bool bEnable, int SectionId, gPoint origin, Vector direction)
        {
            int i = mSectionClipIds.IndexOf(SectionId);
            if (i >= 0)
            {
                mSectionClipIds.RemoveAt(i);
                mSectionClipMatrixes.RemoveAt(i);
            }
            if (!bEnable)
                return;
            Matrix m = new Matrix();
            m.TranslateMatrix(origin * -1);
            m.ApplyWCS2ECS(direction);
            mSectionClipIds.Add(SectionId);
            mSectionClipMatrixes.AddItem(m);
        }

        public abstract DisplayMode Display { get; }
        public abstract bool IsWire2d { get; }
        public abstract bool IsBoundaryClip(Box bound);
        public abstract void DrawLight(object sender, IRenderingLight light);
        public abstract void DrawLine(object sender, gPoint sp, gPoint ep);
        public abstract void DrawPLine(object sender, gPoints points);
        public abstract void DrawPLine(object sender, gPoints points, double thickness);
        public abstract void DrawInfinityLine(object sender, gPoint basept, Vector direction, bool isRay);
        public abstract void DrawFace4(object sender, gPoint p1, gPoint p2, gPoint p3, gPoint p4, bool visible1, bool visible2, bool visible3, bool visible4);
        /// <summary>FaceList holds 5 ints a face: four 1-based vertex indices (negative: hidden edge), then a colour index (-1: current pen).</summary>
        public abstract DrawStatus DrawPolyface(object sender, Int32Array FaceList, gPoints VertexList);
        public abstract void DrawSolidPolygon(object sender, gPoints inpoints, PolygonType ptype);
        public abstract void DrawPolygon(object sender, gPoints points, Vector PlaneNormal, bool FillOn);
        public abstract void DrawImage(object sender, ImageBind cImage, double cWidth, double cHeight);
        public abstract void DrawImagePolygon(object sender, ImageBind cImage, double angle, double scale, gPoints inpoints);
        public abstract void DrawString(object sender, grTextStyle style, grTextStyleExtra extra, string str, Box textBox);

        /// <summary>
        /// Four normals a face (one a corner; a triangle's 4th repeats its 1st): each corner's normal is the mean of the
        /// normals of the faces at that vertex that bend from this face by at most <paramref name="smoothAngle"/> degrees.
        /// </summary>
        public static Vector[] GetSmoothingNormals(double smoothAngle, Int32Array faces, gPoints verts)
        {
            int nf = faces.Count / 5;
            Vector[] fn = new Vector[nf];
            List<int>[] facesAt = new List<int>[verts.Count];
            for (int f = 0; f < nf; f++)
            {
                Vector.NormalVector(verts[Math.Abs(faces[5 * f]) - 1], verts[Math.Abs(faces[5 * f + 1]) - 1],
                    verts[Math.Abs(faces[5 * f + 2]) - 1], verts[Math.Abs(faces[5 * f + 3]) - 1], ref fn[f]);
                for (int c = 0; c < 4; c++)
                {
                    int v = Math.Abs(faces[5 * f + c]) - 1;
                    if (facesAt[v] == null) facesAt[v] = new List<int>();
                    if (!facesAt[v].Contains(f)) facesAt[v].Add(f);
                }
            }
            double cosLimit = Math.Cos(Math.Max(0.0, smoothAngle) * Math.PI / 180.0) - 1e-9;
            Vector[] res = new Vector[4 * nf];
            for (int f = 0; f < nf; f++)
                for (int c = 0; c < 4; c++)
                {
                    Vector sum = new Vector();
                    foreach (int g in facesAt[Math.Abs(faces[5 * f + c]) - 1])
                        if (fn[f].x * fn[g].x + fn[f].y * fn[g].y + fn[f].z * fn[g].z >= cosLimit)
                        {
                            sum.x += fn[g].x; sum.y += fn[g].y; sum.z += fn[g].z;
                        }
                    res[4 * f + c] = sum.Normalized();
                }
            return res;
        }
    }
}
