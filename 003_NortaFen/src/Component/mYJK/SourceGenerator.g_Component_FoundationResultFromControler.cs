/*
 * The component of Comp_06_Result.FoundationResultFromControler, which no component called: the
 * geometry, load cases and load combinations of a foundation result.
 */
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Drawing;
using GH_IO.Serialization;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.Component.mYJK
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed class Component_FoundationResultFromControler : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.mYJK.Component_FoundationResultFromControler";

        public Component_FoundationResultFromControler()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenYJK"), ArchiToolkitResources.Get("Subcategory.06b.结果 Result"))
        {
        }

        /// <summary>Fixed, so that saved definitions find this component again.</summary>
        public override System.Guid ComponentGuid => new System.Guid("0e2f4a6c-8b1d-4f3e-9a5c-7d9b1e3f5a01");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        public override GH_Exposure Exposure => GH_Exposure.quarternary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var runItParam = new Param_Boolean();
            runItParam.SetPersistentData(Comp_06_Result.runFlag);
            pManager.AddParameter(runItParam, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
            var controlerParam = new Param_GenericObject();
            pManager.AddParameter(controlerParam, ArchiToolkitResources.Get(ResourceKey + ".controler.Name"), ArchiToolkitResources.Get(ResourceKey + ".controler.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".controler.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var geonodeParam = new Param_GenericObject();
            pManager.AddParameter(geonodeParam, ArchiToolkitResources.Get(ResourceKey + ".geonode.Name"), ArchiToolkitResources.Get(ResourceKey + ".geonode.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".geonode.Description"), GH_ParamAccess.list);
            var geogridParam = new Param_GenericObject();
            pManager.AddParameter(geogridParam, ArchiToolkitResources.Get(ResourceKey + ".geogrid.Name"), ArchiToolkitResources.Get(ResourceKey + ".geogrid.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".geogrid.Description"), GH_ParamAccess.list);
            var georoomsParam = new Param_GenericObject();
            pManager.AddParameter(georoomsParam, ArchiToolkitResources.Get(ResourceKey + ".georooms.Name"), ArchiToolkitResources.Get(ResourceKey + ".georooms.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".georooms.Description"), GH_ParamAccess.list);
            var geo_FeaPointParam = new Param_GenericObject();
            pManager.AddParameter(geo_FeaPointParam, ArchiToolkitResources.Get(ResourceKey + ".geo_FeaPoint.Name"), ArchiToolkitResources.Get(ResourceKey + ".geo_FeaPoint.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".geo_FeaPoint.Description"), GH_ParamAccess.list);
            var geo_FeaElemParam = new Param_GenericObject();
            pManager.AddParameter(geo_FeaElemParam, ArchiToolkitResources.Get(ResourceKey + ".geo_FeaElem.Name"), ArchiToolkitResources.Get(ResourceKey + ".geo_FeaElem.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".geo_FeaElem.Description"), GH_ParamAccess.list);
            var loadcaseParam = new Param_GenericObject();
            pManager.AddParameter(loadcaseParam, ArchiToolkitResources.Get(ResourceKey + ".loadcase.Name"), ArchiToolkitResources.Get(ResourceKey + ".loadcase.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".loadcase.Description"), GH_ParamAccess.list);
            var loadcombParam = new Param_GenericObject();
            pManager.AddParameter(loadcombParam, ArchiToolkitResources.Get(ResourceKey + ".loadcomb.Name"), ArchiToolkitResources.Get(ResourceKey + ".loadcomb.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".loadcomb.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            var controler = ActiveObjectHelper.GetDataItem<DataFuncApplication.JcResultDataFunc>(DA, 1);
            Comp_06_Result.FoundationResultFromControler(runIt, controler, out var geonode, out var geogrid, out var georooms, out var geo_FeaPoint, out var geo_FeaElem, out var loadcase, out var loadcomb);
            ActiveObjectHelper.SetDataList(DA, 0, geonode);
            ActiveObjectHelper.SetDataList(DA, 1, geogrid);
            ActiveObjectHelper.SetDataList(DA, 2, georooms);
            ActiveObjectHelper.SetDataList(DA, 3, geo_FeaPoint);
            ActiveObjectHelper.SetDataList(DA, 4, geo_FeaElem);
            ActiveObjectHelper.SetDataList(DA, 5, loadcase);
            ActiveObjectHelper.SetDataList(DA, 6, loadcomb);
        }

        public override bool Read(GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IWriter writer) => base.Write(writer);
    }
}
