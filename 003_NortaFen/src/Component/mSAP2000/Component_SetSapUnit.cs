using ArchiToolkit.Grasshopper;
using System;
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Drawing;
using SAP2000v1;
using GH_IO.Serialization;
using Grasshopper.Kernel;

namespace NortaFen.Component.mSAP2000
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed class Component_SetSapUnit : GH_Component
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_SetSapUnit";
        
        public Component_SetSapUnit() : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.IxvirenSAP"), ArchiToolkitResources.Get("Subcategory.07.工具 Utility")){}
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("ab89e7a8-d741-e5f7-d9f2-65471b45a791");
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_SetSapUnit.png");
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_Component.GH_InputParamManager pManager)
        {
            Grasshopper.Kernel.Parameters.Param_GenericObject param_0 = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            pManager.AddParameter(param_0, ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Name"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Description"), GH_ParamAccess.item);
            Grasshopper.Kernel.Parameters.Param_Integer param_1 = new Grasshopper.Kernel.Parameters.Param_Integer();
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.lb_in_F"), 1);
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.lb_ft_F"), 2);
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.kip_in_F"), 3);
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.kip_ft_F"), 4);
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.kN_mm_C"), 5);
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.kN_m_C"), 6);
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.kgf_mm_C"), 7);
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.kgf_m_C"), 8);
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.N_mm_C"), 9);
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.N_m_C"), 10);
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.Ton_mm_C"), 11);
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.Ton_m_C"), 12);
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.kN_cm_C"), 13);
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.kgf_cm_C"), 14);
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.N_cm_C"), 15);
            param_1.AddNamedValue(ArchiToolkitResources.Get($"SAP2000v1.eUnits.Ton_cm_C"), 16);
            pManager.AddParameter(param_1, ArchiToolkitResources.Get($"{ResourceKey}.units.Name"), ArchiToolkitResources.Get($"{ResourceKey}.units.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.units.Description"), GH_ParamAccess.item);
            Grasshopper.Kernel.Parameters.Param_Boolean param_2 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            param_2.SetPersistentData(false);
            pManager.AddParameter(param_2, ArchiToolkitResources.Get($"{ResourceKey}.runIt.Name"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Description"), GH_ParamAccess.item);
        }
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_Component.GH_OutputParamManager pManager)
        {
            Grasshopper.Kernel.Parameters.Param_GenericObject param_0 = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            pManager.AddParameter(param_0, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
        }
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            Io<object> sapmodel = ActiveObjectHelper.GetDataItem<object>(DA, 0);
            eUnits units = (eUnits) ActiveObjectHelper.GetDataItem<SAP2000v1.eUnits>(DA, 1);
            bool runIt = (bool) ActiveObjectHelper.GetDataItem<bool>(DA, 2);
            
            object result;
            result = Comp_07_Utility.SetSapUnit(sapmodel, units, runIt);
            
            ActiveObjectHelper.SetDataItem(DA, 0, result);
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
