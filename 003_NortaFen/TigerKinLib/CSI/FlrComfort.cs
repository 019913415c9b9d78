using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using TigerKinLib.CSI.mSpSlabComfort;
using TigerKinLib.CSI.mSpSlabComfort.Loads;
using TigerKinLib.Entities.mEntity.mCtrlPoint;
using TigerKinLib.Geometry;
using TigerKinLib.mGrasshopper;
using TigerKinLib.StructureAnalyze.SlabComfort.Loads;

namespace TigerKinLib.Entities.mInterface
{
    /// <summary>A recipe that defines and runs an analysis on a SAP2000 model and keeps its results.</summary>
    public interface ItgkCSISolver
    {
        void RunRecipe(SAP2000v1.cSapModel sapModel);
    }
}

namespace TigerKinLib.Entities.mEntity.mSolver.FlrComfort
{
    /// <summary>A floor-comfort analysis: unit loads at points moved in time by load histories, and
    /// the result points' accelerations under each.</summary>
    public abstract class FlrComfortSolverBase : TigerKinLib.Entities.mInterface.ItgkCSISolver
    {
        protected FlrComfortSolverBase() => FlrComfortHelper = new FlrComfortHelper(LoadNames);

        /// <summary>The load names and, after a run, the results.</summary>
        public FlrComfortHelper FlrComfortHelper { get; }

        /// <summary>The names of the time-history load cases, known before any run.</summary>
        protected abstract List<string> LoadNames();

        public abstract void RunRecipe(SAP2000v1.cSapModel sapModel);
    }

    /// <summary>
    /// Floor comfort under walking: for each unit-load point and each walking history of the
    /// walking load (one per tuned step frequency), a linear modal time-history case of a unit
    /// downward force at the point moved by the history, with the given damping; the mass comes from
    /// the dead and live patterns times their factors. Running it saves the model in the working
    /// folder, runs the analysis and reads each result point's vertical acceleration (U3) in time
    /// under each case.
    /// </summary>
    public class FlrComfortSolver_WalkLoad : FlrComfortSolverBase
    {
        public FlrComfortSolver_WalkLoad(SAP2000v1.cSapModel sapModel, double damping, Comfort_WalkLoad walkLoad, string deadName, string liveName,
            double deadScaleFac, double liveScaleFac, List<TPoint3d> unitLoadPoint, List<TPoint3d> resultPoint)
        {
            SapModel = sapModel;
            Damping = damping;
            WalkLoad = walkLoad;
            DeadName = deadName;
            LiveName = liveName;
            DeadScaleFac = deadScaleFac;
            LiveScaleFac = liveScaleFac;
            UnitLoadPoint = unitLoadPoint ?? new List<TPoint3d>();
            ResultPoint = resultPoint ?? new List<TPoint3d>();
        }

        public SAP2000v1.cSapModel SapModel { get; set; }
        public double Damping { get; }
        public Comfort_WalkLoad WalkLoad { get; }
        public string DeadName { get; }
        public string LiveName { get; }
        public double DeadScaleFac { get; }
        public double LiveScaleFac { get; }
        public tgkModelAssembly model { get; set; }
        public string workdirectory { get; set; }
        public List<TPoint3d> UnitLoadPoint { get; set; }
        public List<TPoint3d> ResultPoint { get; set; }

        /// <summary>The walking histories' step frequencies, in the order of the walking load.</summary>
        List<double> Frequencies => WalkLoad == null ? new List<double>() : WalkLoad.LoadData.Keys.ToList();

        static string Text(double v) => v.ToString("0.###", CultureInfo.InvariantCulture);

        /// <summary>WALK{i}_{fs}: unit-load point i (from 1) under the history of step frequency fs (Hz).</summary>
        protected override List<string> LoadNames() =>
            UnitLoadPoint.SelectMany((p, i) => Frequencies.Select(fs => $"WALK{i + 1}_{Text(fs)}")).ToList();

        public override void RunRecipe(SAP2000v1.cSapModel sapModel)
        {
            SapModel = sapModel;
            var names = LoadNames();
            var functions = Frequencies.Select(fs => "WALK_" + Text(fs)).ToList();
            WalkLoadDefinition.MassSource(sapModel, DeadName, LiveName, DeadScaleFac, LiveScaleFac);
            for (int k = 0; k < functions.Count; k++)
                WalkLoadDefinition.Function(sapModel, functions[k], WalkLoad.TimeData[Frequencies[k]], WalkLoad.LoadData[Frequencies[k]]);
            var unitJoints = CtrlPoints.Joints(sapModel, UnitLoadPoint);
            int c = 0;
            for (int i = 0; i < unitJoints.Count; i++)
            {
                var pattern = "UNIT" + (i + 1);
                WalkLoadDefinition.UnitLoad(sapModel, pattern, unitJoints[i]);
                for (int k = 0; k < functions.Count; k++, c++)
                {
                    var times = WalkLoad.TimeData[Frequencies[k]];
                    double dt = times.Count > 1 ? times[1] - times[0] : WalkLoad.DeltaT;
                    WalkLoadDefinition.HistoryCase(sapModel, names[c], pattern, functions[k], times.Count - 1, dt, Damping);
                }
            }
            var resultJoints = CtrlPoints.Joints(sapModel, ResultPoint);
            if (!string.IsNullOrEmpty(workdirectory)) sapModel.File.Save(Path.Combine(workdirectory, "FlrComfort_WalkLoad.sdb"));
            sapModel.Analyze.RunAnalysis();
            FlrComfortHelper.ResultPointLabel = resultJoints;
            FlrComfortHelper.JointResult = WalkLoadDefinition.Accelerations(sapModel, resultJoints, names);
        }
    }
}

namespace TigerKinLib.CSI.mSpSlabComfort
{
    /// <summary>A floor-comfort recipe's load names and, after a run, its result points' labels and
    /// their acceleration histories: point label → load name → (times, accelerations).</summary>
    public class FlrComfortHelper
    {
        readonly Func<List<string>> loadNames;

        public FlrComfortHelper(Func<List<string>> loadNames) => this.loadNames = loadNames;

        public List<string> GetLoadNames() => loadNames();

        public List<string> ResultPointLabel { get; set; } = new List<string>();

        public Dictionary<string, Dictionary<string, Tuple<List<double>, List<double>>>> JointResult { get; set; } =
            new Dictionary<string, Dictionary<string, Tuple<List<double>, List<double>>>>();
    }
}

namespace TigerKinLib.Entities.mEntity.mCtrlPoint
{
    /// <summary>The control points of an analysis as joints of the model.</summary>
    internal static class CtrlPoints
    {
        /// <summary>The joint at each point: the one already there, or a new one.</summary>
        internal static List<string> Joints(SAP2000v1.cSapModel model, List<TPoint3d> points) => points.Select(p =>
        {
            string name = null;
            model.PointObj.AddCartesian(p.X, p.Y, p.Z, ref name);
            return name;
        }).ToList();
    }
}

namespace TigerKinLib.CSI.mSpSlabComfort.Loads
{
    /// <summary>The definitions a walking-load comfort analysis makes in a SAP2000 model.</summary>
    internal static class WalkLoadDefinition
    {
        /// <summary>The default mass source "FlrComfort": dead and live patterns times their factors.</summary>
        internal static void MassSource(SAP2000v1.cSapModel model, string dead, string live, double deadSF, double liveSF)
        {
            var patterns = new[] { dead, live };
            var factors = new[] { deadSF, liveSF };
            model.SourceMass.SetMassSource("FlrComfort", false, false, true, true, 2, ref patterns, ref factors);
        }

        internal static void Function(SAP2000v1.cSapModel model, string name, List<double> times, List<double> values)
        {
            var t = times.ToArray();
            var v = values.ToArray();
            model.Func.FuncTH.SetUser(name, t.Length, ref t, ref v);
        }

        /// <summary>A load pattern of one unit force downward (-Z) at the joint.</summary>
        internal static void UnitLoad(SAP2000v1.cSapModel model, string pattern, string joint)
        {
            model.LoadPatterns.Add(pattern, default(SAP2000v1.eLoadPatternType), 0, false);
            var force = new double[] { 0, 0, -1, 0, 0, 0 };
            model.PointObj.SetLoadForce(joint, pattern, ref force, true);
        }

        /// <summary>A linear modal time-history case of the pattern moved by the function.</summary>
        internal static void HistoryCase(SAP2000v1.cSapModel model, string name, string pattern, string function, int steps, double dt, double damping)
        {
            var h = model.LoadCases.ModHistLinear;
            h.SetCase(name);
            string[] type = { "Load" }, load = { pattern }, func = { function };
            double[] sf = { 1 }, tf = { 1 }, at = { 0 };
            h.SetLoads(name, 1, ref type, ref load, ref func, ref sf, ref tf, ref at);
            h.SetTimeStep(name, steps, dt);
            h.SetDampConstant(name, damping);
        }

        /// <summary>Each joint's vertical acceleration (U3) in time under each case.</summary>
        internal static Dictionary<string, Dictionary<string, Tuple<List<double>, List<double>>>> Accelerations(
            SAP2000v1.cSapModel model, List<string> joints, List<string> cases)
        {
            var result = new Dictionary<string, Dictionary<string, Tuple<List<double>, List<double>>>>();
            foreach (var joint in joints.Distinct())
            {
                var byCase = result[joint] = new Dictionary<string, Tuple<List<double>, List<double>>>();
                foreach (var name in cases)
                {
                    model.Results.Setup.DeselectAllCasesAndCombosForOutput();
                    model.Results.Setup.SetCaseSelectedForOutput(name);
                    int n = 0;
                    string[] obj = null, elm = null, loadCase = null, stepType = null;
                    double[] step = null, u1 = null, u2 = null, u3 = null, r1 = null, r2 = null, r3 = null;
                    model.Results.JointAcc(joint, SAP2000v1.eItemTypeElm.ObjectElm, ref n, ref obj, ref elm, ref loadCase, ref stepType,
                                           ref step, ref u1, ref u2, ref u3, ref r1, ref r2, ref r3);
                    byCase[name] = Tuple.Create((step ?? new double[0]).ToList(), (u3 ?? new double[0]).ToList());
                }
            }
            return result;
        }
    }
}

// Namespaces the plug-in imports that hold none of the types it uses.
namespace TigerKinLib.TgkEntity.Element.Area { internal static class NamespaceMarker { } }
namespace TigerKinLib.SectionDesign { internal static class NamespaceMarker { } }
namespace TigerKinLib.CSI.mSectionDesign { internal static class NamespaceMarker { } }
namespace TigerKinLib.Entities.mEntity.mSection { internal static class NamespaceMarker { } }
