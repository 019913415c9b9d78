using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;
using System;
using System.Windows.Forms;
using TigerKinLib.mGrasshopper;

namespace NortaFen.SAP2000
{
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_InsertPoint : Grasshopper.Kernel.GH_Component
    {
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.SAP2000.Component_InsertPoint";
        public Component_InsertPoint() : base(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.Component.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.Component.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.Component.Description"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("Category.TigerkinSAP"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        public override System.Guid ComponentGuid
        {
            get => new System.Guid("409f60a0-512b-5c50-e8c6-37fe2917130e");
        }
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon
        {
            get => ArchiToolkit.Grasshopper.ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.SAP2000.Component_InsertPoint.png");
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
            pManager.AddParameter(param_GenericObject, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.frame.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.frame.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.frame.Description"), Grasshopper.Kernel.GH_ParamAccess.item);
            Grasshopper.Kernel.Parameters.Param_Integer param_Integer = new Grasshopper.Kernel.Parameters.Param_Integer();
            param_Integer.SetPersistentData(5);
            param_Integer.AddNamedValue(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.PositionPoint.BottomLeft"), 1);
            param_Integer.AddNamedValue(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.PositionPoint.BottomCenter"), 2);
            param_Integer.AddNamedValue(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.PositionPoint.BottomRight"), 3);
            param_Integer.AddNamedValue(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.PositionPoint.MiddleLeft"), 4);
            param_Integer.AddNamedValue(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.PositionPoint.MiddleCenter"), 5);
            param_Integer.AddNamedValue(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.PositionPoint.MiddleRight"), 6);
            param_Integer.AddNamedValue(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.PositionPoint.TopLeft"), 7);
            param_Integer.AddNamedValue(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.PositionPoint.TopCenter"), 8);
            param_Integer.AddNamedValue(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.PositionPoint.TopRight"), 9);
            param_Integer.AddNamedValue(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.PositionPoint.Centroid"), 10);
            param_Integer.AddNamedValue(ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.PositionPoint.ShearCenter"), 11);
            pManager.AddParameter(param_Integer, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.Position.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.Position.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.Position.Description"), Grasshopper.Kernel.GH_ParamAccess.item);
            Grasshopper.Kernel.Parameters.Param_Boolean param_Boolean = new Grasshopper.Kernel.Parameters.Param_Boolean();
            param_Boolean.SetPersistentData(false);
            pManager.AddParameter(param_Boolean, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.Mirror2.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.Mirror2.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.Mirror2.Description"), Grasshopper.Kernel.GH_ParamAccess.item);
            Grasshopper.Kernel.Parameters.Param_Boolean param_Boolean2 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            param_Boolean2.SetPersistentData(false);
            pManager.AddParameter(param_Boolean2, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.Mirror3.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.Mirror3.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.Mirror3.Description"), Grasshopper.Kernel.GH_ParamAccess.item);
            Grasshopper.Kernel.Parameters.Param_Boolean param_Boolean3 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            param_Boolean3.SetPersistentData(false);
            pManager.AddParameter(param_Boolean3, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.stiffTransform.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.stiffTransform.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.stiffTransform.Description"), Grasshopper.Kernel.GH_ParamAccess.item);
        }
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(Grasshopper.Kernel.GH_Component.GH_OutputParamManager pManager)
        {
            Grasshopper.Kernel.Parameters.Param_GenericObject param_GenericObject = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            pManager.AddParameter(param_GenericObject, ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.frame.Name"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.frame.Nickname"), ArchiToolkit.Grasshopper.ArchiToolkitResources.Get("NortaFen.SAP2000.Component_InsertPoint.frame.Description"), Grasshopper.Kernel.GH_ParamAccess.item);
        }
        [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(Grasshopper.Kernel.IGH_DataAccess DA)
        {
            TigerKinLib.mGrasshopper.tgkFrameObject frame = (TigerKinLib.mGrasshopper.tgkFrameObject)ArchiToolkit.Grasshopper.ActiveObjectHelper.GetDataItem<TigerKinLib.mGrasshopper.tgkFrameObject>(DA, 0);
            TigerKinLib.mGrasshopper.PositionPoint Position = (TigerKinLib.mGrasshopper.PositionPoint)ArchiToolkit.Grasshopper.ActiveObjectHelper.GetDataItem<TigerKinLib.mGrasshopper.PositionPoint>(DA, 1);
            bool Mirror2 = (bool)ArchiToolkit.Grasshopper.ActiveObjectHelper.GetDataItem<bool>(DA, 2);
            bool Mirror3 = (bool)ArchiToolkit.Grasshopper.ActiveObjectHelper.GetDataItem<bool>(DA, 3);
            bool stiffTransform = (bool)ArchiToolkit.Grasshopper.ActiveObjectHelper.GetDataItem<bool>(DA, 4);
            Comp_Model.InsertPoint(ref frame, Position, Mirror2, Mirror3, stiffTransform);
            ArchiToolkit.Grasshopper.ActiveObjectHelper.SetDataItem<TigerKinLib.mGrasshopper.tgkFrameObject>(DA, 0, frame);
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
