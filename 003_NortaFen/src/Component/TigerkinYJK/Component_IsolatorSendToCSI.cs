/*
 * A Grasshopper component that passes an isolator, with an optional story name and an optional
 * curve, to Comp_05_IO.IsolatorSendToCSI and outputs the boolean it returns. It has four inputs
 * and one output, read and written by index in registration order: run flag, isolator, story name,
 * curve. It appears in the third exposure section of its subcategory, and its texts and icon are
 * looked up from ArchiToolkitResources under one key prefix. Saving and loading add nothing beyond
 * the base class.
 */
using System;
using System.Drawing;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using NortaFen.Component.IxvirenYJK;
using Grasshopper.Kernel.Parameters;
using TigerKinLib.CSIGHComp.Wrapper.ObjectModel;

namespace NortaFen.Component.TigerkinYJK
{
    /// <summary>
    ///     隔震支座发送到CSI
    /// </summary>
    public sealed class Component_IsolatorSendToCSI : GH_Component
    {
        /// <summary>
        /// Every resource lookup below builds on this prefix, including the per-parameter Name,
        /// Nickname and Description keys.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.TigerkinYJK.Component_IsolatorSendToCSI";

        public Component_IsolatorSendToCSI() : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
            ArchiToolkitResources.Get("Category.TigerkinYJK"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        public override Guid ComponentGuid
        {
            // Fixed so that saved definitions keep resolving to this component.
            get => new Guid("9d011011-963f-4c23-8030-be5079904f8c");
        }

        protected override Bitmap Icon
        {
            get => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");
        }

        public override GH_Exposure Exposure
        {
            // Tertiary places the component in the third group of its panel, after the primary
            // analyze component.
            get => GH_Exposure.tertiary;
        }

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // 参数RunIt
            var runIt = new Param_Boolean();
            // This shares the Comp_05_IO.runFlag default with the analyze component, so both start
            // in the same state.
            runIt.SetPersistentData(Comp_05_IO.runFlag);
            pManager.AddParameter(runIt, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
            // 参数isolator
            var isolator = new Param_GenericObject();
            pManager.AddParameter(isolator, ArchiToolkitResources.Get(ResourceKey + ".isolator.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".isolator.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".isolator.Description"), GH_ParamAccess.item);
            // 参数stroyName
            var stroyName = new Param_String();
            // Optional lets the component solve without a story name. The same applies to the
            // curve below.
            stroyName.Optional = true;
            pManager.AddParameter(stroyName, ArchiToolkitResources.Get(ResourceKey + ".stroyName.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".stroyName.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".stroyName.Description"), GH_ParamAccess.item);
            // 参数curve
            var curve = new Param_Curve();
            curve.Optional = true;
            pManager.AddParameter(curve, ArchiToolkitResources.Get(ResourceKey + ".curve.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".curve.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".curve.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // 参数Result
            var result = new Param_Boolean();
            pManager.AddParameter(result, ArchiToolkitResources.Get(ResourceKey + ".result.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // 输入
            var runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            // Indices 1 to 3 must match the registration order above. Inserting a new input shifts
            // every later index.
            var isolator = ActiveObjectHelper.GetDataItem<tgkIsolatorEntity>(DA, 1);
            var stroyName = ActiveObjectHelper.GetDataItem<string>(DA, 2);
            var curve = ActiveObjectHelper.GetDataItem<Rhino.Geometry.Curve>(DA, 3);

            // 方法
            var result = Comp_05_IO.IsolatorSendToCSI(this, runIt, isolator, stroyName, curve);

            // 输出
            ActiveObjectHelper.SetDataItem(DA, 0, result);
        }

        public override bool Read(GH_IO.Serialization.GH_IReader reader)
        {
            return base.Read(reader);
        }

        public override bool Write(GH_IO.Serialization.GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }
}
