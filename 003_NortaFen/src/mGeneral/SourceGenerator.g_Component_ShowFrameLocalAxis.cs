/*
 * The generated half of Comp_General_03_Model.ShowFrameLocalAxis (.4), after its attributes; size,
 * which has no attribute, is an input with the method's default of 1.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.mGeneral
{
    /// <summary>
    /// Component that turns one frame object into two lines, its local Y and local Z axes, scaled
    /// by a size input.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_ShowFrameLocalAxis : GH_Component
    {
        private const string ResourceKey = "NortaFen.mGeneral.Component_ShowFrameLocalAxis";

        /// <summary>
        /// Uses the same category and the Subcategory.02 key as the model-assembly components, so
        /// it appears in that panel.
        /// </summary>
        public Component_ShowFrameLocalAxis()
            : base(ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ShowFrameLocalAxis.Component.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ShowFrameLocalAxis.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ShowFrameLocalAxis.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }

        /// <summary>
        /// Grasshopper matches saved components to this class by this GUID. Changing it breaks
        /// loading of existing definitions.
        /// </summary>
        public override global::System.Guid ComponentGuid => new global::System.Guid("ed7e35dc-1b01-7dac-cd6f-d4a644d4d06c");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_ShowFrameLocalAxis.png");

        /// <summary>
        /// Quinary: the fifth group of its subcategory's toolbar panel.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.quinary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Param_GenericObject();
            // Flatten merges every branch of the incoming frame tree into one before solving. The
            // axis lines of all frames therefore come out in a single branch, whatever the input's
            // structure.
            param0.DataMapping = GH_DataMapping.Flatten;
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ShowFrameLocalAxis.frame.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ShowFrameLocalAxis.frame.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ShowFrameLocalAxis.frame.Description"), GH_ParamAccess.item);
            var param1 = new Param_Number();
            // Size defaults to 1 while the input is unwired.
            param1.SetPersistentData(1d);
            pManager.AddParameter(param1, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ShowFrameLocalAxis.size.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ShowFrameLocalAxis.size.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ShowFrameLocalAxis.size.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // Output 0 is localY and output 1 localZ, matching the SetDataItem indices in
            // SolveInstance.
            var param0 = new Param_Line();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ShowFrameLocalAxis.localY.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ShowFrameLocalAxis.localY.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ShowFrameLocalAxis.localY.Description"), GH_ParamAccess.item);
            var param1 = new Param_Line();
            pManager.AddParameter(param1, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ShowFrameLocalAxis.localZ.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ShowFrameLocalAxis.localZ.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ShowFrameLocalAxis.localZ.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // The frame is read from input 0 and cast to tgkFrameObject. Size is read from input
            // 1.
            var frame = (TigerKinLib.mGrasshopper.tgkFrameObject)ActiveObjectHelper.GetDataItem<TigerKinLib.mGrasshopper.tgkFrameObject>(DA, 0);
            double size = (double)ActiveObjectHelper.GetDataItem<double>(DA, 1);
            // Size goes last, after the two out arguments, following ShowFrameLocalAxis's
            // parameter order rather than the input order.
            Comp_General_03_Model.ShowFrameLocalAxis(frame, out var localY, out var localZ, size);
            ActiveObjectHelper.SetDataItem<Rhino.Geometry.Line>(DA, 0, localY);
            ActiveObjectHelper.SetDataItem<Rhino.Geometry.Line>(DA, 1, localZ);
        }

        /// <summary>
        /// Both overrides only call the base, so the flatten mapping and the size value are stored
        /// as ordinary parameter data.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
