using System;
using System.CodeDom.Compiler;
using System.Diagnostics;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using GH_IO.Serialization;
using Grasshopper.Kernel.Parameters;
using System.Drawing;

namespace NortaFen.Component.mOpensees
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed class Component_Concrete01Decontruc : GH_Component
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component.mOpensees.Component_Concrete01Decontruc";

        public Component_Concrete01Decontruc()
            : base(
                  ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
                  ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
                  ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                  ArchiToolkitResources.Get("Category.Tigerkin"),
                  ArchiToolkitResources.Get("Subcategory.01.定义 Define"))
        {
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("210723d3-d5c6-b11b-a511-7dc1aa216aa9");

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mOpensees.Component_Concrete01Decontruc.png");

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override GH_Exposure Exposure => GH_Exposure.senary;

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            Param_GenericObject param00 = new Param_GenericObject();
            pManager.AddParameter(param00, 
                ArchiToolkitResources.Get(ResourceKey + ".concrete01.Name"), 
                ArchiToolkitResources.Get(ResourceKey + ".concrete01.Nickname"), 
                ArchiToolkitResources.Get(ResourceKey + ".concrete01.Description"), 
                GH_ParamAccess.item);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            Param_Number param00 = new Param_Number();
            pManager.AddParameter(param00, 
                ArchiToolkitResources.Get(ResourceKey + ".fp.Name"), 
                ArchiToolkitResources.Get(ResourceKey + ".fp.Nickname"), 
                ArchiToolkitResources.Get(ResourceKey + ".fp.Description"), 
                GH_ParamAccess.item);
            Param_Number param01 = new Param_Number();
            pManager.AddParameter(param01, 
                ArchiToolkitResources.Get(ResourceKey + ".fu.Name"), 
                ArchiToolkitResources.Get(ResourceKey + ".fu.Nickname"), 
                ArchiToolkitResources.Get(ResourceKey + ".fu.Description"), 
                GH_ParamAccess.item);
            Param_Number param02 = new Param_Number();
            pManager.AddParameter(param02, 
                ArchiToolkitResources.Get(ResourceKey + ".epsilonco.Name"), 
                ArchiToolkitResources.Get(ResourceKey + ".epsilonco.Nickname"), 
                ArchiToolkitResources.Get(ResourceKey + ".epsilonco.Description"), 
                GH_ParamAccess.item);
            Param_Number param03 = new Param_Number();
            pManager.AddParameter(param03, 
                ArchiToolkitResources.Get(ResourceKey + ".epsiloncu.Name"), 
                ArchiToolkitResources.Get(ResourceKey + ".epsiloncu.Nickname"), 
                ArchiToolkitResources.Get(ResourceKey + ".epsiloncu.Description"), 
                GH_ParamAccess.item);
            Param_Number param04 = new Param_Number();
            pManager.AddParameter(param04, 
                ArchiToolkitResources.Get(ResourceKey + ".rho.Name"), 
                ArchiToolkitResources.Get(ResourceKey + ".rho.Nickname"), 
                ArchiToolkitResources.Get(ResourceKey + ".rho.Description"), 
                GH_ParamAccess.item);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var concrete01 = ActiveObjectHelper.GetDataItem<TigerKinLib.TgkEntity.Define.Material.tgkMaterial_Concrete01>(DA, 0);
            Comp_Section.Concrete01Decontruc(
                concrete01,
                out double fp,
                out double fu,
                out double epsilonco,
                out double epsiloncu,
                out double rho);
            ActiveObjectHelper.SetDataItem<double>(DA, 0, fp);
            ActiveObjectHelper.SetDataItem<double>(DA, 1, fu);
            ActiveObjectHelper.SetDataItem<double>(DA, 2, epsilonco);
            ActiveObjectHelper.SetDataItem<double>(DA, 3, epsiloncu);
            ActiveObjectHelper.SetDataItem<double>(DA, 4, rho);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Boolean Read(GH_IReader reader)
        {
            return base.Read(reader);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Boolean Write(GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }
}
