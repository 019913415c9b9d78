/*
 * A component for Comp_General_03_Model.FrameSectionBrep, in the shape of the generated ones.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.mGeneral
{
    /// <summary>
    /// Exposes Comp_General_03_Model.FrameSectionBrep in Grasshopper: the frame on input 0 is read
    /// as a tgkFrameObject, passed to the method, and the Breps it returns go out as one list.
    /// Because the input has item access, a list of frames makes Grasshopper solve once per frame,
    /// giving one Brep list per frame.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_FrameSectionBrep : GH_Component
    {
        private const string ResourceKey = "NortaFen.mGeneral.Component_FrameSectionBrep";

        public Component_FrameSectionBrep()
            : base(ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionBrep.Component.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionBrep.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionBrep.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }

        /// <summary>
        /// Saved definitions locate this component by this id, so it must stay fixed once
        /// definitions using it exist.
        /// </summary>
        public override global::System.Guid ComponentGuid => new global::System.Guid("3f0d6c1e-8b2a-4e57-9d13-6a4c2b7e0f91");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_FrameSectionBrep.png");

        /// <summary>
        /// Exposure picks the toolbar row within the Element subcategory; quinary places it below
        /// the primary through quarternary rows.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.quinary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // A generic object parameter accepts any data type; the value becomes a tgkFrameObject
            // only when SolveInstance reads it through ActiveObjectHelper.
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionBrep.frame.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionBrep.frame.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionBrep.frame.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var param0 = new Param_Brep();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionBrep.result.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionBrep.result.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_FrameSectionBrep.result.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var frame = (TigerKinLib.mGrasshopper.tgkFrameObject)ActiveObjectHelper.GetDataItem<TigerKinLib.mGrasshopper.tgkFrameObject>(DA, 0);
            var result = Comp_General_03_Model.FrameSectionBrep(frame);
            // SetDataList matches the list access registered for output 0, so the two must change
            // together if the output ever becomes a single Brep.
            ActiveObjectHelper.SetDataList<Rhino.Geometry.Brep>(DA, 0, result);
        }

        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
