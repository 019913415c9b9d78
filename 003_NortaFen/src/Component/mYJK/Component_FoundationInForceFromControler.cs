using System;
using APIData;
using ArchiToolkit.Grasshopper;
using DataFuncApplication;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using GH_IO.Serialization;

namespace NortaFen.Component.mYJK
{
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_FoundationInForceFromControler : GH_Component
    {
        public Component_FoundationInForceFromControler()
          : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
                ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
                ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                ArchiToolkitResources.Get("Category.IxvirenYJK"),
                ArchiToolkitResources.Get("Subcategory.06b.结果 Result"))
        {
        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("05980425-d0f6-4a05-8f90-a3aa7df4f3e3");
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mYJK.Component_FoundationInForceFromControler.png");
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override GH_Exposure Exposure => GH_Exposure.quarternary;
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component.mYJK.Component_FoundationInForceFromControler";
        
        [System.Diagnostics.DebuggerNonUserCode]
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        protected override void RegisterInputParams(GH_Component.GH_InputParamManager pManager)
        {
            var item_0 = new Param_Boolean();
            item_0.SetPersistentData(Comp_06_Result.runFlag); 
            var item_1 = new Param_GenericObject();
            pManager.AddParameter(item_0, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
            pManager.AddParameter(item_1, ArchiToolkitResources.Get(ResourceKey + ".controler.Name"), ArchiToolkitResources.Get(ResourceKey + ".controler.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".controler.Description"), GH_ParamAccess.item);
        }

        [System.Diagnostics.DebuggerNonUserCode]
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        protected override void RegisterOutputParams(GH_Component.GH_OutputParamManager pManager)
        {
            var item_0 = new Param_GenericObject();
            var item_1 = new Param_GenericObject();
            var item_2 = new Param_GenericObject();
            var item_3 = new Param_GenericObject();
            var item_4 = new Param_GenericObject();
            var item_5 = new Param_GenericObject();
            pManager.AddParameter(item_0, ArchiToolkitResources.Get(ResourceKey + ".DJ.Name"), ArchiToolkitResources.Get(ResourceKey + ".DJ.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".DJ.Description"), GH_ParamAccess.list);
            pManager.AddParameter(item_1, ArchiToolkitResources.Get(ResourceKey + ".CT.Name"), ArchiToolkitResources.Get(ResourceKey + ".CT.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".CT.Description"), GH_ParamAccess.list);
            pManager.AddParameter(item_2, ArchiToolkitResources.Get(ResourceKey + ".CTBeam.Name"), ArchiToolkitResources.Get(ResourceKey + ".CTBeam.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".CTBeam.Description"), GH_ParamAccess.list);
            pManager.AddParameter(item_3, ArchiToolkitResources.Get(ResourceKey + ".FeaElem.Name"), ArchiToolkitResources.Get(ResourceKey + ".FeaElem.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".FeaElem.Description"), GH_ParamAccess.list);
            pManager.AddParameter(item_4, ArchiToolkitResources.Get(ResourceKey + ".FBeam.Name"), ArchiToolkitResources.Get(ResourceKey + ".FBeam.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".FBeam.Description"), GH_ParamAccess.list);
            pManager.AddParameter(item_5, ArchiToolkitResources.Get(ResourceKey + ".LL.Name"), ArchiToolkitResources.Get(ResourceKey + ".LL.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".LL.Description"), GH_ParamAccess.list);
        }

        [System.Diagnostics.DebuggerNonUserCode]
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var item_0 = ActiveObjectHelper.GetDataItem<System.Boolean>(DA, 0);
            var item_1 = ActiveObjectHelper.GetDataItem<DataFuncApplication.JcResultDataFunc>(DA, 1);
            Comp_06_Result.FoundationInForceFromControler(item_0, item_1, out var item_2, out var item_3, out var item_4, out var item_5, out var item_6, out var item_7);
            ActiveObjectHelper.SetDataList(DA, 0, item_2);
            ActiveObjectHelper.SetDataList(DA, 1, item_3);
            ActiveObjectHelper.SetDataList(DA, 2, item_4);
            ActiveObjectHelper.SetDataList(DA, 3, item_5);
            ActiveObjectHelper.SetDataList(DA, 4, item_6);
            ActiveObjectHelper.SetDataList(DA, 5, item_7);
        }

        [System.Diagnostics.DebuggerNonUserCode]
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        public override bool Read(GH_IReader reader)
        {
            return base.Read(reader);
        }
            
        [System.Diagnostics.DebuggerNonUserCode]
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        public override bool Write(GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }
}
