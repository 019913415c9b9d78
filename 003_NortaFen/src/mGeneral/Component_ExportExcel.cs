using System;
using System.Drawing;
using System.CodeDom.Compiler;
using System.Xml.XPath;
using System.Windows.Forms;
using System.Resources;
using System.Diagnostics;
using System.ComponentModel;
using Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using Grasshopper.GUI.Base;
using Grasshopper.Kernel.Special;
using Grasshopper.Kernel.Parameters.Hints;
using Rhino;
using Rhino.Geometry;
using GH_IO;
using GH_IO.Serialization;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using ArchiToolkit.Grasshopper;

namespace NortaFen.mGeneral
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed class Component_ExportExcel : GH_Component
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.mGeneral.Component_ExportExcel";
        public Component_ExportExcel() : base( ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.07b.工具 Utility") ) { }
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("e8b1f403-fb44-51b1-953f-9e8116b5cd3a");

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_ExportExcel.png");

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override GH_Exposure Exposure => GH_Exposure.quinary;
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_Component.GH_InputParamManager pManager)
        {
            var excelfile = new Param_String();
            pManager.AddParameter(excelfile, ArchiToolkitResources.Get($"{ResourceKey}.excelfile.Name"), ArchiToolkitResources.Get($"{ResourceKey}.excelfile.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.excelfile.Description"), GH_ParamAccess.item);

            var sheetname = new Param_String();
            pManager.AddParameter(sheetname, ArchiToolkitResources.Get($"{ResourceKey}.sheetname.Name"), ArchiToolkitResources.Get($"{ResourceKey}.sheetname.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.sheetname.Description"), GH_ParamAccess.item);

            var columnTitles = new Param_String();
            columnTitles.Optional = true;
            pManager.AddParameter(columnTitles, ArchiToolkitResources.Get($"{ResourceKey}.columnTitles.Name"), ArchiToolkitResources.Get($"{ResourceKey}.columnTitles.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.columnTitles.Description"), GH_ParamAccess.list);

            var dataOfColumn = new Param_String();
            pManager.AddParameter(dataOfColumn, ArchiToolkitResources.Get($"{ResourceKey}.dataOfColumn.Name"), ArchiToolkitResources.Get($"{ResourceKey}.dataOfColumn.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.dataOfColumn.Description"), GH_ParamAccess.tree);

            var runit = new Param_Boolean();
            runit.SetPersistentData(false);
            pManager.AddParameter(runit, ArchiToolkitResources.Get($"{ResourceKey}.runit.Name"), ArchiToolkitResources.Get($"{ResourceKey}.runit.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.runit.Description"), GH_ParamAccess.item);

        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_Component.GH_OutputParamManager pManager)
        {
            var excelfile = new Param_String();
            pManager.AddParameter(excelfile, ArchiToolkitResources.Get($"{ResourceKey}.excelfile.Name"), ArchiToolkitResources.Get($"{ResourceKey}.excelfile.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.excelfile.Description"), GH_ParamAccess.item);

            var sheetname = new Param_String();
            pManager.AddParameter(sheetname, ArchiToolkitResources.Get($"{ResourceKey}.sheetname.Name"), ArchiToolkitResources.Get($"{ResourceKey}.sheetname.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.sheetname.Description"), GH_ParamAccess.item);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var excelfile = (string)ActiveObjectHelper.GetDataItem<string>(DA, 0);
            var sheetname = (string)ActiveObjectHelper.GetDataItem<string>(DA, 1);
            var columnTitles = ActiveObjectHelper.GetDataList<string>(DA, 2);
            var dataOfColumn = (GH_Structure<GH_String>)ActiveObjectHelper.GetDataTree<GH_String>(DA, 3);
            var runit = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 4);

            Comp_General_07_Utility.ExportExcel(ref excelfile, ref sheetname, columnTitles, dataOfColumn, runit);
            ActiveObjectHelper.SetDataItem<string>(DA, 0, excelfile);
            ActiveObjectHelper.SetDataItem<string>(DA, 1, sheetname);

        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Read(GH_IReader reader) { return base.Read(reader); }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Write(GH_IWriter writer) { return base.Write(writer); }
    }
}
