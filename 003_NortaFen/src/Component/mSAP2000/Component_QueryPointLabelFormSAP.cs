using ArchiToolkit.Grasshopper;
using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using GH_IO.Serialization;
using Grasshopper.Kernel;
using Rhino.Geometry;

namespace NortaFen.Component.mSAP2000
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed class Component_QueryPointLabelFormSAP : GH_Component
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_QueryPointLabelFormSAP";
        
        public Component_QueryPointLabelFormSAP() : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.IxvirenSAP"), ArchiToolkitResources.Get("Subcategory.07.工具 Utility")){}
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("4c0d4ec5-96f9-79f8-a903-9ecb14c481e7");
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_QueryPointLabelFormSAP.png");
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_Component.GH_InputParamManager pManager)
        {
            Grasshopper.Kernel.Parameters.Param_GenericObject param_0 = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            pManager.AddParameter(param_0, ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Name"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Description"), GH_ParamAccess.item);
            Grasshopper.Kernel.Parameters.Param_Point param_1 = new Grasshopper.Kernel.Parameters.Param_Point();
            pManager.AddParameter(param_1, ArchiToolkitResources.Get($"{ResourceKey}.pts.Name"), ArchiToolkitResources.Get($"{ResourceKey}.pts.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.pts.Description"), GH_ParamAccess.list);
            Grasshopper.Kernel.Parameters.Param_Boolean param_2 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            param_2.SetPersistentData(false);
            pManager.AddParameter(param_2, ArchiToolkitResources.Get($"{ResourceKey}.runIt.Name"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Description"), GH_ParamAccess.item);
            Grasshopper.Kernel.Parameters.Param_Number param_3 = new Grasshopper.Kernel.Parameters.Param_Number();
            param_3.SetPersistentData(0.001);
            pManager.AddParameter(param_3, ArchiToolkitResources.Get($"{ResourceKey}.tolerance.Name"), ArchiToolkitResources.Get($"{ResourceKey}.tolerance.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.tolerance.Description"), GH_ParamAccess.item);
        }
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_Component.GH_OutputParamManager pManager)
        {
            Grasshopper.Kernel.Parameters.Param_String param_0 = new Grasshopper.Kernel.Parameters.Param_String();
            pManager.AddParameter(param_0, ArchiToolkitResources.Get($"{ResourceKey}.labels.Name"), ArchiToolkitResources.Get($"{ResourceKey}.labels.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.labels.Description"), GH_ParamAccess.list);
            Grasshopper.Kernel.Parameters.Param_GenericObject param_1 = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            pManager.AddParameter(param_1, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
        }
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            Io<object> sapmodel = ActiveObjectHelper.GetDataItem<object>(DA, 0);
            List<Point3d> pts = (List<Point3d>) ActiveObjectHelper.GetDataList<Point3d>(DA, 1);
            bool runIt = (bool) ActiveObjectHelper.GetDataItem<bool>(DA, 2);
            double tolerance = (double) ActiveObjectHelper.GetDataItem<double>(DA, 3);
            
            object result;
            List<System.String> labels;
            result = Comp_07_Utility.QueryPointLabelFormSAP(sapmodel, pts, out labels, runIt, tolerance);
            
            ActiveObjectHelper.SetDataList(DA, 0, labels);
            ActiveObjectHelper.SetDataItem(DA, 1, result);
        }
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Read(GH_IReader reader)
        {
            return base.Read(reader);
        }
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Write(GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }
}
