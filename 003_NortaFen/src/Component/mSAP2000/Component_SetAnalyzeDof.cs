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
    public sealed class Component_SetAnalyzeDof : GH_Component
    {
        public Component_SetAnalyzeDof() : base(ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.Component.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.Component.Nickname"),
            ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.Component.Description"), ArchiToolkitResources.Get("Category.TigerkinSAP"), ArchiToolkitResources.Get("Subcategory.07.工具 Utility"))
        {
        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("93d04d08-d7aa-e535-fd6b-99470b8a0b58");

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_SetAnalyzeDof";

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon($"NortaFen.Icons.NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.png");

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            Param_GenericObject param_GenericObject_0_Nsome_9 = new Param_GenericObject();
            pManager.AddParameter(param_GenericObject_0_Nsome_9, ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.sapmodel.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.sapmodel.Nickname"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.sapmodel.Description"), GH_ParamAccess.item);

            Param_Boolean param_Boolean_1_OptionT_False = new Param_Boolean();
            param_Boolean_1_OptionT_False.SetPersistentData(false);
            pManager.AddParameter(param_Boolean_1_OptionT_False, ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.runIt.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.runIt.Nickname"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.runIt.Description"), GH_ParamAccess.item);

            Param_Boolean param_Boolean_2_OptionT_True = new Param_Boolean();
            param_Boolean_2_OptionT_True.SetPersistentData(true);
            pManager.AddParameter(param_Boolean_2_OptionT_True, ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.ux.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.ux.Nickname"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.ux.Description"), GH_ParamAccess.item);

            Param_Boolean param_Boolean_3_OptionT_True = new Param_Boolean();
            param_Boolean_3_OptionT_True.SetPersistentData(true);
            pManager.AddParameter(param_Boolean_3_OptionT_True, ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.uy.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.uy.Nickname"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.uy.Description"), GH_ParamAccess.item);

            Param_Boolean param_Boolean_4_OptionT_True = new Param_Boolean();
            param_Boolean_4_OptionT_True.SetPersistentData(true);
            pManager.AddParameter(param_Boolean_4_OptionT_True, ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.uz.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.uz.Nickname"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.uz.Description"), GH_ParamAccess.item);

            Param_Boolean param_Boolean_5_OptionT_True = new Param_Boolean();
            param_Boolean_5_OptionT_True.SetPersistentData(true);
            pManager.AddParameter(param_Boolean_5_OptionT_True, ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.rx.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.rx.Nickname"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.rx.Description"), GH_ParamAccess.item);

            Param_Boolean param_Boolean_6_OptionT_True = new Param_Boolean();
            param_Boolean_6_OptionT_True.SetPersistentData(true);
            pManager.AddParameter(param_Boolean_6_OptionT_True, ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.ry.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.ry.Nickname"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.ry.Description"), GH_ParamAccess.item);

            Param_Boolean param_Boolean_7_OptionT_True = new Param_Boolean();
            param_Boolean_7_OptionT_True.SetPersistentData(true);
            pManager.AddParameter(param_Boolean_7_OptionT_True, ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.rz.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.rz.Nickname"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.rz.Description"), GH_ParamAccess.item);

        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            Param_Boolean param_Boolean_0 = new Param_Boolean();
            pManager.AddParameter(param_Boolean_0, ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.success.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.success.Nickname"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.success.Description"), GH_ParamAccess.item);

            Param_GenericObject param_GenericObject_1 = new Param_GenericObject();
            pManager.AddParameter(param_GenericObject_1, ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.result.Name"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.result.Nickname"), ArchiToolkitResources.Get($"NortaFen.Component.mSAP2000.Component_SetAnalyzeDof.result.Description"), GH_ParamAccess.item);

        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var p0 = ActiveObjectHelper.GetDataItem<object>(DA, 0);
            var p1 = ActiveObjectHelper.GetDataItem<bool>(DA, 1);
            var p2 = ActiveObjectHelper.GetDataItem<bool>(DA, 2);
            var p3 = ActiveObjectHelper.GetDataItem<bool>(DA, 3);
            var p4 = ActiveObjectHelper.GetDataItem<bool>(DA, 4);
            var p5 = ActiveObjectHelper.GetDataItem<bool>(DA, 5);
            var p6 = ActiveObjectHelper.GetDataItem<bool>(DA, 6);
            var p7 = ActiveObjectHelper.GetDataItem<bool>(DA, 7);
            bool p0_0 = default(bool);
            var result = Comp_07_Utility.SetAnalyzeDof(p0, out p0_0, p1, p2, p3, p4, p5, p6, p7);
            ActiveObjectHelper.SetDataItem(DA, 0, p0_0);
            ActiveObjectHelper.SetDataItem(DA, 1, result);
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
