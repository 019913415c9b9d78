/*
 * The groups an object of a SAP2000 model belongs to (Comp_04_Attribute.GetGroupAssign).
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using System.Collections.Generic;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// Grasshopper component that passes a model object, an element kind number, an element label
    /// and a run flag to Comp_04_Attribute.GetGroupAssign. It outputs the group names that the call
    /// hands back through an out list, together with the call's return value.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_GetGroupAssign : GH_Component
    {
        /// <summary>
        /// Every parameter's name, nickname and description is looked up under this prefix plus the
        /// parameter name, so resource entries must use the names exactly as spelled here,
        /// "elementTpye" included.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_GetGroupAssign";

        public Component_GetGroupAssign()
            : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.TigerkinSAP"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }

        /// <summary>
        /// Grasshopper saves this GUID in definitions to find the component type again, so changing
        /// it makes existing files lose this component.
        /// </summary>
        public override Guid ComponentGuid => new Guid("e81c4a6b-97d0-4e25-b3f8-4a06c5d1e9b7");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_GetGroupAssign.png");

        public override GH_Exposure Exposure => GH_Exposure.secondary;

        /// <summary>
        /// SolveInstance reads inputs 0 to 3 by index in this order. sapmodel is a generic-object
        /// parameter, so Grasshopper accepts any value on it when wiring.
        /// </summary>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Name"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Description"), GH_ParamAccess.item);
            var param1 = new Param_Integer();
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.elementTpye.Name"), ArchiToolkitResources.Get($"{ResourceKey}.elementTpye.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.elementTpye.Description"), GH_ParamAccess.item);
            var param2 = new Param_String();
            pManager.AddParameter(param2, ArchiToolkitResources.Get($"{ResourceKey}.elemLabel.Name"), ArchiToolkitResources.Get($"{ResourceKey}.elemLabel.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.elemLabel.Description"), GH_ParamAccess.item);
            // runit is the only input here with persistent data, so it reads false whenever
            // nothing is connected to it.
            var param3 = new Param_Boolean();
            param3.SetPersistentData(false);
            pManager.AddParameter(param3, ArchiToolkitResources.Get($"{ResourceKey}.runit.Name"), ArchiToolkitResources.Get($"{ResourceKey}.runit.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.runit.Description"), GH_ParamAccess.item);
        }

        /// <summary>
        /// names is a list output at index 0 and result a single item at index 1. SolveInstance
        /// writes them back at those same indexes.
        /// </summary>
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var param0 = new Param_String();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.names.Name"), ArchiToolkitResources.Get($"{ResourceKey}.names.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.names.Description"), GH_ParamAccess.list);
            var param1 = new Param_GenericObject();
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            Io<object> sapmodel = ActiveObjectHelper.GetDataItem<object>(DA, 0);
            int elementTpye = (int)ActiveObjectHelper.GetDataItem<int>(DA, 1);
            string elemLabel = (string)ActiveObjectHelper.GetDataItem<string>(DA, 2);
            bool runit = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 3);
            // GetGroupAssign fills names as an out argument. runit is passed after it, which
            // follows that method's parameter order rather than the order in which the inputs were
            // registered.
            object result = Comp_04_Attribute.GetGroupAssign(sapmodel, elementTpye, elemLabel, out List<string> names, runit);
            ActiveObjectHelper.SetDataList(DA, 0, names);
            ActiveObjectHelper.SetDataItem(DA, 1, result);
        }

        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
