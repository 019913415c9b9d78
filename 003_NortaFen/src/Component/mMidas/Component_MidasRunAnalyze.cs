/*
 * Runs an analysis request through Comp_05_Model.MidasRunAnalyze for an incoming MRequest key on a
 * background task, then outputs that key for later components. During the pre-solve pass
 * SolveInstance reads the run flag and key and queues a Compute task. On the next pass it collects
 * that task's TaskResult. If no result is available, it runs Compute and blocks until it finishes,
 * so the output is set either way.
 */
#pragma warning disable CS1591
using System;
using System.Drawing;
using System.Threading.Tasks;
using ArchiToolkit.Grasshopper;
using GH_IO.Serialization;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using TigerKinLib.MIDAS.API;

namespace NortaFen.Component.mMidas
{
    public sealed class Component_MidasRunAnalyze : GH_TaskCapableComponent<Component_MidasRunAnalyze.TaskResult>
    {
        /// <summary>
        /// Holds the key after the analysis call, because MidasRunAnalyze takes it by ref and may
        /// hand back a different MRequest.
        /// </summary>
        public readonly record struct TaskResult(MRequest key);

        /// <summary>
        /// Prefix for every localized string lookup below, so the name, nickname and description
        /// keys all share it.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mMidas.Component_MidasRunAnalyze";

        public Component_MidasRunAnalyze()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.TigerkinMIDAS"),
                   ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        /// <summary>
        /// Saved definitions find this component by this GUID, so changing it stops existing files
        /// from loading it.
        /// </summary>
        public override Guid ComponentGuid => new Guid("3ee78962-9fbf-4f25-89d4-de62e709764c");

        protected override Bitmap Icon =>
            ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mMidas.Component_MidasRunAnalyze.png");

        public override GH_Exposure Exposure => GH_Exposure.secondary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            Param_Boolean runitParam = new Param_Boolean();
            // Comp_05_Model.runit becomes the stored default, used when nothing is wired into the
            // run input.
            runitParam.SetPersistentData(Comp_05_Model.runit);
            pManager.AddParameter(runitParam,
                ArchiToolkitResources.Get(ResourceKey + ".runit.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".runit.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".runit.Description"),
                GH_ParamAccess.item);

            Param_GenericObject keyParam = new Param_GenericObject();
            pManager.AddParameter(keyParam,
                ArchiToolkitResources.Get(ResourceKey + ".key.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".key.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".key.Description"),
                GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            Param_GenericObject keyParam = new Param_GenericObject();
            pManager.AddParameter(keyParam,
                ArchiToolkitResources.Get(ResourceKey + ".key.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".key.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".key.Description"),
                GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // In the pre-solve pass only the task is queued and no output is written; results are
            // collected on the following pass.
            if (InPreSolve)
            {
                bool runit = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
                MRequest key = (MRequest)ActiveObjectHelper.GetDataItem<MRequest>(DA, 1);
                TaskList.Add(Compute(runit, key));
                return;
            }
            // No queued result was found, so the same work runs here instead.
            if (!GetSolveResults(DA, out TaskResult r))
            {
                bool runit = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
                MRequest key = (MRequest)ActiveObjectHelper.GetDataItem<MRequest>(DA, 1);
                // Waiting on Result blocks the solver thread until the analysis call completes.
                r = Compute(runit, key).Result;
            }

            // Output index 0 is the only output, the key, which may have been updated by the
            // analysis call.
            ActiveObjectHelper.SetDataItem<MRequest>(DA, 0, r.key);
        }

        /// <summary>
        /// Adds nothing to the saved data, so Read and Write only persist what the base class
        /// stores.
        /// </summary>
        public override bool Read(GH_IReader reader)
        {
            return base.Read(reader);
        }

        public override bool Write(GH_IWriter writer)
        {
            return base.Write(writer);
        }

        /// <summary>
        /// Runs on the thread pool with CancelToken, so a task that has not yet started can be
        /// cancelled.
        /// </summary>
        private Task<TaskResult> Compute(bool runit, MRequest key)
            => Task.Run(async () =>
            {
                await Comp_05_Model.MidasRunAnalyze(runit, ref key);
                return new TaskResult(key);
            }, CancelToken);
    }
}
#pragma warning restore CS1591
