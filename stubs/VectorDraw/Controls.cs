// Stand-in for the outside CAD library's drawing controls (vdControls.vdFramedControl and its drawing surface):
// a property grid in Panel1 of a SplitContainer and a surface that paints the active layout as thin lines.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using VectorDraw.Geometry;
using VectorDraw.Professional.vdFigures;
using VectorDraw.Professional.vdObjects;
using VectorDraw.Professional.vdPrimaries;

namespace VectorDraw.Actions
{
    /// <summary>The drawing surface: shows its document's active layout, fitted on ZoomAll.</summary>
    public class vdCanvas : Control
    {
        Box zoom;   // the view-space box shown; null fits the drawing on every paint

        public vdCanvas()
        {
            DoubleBuffered = true;
            BackColor = Color.Black;
            ActiveDocument = new vdDocument();
            ActiveDocument.Repaint += (s, e) => Refresh();
            ActiveDocument.Zoom += (s, e) => { zoom = Extents(); Refresh(); };
        }

        public vdDocument ActiveDocument { get; private set; }

        void Collect(OutlineSink sink)
        {
            Matrix view = ActiveDocument.View;
            foreach (vdFigure f in ActiveDocument.ActiveLayOut.Entities)
                f.Outline(view, null, false, sink);
        }

        Box Extents()
        {
            Box b = new Box();
            Collect((pts, layer, hl) => b.AddPoints(pts));
            return b;
        }

        protected override void OnResize(EventArgs e) { base.OnResize(e); Invalidate(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Box b = zoom ?? Extents();
            if (b.IsEmpty) return;
            const int margin = 10;
            double w = Math.Max(b.Right - b.Left, 1e-9), h = Math.Max(b.Top - b.Bottom, 1e-9);
            double scale = Math.Min((ClientSize.Width - 2 * margin) / w, (ClientSize.Height - 2 * margin) / h);
            if (scale <= 0) return;
            double ox = ClientSize.Width / 2.0 - (b.Left + b.Right) / 2 * scale;
            double oy = ClientSize.Height / 2.0 + (b.Top + b.Bottom) / 2 * scale;
            Func<gPoint, PointF> px = p => new PointF((float)(ox + p.x * scale), (float)(oy - p.y * scale));
            Collect((pts, layer, hl) =>
            {
                // Pens are opaque; as in CAD, a black pen is drawn white on the black background.
                Color c = layer != null ? Color.FromArgb(layer.PenColor.SystemColor.R, layer.PenColor.SystemColor.G, layer.PenColor.SystemColor.B) : Color.White;
                if (c.ToArgb() == BackColor.ToArgb()) c = Color.White;
                using (Pen pen = new Pen(c, hl ? 3 : 1))
                {
                    if (pts.Count == 1)
                    {
                        PointF q = px(pts[0]);
                        e.Graphics.DrawLine(pen, q.X - 3, q.Y, q.X + 3, q.Y);
                        e.Graphics.DrawLine(pen, q.X, q.Y - 3, q.X, q.Y + 3);
                    }
                    else if (pts.Count > 1)
                        e.Graphics.DrawLines(pen, pts.ConvertAll(p => px(p)).ToArray());
                }
            });
        }
    }
}

namespace vdControls
{
    /// <summary>The framed drawing control: property grid (Panel1, left) beside the drawing surface.</summary>
    public class vdFramedControl : UserControl
    {
        readonly SplitContainer split = new SplitContainer();
        uint gridWidth = 250;

        public vdFramedControl()
        {
            split.Dock = DockStyle.Fill;
            split.FixedPanel = FixedPanel.Panel1;
            vdGrid = new PropertyGrid { Dock = DockStyle.Fill };
            BaseControl = new VectorDraw.Actions.vdCanvas { Dock = DockStyle.Fill };
            split.Panel1.Controls.Add(vdGrid);
            split.Panel2.Controls.Add(BaseControl);
            Controls.Add(split);
        }

        public VectorDraw.Actions.vdCanvas BaseControl { get; private set; }
        public PropertyGrid vdGrid { get; private set; }
        public bool DisplayPolarCoord { get; set; }
        public uint HistoryLines { get; set; } = 3;

        /// <summary>Width of the property grid panel, applied once the control is wide enough.</summary>
        public uint PropertyGridWidth
        {
            get { return gridWidth; }
            set { gridWidth = value; ApplyGridWidth(); }
        }

        void ApplyGridWidth()
        {
            if (split.Width > gridWidth + split.Panel2MinSize + split.SplitterWidth)
                split.SplitterDistance = (int)gridWidth;
        }

        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); ApplyGridWidth(); }
    }
}
