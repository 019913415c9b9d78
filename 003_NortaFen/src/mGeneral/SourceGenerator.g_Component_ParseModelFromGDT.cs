/*
 * A component for Comp_General_05_Assembly.ParseModelFromGDT, in the shape of the generated ones.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.mGeneral
{
    /// <summary>
    /// Exposes Comp_General_05_Assembly.ParseModelFromGDT: a Boolean and a string are read from
    /// inputs 0 and 1 and passed straight to the method, and the tgkModelAssembly it returns
    /// becomes the single output. Both inputs are required and have no defaults, so the component
    /// does not solve until each has data. What a false runIt does is decided inside the method,
    /// not here.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_ParseModelFromGDT : GH_Component
    {
        private const string ResourceKey = "NortaFen.mGeneral.Component_ParseModelFromGDT";

        public Component_ParseModelFromGDT()
            : base(ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromGDT.Component.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromGDT.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromGDT.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }

        /// <summary>
        /// Saved definitions refer to this component through this id, so it must remain unchanged.
        /// </summary>
        public override global::System.Guid ComponentGuid => new global::System.Guid("d8c4a6f3-79e5-4b20-8afb-3e5a7b9c1d42");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_ParseModelFromGDT.png");

        /// <summary>
        /// Tertiary exposure puts the component on a row above the frame section components in the
        /// same Element subcategory.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.tertiary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Param_Boolean();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromGDT.runIt.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromGDT.runIt.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromGDT.runIt.Description"), GH_ParamAccess.item);
            // The path is a plain string with item access; a list of paths makes Grasshopper call
            // the parser once per path, each call producing its own assembly.
            var param1 = new Param_String();
            pManager.AddParameter(param1, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromGDT.gdtFile.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromGDT.gdtFile.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromGDT.gdtFile.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromGDT.result.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromGDT.result.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromGDT.result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            bool runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            string gdtFile = (string)ActiveObjectHelper.GetDataItem<string>(DA, 1);
            // The method is called on every solve, so any upstream recompute repeats the call with
            // the current runIt value and path.
            var result = Comp_General_05_Assembly.ParseModelFromGDT(runIt, gdtFile);
            ActiveObjectHelper.SetDataItem<TigerKinLib.mGrasshopper.tgkModelAssembly>(DA, 0, result);
        }

        /// <summary>
        /// Read and Write only defer to the base class, so no extra state is saved with this
        /// component.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
