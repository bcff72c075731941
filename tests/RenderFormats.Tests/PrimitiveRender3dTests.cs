using System;
using System.Drawing;
using System.Linq;
using RenderFormats;
using VectorDraw.Generics;
using VectorDraw.Geometry;
using VectorDraw.Render;
using Xunit;
using Program = RenderExample.Program;

namespace RenderFormats.Tests
{
    public class PrimitiveRender3dTests
    {
        static PrimitiveRender3d.PenStylePrimitiveObjects Bucket(PrimitiveRender3d render, Color color)
        {
            return render.Primitives.items.Single(b => b.penstyle.color.ToArgb() == color.ToArgb());
        }

        static int Count<T>(PrimitiveRender3d.PenStylePrimitiveObjects bucket)
        {
            return bucket.items.OfType<T>().Count();
        }

        static gPoints Cube()
        {
            gPoints cube = new gPoints();
            for (int i = 0; i < 8; i++)
                cube.Add(new gPoint((i & 1), (i >> 1) & 1, i >> 2));
            return cube;
        }

        static readonly int[] CubeFaces = { 1, 3, 4, 2, -1, 5, 6, 8, 7, -1, 1, 2, 6, 5, -1, 3, 7, 8, 4, -1, 1, 5, 7, 3, -1, 2, 4, 8, 6, -1 };

        [Fact]
        public void DrawingPassCollectsEachPrimitiveKindPerPenStyle()
        {
            PrimitiveRender3d render = new PrimitiveRender3d(PrimitiveRender3d.DrawFlags.DrawAll);
            Program.DrawFigures(render);

            Assert.Equal(2, render.Primitives.items.Count);
            var red = Bucket(render, Color.Red);
            Assert.Equal(2, Count<PrimitiveRender3d.POLYLINE>(red));   // line, thin polyline
            Assert.Equal(6, Count<PrimitiveRender3d.TRIANGLE>(red));   // 2 walls x 2, face x 2
            var blue = Bucket(render, Color.Blue);
            Assert.Equal(1, Count<PrimitiveRender3d.MESH>(blue));
            Assert.Equal(1, Count<PrimitiveRender3d.POLYLINE>(blue));  // the cut's outline
            Assert.True(Count<PrimitiveRender3d.TRIANGLE>(blue) > 6);  // cut cover 2, hexagon 4, and the string's
            Assert.Single(render.Primitives.lights);
            Assert.Single(render.Primitives.sectionclips);
            Box e = render.Primitives.extents;
            Assert.Equal(new[] { 0.0, 10.0, 5.0 }, new[] { e.Left, e.Right, e.Top });
            Assert.True(e.Bottom < -2.5);                                // the string hangs below y = -2
        }

        [Fact]
        public void DrawFlagsNoneDropsThinLinesAndStringsButKeepsSurfaces()
        {
            PrimitiveRender3d render = new PrimitiveRender3d(PrimitiveRender3d.DrawFlags.None);
            Program.DrawFigures(render);

            Assert.DoesNotContain(render.Primitives.items.SelectMany(b => b.items), p => p is PrimitiveRender3d.POLYLINE);
            Assert.Equal(6, Count<PrimitiveRender3d.TRIANGLE>(Bucket(render, Color.Red)));
            Assert.Equal(6, Count<PrimitiveRender3d.TRIANGLE>(Bucket(render, Color.Blue)));
        }

        [Fact]
        public void ThickPolylineGivesTwoWallTrianglesPerSegmentSharingAHiddenDiagonal()
        {
            PrimitiveRender3d render = new PrimitiveRender3d(PrimitiveRender3d.DrawFlags.DrawAll);
            render.StartDraw(true);
            render.DrawPLine(null, new gPoints { new gPoint(0, 0), new gPoint(2, 0) }, 3.0);
            render.EndDraw();

            var walls = render.Primitives.items.Single().items.Cast<PrimitiveRender3d.TRIANGLE>().ToList();
            Assert.Equal(2, walls.Count);
            Assert.Equal(new[] { 0x4, 0x1 }, walls.Select(t => t.visibility));
            foreach (var t in walls)
            {
                Assert.Equal(0.0, t.normal.x, 9);
                Assert.Equal(1.0, t.normal.y, 9);
                Assert.All(new[] { t.p1, t.p2, t.p3 }, p => Assert.Equal(0.0, p.y, 9));
            }
            // The wall spans the segment from z = 0 to z = thickness; the diagonal is p1-p3 in both.
            Assert.Equal(new[] { 0.0, 0.0, 3.0 }, new[] { walls[0].p1.z, walls[0].p2.z, walls[0].p3.z });
            Assert.Equal(new[] { 0.0, 3.0, 3.0 }, new[] { walls[1].p1.z, walls[1].p2.z, walls[1].p3.z });
            Assert.Equal(2.0, render.Primitives.extents.Right - render.Primitives.extents.Left, 9);
        }

        [Fact]
        public void PolyfaceFaceWithColorIndexOutsideThePaletteTakesTheCurrentPen()
        {
            PrimitiveRender3d render = new PrimitiveRender3d(PrimitiveRender3d.DrawFlags.DrawAll);
            render.Palette = new vdGdiPenStyles { Program.Red, Program.Blue };
            render.StartDraw(true);
            render.PushPenstyle(new vdGdiPenStyle { color = Color.Green });
            Int32Array faces = new Int32Array();
            faces.AddRange(CubeFaces);
            for (int face = 0; face < 6; face++)
                faces[face * 5 + 4] = face < 2 ? 0 : face < 3 ? 1 : 7;
            render.DrawPolyface(null, faces, Cube());
            render.PopPenstyle();
            render.EndDraw();

            Assert.Equal(4, Count<PrimitiveRender3d.TRIANGLE>(Bucket(render, Color.Red)));
            Assert.Equal(2, Count<PrimitiveRender3d.TRIANGLE>(Bucket(render, Color.Blue)));
            Assert.Equal(6, Count<PrimitiveRender3d.TRIANGLE>(Bucket(render, Color.Green)));
        }

        [Fact]
        public void ThickStringSideWallsCloseEveryOutline()
        {
            PrimitiveRender3d render = new PrimitiveRender3d(PrimitiveRender3d.DrawFlags.DrawAll);
            render.StartDraw(true);
            render.DrawString(null, new grTextStyle(FontFamily.GenericSansSerif, 1f) { Thickness = 0.5 }, null, "Hi", null);
            render.EndDraw();

            // The lower triangle of each wall lies on one outline edge, p1 to p2: in a closed outline
            // every corner is met by an even number of edges.
            var walls = render.Primitives.items.SelectMany(b => b.items).OfType<PrimitiveRender3d.TRIANGLE>()
                .Where(t => t.visibility == 0x4).ToList();
            Assert.NotEmpty(walls);
            var corners = walls.SelectMany(t => new[] { t.p1, t.p2 })
                .GroupBy(p => Math.Round(p.x, 6) + " " + Math.Round(p.y, 6));
            Assert.All(corners, c => Assert.True(c.Count() % 2 == 0, "open outline at " + c.Key));
        }

        class Lamp : IRenderingLight
        {
            public bool Enable { get { return false; } }
            public bool GlobalLight { get { return false; } }
            public LightType TypeOfLight { get { return LightType.Point; } }
            public double SpotAngle { get { return 180; } }
            public double SpotFallOff { get { return 0; } }
            public gPoint Position { get { return new gPoint(); } }
            public Vector Direction { get { return new Vector(0, 0, -1); } }
            public Color color { get { return Color.White; } }
            public byte IntensityValue { get { return 100; } }
        }

        [Fact]
        public void DisabledLightAndSectionClipAddNothing()
        {
            PrimitiveRender3d render = new PrimitiveRender3d(PrimitiveRender3d.DrawFlags.DrawAll);
            render.StartDraw(true);
            render.DrawLight(null, new Lamp());
            render.ApplySectionClip(false, 1, new gPoint(0.5, 0, 0), new Vector(1, 0, 0));
            Int32Array faces = new Int32Array();
            faces.AddRange(CubeFaces);
            render.DrawPolyface(null, faces, Cube());
            render.EndDraw();

            Assert.Empty(render.Primitives.lights);
            Assert.Empty(render.Primitives.sectionclips);
            Assert.IsType<PrimitiveRender3d.MESH>(render.Primitives.items.Single().items.Single());  // no cut cover
        }

        [Fact]
        public void EqualPenStylesShareOneBucket()
        {
            PrimitiveRender3d render = new PrimitiveRender3d(PrimitiveRender3d.DrawFlags.DrawAll);
            render.StartDraw(true);
            foreach (Color c in new[] { Color.Red, Color.Red, Color.Green })
            {
                render.PushPenstyle(new vdGdiPenStyle { color = c, Diffuse = 0.8 });
                render.DrawLine(null, new gPoint(0, 0), new gPoint(1, 1));
                render.PopPenstyle();
            }
            render.EndDraw();

            Assert.Equal(2, render.Primitives.items.Count);
            Assert.Equal(2, Bucket(render, Color.Red).items.Count);
            Assert.Single(Bucket(render, Color.Green).items);
        }
    }
}
