using System;
using Rhino.DocObjects;
using Grasshopper.Kernel;
using System.Windows.Forms;
using Rhino;
using TigerKinLib;
using TigerKinLib.mGrasshopper;
using ArchiToolkit.Grasshopper;
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Drawing;

namespace NortaFen
{
    /// <summary>
    /// Auto-generated UI component for Grasshopper.
    /// </summary>
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed class Component_OSIntegratorNewMark : GH_Component
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component_OSIntegratorNewMark";
        /// <summary>
        /// Auto-generated constructor for Grasshopper.
        /// </summary>
        public Component_OSIntegratorNewMark()
          : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("62393b14-dae1-12a6-d51d-88c690b105b3");

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_OSIntegratorNewMark.png");
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override GH_Exposure Exposure => GH_Exposure.quarternary;
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // method fragment for RegisterInputParams
            Grasshopper.Kernel.Parameters.Param_Number p0 = new Grasshopper.Kernel.Parameters.Param_Number();
            pManager.AddParameter(p0, ArchiToolkitResources.Get($"{ResourceKey}.gamma.Name"), ArchiToolkitResources.Get($"{ResourceKey}.gamma.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.gamma.Description"), GH_ParamAccess.item);
            Grasshopper.Kernel.Parameters.Param_Number p1 = new Grasshopper.Kernel.Parameters.Param_Number();
            pManager.AddParameter(p1, ArchiToolkitResources.Get($"{ResourceKey}.beta.Name"), ArchiToolkitResources.Get($"{ResourceKey}.beta.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.beta.Description"), GH_ParamAccess.item);
        }
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // method fragment for RegisterOutputParams
            Grasshopper.Kernel.Parameters.Param_GenericObject p0 = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            pManager.AddParameter(p0, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
        }
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // input locals fragment for SolveInstance
            var gamma = ActiveObjectHelper.GetDataItem<double>(DA, 0);
            var beta = ActiveObjectHelper.GetDataItem<double>(DA, 1);
            // invocation fragment for SolveInstance
            var result = Comp_Assembly.OSIntegratorNewMark(gamma, beta);
            // output assignment fragment for SolveInstance
            ActiveObjectHelper.SetDataItem<tgkAnalyzeIntegrator>(DA, 0, result);
        }
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Read(GH_IO.Serialization.GH_IReader reader)
        {
            // read members fragment for Read
            return base.Read(reader);
        }
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Write(GH_IO.Serialization.GH_IWriter writer)
        {
            // write members fragment for Write
            return base.Write(writer);
        }

    }
}
