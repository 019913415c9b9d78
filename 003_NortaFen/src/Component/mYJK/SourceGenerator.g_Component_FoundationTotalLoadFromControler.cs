/*
 * The component of Comp_06_Result.FoundationTotalLoadFromControler, which no component called: the
 * total loads of a foundation result, by foundation type.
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
    public sealed class Component_FoundationTotalLoadFromControler : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.mYJK.Component_FoundationTotalLoadFromControler";

        public Component_FoundationTotalLoadFromControler()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenYJK"), ArchiToolkitResources.Get("Subcategory.06b.结果 Result"))
        {
        }

        /// <summary>Fixed, so that saved definitions find this component again.</summary>
        public override System.Guid ComponentGuid => new System.Guid("3b5c7d9f-1e4a-4c6b-8d8f-0a2e4b6c8d04");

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
            var CTParam = new Param_GenericObject();
            pManager.AddParameter(CTParam, ArchiToolkitResources.Get(ResourceKey + ".CT.Name"), ArchiToolkitResources.Get(ResourceKey + ".CT.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".CT.Description"), GH_ParamAccess.list);
            var RaftParam = new Param_GenericObject();
            pManager.AddParameter(RaftParam, ArchiToolkitResources.Get(ResourceKey + ".Raft.Name"), ArchiToolkitResources.Get(ResourceKey + ".Raft.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Raft.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            var controler = ActiveObjectHelper.GetDataItem<DataFuncApplication.JcResultDataFunc>(DA, 1);
            Comp_06_Result.FoundationTotalLoadFromControler(runIt, controler, out var DJ, out var CT, out var Raft);
            ActiveObjectHelper.SetDataList(DA, 0, DJ);
            ActiveObjectHelper.SetDataList(DA, 1, CT);
            ActiveObjectHelper.SetDataList(DA, 2, Raft);
        }

        public override bool Read(GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IWriter writer) => base.Write(writer);
    }
}
