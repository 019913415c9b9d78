/*
 * The generated half of Component_PreviewPoint (Component_Preview.cs draws the labels):
 * Comp_General_05_Assembly.PreviewPoint fills its points and labels.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.mGeneral
{
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public partial class Component_PreviewPoint
    {
        private const string ResourceKey = "NortaFen.mGeneral.Component_PreviewPoint";

        public Component_PreviewPoint()
            : base(ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewPoint.Component.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewPoint.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewPoint.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }

        /// <summary>
        /// Grasshopper looks up the component by this GUID when a definition is opened, so it must
        /// not change.
        /// </summary>
        public override global::System.Guid ComponentGuid => new global::System.Guid("e9d5b7a4-8af6-4c31-9b0c-4f6b8cad2e53");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_PreviewPoint.png");

        /// <summary>
        /// Senary: the sixth group of the subcategory's toolbar panel.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.senary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Param_GenericObject();
            // Input 0, the model, has no default, so it must be wired for the component to solve.
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewPoint.model.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewPoint.model.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewPoint.model.Description"), GH_ParamAccess.item);
            var param1 = new Param_Number();
            // Size defaults to 1 until a value is wired or typed in.
            param1.SetPersistentData(1d);
            pManager.AddParameter(param1, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewPoint.size.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewPoint.size.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_PreviewPoint.size.Description"), GH_ParamAccess.item);
        }

        /// <summary>
        /// No outputs: nothing leaves this component as data.
        /// </summary>
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // The model and size are read from indices 0 and 1, which follow the registration
            // order above.
            var model = (TigerKinLib.mGrasshopper.tgkModelAssembly)ActiveObjectHelper.GetDataItem<TigerKinLib.mGrasshopper.tgkModelAssembly>(DA, 0);
            double size = (double)ActiveObjectHelper.GetDataItem<double>(DA, 1);
            // The component passes itself as this, so what PreviewPoint computes for display stays
            // on this instance.
            Comp_General_05_Assembly.PreviewPoint(this, model, size);
        }

        /// <summary>
        /// Both overrides only defer to the base, so no extra state is persisted.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
