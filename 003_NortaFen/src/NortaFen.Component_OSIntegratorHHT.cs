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
    public sealed class Component_OSIntegratorHHT : GH_Component
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component_OSIntegratorHHT";
        /// <summary>
        /// Auto-generated constructor for Grasshopper.
        /// </summary>
        public Component_OSIntegratorHHT()
          : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("ce6f6dcd-3cb0-c7e4-d634-e79bba50ff80");

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_OSIntegratorHHT.png");
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override GH_Exposure Exposure => GH_Exposure.quarternary;
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // method fragment for RegisterInputParams
            Grasshopper.Kernel.Parameters.Param_Number p0 = new Grasshopper.Kernel.Parameters.Param_Number();
            pManager.AddParameter(p0, ArchiToolkitResources.Get($"{ResourceKey}.alpha.Name"), ArchiToolkitResources.Get($"{ResourceKey}.alpha.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.alpha.Description"), GH_ParamAccess.item);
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
            var alpha = ActiveObjectHelper.GetDataItem<double>(DA, 0);
            // invocation fragment for SolveInstance
            var result = Comp_Assembly.OSIntegratorHHT(alpha);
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
