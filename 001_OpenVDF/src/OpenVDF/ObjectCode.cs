/*
 * Numeric codes naming drawing object kinds, from arcs through layouts, plus a separate fallback
 * code for anything unrecognised.
 */
using System;
using System.Drawing.Design;
using VectorDraw.Generics;
using VectorDraw.Geometry;
using VectorDraw.Render;
using VectorDraw.Professional.vdObjects;
using VectorDraw.Professional.vdCollections;
using VectorDraw.Actions;
using VectorDraw.Serialize;

namespace OpenVDF
{
    #region Object Code Management
    #region ObjectCode Enumeration

    public enum ObjectCode
    {
        COD_ARC = 1,
        COD_ATTRIB,
        /// <summary>
        /// Attribute definitions share value 2 with attributes, so the two kinds cannot be told
        /// apart by code, and BLOCK continues at 3.
        /// </summary>
        COD_ATTRIBDEF = COD_ATTRIB,
        COD_BLOCK,
        COD_CIRCLE,
        COD_INSERT,
        COD_LAYER,
        COD_LINE,
        COD_POLYLINE,
        COD_TEXT,
        COD_TEXTSTYLE,
        COD_ELLIPSE,
        COD_RECT,
        COD_IMAGE,
        COD_DIMSTYLE,
        COD_DIMENSION,
        COD_XPROPERTY,
        COD_POINT,
        COD_3DFACE,
        COD_POLYFACE,
        COD_POLYHATCH,
        COD_VIEWPORT,
        COD_LAYOUT,
        /// <summary>
        /// Set to 100, leaving a gap after LAYOUT's implicit value of 22.
        /// </summary>
        COD_UNKNOWN = 100
    }
    #endregion
    #endregion
}
