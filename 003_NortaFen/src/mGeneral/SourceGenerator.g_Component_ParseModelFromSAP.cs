/*
 * A component for Comp_General_05_Assembly.ParseModelFromSAP, in the shape of the generated ones.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.mGeneral
{
    /// <summary>
    /// Grasshopper component that takes a run switch and an s2k file path and outputs the model
    /// assembly built by Comp_General_05_Assembly.ParseModelFromSAP. Each solve is independent of
    /// the last.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_ParseModelFromSAP : GH_Component
    {
        private const string ResourceKey = "NortaFen.mGeneral.Component_ParseModelFromSAP";

        /// <summary>
        /// Arguments go to GH_Component as name, nickname, description, category and subcategory.
        /// The subcategory key matches the MGT parser, so both parsers sit in the same panel.
        /// </summary>
        public Component_ParseModelFromSAP()
            : base(ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromSAP.Component.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromSAP.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromSAP.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }

        /// <summary>
        /// This GUID identifies the component type in saved definitions. If it is edited, files
        /// that hold this component can no longer find it.
        /// </summary>
        public override global::System.Guid ComponentGuid => new global::System.Guid("b6a2e4d1-57c3-4f0e-a8d9-1c3e5f7a9b20");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_ParseModelFromSAP.png");

        /// <summary>
        /// Tertiary: the third group of the subcategory's toolbar panel.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.tertiary;

        /// <summary>
        /// Input 0 is the boolean runIt and input 1 the s2kFile path, both item access.
        /// SolveInstance depends on these indices.
        /// </summary>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Param_Boolean();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromSAP.runIt.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromSAP.runIt.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromSAP.runIt.Description"), GH_ParamAccess.item);
            var param1 = new Param_String();
            pManager.AddParameter(param1, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromSAP.s2kFile.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromSAP.s2kFile.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromSAP.s2kFile.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // A generic output that carries the tgkModelAssembly object to the next component.
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromSAP.result.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromSAP.result.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromSAP.result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Both values are handed to ParseModelFromSAP as read. With item access, a list of
            // paths makes the component solve once per path, one model each.
            bool runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            string s2kFile = (string)ActiveObjectHelper.GetDataItem<string>(DA, 1);
            var result = Comp_General_05_Assembly.ParseModelFromSAP(runIt, s2kFile);
            ActiveObjectHelper.SetDataItem<TigerKinLib.mGrasshopper.tgkModelAssembly>(DA, 0, result);
        }

        /// <summary>
        /// Both overrides only call the base, so nothing extra is written to or read from the file.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
