using System;
using System.Drawing;
using System.CodeDom.Compiler;
using System.Diagnostics;
using Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Types;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Special;
using Rhino.Geometry;
using Rhino.Collections;
using ArchiToolkit.Grasshopper;
using System.Windows.Forms;
using Microsoft.Win32;
using ArchiToolkit.Grasshopper.Parameters;
using GH_IO.Serialization;

namespace NortaFen.mGeneral
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed class Component_AddTopMostView : GH_Component
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.mGeneral.Component_AddTopMostView";

        private static class ComponentResources
        {
            public static string ComponentName => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AddTopMostView.Component.Name");
            public static string ComponentNickname => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AddTopMostView.Component.Nickname");
            public static string ComponentDescription => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AddTopMostView.Component.Description");
            public static string CategoryValue => ArchiToolkitResources.Get("Category.Tigerkin");
            public static string SubCategoryValue => ArchiToolkitResources.Get("Subcategory.07.工具 Utility");
            public static System.Drawing.Bitmap IconImage => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_AddTopMostView.png");
        }

        public Component_AddTopMostView() : base(ComponentResources.ComponentName, ComponentResources.ComponentNickname, ComponentResources.ComponentDescription, ComponentResources.CategoryValue, ComponentResources.SubCategoryValue) { }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("638e07c1-4228-8075-d860-17000af68040");

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override Bitmap Icon => ComponentResources.IconImage;
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override GH_Exposure Exposure => GH_Exposure.primary;

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // No input parameters
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // No output parameters
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            Comp_General_07_Utility.AddTopMostView();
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
