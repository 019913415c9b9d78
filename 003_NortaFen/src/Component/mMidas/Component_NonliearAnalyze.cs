/*
 * Runs a nonlinear analysis through Comp_05_Model.NonliearAnalyze as a Grasshopper task-capable
 * component. Inputs are registered in a fixed order. ComputeFromInputs reads them back by index
 * and passes them to Compute, which awaits the analysis on a worker thread and wraps the resulting
 * key in a TaskResult. SolveInstance either queues that task during pre-solve or, in the later
 * pass, collects its result and writes the key to the single output.
 */
using System;
using System.Drawing;
using System.Threading.Tasks;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using TigerKinLib.MIDAS.API;
using TigerKinLib.MIDAS.API.Analysis;

namespace NortaFen.Component.mMidas
{
    public sealed class Component_NonliearAnalyze : GH_TaskCapableComponent<Component_NonliearAnalyze.TaskResult>
    {
        private const string ResourceKey = "NortaFen.Component.mMidas.Component_NonliearAnalyze";

        public Component_NonliearAnalyze()
            : base(Res("Component.Name"),
                  Res("Component.Nickname"),
                  Res("Component.Description"),
                  ArchiToolkitResources.Get("Category.IxvirenMIDAS"),
                  ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        public override Guid ComponentGuid => new Guid("3ee78962-9fbf-4f25-11d4-de62e709764c");

        protected override Bitmap Icon =>
            ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mMidas.Component_NonliearAnalyze.png");

        public override GH_Exposure Exposure => GH_Exposure.primary;

        /// <summary>
        /// Builds the lookup key by prefixing ResourceKey, so Res("Component.Name") looks up
        /// "NortaFen.Component.mMidas.Component_NonliearAnalyze.Component.Name".
        /// </summary>
        private static string Res(string name) => ArchiToolkitResources.Get(ResourceKey + "." + name);

        /// <summary>
        /// Every input uses item access, and its texts come from the resource entries
        /// "&lt;name&gt;.Name", "&lt;name&gt;.Nickname" and "&lt;name&gt;.Description".
        /// </summary>
        private static void AddInput(GH_InputParamManager pManager, IGH_Param param, string name) =>
            pManager.AddParameter(param, Res(name + ".Name"), Res(name + ".Nickname"), Res(name + ".Description"), GH_ParamAccess.item);

        /// <summary>
        /// Registration order fixes the indices 0 to 8 that ComputeFromInputs reads, so any added
        /// or reordered input must be mirrored there.
        /// </summary>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var runitParam = new Param_Boolean();
            runitParam.SetPersistentData(Comp_05_Model.runit);
            AddInput(pManager, runitParam, "runit");

            AddInput(pManager, new Param_GenericObject(), "key");

            // The named values offer the integer codes 0, 1 and 2 as a menu, and the chosen
            // integer is later read at index 2 as mds_NLCT.NonlinearType.
            var nonlinearTypeParam = new Param_Integer();
            nonlinearTypeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.MIDAS.API.Analysis.mds_NLCT.NonlinearType.GEOM"), 0);
            nonlinearTypeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.MIDAS.API.Analysis.mds_NLCT.NonlinearType.MATL"), 1);
            nonlinearTypeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.MIDAS.API.Analysis.mds_NLCT.NonlinearType.GEOMMATL"), 2);
            AddInput(pManager, nonlinearTypeParam, "nonlinearType");

            // Same scheme as the nonlinear type: codes 0 to 2 are read at index 3 as
            // mds_NLCT.IterationMethod.
            var iterationMethodParam = new Param_Integer();
            iterationMethodParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.MIDAS.API.Analysis.mds_NLCT.IterationMethod.NEWTOWN"), 0);
            iterationMethodParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.MIDAS.API.Analysis.mds_NLCT.IterationMethod.ARC"), 1);
            iterationMethodParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.MIDAS.API.Analysis.mds_NLCT.IterationMethod.DISP"), 2);
            AddInput(pManager, iterationMethodParam, "iterationMethod");

            // The three norms are optional, so the component still solves when they are left
            // unconnected.
            AddInput(pManager, new Param_Number { Optional = true }, "energynorm");
            AddInput(pManager, new Param_Number { Optional = true }, "displnorm");
            AddInput(pManager, new Param_Number { Optional = true }, "forcenorm");

            // Without a connected value the analysis runs with 1 step and at most 30 iterations.
            var numStepParam = new Param_Integer();
            numStepParam.SetPersistentData(1);
            AddInput(pManager, numStepParam, "numStep");

            var maxIterParam = new Param_Integer();
            maxIterParam.SetPersistentData(30);
            AddInput(pManager, maxIterParam, "maxIter");
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // The output reuses the key resource texts, so it shows the same label as the key
            // input it passes on.
            pManager.AddParameter(new Param_GenericObject(), Res("key.Name"), Res("key.Nickname"), Res("key.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // In the pre-solve pass only the task is queued and nothing is written, because
            // results are collected in the following pass.
            if (InPreSolve)
            {
                TaskList.Add(ComputeFromInputs(DA));
                return;
            }

            // When no stored task result exists, the work is computed here and blocked on with
            // .Result, so the output is still set.
            if (!GetSolveResults(DA, out var result))
            {
                result = ComputeFromInputs(DA).Result;
            }
            ActiveObjectHelper.SetDataItem<MRequest>(DA, 0, result.key);
        }

        private Task<TaskResult> ComputeFromInputs(IGH_DataAccess DA) => Compute(
            ActiveObjectHelper.GetDataItem<bool>(DA, 0),
            ActiveObjectHelper.GetDataItem<MRequest>(DA, 1),
            ActiveObjectHelper.GetDataItem<mds_NLCT.NonlinearType>(DA, 2),
            ActiveObjectHelper.GetDataItem<mds_NLCT.IterationMethod>(DA, 3),
            ActiveObjectHelper.GetDataItem<double>(DA, 4),
            ActiveObjectHelper.GetDataItem<double>(DA, 5),
            ActiveObjectHelper.GetDataItem<double>(DA, 6),
            ActiveObjectHelper.GetDataItem<int>(DA, 7),
            ActiveObjectHelper.GetDataItem<int>(DA, 8));

        /// <summary>
        /// The key parameter is a local copy passed by ref to NonliearAnalyze, and whatever it
        /// holds after the await becomes the result. Passing CancelToken to Task.Run means a task
        /// that is cancelled before it starts never runs the analysis.
        /// </summary>
        private Task<TaskResult> Compute(
            bool runit,
            MRequest key,
            TigerKinLib.MIDAS.API.Analysis.mds_NLCT.NonlinearType nonlinearType,
            TigerKinLib.MIDAS.API.Analysis.mds_NLCT.IterationMethod iterationMethod,
            double energynorm,
            double displnorm,
            double forcenorm,
            int numStep,
            int maxIter) => Task.Run(async () =>
            {
                await Comp_05_Model.NonliearAnalyze(runit, ref key,
                nonlinearType, iterationMethod, energynorm,
                displnorm, forcenorm, numStep, maxIter);
                return new TaskResult(key);
            }, CancelToken);

        /// <summary>
        /// Carries only the request key, which is the component's one output.
        /// </summary>
        public readonly record struct TaskResult(MRequest key);
    }
}
