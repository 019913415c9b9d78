/*
 * Takes a frame section, a main material, a secondary material and a fiber size from the canvas,
 * and passes them to Comp_General_01_Define.SectionToFiber. That call fills a list of
 * tgkFrameSection_Fiber through its out parameter, and the component sets that list as its single
 * list output. The component holds no state between solves, so each run depends only on its four
 * inputs, which are read by the index they were registered at.
 */
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using ArchiToolkit.Grasshopper;
using GH_IO.Serialization;
using Rhino.Geometry;
using System;
using System.Collections.Generic;
using TigerKinLib.mGrasshopper;
using TigerKinLib.TgkEntity.Define.Material;
using TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special;

namespace NortaFen.mGeneral
{
    public sealed class Component_SectionToFiber : GH_Component
    {
        /// <summary>
        /// Prefix for every text and icon lookup. The name, nickname and description of the
        /// component and of each parameter are read from ArchiToolkitResources under this key plus
        /// a suffix, so renaming it means renaming the resource entries too.
        /// </summary>
        private const string ResourceKey = "NortaFen.mGeneral.Component_SectionToFiber";

        public Component_SectionToFiber()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.01.定义 Define"))
        {
        }

        /// <summary>
        /// Grasshopper uses this GUID to find the component when a saved definition is opened, so
        /// it must stay the same.
        /// </summary>
        public override Guid ComponentGuid => new Guid("cf9b2894-e6fe-ba8c-cac2-ad59990e90d8");

        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        public override GH_Exposure Exposure => GH_Exposure.quinary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {                
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".section.Name"), ArchiToolkitResources.Get(ResourceKey + ".section.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".section.Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".MainMat.Name"), ArchiToolkitResources.Get(ResourceKey + ".MainMat.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".MainMat.Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".subMat.Name"), ArchiToolkitResources.Get(ResourceKey + ".subMat.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".subMat.Description"), GH_ParamAccess.item);
            // The fiber size defaults to 20 when nothing is wired in, and it is passed on
            // unchanged as the last argument of SectionToFiber.
            pManager.AddNumberParameter(ArchiToolkitResources.Get(ResourceKey + ".size.Name"), ArchiToolkitResources.Get(ResourceKey + ".size.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".size.Description"), GH_ParamAccess.item, 20);


        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".fibersection.Name"), ArchiToolkitResources.Get(ResourceKey + ".fibersection.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".fibersection.Description"), GH_ParamAccess.list);

        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Indices 0 to 3 follow the order of RegisterInputParams, so adding or reordering
            // inputs there shifts these reads.
            var section = ActiveObjectHelper.GetDataItem<tgkFrameSectionBase>(DA, 0);
            var MainMaterial = ActiveObjectHelper.GetDataItem<tgkMaterial>(DA, 1);
            
            var SubMaterial = ActiveObjectHelper.GetDataItem<tgkMaterial>(DA, 2);
            var Size = ActiveObjectHelper.GetDataItem<double>(DA, 3);

            List<tgkFrameSection_Fiber> fibersection;

            Comp_General_01_Define.SectionToFiber(section, MainMaterial, SubMaterial, out fibersection, Size);


            // The output was registered with list access, so one call sends the whole list from
            // SectionToFiber to output 0.
            ActiveObjectHelper.SetDataList(DA, 0, fibersection);

        }

        public override bool Read(GH_IReader reader)
        {
            return base.Read(reader);
        }

        public override bool Write(GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }
}
