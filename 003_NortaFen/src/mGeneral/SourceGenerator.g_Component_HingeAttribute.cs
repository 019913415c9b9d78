/*
 * Generated-style component for Comp_General_01_Define.HingeAttribute: plastic hinges at both ends
 * of a frame (length ratios i and j, and the section of each hinge).
 */
using System;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using TigerKinLib.mGrasshopper;

namespace NortaFen.mGeneral
{
    /// <summary>
    /// Exposes Comp_General_01_Define.HingeAttribute: two number inputs and two section inputs are
    /// read by position, passed in the same order to the method, and its return value becomes the
    /// single output. None of the four inputs has a default or is marked optional, so Grasshopper
    /// solves only when all four carry data. If lists reach any of these item inputs, Grasshopper
    /// solves once per set of items it matches across them.
    /// </summary>
    public sealed class Component_HingeAttribute : GH_Component
    {
        private const string ResourceKey = "NortaFen.mGeneral.Component_HingeAttribute";

        public Component_HingeAttribute()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.01.定义 Define"))
        {
        }

        /// <summary>
        /// This id ties saved definitions to the component, so it has to stay fixed.
        /// </summary>
        public override Guid ComponentGuid => new Guid("51a33a15-7843-4dfd-acd4-e9b380a20256");

        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        /// <summary>
        /// Quinary is the same row the plastic steel material component uses in the Define
        /// subcategory.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.quinary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // The registration order gives the indices 0 to 3 that SolveInstance reads: the two
            // numbers first, then secstart and secend.
            pManager.AddParameter(new Param_Number(), ArchiToolkitResources.Get(ResourceKey + ".i.Name"), ArchiToolkitResources.Get(ResourceKey + ".i.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".i.Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_Number(), ArchiToolkitResources.Get(ResourceKey + ".j.Name"), ArchiToolkitResources.Get(ResourceKey + ".j.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".j.Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".secstart.Name"), ArchiToolkitResources.Get(ResourceKey + ".secstart.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".secstart.Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".secend.Name"), ArchiToolkitResources.Get(ResourceKey + ".secend.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".secend.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            double i = ActiveObjectHelper.GetDataItem<double>(DA, 0);
            double j = ActiveObjectHelper.GetDataItem<double>(DA, 1);
            // The generic inputs become tgkFrameSectionBase only at this read; secstart and secend
            // are separate inputs, so each end can take a different section.
            tgkFrameSectionBase secstart = ActiveObjectHelper.GetDataItem<tgkFrameSectionBase>(DA, 2);
            tgkFrameSectionBase secend = ActiveObjectHelper.GetDataItem<tgkFrameSectionBase>(DA, 3);
            var result = Comp_General_01_Define.HingeAttribute(i, j, secstart, secend);
            ActiveObjectHelper.SetDataItem(DA, 0, result);
        }

        /// <summary>
        /// Serialization defers entirely to GH_Component and stores nothing extra.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
