using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using TigerKinLib.mGrasshopper;

namespace NortaFen.SAP2000
{
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_GetNameListOfCuts : Grasshopper.Kernel.GH_Component
    {
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.SAP2000.Component_GetNameListOfCuts";
        public Component_GetNameListOfCuts() : base(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetNameListOfCuts.Component.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetNameListOfCuts.Component.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetNameListOfCuts.Component.Description"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("Category.TigerkinSAP"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override System.Guid ComponentGuid
        {
            get => new System.Guid("151f1df1-3b21-4634-9f68-76f12d294386");
        }
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon
        {
            get => ArchiToolkit.Grasshopper.ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.SAP2000.Component_GetNameListOfCuts.png");
        }
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override Grasshopper.Kernel.GH_Exposure Exposure
        {
            get => Grasshopper.Kernel.GH_Exposure.quarternary;
        }
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterInputParams(Grasshopper.Kernel.GH_Component.GH_InputParamManager pManager)
        {
            Grasshopper.Kernel.Parameters.Param_GenericObject param_GenericObject = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            pManager.AddParameter(param_GenericObject, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetNameListOfCuts.sapmodel.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetNameListOfCuts.sapmodel.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetNameListOfCuts.sapmodel.Description"), Grasshopper.Kernel.GH_ParamAccess.item);
            Grasshopper.Kernel.Parameters.Param_Boolean param_Boolean = new Grasshopper.Kernel.Parameters.Param_Boolean();
            param_Boolean.SetPersistentData(false);
            pManager.AddParameter(param_Boolean, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetNameListOfCuts.runIt.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetNameListOfCuts.runIt.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetNameListOfCuts.runIt.Description"), Grasshopper.Kernel.GH_ParamAccess.item);
        }
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(Grasshopper.Kernel.GH_Component.GH_OutputParamManager pManager)
        {
            Grasshopper.Kernel.Parameters.Param_String param_String = new Grasshopper.Kernel.Parameters.Param_String();
            pManager.AddParameter(param_String, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetNameListOfCuts.result.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetNameListOfCuts.result.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetNameListOfCuts.result.Description"), Grasshopper.Kernel.GH_ParamAccess.list);
        }
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(Grasshopper.Kernel.IGH_DataAccess DA)
        {
            ArchiToolkit.Grasshopper.Io<object> sapmodel = ArchiToolkit.Grasshopper.ActiveObjectHelper.GetDataItem<object>(DA, 0);
            bool runIt = (bool)ArchiToolkit.Grasshopper.ActiveObjectHelper.GetDataItem<bool>(DA, 1);
            System.Collections.Generic.List<string> result = Comp_Model.GetNameListOfCuts(sapmodel, runIt);
            ArchiToolkit.Grasshopper.ActiveObjectHelper.SetDataList<string>(DA, 0, result);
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
