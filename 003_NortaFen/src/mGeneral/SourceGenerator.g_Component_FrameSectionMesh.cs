/*
 * The generated half of Comp_General_03_Model.FrameSectionMesh (.3), after its attributes.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.mGeneral
{
    /// <summary>
    /// Exposes Comp_General_03_Model.FrameSectionMesh: the frame on input 0 is read as a
    /// tgkFrameObject and the single Mesh the method returns is written to output 0. It mirrors the
    /// Brep component above, except that its output is one item rather than a list, so a list of
    /// frames yields one mesh per frame.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_FrameSectionMesh : GH_Component
    {
        private const string ResourceKey = "NortaFen.mGeneral.Component_FrameSectionMesh";

        public Component_FrameSectionMesh()
            : base(ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionMesh.Component.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionMesh.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionMesh.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }

        /// <summary>
        /// Grasshopper matches saved instances to this class through this id, so editing it orphans
        /// the component in existing definitions.
        /// </summary>
        public override global::System.Guid ComponentGuid => new global::System.Guid("8eb4827e-ee30-35e4-87e2-e1c22da9afc2");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_FrameSectionMesh.png");

        /// <summary>
        /// Quarternary puts this component one row above the Brep variant, which uses quinary, in
        /// the same Element subcategory.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.quarternary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // Any data type can be connected to this generic input; it is converted to
            // tgkFrameObject only when SolveInstance reads it.
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionMesh.frame.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionMesh.frame.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionMesh.frame.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var param0 = new Param_Mesh();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionMesh.result.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionMesh.result.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionMesh.result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var frame = (TigerKinLib.mGrasshopper.tgkFrameObject)ActiveObjectHelper.GetDataItem<TigerKinLib.mGrasshopper.tgkFrameObject>(DA, 0);
            var result = Comp_General_03_Model.FrameSectionMesh(frame);
            // SetDataItem matches the item-access output registered above; returning several
            // meshes would need both to switch to list access.
            ActiveObjectHelper.SetDataItem<Rhino.Geometry.Mesh>(DA, 0, result);
        }

        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
