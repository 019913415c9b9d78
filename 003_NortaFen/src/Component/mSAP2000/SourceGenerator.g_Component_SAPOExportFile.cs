/*
 * Saves the connected SAP2000 model to a file (Comp_00_General.SAPOExportFile).
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using System.Collections.Generic;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// Component that reads a model, a file path and a flag and calls
    /// Comp_00_General.SAPOExportFile. It outputs the path as the call leaves it, together with the
    /// object the call returns.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_SAPOExportFile : GH_Component
    {
        /// <summary>
        /// Root of every resource key this component looks up. The output "file" parameter reuses
        /// the input's keys, so both show the same label.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_SAPOExportFile";

        public Component_SAPOExportFile()
            : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.IxvirenSAP"), ArchiToolkitResources.Get("Subcategory.00.Ixviren"))
        {
        }

        /// <summary>
        /// This GUID is the component's identity in saved definitions and must not change.
        /// </summary>
        public override Guid ComponentGuid => new Guid("c47e1b90-5a2d-4f63-8e71-0b9d3a6c2e48");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_SAPOExportFile.png");

        public override GH_Exposure Exposure => GH_Exposure.primary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // Generic object input. Its value is forwarded as Io<object> without a cast, so any
            // check of the model type happens inside SAPOExportFile.
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Name"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Description"), GH_ParamAccess.item);
            var param1 = new Param_String();
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.file.Name"), ArchiToolkitResources.Get($"{ResourceKey}.file.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.file.Description"), GH_ParamAccess.item);
            var param2 = new Param_Boolean();
            // The flag defaults to false when no wire is connected.
            param2.SetPersistentData(false);
            pManager.AddParameter(param2, ArchiToolkitResources.Get($"{ResourceKey}.runit.Name"), ArchiToolkitResources.Get($"{ResourceKey}.runit.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.runit.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // Output 0 is a separate parameter from input 1 even though both use the "file" keys.
            // It carries the path after the call.
            var param0 = new Param_String();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.file.Name"), ArchiToolkitResources.Get($"{ResourceKey}.file.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.file.Description"), GH_ParamAccess.item);
            var param1 = new Param_GenericObject();
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // The model stays wrapped in Io<object>, unlike the path and flag, which are cast to
            // their value types.
            Io<object> sapmodel = ActiveObjectHelper.GetDataItem<object>(DA, 0);
            string file = (string)ActiveObjectHelper.GetDataItem<string>(DA, 1);
            bool runit = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 2);
            // file is passed by ref, so SAPOExportFile can replace the path. Output 0 therefore
            // receives the value after the call, not necessarily the text the user entered.
            object result = Comp_00_General.SAPOExportFile(sapmodel, ref file, runit);
            ActiveObjectHelper.SetDataItem(DA, 0, file);
            // The returned object goes to a generic output unchanged; its contents are set by
            // SAPOExportFile.
            ActiveObjectHelper.SetDataItem(DA, 1, result);
        }

        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
