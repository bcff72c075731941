/*
 * Turns the draw calls of a vdRender pass into 3D primitives held in memory. Thin lines become
 * POLYLINE entries with a radius; faces, filled polygons, text and thick polylines become TRIANGLE
 * lists; polyfaces become either one MESH or per-face triangles. Each primitive goes into a
 * PenStylePrimitiveObjects group, found by value through a PENSTYLE key, and its points widen
 * renderprimitives.extents. StartDraw resets the extents and the current matrix before the base
 * pass, and EndDraw copies the palette and appends every group to Primitives.items, so Primitives
 * is complete only after EndDraw. Enabled lights and section clips are stored next to the groups,
 * and DrawFlags decides whether strings and thin lines are kept.
 */
using System;
using System.Collections.Generic;
using VectorDraw.Render;
using VectorDraw.Geometry;
using VectorDraw.Generics;
using System.Drawing;
using VectorDraw.Serialize;
using System.ComponentModel;
using VectorDraw.Professional.vdFigures;

namespace RenderFormats
{
	/// <summary>
	/// Every draw override copies CurrentMatrix when it is called and transforms points at
	/// construction time, so stored primitives are in view coordinates and later PushMatrix or
	/// PopMatrix calls do not change them.
	/// </summary>
	public class PrimitiveRender3d : vdRender
	{
        /// <summary>
        /// Bits tested by mask in DrawString and in the thin DrawPLine only. With DrawLines off,
        /// text decoration lines and section cover outlines are dropped too, because they also
        /// reach the thin DrawPLine; the thick DrawPLine does not test the flags.
        /// </summary>
        [FlagsAttribute]
        public enum DrawFlags
        {
            None = 0,
            DrawStrings = 0x1,
            DrawLines = 0x2,
            DrawAll = DrawStrings | DrawLines,
        }

        /// <summary>
        /// The result container, filled during a pass; its items list gains the pen-style groups
        /// only in EndDraw.
        /// </summary>
        public PrimitivesRender Primitives { get { return renderprimitives; } }
        PrimitivesRender renderprimitives = new PrimitivesRender();

        /// <summary>
        /// Groups primitives by pen value: two vdGdiPenStyle objects that produce equal PENSTYLE
        /// keys share one group, and the first key stored stays as the group's penstyle.
        /// </summary>
        Dictionary<PENSTYLE, PenStylePrimitiveObjects> PenstylePrimitives = new Dictionary<PENSTYLE, PenStylePrimitiveObjects>();

        DrawFlags mDrawFlags;

        public PrimitiveRender3d(DrawFlags drawFlags)
            : base()
        {
            mDrawFlags = drawFlags;
        }
		#region "vdBaseRender Implementation"
		public override vdRender.DisplayMode Display { get { return vdRender.DisplayMode.Boundary; } }

        public override void StartDraw(bool updateproperties)
        {
            // The extents restart empty for each pass, and CurrentMatrix starts as identity.
            // Stored coordinates therefore reflect only the matrices pushed during this pass.
            renderprimitives.extents = new Box();
            base.SetCurrentMatrix(new Matrix());
            base.StartDraw(updateproperties);
        }

        public override void EndDraw()
        {
            base.EndDraw();

            // The palette is kept next to the primitives because MESH face lists still carry raw
            // palette indexes in every fifth entry.
            renderprimitives.palette = Palette;

            // Each call appends the current value of every dictionary entry to
            // renderprimitives.items.
            foreach (var item in PenstylePrimitives)
            {
                renderprimitives.items.AddItem(item.Value);
            }
        }

        public override void DrawLight(object sender, IRenderingLight light)
        {
            // Disabled lights add nothing; an enabled light is copied into a LIGHT, whose
            // constructor copies position and direction into new objects.
            if (light.Enable == false)
                return;

            renderprimitives.lights.AddItem(new LIGHT(light));
        }

		public override void ApplySectionClip(bool bEnable,int SectionId, gPoint origin, Vector direction)
        {
            // A disabled clip returns before the base call, so only enabled clips reach the base
            // and are recorded as a SECTION with copied origin and direction.
            if (bEnable == false)
                return;

            base.ApplySectionClip(bEnable, SectionId, origin, direction);

            renderprimitives.sectionclips.AddItem(new SECTION(origin, direction));
        }
        
        public override bool IsBoundaryClip(Box bound)
        {
            return true;
        }

        public override bool IsWire2d { get { return false; } }

        /// <summary>
        /// Builds a fresh PENSTYLE from the pen on every call and looks it up by value
        /// (PENSTYLE.Equals and GetHashCode). The first pen seen with a given color, transparency,
        /// material and coefficients creates the group, and every later equal pen returns that same
        /// group.
        /// </summary>
        PenStylePrimitiveObjects GetPrimitiveObjects(vdGdiPenStyle penstyle)
        {
            PENSTYLE key = PENSTYLE.CrearePen(penstyle);
            if (PenstylePrimitives.ContainsKey(key) == false)
            {
                PenstylePrimitives.Add(key, new PenStylePrimitiveObjects(key));
            }
            return PenstylePrimitives[key];

        }

        /// <summary>
        /// Extrudes the polyline along +Z by thickness into a wall of quads, two TRIANGLEs per
        /// segment. A thickness equal to zero within Globals.AreEqualLength falls back to the thin
        /// DrawPLine.
        /// </summary>
        public override void DrawPLine(object sender, gPoints _points, double thickness)
        {
            if (Globals.AreEqualLength(thickness, 0.0) == true)
            {
                DrawPLine(sender, _points);
                return;
            }

            Matrix m = new Matrix(this.CurrentMatrix);

            PenStylePrimitiveObjects primitives = GetPrimitiveObjects(this.PenStyle);

            double texture_offset = 0.0;
            double texture_scale = 1.0; 
            
            // texture_scale is the length of one texture repeat along the wall: a material X scale
            // of 0.5 gives 2 units. Without a material matrix it stays 1, and the TRIANGLE
            // constructor then ignores the offsets.
            if (primitives.penstyle.MaterialMatrix != null)
            {
                texture_scale = 1.0 / primitives.penstyle.MaterialMatrix.Properties.Scales.x;
            }

            double cumulus_length = 0.0;
            
            // Works on a reversed copy, so the caller's list keeps its order. Segments are walked
            // from the last input point to the first, which sets the direction of zdir and the
            // winding of each quad.
            gPoints points = new gPoints();
            points.AddRange(_points);
            points.Reverse();

            for (int i = 0; i < points.Count - 1; i++)
            {
                // zdir is built from the segment's plan angle (GetAngle) minus about π/2. It
                // serves as the normal of both triangles and as the plane used for material
                // mapping.
                Vector zdir = new Vector(points[i].GetAngle(points[i + 1]) - 1.5707963267948);
                gPoint p1 = new gPoint(points[i].x, points[i].y, points[i].z);
                gPoint p2 = new gPoint(points[i + 1].x, points[i + 1].y, points[i + 1].z);

                // p1 and p2 form the base edge, and p3 and p4 are the same points raised by
                // thickness along Z, giving the quad p1-p2-p3-p4.
                gPoint p3 = new gPoint(points[i + 1].x, points[i + 1].y, points[i + 1].z + thickness);
                gPoint p4 = new gPoint(points[i].x, points[i].y, points[i].z + thickness);

                // Texture coordinates are taken relative to the segment's own first point and
                // shifted by -texture_offset, so the pattern continues from the previous segment.
                // Flag 0x4 on t1 and 0x1 on t2 both mark the p1-p3 diagonal the two triangles
                // share.
                var t1 = new TRIANGLE(p1, p2, p3, zdir, m, primitives.penstyle.MaterialMatrix, null, null, null, new gPoint(p1.x, p1.y, p1.z), -texture_offset, false, 0x4);
                primitives.items.AddItem(t1);

                var t2 = new TRIANGLE(p1, p3, p4, zdir, m, primitives.penstyle.MaterialMatrix, null, null, null, new gPoint(p1.x, p1.y, p1.z), -texture_offset, false, 0x1);
                primitives.items.AddItem(t2);

                // t2 shares p1 and p3 with t1, so only its third corner (p4) is new to the
                // extents.
                renderprimitives.extents.AddPoint(t1.p1);
                renderprimitives.extents.AddPoint(t1.p2);
                renderprimitives.extents.AddPoint(t1.p3);

                renderprimitives.extents.AddPoint(t2.p3);

                // Worked example with texture_scale 2: after a first segment of length 3,
                // cumulus_length is 3, 3 % 2 = 1 and texture_offset = 2 - 1 = 1, so the next
                // segment's coordinates are shifted by -1.
                cumulus_length += points[i].Distance2D(points[i + 1]);
                texture_offset = texture_scale - (cumulus_length % texture_scale);
            }
        }

        /// <summary>
        /// Splits the quad along p1-p3 into two triangles that share one normal computed from all
        /// four corners. No material base point or offset is passed, so texture coordinates come
        /// from projecting the corners onto the normal's plane.
        /// </summary>
        public override void DrawFace4(object sender, gPoint p1, gPoint p2, gPoint p3, gPoint p4, bool visible1, bool visible2, bool visible3, bool visible4)
        {
            PenStylePrimitiveObjects primitives = GetPrimitiveObjects(this.PenStyle);

            Matrix m = new Matrix(this.CurrentMatrix);

            Vector normal = new Vector();
            Vector.NormalVector(p1, p2, p3, p4, ref normal);

            TRIANGLE t1 = new TRIANGLE(p1, p2, p3, normal, m, primitives.penstyle.MaterialMatrix, null, null, null, null, 0, false, 0x4);
            primitives.items.AddItem(t1);

            TRIANGLE t2 = new TRIANGLE(p1, p3, p4, normal, m, primitives.penstyle.MaterialMatrix, null, null, null, null, 0, false, 0x1);
            primitives.items.AddItem(t2);

            renderprimitives.extents.AddPoint(t1.p1);
            renderprimitives.extents.AddPoint(t1.p2);
            renderprimitives.extents.AddPoint(t1.p3);

            renderprimitives.extents.AddPoint(t2.p3);
        }

        /// <summary>
        /// Returns the palette pen that all faces share when every color index (each fifth FaceList
        /// entry) is equal and inside the palette. Otherwise it returns the current pen. Example
        /// with 5 palette entries: indexes 3,3,3 give Palette[3], while 3,3,4 or 7,7,7 give
        /// PenStyle. An empty FaceList also gives PenStyle.
        /// </summary>
        vdGdiPenStyle getCommonPolyFaceIndexPenStyle(Int32Array FaceList)
        {
            vdGdiPenStyle curpenstyle = this.PenStyle;
            int index;
            int previndex = -1;
            for (int i = 0; i < FaceList.Count; i += 5)
            {
                index = FaceList[i + 4];
                if (i == 0)
                {
                    previndex = index;
                    if (index >= 0 && index < Palette.Count)
                        curpenstyle = Palette[index];
                }
                else
                {
                    if (index != previndex)
                        return this.PenStyle;
                }
            }

            return curpenstyle;
        }

        /// <summary>
        /// Records a polyface either as per-face triangles, when faces switch between palette
        /// colors, or as one MESH plus one extra MESH per usable mapped image. Section cover faces
        /// are then drawn in both cases.
        /// </summary>
        public override DrawStatus DrawPolyface(object sender, Int32Array FaceList, gPoints VertexList)
        {
            bool colored_face_drawn = false;
            IBindMappedImage[] mappedimages = null;

            // Splitting by color is tried only when the sender supplies no mapped images. With
            // images, the polyface always becomes a MESH whose lists the image meshes can share.
            if (sender is ISupportdMappedImages)
                mappedimages = (sender as ISupportdMappedImages).GetMappedImages();

            if (mappedimages == null)
            {
                int index;
                int previndex = -1;
                // Scans the color indexes until one differs from the previous face. The first
                // change to an index other than -1, with a palette present, hands the whole
                // polyface to DrawPolyfaceTriangles and stops the scan. Example: 2,2,-1 never
                // switches, because the only change is to -1, while 2,2,5 switches at the third
                // face.
                for (int i = 0; i < FaceList.Count; i += 5)
                {
                    index = FaceList[i + 4];
                    if (i == 0)
                    {
                        previndex = index;
                    }
                    else
                    {
                        if (previndex != index)
                        {
                            previndex = index;
                            if (index != -1 && this.Palette != null)
                            {
                                DrawPolyfaceTriangles(sender, FaceList, VertexList);
                                colored_face_drawn = true;
                                break;
                            }
                        }
                    }
                }
            }

            if (colored_face_drawn == false)
            {
                // The base MESH is built even when images follow. Its matrix, lists and smoothing
                // normals are reused by every image mesh below.
                MESH mesh = DrawPolyfaceMesh(sender, FaceList, VertexList);

                if (mappedimages != null)
                    for (int i = 0; i < mappedimages.Length; i++)
                    {
                        IBindMappedImage mappedimage = mappedimages[i];

                        // An image entry is skipped unless it has a bound image that reports
                        // IsValid and a material matrix.
                        if (mappedimage == null)
                            continue;

                        if (mappedimage.ImageBind == null)
                            continue;

                        if (mappedimage.ImageBind.IsValid() == false)
                            continue;

                        if (mappedimage.MaterialMatrix == null)
                            continue;

                        double profact = 1.0;
                        // GetBitmap returns the bitmap for SourceRectangle together with profact,
                        // which scales the width and height used below. The bitmap is wrapped in a
                        // new ImageBind that becomes the material.
                        Bitmap mappedbmp = mappedimage.ImageBind.GetBitmap(mappedimage.SourceRectangle, out profact);
                        ImageBind cImage = new ImageBind();
                        cImage.SelectImage(mappedbmp);

                        double aspect_ratio = 1;

                        double width = 1;
                        double height = 1;

                        // Size comes from the whole image when SourceRectangle is empty, otherwise
                        // from the rectangle, and is then multiplied by profact. A 200×100 source
                        // with profact 1 gives aspect_ratio 2.
                        if (mappedimage.SourceRectangle.IsEmpty)
                        {
                            width = mappedimage.ImageBind.Width;
                            height = mappedimage.ImageBind.Height;
                        }
                        else
                        {
                            width = mappedimage.SourceRectangle.Width;
                            height = mappedimage.SourceRectangle.Height;
                        }

                        width *= profact;
                        height *= profact;

                        aspect_ratio = width / height;

                        var p = mappedimage.MaterialMatrix.Properties;
                        Vector zdirin = p.Zdir;
                        double angle = p.Zangle;
                        Vector scale = p.Scales;
                        gPoint offset = p.Offset;
                        // Composes the image placement and inverts it, so the result maps points
                        // into image space. The placement is: the material scales, Y divided by
                        // the aspect ratio, the Z rotation, the plane from Zdir, then the offset.
                        // With scales 1,1 and aspect 2, one image covers 1 by 0.5 units before
                        // rotation.
                        Matrix imatrix0 = new Matrix();
                        imatrix0.ScaleMatrix(scale.x, scale.y, 1f);
                        imatrix0.ScaleMatrix(1.0, 1.0 / aspect_ratio, 1.0);
                        imatrix0.RotateZMatrix(angle);
                        imatrix0.ApplyECS2WCS(zdirin);
                        imatrix0.TranslateMatrix(offset);
                        imatrix0.Invert();

                        // The pushed copy of the current pen carries this image and matrix, so the
                        // lookup below finds or creates a group keyed by them. PopPenstyle at the
                        // end of each iteration restores the previous pen.
                        vdGdiPenStyle overriden_penstyle0 = new vdGdiPenStyle(this.PenStyle);
                        overriden_penstyle0.MaterialBind = cImage;
                        overriden_penstyle0.MaterialMatrix = imatrix0;
                        base.PushPenstyle(overriden_penstyle0);

                        PenStylePrimitiveObjects primitives0 = GetPrimitiveObjects(this.PenStyle);
                        // With IsImageRepeated false, MESH.EnumUV_Vectors and EnumTriangles apply
                        // the image matrix directly instead of first projecting onto each face.
                        // The flag is not part of PENSTYLE.Equals, so changing it does not alter
                        // the key.
                        primitives0.penstyle.IsImageRepeated = false;

                        // The image mesh takes the base mesh's matrix, lists and normals, so it
                        // adds no geometry or extents of its own.
                        MESH mesh0 = new MESH();
                        mesh0.penstyle = primitives0.penstyle;
                        mesh0.object2view = mesh.object2view;

                        mesh0.VertexList = mesh.VertexList;
                        mesh0.FaceList = mesh.FaceList;
                        mesh0.SmoothNormals = mesh.SmoothNormals;

                        primitives0.items.AddItem(mesh0);

                        base.PopPenstyle();
                    }
            }

            // The result of DrawPolyfaceSectionClipCoverFaces is returned; that method returns
            // Successed whether or not it draws covers.
            return DrawPolyfaceSectionClipCoverFaces(sender, FaceList, VertexList);
        }

        /// <summary>
        /// Emits one or two TRIANGLEs per face, each filed in the group of the palette pen named by
        /// that face's color index. FaceList holds five ints per face: four signed 1-based vertex
        /// indexes and a color index.
        /// </summary>
        public DrawStatus DrawPolyfaceTriangles(object sender, Int32Array FaceList, gPoints VertexList)
        {
            PenStylePrimitiveObjects primitives = GetPrimitiveObjects(this.PenStyle);
            PenStylePrimitiveObjects currentprimitives = primitives;

            Matrix m = new Matrix(this.CurrentMatrix);

            Vector[] smoothnormals = null;
            IPolyface polyface = sender as IPolyface;
            // The polyface's own smoothing angle is used when it is zero or more, otherwise the
            // global one. The normals array is read at 4*face, four entries per face.
            double smoothAngle = GlobalProperties.SmoothAngle;
            if ((polyface != null) && (polyface.SmoothAngle >= 0))
                smoothAngle = polyface.SmoothAngle;
            smoothnormals = vdRender.GetSmoothingNormals(smoothAngle, FaceList, VertexList);

            Vector fnormal = new Vector();
            int i0, i1, i2, i3;
            int index;
            int previndex = -1;

            // A copy of the current pen is pushed for the length of the loop and popped after it;
            // groups are chosen from Palette entries directly.
            vdGdiPenStyle penstylecopy = new vdGdiPenStyle(this.PenStyle);
            this.PushPenstyle(penstylecopy);
            {
                const int indSize = 5;

                // The meter is started with the face count (FaceList.Count / 5) and advanced once
                // per face.
                bool bProgress = this.CanUseProgressMeter;
                if (bProgress)
                    GlobalProperties.MeterProgress.start("", FaceList.Count / indSize);

                for (int i = 0; i < FaceList.Count; i += indSize)
                {
                    // A negative vertex index sets that corner's bit: corner 0 → 1, 1 → 2, 2 → 4,
                    // 3 → 8. For example, face -1,2,-3,4 gives visflag 5.
                    int visflag = 0;
                    if (FaceList[i + 0] < 0) visflag++;
                    if (FaceList[i + 1] < 0) visflag += 2;
                    if (FaceList[i + 2] < 0) visflag += 4;
                    if (FaceList[i + 3] < 0) visflag += 8;

                    // n_idx points at this face's four smoothing normals, so face 3 uses entries
                    // 12 to 15.
                    var v_idx = i / indSize;
                    int n_idx = 4 * v_idx;

                    // Drops the sign and converts to 0-based: both -7 and 7 become vertex 6.
                    i0 = Math.Abs(FaceList[i + 0]) - 1;
                    i1 = Math.Abs(FaceList[i + 1]) - 1;
                    i2 = Math.Abs(FaceList[i + 2]) - 1;
                    i3 = Math.Abs(FaceList[i + 3]) - 1;

                    var p1 = VertexList[i0];
                    var p2 = VertexList[i1];
                    var p3 = VertexList[i2];
                    var p4 = VertexList[i3];

                    index = FaceList[i + 4];
                    // The group is looked up again only when the color index changes from the
                    // previous face, so runs of same-colored faces reuse currentprimitives. With a
                    // null palette and a non-negative index, the previous group stays.
                    if (previndex != index)
                    {
                        previndex = index;
                        // A color index of -1 or outside the palette takes the current pen.
                        if (index < 0 || (this.Palette != null && index >= this.Palette.Count))
                        {
                            currentprimitives = primitives;
                        }
                        else if (this.Palette != null)
                        {
                            currentprimitives = GetPrimitiveObjects(this.Palette[index]);
                        }
                    }

                    Vector.NormalVector(p1, p2, p3, p4, ref fnormal);

                    // t1 keeps corner bits 0x1 and 0x2 from visflag and always sets 0x4, which
                    // marks its p3-p1 diagonal.
                    TRIANGLE t1 = new TRIANGLE(p1, p2, p3, fnormal, m, currentprimitives.penstyle.MaterialMatrix,
                        smoothnormals[n_idx], smoothnormals[n_idx + 1], smoothnormals[n_idx + 2], null, 0.0f, false, (byte)((visflag & 0x1) | (visflag & 0x2) | 0x4));
                    currentprimitives.items.AddItem(t1);

                    renderprimitives.extents.AddPoint(t1.p1);
                    renderprimitives.extents.AddPoint(t1.p2);
                    renderprimitives.extents.AddPoint(t1.p3);

                    // A face whose fourth index equals its first is a triangle and gets no t2. t2
                    // (p1,p3,p4) always sets 0x1 for the p1-p3 diagonal and moves corner bits 4
                    // and 8 to 0x2 and 0x4. Example: visflag 5 gives t1 flags 5 and t2 flags 3.
                    if (i3 != i0)
                    {
                        TRIANGLE t2 = new TRIANGLE(p1, p3, p4, fnormal, m, currentprimitives.penstyle.MaterialMatrix,
                            smoothnormals[n_idx], smoothnormals[n_idx + 2], smoothnormals[n_idx + 3], null, 0.0f, false, (byte)(0x1 | ((visflag & 0x4) == 4 ? 2 : 0) | ((visflag & 0x8) == 8 ? 4 : 0)));
                        currentprimitives.items.AddItem(t2);

                        // Only p4 is new; the other corners of t2 were already added with t1.
                        renderprimitives.extents.AddPoint(t2.p3);
                    }

                    if (bProgress)
                        GlobalProperties.MeterProgress.Progress();
                }

                if (bProgress)
                    GlobalProperties.MeterProgress.stop();
            }
            this.PopPenstyle();

            return DrawStatus.Successed;
        }

        /// <summary>
        /// Records the whole polyface as one MESH in the group of the common pen. Vertices stay in
        /// object coordinates with object2view stored alongside, and only the extents receive
        /// transformed points. Smoothing normals use the same angle choice as
        /// DrawPolyfaceTriangles.
        /// </summary>
        public MESH DrawPolyfaceMesh(object sender, Int32Array FaceList, gPoints VertexList)
        {
            vdGdiPenStyle penstyle = this.getCommonPolyFaceIndexPenStyle(FaceList);

            PenStylePrimitiveObjects primitives = GetPrimitiveObjects(penstyle);
            PenStylePrimitiveObjects currentprimitives = primitives;

            Matrix m = new Matrix(this.CurrentMatrix);

            MESH mesh = new MESH();
            mesh.penstyle = currentprimitives.penstyle;
            mesh.object2view = m;

            mesh.VertexList = VertexList;
            mesh.FaceList = FaceList;

            IPolyface polyface = sender as IPolyface;

            double smoothAngle = GlobalProperties.SmoothAngle;

            if ((polyface != null) && (polyface.SmoothAngle >= 0))
                smoothAngle = polyface.SmoothAngle;

            Vector[] smoothnormals = vdRender.GetSmoothingNormals(smoothAngle, FaceList, VertexList);
            mesh.SmoothNormals = smoothnormals;

            currentprimitives.items.AddItem(mesh);
            foreach (var v in VertexList)
                renderprimitives.extents.AddPoint(mesh.object2view.Transform(v));

            return mesh;
        }

        /// <summary>
        /// Does work only when GlobalProperties.SectionClipCoverFaces is on and section matrices
        /// exist. For each section, it collects one segment per face in that section's space, joins
        /// the segments into curves and draws them back as outlines and filled polygons.
        /// </summary>
        public DrawStatus DrawPolyfaceSectionClipCoverFaces(object sender, Int32Array FaceList, gPoints VertexList)
        {
            vdArray<Matrix> cover_object2view = new vdArray<Matrix>();
            vdArray<Matrix> cover_view2object = new vdArray<Matrix>();
            vdArray<linesegments> linesegs = new vdArray<linesegments>();

            if (GlobalProperties.SectionClipCoverFaces)
            {
                for (int i = 0; i < this.mSectionClipMatrixes.Count; i++)
                {
                    // Object-to-section matrix: CurrentMatrix times the section's matrix. Its
                    // inverse is kept so the joined curves can be drawn back through PushMatrix.
                    Matrix m = this.CurrentMatrix * this.mSectionClipMatrixes[i];

                    cover_object2view.AddItem(m);
                    cover_view2object.AddItem(m.GetInvertion());

                    linesegs.AddItem(new linesegments());
                }
            }

            if (linesegs.Count == 0)
                return DrawStatus.Successed;

            // The same tolerance governs segment creation, duplicate removal (AddUnique) and curve
            // joining.
            const double tolerance = 1e-7;

            const int indSize = 5;
            for (int i = 0; i < FaceList.Count; i += indSize)
            {
                // Corners use the same sign-stripped 1-based indexing as the other polyface paths;
                // color indexes and edge flags are not read here.
                gPoint p1 = VertexList[Math.Abs(FaceList[i + 0]) - 1];
                gPoint p2 = VertexList[Math.Abs(FaceList[i + 1]) - 1];
                gPoint p3 = VertexList[Math.Abs(FaceList[i + 2]) - 1];
                gPoint p4 = VertexList[Math.Abs(FaceList[i + 3]) - 1];

                for (int j = 0; j < linesegs.Count; j++)
                    linesegs[j].AddUnique(
                         linesegments.getFaceSectionLineSegment(
                        cover_object2view[j].Transform(p1),
                        cover_object2view[j].Transform(p2),
                        cover_object2view[j].Transform(p3),
                        cover_object2view[j].Transform(p4), tolerance), tolerance);
            }

            for (int i = 0; i < linesegs.Count; i++)
            {
                vdArray<gPoints> curves = linesegs[i].getJoinCurves(tolerance);

                // Each curve is drawn twice: once as a thin polyline, kept only with
                // DrawFlags.DrawLines, and once filled, with the winding taken from its signed
                // area. Both land in the current pen's group.
                this.PushMatrix(cover_view2object[i]);
                foreach (var c in curves)
                {
                    this.DrawPLine(sender, c);
                    this.DrawSolidPolygon(sender, c, PolygonType.Default);
                }
                this.PopMatrix();
            }

            return DrawStatus.Successed;
        }

        /// <summary>
        /// Fills a polygon with TRIANGLEs in the current pen's group, with all three edge bits set
        /// (0x7). PolygonType.Triangle treats the points as a strip; the other types triangulate
        /// the outline.
        /// </summary>
        public override void DrawSolidPolygon(object sender, gPoints inpoints, PolygonType ptype)
        {
            PenStylePrimitiveObjects primitives = GetPrimitiveObjects(this.PenStyle);

            Matrix m = new Matrix(this.CurrentMatrix);

            if (ptype == PolygonType.Triangle)
            {
                // In strip mode, n points give n-2 triangles (i, i+1, i+2), so 5 points give 3 and
                // fewer than 3 give none. Each triangle's normal is -Z when its own area is
                // positive and +Z otherwise.
                for (int i = 0; i< inpoints.Count-2; i++)
                {
                    double area = Globals.GetAreaFrom3Pts(inpoints[i], inpoints[i + 1], inpoints[i + 2]);
                    var tr = new TRIANGLE(inpoints[i], inpoints[i + 1], inpoints[i + 2], new Vector(0, 0, 
                        (area > 0.0) ? -1 : 1), m, primitives.penstyle.MaterialMatrix, null, null, null, null, 0.0f, false, 0x1 | 0x2 | 0x4);
                    primitives.items.AddItem(tr);

                    renderprimitives.extents.AddPoint(tr.p1);
                    renderprimitives.extents.AddPoint(tr.p2);
                    renderprimitives.extents.AddPoint(tr.p3);
                }
                return;
            }

            double area000 = 0.0;

            // ClockWise counts as negative area, giving a +Z normal, and AntiClockWise as
            // positive, giving -Z. Default measures the signed area of the points.
            if (ptype == PolygonType.ClockWise)
                area000 = -1.0;
            else if (ptype == PolygonType.AntiClockWise)
                area000 = 1.0;
            else
                area000 = inpoints.Area();


            Vector normal = new Vector(0, 0, (area000 > 0.0) ? -1 : 1);
            Vector materialnormal = normal * (1.0);

            // Triangulate receives the chosen normal, and every resulting triangle is stored with
            // that same normal.
            gTriangles triangles = inpoints.Triangulate(normal);
            foreach (var t in triangles)
            {
                TRIANGLE tr = new TRIANGLE(t.mp1, t.mp2, t.mp3, materialnormal, m, primitives.penstyle.MaterialMatrix, 
                    null, null, null, null, 0.0f, false, 0x1 | 0x2 | 0x4);
                primitives.items.AddItem(tr);

                renderprimitives.extents.AddPoint(tr.p1);
                renderprimitives.extents.AddPoint(tr.p2);
                renderprimitives.extents.AddPoint(tr.p3);
            }
        }

        public override void DrawPolygon(object sender, gPoints points, Vector PlaneNormal, bool FillOn)
        {
            // Unfilled polygons add nothing. Filled ones take their orientation from their area
            // through DrawSolidPolygon.
            if (FillOn == false)
                return;

            DrawSolidPolygon(sender, points, PolygonType.Default);
        }

        /// <summary>
        /// Draws the image as a filled rectangle from (0,0) to (cWidth,cHeight). The material
        /// matrix is the inverse of a scale by that size, so for 4×2 it maps corner (4,2) to (1,1).
        /// </summary>
        public override void DrawImage(object sender, ImageBind cImage, double cWidth, double cHeight)
        {
            vdGdiPenStyle penstyle = new vdGdiPenStyle(this.PenStyle);
            penstyle.MaterialBind = cImage;
            penstyle.MaterialMatrix = new Matrix();
            penstyle.MaterialMatrix.ScaleMatrix(cWidth, cHeight, 1.0);
            penstyle.MaterialMatrix.Invert();

            // The textured pen is pushed only around DrawSolidPolygon, so the triangles go to a
            // group keyed by this image and matrix.
            this.PushPenstyle(penstyle);

            gPoints points = new gPoints();
            points.Add(new gPoint());
            points.Add(new gPoint(cWidth, 0));
            points.Add(new gPoint(cWidth, cHeight));
            points.Add(new gPoint(0, cHeight));
            // The fifth point repeats the first, closing the outline.
            points.Add(new gPoint());

            DrawSolidPolygon(sender, points, PolygonType.Default);

            this.PopPenstyle();
        }

        /// <summary>
        /// Like DrawImage, but with the caller's outline. One image spans Width*scale by
        /// Height*scale units, rotated by angle, and the inverse maps outline points into image
        /// space.
        /// </summary>
        public override void DrawImagePolygon(object sender, ImageBind cImage, double angle, double scale, gPoints inpoints)
        {
            vdGdiPenStyle penstyle = new vdGdiPenStyle(this.PenStyle);
            penstyle.MaterialBind = cImage;
            penstyle.MaterialMatrix = new Matrix();
            penstyle.MaterialMatrix.ScaleMatrix(cImage.Width * scale, cImage.Height * scale, 1.0);
            penstyle.MaterialMatrix.RotateZMatrix(angle);
            penstyle.MaterialMatrix.Invert();

            this.PushPenstyle(penstyle);
            DrawSolidPolygon(sender, inpoints, PolygonType.Default);
            this.PopPenstyle();
        }

        public override void DrawString(object sender, grTextStyle style, grTextStyleExtra extra,  string str, Box textBox)
        {
            // Text is skipped entirely, decorations included, when DrawFlags.DrawStrings is not
            // set.
            if ((mDrawFlags & DrawFlags.DrawStrings) != DrawFlags.DrawStrings)
                return;

            style.Calculate();

            // extra falls back to the style's own Extra, and textBox falls back to the base text
            // box of the string.
            var etxtstyle = extra;
            if (etxtstyle == null)
                etxtstyle = style.Extra;

            Box tBox = new Box(textBox ?? style.GetBaseTextBox(str, etxtstyle));
            // Decorations go through DrawLine, so they appear only with DrawFlags.DrawLines. With
            // Ascent 10 and TopLeftOffsetY 0, the underline sits at y=-12, the overline at y=2 and
            // the strike-out at the box's vertical middle.
            if (etxtstyle.IsUnderLine)
            {
                DrawLine(this, new gPoint(tBox.Left, -style.Ascent * 0.2 - style.Ascent - style.TopLeftOffsetY),
                    new gPoint(tBox.Right, -style.Ascent * 0.2 - style.Ascent - style.TopLeftOffsetY));
            }
            if (etxtstyle.IsStrikeOut)
            {
                DrawLine(this, new gPoint(tBox.Left, (tBox.Top + tBox.Bottom) / 2), new gPoint(tBox.Right, (tBox.Top + tBox.Bottom) / 2));
            }
            if (etxtstyle.IsOverLine)
            {
                DrawLine(this, new gPoint(tBox.Left, style.Ascent * 1.2 - style.Ascent - style.TopLeftOffsetY), 
                    new gPoint(tBox.Right, style.Ascent * 1.2 - style.Ascent - style.TopLeftOffsetY));
            }

            // When either style drawer handles the string, nothing more is done here. With neither
            // and no DrawFont, only the decoration lines remain.
            if (style.DrawSHXString(sender, this, extra, str))
                return;
            if (style.DrawTTFString(sender, this, extra, str))
                return;

            if (style.DrawFont == null)
                return;

            System.Drawing.Drawing2D.GraphicsPath gPath = new System.Drawing.Drawing2D.GraphicsPath();
            // The path is built at the origin, sized by EmHeight, and is bold only when the extra
            // style says so.
            gPath.AddString(str, style.FontFamily, etxtstyle.Bold ? (int)FontStyle.Bold : 0, 
                style.EmHeight, new System.Drawing.Point(0, 0),
                new System.Drawing.StringFormat());

            // The flattening tolerance is PixelSize divided by the Y scale of CurrentMatrix,
            // raised to at least 0.25. For example, 0.01 / 0.1 = 0.1 becomes 0.25.
            float factor = (float)(this.PixelSize / this.CurrentMatrix.Properties.Scales.y);
            factor = Math.Max(0.25f, factor);

            gPath.Flatten(new System.Drawing.Drawing2D.Matrix(), factor);
            if (gPath.PointCount == 0)
            {
                gPath.Dispose();
                return;
            }

            // Points and types are copied out before Dispose releases the path.
            PointF[] gpts = gPath.PathPoints;
            byte[] gtypes = gPath.PathTypes;

            gPath.Dispose();

            vdArray<gPoints> countours = new vdArray<gPoints>();
            vdArray<PolygonClipper.ClippingOperation> operations = new vdArray<PolygonClipper.ClippingOperation>();
            gPoints bpnts = new gPoints();
            // In GDI+, a type of 0 starts a new figure, so the contour built so far is closed and
            // stored, and contours with fewer than two points are dropped. Y is negated because
            // GDI+ Y grows downward.
            for (int i = 0; i < gtypes.Length; i++)
            {
                gPoint pt = new gPoint(gpts[i].X, -gpts[i].Y);
                if (gtypes[i] == 0)
                {
                    if (bpnts.Count > 1)
                    {
                        bpnts.makeClosed();
                        countours.AddItem(bpnts);
                        operations.AddItem(PolygonClipper.ClippingOperation.UNION);
                    }
                    bpnts = new gPoints();
                    bpnts.Add(pt);
                }
                else bpnts.Add(pt);
            }
            if (bpnts.Count > 1)
            {
                bpnts.makeClosed();
                countours.AddItem(bpnts);
                operations.AddItem(PolygonClipper.ClippingOperation.UNION);
            }

            // All contours are combined with UNION, and the result comes back as point lists that
            // are each drawn as a triangle strip.
            object pgnObject = PolygonClipper.getCountoursPolygonObject(countours, operations);

            vdArray<gPoints> pnts = PolygonClipper.getCountoursTriangles(pgnObject, countours);
            if (pnts != null)
            {
                foreach (var p in pnts)
                {
                    this.DrawSolidPolygon(sender, p, PolygonType.Triangle);
                }
                // A nonzero Thickness adds a copy of every strip raised by Thickness along Z, plus
                // walls along each strip's outline.
                if (style.Thickness != 0.0)
                {
                    Matrix mt = new Matrix();
                    mt.TranslateMatrix(0.0, 0, style.Thickness);
                    this.PushMatrix(mt);
                    foreach (var p in pnts)
                        this.DrawSolidPolygon(sender, p, PolygonType.Triangle);
                    this.PopMatrix();

                    foreach (var pp in pnts)
                    {
                        gPoints tmppoints = new gPoints();
                        int cnt = 0;
                        int j, index_last_intersection;
                        int numpoints = pp.Count;
                        tmppoints.Add(pp[0]);
                        cnt++;
                        // Walks forward over the odd-index points, then backward over the even
                        // ones, to trace the outline of a triangle strip. For 6 points the order
                        // is 0,1,3,5,4,2,0.
                        for (j = 1; j < numpoints; j += 2)
                        {
                            tmppoints.Add(pp[j]);
                            cnt++;
                        }
                        // The backward walk starts at the last even index, so 5 points give the
                        // order 0,1,3,4,2,0.
                        index_last_intersection = numpoints - 1;
                        if (((numpoints - 1) % 2) != 0.0)
                        {//odd number
                            index_last_intersection = index_last_intersection - 1;
                        }
                        for (j = index_last_intersection; j >= 0; j -= 2)
                        {
                            tmppoints.Add(pp[j]);
                            cnt++;
                        }

                        // The outline is extruded by the thick DrawPLine, which does not test
                        // DrawFlags.
                        DrawPLine(sender, tmppoints, style.Thickness);
                    }
                }
            }
        }
        /// <summary>
        /// Stores a POLYLINE whose radius is half its width in drawing units: the pen's pixel
        /// width, at least DpiY*0.006 pixels, times half of PixelSize. Example: width 1 and DpiY 96
        /// give max(0.576, 1) = 1, and PixelSize 0.02 then gives radius 0.01.
        /// </summary>
        public override void DrawPLine(object sender, gPoints points)
        {
            if ((mDrawFlags & DrawFlags.DrawLines) != DrawFlags.DrawLines)
                return;

            PenStylePrimitiveObjects primitives = GetPrimitiveObjects(this.PenStyle);

            Matrix m = new Matrix(this.CurrentMatrix);

            double radius = this.PenStyle.GetPixelWidth(this);
            radius = Math.Max(DpiY * 0.006f, radius);
            radius *= this.PixelSize * 0.5;
            POLYLINE polyline = new POLYLINE(points, radius, m);
            primitives.items.AddItem(polyline);
            // The extents receive the transformed points stored in the polyline.
            renderprimitives.extents.AddPoints(polyline.pts);
        }

        public override void DrawLine(object sender, gPoint sp, gPoint ep)
        {
            // A line is a two-point polyline, so it follows DrawFlags.DrawLines as well.
            DrawPLine(sender, new gPoints(new gPoint[] { sp, ep }));
        }

        /// <summary>
        /// Infinite lines and rays add no primitive and do not change the extents.
        /// </summary>
        public override void DrawInfinityLine(object sender, gPoint basept, Vector direction, bool isRay)
        {

        }
		#endregion

        /// <summary>
        /// Value key for grouping. Equals compares RGB, the rounded Transparency, the image (with
        /// ==), the material matrix (with Matrix.Equals, both null also matching) and the eight
        /// material coefficients. IsImageRepeated and Color's alpha channel are not compared.
        /// </summary>
        [TypeConverter(typeof(ExpandableObjectConverter))]
        public class PENSTYLE : BaseObject
        {
            /// <summary>
            /// Holds color, the transparency byte and the coefficients; most properties below read
            /// and write through it.
            /// </summary>
            vdGdiPenStyleMaterialExtra mExtra = vdGdiPenStyleMaterialExtra.CreateDefault();

            Matrix _MaterialMatrix;
            ImageBind _MaterialImage;

            [Browsable(false)]
            public Matrix MaterialMatrix { get { return _MaterialMatrix; } set { _MaterialMatrix = value; } }
            
            [Browsable(false)]
            public ImageBind MaterialImage { get { return _MaterialImage; } set { _MaterialImage = value; } }

            [Browsable(false)]
            public bool IsImageRepeated { get { return _IsImageRepeated; } set { _IsImageRepeated = value; } }
            /// <summary>
            /// Starts true; DrawPolyface clears it on the groups of image-mapped meshes.
            /// </summary>
            bool _IsImageRepeated = true;

            [Browsable(false)]
            public byte red { get { return (byte)color.R; } }

            [Browsable(false)]
            public byte green { get { return (byte)color.G; } }

            [Browsable(false)]
            public byte blue { get { return (byte)color.B; } }

            /// <summary>
            /// alpha is the stored transparency byte, not Color.A.
            /// </summary>
            [Browsable(false)]
            public byte alpha { get { return (byte)mExtra.Transparency; } }

            public Color color { get { return mExtra.Color; } set { mExtra.Color = value; } }

            public double Transparency
            {
                // Read as 0 to 1, rounded to two places. The setter truncates value*255 to a byte,
                // so 0.5 stores 127 and reads back as 0.5.
                get { return Math.Round(mExtra.Transparency / 255.0, 2); }
                set { mExtra.Transparency = (byte)(value * 255); }
            }

            public double Transmit { get { return mExtra.Transmit; } set { mExtra.Transmit = value; } }

            public double Ambient { get { return mExtra.Ambient; } set { mExtra.Ambient = value; } }

            public double Diffuse { get { return mExtra.Diffuse; } set { mExtra.Diffuse = value; } }

            public double Specular { get { return mExtra.Specular; } set { mExtra.Specular = value; } }

            public double Roughness { get { return mExtra.Roughness; } set { mExtra.Roughness = value; } }

            public double Reflection { get { return mExtra.Reflection; } set { mExtra.Reflection = value; } }

            public double Refraction { get { return mExtra.Refraction; } set { mExtra.Refraction = value; } }

            public double Metallic { get { return mExtra.Metallic; } set { mExtra.Metallic = value; } }

            /// <summary>
            /// AlphaBlending is rounded to two decimals on the way in, so nearby values share one
            /// key: both 127 and 128 give 0.5 and store byte 127.
            /// </summary>
            public static PENSTYLE CrearePen(vdGdiPenStyle pen)
            {
                PENSTYLE newpen = new PENSTYLE();
                newpen._MaterialMatrix = pen.MaterialMatrix;
                newpen.MaterialImage = pen.MaterialBind;
                newpen.Transparency = Math.Round(pen.AlphaBlending / 255.0, 2);
                newpen.color = pen.color;
                newpen.Transmit = pen.Transmit;
                newpen.Ambient = pen.Ambient;
                newpen.Diffuse = pen.Diffuse;
                newpen.Specular = pen.Specular;
                newpen.Roughness = pen.Roughness;
                newpen.Reflection = pen.Reflection;
                newpen.Refraction = pen.Refraction;
                newpen.Metallic = pen.Metallic;
                return newpen;
            }

            public override int GetHashCode()
            {
                // Mixes the hash of the extra block, the matrix hash and the image Id; a null
                // matrix or image contributes 0.
                return
                      mExtra.GetHashCode() ^
                    (_MaterialMatrix == null ? 0 : _MaterialMatrix.GetHashCode()) ^
                    (_MaterialImage == null ? 0 : _MaterialImage.Id);
            }

            public override string ToString()
            {
                return string.Format("[{0},{1},{2},{3},{4}]", color.R, color.G, color.B, alpha, _MaterialImage == null ? "-" : _MaterialImage.Id.ToString());
            }

            public override bool Equals(object obj)
            {
                if (object.ReferenceEquals(this, obj))
                    return true;

                PENSTYLE other = obj as PENSTYLE;
                if (other == null)
                    return false;

                if (color.R == other.color.R &&
                    color.G == other.color.G &&
                    color.B == other.color.B &&
                    Transparency == other.Transparency &&
                    _MaterialImage == other._MaterialImage &&
                    ((_MaterialMatrix == null && other._MaterialMatrix == null) ||
                    (_MaterialMatrix != null && _MaterialMatrix.Equals(other._MaterialMatrix))) &&
                    Transmit == other.Transmit &&
                    Ambient == other.Ambient &&
                    Diffuse == other.Diffuse &&
                    Specular == other.Specular &&
                    Roughness == other.Roughness &&
                    Reflection == other.Reflection &&
                    Refraction == other.Refraction &&
                    Metallic == other.Metallic)
                    return true;
                return false;
            }
        }

        /// <summary>
        /// AddItem sets each primitive's owner to the group, so a stored primitive can reach its
        /// PENSTYLE.
        /// </summary>
        public class PrimitivesCollection : vdArray<Primitive>
        {
            PenStylePrimitiveObjects  mowner;

            public PrimitivesCollection(PenStylePrimitiveObjects owner)
            {
                this.mowner = owner;
            }

            public override bool AddItem(Primitive value)
            {
                value.owner = mowner;
                return base.AddItem(value);
            }
        }

        /// <summary>
        /// TRIANGLE sets normal in view space. owner is set when the primitive is added to a group,
        /// or by hand in MESH.EnumTriangles.
        /// </summary>
        public abstract class Primitive : BaseObject
        {
            public Vector normal;
            public PenStylePrimitiveObjects owner;
        }

        /// <summary>
        /// Keeps a polyface in object coordinates together with its object-to-view matrix. The Enum
        /// methods yield vertices, normals, texture coordinates and triangles on demand, one or two
        /// triangles for each five-int face.
        /// </summary>
        public class MESH : Primitive
        {
            public PENSTYLE penstyle;
            public Matrix object2view;

            public gPoints VertexList;
            public Int32Array FaceList;
            public Vector[] SmoothNormals;

            public int getNumVertexes() 
            {
                return this.VertexList.Count;
            }

            public int getNumTriangles()
            {
                // A face whose fourth index equals its first, such as 1,2,3,1, counts as one
                // triangle; any other face counts as two.
                int n = 0;

                for (int i = 0; i < this.FaceList.Count; i += 5)
                {
                    int i0 = Math.Abs(FaceList[i + 0]) - 1;
                    int i3 = Math.Abs(FaceList[i + 3]) - 1;

                    n++;
                    if (i3 != i0)
                        n++;
                }

                return n;
            }

            public void EnumVertexes(VertexMethod method)
            {
                // Vertices are passed out transformed by object2view.
                for (int i = 0; i < this.VertexList.Count; i++)
                {
                    method(object2view.Transform(this.VertexList[i]));
                }
            }

            /// <summary>
            /// When SmoothNormals exists and the face's first entry is set, the face's four stored
            /// normals are passed as stored. Otherwise one flat normal per triangle is computed and
            /// transformed by object2view, giving one or two normals for that face.
            /// </summary>
            public void EnumNormals(Normal_VectorMethod method)
            {
                int n_idx = 0;
                        
                for (int i = 0; i < this.FaceList.Count; i += 5)
                {
                    int i0 = Math.Abs(FaceList[i + 0]) - 1;
                    int i1 = Math.Abs(FaceList[i + 1]) - 1;
                    int i2 = Math.Abs(FaceList[i + 2]) - 1;
                    int i3 = Math.Abs(FaceList[i + 3]) - 1;

                    if (SmoothNormals != null && (SmoothNormals[n_idx] != null))
                    {
                        method(SmoothNormals[n_idx++]);
                        method(SmoothNormals[n_idx++]);
                        method(SmoothNormals[n_idx++]);
                        method(SmoothNormals[n_idx++]);
                    }
                    else
                    {
                        var normal = new Vector();
                        Vector.NormalVector(this.VertexList[i0], this.VertexList[i1], this.VertexList[i2], ref normal);
                        this.object2view.TransformVector(normal);
                        method(normal);

                        if (i3 != i0)
                        {
                            normal = new Vector();
                            Vector.NormalVector(this.VertexList[i0], this.VertexList[i2], this.VertexList[i3], ref normal);
                            this.object2view.TransformVector(normal);
                            method(normal);
                        }
                    }
                }
            }

            /// <summary>
            /// Emits four UVs per face, triangular faces included, or nothing at all when the pen
            /// lacks a valid image or a matrix. With IsImageRepeated, each face is first projected
            /// onto its own plane; otherwise the material matrix alone maps object coordinates.
            /// </summary>
            public void EnumUV_Vectors(UV_VectorMethod method)
            {
                if (this.penstyle == null)
                    return;
                if (this.penstyle.MaterialImage == null || this.penstyle.MaterialImage.IsValid() == false)
                    return;
                if (this.penstyle.MaterialMatrix == null)
                    return;

                for (int i = 0; i < this.FaceList.Count; i += 5)
                {
                    int i0 = Math.Abs(FaceList[i + 0]) - 1;
                    int i1 = Math.Abs(FaceList[i + 1]) - 1;
                    int i2 = Math.Abs(FaceList[i + 2]) - 1;
                    int i3 = Math.Abs(FaceList[i + 3]) - 1;

                    Vector normal = new Vector();
                    Vector.NormalVector(this.VertexList[i0], this.VertexList[i1], this.VertexList[i2], this.VertexList[i3], ref normal);

                    Matrix mt = new Matrix();

                    if (penstyle.IsImageRepeated)
                        mt.ApplyWCS2ECS(normal);

                    mt.Multiply(this.penstyle.MaterialMatrix);

                    method(new pt2d(mt.Transform(this.VertexList[i0])));
                    method(new pt2d(mt.Transform(this.VertexList[i1])));
                    method(new pt2d(mt.Transform(this.VertexList[i2])));
                    method(new pt2d(mt.Transform(this.VertexList[i3])));
                }
            }

            public void EnumTriangle_indices(Triangle_indicesMethod method)
            {
                // Yields 0-based vertex indexes, split along i0-i2 as in EnumTriangles.
                for (int i = 0; i < this.FaceList.Count; i += 5)
                {
                    int i0 = Math.Abs(FaceList[i + 0]) - 1;
                    int i1 = Math.Abs(FaceList[i + 1]) - 1;
                    int i2 = Math.Abs(FaceList[i + 2]) - 1;
                    int i3 = Math.Abs(FaceList[i + 3]) - 1;

                    method(i0, i1, i2);
                    if (i3 != i0)
                        method(i0, i2, i3);
                }
            }
            
            public void EnumNormal_indices(Triangle_indicesMethod method)
            {
                // Indexes follow the four-normals-per-face layout: face 2 gives (8,9,10) and, for
                // a quad, also (8,10,11).
                int n_idx = 0;

                for (int i = 0; i < this.FaceList.Count; i += 5)
                {
                    int i0 = Math.Abs(FaceList[i + 0]) - 1;
                    int i3 = Math.Abs(FaceList[i + 3]) - 1;

                    int a0 = n_idx, a1 = n_idx + 1, a2 = n_idx + 2, a3 = n_idx + 3;

                    method(a0, a1, a2);
                    if (i3 != i0)
                        method(a0, a2, a3);

                    n_idx += 4;
                }
            }

            /// <summary>
            /// Builds the same TRIANGLEs and edge bits as DrawPolyfaceTriangles, but on demand. The
            /// material matrix is applied alone when IsImageRepeated is false. The triangles are
            /// not added to any collection, so owner is set by hand.
            /// </summary>
            public void EnumTriangles(TriangleMethod Method)
            {
                for (int i = 0; i < this.FaceList.Count; i += 5)
                {
                    int visflag = 0;
                    if (FaceList[i + 0] < 0) visflag++;
                    if (FaceList[i + 1] < 0) visflag += 2;
                    if (FaceList[i + 2] < 0) visflag += 4;
                    if (FaceList[i + 3] < 0) visflag += 8;

                    var v_idx = i / 5;
                    int n_idx = 4 * v_idx;

                    int i0 = Math.Abs(FaceList[i + 0]) - 1;
                    int i1 = Math.Abs(FaceList[i + 1]) - 1;
                    int i2 = Math.Abs(FaceList[i + 2]) - 1;
                    int i3 = Math.Abs(FaceList[i + 3]) - 1;

                    var p1 = this.VertexList[i0];
                    var p2 = this.VertexList[i1];
                    var p3 = this.VertexList[i2];
                    var p4 = this.VertexList[i3];

                    var normal = new Vector();
                    Vector.NormalVector(p1, p2, p3, p4, ref normal);

                    var t1 = new TRIANGLE(p1, p2, p3, normal, object2view, this.penstyle.MaterialMatrix,
                        SmoothNormals == null ? null : SmoothNormals[n_idx],
                        SmoothNormals == null ? null : SmoothNormals[n_idx + 1],
                        SmoothNormals == null ? null : SmoothNormals[n_idx + 2],
                        null, 0, !penstyle.IsImageRepeated, (byte)((visflag & 0x1) | (visflag & 0x2) | 0x4));

                    t1.owner = owner;
                    Method(t1);

                    if (i3 != i0)
                    {
                        var t2 = new TRIANGLE(p1, p3, p4, normal, object2view, this.penstyle.MaterialMatrix,
                            SmoothNormals == null ? null : SmoothNormals[n_idx],
                            SmoothNormals == null ? null : SmoothNormals[n_idx + 2],
                            SmoothNormals == null ? null : SmoothNormals[n_idx + 3],
                            null, 0, !penstyle.IsImageRepeated, (byte)(0x1 | ((visflag & 0x4) == 0x4 ? 2 : 0) | ((visflag & 0x8) == 0x8 ? 4 : 0)));

                        t2.owner = owner;    
                        Method(t2);
                    }
                }
            }

            public delegate void VertexMethod(gPoint pt);
            public delegate void Normal_VectorMethod(Vector pt);
            public delegate void UV_VectorMethod(pt2d uv);
            public delegate void Triangle_indicesMethod(int i0, int i1, int i2);
            public delegate void TriangleMethod(TRIANGLE trig);
        }

        /// <summary>
        /// Texture coordinate made from the X and Y of a transformed point; Z is dropped.
        /// </summary>
        public class pt2d
        {
            public double x;
            public double y;

            public pt2d()
            {
            }

            public pt2d(gPoint pt)
            {
                this.x = pt.x;
                this.y = pt.y;
            }
        }

        /// <summary>
        /// Corners and normals are stored in view space. visibility keeps the edge bits given by
        /// callers: 0x1 for p1-p2, 0x2 for p2-p3 and 0x4 for p3-p1.
        /// </summary>
        public class TRIANGLE : Primitive
        {
            public int visibility;

            public gPoint p1, p2, p3;
            public pt2d tp1, tp2, tp3;
            public Vector n1, n2, n3;


            /// <summary>
            /// Transforms a new copy, leaving the passed vector unchanged. A null input yields
            /// null, which is how triangles without smoothing normals get null n1..n3.
            /// </summary>
            public static void SetVector(ref Vector v, Vector _normal, Matrix m)
            {
                v = null;
                if (_normal == null) 
                    return;

                v = new Vector(_normal);
                m.TransformVector(v);
            }

            public TRIANGLE(
                gPoint _p1, gPoint _p2, gPoint _p3,
                Vector _normal,
                Matrix object2view,
                Matrix materialMat, 
                Vector _n1, Vector _n2, Vector _n3,
                gPoint materialbase,
                double materialoffset,
                bool useSinleMaterialMatrix,
                int visibilityFlag
                )
            {
                this.visibility = visibilityFlag;

                // Texture coordinates are made only when a material matrix is given; otherwise
                // tp1..tp3 stay null. Unless useSinleMaterialMatrix is set, the matrix combines,
                // in call order, a shift by -materialbase, the plane of _normal and an X shift by
                // materialoffset, before materialMat.
                if (materialMat != null)
                {
                    Matrix m = new Matrix();

                    if (useSinleMaterialMatrix == false)
                    {
                        if (materialbase != null)
                            m.TranslateMatrix(materialbase * -1);
                        m.ApplyWCS2ECS(_normal);
                        m.TranslateMatrix(materialoffset, 0, 0);
                    }

                    m.Multiply(materialMat);

                    tp1 = new pt2d(m.Transform(_p1));
                    tp2 = new pt2d(m.Transform(_p2));
                    tp3 = new pt2d(m.Transform(_p3));
                }

                // Corners are stored transformed; the texture coordinates above were taken from
                // the untransformed corners.
                this.p1 = object2view.Transform(_p1);
                this.p2 = object2view.Transform(_p2);
                this.p3 = object2view.Transform(_p3);

                SetVector(ref normal, _normal, object2view);
                SetVector(ref this.n1, _n1, object2view);
                SetVector(ref this.n2, _n2, object2view);
                SetVector(ref this.n3, _n3, object2view);
            }

        }

        /// <summary>
        /// Points are stored transformed to view space, and radius is the drawing-unit value
        /// computed by the thin DrawPLine.
        /// </summary>
        public class POLYLINE : Primitive
        {
            public double radius;
            public gPoints pts = new gPoints();

            public POLYLINE(gPoints _pts, double _radius, Matrix object2view)
            {
                foreach (var p in _pts)
                    pts.Add(object2view.Transform(p));

                radius = _radius;
            }
        }

        public class SECTION : BaseObject
        {
            public gPoint origin;
            public Vector direction;

            public SECTION(gPoint _origin, Vector _direction)
            {
                origin = new gPoint(_origin);
                direction = new Vector(_direction);
            }
        }

        /// <summary>
        /// Snapshot of an enabled light's settings, taken when DrawLight is called.
        /// </summary>
        public class LIGHT : BaseObject
        {
            public bool global = false;
            public LightType type = (LightType)1000;

            public gPoint position = new gPoint();
            public Vector direction = new Vector();
            public Color color = Color.White;

            public double SpotAngle = 180;
            public double SpotFallOff = 0;
            public byte IntensityValue = 32;

            public LIGHT(IRenderingLight vdlight)
            {
                global = vdlight.GlobalLight;
                type = vdlight.TypeOfLight;
                SpotAngle = vdlight.SpotAngle;
                SpotFallOff = vdlight.SpotFallOff;
                position = new gPoint(vdlight.Position);
                direction = new Vector(vdlight.Direction);
                color = vdlight.color;
                IntensityValue = vdlight.IntensityValue;
            }

            /// <summary>
            /// A global light's stored direction is mapped through the inverse of World2View; other
            /// lights return a copy of their stored direction.
            /// </summary>
            public Vector getDirection(Matrix World2View)
            {
                Vector d = new Vector(this.direction);
                if (this.global)
                    World2View.GetInvertion().TransformVector(d);

                return d;
            }

            /// <summary>
            /// A global light is placed at view point (0, 0, EyeNearest + 100) and mapped back
            /// through the inverse of World2View; other lights return a copy of their stored
            /// position.
            /// </summary>
            public gPoint getPosition(Matrix World2View, double EyeNearest, double EyeFarthest)
            {
                gPoint p = new gPoint(this.position);
                if (this.global)
                    p = World2View.GetInvertion().Transform(new gPoint(0, 0, EyeNearest + 100));

                return p;
            }
        }

        /// <summary>
        /// One group per distinct PENSTYLE; its items collection sets each added primitive's owner
        /// to this group.
        /// </summary>
        [TypeConverter]
        public class PenStylePrimitiveObjects : BaseObject
        {
            PENSTYLE _penstyle;
            
            public PrimitivesCollection items;
            
            public PenStylePrimitiveObjects(PENSTYLE _pen_style)
            {
                this._penstyle = _pen_style;
                this.items = new PrimitivesCollection(this);
            }
            
            [System.ComponentModel.Browsable(true)]
            public PENSTYLE penstyle { get { return this._penstyle; } }

            public override string ToString()
            {
                if (this.penstyle == null)
                    return "null";

                return this.penstyle.ToString();
            }
        }

        /// <summary>
        /// Output of a pass: view-space extents, the palette, enabled section clips, enabled lights
        /// and the pen-style groups appended by EndDraw.
        /// </summary>
        public class PrimitivesRender : BaseObject
        {
            public Box extents = new Box();
            
            public vdGdiPenStyles palette = new vdGdiPenStyles();

            public vdArray<SECTION> sectionclips = new vdArray<SECTION>();
            public vdArray<LIGHT> lights = new vdArray<LIGHT>();

            public vdArray<PenStylePrimitiveObjects> items = new vdArray<PenStylePrimitiveObjects>();
        }
	}
}
