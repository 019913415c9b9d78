/*
 * Wraps a beam-load routine as a Grasshopper component. Each solve reads a model container, a list
 * of beam segments and one load section, passes them to Comp_01_Load.ApplyBeamLoad, and outputs
 * the container left after that call. The container is passed by ref, so the routine may change it
 * in place or replace it, and the output carries whichever reference remains. Nothing beyond the
 * base component state is saved with the document.
 */
using ArchiToolkit.Grasshopper;
using DataFuncApplication;
using GH_IO.Serialization;
using Grasshopper.Kernel;
using NortaFen.Component.IxvirenYJK;
using Grasshopper.Kernel.Parameters;
using System;
using System.Collections.Generic;
using System.Drawing;

namespace NortaFen.Component.TigerkinYJK
{
    public sealed class Component_ApplyBeamLoad : GH_Component
    {
        /// <summary>
        /// Prefix for every text lookup below and part of the icon resource path, so it has to
        /// match the keys in the resource set.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.TigerkinYJK.Component_ApplyBeamLoad";

        public Component_ApplyBeamLoad()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.TigerkinYJK"),
                   ArchiToolkitResources.Get("Subcategory.03.荷载 Load"))
        {
        }

        /// <summary>
        /// Grasshopper matches saved definitions to this class by this GUID, so changing it makes
        /// existing files lose the component.
        /// </summary>
        public override Guid ComponentGuid => new Guid("491ea9e6-e086-5956-a773-d55c166e0661");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        public override GH_Exposure Exposure => GH_Exposure.quarternary;

        protected override void RegisterInputParams(GH_Component.GH_InputParamManager pManager)
        {
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".datafunc.Name"), ArchiToolkitResources.Get(ResourceKey + ".datafunc.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".datafunc.Description"), GH_ParamAccess.item);
            // With list access, the whole chain of segments arrives in one solve as a single list,
            // rather than one solve per segment.
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".beamsegs.Name"), ArchiToolkitResources.Get(ResourceKey + ".beamsegs.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".beamsegs.Description"), GH_ParamAccess.list);
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".loadsect.Name"), ArchiToolkitResources.Get(ResourceKey + ".loadsect.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".loadsect.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_Component.GH_OutputParamManager pManager)
        {
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".datafunc.Name"), ArchiToolkitResources.Get(ResourceKey + ".datafunc.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".datafunc.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // These indices follow the registration order: 0 is the container, 1 the segments and
            // 2 the load section. Reordering the inputs means changing these indices as well.
            DataFunc datafunc = (DataFunc)DA.GetDataItem<DataFunc>(0);
            List<APIData.Mdl_BeamSeg> beamsegs = (List<APIData.Mdl_BeamSeg>)DA.GetDataList<APIData.Mdl_BeamSeg>(1);
            // The load section stays in its Io wrapper instead of being cast out like the other
            // inputs, and is handed on in that form.
            Io<APIData.Mdl_LoadSect> loadsect = DA.GetDataItem<APIData.Mdl_LoadSect>(2);
            Comp_01_Load.ApplyBeamLoad(ref datafunc, beamsegs, loadsect);
            DA.SetDataItem<DataFunc>(0, datafunc);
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
