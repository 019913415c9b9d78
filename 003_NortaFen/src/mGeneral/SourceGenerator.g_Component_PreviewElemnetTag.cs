/*
 * The generated half of Component_PreviewElemnetTag (Component_Preview.cs draws the labels):
 * Comp_General_05_Assembly.PreviewElemnetTag fills its points and labels.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.mGeneral
{
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public partial class Component_PreviewElemnetTag
    {
        private const string ResourceKey = "NortaFen.mGeneral.Component_PreviewElemnetTag";

        public Component_PreviewElemnetTag()
            : base(ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewElemnetTag.Component.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewElemnetTag.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewElemnetTag.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }

        /// <summary>
        /// Kept fixed so saved definitions containing this component resolve to this class when
        /// opened.
        /// </summary>
        public override global::System.Guid ComponentGuid => new global::System.Guid("fae6c8b5-9b07-4d42-8c1d-5a7c9dbe3f64");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_PreviewElemnetTag.png");

        /// <summary>
        /// Senary: sixth group of the subcategory's toolbar panel.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.senary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewElemnetTag.model.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewElemnetTag.model.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewElemnetTag.model.Description"), GH_ParamAccess.item);
            var param1 = new Param_Integer();
            // Frame = 0 and Area = 1 appear as named choices on the parameter's menu. An integer
            // wired in with another value still passes through to the method unchanged.
            param1.AddNamedValue("Frame", 0);
            param1.AddNamedValue("Area", 1);
            // Persistent data 0 makes Frame the choice when nothing is wired.
            param1.SetPersistentData(0);
            pManager.AddParameter(param1, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewElemnetTag.elementType.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewElemnetTag.elementType.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewElemnetTag.elementType.Description"), GH_ParamAccess.item);
            var param2 = new Param_Number();
            // The tag size defaults to 1 when the input is left unwired.
            param2.SetPersistentData(1d);
            pManager.AddParameter(param2, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewElemnetTag.size.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewElemnetTag.size.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewElemnetTag.size.Description"), GH_ParamAccess.item);
        }

        /// <summary>
        /// No outputs are registered, so nothing this component computes is passed on as data.
        /// </summary>
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // The model arrives as one item and is cast to tgkModelAssembly. Input index 0 must
            // stay the model for this read.
            var model = (TigerKinLib.mGrasshopper.tgkModelAssembly)ActiveObjectHelper.GetDataItem<TigerKinLib.mGrasshopper.tgkModelAssembly>(DA, 0);
            int elementType = (int)ActiveObjectHelper.GetDataItem<int>(DA, 1);
            double size = (double)ActiveObjectHelper.GetDataItem<double>(DA, 2);
            // With no outputs, the component passes itself as this. Whatever the call prepares is
            // kept on this instance rather than set on a parameter. elementType and size follow as
            // read from inputs 1 and 2.
            Comp_General_05_Assembly.PreviewElemnetTag(this, model, elementType, size);
        }

        /// <summary>
        /// Only base behaviour, so the chosen element type and size persist like any other
        /// parameter data.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
