/*
 * The component of Comp_05_IO.GetDBFromYDB, which no component called: reads a .ydb model file
 * into a model database, with its beams, columns, braces, walls, slabs and joints as geometry.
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
    public sealed class Component_GetDBFromYDB : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.IxvirenYJK.Component_GetDBFromYDB";

        public Component_GetDBFromYDB()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenYJK"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        /// <summary>Fixed, so that saved definitions find this component again.</summary>
        public override System.Guid ComponentGuid => new System.Guid("7a41c2e5-0b3d-4e86-9f12-5c8d3a6e7f44");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        public override GH_Exposure Exposure => GH_Exposure.secondary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var runItParam = new Param_Boolean();
            runItParam.SetPersistentData(Comp_05_IO.runFlag);
            pManager.AddParameter(runItParam, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
            var ydbPathParam = new Param_String();
            pManager.AddParameter(ydbPathParam, ArchiToolkitResources.Get(ResourceKey + ".ydbPath.Name"), ArchiToolkitResources.Get(ResourceKey + ".ydbPath.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".ydbPath.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var beamsParam = new Param_Curve();
            pManager.AddParameter(beamsParam, ArchiToolkitResources.Get(ResourceKey + ".beams.Name"), ArchiToolkitResources.Get(ResourceKey + ".beams.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".beams.Description"), GH_ParamAccess.list);
            var columnsParam = new Param_Curve();
            pManager.AddParameter(columnsParam, ArchiToolkitResources.Get(ResourceKey + ".columns.Name"), ArchiToolkitResources.Get(ResourceKey + ".columns.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".columns.Description"), GH_ParamAccess.list);
            var bracesParam = new Param_Curve();
            pManager.AddParameter(bracesParam, ArchiToolkitResources.Get(ResourceKey + ".braces.Name"), ArchiToolkitResources.Get(ResourceKey + ".braces.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".braces.Description"), GH_ParamAccess.list);
            var wallsParam = new Param_Mesh();
            pManager.AddParameter(wallsParam, ArchiToolkitResources.Get(ResourceKey + ".walls.Name"), ArchiToolkitResources.Get(ResourceKey + ".walls.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".walls.Description"), GH_ParamAccess.list);
            var slabsParam = new Param_Mesh();
            pManager.AddParameter(slabsParam, ArchiToolkitResources.Get(ResourceKey + ".slabs.Name"), ArchiToolkitResources.Get(ResourceKey + ".slabs.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".slabs.Description"), GH_ParamAccess.list);
            var jointsParam = new Param_Point();
            pManager.AddParameter(jointsParam, ArchiToolkitResources.Get(ResourceKey + ".joints.Name"), ArchiToolkitResources.Get(ResourceKey + ".joints.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".joints.Description"), GH_ParamAccess.list);
            var resultParam = new Param_GenericObject();
            pManager.AddParameter(resultParam, ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            var ydbPath = (string)ActiveObjectHelper.GetDataItem<string>(DA, 1);
            var result = Comp_05_IO.GetDBFromYDB(runIt, ydbPath, out var beams, out var columns, out var braces, out var walls, out var slabs, out var joints);
            ActiveObjectHelper.SetDataList(DA, 0, beams);
            ActiveObjectHelper.SetDataList(DA, 1, columns);
            ActiveObjectHelper.SetDataList(DA, 2, braces);
            ActiveObjectHelper.SetDataList(DA, 3, walls);
            ActiveObjectHelper.SetDataList(DA, 4, slabs);
            ActiveObjectHelper.SetDataList(DA, 5, joints);
            ActiveObjectHelper.SetDataItem(DA, 6, result);
        }

        public override bool Read(GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IWriter writer) => base.Write(writer);
    }
}
