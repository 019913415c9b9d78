/*
 * A Grasshopper component with one boolean input and one boolean output. On each solve it reads
 * the run flag and hands it, together with the component itself, to Comp_05_IO.RunYJKAnalyze. It
 * then writes the returned value to the single output. Its display name, nickname, description and
 * icon all come from ArchiToolkitResources under one key prefix, and saving or loading the
 * component stores nothing beyond what the base class stores.
 */
using System;
using System.Drawing;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using NortaFen.Component.IxvirenYJK;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.Component.TigerkinYJK
{
    /// <summary>
    ///     YJK分析
    /// </summary>
    public sealed class Component_RunYJKAnalyze : GH_Component
    {
        /// <summary>
        /// Prefix for every resource lookup in this class: the component texts, the parameter texts
        /// and the icon path. Renaming it without renaming the resources leaves those lookups
        /// unmatched.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.TigerkinYJK.Component_RunYJKAnalyze";

        public Component_RunYJKAnalyze() : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
            ArchiToolkitResources.Get("Category.TigerkinYJK"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        public override Guid ComponentGuid
        {
            // The identity Grasshopper uses to restore this component from saved definitions, so
            // it must stay the same across builds.
            get => new Guid("a10a672d-61a2-4d62-bed9-b21fb82f4d53");
        }

        protected override Bitmap Icon
        {
            get => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");
        }

        public override GH_Exposure Exposure
        {
            get => GH_Exposure.primary;
        }

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // 参数RunIt
            var runIt = new Param_Boolean();
            // The input's default value is copied from the shared Comp_05_IO.runFlag when the
            // parameter is created. It is the same default the isolator component uses.
            runIt.SetPersistentData(Comp_05_IO.runFlag);
            pManager.AddParameter(runIt, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // 参数Result
            var result = new Param_Boolean();
            pManager.AddParameter(result, ArchiToolkitResources.Get(ResourceKey + ".result.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // 输入
            var runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);

            // 方法
            var result = Comp_05_IO.RunYJKAnalyze(this, runIt);

            // 输出
            ActiveObjectHelper.SetDataItem(DA, 0, result);
        }

        /// <summary>
        /// Read and Write only delegate to the base class, so no extra state is persisted.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader)
        {
            return base.Read(reader);
        }

        public override bool Write(GH_IO.Serialization.GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }
}
