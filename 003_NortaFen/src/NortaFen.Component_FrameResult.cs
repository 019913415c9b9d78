using System;
using System.Collections.Generic;
using Rhino.DocObjects;
using Grasshopper.Kernel;
using System.Windows.Forms;
using Rhino;
using TigerKinLib;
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
    public sealed class Component_FrameResult : TigerkinBaseComp
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component_FrameResult";
        /// <summary>
        /// Auto-generated constructor for Grasshopper.
        /// </summary>
        public Component_FrameResult()
          : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.06.结果 Result"))
        {
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("2db0daf2-9016-ff3e-5217-bc23efeff431");

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_FrameResult.png");
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override GH_Exposure Exposure => GH_Exposure.primary;
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // method fragment for RegisterInputParams
            Grasshopper.Kernel.Parameters.Param_GenericObject p0 = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            pManager.AddParameter(p0, ArchiToolkitResources.Get($"{ResourceKey}.modelassem.Name"), ArchiToolkitResources.Get($"{ResourceKey}.modelassem.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.modelassem.Description"), GH_ParamAccess.item);
            Grasshopper.Kernel.Parameters.Param_String p1 = new Grasshopper.Kernel.Parameters.Param_String();
            pManager.AddParameter(p1, ArchiToolkitResources.Get($"{ResourceKey}.ld.Name"), ArchiToolkitResources.Get($"{ResourceKey}.ld.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.ld.Description"), GH_ParamAccess.item);
            Grasshopper.Kernel.Parameters.Param_Integer p2 = new Grasshopper.Kernel.Parameters.Param_Integer();
            p2.SetPersistentData(Comp_Result.mynumber);
            pManager.AddParameter(p2, ArchiToolkitResources.Get($"{ResourceKey}.step.Name"), ArchiToolkitResources.Get($"{ResourceKey}.step.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.step.Description"), GH_ParamAccess.item);
        }
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // method fragment for RegisterOutputParams
            Grasshopper.Kernel.Parameters.Param_Number p0 = new Grasshopper.Kernel.Parameters.Param_Number();
            pManager.AddParameter(p0, ArchiToolkitResources.Get($"{ResourceKey}.myout.Name"), ArchiToolkitResources.Get($"{ResourceKey}.myout.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.myout.Description"), GH_ParamAccess.tree);
            Grasshopper.Kernel.Parameters.Param_Number p1 = new Grasshopper.Kernel.Parameters.Param_Number();
            pManager.AddParameter(p1, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.list);
        }
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // input locals fragment for SolveInstance
            var modelassem = ActiveObjectHelper.GetDataItem<TigerKinLib.mGrasshopper.tgkModelAssembly>(DA, 0);
            var ld = ActiveObjectHelper.GetDataItem<string>(DA, 1);
            var step = ActiveObjectHelper.GetDataItem<int>(DA, 2);
            // output locals fragment for SolveInstance
            List<double> newout;
            Grasshopper.Kernel.Data.GH_Structure<Grasshopper.Kernel.Types.GH_Number> result;
            // invocation fragment for SolveInstance
            newout = Comp_Result.FrameResult(modelassem, ld, step, out result);
            // output assignment fragment for SolveInstance
            ActiveObjectHelper.SetDataTree(DA, 0, result);
            ActiveObjectHelper.SetDataList<double>(DA, 1, newout);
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
