// Stand-in for the outside CAD library's document model (VectorDraw.Professional.vdObjects/vdCollections/
// ActionUtilities): the drawing with its layout, blocks, layers and line types, its view, and Open for ASCII DXF.
using System;
using System.Drawing;
using System.IO;
using VectorDraw.Generics;
using VectorDraw.Geometry;
using VectorDraw.Professional.vdCollections;
using VectorDraw.Professional.vdFigures;
using VectorDraw.Professional.vdPrimaries;
using VectorDraw.Serialize;

namespace VectorDraw.Professional.vdObjects
{
    /// <summary>Base of everything a document holds: an id taken from the document it is attached to.</summary>
    public class vdPrimary : BaseObject
    {
        internal vdDocument Document { get; private set; }
        public int Id { get; private set; }

        /// <summary>Attaches the object to <paramref name="doc"/> without adding it anywhere.</summary>
        public void SetUnRegisterDocument(vdDocument doc)
        {
            Document = doc;
            if (Id == 0 && doc != null) Id = doc.NextId();
        }

        /// <summary>Takes the document's defaults (figures: layer "0" when the drawing has one).</summary>
        public virtual void setDocumentDefaults() { }
    }

    public class vdColor
    {
        public Color SystemColor { get; set; } = Color.White;
    }

    public class vdLayout
    {
        public vdEntities Entities { get; } = new vdEntities();
    }

    public class vdDocument
    {
        int lastId;
        readonly vdLayout layout = new vdLayout();

        public vdDocument() { New(); }

        /// <summary>Set by the control that shows this document.</summary>
        internal event EventHandler Repaint;
        internal event EventHandler Zoom;
        /// <summary>World to view (plan view is identity).</summary>
        internal Matrix View { get; set; } = new Matrix();

        internal int NextId() { return ++lastId; }

        public vdDocument Document { get { return this; } }
        public vdLayout ActiveLayOut { get { return layout; } }
        public vdLayout ActionLayout { get { return layout; } }
        public vdBlocks Blocks { get; } = new vdBlocks();
        public vdLayers Layers { get; } = new vdLayers();
        public vdLineTypes LineTypes { get; } = new vdLineTypes();
        public OsnapMode osnapMode { get; set; }

        /// <summary>Empties the drawing and returns to the plan view.</summary>
        public void New()
        {
            layout.Entities.RemoveAll();
            Blocks.Clear();
            Layers.Clear();
            LineTypes.Clear();
            foreach (string n in new[] { "CONTINUOUS", "DASHED", "CENTER" })
            {
                vdLineType lt = new vdLineType { Name = n };
                lt.SetUnRegisterDocument(this);
                LineTypes.Add(lt);
            }
            View = new Matrix();
            Redraw(true);
        }

        public void Redraw(bool force) { Repaint?.Invoke(this, EventArgs.Empty); }

        /// <summary>Fits the whole drawing into the control.</summary>
        public void ZoomAll() { Zoom?.Invoke(this, EventArgs.Empty); }

        /// <summary>
        /// Replaces the drawing by the LINE, ARC, CIRCLE and LWPOLYLINE entities of an ASCII DXF file.
        /// Returns false, leaving the drawing alone, for any other or malformed file (DWG is not read).
        /// </summary>
        public bool Open(string fileName)
        {
            if (!string.Equals(Path.GetExtension(fileName), ".dxf", StringComparison.OrdinalIgnoreCase) || !File.Exists(fileName))
                return false;
            vdArray<vdFigure> figures;
            try { figures = DxfReader.Read(fileName); }
            catch (FormatException) { return false; }
            New();
            foreach (vdFigure f in figures)
            {
                f.SetUnRegisterDocument(this);
                layout.Entities.AddItem(f);
            }
            ZoomAll();
            return true;
        }
    }
}

namespace VectorDraw.Professional.vdCollections
{
    public class vdEntities : vdArray<vdFigure>
    {
        public void RemoveAll() { Clear(); }

        /// <summary>Marks every figure deleted and empties the list.</summary>
        public void EraseAll()
        {
            foreach (vdFigure f in this) f.Deleted = true;
            Clear();
        }
    }

    public class vdBlocks : vdArray<vdBlock>
    {
        public vdBlock Add(string name)
        {
            vdBlock b = new vdBlock { Name = name };
            AddItem(b);
            return b;
        }
    }

    public class vdLayers : vdArray<vdLayer>
    {
        internal vdLayer FindName(string name) { return Find(l => l.Name == name); }
    }

    public class vdLineTypes : vdArray<vdLineType>
    {
    }
}

namespace VectorDraw.Professional.ActionUtilities
{
    public static class vdCommandAction
    {
        /// <summary>Turns the view to the south-west isometric one (looking from (-1,-1,1) at the origin).</summary>
        public static void View3D_VISW(vdObjects.vdDocument document)
        {
            Matrix v = new Matrix();
            v.ApplyWCS2ECS(new Vector(-1, -1, 1));
            document.View = v;
            document.ZoomAll();
        }
    }
}
