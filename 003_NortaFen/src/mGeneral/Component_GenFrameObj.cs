/*
 * Builds the frame-element component's viewport preview and exposes static helpers that import a
 * model assembly from a text file, label its points, frames or areas, and drop elements by tag.
 * The component clears its mesh list before each solve, joins the collected meshes into one mesh
 * after the solve, and widens its clipping box to cover them. It then draws that mesh shaded,
 * coloured by whether the component is selected. The preview helpers fill a preview component's
 * Size, pts and tags fields, with one tag per point.
 */
#pragma warning disable CS0105

using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using Grasshopper.Kernel;
using Rhino.Geometry;
using Rhino.Display;
using ArchiToolkit.Grasshopper;
using TigerKinLib.StructureEntities;
using NortaFen.Entities;
using NortaFen.WPF;
using TigerKinLib.Extension;
using TigerKinLib.Geometry;
using TigerKinLib.mGrasshopper;
using TigerKinLib.Geometry.mExtension;

#pragma warning restore CS0105

namespace NortaFen.mGeneral
{
    [ArchiToolkitCategory("Tigerkin")]
    [ArchiToolkitSubcategory("02.单元 Element")]
#if WPF
    public sealed partial class Component_GenFrameObj : GhWpfComponent<Frameobj_View, Comp_Frameobj_ViewModel>
#else
    public sealed partial class Component_GenFrameObj : GH_Component
#endif
    {
        /// <summary>
        /// When true, DrawViewportMeshes draws the joined frame mesh; when false, only the base
        /// preview is drawn.
        /// </summary>
        public bool _drawframeExtrude { get; set; }
        public List<Mesh> _framemeshes { get; set; }
        private Mesh JoinedframeMesh;

        protected override void BeforeSolveInstance()
        {
            // A new list each solve keeps meshes from the previous solution from piling up in the
            // preview.
            _framemeshes = new List<Mesh>();
            base.BeforeSolveInstance();
        }

        protected override void AfterSolveInstance()
        {
            // Rebuilt after every solve, so the joined mesh always matches the current
            // _framemeshes; an empty list leaves it as an empty mesh.
            JoinedframeMesh = new Mesh();
            if (_framemeshes.IsValid())
            {
                foreach (var m in _framemeshes)
                {
                    JoinedframeMesh.Append(m);
                }
            }
            // Forces a redraw so the viewport picks up the newly joined mesh.
            ExpirePreview(true);
            base.AfterSolveInstance();
        }

        public override BoundingBox ClippingBox
        {
            get
            {
                // Starts from the base box and adds visible, previewable params and every frame
                // mesh, so the extruded preview is not clipped away.
                var bb = base.ClippingBox;
                foreach (var param in Params)
                {
                    if (param is IGH_PreviewObject { Hidden: false, IsPreviewCapable: true } previewObject)
                        bb.Union(previewObject.ClippingBox);
                }
                // The list is null until the first BeforeSolveInstance runs.
                if (_framemeshes is not null)
                {
                    foreach (var m in _framemeshes)
                    {
                        bb.Union(m.GetBoundingBox(true));
                    }
                }
                return bb;
            }
        }

        public override void DrawViewportMeshes(IGH_PreviewArgs args)
        {
            if (_drawframeExtrude)
            {
                // Selected and unlocked draws dark blue with black wires; otherwise aqua with
                // light-gray wires.
                if (Attributes.Selected && !Locked)
                {
                    args.Display.DrawMeshShaded(JoinedframeMesh, new DisplayMaterial(Color.DarkBlue));
                    args.Display.DrawMeshWires(JoinedframeMesh, Color.Black);
                }
                else
                {
                    args.Display.DrawMeshShaded(JoinedframeMesh, new DisplayMaterial(Color.Aqua));
                    args.Display.DrawMeshWires(JoinedframeMesh, Color.LightGray);
                }

            }
            base.DrawViewportMeshes(args);
        }
    }


    [ArchiToolkitCategory("Tigerkin")]
    [ArchiToolkitSubcategory("02.单元 Element")]
    public static class Comp_General_05_Assembly
    {

        public static tgkModelAssembly ParseModelFromSAP(bool runIt, string s2kFile)
        {
            // A false runIt yields null, and the preview helpers below return at once on a null
            // model.
            if (!runIt) { return null; }
            else
            {
                return tgkModelAssembly.ParseModelFromS2k(s2kFile);
            }
        }

        public static tgkModelAssembly ParseModelFromMGT(bool runIt, string mgtFile)
        {
            if (!runIt) { return null; }
            else
            {
                return tgkModelAssembly.ParseModelFromMgt(mgtFile);
            }
        }

        public static tgkModelAssembly ParseModelFromGDT(bool runIt, string gdtFile)
        {
            if (!runIt) { return null; }
            else
            {
                return tgkModelAssembly.ParseFromGdt(gdtFile);
            }
        }


        public static void PreviewPoint(Grasshopper.Kernel.IGH_Component comp, tgkModelAssembly model, double size = 1)
        {
            var cc = comp as Component_PreviewPoint;
            if (model is null) return;
            // Points come from GetUniquePoint, so each is labelled once.
            var tt = model.GetUniquePoint();
            cc.Size = size;
            cc.pts = tt.Select(x => x.ToRhino()).ToList();
            // Labels count from 1 in list order: three unique points get "1", "2" and "3".
            cc.tags = Enumerable.Range(1, tt.Count).Select(x => x.ToString()).ToList();
        }


        public static void PreviewElemnetTag(Grasshopper.Kernel.IGH_Component comp, tgkModelAssembly model,
            int elementType = 0, double size = 1)
        {
            var cc = comp as Component_PreviewElemnetTag;
            if (model is null) return;
            List<TPoint3d> pts = null;
            List<string> s = null;
            // Type 0 labels frames at the midpoints of their centre lines; type 1 labels areas at
            // their mesh centres. Each label is the element's Tag.
            switch (elementType)
            {
                case 0:
                    var f = model.Frames;
                    pts = f.Select(x => x.CenterLine.GetMidPoint()).ToList();
                    s = f.Select(x => x.Tag.ToString()).ToList();
                    break;
                case 1:
                    var a = model.Areas;
                    pts = a.Select(x => x.TMesh.Center()).ToList();
                    s = a.Select(x => x.Tag.ToString()).ToList();
                    break;
            }

            cc.Size = size;
            cc.pts = pts.Select(x => x.ToRhino()).ToList();
            cc.tags = s;
        }



        public static void RemoveByTag(tgkModelAssembly model, int tag, out tgkModelAssembly rmodel)
        {
            // The result goes out through rmodel, built by ShallowCopy of the input model.
            rmodel = tgkModelAssembly.ShallowCopy(model);
            if (rmodel is null) return;
            var f = rmodel?.Frames.Where(x => x.Tag == tag);
            if (f.ToList().IsValid())
            {
                // Only the first frame whose Tag matches is removed, even if several share it.
                rmodel.Frames.Remove(rmodel.Frames.Where(x => x.Tag == tag).First());
            }
            var a = model?.Areas.Where(x => x.Tag == tag);
            if (a.ToList().IsValid())
            {
                // Areas are handled the same way: at most one area with the matching Tag is
                // removed.
                rmodel.Areas?.Remove(rmodel.Areas.Where(x => x.Tag == tag).First());
            }
        }
    }
}
