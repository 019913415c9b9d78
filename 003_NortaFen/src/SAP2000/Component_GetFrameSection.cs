using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using System;

namespace NortaFen.SAP2000
{
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_GetFrameSection : GH_Component
    {
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        const string ResourceKey = "NortaFen.SAP2000.Component_GetFrameSection";
        public Component_GetFrameSection()
          : base(
              ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.Component.Name"),
              ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.Component.Nickname"),
              ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.Component.Description"),
              ArchiToolkitResources.Get("Category.IxvirenSAP"),
              ArchiToolkitResources.Get("Subcategory.01.定义 Define")
          )
        {
        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("5a14e3e6-3630-9a2a-ea46-c00f50d5378d");

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.SAP2000.Component_GetFrameSection.png");

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override GH_Exposure Exposure => GH_Exposure.quarternary;

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            param0.SetPersistentData(Comp_03_Define._detoggle);
            pManager.AddParameter(param0,
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.toggle.Name"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.toggle.Nickname"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.toggle.Description"),
            GH_ParamAccess.item
            );
            var param1 = new Grasshopper.Kernel.Parameters.Param_Integer();
            param1.AddNamedValue(ArchiToolkitResources.Get("NortaFen.SAP2000.Comp_03_Define.SAPElemType.frame"), 0);
            param1.AddNamedValue(ArchiToolkitResources.Get("NortaFen.SAP2000.Comp_03_Define.SAPElemType.area"), 1);
            param1.AddNamedValue(ArchiToolkitResources.Get("NortaFen.SAP2000.Comp_03_Define.SAPElemType.cable"), 2);
            param1.AddNamedValue(ArchiToolkitResources.Get("NortaFen.SAP2000.Comp_03_Define.SAPElemType.tendon"), 3);
            param1.AddNamedValue(ArchiToolkitResources.Get("NortaFen.SAP2000.Comp_03_Define.SAPElemType.link"), 4);
            param1.AddNamedValue(ArchiToolkitResources.Get("NortaFen.SAP2000.Comp_03_Define.SAPElemType.solid"), 5);
            pManager.AddParameter(param1,
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.type.Name"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.type.Nickname"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.type.Description"),
            GH_ParamAccess.item
            );
            var param2 = new Grasshopper.Kernel.Parameters.Param_String();
            pManager.AddParameter(param2,
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.label.Name"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.label.Nickname"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.label.Description"),
            GH_ParamAccess.item
            );
        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var param0 = new Grasshopper.Kernel.Parameters.Param_String();
            pManager.AddParameter(param0,
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.label.Name"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.label.Nickname"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.label.Description"),
            GH_ParamAccess.item
            );
            var param1 = new Grasshopper.Kernel.Parameters.Param_String();
            pManager.AddParameter(param1,
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.secName.Name"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.secName.Nickname"),
            ArchiToolkitResources.Get("NortaFen.SAP2000.Component_GetFrameSection.secName.Description"),
            GH_ParamAccess.item
            );
        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            bool toggle = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            Comp_03_Define.SAPElemType type = (Comp_03_Define.SAPElemType) ActiveObjectHelper.GetDataItem<Comp_03_Define.SAPElemType>(DA, 1);
            string label = (string) ActiveObjectHelper.GetDataItem<string>(DA, 2);
            string sectionName;
            Comp_03_Define.GetFrameSection(this, toggle,type, ref label, out sectionName);
            ActiveObjectHelper.SetDataItem<string>(DA, 0, label);
            ActiveObjectHelper.SetDataItem<string>(DA, 1, sectionName);
        }

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
