/*
 * Steel design: the combinations checked for strength (Comp_05_AnalyzeDesign.SAPSetComboStrength).
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using System.Collections.Generic;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// Component for steel design strength combinations. It reads a model, combination names and a
    /// flag, and calls Comp_05_AnalyzeDesign.SAPSetComboStrength. It outputs the combination list
    /// after the call and the returned object. Its inputs and outputs mirror SAPSetComboDeflection.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_SAPSetComboStrength : GH_Component
    {
        /// <summary>
        /// Resource key prefix for this component only. Both "combos" parameters take their texts
        /// from it.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_SAPSetComboStrength";

        public Component_SAPSetComboStrength()
            : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.IxvirenSAP"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        /// <summary>
        /// GUID that ties saved definitions to this component; it must not match the deflection
        /// variant's GUID.
        /// </summary>
        public override Guid ComponentGuid => new Guid("9e4b2a61-d3c8-4f17-a5e9-0b6d7c2f8a13");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_SAPSetComboStrength.png");

        /// <summary>
        /// Tertiary exposure, the same panel section as the deflection variant.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.tertiary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Name"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Description"), GH_ParamAccess.item);
            var param1 = new Param_String();
            // Uses list access, so all names arrive together in one solve.
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.combos.Name"), ArchiToolkitResources.Get($"{ResourceKey}.combos.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.combos.Description"), GH_ParamAccess.list);
            var param2 = new Param_Boolean();
            // runIt is false by default when nothing is wired to it.
            param2.SetPersistentData(false);
            pManager.AddParameter(param2, ArchiToolkitResources.Get($"{ResourceKey}.runIt.Name"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // Output 0 carries combos as it stands after the ref call.
            var param0 = new Param_String();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.combos.Name"), ArchiToolkitResources.Get($"{ResourceKey}.combos.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.combos.Description"), GH_ParamAccess.list);
            var param1 = new Param_GenericObject();
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // The model is kept in its Io<object> wrapper.
            Io<object> sapmodel = ActiveObjectHelper.GetDataItem<object>(DA, 0);
            // Cast to List<string> so the list can be passed by ref.
            List<string> combos = (List<string>)ActiveObjectHelper.GetDataList<string>(DA, 1);
            bool runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 2);
            // The ref argument lets SAPSetComboStrength rewrite the list. Output 0 then shows the
            // new contents, not the original input.
            object result = Comp_05_AnalyzeDesign.SAPSetComboStrength(sapmodel, ref combos, runIt);
            // Set after the call so it carries the list as the method left it.
            ActiveObjectHelper.SetDataList(DA, 0, combos);
            // The returned object is placed on output 1.
            ActiveObjectHelper.SetDataItem(DA, 1, result);
        }

        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        /// <summary>
        /// Only the base class state is written.
        /// </summary>
        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
