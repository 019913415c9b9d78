/*
 * The component of Comp_01_Load.DefBeamLoad, which no component called: defines a beam load of a
 * load type and its values in a DataFunc, and hands on the DataFunc and the load definition.
 */
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Drawing;
using GH_IO.Serialization;
using Grasshopper.Kernel.Parameters;
using TigerKinLib.YJK.API;

namespace NortaFen.Component.IxvirenYJK
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed class Component_DefBeamLoad : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.IxvirenYJK.Component_DefBeamLoad";

        public Component_DefBeamLoad()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenYJK"), ArchiToolkitResources.Get("Subcategory.03.荷载 Load"))
        {
        }

        /// <summary>Fixed, so that saved definitions find this component again.</summary>
        public override System.Guid ComponentGuid => new System.Guid("3d4e5f60-7182-4a93-b4c5-d6e7f8091aab");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        public override GH_Exposure Exposure => GH_Exposure.primary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var dataFuncParam = new Param_GenericObject();
            pManager.AddParameter(dataFuncParam, ArchiToolkitResources.Get(ResourceKey + ".dataFunc.Name"), ArchiToolkitResources.Get(ResourceKey + ".dataFunc.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".dataFunc.Description"), GH_ParamAccess.item);
            var typeParam = new Param_Integer();
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.均布荷载"), 1);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.左端均布"), 2);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.右端均布"), 3);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.集中荷载"), 4);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.柱垂直集中荷载"), 5);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.满布梯形"), 6);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.柱底部均布荷载"), 7);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.柱水平集中力"), 8);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.分布三角形"), 10);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.分布梯形"), 11);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.水平均布荷载"), 21);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.水平集中荷载"), 24);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.均布扭矩"), 61);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.集中扭矩右手螺旋dingze"), 64);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.楼板上的线荷载"), 71);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.楼板上的矩形集中力"), 74);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.墙面外梯形荷载"), 75);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.移动荷载"), 78);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.斜墙面外梯形荷载_法向"), 79);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.斜墙面外梯形荷载_沿墙"), 80);
            typeParam.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.斜梁均布"), 81);
            pManager.AddParameter(typeParam, ArchiToolkitResources.Get(ResourceKey + ".type.Name"), ArchiToolkitResources.Get(ResourceKey + ".type.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".type.Description"), GH_ParamAccess.item);
            var valueParam = new Param_Number();
            pManager.AddParameter(valueParam, ArchiToolkitResources.Get(ResourceKey + ".value.Name"), ArchiToolkitResources.Get(ResourceKey + ".value.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".value.Description"), GH_ParamAccess.list);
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
            var type = (tgjkYJKLoadType)ActiveObjectHelper.GetDataItem<tgjkYJKLoadType>(DA, 1);
            var value = (List<double>)ActiveObjectHelper.GetDataList<double>(DA, 2);
            APIData.Mdl_LoadSect result = Comp_01_Load.DefBeamLoad(ref dataFunc, type, value);
            ActiveObjectHelper.SetDataItem(DA, 0, dataFunc);
            ActiveObjectHelper.SetDataItem(DA, 1, result);
        }

        public override bool Read(GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IWriter writer) => base.Write(writer);
    }
}
