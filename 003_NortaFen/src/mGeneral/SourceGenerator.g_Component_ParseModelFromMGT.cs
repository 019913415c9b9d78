/*
 * A component for Comp_General_05_Assembly.ParseModelFromMGT, in the shape of the generated ones.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.mGeneral
{
    /// <summary>
    /// Grasshopper component that takes a run switch and a file path and outputs the model assembly
    /// returned by Comp_General_05_Assembly.ParseModelFromMGT. It keeps no state of its own between
    /// solves.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_ParseModelFromMGT : GH_Component
    {
        private const string ResourceKey = "NortaFen.mGeneral.Component_ParseModelFromMGT";

        /// <summary>
        /// The five resource lookups fill GH_Component's name, nickname, description, category and
        /// subcategory, in that order. All text shown on the canvas and toolbar therefore comes
        /// from ArchiToolkitResources.
        /// </summary>
        public Component_ParseModelFromMGT()
            : base(ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromMGT.Component.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromMGT.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromMGT.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }

        /// <summary>
        /// Grasshopper stores this GUID in each saved definition and uses it to find the component
        /// type when the file is opened. Changing it leaves older files with an unknown component.
        /// </summary>
        public override global::System.Guid ComponentGuid => new global::System.Guid("c7b3f5e2-68d4-4a1f-b9ea-2d4f6a8b0c31");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_ParseModelFromMGT.png");

        /// <summary>
        /// Tertiary puts the component in the third group of its subcategory's toolbar panel.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.tertiary;

        /// <summary>
        /// Registration order sets input indices 0 (runIt) and 1 (mgtFile), which SolveInstance
        /// reads by number. A reorder here must be mirrored there.
        /// </summary>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Param_Boolean();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromMGT.runIt.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromMGT.runIt.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromMGT.runIt.Description"), GH_ParamAccess.item);
            var param1 = new Param_String();
            pManager.AddParameter(param1, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromMGT.mgtFile.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromMGT.mgtFile.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromMGT.mgtFile.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // A generic parameter, so the tgkModelAssembly is passed downstream as a plain object.
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromMGT.result.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromMGT.result.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ParseModelFromMGT.result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Both inputs reach ParseModelFromMGT unchanged. That method decides what a false
            // runIt or an empty path leads to.
            bool runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            string mgtFile = (string)ActiveObjectHelper.GetDataItem<string>(DA, 1);
            var result = Comp_General_05_Assembly.ParseModelFromMGT(runIt, mgtFile);
            ActiveObjectHelper.SetDataItem<TigerKinLib.mGrasshopper.tgkModelAssembly>(DA, 0, result);
        }

        /// <summary>
        /// Read and Write only defer to the base, so only Grasshopper's own component data is saved
        /// with a definition.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
