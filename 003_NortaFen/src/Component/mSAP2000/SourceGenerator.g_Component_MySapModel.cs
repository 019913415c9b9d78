/*
 * The running SAP2000 or ETABS model (MySapModel): runTime 0 gives SAP2000, any other ETABS.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using System.Collections.Generic;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// Component with one integer input and one generic output. Each solve builds a new MySapModel
    /// for the chosen run time and outputs its Model property, which other components take in as
    /// their sapmodel input.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_MySapModel : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_MySapModel";

        /// <summary>
        /// The "Subcategory.00.Ixviren" key places it in the same panel as SAPOpenfile and
        /// SAPOExportFile.
        /// </summary>
        public Component_MySapModel()
            : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.IxvirenSAP"), ArchiToolkitResources.Get("Subcategory.00.Ixviren"))
        {
        }

        /// <summary>
        /// Saved definitions refer to the component by this GUID, so it must stay fixed.
        /// </summary>
        public override Guid ComponentGuid => new Guid("8b0d3c52-6f1e-4a37-9c2b-5d84e1a7f0c6");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_MySapModel.png");

        /// <summary>
        /// Primary exposure puts it in the first section of its panel.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.primary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // Named values let the user pick a program by name on the input. The SAP2000 entry
            // maps to 0 and the ETABS entry to 1.
            var param0 = new Param_Integer();
            param0.AddNamedValue(ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_MySapModel.runTime.SAP2000"), 0);
            param0.AddNamedValue(ArchiToolkitResources.Get("NortaFen.Component.mSAP2000.Component_MySapModel.runTime.ETABS"), 1);
            // Persistent data of 0 makes the SAP2000 entry the default when nothing is wired in.
            param0.SetPersistentData(0);
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.runTime.Name"), ArchiToolkitResources.Get($"{ResourceKey}.runTime.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.runTime.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.model.Name"), ArchiToolkitResources.Get($"{ResourceKey}.model.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.model.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            int runTime = (int)ActiveObjectHelper.GetDataItem<int>(DA, 0);
            // RunTime is set in the object initializer, so it is in place before Model is read on
            // the next line. A new MySapModel is created on every solve; no instance is kept
            // between solves.
            var model = new MySapModel { RunTime = runTime };
            // Model goes to a generic object output because its type has no dedicated Grasshopper
            // parameter.
            ActiveObjectHelper.SetDataItem(DA, 0, model.Model);
        }

        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
