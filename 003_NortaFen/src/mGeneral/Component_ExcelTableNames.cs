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
    public sealed class Component_ExcelTableNames : GH_Component
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.mGeneral.Component_ExcelTableNames";

        private static class ComponentResources
        {
            public static string ComponentName => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ExcelTableNames.Component.Name");
            public static string ComponentNickname => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ExcelTableNames.Component.Nickname");
            public static string ComponentDescription => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ExcelTableNames.Component.Description");
            public static string CategoryValue => ArchiToolkitResources.Get("Category.Tigerkin");
            public static string SubCategoryValue => ArchiToolkitResources.Get("Subcategory.07b.工具 Utility");
            public static System.Drawing.Bitmap IconImage => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_ExcelTableNames.png");
            public static string Input0Name => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ExcelTableNames.excelfile.Name");
            public static string Input0Nickname => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ExcelTableNames.excelfile.Nickname");
            public static string Input0Description => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ExcelTableNames.excelfile.Description");
            public static string Input1Name => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ExcelTableNames.runit.Name");
            public static string Input1Nickname => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ExcelTableNames.runit.Nickname");
            public static string Input1Description => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ExcelTableNames.runit.Description");
            public static string Output0Name => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ExcelTableNames.excelfile.Name");
            public static string Output0Nickname => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ExcelTableNames.excelfile.Nickname");
            public static string Output0Description => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ExcelTableNames.excelfile.Description");
            public static string Output1Name => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ExcelTableNames.result.Name");
            public static string Output1Nickname => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ExcelTableNames.result.Nickname");
            public static string Output1Description => ArchiToolkitResources.Get("NortaFen.mGeneral.Component_ExcelTableNames.result.Description");
        }

        public Component_ExcelTableNames() : base(ComponentResources.ComponentName, ComponentResources.ComponentNickname, ComponentResources.ComponentDescription, ComponentResources.CategoryValue, ComponentResources.SubCategoryValue) { }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("cc088cfc-34d1-f70e-f97c-1edeac335d25");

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

            Param_Boolean param1 = new Param_Boolean();
            param1.SetPersistentData(false);
            pManager.AddParameter(param1, ComponentResources.Input1Name, ComponentResources.Input1Nickname, ComponentResources.Input1Description, GH_ParamAccess.item);

        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // Output parameters
            Param_String param0 = new Param_String();
            pManager.AddParameter(param0, ComponentResources.Output0Name, ComponentResources.Output0Nickname, ComponentResources.Output0Description, GH_ParamAccess.item);

            Param_String param1 = new Param_String();
            pManager.AddParameter(param1, ComponentResources.Output1Name, ComponentResources.Output1Nickname, ComponentResources.Output1Description, GH_ParamAccess.list);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Input variables
            string excelfile = ActiveObjectHelper.GetDataItem<string>(DA, 0);
            var runit = ActiveObjectHelper.GetDataItem<bool>(DA, 1);

            // Output variables
            var result = Comp_General_07_Utility.ExcelTableNames(ref excelfile, runit);

            ActiveObjectHelper.SetDataItem(DA, 0, excelfile);
            ActiveObjectHelper.SetDataList(DA, 1, result);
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
