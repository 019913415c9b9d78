/*
 * The component of Comp_05_IO.GetGeometryFromAPI, which no component called: the beams, columns,
 * braces, walls and slabs of the model that the running YJK has open, as geometry.
 */
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Drawing;
using GH_IO.Serialization;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.Component.IxvirenYJK
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed class Component_GetGeometryFromAPI : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.IxvirenYJK.Component_GetGeometryFromAPI";

        public Component_GetGeometryFromAPI()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenYJK"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        /// <summary>Fixed, so that saved definitions find this component again.</summary>
        public override System.Guid ComponentGuid => new System.Guid("2f6e1d8c-3b9a-4d7e-a5c1-8e0f2b4d6a66");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        public override GH_Exposure Exposure => GH_Exposure.secondary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var runItParam = new Param_Boolean();
            runItParam.SetPersistentData(Comp_05_IO.runFlag);
            pManager.AddParameter(runItParam, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var columnsParam = new Param_Curve();
            pManager.AddParameter(columnsParam, ArchiToolkitResources.Get(ResourceKey + ".columns.Name"), ArchiToolkitResources.Get(ResourceKey + ".columns.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".columns.Description"), GH_ParamAccess.list);
            var bracesParam = new Param_Curve();
            pManager.AddParameter(bracesParam, ArchiToolkitResources.Get(ResourceKey + ".braces.Name"), ArchiToolkitResources.Get(ResourceKey + ".braces.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".braces.Description"), GH_ParamAccess.list);
            var wallsParam = new Param_Mesh();
            pManager.AddParameter(wallsParam, ArchiToolkitResources.Get(ResourceKey + ".walls.Name"), ArchiToolkitResources.Get(ResourceKey + ".walls.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".walls.Description"), GH_ParamAccess.list);
            var slabsParam = new Param_Mesh();
            pManager.AddParameter(slabsParam, ArchiToolkitResources.Get(ResourceKey + ".slabs.Name"), ArchiToolkitResources.Get(ResourceKey + ".slabs.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".slabs.Description"), GH_ParamAccess.list);
            var resultParam = new Param_Curve();
            pManager.AddParameter(resultParam, ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            var result = Comp_05_IO.GetGeometryFromAPI(runIt, out var columns, out var braces, out var walls, out var slabs);
            ActiveObjectHelper.SetDataList(DA, 0, columns);
            ActiveObjectHelper.SetDataList(DA, 1, braces);
            ActiveObjectHelper.SetDataList(DA, 2, walls);
            ActiveObjectHelper.SetDataList(DA, 3, slabs);
            ActiveObjectHelper.SetDataList(DA, 4, result);
        }

        public override bool Read(GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IWriter writer) => base.Write(writer);
    }
}
