/*
 * ETABS story drifts of a load case or combination (Comp_06_Result.GetSotryDrift).
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using System.Collections.Generic;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// Grasshopper component for ETABS story drift results. Each solve reads a model, a load name
    /// and a flag, makes one call to Comp_06_Result.GetSotryDrift, and copies its ten out-lists to
    /// the ten outputs. DebuggerNonUserCode makes the debugger step over these members by default,
    /// so stepping from here does not stop inside them.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_GetSotryDrift : GH_Component
    {
        /// <summary>
        /// Prefix for every per-component resource lookup. Each name, nickname and description is
        /// fetched as this key plus a suffix such as ".sapmodel.Name", so renaming the string cuts
        /// the component off from all its texts. The category and subcategory keys in the
        /// constructor do not use it.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_GetSotryDrift";

        /// <summary>
        /// Passes the five strings GH_Component expects, in order: name, nickname, description,
        /// category and subcategory. The subcategory key files the component under the results
        /// group of the shared IxvirenSAP tab.
        /// </summary>
        public Component_GetSotryDrift()
            : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.IxvirenSAP"), ArchiToolkitResources.Get("Subcategory.06.结果 Result"))
        {
        }

        /// <summary>
        /// Grasshopper identifies the component in saved definitions by this GUID. Changing it
        /// leaves existing documents with a missing component.
        /// </summary>
        public override Guid ComponentGuid => new Guid("d62b9f40-8c3e-4a71-95d8-2e7f1b4a0c86");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_GetSotryDrift.png");

        /// <summary>
        /// Tertiary puts the component in the third section of its subcategory panel.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.tertiary;

        /// <summary>
        /// Registration order fixes the input indices 0, 1 and 2 that SolveInstance reads.
        /// Inserting or reordering a parameter here without changing those indices shifts every
        /// value it receives.
        /// </summary>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // A generic object parameter, because the model has no dedicated Grasshopper parameter
            // type. The value is converted to ETABSv1.cSapModel only in SolveInstance.
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Name"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Description"), GH_ParamAccess.item);
            var param1 = new Param_String();
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.loadName.Name"), ArchiToolkitResources.Get($"{ResourceKey}.loadName.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.loadName.Description"), GH_ParamAccess.item);
            var param2 = new Param_Boolean();
            // With no wire connected, the flag reads false, and that is the value GetSotryDrift
            // receives until the user sets it.
            param2.SetPersistentData(false);
            pManager.AddParameter(param2, ArchiToolkitResources.Get($"{ResourceKey}.runIt.Name"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Description"), GH_ParamAccess.item);
        }

        /// <summary>
        /// Ten list outputs, indices 0 to 9, in the same order as the out arguments of
        /// GetSotryDrift. Adding a result column means changing both places together.
        /// </summary>
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var param0 = new Param_String();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.stories.Name"), ArchiToolkitResources.Get($"{ResourceKey}.stories.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.stories.Description"), GH_ParamAccess.list);
            var param1 = new Param_String();
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.loadcase.Name"), ArchiToolkitResources.Get($"{ResourceKey}.loadcase.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.loadcase.Description"), GH_ParamAccess.list);
            var param2 = new Param_String();
            pManager.AddParameter(param2, ArchiToolkitResources.Get($"{ResourceKey}.stepType.Name"), ArchiToolkitResources.Get($"{ResourceKey}.stepType.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.stepType.Description"), GH_ParamAccess.list);
            // stepNum, drift, x, y and z are number outputs and the rest are text. The types match
            // the out variables they are filled from.
            var param3 = new Param_Number();
            pManager.AddParameter(param3, ArchiToolkitResources.Get($"{ResourceKey}.stepNum.Name"), ArchiToolkitResources.Get($"{ResourceKey}.stepNum.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.stepNum.Description"), GH_ParamAccess.list);
            var param4 = new Param_String();
            pManager.AddParameter(param4, ArchiToolkitResources.Get($"{ResourceKey}.direction.Name"), ArchiToolkitResources.Get($"{ResourceKey}.direction.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.direction.Description"), GH_ParamAccess.list);
            var param5 = new Param_Number();
            pManager.AddParameter(param5, ArchiToolkitResources.Get($"{ResourceKey}.drift.Name"), ArchiToolkitResources.Get($"{ResourceKey}.drift.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.drift.Description"), GH_ParamAccess.list);
            var param6 = new Param_String();
            pManager.AddParameter(param6, ArchiToolkitResources.Get($"{ResourceKey}.labels.Name"), ArchiToolkitResources.Get($"{ResourceKey}.labels.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.labels.Description"), GH_ParamAccess.list);
            var param7 = new Param_Number();
            pManager.AddParameter(param7, ArchiToolkitResources.Get($"{ResourceKey}.x.Name"), ArchiToolkitResources.Get($"{ResourceKey}.x.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.x.Description"), GH_ParamAccess.list);
            var param8 = new Param_Number();
            pManager.AddParameter(param8, ArchiToolkitResources.Get($"{ResourceKey}.y.Name"), ArchiToolkitResources.Get($"{ResourceKey}.y.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.y.Description"), GH_ParamAccess.list);
            var param9 = new Param_Number();
            pManager.AddParameter(param9, ArchiToolkitResources.Get($"{ResourceKey}.z.Name"), ArchiToolkitResources.Get($"{ResourceKey}.z.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.z.Description"), GH_ParamAccess.list);
        }

        /// <summary>
        /// Reads three single items and runs the query once per solve. It then writes each out-list
        /// to the output with the same position.
        /// </summary>
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // The Io<T> wrapper returned by GetDataItem is cast to the ETABS model type here. The
            // other components in this group instead pass it on unconverted as Io<object>.
            var sapmodel = (ETABSv1.cSapModel)ActiveObjectHelper.GetDataItem<ETABSv1.cSapModel>(DA, 0);
            string loadName = (string)ActiveObjectHelper.GetDataItem<string>(DA, 1);
            bool runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 2);
            // All ten results come back through out variables, so this single call fills every
            // output. The variable types are inferred from GetSotryDrift's signature.
            Comp_06_Result.GetSotryDrift(sapmodel, loadName, runIt, out var stories, out var loadcase, out var stepType, out var stepNum,
                out var direction, out var drift, out var labels, out var x, out var y, out var z);
            // Output indices 0 to 9 follow the registration order in RegisterOutputParams. A
            // mismatch would put one column's data on another's output.
            ActiveObjectHelper.SetDataList(DA, 0, stories);
            ActiveObjectHelper.SetDataList(DA, 1, loadcase);
            ActiveObjectHelper.SetDataList(DA, 2, stepType);
            ActiveObjectHelper.SetDataList(DA, 3, stepNum);
            ActiveObjectHelper.SetDataList(DA, 4, direction);
            ActiveObjectHelper.SetDataList(DA, 5, drift);
            ActiveObjectHelper.SetDataList(DA, 6, labels);
            ActiveObjectHelper.SetDataList(DA, 7, x);
            ActiveObjectHelper.SetDataList(DA, 8, y);
            ActiveObjectHelper.SetDataList(DA, 9, z);
        }

        /// <summary>
        /// Read and Write only call the base class, so nothing beyond Grasshopper's standard
        /// component state is saved with the document.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
