using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using System;
using System.Collections.Generic;
using TigerKinLib.mGrasshopper;

namespace NortaFen.SAP2000
{
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_ParseDBSection : GH_Component
    {
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        const string ResourceKey = "NortaFen.SAP2000.Component_ParseDBSection";
        public Component_ParseDBSection()
          : base(
              ArchiToolkitResources.Get("NortaFen.SAP2000.Component_ParseDBSection.Component.Name"),
              ArchiToolkitResources.Get("NortaFen.SAP2000.Component_ParseDBSection.Component.Nickname"),
              ArchiToolkitResources.Get("NortaFen.SAP2000.Component_ParseDBSection.Component.Description"),
              ArchiToolkitResources.Get("Category.IxvirenSAP"),
              ArchiToolkitResources.Get("Subcategory.01.定义 Define")
          )
        {
        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("77f63fff-7329-73ac-105e-3653e335aed5");

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.SAP2000.Component_ParseDBSection.png");

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override GH_Exposure Exposure => GH_Exposure.quarternary;

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            pManager.AddParameter(param0,
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_ParseDBSection.sapmodel.Name"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_ParseDBSection.sapmodel.Nickname"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_ParseDBSection.sapmodel.Description"),
            GH_ParamAccess.item
            );
            var param1 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            param1.SetPersistentData(false);
            pManager.AddParameter(param1,
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_ParseDBSection.runIt.Name"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_ParseDBSection.runIt.Nickname"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_ParseDBSection.runIt.Description"),
            GH_ParamAccess.item
            );
        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var param0 = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            pManager.AddParameter(param0,
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_ParseDBSection.result.Name"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_ParseDBSection.result.Nickname"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_ParseDBSection.result.Description"),
            GH_ParamAccess.list
            );
        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            Io<object> model = ActiveObjectHelper.GetDataItem<object>(DA, 0);
            bool runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 1);
            List<tgkFrameSectionBase> result = Comp_03_Define.ParseDBSection(model, runIt);
            ActiveObjectHelper.SetDataList<tgkFrameSectionBase>(DA, 0, result);
        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
