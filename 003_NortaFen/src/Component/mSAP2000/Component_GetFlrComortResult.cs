using ArchiToolkit.Grasshopper;
using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using GH_IO.Serialization;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;

namespace NortaFen.Component.mSAP2000
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed class Component_GetFlrComortResult : GH_Component
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_GetFlrComortResult";
        
        public Component_GetFlrComortResult() : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.IxvirenSAP"), ArchiToolkitResources.Get("Subcategory.06.结果 Result")){}
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("a4efb452-2381-aaa2-bd13-933256ebecf7");
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_GetFlrComortResult.png");
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override GH_Exposure Exposure => GH_Exposure.tertiary;
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_Component.GH_InputParamManager pManager)
        {
            Grasshopper.Kernel.Parameters.Param_GenericObject param_0 = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            pManager.AddParameter(param_0, ArchiToolkitResources.Get($"{ResourceKey}.recipe.Name"), ArchiToolkitResources.Get($"{ResourceKey}.recipe.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.recipe.Description"), GH_ParamAccess.item);
        }
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_Component.GH_OutputParamManager pManager)
        {
            Grasshopper.Kernel.Parameters.Param_String param_0 = new Grasshopper.Kernel.Parameters.Param_String();
            pManager.AddParameter(param_0, ArchiToolkitResources.Get($"{ResourceKey}.pointLabels.Name"), ArchiToolkitResources.Get($"{ResourceKey}.pointLabels.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.pointLabels.Description"), GH_ParamAccess.list);
            Grasshopper.Kernel.Parameters.Param_String param_1 = new Grasshopper.Kernel.Parameters.Param_String();
            pManager.AddParameter(param_1, ArchiToolkitResources.Get($"{ResourceKey}.loadNames.Name"), ArchiToolkitResources.Get($"{ResourceKey}.loadNames.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.loadNames.Description"), GH_ParamAccess.list);
            Grasshopper.Kernel.Parameters.Param_Number param_2 = new Grasshopper.Kernel.Parameters.Param_Number();
            pManager.AddParameter(param_2, ArchiToolkitResources.Get($"{ResourceKey}.times.Name"), ArchiToolkitResources.Get($"{ResourceKey}.times.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.times.Description"), GH_ParamAccess.tree);
            Grasshopper.Kernel.Parameters.Param_Number param_3 = new Grasshopper.Kernel.Parameters.Param_Number();
            pManager.AddParameter(param_3, ArchiToolkitResources.Get($"{ResourceKey}.values.Name"), ArchiToolkitResources.Get($"{ResourceKey}.values.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.values.Description"), GH_ParamAccess.tree);
        }
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            Io<global::TigerKinLib.Entities.mEntity.mSolver.FlrComfort.FlrComfortSolverBase> recipe = ActiveObjectHelper.GetDataItem<global::TigerKinLib.Entities.mEntity.mSolver.FlrComfort.FlrComfortSolverBase>(DA, 0);
            List<string> pointLabels;
            List<string> loadNames;
            Grasshopper.Kernel.Data.GH_Structure<Grasshopper.Kernel.Types.GH_Number> times;
            Grasshopper.Kernel.Data.GH_Structure<Grasshopper.Kernel.Types.GH_Number> values;
            
            Comp_06_Result.GetFlrComortResult(recipe, out pointLabels, out loadNames, out times, out values);
            
            ActiveObjectHelper.SetDataList(DA, 0, pointLabels);
            ActiveObjectHelper.SetDataList(DA, 1, loadNames);
            ActiveObjectHelper.SetDataTree(DA, 2, times);
            ActiveObjectHelper.SetDataTree(DA, 3, values);
        }
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Read(GH_IReader reader)
        {
            return base.Read(reader);
        }
        
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Write(GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }
}
