/*
 * Builds a DataFunc object from model data, behind a Boolean switch. SolveInstance reads the
 * switch and a Hi_DbModelData item, then hands both to Comp_05_IO.BuildDataFunc. The returned
 * DataFunc is written to the single output. The switch's default comes from the static
 * Comp_05_IO.runFlag at the time the input is registered.
 */
using System;
using System.Drawing;
#pragma warning disable 0108
namespace NortaFen.Component.TigerkinYJK
{
    using APIData;
    using ArchiToolkit.Grasshopper;
    using Grasshopper.Kernel;
    using Grasshopper.Kernel.Data;
    using Grasshopper.Kernel.Types;
    using Grasshopper.Kernel.Parameters;
    using GH_IO.Serialization;
    using DataFuncApplication;
    using NortaFen.Component.IxvirenYJK;

    public sealed class Component_BuildDataFunc : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.TigerkinYJK.Component_BuildDataFunc";

        public Component_BuildDataFunc() : base(
            ArchiToolkitResources.Get("NortaFen.Component.TigerkinYJK.Component_BuildDataFunc.Component.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.TigerkinYJK.Component_BuildDataFunc.Component.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.TigerkinYJK.Component_BuildDataFunc.Component.Description"),
            ArchiToolkitResources.Get("Category.TigerkinYJK"),
            ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        /// <summary>
        /// Fixed identity used by saved definitions; changing it breaks loading of existing files.
        /// </summary>
        public override Guid ComponentGuid => new Guid("bed197d9-0a0d-938e-cc70-9b0cb7c30c56");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.TigerkinYJK.Component_BuildDataFunc.png");

        /// <summary>
        /// Exposure is not overridden here, so toolbar placement uses the GH_Component default.
        /// </summary>
        protected override void RegisterInputParams(GH_Component.GH_InputParamManager pManager)
        {
            var runflag = new Param_Boolean();
            // The bool is boxed into persistent data at registration, so the switch keeps the
            // value runFlag had then. Later changes to runFlag do not update components already
            // placed, and a wired value overrides this default.
            runflag.SetPersistentData(new object[] { Comp_05_IO.runFlag });
            pManager.AddParameter(runflag, ArchiToolkitResources.Get(ResourceKey + ".runflag.Name"), ArchiToolkitResources.Get(ResourceKey + ".runflag.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runflag.Description"), GH_ParamAccess.item);
            var data = new Param_GenericObject();
            // Unlike the switch, the data input gets no persistent value.
            pManager.AddParameter(data, ArchiToolkitResources.Get(ResourceKey + ".data.Name"), ArchiToolkitResources.Get(ResourceKey + ".data.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".data.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_Component.GH_OutputParamManager pManager)
        {
            var result = new Param_GenericObject();
            pManager.AddParameter(result, ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Index 0 is the switch and index 1 the data, following registration order.
            var ip_runflag = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            var ip_data = (Hi_DbModelData)ActiveObjectHelper.GetDataItem<Hi_DbModelData>(DA, 1);
            // This method never branches on the flag itself, so whether a DataFunc is built when
            // the flag is false is decided inside BuildDataFunc.
            var result = Comp_05_IO.BuildDataFunc(ip_runflag, ip_data);
            ActiveObjectHelper.SetDataItem<DataFunc>(DA, 0, result);
        }

        /// <summary>
        /// Read and Write only delegate to GH_Component; no extra state is saved or restored.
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
