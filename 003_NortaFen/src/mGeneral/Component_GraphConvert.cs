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
    public sealed class Component_GraphConvert : GH_Component
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.mGeneral.Component_GraphConvert";

        private static class ComponentResources
        {
            public static string ComponentName => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.Component.Name");
            public static string ComponentNickname => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.Component.Nickname");
            public static string ComponentDescription => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.Component.Description");
            public static string CategoryValue => ArchiToolkitResources.Get("Category.Tigerkin");
            public static string SubCategoryValue => ArchiToolkitResources.Get("Subcategory.07b.工具 Utility");
            public static System.Drawing.Bitmap IconImage => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_GraphConvert.png");
            public static string Input0Name => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.sourcedir.Name");
            public static string Input0Nickname => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.sourcedir.Nickname");
            public static string Input0Description => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.sourcedir.Description");
            public static string Input1Name => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.outdir.Name");
            public static string Input1Nickname => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.outdir.Nickname");
            public static string Input1Description => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.outdir.Description");
            public static string Input2Name => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.width.Name");
            public static string Input2Nickname => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.width.Nickname");
            public static string Input2Description => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.width.Description");
            public static string Input3Name => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.height.Name");
            public static string Input3Nickname => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.height.Nickname");
            public static string Input3Description => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.height.Description");
            public static string Input4Name => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.runit.Name");
            public static string Input4Nickname => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.runit.Nickname");
            public static string Input4Description => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.runit.Description");
            public static string Output0Name => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.result.Name");
            public static string Output0Nickname => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.result.Nickname");
            public static string Output0Description => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GraphConvert.result.Description");
        }

        public Component_GraphConvert() : base(ComponentResources.ComponentName, ComponentResources.ComponentNickname, ComponentResources.ComponentDescription, ComponentResources.CategoryValue, ComponentResources.SubCategoryValue) { }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("11e54a27-1958-705c-eb54-1e16d3b35393");

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override Bitmap Icon => ComponentResources.IconImage;
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override GH_Exposure Exposure => GH_Exposure.quinary;

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // Input parameters
            Param_String param0 = new Param_String();
            pManager.AddParameter(param0, ComponentResources.Input0Name, ComponentResources.Input0Nickname, ComponentResources.Input0Description, GH_ParamAccess.item);

            Param_String param1 = new Param_String();
            pManager.AddParameter(param1, ComponentResources.Input1Name, ComponentResources.Input1Nickname, ComponentResources.Input1Description, GH_ParamAccess.item);

            Param_Integer param2 = new Param_Integer();
            param2.SetPersistentData(24);
            pManager.AddParameter(param2, ComponentResources.Input2Name, ComponentResources.Input2Nickname, ComponentResources.Input2Description, GH_ParamAccess.item);

            Param_Integer param3 = new Param_Integer();
            param3.SetPersistentData(24);
            pManager.AddParameter(param3, ComponentResources.Input3Name, ComponentResources.Input3Nickname, ComponentResources.Input3Description, GH_ParamAccess.item);

            Param_Boolean param4 = new Param_Boolean();
            param4.SetPersistentData(false);
            pManager.AddParameter(param4, ComponentResources.Input4Name, ComponentResources.Input4Nickname, ComponentResources.Input4Description, GH_ParamAccess.item);

        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // Output parameters
            Param_Integer param0 = new Param_Integer();
            pManager.AddParameter(param0, ComponentResources.Output0Name, ComponentResources.Output0Nickname, ComponentResources.Output0Description, GH_ParamAccess.item);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Input variables
            var sourcedir = ActiveObjectHelper.GetDataItem<string>(DA, 0);
            var outdir = ActiveObjectHelper.GetDataItem<string>(DA, 1);
            var width = ActiveObjectHelper.GetDataItem<int>(DA, 2);
            var height = ActiveObjectHelper.GetDataItem<int>(DA, 3);
            var runit = ActiveObjectHelper.GetDataItem<bool>(DA, 4);

            // Output variables
            var result = Comp_General_07_Utility.GraphConvert(sourcedir, outdir, width, height, runit);

            ActiveObjectHelper.SetDataItem(DA, 0, result);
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
