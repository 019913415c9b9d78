/*
 * Exposes one foundation-settlement query as a canvas node. It reads a run flag and a result
 * controller, passes both to Comp_06_Result.FoundationsettleFromControler, and publishes the six
 * lists that call fills through out parameters. All labels and the icon are looked up in
 * ArchiToolkitResources under one key prefix. Inputs and outputs are addressed only by position,
 * so the order of registration must match the indices used in SolveInstance.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using System.Collections.Generic;
using NortaFen.Component.IxvirenYJK;

namespace NortaFen.Component.mYJK
{
    public sealed class Component_FoundationsettleFromControler : GH_Component
    {
        /// <summary>
        /// Prefix for every localized string this node looks up. Keys are built by appending
        /// suffixes such as .Component.Name or .Pile.Description, so each suffix used below needs a
        /// matching entry in the resource table.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mYJK.Component_FoundationsettleFromControler";

        public Component_FoundationsettleFromControler() : base(
            ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
            ArchiToolkitResources.Get("Category.IxvirenYJK"),
            ArchiToolkitResources.Get("Subcategory.06b.结果 Result"))
        {
        }

        /// <summary>
        /// Grasshopper matches saved instances of the node to this class by this value, so it must
        /// stay fixed across builds and differ from every other component's id.
        /// </summary>
        public override Guid ComponentGuid => new Guid("f997f6e9-00d3-4371-b2be-47760fdab0b2");

        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mYJK.Component_FoundationsettleFromControler.png");

        /// <summary>
        /// Places the node in the fourth exposure group of its subcategory panel.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.quarternary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            Param_Boolean param_boolean = new Param_Boolean();                                     // 注册输入参数类型
            // When nothing is wired to this input, the persistent value is what it yields. The
            // default run state is therefore Comp_06_Result.runFlag as it stood when the input was
            // registered.
            param_boolean.SetPersistentData(Comp_06_Result.runFlag);                                 // 初始化赋值
            pManager.AddParameter(param_boolean, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
            // A generic parameter accepts any object, and SolveInstance requests it as
            // DataFuncApplication.JcResultDataFunc. It has item access, so there is one controller
            // per solve.
            Param_GenericObject param_controler = new Param_GenericObject();                       // 注册输入参数类型
            pManager.AddParameter(param_controler, ArchiToolkitResources.Get(ResourceKey + ".controler.Name"), ArchiToolkitResources.Get(ResourceKey + ".controler.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".controler.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // Six list outputs, one for each of DJ, CT, Raft, FBeam, FeaElem and Pile, at
            // positions 0 to 5. SetDataList writes to these positions, so reordering them here
            // without changing SolveInstance would send lists to the wrong sockets.
            Param_GenericObject param_sjj = new Param_GenericObject();                                        // 注册输出参数类型
            pManager.AddParameter(param_sjj, ArchiToolkitResources.Get(ResourceKey + ".DJ.Name"), ArchiToolkitResources.Get(ResourceKey + ".DJ.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".DJ.Description"), GH_ParamAccess.list);
            Param_GenericObject param_sjp = new Param_GenericObject();                                        // 注册输出参数类型
            pManager.AddParameter(param_sjp, ArchiToolkitResources.Get(ResourceKey + ".CT.Name"), ArchiToolkitResources.Get(ResourceKey + ".CT.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".CT.Description"), GH_ParamAccess.list);
            Param_GenericObject param_sjf = new Param_GenericObject();                                        // 注册输出参数类型
            pManager.AddParameter(param_sjf, ArchiToolkitResources.Get(ResourceKey + ".Raft.Name"), ArchiToolkitResources.Get(ResourceKey + ".Raft.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Raft.Description"), GH_ParamAccess.list);
            Param_GenericObject param_sjbt = new Param_GenericObject();                                        // 注册输出参数类型
            pManager.AddParameter(param_sjbt, ArchiToolkitResources.Get(ResourceKey + ".FBeam.Name"), ArchiToolkitResources.Get(ResourceKey + ".FBeam.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".FBeam.Description"), GH_ParamAccess.list);
            Param_GenericObject paramsjbe = new Param_GenericObject();                                        // 注册输出参数类型
            pManager.AddParameter(paramsjbe, ArchiToolkitResources.Get(ResourceKey + ".FeaElem.Name"), ArchiToolkitResources.Get(ResourceKey + ".FeaElem.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".FeaElem.Description"), GH_ParamAccess.list);
            Param_GenericObject param_sjz = new Param_GenericObject();                                        // 注册输出参数类型
            pManager.AddParameter(param_sjz, ArchiToolkitResources.Get(ResourceKey + ".Pile.Name"), ArchiToolkitResources.Get(ResourceKey + ".Pile.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Pile.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)     // 使用solveInstance()方法来执行计算，获取数据data是从GetDataItem()中得到的
        {
            // Slot 0 is the run flag and slot 1 the controller, matching the registration order.
            // The controller comes back wrapped in Io<> and is passed on unchanged.
            bool runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);      // 参数索引从0开始
            Io<DataFuncApplication.JcResultDataFunc> value_Controler = ActiveObjectHelper.GetDataItem<DataFuncApplication.JcResultDataFunc>(DA, 1); // 参数索引从0开始
            // These are left unassigned because the call below fills all six through out
            // parameters, which C# requires it to assign before it returns.
            List<APIData.Mdl_jcResult_settle_DJ> resultDJ;
            List<APIData.Mdl_jcResult_settle_CT> resultCT;
            List<APIData.Mdl_jcResult_settle_Raft> resultRaft;
            List<APIData.Mdl_jcResult_settle_FBeam> resultFBeam;
            List<APIData.Mdl_jcResult_settle_FeaElem> resultFeaElem;
            List<APIData.Mdl_jcResult_settle_Pile> resultPile;
            // All reading of results happens inside this call, including whatever it does when
            // runIt is false. This component only forwards the lists that come back.
            Comp_06_Result.FoundationsettleFromControler(runIt, value_Controler, out resultDJ, out resultCT, out resultRaft, out resultFBeam, out resultFeaElem, out resultPile);
            // Each list goes to the socket matching its out-parameter position, for example
            // resultFeaElem to socket 4 and resultPile to socket 5.
            ActiveObjectHelper.SetDataList(DA, 0, resultDJ);      // 参数索引从0开始
            ActiveObjectHelper.SetDataList(DA, 1, resultCT);      // 参数索引从0开始
            ActiveObjectHelper.SetDataList(DA, 2, resultRaft);      // 参数索引从0开始
            ActiveObjectHelper.SetDataList(DA, 3, resultFBeam);      // 参数索引从0开始
            ActiveObjectHelper.SetDataList(DA, 4, resultFeaElem);      // 参数索引从0开始
            ActiveObjectHelper.SetDataList(DA, 5, resultPile);      // 参数索引从0开始
        }

        /// <summary>
        /// Adds nothing to what GH_Component stores, so only the standard component and parameter
        /// state is saved and restored.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
