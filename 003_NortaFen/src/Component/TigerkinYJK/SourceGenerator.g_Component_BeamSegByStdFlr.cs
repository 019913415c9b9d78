/*
 * The generated half of Component_BeamSegByStdFlr: the beam segments of one standard floor of a
 * model database, with their plan lines (Comp_03_Model.BeamSegByStdFlr).
 */
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Drawing;
using GH_IO.Serialization;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.Component.TigerkinYJK
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed partial class Component_BeamSegByStdFlr : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.TigerkinYJK.Component_BeamSegByStdFlr";

        public Component_BeamSegByStdFlr()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.TigerkinYJK"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }

        /// <summary>Fixed, so that saved definitions find this component again.</summary>
        public override System.Guid ComponentGuid => new System.Guid("1c9a7d43-2e8b-4f60-b1d4-7a5e9c0f3d22");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        public override GH_Exposure Exposure => GH_Exposure.secondary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var modelDataParam = new Param_GenericObject();
            pManager.AddParameter(modelDataParam, ArchiToolkitResources.Get(ResourceKey + ".modelData.Name"), ArchiToolkitResources.Get(ResourceKey + ".modelData.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".modelData.Description"), GH_ParamAccess.item);
            var stdFlrIDParam = new Param_Integer();
            pManager.AddParameter(stdFlrIDParam, ArchiToolkitResources.Get(ResourceKey + ".stdFlrID.Name"), ArchiToolkitResources.Get(ResourceKey + ".stdFlrID.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".stdFlrID.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var LinesParam = new Param_Curve();
            pManager.AddParameter(LinesParam, ArchiToolkitResources.Get(ResourceKey + ".Lines.Name"), ArchiToolkitResources.Get(ResourceKey + ".Lines.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Lines.Description"), GH_ParamAccess.list);
            var resultParam = new Param_GenericObject();
            pManager.AddParameter(resultParam, ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var modelData = (APIData.Hi_DbModelData)ActiveObjectHelper.GetDataItem<APIData.Hi_DbModelData>(DA, 0);
            var stdFlrID = (int)ActiveObjectHelper.GetDataItem<int>(DA, 1);
            var result = Comp_03_Model.BeamSegByStdFlr(modelData, stdFlrID, out var Lines);
            ActiveObjectHelper.SetDataList(DA, 0, Lines);
            ActiveObjectHelper.SetDataList(DA, 1, result);
        }

        public override bool Read(GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IWriter writer) => base.Write(writer);
    }
}
