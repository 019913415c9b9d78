/*
 * Static helpers behind Grasshopper components that drive a live SAP2000 or ETABS model through
 * its API. GetModel reads chosen object categories into Rhino geometry, with a matching label list
 * for each category. The comfort recipe method builds a walking-load floor-vibration solver, and
 * RunRecipe can later execute such a recipe against a SAP2000 model. The design methods act on
 * SAP2000 steel design: they pick deflection and strength combinations, choose design groups and
 * verify sections. Each design method returns the cast model on success so it can be passed on,
 * and returns null when the input is missing or runIt is false.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Types;
using Newtonsoft.Json;
using SAP2000v1;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Remoting.Messaging;
using TigerKinLib.mGrasshopper;
using TigerKinLib.RhinoFunc;
using TigerKinLib.Entities.mEntity.mCtrlPoint;
using TigerKinLib.Entities.mInterface;
using TigerKinLib.Geometry;
using TigerKinLib.Extension;
using TigerKinLib.CSI.Extension;
using System.IO;
using NortaFen.WPF;
using TigerKinLib.TgkEntity.Define.Group;
using TigerKinLib.TgkEntity.Element.Area;
using TigerKinLib.TgkEntity.Element.Cable;
using TigerKinLib.TgkEntity.Element.Frame;
using TigerKinLib.CSI.mSpSlabComfort.Loads;
using TigerKinLib.Geometry.mExtension;
using TigerKinLib.Geometry.mExtension;
using TigerKinLib.Entities.mEntity.mSolver.FlrComfort;
using TigerKinLib.RhinoFunc.mExtension;
using TigerKinLib.Entities;
using TigerKinLib;
using TigerKinLib.SectionDesign;
using NortaFen.Comm;
using Rhino.Geometry;
using TigerKinLib.Entities.mEntity.mSection;
using TigerKinLib.CSI.mSectionDesign;
using TigerKinLib.StructureAnalyze.SlabComfort.Loads;
using ETABSv1;
using Curve = Rhino.Geometry.Curve;
using Plane = Rhino.Geometry.Plane;
using Point = Rhino.Geometry.Point;
using Point3d = Rhino.Geometry.Point3d;
using System.Xml.Serialization;
using GH_IO.Serialization;
using TigerKinLib.CSI.mSpSlabComfort;
using Grasshopper.GUI.Canvas;

namespace NortaFen.Component.mSAP2000
{
    public static class Comp_05_AnalyzeDesign
    {
        /// <summary>
        /// Error message added to the component when the input cannot be cast to a SAP2000 model;
        /// the next field is the ETABS counterpart.
        /// </summary>
        internal static string _failedLinkSAP = "未连接到SAP2000！";
        internal static string _failedLinkETABS = "未连接到ETABS！";
        internal static bool runtimeflag = true;
        internal static bool selectedflag = false;
        public static double damp = 0.05;
        public static double deadsf = 1.0;
        public static double livesf = 1.0;
        internal static SAP2000v1.cSapModel sapModel;
        /// <summary>
        /// Fills twelve out lists: a geometry list and a label list for each of points, frames,
        /// areas, cables, links and tendons. When runtime is true the model is read through
        /// SAP2000, and when it is false through ETABS. selected is passed to every reader
        /// unchanged. A category whose viewModel flag is off yields null lists rather than empty
        /// ones, so downstream code must handle null.
        /// </summary>
        public static void GetModel(Comp_GetModel_ViewModel viewModel, IGH_Component comp, Io<object> sapmodel, bool runtime, bool toggle, bool selected, out List<Point3d> points, out List<string> pointlabels, out List<Curve> frames, out List<string> framelabels, out List<Mesh> areas, out List<string> arealabels, out List<Curve> cables, out List<string> cablelabels, out List<Curve> links, out List<string> linklabels, out List<Curve> tendons, out List<string> tendonlabels)
        {
            // When the model input is missing or the toggle is off, every output is null and no
            // message is raised, so an idle component stays silent.
            if (!sapmodel.HasGot || !toggle)
            {
                points = null;
                pointlabels = null;

                frames = null;
                framelabels = null;

                areas = null;
                arealabels = null;

                cables = null;
                cablelabels = null;

                links = null;
                linklabels = null;

                tendons = null;
                tendonlabels = null;

                return;
            }

            // This cast only tests that the model is reachable; each category block below casts
            // again for its own use.
            Object sapmodel0 = null;
            if (runtime)
            {
                sapmodel0 = mApplication.CastToSAPModel(sapmodel);
            }
            else
            {
                sapmodel0 = mApplication.CastToEtabsModel(sapmodel);
            }

            // A failed cast is the only path that raises an error message, chosen by the same
            // runtime flag, before all outputs are set to null.
            if (sapmodel0 is null)
            {
                if (runtime)
                {
                    comp.AddRuntimeMessage(GH_RuntimeMessageLevel.Error, _failedLinkSAP);
                }
                else
                {
                    comp.AddRuntimeMessage(GH_RuntimeMessageLevel.Error, _failedLinkETABS);
                }
                points = null;
                pointlabels = null;

                frames = null;
                framelabels = null;

                areas = null;
                arealabels = null;

                cables = null;
                cablelabels = null;

                links = null;
                linklabels = null;

                tendons = null;
                tendonlabels = null;

                return;
            }

            if (viewModel.Point)
            {
                if (runtime)
                {
                    var mysapmodel = mApplication.CastToSAPModel(sapmodel);
                    // Geometry and labels come from two passes over the same unchanged dictionary,
                    // which enumerates in the same order both times, so points[i] carries
                    // pointlabels[i].
                    var dict = mysapmodel.GetPoint(selected, false);
                    var geometry = dict.Select(x => x.Value.ToRhino()).ToList();
                    var labels = dict.Select(x => x.Key.ToString()).ToList();
                    points = geometry;
                    pointlabels = labels;
                }
                else
                {
                    var mysapmodel = mApplication.CastToEtabsModel(sapmodel);
                    var dict = mysapmodel.GetPoint(selected, false);
                    var geometry = dict.Select(x => x.Value.ToRhino()).ToList();
                    var labels = dict.Select(x => x.Key.ToString()).ToList();
                    points = geometry;
                    pointlabels = labels;
                }

            }
            else
            {
                points = null;
                pointlabels = null;
            }

            if (viewModel.Frame)
            {
                if (runtime)
                {
                    var mysapmodel = mApplication.CastToSAPModel(sapmodel);
                    // Centre lines become Rhino curves, and labels are taken from the same object
                    // list, so the indices of the two lists match.
                    var f = mysapmodel.GetAllFrameObjecs(selected);
                    frames = f.Select(x => x.CenterLine.ToRhino()).ToList();
                    framelabels = f.Select(x => x.Label.ToString()).ToList();
                }
                else
                {
                    var mysapmodel = mApplication.CastToEtabsModel(sapmodel);
                    var f = mysapmodel.GetAllFrameObjecs(selected);
                    frames = f.Select(x => x.CenterLine.ToRhino()).ToList();
                    framelabels = f.Select(x => x.Label.ToString()).ToList();
                }
            }
            else
            {
                frames = null;
                framelabels = null;
            }

            if (viewModel.Cable)
            {
                if (runtime)
                {
                    var mysapmodel = mApplication.CastToSAPModel(sapmodel);
                    var c = mysapmodel.GetAllCableObjects(selected);
                    cables = c.Select(x => x.CenterLine.ToRhino()).ToList();
                    cablelabels = c.Select(x => x.Label.ToString()).ToList();
                }
                else
                {
                    var mysapmodel = mApplication.CastToEtabsModel(sapmodel);
                    var c = mysapmodel.GetAllCableObjects(selected);
                    cables = c.Select(x => x.CenterLine.ToRhino()).ToList();
                    cablelabels = c.Select(x => x.Label.ToString()).ToList();
                }
            }
            else
            {
                cables = null;
                cablelabels = null;
            }

            if (viewModel.Link)
            {
                if (runtime)
                {
                    var mysapmodel = mApplication.CastToSAPModel(sapmodel);
                    var l = mysapmodel.GetAllLinkObjects(selected);
                    links = l.Select(x => x.CenterLine.ToRhino()).ToList();
                    linklabels = l.Select(x => x.Label.ToString()).ToList();
                }
                else
                {
                    var mysapmodel = mApplication.CastToEtabsModel(sapmodel);
                    var l = mysapmodel.GetAllLinkObjects(selected);
                    links = l.Select(x => x.CenterLine.ToRhino()).ToList();
                    linklabels = l.Select(x => x.Label.ToString()).ToList();
                }
            }
            else
            {
                links = null;
                linklabels = null;
            }

            if (viewModel.Tendon)
            {
                if (runtime)
                {
                    var mysapmodel = mApplication.CastToSAPModel(sapmodel);
                    var t = mysapmodel.GetAllTendonObjects(selected);
                    tendons = t.Select(x => x.CenterLine.ToRhino()).ToList();
                    tendonlabels = t.Select(x => x.Label.ToString()).ToList();
                }
                else
                {
                    var mysapmodel = mApplication.CastToEtabsModel(sapmodel);
                    var t = mysapmodel.GetAllTendonObjects(selected);
                    tendons = t.Select(x => x.CenterLine.ToRhino()).ToList();
                    tendonlabels = t.Select(x => x.Label.ToString()).ToList();
                }
            }
            else
            {
                tendons = null;
                tendonlabels = null;
            }

            if (viewModel.Area)
            {
                if (runtime)
                {
                    var mysapmodel = mApplication.CastToSAPModel(sapmodel);
                    var a = mysapmodel.GetAllAreaObjects(selected);
                    // SelectMany flattens the meshes from each area's TMesh. If one area yields
                    // more than one mesh, areas grows longer than arealabels and their indices
                    // stop lining up.
                    areas = a.SelectMany(x => x.TMesh.ToRhino()).ToList();
                    arealabels = a.Select(x => x.Label).ToList();
                }
                else
                {
                    var mysapmodel = mApplication.CastToEtabsModel(sapmodel);
                    var a = mysapmodel.GetAllAreaObjects(selected);
                    areas = a.SelectMany(x => x.TMesh.ToRhino()).ToList();
                    arealabels = a.Select(x => x.Label).ToList();
                }
            }
            else
            {
                arealabels = null;
                areas = null;
            }
        }

        #region Storey
        /// <summary>
        /// The arguments go straight to the tgkStoryInf constructor; no length or consistency
        /// checks happen here.
        /// </summary>
        public static tgkStoryInf GenFlrInfForETABS(double baseElevation,int numberStories,List<double> storyHeights,List<string> storyNames,List<bool> isMasterStory,List<string> similarToStory,List<bool> spliceAbove,List<double> spliceHeight, List<int> color)
        { 
            return new tgkStoryInf(baseElevation, numberStories, storyHeights, storyNames, isMasterStory, similarToStory, spliceAbove, spliceHeight, color);
        }
        #endregion

        #region Recipe
        /// <summary>
        /// Only the SAP2000 model type and the solver interface are tried as cast targets. myrecipe
        /// is null unless runIt is true and both the model and recipe inputs are present.
        /// </summary>
        public static void RunRecipe(bool runIt, Io<object> sapmodel, Io<object> recipe, out ItgkCSISolver myrecipe)
        {
            if (runIt && sapmodel.Value != null)
            {
                if(recipe.Value != null )
                {
                    ((IGH_Goo)sapmodel.Value).CastTo(out SAP2000v1.cSapModel sapmodel0);
                    ((IGH_Goo)recipe.Value).CastTo(out ItgkCSISolver myrecipe0);
                    if (sapmodel0 != null && myrecipe0 != null)
                    {
                        myrecipe0.RunRecipe(sapmodel0);
                    }
                    // The cast recipe is returned even when the model cast failed and nothing ran,
                    // so a non-null output does not prove that the recipe executed.
                    myrecipe = myrecipe0;
                }
                else
                {
                    myrecipe = null;
                }
            }
            else
            {
                myrecipe = null;
            }
        }

        /// <summary>
        /// Builds a walking-load comfort solver but does not run it. Damping, the dead and live
        /// case names, and their scale factors go to the constructor. The unit-load points and
        /// result points are converted to the library's point type. loadNames comes from the
        /// solver's helper, so the load names are known before any run.
        /// </summary>
        public static FlrComfortSolver_WalkLoad SlabComfortRecipe_Walk(
             double damping,
             Comfort_WalkLoad walkLoad, string seperator,
             string deadName,string liveName,
             double deadscaleFac,
             double livescaleFac, string seperator2,
             List<Point3d> unitLoadPoint,
             List<Point3d>resultGetPoint, string seperator3,
             tgkModelAssembly model,
             Io<string> workdir,
             out List<string> loadNames)
        {
            var globalvibrationpoints = model.GetUniquePoint();
            var workdir0 = string.Empty;
            // Without a working-directory input, a fixed default folder is used. In either case
            // the folder is created if it is absent, so the solver has somewhere to write.
            if (!workdir.HasGot)
            {
                workdir0 = "C:\\tigerkinpro";
            }
            else
            {
                workdir0 = workdir.Value;
            }
            if(!Directory.Exists(workdir0)) Directory.CreateDirectory(workdir0);


            // A null SAP2000 model is passed to the constructor. The assembly, folder and point
            // lists are then set through the object initializer after construction.
            var comp = new FlrComfortSolver_WalkLoad((SAP2000v1.cSapModel)null, damping,
                walkLoad, deadName, liveName, deadscaleFac, livescaleFac, null, null)
            {
                model = model,
                workdirectory = workdir0,
                UnitLoadPoint = unitLoadPoint.Select(x => x.ToTigerkin()).ToList(),
                ResultPoint = resultGetPoint.Select(x => x.ToTigerkin()).ToList(),
            };

            loadNames = comp.FlrComfortHelper.GetLoadNames();
            return comp;           
        }
        #endregion

        #region SAPDesign
        /// <summary>
        /// Makes the combos list the exact set used for steel deflection design. It reads every
        /// response combination name, clears the deflection flag on all of them, then sets it on
        /// each requested name, so earlier choices do not linger. Example: with model combos A, B
        /// and C and combos = [B], A ends off, B on and C off. Returns null when the input is
        /// missing or not a SAP2000 model, runIt is false, combos is invalid, or the model has no
        /// combinations.
        /// </summary>
        public static object SAPSetComboDeflection(Io<object> sapmodel, ref List<string> combos, bool runIt = false)
        {
            if (!sapmodel.HasGot || runIt == false || !combos.IsValid())
            {
                sapModel = null;
                return null;
            }

            var mysapmodel = mApplication.CastToSAPModel(sapmodel);
            if (mysapmodel is null) return null;
            int number = 0;
            string[] comboNames = null;
            mysapmodel.RespCombo.GetNameList(ref number, ref comboNames);
            // With no combinations defined, nothing is changed and null is returned even though
            // the inputs were valid.
            if (number == 0) return null;
            foreach (var c in comboNames)
            {
                mysapmodel.DesignSteel.SetComboDeflection(c, false);
            }
            foreach (var c in combos)
            {
                mysapmodel.DesignSteel.SetComboDeflection(c, true);
            }
            return mysapmodel;
        }

        /// <summary>
        /// Same clear-then-set pattern as SAPSetComboDeflection, applied to the strength flag. With
        /// model combos A and B, combos = [A, B] leaves both on, while combos = [A] turns B off.
        /// </summary>
        public static object SAPSetComboStrength(Io<object> sapmodel, ref List<string> combos, bool runIt = false)
        {
            if (!sapmodel.HasGot || runIt == false || !combos.IsValid())
            {
                sapModel = null;
                return null;
            }

            var mysapmodel = mApplication.CastToSAPModel(sapmodel);
            if (mysapmodel is null) return null;
            int number = 0;
            string[] comboNames = null;
            mysapmodel.RespCombo.GetNameList(ref number, ref comboNames);
            if (number == 0) return null;
            foreach (var c in comboNames)
            {
                mysapmodel.DesignSteel.SetComboStrength(c, false);
            }
            foreach (var c in combos)
            {
                mysapmodel.DesignSteel.SetComboStrength(c, true);
            }
            return mysapmodel;
        }

        /// <summary>
        /// Selects steel design groups by label. A group list that fails IsValid falls back to the
        /// "All" group. Unlike the combo methods, nothing is cleared first, so groups selected
        /// earlier stay selected.
        /// </summary>
        public static object SAPSetGroup(Io<object> sapmodel, List<tgkGroup> group, bool runIt = false)
        {
            if (!sapmodel.HasGot || !runIt)
            {
                sapModel = null;
                return null;
            }

            var mysapmodel = mApplication.CastToSAPModel(sapmodel);
            if (mysapmodel is null) return null;
            if (!group.IsValid())
            {
                mysapmodel.DesignSteel.SetGroup("All", true);
                return mysapmodel;
            }

            foreach (var c in group)
            {
                mysapmodel.DesignSteel.SetGroup(c.Label, true);
            }

            return mysapmodel;
        }

        /// <summary>
        /// Calls the SAP2000 steel design VerifySections and copies the count and names it reports
        /// into num and names. On the guard path num is 0 and names is null. A null name array from
        /// the API also gives null names rather than an empty list.
        /// </summary>
        public static object VerifySections(
            Io<object> sapmodel, out int num, out List<string> names, bool runIt = false)
        {
            if (!sapmodel.HasGot || !runIt)
            {
                sapModel = null;
                num = 0;
                names = null;
                return null;
            }

            var mysapmodel = mApplication.CastToSAPModel(sapmodel);
            if (mysapmodel is null) { num = 0; names = null; return null; }
            int number = 0;
            string[] sectionNames = null;
            mysapmodel.DesignSteel.VerifySections(ref number, ref sectionNames);
            num = number;
            names = sectionNames is null ? null : sectionNames.ToList();
            return mysapmodel;
        }
        #endregion
    }
}
