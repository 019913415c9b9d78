/*
 * The component of Comp_05_IO.GetDBFromAPI, which no component called: the model database of the
 * model that the running YJK has open.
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
    public sealed class Component_GetDBFromAPI : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.IxvirenYJK.Component_GetDBFromAPI";

        public Component_GetDBFromAPI()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenYJK"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        /// <summary>Fixed, so that saved definitions find this component again.</summary>
        public override System.Guid ComponentGuid => new System.Guid("c5d8e9f0-1a2b-4c3d-8e4f-6a7b8c9d0e55");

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
            var resultParam = new Param_GenericObject();
            pManager.AddParameter(resultParam, ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            var result = Comp_05_IO.GetDBFromAPI(runIt);
            ActiveObjectHelper.SetDataItem(DA, 0, result);
        }

        public override bool Read(GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IWriter writer) => base.Write(writer);
    }
}
