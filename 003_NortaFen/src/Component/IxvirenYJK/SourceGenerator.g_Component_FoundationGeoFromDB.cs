/*
 * The component of Comp_05_IO.FoundationGeoFromDB, which no component called: the record lists of
 * a foundation model (nodes, grid lines, piles, caps, footings, tie beams, columns, rafts and loads).
 */
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Drawing;
using GH_IO.Serialization;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.Component.IxvirenYJK
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed class Component_FoundationGeoFromDB : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.IxvirenYJK.Component_FoundationGeoFromDB";

        public Component_FoundationGeoFromDB()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenYJK"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        /// <summary>Fixed, so that saved definitions find this component again.</summary>
        public override System.Guid ComponentGuid => new System.Guid("4c6d8e0a-2f5b-4d7c-9e9a-1b3f5c7d9e05");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        public override GH_Exposure Exposure => GH_Exposure.secondary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var runItParam = new Param_Boolean();
            runItParam.SetPersistentData(Comp_05_IO.runFlag);
            pManager.AddParameter(runItParam, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
            var controlerParam = new Param_GenericObject();
            pManager.AddParameter(controlerParam, ArchiToolkitResources.Get(ResourceKey + ".controler.Name"), ArchiToolkitResources.Get(ResourceKey + ".controler.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".controler.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var nodesParam = new Param_GenericObject();
            pManager.AddParameter(nodesParam, ArchiToolkitResources.Get(ResourceKey + ".nodes.Name"), ArchiToolkitResources.Get(ResourceKey + ".nodes.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".nodes.Description"), GH_ParamAccess.list);
            var gridsParam = new Param_GenericObject();
            pManager.AddParameter(gridsParam, ArchiToolkitResources.Get(ResourceKey + ".grids.Name"), ArchiToolkitResources.Get(ResourceKey + ".grids.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".grids.Description"), GH_ParamAccess.list);
            var pileDefsParam = new Param_GenericObject();
            pManager.AddParameter(pileDefsParam, ArchiToolkitResources.Get(ResourceKey + ".pileDefs.Name"), ArchiToolkitResources.Get(ResourceKey + ".pileDefs.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".pileDefs.Description"), GH_ParamAccess.list);
            var pileAppsParam = new Param_GenericObject();
            pManager.AddParameter(pileAppsParam, ArchiToolkitResources.Get(ResourceKey + ".pileApps.Name"), ArchiToolkitResources.Get(ResourceKey + ".pileApps.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".pileApps.Description"), GH_ParamAccess.list);
            var capsDefsParam = new Param_GenericObject();
            pManager.AddParameter(capsDefsParam, ArchiToolkitResources.Get(ResourceKey + ".capsDefs.Name"), ArchiToolkitResources.Get(ResourceKey + ".capsDefs.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".capsDefs.Description"), GH_ParamAccess.list);
            var capsAppsParam = new Param_GenericObject();
            pManager.AddParameter(capsAppsParam, ArchiToolkitResources.Get(ResourceKey + ".capsApps.Name"), ArchiToolkitResources.Get(ResourceKey + ".capsApps.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".capsApps.Description"), GH_ParamAccess.list);
            var DjdefsParam = new Param_GenericObject();
            pManager.AddParameter(DjdefsParam, ArchiToolkitResources.Get(ResourceKey + ".Djdefs.Name"), ArchiToolkitResources.Get(ResourceKey + ".Djdefs.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Djdefs.Description"), GH_ParamAccess.list);
            var DjAppsParam = new Param_GenericObject();
            pManager.AddParameter(DjAppsParam, ArchiToolkitResources.Get(ResourceKey + ".DjApps.Name"), ArchiToolkitResources.Get(ResourceKey + ".DjApps.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".DjApps.Description"), GH_ParamAccess.list);
            var TJdefsParam = new Param_GenericObject();
            pManager.AddParameter(TJdefsParam, ArchiToolkitResources.Get(ResourceKey + ".TJdefs.Name"), ArchiToolkitResources.Get(ResourceKey + ".TJdefs.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".TJdefs.Description"), GH_ParamAccess.list);
            var TJAppsParam = new Param_GenericObject();
            pManager.AddParameter(TJAppsParam, ArchiToolkitResources.Get(ResourceKey + ".TJApps.Name"), ArchiToolkitResources.Get(ResourceKey + ".TJApps.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".TJApps.Description"), GH_ParamAccess.list);
            var LLdefsParam = new Param_GenericObject();
            pManager.AddParameter(LLdefsParam, ArchiToolkitResources.Get(ResourceKey + ".LLdefs.Name"), ArchiToolkitResources.Get(ResourceKey + ".LLdefs.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".LLdefs.Description"), GH_ParamAccess.list);
            var LLAppsParam = new Param_GenericObject();
            pManager.AddParameter(LLAppsParam, ArchiToolkitResources.Get(ResourceKey + ".LLApps.Name"), ArchiToolkitResources.Get(ResourceKey + ".LLApps.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".LLApps.Description"), GH_ParamAccess.list);
            var ZDdefsParam = new Param_GenericObject();
            pManager.AddParameter(ZDdefsParam, ArchiToolkitResources.Get(ResourceKey + ".ZDdefs.Name"), ArchiToolkitResources.Get(ResourceKey + ".ZDdefs.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".ZDdefs.Description"), GH_ParamAccess.list);
            var ColumnAppsParam = new Param_GenericObject();
            pManager.AddParameter(ColumnAppsParam, ArchiToolkitResources.Get(ResourceKey + ".ColumnApps.Name"), ArchiToolkitResources.Get(ResourceKey + ".ColumnApps.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".ColumnApps.Description"), GH_ParamAccess.list);
            var raftslabParam = new Param_GenericObject();
            pManager.AddParameter(raftslabParam, ArchiToolkitResources.Get(ResourceKey + ".raftslab.Name"), ArchiToolkitResources.Get(ResourceKey + ".raftslab.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".raftslab.Description"), GH_ParamAccess.list);
            var raftchildParam = new Param_GenericObject();
            pManager.AddParameter(raftchildParam, ArchiToolkitResources.Get(ResourceKey + ".raftchild.Name"), ArchiToolkitResources.Get(ResourceKey + ".raftchild.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".raftchild.Description"), GH_ParamAccess.list);
            var raftappParam = new Param_GenericObject();
            pManager.AddParameter(raftappParam, ArchiToolkitResources.Get(ResourceKey + ".raftapp.Name"), ArchiToolkitResources.Get(ResourceKey + ".raftapp.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".raftapp.Description"), GH_ParamAccess.list);
            var loadsParam = new Param_GenericObject();
            pManager.AddParameter(loadsParam, ArchiToolkitResources.Get(ResourceKey + ".loads.Name"), ArchiToolkitResources.Get(ResourceKey + ".loads.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".loads.Description"), GH_ParamAccess.list);
            var loadsLineParam = new Param_GenericObject();
            pManager.AddParameter(loadsLineParam, ArchiToolkitResources.Get(ResourceKey + ".loadsLine.Name"), ArchiToolkitResources.Get(ResourceKey + ".loadsLine.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".loadsLine.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            var controler = ActiveObjectHelper.GetDataItem<DataFuncApplication.JcDataFunc>(DA, 1);
            Comp_05_IO.FoundationGeoFromDB(runIt, controler, out var nodes, out var grids, out var pileDefs, out var pileApps, out var capsDefs, out var capsApps, out var Djdefs, out var DjApps, out var TJdefs, out var TJApps, out var LLdefs, out var LLApps, out var ZDdefs, out var ColumnApps, out var raftslab, out var raftchild, out var raftapp, out var loads, out var loadsLine);
            ActiveObjectHelper.SetDataList(DA, 0, nodes);
            ActiveObjectHelper.SetDataList(DA, 1, grids);
            ActiveObjectHelper.SetDataList(DA, 2, pileDefs);
            ActiveObjectHelper.SetDataList(DA, 3, pileApps);
            ActiveObjectHelper.SetDataList(DA, 4, capsDefs);
            ActiveObjectHelper.SetDataList(DA, 5, capsApps);
            ActiveObjectHelper.SetDataList(DA, 6, Djdefs);
            ActiveObjectHelper.SetDataList(DA, 7, DjApps);
            ActiveObjectHelper.SetDataList(DA, 8, TJdefs);
            ActiveObjectHelper.SetDataList(DA, 9, TJApps);
            ActiveObjectHelper.SetDataList(DA, 10, LLdefs);
            ActiveObjectHelper.SetDataList(DA, 11, LLApps);
            ActiveObjectHelper.SetDataList(DA, 12, ZDdefs);
            ActiveObjectHelper.SetDataList(DA, 13, ColumnApps);
            ActiveObjectHelper.SetDataList(DA, 14, raftslab);
            ActiveObjectHelper.SetDataList(DA, 15, raftchild);
            ActiveObjectHelper.SetDataList(DA, 16, raftapp);
            ActiveObjectHelper.SetDataList(DA, 17, loads);
            ActiveObjectHelper.SetDataList(DA, 18, loadsLine);
        }

        public override bool Read(GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IWriter writer) => base.Write(writer);
    }
}
