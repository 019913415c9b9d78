/*
 * The component of Comp_06_Result.FoundationReactFromControler, which no component called: the
 * reactions of a foundation result, by foundation type.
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
    public sealed class Component_FoundationReactFromControler : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.mYJK.Component_FoundationReactFromControler";

        public Component_FoundationReactFromControler()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenYJK"), ArchiToolkitResources.Get("Subcategory.06b.结果 Result"))
        {
        }

        /// <summary>Fixed, so that saved definitions find this component again.</summary>
        public override System.Guid ComponentGuid => new System.Guid("2a4b6c8e-0d3f-4b5a-9c7e-9f1d3a5b7c03");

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
            var DJParam = new Param_GenericObject();
            pManager.AddParameter(DJParam, ArchiToolkitResources.Get(ResourceKey + ".DJ.Name"), ArchiToolkitResources.Get(ResourceKey + ".DJ.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".DJ.Description"), GH_ParamAccess.list);
            var FBeamParam = new Param_GenericObject();
            pManager.AddParameter(FBeamParam, ArchiToolkitResources.Get(ResourceKey + ".FBeam.Name"), ArchiToolkitResources.Get(ResourceKey + ".FBeam.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".FBeam.Description"), GH_ParamAccess.list);
            var RaftParam = new Param_GenericObject();
            pManager.AddParameter(RaftParam, ArchiToolkitResources.Get(ResourceKey + ".Raft.Name"), ArchiToolkitResources.Get(ResourceKey + ".Raft.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Raft.Description"), GH_ParamAccess.list);
            var FeaElemParam = new Param_GenericObject();
            pManager.AddParameter(FeaElemParam, ArchiToolkitResources.Get(ResourceKey + ".FeaElem.Name"), ArchiToolkitResources.Get(ResourceKey + ".FeaElem.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".FeaElem.Description"), GH_ParamAccess.list);
            var PileParam = new Param_GenericObject();
            pManager.AddParameter(PileParam, ArchiToolkitResources.Get(ResourceKey + ".Pile.Name"), ArchiToolkitResources.Get(ResourceKey + ".Pile.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Pile.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            var controler = ActiveObjectHelper.GetDataItem<DataFuncApplication.JcResultDataFunc>(DA, 1);
            Comp_06_Result.FoundationReactFromControler(runIt, controler, out var DJ, out var FBeam, out var Raft, out var FeaElem, out var Pile);
            ActiveObjectHelper.SetDataList(DA, 0, DJ);
            ActiveObjectHelper.SetDataList(DA, 1, FBeam);
            ActiveObjectHelper.SetDataList(DA, 2, Raft);
            ActiveObjectHelper.SetDataList(DA, 3, FeaElem);
            ActiveObjectHelper.SetDataList(DA, 4, Pile);
        }

        public override bool Read(GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IWriter writer) => base.Write(writer);
    }
}
