using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using Grasshopper;
using Grasshopper.Kernel;
using Rhino;
using Rhino.Geometry;

using TigerKinLib;

using TigerKinLib.StructureAnalyze.SlabComfort.Service;

using Grasshopper.Kernel.Types;
using Grasshopper.Kernel.Data;
using ArchiToolkit.Grasshopper;

namespace NortaFen
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed class Component_RhythmicLoad : TigerkinBaseComp
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
private const string ResourceKey = "NortaFen.Component_RhythmicLoad";
        public Component_RhythmicLoad()
          : base(
                ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_RhythmicLoad.Component.Name"),
                ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_RhythmicLoad.Component.Nickname"),
                ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.Component_RhythmicLoad.Component.Description"),
                ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("Category.Tigerkin"),
                ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("Subcategory.03.荷载 Load"))
        { }

        /// <summary>Gets unique ID for this component. Do not change this ID after release.</summary>
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid
        {
            get { return new Guid("8fbf302f-c58c-ecb5-6746-1b9c996f8399"); }
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon
        {
            get { return ArchiToolkit.Grasshopper.ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_RhythmicLoad.png"); }
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override GH_Exposure Exposure
        {
            get { return GH_Exposure.tertiary; }
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_Component.GH_InputParamManager pManager)
        {
            this.RegisterInputParam_Q(pManager);
            this.RegisterInputParam_f(pManager);
            this.RegisterInputParam_type(pManager);
            this.RegisterInputParam_deltaT(pManager);
            this.RegisterInputParam_timeSpan(pManager);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_Component.GH_OutputParamManager pManager)
        {
            this.RegisterOutputParam_f1(pManager);
            this.RegisterOutputParam_times(pManager);
            this.RegisterOutputParam_values(pManager);
        }

        private void RegisterInputParam_Q(GH_Component.GH_InputParamManager pManager)
        {
            var param = new Grasshopper.Kernel.Parameters.Param_Number();
            param.SetPersistentData(IxvirenForGH_Load.crowload);
            pManager.AddParameter(param,
                ArchiToolkitResources.Get(ResourceKey + ".Q.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".Q.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".Q.Description"),
                GH_ParamAccess.item);
        }

        private void RegisterInputParam_f(GH_Component.GH_InputParamManager pManager)
        {
            var param = new Grasshopper.Kernel.Parameters.Param_Number();
            param.SetPersistentData(IxvirenForGH_Load.freq);
            pManager.AddParameter(param,
                ArchiToolkitResources.Get(ResourceKey + ".f.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".f.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".f.Description"),
                GH_ParamAccess.item);
        }

        private void RegisterInputParam_type(GH_Component.GH_InputParamManager pManager)
        {
            var param = new Grasshopper.Kernel.Parameters.Param_Integer();
            param.SetPersistentData(IxvirenForGH_Load.mtype);
            param.AddNamedValue(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("TigerKinLib.StructureAnalyze.SlabComfort.Service.ComfortHelper.rhythmicType.跳舞"), 0);
            param.AddNamedValue(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("TigerKinLib.StructureAnalyze.SlabComfort.Service.ComfortHelper.rhythmicType.看台活动"), 1);
            param.AddNamedValue(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("TigerKinLib.StructureAnalyze.SlabComfort.Service.ComfortHelper.rhythmicType.看台活动无固定位"), 2);
            param.AddNamedValue(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("TigerKinLib.StructureAnalyze.SlabComfort.Service.ComfortHelper.rhythmicType.健身操"), 3);

            pManager.AddParameter(param,
                ArchiToolkitResources.Get(ResourceKey + ".type.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".type.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".type.Description"),
                GH_ParamAccess.item);
        }

        private void RegisterInputParam_deltaT(GH_Component.GH_InputParamManager pManager)
        { 
            var param = new Grasshopper.Kernel.Parameters.Param_Number();
            param.SetPersistentData(IxvirenForGH_Load.deltat);
            pManager.AddParameter(param,
                ArchiToolkitResources.Get(ResourceKey + ".deltaT.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".deltaT.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".deltaT.Description"),
                GH_ParamAccess.item);
        }

        private void RegisterInputParam_timeSpan(GH_Component.GH_InputParamManager pManager)
        { 
            var param = new Grasshopper.Kernel.Parameters.Param_Number();
            param.SetPersistentData(IxvirenForGH_Load.tspan);
            pManager.AddParameter(param,
                ArchiToolkitResources.Get(ResourceKey + ".timeSpan.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".timeSpan.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".timeSpan.Description"),
                GH_ParamAccess.item);
        }


        private void RegisterOutputParam_f1(GH_Component.GH_OutputParamManager pManager)
        {
            var param = new Grasshopper.Kernel.Parameters.Param_Number();
            pManager.AddParameter(param,
                ArchiToolkitResources.Get(ResourceKey + ".f1.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".f1.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".f1.Description"),
                GH_ParamAccess.list);
        }

        private void RegisterOutputParam_times(GH_Component.GH_OutputParamManager pManager)
        {
            var param = new Grasshopper.Kernel.Parameters.Param_Number();
            pManager.AddParameter(param,
                ArchiToolkitResources.Get(ResourceKey + ".times.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".times.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".times.Description"),
                GH_ParamAccess.tree);
        }

        private void RegisterOutputParam_values(GH_Component.GH_OutputParamManager pManager)
        {
            var param = new Grasshopper.Kernel.Parameters.Param_Number();
            pManager.AddParameter(param,
                ArchiToolkitResources.Get(ResourceKey + ".values.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".values.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".values.Description"),
                GH_ParamAccess.tree);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            this.RunScript(DA);
        }

        private void RunScript(Grasshopper.Kernel.IGH_DataAccess DA)
        {
            #region Get Inputs

            var Q = (double)ActiveObjectHelper.GetDataItem<double>(DA, 0);
            var f = (double)ActiveObjectHelper.GetDataItem<double>(DA, 1);
            var type = (ComfortHelper.rhythmicType)ActiveObjectHelper.GetDataItem<ComfortHelper.rhythmicType>(DA, 2);
            var deltaT = (double)ActiveObjectHelper.GetDataItem<double>(DA, 3);
            var timeSpan = (double)ActiveObjectHelper.GetDataItem<double>(DA, 4);

            #endregion

            IxvirenForGH_Load.RhythmicLoad(Q, f, type, deltaT, timeSpan,
                out List<double> times, out GH_Structure<GH_Number> values, out GH_Structure<GH_Number> result);



            #region Set Outputs

            ActiveObjectHelper.SetDataList<double>(DA, 0, times);
            ActiveObjectHelper.SetDataTree(DA, 1, values);
            ActiveObjectHelper.SetDataTree(DA, 2, result);

            #endregion
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Read(GH_IO.Serialization.GH_IReader reader)
        {
            return base.Read(reader);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Write(GH_IO.Serialization.GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }


}
