/*
 * The component of Comp_05_IO.GetDBFromModelControler, which no component called: assigns what a
 * DataFunc holds and hands out its model database.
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
    public sealed class Component_GetDBFromModelControler : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.IxvirenYJK.Component_GetDBFromModelControler";

        public Component_GetDBFromModelControler()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenYJK"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        /// <summary>Fixed, so that saved definitions find this component again.</summary>
        public override System.Guid ComponentGuid => new System.Guid("9b3c4d5e-6f70-4812-93a4-b5c6d7e8f977");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        public override GH_Exposure Exposure => GH_Exposure.secondary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var runItParam = new Param_Boolean();
            runItParam.SetPersistentData(Comp_05_IO.runFlag);
            pManager.AddParameter(runItParam, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
            var dataFuncParam = new Param_GenericObject();
            pManager.AddParameter(dataFuncParam, ArchiToolkitResources.Get(ResourceKey + ".dataFunc.Name"), ArchiToolkitResources.Get(ResourceKey + ".dataFunc.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".dataFunc.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var resultParam = new Param_GenericObject();
            pManager.AddParameter(resultParam, ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            var dataFunc = (DataFuncApplication.DataFunc)ActiveObjectHelper.GetDataItem<DataFuncApplication.DataFunc>(DA, 1);
            var result = Comp_05_IO.GetDBFromModelControler(runIt, dataFunc);
            ActiveObjectHelper.SetDataItem(DA, 0, result);
        }

        public override bool Read(GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IWriter writer) => base.Write(writer);
    }
}
