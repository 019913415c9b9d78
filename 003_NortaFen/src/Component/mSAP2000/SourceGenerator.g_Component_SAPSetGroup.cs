/*
 * Steel design: the groups designed (Comp_05_AnalyzeDesign.SAPSetGroup).
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using System.Collections.Generic;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// Component for choosing the groups used in steel design. It reads a model, an optional list
    /// of groups and a flag, passes them to Comp_05_AnalyzeDesign.SAPSetGroup, and outputs the
    /// single object it returns.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_SAPSetGroup : GH_Component
    {
        /// <summary>
        /// Prefix for this component's name, nickname, description and parameter texts.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_SAPSetGroup";

        public Component_SAPSetGroup()
            : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.IxvirenSAP"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        /// <summary>
        /// Saved definitions find this component through the GUID.
        /// </summary>
        public override Guid ComponentGuid => new Guid("b5d70e3a-1f48-4c92-8e6b-a3c9f2d05e71");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_SAPSetGroup.png");

        /// <summary>
        /// Tertiary exposure, in the same section as the combination components.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.tertiary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Name"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Description"), GH_ParamAccess.item);
            // A generic object parameter is used because the groups are tgkGroup objects with no
            // dedicated Grasshopper parameter type.
            var param1 = new Param_GenericObject();
            // Optional, so leaving the input unconnected raises no missing-input warning, and the
            // solve still calls SAPSetGroup.
            param1.Optional = true;
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.group.Name"), ArchiToolkitResources.Get($"{ResourceKey}.group.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.group.Description"), GH_ParamAccess.list);
            var param2 = new Param_Boolean();
            // runIt defaults to false.
            param2.SetPersistentData(false);
            pManager.AddParameter(param2, ArchiToolkitResources.Get($"{ResourceKey}.runIt.Name"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // The only output is the result object; the group list is not echoed back.
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // The model is forwarded as Io<object> without conversion.
            Io<object> sapmodel = ActiveObjectHelper.GetDataItem<object>(DA, 0);
            // The list is cast to List<tgkGroup>, the type SAPSetGroup takes. The input is
            // optional, so what arrives when it is empty depends on GetDataList.
            var group = (List<TigerKinLib.TgkEntity.Define.Group.tgkGroup>)ActiveObjectHelper.GetDataList<TigerKinLib.TgkEntity.Define.Group.tgkGroup>(DA, 1);
            bool runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 2);
            // group is passed by value, unlike combos in the combination components, so there is
            // no list to write back.
            object result = Comp_05_AnalyzeDesign.SAPSetGroup(sapmodel, group, runIt);
            ActiveObjectHelper.SetDataItem(DA, 0, result);
        }

        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        /// <summary>
        /// Write adds nothing to the saved state.
        /// </summary>
        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
