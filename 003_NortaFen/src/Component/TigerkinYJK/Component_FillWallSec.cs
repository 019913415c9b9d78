/*
 * Defines an infill wall section as a Grasshopper component. The two integer inputs, unit weight
 * and thickness, go to Comp_02_Section.FillWallSec, and the tgkFillWallSection it returns is
 * emitted as a generic object. No model container is involved and nothing is kept between solves,
 * so each result depends only on the two current inputs.
 */
using ArchiToolkit.Grasshopper;
using GH_IO.Serialization;
using Grasshopper.Kernel;
using NortaFen.Component.IxvirenYJK;
using Grasshopper.Kernel.Parameters;
using System;
using System.Drawing;

namespace NortaFen.Component.TigerkinYJK
{
    public sealed class Component_FillWallSec : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.TigerkinYJK.Component_FillWallSec";

        public Component_FillWallSec()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.TigerkinYJK"),
                   ArchiToolkitResources.Get("Subcategory.01.定义 Define"))
        {
        }

        /// <summary>
        /// Saved definitions locate this component through this GUID, so it must not change.
        /// </summary>
        public override Guid ComponentGuid => new Guid("71db1b33-80bf-4156-412c-70eb2a2d6ea5");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        /// <summary>
        /// With no Exposure override, the component keeps the base class's default placement in its
        /// subcategory.
        /// </summary>
        protected override void RegisterInputParams(GH_Component.GH_InputParamManager pManager)
        {
            // Both inputs are integer parameters, so only whole-number values reach FillWallSec.
            pManager.AddParameter(new Param_Integer(), ArchiToolkitResources.Get(ResourceKey + ".bulkdensity.Name"), ArchiToolkitResources.Get(ResourceKey + ".bulkdensity.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".bulkdensity.Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_Integer(), ArchiToolkitResources.Get(ResourceKey + ".thick.Name"), ArchiToolkitResources.Get(ResourceKey + ".thick.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".thick.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_Component.GH_OutputParamManager pManager)
        {
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Index 0 is the unit weight and index 1 the thickness, matching the registration
            // order. If they were swapped, FillWallSec would receive the values in the wrong order
            // and no error would be raised.
            int bulkdensity = (int)DA.GetDataItem<int>(0);
            int thick = (int)DA.GetDataItem<int>(1);
            TigerKinLib.YJK.Entity.tgkFillWallSection output = Comp_02_Section.FillWallSec(bulkdensity, thick);
            DA.SetDataItem<TigerKinLib.YJK.Entity.tgkFillWallSection>(0, output);
        }

        /// <summary>
        /// Read and Write just call the base class, so only standard component state is saved.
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
