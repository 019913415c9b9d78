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
    public sealed class Component_RemoveByTag : GH_Component
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.mGeneral.Component_RemoveByTag";
        public Component_RemoveByTag() : base( ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze") ) { }
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("90092d04-de42-c413-d755-2f09fde6ea37");

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_RemoveByTag.png");

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override GH_Exposure Exposure => GH_Exposure.quinary;

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_Component.GH_InputParamManager pManager)
        {
            var model = new Param_GenericObject();
            pManager.AddParameter(model, ArchiToolkitResources.Get($"{ResourceKey}.model.Name"), ArchiToolkitResources.Get($"{ResourceKey}.model.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.model.Description"), GH_ParamAccess.item);

            var tag = new Param_Integer();
            pManager.AddParameter(tag, ArchiToolkitResources.Get($"{ResourceKey}.tag.Name"), ArchiToolkitResources.Get($"{ResourceKey}.tag.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.tag.Description"), GH_ParamAccess.item);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_Component.GH_OutputParamManager pManager)
        {
            var rmodel = new Param_GenericObject();
            pManager.AddParameter(rmodel, ArchiToolkitResources.Get($"{ResourceKey}.rmodel.Name"), ArchiToolkitResources.Get($"{ResourceKey}.rmodel.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.rmodel.Description"), GH_ParamAccess.item);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var model = (TigerKinLib.mGrasshopper.tgkModelAssembly)ActiveObjectHelper.GetDataItem<TigerKinLib.mGrasshopper.tgkModelAssembly>(DA, 0);
            var tag = (int)ActiveObjectHelper.GetDataItem<int>(DA, 1);

            Comp_General_05_Assembly.RemoveByTag(model, tag, out var rmodel);
            ActiveObjectHelper.SetDataItem<TigerKinLib.mGrasshopper.tgkModelAssembly>(DA, 0, rmodel);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Read(GH_IReader reader) { return base.Read(reader); }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Write(GH_IWriter writer) { return base.Write(writer); }
    }
}
