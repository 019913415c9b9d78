/*
 * Generated-shape component for Comp_General_07_Utility.CalculateNMCurve: the triangle meshes and
 * materials of a fibre section and a curvature range in, the two curves of numbers out.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.mGeneral
{
    /// <summary>
    /// Wraps Comp_General_07_Utility.CalculateNMCurve as a Grasshopper component. It registers five
    /// inputs and two outputs, reads the inputs back by position in SolveInstance, calls the method
    /// once per solve and writes its two number lists out. The registration order fixes the input
    /// indices 0 to 4 that SolveInstance reads and the output indices 0 and 1 that it writes, so
    /// adding or reordering a parameter means changing both places together. Every label, nickname
    /// and description comes from ArchiToolkitResources under a key built from ResourceKey.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_CalculateNMCurve : GH_Component
    {
        /// <summary>
        /// Prefix of every resource key used here; for example, the first input's name is looked up
        /// as "NortaFen.mGeneral.Component_CalculateNMCurve.trimeshs.Name".
        /// </summary>
        private const string ResourceKey = "NortaFen.mGeneral.Component_CalculateNMCurve";

        public Component_CalculateNMCurve()
            : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.07.工具 Utility"))
        {
        }

        /// <summary>
        /// Grasshopper finds this component in saved definitions by this id, so changing it would
        /// break existing definitions that use the component.
        /// </summary>
        public override global::System.Guid ComponentGuid => new global::System.Guid("9e4d7a21-6c3b-4f58-a0d2-3b8e5f1c7a64");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_CalculateNMCurve.png");

        public override GH_Exposure Exposure => GH_Exposure.primary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var trimeshs = new Param_Mesh();
            pManager.AddParameter(trimeshs, ArchiToolkitResources.Get($"{ResourceKey}.trimeshs.Name"), ArchiToolkitResources.Get($"{ResourceKey}.trimeshs.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.trimeshs.Description"), GH_ParamAccess.list);
            var mats = new Param_GenericObject();
            pManager.AddParameter(mats, ArchiToolkitResources.Get($"{ResourceKey}.mats.Name"), ArchiToolkitResources.Get($"{ResourceKey}.mats.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.mats.Description"), GH_ParamAccess.list);
            var minCurvature = new Param_Number();
            // The three item inputs start out holding static defaults from
            // Comp_General_07_Utility, so the component can solve with only the meshes and
            // materials connected; any connected data replaces the default.
            minCurvature.SetPersistentData(Comp_General_07_Utility._minCurvature);
            pManager.AddParameter(minCurvature, ArchiToolkitResources.Get($"{ResourceKey}.minCurvature.Name"), ArchiToolkitResources.Get($"{ResourceKey}.minCurvature.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.minCurvature.Description"), GH_ParamAccess.item);
            var maxCurvature = new Param_Number();
            maxCurvature.SetPersistentData(Comp_General_07_Utility._maxCurvature);
            pManager.AddParameter(maxCurvature, ArchiToolkitResources.Get($"{ResourceKey}.maxCurvature.Name"), ArchiToolkitResources.Get($"{ResourceKey}.maxCurvature.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.maxCurvature.Description"), GH_ParamAccess.item);
            var numPoints = new Param_Integer();
            numPoints.SetPersistentData(Comp_General_07_Utility._number);
            pManager.AddParameter(numPoints, ArchiToolkitResources.Get($"{ResourceKey}.numPoints.Name"), ArchiToolkitResources.Get($"{ResourceKey}.numPoints.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.numPoints.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var values = new Param_Number();
            pManager.AddParameter(values, ArchiToolkitResources.Get($"{ResourceKey}.values.Name"), ArchiToolkitResources.Get($"{ResourceKey}.values.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.values.Description"), GH_ParamAccess.list);
            var result = new Param_Number();
            pManager.AddParameter(result, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // The meshes and materials use list access, so each solve receives the whole lists,
            // while the curvature range and point count are single items; if lists reach those
            // item inputs, Grasshopper runs SolveInstance once per item.
            var trimeshs = (List<Rhino.Geometry.Mesh>)ActiveObjectHelper.GetDataList<Rhino.Geometry.Mesh>(DA, 0);
            var mats = (List<TigerKinLib.TgkEntity.Define.Material.tgkMaterial>)ActiveObjectHelper.GetDataList<TigerKinLib.TgkEntity.Define.Material.tgkMaterial>(DA, 1);
            var minCurvature = (double)ActiveObjectHelper.GetDataItem<double>(DA, 2);
            var maxCurvature = (double)ActiveObjectHelper.GetDataItem<double>(DA, 3);
            var numPoints = (int)ActiveObjectHelper.GetDataItem<int>(DA, 4);

            // The method returns one list directly and hands back the other through the out
            // parameter. The out list goes to output 0 (values) and the return value goes to
            // output 1 (result), which is the reverse of their order in the call.
            var result = Comp_General_07_Utility.CalculateNMCurve(trimeshs, mats, minCurvature, maxCurvature, numPoints, out var values);
            ActiveObjectHelper.SetDataList<double>(DA, 0, values);
            ActiveObjectHelper.SetDataList<double>(DA, 1, result);
        }

        /// <summary>
        /// Read and Write add nothing to the base class serialization.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
