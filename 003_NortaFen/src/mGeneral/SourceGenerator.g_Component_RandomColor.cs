/*
 * The generated half of Component_RandomColor: a count in, that many random colours out, through
 * Comp_General_07_Utility.RandomColor.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.mGeneral
{
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public partial class Component_RandomColor
    {
        private const string ResourceKey = "NortaFen.mGeneral.Component_RandomColor";

        public Component_RandomColor()
            : base(ArchiToolkitResources.Get("NortaFen.mGeneral.Component_RandomColor.Component.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_RandomColor.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_RandomColor.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.07.工具 Utility"))
        {
        }

        /// <summary>
        /// Saved definitions refer to the component by this GUID, so it has to stay as it is.
        /// </summary>
        public override global::System.Guid ComponentGuid => new global::System.Guid("5b0c2f7e-3a41-4d8e-9c61-7e2d94a1c3f5");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_RandomColor.png");

        /// <summary>
        /// Tertiary: third group of the Utility subcategory's toolbar panel.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.tertiary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // The count input has no persistent default. Left unwired, it fails to collect data
            // and the component does not solve.
            var param0 = new Param_Integer();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_RandomColor.colorCount.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_RandomColor.colorCount.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_RandomColor.colorCount.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // List access: every colour from one call lands in one branch of the output.
            var param0 = new Param_Colour();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_RandomColor.result.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_RandomColor.result.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_RandomColor.result.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // The count is passed unchanged to RandomColor. That method decides what a zero or
            // negative count gives.
            int colorCount = (int)ActiveObjectHelper.GetDataItem<int>(DA, 0);
            var result = Comp_General_07_Utility.RandomColor(colorCount);
            // The returned colours are set as one list on output 0.
            ActiveObjectHelper.SetDataList<global::System.Drawing.Color>(DA, 0, result);
        }

        /// <summary>
        /// Only base behaviour, so nothing beyond the standard component data is saved.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
