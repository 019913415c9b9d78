/*
 * The component of Comp_01_Load.DefSlabLoad, which no component called: defines a line load on a
 * slab of a value and a loaded width in a DataFunc, and hands on the DataFunc and the load definition.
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
    public sealed class Component_DefSlabLoad : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.IxvirenYJK.Component_DefSlabLoad";

        public Component_DefSlabLoad()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenYJK"), ArchiToolkitResources.Get("Subcategory.03.荷载 Load"))
        {
        }

        /// <summary>Fixed, so that saved definitions find this component again.</summary>
        public override System.Guid ComponentGuid => new System.Guid("5e6f7081-92a3-4bb4-c5d6-e7f8091a2bbc");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        public override GH_Exposure Exposure => GH_Exposure.primary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var dataFuncParam = new Param_GenericObject();
            pManager.AddParameter(dataFuncParam, ArchiToolkitResources.Get(ResourceKey + ".dataFunc.Name"), ArchiToolkitResources.Get(ResourceKey + ".dataFunc.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".dataFunc.Description"), GH_ParamAccess.item);
            var valueParam = new Param_Number();
            pManager.AddParameter(valueParam, ArchiToolkitResources.Get(ResourceKey + ".value.Name"), ArchiToolkitResources.Get(ResourceKey + ".value.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".value.Description"), GH_ParamAccess.item);
            var loadwidthParam = new Param_Number();
            loadwidthParam.SetPersistentData(Comp_01_Load.lwidth);
            pManager.AddParameter(loadwidthParam, ArchiToolkitResources.Get(ResourceKey + ".loadwidth.Name"), ArchiToolkitResources.Get(ResourceKey + ".loadwidth.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".loadwidth.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var dataFuncParam = new Param_GenericObject();
            pManager.AddParameter(dataFuncParam, ArchiToolkitResources.Get(ResourceKey + ".dataFunc.Name"), ArchiToolkitResources.Get(ResourceKey + ".dataFunc.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".dataFunc.Description"), GH_ParamAccess.item);
            var resultParam = new Param_GenericObject();
            pManager.AddParameter(resultParam, ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var dataFunc = (DataFuncApplication.DataFunc)ActiveObjectHelper.GetDataItem<DataFuncApplication.DataFunc>(DA, 0);
            var value = (double)ActiveObjectHelper.GetDataItem<double>(DA, 1);
            var loadwidth = (double)ActiveObjectHelper.GetDataItem<double>(DA, 2);
            APIData.Mdl_LoadSect result = Comp_01_Load.DefSlabLoad(ref dataFunc, value, loadwidth);
            ActiveObjectHelper.SetDataItem(DA, 0, dataFunc);
            ActiveObjectHelper.SetDataItem(DA, 1, result);
        }

        public override bool Read(GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IWriter writer) => base.Write(writer);
    }
}
