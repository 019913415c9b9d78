/*
 * Converts one material into its nonlinear form. The single input is passed to
 * Comp_General_01_Define.MaterialToNonlinear, and its return value is set as the single item
 * output. Nothing is kept between solves, so each run is one read, one call and one write.
 */
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using ArchiToolkit.Grasshopper;
using GH_IO.Serialization;
using TigerKinLib.TgkEntity.Define.Material;
using System;

namespace NortaFen.mGeneral
{
    public sealed class Component_MaterialToNonlinear : GH_Component
    {
        private const string ResourceKey = "NortaFen.mGeneral.Component_MaterialToNonlinear";

        public Component_MaterialToNonlinear()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.01.定义 Define"))
        {
        }

        /// <summary>
        /// Saved Grasshopper definitions find this component by this fixed GUID, so changing it
        /// breaks documents that use it.
        /// </summary>
        public override Guid ComponentGuid => new Guid("7a881d81-df4b-d8b6-54c7-cc7aa41acc75");

        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        /// <summary>
        /// Quinary gives it the same exposure level as Component_SectionToFiber, under the same
        /// category and subcategory keys.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.quinary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".mat.Name"), ArchiToolkitResources.Get(ResourceKey + ".mat.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".mat.Description"), GH_ParamAccess.item);

        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);

        }


        protected override void SolveInstance(IGH_DataAccess DA)
        {


            var Mat = ActiveObjectHelper.GetDataItem<tgkMaterial>(DA, 0);


            // The material is read as tgkMaterial, and the result is written out as returned, with
            // no check or conversion in between.
            var result= Comp_General_01_Define.MaterialToNonlinear(Mat);


            ActiveObjectHelper.SetDataItem(DA, 0, result);

        }

        /// <summary>
        /// Read and Write only call the base class, so no extra settings are saved with the
        /// component.
        /// </summary>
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
