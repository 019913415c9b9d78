/*
 * Steel design: the frames whose design section differs from their analysis section (Comp_05_AnalyzeDesign.VerifySections).
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using System.Collections.Generic;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// Grasshopper component that passes a SAP model and a run switch to
    /// Comp_05_AnalyzeDesign.VerifySections and publishes its three results. Inputs and outputs are
    /// matched by position, so the order of registration must agree with the indices used in
    /// SolveInstance.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_VerifySections : GH_Component
    {
        /// <summary>
        /// Prefix for every per-component resource lookup below; changing it changes every name,
        /// nickname and description key this component reads.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_VerifySections";

        public Component_VerifySections()
            : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.IxvirenSAP"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        /// <summary>
        /// Kept fixed, so that saved definitions find this component again.
        /// </summary>
        public override Guid ComponentGuid => new Guid("4f1a8c93-7e2d-4b60-b9c5-e08d3a6f2b17");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_VerifySections.png");

        public override GH_Exposure Exposure => GH_Exposure.tertiary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Param_GenericObject();
            // Input 0 takes any object as a single item and is read back by index 0 in
            // SolveInstance.
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Name"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Description"), GH_ParamAccess.item);
            var param1 = new Param_Boolean();
            // With nothing connected, the run input holds false.
            param1.SetPersistentData(false);
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.runIt.Name"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var param0 = new Param_Integer();
            // Outputs are registered in the order num, names, result, and SolveInstance writes to
            // indices 0, 1 and 2 in that same order; names is the only list output.
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.num.Name"), ArchiToolkitResources.Get($"{ResourceKey}.num.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.num.Description"), GH_ParamAccess.item);
            var param1 = new Param_String();
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.names.Name"), ArchiToolkitResources.Get($"{ResourceKey}.names.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.names.Description"), GH_ParamAccess.list);
            var param2 = new Param_GenericObject();
            pManager.AddParameter(param2, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // The model is kept in its Io<object> wrapper and handed to VerifySections unchanged.
            Io<object> sapmodel = ActiveObjectHelper.GetDataItem<object>(DA, 0);
            bool runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 1);
            // runIt is the last argument, after the two out parameters; num and names come back
            // through out, and the return value becomes output 2.
            object result = Comp_05_AnalyzeDesign.VerifySections(sapmodel, out int num, out List<string> names, runIt);
            ActiveObjectHelper.SetDataItem(DA, 0, num);
            ActiveObjectHelper.SetDataList(DA, 1, names);
            ActiveObjectHelper.SetDataItem(DA, 2, result);
        }

        /// <summary>
        /// Read and Write only defer to the base class, so this component saves no state of its
        /// own.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
