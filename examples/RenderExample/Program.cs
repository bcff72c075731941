// Does the host's part of a drawing pass for RenderFormats.PrimitiveRender3d: starts a draw, sends a few figures
// through its Draw* calls under two pen styles, ends the draw and prints what the renderer collected.
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using RenderFormats;
using VectorDraw.Generics;
using VectorDraw.Geometry;
using VectorDraw.Render;

namespace RenderExample
{
    public static class Program
    {
        class Lamp : IRenderingLight
        {
            public bool Enable { get; set; }
            public bool GlobalLight { get; set; }
            public LightType TypeOfLight { get; set; }
            public double SpotAngle { get; set; }
            public double SpotFallOff { get; set; }
            public gPoint Position { get; set; }
            public Vector Direction { get; set; }
            public Color color { get; set; }
            public byte IntensityValue { get; set; }
        }

        public static readonly vdGdiPenStyle Red = new vdGdiPenStyle { color = Color.Red, PenWidth = 0.05 };
        public static readonly vdGdiPenStyle Blue = new vdGdiPenStyle { color = Color.Blue };

        /// <summary>One drawing pass: a line, a polyline without and with thickness, a face and a light in red; a
        /// section clip, a unit cube polyface it cuts, a hexagon and a string in blue.</summary>
        public static void DrawFigures(PrimitiveRender3d render)
        {
            render.Palette = new vdGdiPenStyles { Red, Blue };
            render.PixelSize = 0.01;
            render.StartDraw(true);

            render.PushPenstyle(Red);
            render.DrawLine(null, new gPoint(0, 0), new gPoint(4, 0));
            gPoints path = new gPoints { new gPoint(0, 1), new gPoint(2, 1), new gPoint(2, 3) };
            render.DrawPLine(null, path);
            render.DrawPLine(null, path, 1.5);
            render.DrawFace4(null, new gPoint(0, 4), new gPoint(1, 4), new gPoint(1, 5), new gPoint(0, 5), true, true, true, true);
            render.DrawLight(null, new Lamp { Enable = true, TypeOfLight = LightType.Point, Position = new gPoint(3, 3, 10),
                Direction = new Vector(0, 0, -1), color = Color.White, IntensityValue = 200, SpotAngle = 180 });
            render.PopPenstyle();

            render.PushPenstyle(Blue);
            render.ApplySectionClip(true, 1, new gPoint(5.5, 0, 0), new Vector(1, 0, 0));
            gPoints cube = new gPoints();
            for (int i = 0; i < 8; i++)
                cube.Add(new gPoint(5 + (i & 1), (i >> 1) & 1, i >> 2));
            Int32Array faces = new Int32Array
            {
                1, 3, 4, 2, -1,  5, 6, 8, 7, -1,  1, 2, 6, 5, -1,
                3, 7, 8, 4, -1,  1, 5, 7, 3, -1,  2, 4, 8, 6, -1,
            };
            render.DrawPolyface(null, faces, cube);
            gPoints hexagon = new gPoints();
            for (int i = 0; i < 6; i++)
                hexagon.Add(new gPoint(9 + Math.Cos(i * Math.PI / 3), 1 + Math.Sin(i * Math.PI / 3)));
            render.DrawSolidPolygon(null, hexagon, PolygonType.Default);
            Matrix textPlace = new Matrix();
            textPlace.TranslateMatrix(0, -2, 0);
            render.PushMatrix(textPlace);
            render.DrawString(null, new grTextStyle(FontFamily.GenericSansSerif, 1f), null, "Hi", null);
            render.PopMatrix();
            render.PopPenstyle();

            render.EndDraw();
        }

        /// <summary>The buckets with the count of each primitive kind, the lights, the section clips and the extents.</summary>
        public static void Print(PrimitiveRender3d.PrimitivesRender primitives, TextWriter w)
        {
            foreach (var bucket in primitives.items)
                w.WriteLine("pen {0}: {1}", bucket, string.Join(", ",
                    bucket.items.GroupBy(p => p.GetType().Name).OrderBy(g => g.Key).Select(g => g.Key + " " + g.Count())));
            w.WriteLine("lights: {0}, section clips: {1}", primitives.lights.Count, primitives.sectionclips.Count);
            Box e = primitives.extents;
            w.WriteLine("extents: x {0:0.###} .. {1:0.###}, y {2:0.###} .. {3:0.###}", e.Left, e.Right, e.Bottom, e.Top);
        }

        static void Main()
        {
            PrimitiveRender3d render = new PrimitiveRender3d(PrimitiveRender3d.DrawFlags.DrawAll);
            DrawFigures(render);
            Print(render.Primitives, Console.Out);
        }
    }
}
