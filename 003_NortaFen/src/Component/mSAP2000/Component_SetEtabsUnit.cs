using System;
using ArchiToolkit.Grasshopper;
using Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using Rhino.Geometry;
using Rhino.Render;
using System.Windows;
using System.Windows.Media;

namespace NortaFen.Component.mSAP2000
{
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_SetEtabsUnit : GH_Component
    {
        public Component_SetEtabsUnit() : base(ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetEtabsUnit.Component.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetEtabsUnit.Component.Nickname"),
            ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetEtabsUnit.Component.Description"), ArchiToolkitResources.Get("Category.TigerkinSAP"), ArchiToolkitResources.Get("Subcategory.07.工具 Utility"))
        {
        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("e0973afd-d52b-8d73-3045-6fa67781be9e");

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_SetEtabsUnit";

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon($"NortaFen.Icons.NortaFen.Component.mSAP2000.Component_SetEtabsUnit.png");

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            Param_GenericObject param_GenericObject_0_Nsome_17 = new Param_GenericObject();
            pManager.AddParameter(param_GenericObject_0_Nsome_17, ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetEtabsUnit.etmodel.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetEtabsUnit.etmodel.Nickname"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetEtabsUnit.etmodel.Description"), GH_ParamAccess.item);

            Param_Integer param_Integer_1_Eunitlb_in_F_1 = new Param_Integer();
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.lb_in_F"), 1);
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.lb_ft_F"), 2);
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.kip_in_F"), 3);
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.kip_ft_F"), 4);
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.kN_mm_C"), 5);
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.kN_m_C"), 6);
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.kgf_mm_C"), 7);
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.kgf_m_C"), 8);
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.N_mm_C"), 9);
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.N_m_C"), 10);
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.Ton_mm_C"), 11);
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.Ton_m_C"), 12);
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.kN_cm_C"), 13);
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.kgf_cm_C"), 14);
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.N_cm_C"), 15);
            param_Integer_1_Eunitlb_in_F_1.AddNamedValue(ArchiToolkitResources.Get($"ETABSv1.eUnits.Ton_cm_C"), 16);
            pManager.AddParameter(param_Integer_1_Eunitlb_in_F_1, ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetEtabsUnit.units.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetEtabsUnit.units.Nickname"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetEtabsUnit.units.Description"), GH_ParamAccess.item);

            Param_Boolean param_Boolean_2_OptionT_False = new Param_Boolean();
            param_Boolean_2_OptionT_False.SetPersistentData(false);
            pManager.AddParameter(param_Boolean_2_OptionT_False, ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetEtabsUnit.runIt.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetEtabsUnit.runIt.Nickname"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetEtabsUnit.runIt.Description"), GH_ParamAccess.item);

        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            Param_GenericObject param_GenericObject_0 = new Param_GenericObject();
            pManager.AddParameter(param_GenericObject_0, ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetEtabsUnit.result.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetEtabsUnit.result.Nickname"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetEtabsUnit.result.Description"), GH_ParamAccess.item);

        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var p0 = ActiveObjectHelper.GetDataItem<object>(DA, 0);
            var p1 = ActiveObjectHelper.GetDataItem<ETABSv1.eUnits>(DA, 1);
            var p2 = ActiveObjectHelper.GetDataItem<bool>(DA, 2);
            var result = Comp_07_Utility.SetEtabsUnit(p0, p1, p2);
            ActiveObjectHelper.SetDataItem(DA, 0, result);
        }
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override bool Read(GH_IO.Serialization.GH_IReader reader)
        {
            return base.Read(reader);
        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override bool Write(GH_IO.Serialization.GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }
}
