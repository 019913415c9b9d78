/*
 * Builds a Grasshopper component that takes model data, a member kind code, a load type code and a
 * list of numbers, hands them to Comp_01_Load.DefGeneralLoad, and emits both the model data and
 * the load section that call returns. The choices are labeled integers whose labels come from
 * ArchiToolkitResources, and SolveInstance casts each one to the matching library enum. The model
 * data goes in by reference and is written to output 0 only after the call, so anything wired
 * downstream sees it as the call left it. No state is kept between solves, and nothing beyond the
 * base class is saved.
 */
using ArchiToolkit.Grasshopper;
using GH_IO.Serialization;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System.Collections.Generic;
using System;
using System.Drawing;

namespace NortaFen.Component.IxvirenYJK
{
    public sealed class Component_DefGeneralLoad : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad";

        /// <summary>
        /// Grasshopper creates the component through this public parameterless constructor. Name,
        /// nickname, description, category and subcategory are all resource lookups, so the tab and
        /// panel it appears under follow the resource table rather than this code.
        /// </summary>
        public Component_DefGeneralLoad()
            : base(
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.Component.Name"),
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.Component.Nickname"),
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.Component.Description"),
                ArchiToolkitResources.Get("Category.IxvirenYJK"),
                ArchiToolkitResources.Get("Subcategory.03.荷载 Load"))
        {
        }

        /// <summary>
        /// Grasshopper stores this fixed identity in saved definitions to find the component again.
        /// Changing it leaves existing files unable to resolve their instances.
        /// </summary>
        public override Guid ComponentGuid => new Guid("95a56561-64a4-3d0c-8faf-94942f4d26cb");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.png");

        /// <summary>
        /// Output order is fixed by index: SolveInstance writes index 0 for the model data and
        /// index 1 for the load section, so reordering these registrations would swap what each
        /// wire carries.
        /// </summary>
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var p0 = new Param_GenericObject();
            // Uses the same resource keys as input 0, so the pass-through output shows the same
            // name and nickname as the input it mirrors.
            pManager.AddParameter(p0, 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.dataFunc.Name"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.dataFunc.Nickname"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.dataFunc.Description"), 
                GH_ParamAccess.item);

            var p1 = new Param_GenericObject();
            pManager.AddParameter(p1, 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.result.Name"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.result.Nickname"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.result.Description"), 
                GH_ParamAccess.item);
        }

        /// <summary>
        /// SolveInstance reads the inputs by index: 0 model data, 1 member kind, 2 load type, 3
        /// values. The first three are item access, so Grasshopper calls SolveInstance once per
        /// matched set of items, while the values arrive as one whole list per call.
        /// </summary>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var p0 = new Param_GenericObject();
            pManager.AddParameter(p0, 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.dataFunc.Name"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.dataFunc.Nickname"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.dataFunc.Description"), 
                GH_ParamAccess.item);

            // Named values let the input offer these choices by label while still carrying plain
            // integers. Each label key names a tgkYJKElementKind member, and the number beside it
            // is what SolveInstance later casts to that enum, so the pairs have to agree with the
            // enum. The numbers jump (1, 11 to 15, 21, 22, 41 and on), so a new choice takes its
            // number from the enum, not from its place in this list.
            var p1 = new Param_Integer();
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.墙"), 1);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.柱"), 11);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.梁"), 12);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.支撑"), 13);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.次梁"), 14);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.圈梁"), 15);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.墙洞"), 21);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.板洞"), 22);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.楼梯"), 41);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.钢梯"), 42);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.悬挑板"), 62);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.预制板"), 64);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.楼板"), 65);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.空心板"), 66);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.柱帽"), 67);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.筏板"), 101);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.柱墩"), 102);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.桩"), 103);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.地基梁"), 104);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.承台"), 105);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.独基"), 106);
            p1.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgkYJKElementKind.拉梁"), 107);
            pManager.AddParameter(p1, 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.elemkind.Name"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.elemkind.Nickname"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.elemkind.Description"), 
                GH_ParamAccess.item);

            // Uses the same scheme for tgjkYJKLoadType: each integer is the value cast to that
            // enum in SolveInstance. The codes skip (8 then 10, 11 then 21, 24 then 61), so an
            // entry can't be added by counting on from its neighbour.
            var p2 = new Param_Integer();
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.均布荷载"), 1);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.左端均布"), 2);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.右端均布"), 3);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.集中荷载"), 4);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.柱垂直集中荷载"), 5);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.满布梯形"), 6);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.柱底部均布荷载"), 7);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.柱水平集中力"), 8);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.分布三角形"), 10);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.分布梯形"), 11);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.水平均布荷载"), 21);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.水平集中荷载"), 24);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.均布扭矩"), 61);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.集中扭矩右手螺旋dingze"), 64);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.楼板上的线荷载"), 71);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.楼板上的矩形集中力"), 74);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.墙面外梯形荷载"), 75);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.移动荷载"), 78);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.斜墙面外梯形荷载_法向"), 79);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.斜墙面外梯形荷载_沿墙"), 80);
            p2.AddNamedValue(ArchiToolkitResources.Get("IxviRenLib.YJK.API.tgjkYJKLoadType.斜梁均布"), 81);
            pManager.AddParameter(p2, 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.type.Name"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.type.Nickname"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.type.Description"), 
                GH_ParamAccess.item);

            // List access sends every number on the branch to DefGeneralLoad together. For
            // example, wiring {10.0, 2.5} with one member kind and one load type gives a single
            // solve that receives both values, not two solves.
            var p3 = new Param_Number();
            pManager.AddParameter(p3, 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.value.Name"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.value.Nickname"), 
                ArchiToolkitResources.Get("NortaFen.Component.IxvirenYJK.Component_DefGeneralLoad.value.Description"), 
                GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // The index on each read must match the registration order above. The model data is
            // read into a local because that same variable is passed by ref and then written back.
            DataFuncApplication.DataFunc df = (DataFuncApplication.DataFunc)ActiveObjectHelper.GetDataItem<DataFuncApplication.DataFunc>(DA, 0);
            TigerKinLib.YJK.API.tgkYJKElementKind element_kind2 = (TigerKinLib.YJK.API.tgkYJKElementKind)ActiveObjectHelper.GetDataItem<TigerKinLib.YJK.API.tgkYJKElementKind>(DA, 1);
            TigerKinLib.YJK.API.tgjkYJKLoadType load_kind3 = (TigerKinLib.YJK.API.tgjkYJKLoadType)ActiveObjectHelper.GetDataItem<TigerKinLib.YJK.API.tgjkYJKLoadType>(DA, 2);
            List<double> values4 = (List<double>)ActiveObjectHelper.GetDataList<double>(DA, 3);
            // DefGeneralLoad receives df by reference, so it can change or replace it. Its return
            // value is the load section sent to output 1.
            APIData.Mdl_LoadSect result = Comp_01_Load.DefGeneralLoad(ref df, element_kind2, load_kind3, values4);
            // This runs after the call, so output 0 carries df as DefGeneralLoad left it, not the
            // incoming value.
            ActiveObjectHelper.SetDataItem<DataFuncApplication.DataFunc>(DA, 0, df);
            ActiveObjectHelper.SetDataItem<APIData.Mdl_LoadSect>(DA, 1, result);
        }

        /// <summary>
        /// Only defers to the base class. The component has no fields of its own, so what is saved
        /// and restored is whatever GH_Component handles for its parameters.
        /// </summary>
        public override bool Read(GH_IReader reader)
        {
            return base.Read(reader);
        }

        /// <summary>
        /// Mirrors Read and writes nothing extra, so the two stay symmetric.
        /// </summary>
        public override bool Write(GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }
}
