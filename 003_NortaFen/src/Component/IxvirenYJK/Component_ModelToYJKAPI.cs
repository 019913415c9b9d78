/*
 * Collects a run flag, a way of sending, a model database object and an optional list of extra
 * items, passes all four to Comp_05_IO.ModelToYJKAPI, and outputs the boolean it returns. The way
 * of sending is an integer input that offers the two ToYJKWay members as named values.
 * SolveInstance reads that integer as the enum, so the named values and the enum must stay in
 * line. Default values come from Comp_05_IO.runFlag and Comp_05_IO.myway.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using ArchiToolkit.Grasshopper;
using GH_IO.Serialization;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.Component.IxvirenYJK
{
    /// <summary>
    /// Component_ModelToYJKAPI
    /// </summary>
    public sealed class Component_ModelToYJKAPI : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.IxvirenYJK." + nameof(Component_ModelToYJKAPI);
        public Component_ModelToYJKAPI() :
            base(
                ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"),
                ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"),
                ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"),
                ArchiToolkitResources.Get("Category.IxvirenYJK"),
                ArchiToolkitResources.Get("Subcategory.05.分析 Analyze")
                )
        { }
        /// <summary>
        /// Tertiary exposure places this component in a later group of the subcategory than the
        /// secondary reading component.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.tertiary;
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon($"NortaFen.Icons.{ResourceKey}.png");
        /// <summary>
        /// Saved documents find the component by this GUID, so it must not change.
        /// </summary>
        public override Guid ComponentGuid => Guid.Parse("4055e159-4444-4fdb-b142-ae6c23e65170");

        /// <summary>
        /// 设置输入
        /// </summary>
        /// <param name="pManager">输入参数管理器</param>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var runParam = new Param_Boolean();
            // The run flag default is the same Comp_05_IO.runFlag value that the reading component
            // uses.
            runParam.SetPersistentData(Comp_05_IO.runFlag);
            pManager.AddParameter(runParam,
             ArchiToolkitResources.Get($"{ResourceKey}.runIt.Name"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Description"), GH_ParamAccess.item);

            var methodParam = new Param_Integer();
            // Comp_05_IO.myway sets the way that is used when the method input is not wired.
            methodParam.SetPersistentData(Comp_05_IO.myway);
            // Each named value stores the integer cast of a ToYJKWay member, so a document saved
            // with a choice depends on the enum's numbering staying the same.
            methodParam.AddNamedValue(ArchiToolkitResources.Get($"NortaFen.Component.IxvirenYJK.Comp_05_IO.ToYJKWay.{nameof(Comp_05_IO.ToYJKWay.局部更新)}"), (int)Comp_05_IO.ToYJKWay.局部更新);
            methodParam.AddNamedValue(ArchiToolkitResources.Get($"NortaFen.Component.IxvirenYJK.Comp_05_IO.ToYJKWay.{nameof(Comp_05_IO.ToYJKWay.重新生成)}"), (int)Comp_05_IO.ToYJKWay.重新生成);
            pManager.AddParameter(methodParam,
            ArchiToolkitResources.Get($"{ResourceKey}.method.Name"), ArchiToolkitResources.Get($"{ResourceKey}.method.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.method.Description"), GH_ParamAccess.item);


            // Input 2 is read in SolveInstance as APIData.Hi_DbModelData, even though the
            // parameter accepts any object.
            pManager.AddParameter(new Param_GenericObject(),
                ArchiToolkitResources.Get($"{ResourceKey}.DB.Name"),
                ArchiToolkitResources.Get($"{ResourceKey}.DB.Nickname"),
                ArchiToolkitResources.Get($"{ResourceKey}.DB.Description"),
                GH_ParamAccess.item);

            // Because this input is Optional, the component can still solve when no extra items
            // are supplied.
            pManager.AddParameter(new Param_GenericObject()
            {
                Optional = true
            },
                ArchiToolkitResources.Get($"{ResourceKey}.addition.Name"), ArchiToolkitResources.Get($"{ResourceKey}.addition.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.addition.Description"), GH_ParamAccess.list);
        }

        /// <summary>
        /// 设置输出
        /// </summary>
        /// <param name="pManager">输出参数管理器</param>
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // Output 0 is the single boolean that ModelToYJKAPI returns.
            pManager.AddParameter(new Param_Boolean(), ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
        }

        /// <summary>
        /// 执行命令部分
        /// </summary>
        /// <param name="DA">输出参数获取</param>
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            bool run = ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            // Input 1 is read directly as ToYJKWay, so it relies on the integer matching one of
            // the enum's members.
            Comp_05_IO.ToYJKWay method = ActiveObjectHelper.GetDataItem<Comp_05_IO.ToYJKWay>(DA, 1);
            var dbio = ActiveObjectHelper.GetDataItem<APIData.Hi_DbModelData>(DA, 2);
            // Input 3 is read with list access as plain objects, and their types are left for
            // ModelToYJKAPI to handle.
            List<object> tt = ActiveObjectHelper.GetDataList<object>(DA, 3);

            // The run flag is passed on with the other inputs and is not checked here.
            var res = Comp_05_IO.ModelToYJKAPI(run, method, dbio, tt);
            ActiveObjectHelper.SetDataItem(DA, 0, res);
        }

        /// <summary>
        /// Read and Write only call the base methods, so no extra state is stored.
        /// </summary>
        public override bool Read(GH_IReader reader)
        {
            return base.Read(reader);
        }

        public override bool Write(GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }
}
