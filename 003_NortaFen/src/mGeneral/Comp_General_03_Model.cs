/*
 * Builds structural frame elements from curves and derives preview geometry from them.
 * AssignFrameParams packs optional floor, Midas, analysis and hinge inputs into a
 * FrameObject_Param. GenFrameObj reads that object, along with the section, rotation, loads,
 * attributes and releases, and appends a preview mesh to the calling component. When a standard
 * floor is supplied, GenFrameObj returns a tgkYJKFrame copy instead of the frame it built. The
 * remaining methods turn a finished frame's centre line, axes and section outline into axis lines,
 * meshes or breps.
 */
using System.Collections.Generic;
using System.Linq;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel.Types;
using Rhino.Geometry;
using NortaFen.Entities;
using TigerKinLib.mGrasshopper;
using TigerKinLib.RhinoFunc;
using TigerKinLib.StructureEntities;
using TigerKinLib.Geometry.mExtension;
using TigerKinLib.Geometry.mExtension;
using NortaFen.WPF;

namespace NortaFen.mGeneral
{
    public static partial class Comp_General_03_Model
    {

        internal static bool _defbool = false;
        internal static string _split = new string('-',10);
        /// <summary>
        /// Default release mode; Brief takes the releases from the two pin flags in GenFrameObj.
        /// </summary>
        internal static tgkFrameObject_Base.FrameSpringType _releaseType = tgkFrameObject_Base.FrameSpringType.Brief;

        public static tgkFrameObject GenFrameObj(
            Comp_Frameobj_ViewModel viewModel,
            Grasshopper.Kernel.IGH_Component comp,Curve curve, 
            Io<tgkFrameSectionBase> section, Io<double> rotate, 
            Io<List<object>> loads,  Io<List<object>> attributes,
            string split, tgkFrameObject_Base.FrameSpringType releaseType, bool startPin,bool endPin,
            Io<NortaFen.Entities.FrameObject_Param> frameparams)
        {
            // Direct cast: a component of any other type throws InvalidCastException here, before
            // any frame is built. The cast exposes the preview fields and AddRuntimeMessage.
            var compframe = (Component_GenFrameObj)comp;
            // Without a section input, a 200 by 400 rectangular section in C30 concrete is used.
            tgkFrameObject frame = new tgkFrameObject(curve.ToTigerkin(), section.HasGot ? section.Value : new tgkFrameSection_Rectangle("rec200x400", 200d, 400d, new TigerKinLib.TgkEntity.Define.Material.tgkMaterial(tgkMaterialConcrete.C30)));
            if (frameparams.HasGot && frameparams.Value.AnalyzeType.HasValue)
            {
                frame.FrameAnalyzeTpye = frameparams.Value.AnalyzeType.Value;
            }

            // Both hinge ratios and both nonlinear sections are copied together, and only when the
            // attribute object is non-null.
            if (frameparams.HasGot && frameparams.Value.HingeAttibute !=null)
            {
                frame.NormalLenthofPlasticHingeI = frameparams.Value.HingeAttibute.RatioI;
                frame.NormalLenthofPlasticHingeJ = frameparams.Value.HingeAttibute.RatioJ;
                frame.NonlinearSection1 = frameparams.Value.HingeAttibute.SectionStart;
                frame.NonlinearSection2 = frameparams.Value.HingeAttibute.SectionEnd;
            }
              
            if (frameparams.HasGot && frameparams.Value.MidasMethod.HasValue)
            {
                frame.MidasType = frameparams.Value.MidasMethod.Value;
            }

            if (rotate.HasGot) frame.Rotate = rotate.Value;
            // Every item must be IGH_Goo or the cast throws. The CastTo result is ignored, so the
            // output list keeps the input's length and order.
            if (loads.HasGot) frame.Loads = loads.Value.Select(x => { ((IGH_Goo)x).CastTo(out TigerKinLib.mGrasshopper.Interface.ItgkElemAttribute xx); return xx; }).ToList();
            if (attributes.HasGot) frame.ElemAttributes = attributes.Value.Select(x => { ((IGH_Goo)x).CastTo(out TigerKinLib.mGrasshopper.Interface.ItgkElemAttribute xx); return xx; }).ToList();

            frame.RealeseType = releaseType;
            // Only Brief and Detail are handled; any other value leaves the pins and the component
            // message untouched.
            switch (releaseType)
            {
                case tgkFrameObject_Base.FrameSpringType.Brief:
                    {
                        frame.StartPin = startPin;
                        frame.EndPin = endPin;
                        comp.Message = "Set Brief Release";
                        break;
                    }
                case tgkFrameObject_Base.FrameSpringType.Detail:
                    {
                        compframe.AddRuntimeMessage(Grasshopper.Kernel.GH_RuntimeMessageLevel.Blank, "精细化方式定义梁端释放：请通过单击button来定义！");
                        // Index 0 is the start end and 1 the end end. In Detail mode the startPin
                        // and endPin arguments are ignored.
                        frame.GetSpringFromShapeVal(0, viewModel.StartReleaseInfo);
                        frame.GetSpringFromShapeVal(1, viewModel.EndReleaseInfo);
                        comp.Message = "Set Detail Release" + "\n" + viewModel.StartReleaseInfo + "\n" + viewModel.EndReleaseInfo;
                        break;
                    }
            }
            compframe._drawframeExtrude = viewModel.DrawExtrude;
            // Start and end profiles are the same curve for an ordinary section. A non-prismatic
            // section replaces them with its own start and end section profiles.
            Curve xcurve = frame.Section.GetProfile();
            Curve xxcurve = frame.Section.GetProfile();
            if (frame.Section is TigerKinLib.Entity.Wrapper.Definitions.Section.Frame.Special.tgkFrameSection_NonPrismatic)
            {
                var xsection = frame.Section as TigerKinLib.Entity.Wrapper.Definitions.Section.Frame.Special.tgkFrameSection_NonPrismatic;
                xcurve =  xsection.SecStart.GetProfile();
                xxcurve = xsection.SecEnd.GetProfile();
            }
            // Appends rather than replaces, so every call adds one more mesh to the component's
            // list.
            compframe._framemeshes.Add(frame.ExtrudeToMesh(frame.CenterLine.ToRhino(), new Curve[] { xcurve, xxcurve }));

            if (frameparams.HasGot && frameparams.Value.StdFlr != null)
            {
                // Only the properties listed here are copied. Analysis type, Midas type, hinge
                // data, release type and detail spring values are not among them.
                var frameyjk = new tgkYJKFrame() { Label = frame.Label, CenterLine = frame.CenterLine, StartPoint = frame.StartPoint, EndPoint = frame.EndPoint,  StartPin= frame.StartPin, EndPin = frame.EndPin, Rotate = frame.Rotate, Loads = frame.Loads,ElemAttributes = frame.ElemAttributes, Section = frame.Section};
                frameyjk.StdFlr = frameparams.Value.StdFlr;
                return frameyjk;
            }
            else
            {
                return frame;
            }
        }

        // ShowFrameLocalAxis, AssignFrameParams and FrameSectionMesh are built from .4, .2 and .3,
        // whose attributes give their components.
#if FRAMEMODEL_FIRST_COPIES
        public static void ShowFrameLocalAxis(TigerKinLib.mGrasshopper.tgkFrameObject frame, out Line localY, out Line localZ, double size =1)
        {
            // Both lines start at the centre line's midpoint and run 100 times size along the
            // frame's local Y and Z axes, e.g. 200 units for size 2.
            var centerPt = frame.CenterLine.GetMidPoint().ToRhino();
            //获取梁坐标系
            var locYline = new Line(centerPt, frame.AxisY.ToRhino(), 100*size);
            var locZline = new Line(centerPt, frame.AxisZ.ToRhino(), 100*size);

            localY= locYline;
            localZ= locZline;
        }

        public static void AssignFrameParams(Io<TigerKinLib.CSIGHComp.Wrapper.ObjectModel.YJK.tgkStdFlr> stdflr, Io<tgkFrameObject_Base.mMidasType> midasType, Io<tgkFrameObject_Base.OSBeamType> analyzeType,  Io<TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special.Attribute_Hinges> hingeatt, out FrameObject_Param frameparams)
        {
            // An input that was not got leaves its field unset. GenFrameObj then skips that
            // setting, and a null hinge skips all hinge values.
            frameparams = new FrameObject_Param();
            if (stdflr.HasGot) frameparams.StdFlr = stdflr.Value;
            if (midasType.HasGot) frameparams.MidasMethod = midasType.Value;
            if (analyzeType.HasGot) frameparams.AnalyzeType = analyzeType.Value;

            if (hingeatt.HasGot) frameparams.HingeAttibute = hingeatt.Value;
        }
        public static Mesh FrameSectionMesh(tgkFrameObject frame)
        {
            // The section outline is paired with the centre line to form the frame's surface as a
            // mesh.
            var frame_outline = frame.Section.GetOutLine();
            var frameline = frame.CenterLine.ToRhino();

            return frame.GenAreaObejctAsMesh(frameline, frame_outline);
        }
#endif

        public static List<Brep> FrameSectionBrep(tgkFrameObject frame)
        {
            // A null frame gives null, not an empty list.
            if (frame == null) return null;
            var frame_outline = frame.Section.GetOutLine();
            var frameline = frame.CenterLine.ToRhino();

            return frame.GenAreaObejctAsBrep(frameline, frame_outline);
        }
    }
}
