/*
 * Exposes the total-settlement query as a canvas node, following the same pattern as the per-type
 * settlement node but with a different output set. It reads a run flag and a result controller and
 * passes both to Comp_06_Result.FoundationsettletotalFromControler. That call fills six lists
 * through out parameters, which are then written to the outputs. Labels and the icon come from
 * ArchiToolkitResources under this class's key prefix, and every socket is addressed by position.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using System.Collections.Generic;
using NortaFen.Component.IxvirenYJK;

namespace NortaFen.Component.mYJK
{
    public sealed class Component_FoundationsettletotalFromControler : GH_Component
    {
        /// <summary>
        /// Prefix for every resource lookup in this node. Each suffix appended below, such as
        /// .Raft_KF.Name, needs a matching entry in the resource table.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mYJK.Component_FoundationsettletotalFromControler";

        public Component_FoundationsettletotalFromControler() : base(
            ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
            ArchiToolkitResources.Get("Category.IxvirenYJK"),
            ArchiToolkitResources.Get("Subcategory.06b.结果 Result"))
        {
        }

        /// <summary>
        /// Saved definitions reconnect to this class through this id, so it must stay fixed and be
        /// unique among all components.
        /// </summary>
        public override Guid ComponentGuid => new Guid("f197f6e9-00d3-4371-b2be-37760fdab0b2");

        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mYJK.Component_FoundationsettletotalFromControler.png");

        /// <summary>
        /// Shows the node in the fourth exposure group of the subcategory panel.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.quarternary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            Param_Boolean param_boolean = new Param_Boolean();                                     // 注册输入参数类型
            // An unwired run input yields this persistent value, which is copied from
            // Comp_06_Result.runFlag when the input is registered.
            param_boolean.SetPersistentData(Comp_06_Result.runFlag);                                 // 初始化赋值
            pManager.AddParameter(param_boolean, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
            // Any object is accepted here, and the expected controller type is only requested when
            // SolveInstance reads slot 1.
            Param_GenericObject param_controler = new Param_GenericObject();                       // 注册输入参数类型
            pManager.AddParameter(param_controler, ArchiToolkitResources.Get(ResourceKey + ".controler.Name"), ArchiToolkitResources.Get(ResourceKey + ".controler.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".controler.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // The output layout differs from the per-type settlement node: there is no FeaElem
            // socket, Pile sits at position 4, and a Raft_KF list sits at position 5. Keep this
            // order in step with the SetDataList indices below.
            Param_GenericObject param_sjj = new Param_GenericObject();                                        // 注册输出参数类型
            pManager.AddParameter(param_sjj, ArchiToolkitResources.Get(ResourceKey + ".DJ.Name"), ArchiToolkitResources.Get(ResourceKey + ".DJ.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".DJ.Description"), GH_ParamAccess.list);
            Param_GenericObject param_sjp = new Param_GenericObject();                                        // 注册输出参数类型
            pManager.AddParameter(param_sjp, ArchiToolkitResources.Get(ResourceKey + ".CT.Name"), ArchiToolkitResources.Get(ResourceKey + ".CT.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".CT.Description"), GH_ParamAccess.list);
            Param_GenericObject param_sjf = new Param_GenericObject();                                        // 注册输出参数类型
            pManager.AddParameter(param_sjf, ArchiToolkitResources.Get(ResourceKey + ".Raft.Name"), ArchiToolkitResources.Get(ResourceKey + ".Raft.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Raft.Description"), GH_ParamAccess.list);
            Param_GenericObject param_sjbt = new Param_GenericObject();                                        // 注册输出参数类型
            pManager.AddParameter(param_sjbt, ArchiToolkitResources.Get(ResourceKey + ".FBeam.Name"), ArchiToolkitResources.Get(ResourceKey + ".FBeam.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".FBeam.Description"), GH_ParamAccess.list);
            Param_GenericObject param_sjz = new Param_GenericObject();                                        // 注册输出参数类型
            pManager.AddParameter(param_sjz, ArchiToolkitResources.Get(ResourceKey + ".Pile.Name"), ArchiToolkitResources.Get(ResourceKey + ".Pile.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Pile.Description"), GH_ParamAccess.list);
            Param_GenericObject param_rftkf = new Param_GenericObject();                                        // 注册输出参数类型
            pManager.AddParameter(param_rftkf, ArchiToolkitResources.Get(ResourceKey + ".Raft_KF.Name"), ArchiToolkitResources.Get(ResourceKey + ".Raft_KF.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Raft_KF.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)     // 使用solveInstance()方法来执行计算，获取数据data是从GetDataItem()中得到的
        {
            // Slot 0 holds the run flag and slot 1 holds the controller, which is wrapped in Io<>
            // and forwarded as is.
            bool runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);      // 参数索引从0开始
            Io<DataFuncApplication.JcResultDataFunc> value_Controler = ActiveObjectHelper.GetDataItem<DataFuncApplication.JcResultDataFunc>(DA, 1); // 参数索引从0开始
            // Unassigned on purpose: the out parameters of the next call must assign all six
            // before it returns.
            List<APIData.Mdl_jcResult_settle_total_DJ> resultDJ;
            List<APIData.Mdl_jcResult_settle_total_CT> resultCT;
            List<APIData.Mdl_jcResult_settle_total_Raft> resultRaft;
            List<APIData.Mdl_jcResult_settle_total_FBeam> resultBeam;
            List<APIData.Mdl_jcResult_settle_total_Pile> resultPile;
            // This is the only list whose type is not a settle_total model. It carries
            // Mdl_jcResult_antifloat_Raft rows and ends up on output 5.
            List<APIData.Mdl_jcResult_antifloat_Raft> resultRaft_KF;
            // The out arguments run in the order DJ, CT, Raft, FBeam, Pile, Raft_KF, which is also
            // the socket order below. Swapping two of them changes which socket gets which list.
            Comp_06_Result.FoundationsettletotalFromControler(runIt, value_Controler, out resultDJ, out resultCT, out resultRaft, out resultBeam, out resultPile, out resultRaft_KF);
            // Each list goes to the socket matching its out-parameter position, so resultPile goes
            // to 4 and resultRaft_KF to 5.
            ActiveObjectHelper.SetDataList(DA, 0, resultDJ);      // 参数索引从0开始
            ActiveObjectHelper.SetDataList(DA, 1, resultCT);      // 参数索引从0开始
            ActiveObjectHelper.SetDataList(DA, 2, resultRaft);      // 参数索引从0开始
            ActiveObjectHelper.SetDataList(DA, 3, resultBeam);      // 参数索引从0开始
            ActiveObjectHelper.SetDataList(DA, 4, resultPile);      // 参数索引从0开始
            ActiveObjectHelper.SetDataList(DA, 5, resultRaft_KF);      // 参数索引从0开始
        }

        /// <summary>
        /// Serialization adds no fields of its own, so only the base component state is stored.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
