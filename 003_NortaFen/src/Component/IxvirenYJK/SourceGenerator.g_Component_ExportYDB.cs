/*
 * The component of Comp_05_IO.ExportYDB, which no component called: writes a model database as
 * dir/filename.ydb and hands out the file's path (empty when nothing was written).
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
    public sealed class Component_ExportYDB : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.IxvirenYJK.Component_ExportYDB";

        public Component_ExportYDB()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenYJK"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        /// <summary>Fixed, so that saved definitions find this component again.</summary>
        public override System.Guid ComponentGuid => new System.Guid("4e5f6a7b-8c9d-4e0f-a1b2-c3d4e5f60788");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        public override GH_Exposure Exposure => GH_Exposure.tertiary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var runItParam = new Param_Boolean();
            runItParam.SetPersistentData(Comp_05_IO.runFlag);
            pManager.AddParameter(runItParam, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
            var DBParam = new Param_GenericObject();
            pManager.AddParameter(DBParam, ArchiToolkitResources.Get(ResourceKey + ".DB.Name"), ArchiToolkitResources.Get(ResourceKey + ".DB.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".DB.Description"), GH_ParamAccess.item);
            var dirParam = new Param_String();
            dirParam.Optional = true;
            pManager.AddParameter(dirParam, ArchiToolkitResources.Get(ResourceKey + ".dir.Name"), ArchiToolkitResources.Get(ResourceKey + ".dir.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".dir.Description"), GH_ParamAccess.item);
            var filenameParam = new Param_String();
            filenameParam.Optional = true;
            pManager.AddParameter(filenameParam, ArchiToolkitResources.Get(ResourceKey + ".filename.Name"), ArchiToolkitResources.Get(ResourceKey + ".filename.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".filename.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var resultParam = new Param_String();
            pManager.AddParameter(resultParam, ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            var DB = (APIData.Hi_DbModelData)ActiveObjectHelper.GetDataItem<APIData.Hi_DbModelData>(DA, 1);
            var dir = (string)ActiveObjectHelper.GetDataItem<string>(DA, 2);
            var filename = (string)ActiveObjectHelper.GetDataItem<string>(DA, 3);
            var result = Comp_05_IO.ExportYDB(this, runIt, DB, dir, filename);
            ActiveObjectHelper.SetDataItem(DA, 0, result);
        }

        public override bool Read(GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IWriter writer) => base.Write(writer);
    }
}
