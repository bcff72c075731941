// Stand-in for the outside CAD library's pens (VectorDraw.Render.vdGdiPenStyle, vdGdiPenStyles,
// vdGdiPenStyleMaterialExtra): colour, alpha, width and the material values a renderer reads.
using System;
using System.Drawing;
using VectorDraw.Generics;
using VectorDraw.Geometry;

namespace VectorDraw.Render
{
    public class vdGdiPenStyle
    {
        public vdGdiPenStyle() { }

        public vdGdiPenStyle(vdGdiPenStyle other)
        {
            color = other.color; AlphaBlending = other.AlphaBlending; PenWidth = other.PenWidth;
            MaterialBind = other.MaterialBind; MaterialMatrix = other.MaterialMatrix;
            Transmit = other.Transmit; Ambient = other.Ambient; Diffuse = other.Diffuse; Specular = other.Specular;
            Roughness = other.Roughness; Reflection = other.Reflection; Refraction = other.Refraction; Metallic = other.Metallic;
        }

        public Color color { get; set; } = Color.White;
        /// <summary>Opacity, 0 (clear) .. 255 (opaque).</summary>
        public byte AlphaBlending { get; set; } = 255;
        /// <summary>Pen width in drawing units; 0 is the thinnest pen.</summary>
        public double PenWidth { get; set; }
        public ImageBind MaterialBind { get; set; }
        /// <summary>Maps drawing coordinates to the material image's UV space.</summary>
        public Matrix MaterialMatrix { get; set; }
        public double Transmit { get; set; }
        public double Ambient { get; set; }
        public double Diffuse { get; set; }
        public double Specular { get; set; }
        public double Roughness { get; set; }
        public double Reflection { get; set; }
        public double Refraction { get; set; }
        public double Metallic { get; set; }

        /// <summary>The pen's width in pixels of <paramref name="render"/>'s output, at least 1.</summary>
        public int GetPixelWidth(vdRender render)
        {
            return Math.Max(1, (int)Math.Round(PenWidth / render.PixelSize));
        }
    }

    public class vdGdiPenStyles : vdArray<vdGdiPenStyle>
    {
    }

    /// <summary>A pen's colour, alpha and material values; equal by value (the colour by R, G and B only).</summary>
    public class vdGdiPenStyleMaterialExtra
    {
        public Color Color { get; set; }
        /// <summary>Opacity, 0 (clear) .. 255 (opaque).</summary>
        public byte Transparency { get; set; }
        public double Transmit { get; set; }
        public double Ambient { get; set; }
        public double Diffuse { get; set; }
        public double Specular { get; set; }
        public double Roughness { get; set; }
        public double Reflection { get; set; }
        public double Refraction { get; set; }
        public double Metallic { get; set; }

        public static vdGdiPenStyleMaterialExtra CreateDefault()
        {
            return new vdGdiPenStyleMaterialExtra { Color = Color.White, Transparency = 255 };
        }

        double[] Values()
        {
            return new double[] { Color.R, Color.G, Color.B, Transparency, Transmit, Ambient, Diffuse, Specular, Roughness, Reflection, Refraction, Metallic };
        }

        public override bool Equals(object obj)
        {
            vdGdiPenStyleMaterialExtra o = obj as vdGdiPenStyleMaterialExtra;
            if (o == null) return false;
            double[] a = Values(), b = o.Values();
            for (int i = 0; i < a.Length; i++)
                if (a[i] != b[i]) return false;
            return true;
        }

        public override int GetHashCode()
        {
            int h = 17;
            foreach (double d in Values()) h = h * 31 + (d + 0.0).GetHashCode(); // + 0.0 turns -0 into 0, which == equates
            return h;
        }
    }
}
