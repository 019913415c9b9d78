/*
 * Draws each point's tag as black text facing the screen, during the viewport wire pass. The two
 * component classes repeat the same logic, each with its own pts, tags and Size. The draw method
 * only reads these values.
 */
using System.Collections.Generic;

using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;

using Rhino.Display;
using Rhino.Geometry;

using TigerKinLib;
using TigerKinLib.Extension;

namespace NortaFen.mGeneral
{
    public partial class Component_PreviewElemnetTag : GH_Component
    {
        public List<Point3d> pts;
        public List<string> tags;
        public double Size { get; set; }


        public override void DrawViewportWires(IGH_PreviewArgs args)
        {
            // The early return also skips the base wire drawing whenever pts fails IsValid.
            if (!pts.IsValid()) return;
            for (int i = 0; i < pts.Count; i++)
            {
                // tags is indexed by position in pts, so it must have at least pts.Count entries.
                // Size sets the text height.
                var t = TigerKinLib.RhinoFunc.GHTool.GetScreenPlaneText3d(args, pts[i], tags[i], Size);
                args.Display.Draw3dText(t, System.Drawing.Color.Black);
            }


            base.DrawViewportWires(args);
        }
    }
    public partial class Component_PreviewPoint : GH_Component
    {
        public List<Point3d> pts;
        public List<string> tags;
        public double Size { get; set; }


        public override void DrawViewportWires(IGH_PreviewArgs args)
        {
            // Same rule as the other class: an invalid pts list skips both the tags and the base
            // wires.
            if (!pts.IsValid()) return;
            for (int i = 0; i < pts.Count; i++)
            {
                var t = TigerKinLib.RhinoFunc.GHTool.GetScreenPlaneText3d(args, pts[i], tags[i], Size);
                args.Display.Draw3dText(t, System.Drawing.Color.Black);
            }


            base.DrawViewportWires(args);
        }
    }
}
