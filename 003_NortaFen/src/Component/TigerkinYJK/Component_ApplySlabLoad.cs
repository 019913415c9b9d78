/*
 * Wraps a slab-load routine as a Grasshopper component. Each solve gathers a model container, one
 * slab, one load section, a list of curves and a tolerance, calls Comp_01_Load.ApplySlabLoad, and
 * outputs the container left after that call. The container is passed by ref, so the routine may
 * change it in place or replace it, and the output carries the resulting reference. The tolerance
 * input is pre-filled from Comp_01_Load.tole, so that shared value is the default whenever nothing
 * is wired in.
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
    public sealed class Component_ApplySlabLoad : GH_Component
    {
        /// <summary>
        /// Prefix for every text lookup below and part of the icon resource path, so it has to
        /// match the keys in the resource set.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.TigerkinYJK.Component_ApplySlabLoad";

        public Component_ApplySlabLoad()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.TigerkinYJK"),
                   ArchiToolkitResources.Get("Subcategory.03.荷载 Load"))
        {
        }

        /// <summary>
        /// Saved definitions find this component by this GUID, so it must stay fixed.
        /// </summary>
        public override Guid ComponentGuid => new Guid("6e649e30-5c34-f067-d005-2c230aec9c21");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        /// <summary>
        /// Places the component in the fourth exposure group of its subcategory, next to the
        /// beam-load component.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.quarternary;

        protected override void RegisterInputParams(GH_Component.GH_InputParamManager pManager)
        {
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".datafunc.Name"), ArchiToolkitResources.Get(ResourceKey + ".datafunc.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".datafunc.Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".slab.Name"), ArchiToolkitResources.Get(ResourceKey + ".slab.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".slab.Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".loadsec.Name"), ArchiToolkitResources.Get(ResourceKey + ".loadsec.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".loadsec.Description"), GH_ParamAccess.item);
            // The curves use list access, so all of them reach one solve together with the single
            // slab.
            pManager.AddParameter(new Param_Curve(), ArchiToolkitResources.Get(ResourceKey + ".curves.Name"), ArchiToolkitResources.Get(ResourceKey + ".curves.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".curves.Description"), GH_ParamAccess.list);
            // The persistent data is used only while nothing is wired in. It stores the value
            // Comp_01_Load.tole held when the inputs were registered, and a connected source
            // overrides it.
            Param_Number toleranceParam = new Param_Number();
            toleranceParam.SetPersistentData(Comp_01_Load.tole);
            pManager.AddParameter(toleranceParam, ArchiToolkitResources.Get(ResourceKey + ".tolerance.Name"), ArchiToolkitResources.Get(ResourceKey + ".tolerance.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".tolerance.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_Component.GH_OutputParamManager pManager)
        {
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".datafunc.Name"), ArchiToolkitResources.Get(ResourceKey + ".datafunc.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".datafunc.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Indices 0 to 4 must follow the registration order: container, slab, load section,
            // curves, tolerance. Moving an input without updating these would feed values into the
            // wrong arguments.
            DataFunc datafunc = (DataFunc)DA.GetDataItem<DataFunc>(0);
            APIData.Mdl_Slab slab = (APIData.Mdl_Slab)DA.GetDataItem<APIData.Mdl_Slab>(1);
            // The load section stays in its Io wrapper rather than being cast out, and reaches
            // ApplySlabLoad in that form.
            Io<APIData.Mdl_LoadSect> loadsect = DA.GetDataItem<APIData.Mdl_LoadSect>(2);
            List<Rhino.Geometry.Curve> curves = (List<Rhino.Geometry.Curve>)DA.GetDataList<Rhino.Geometry.Curve>(3);
            double tolerance = (double)DA.GetDataItem<double>(4);
            Comp_01_Load.ApplySlabLoad(ref datafunc, slab, loadsect, curves, tolerance);
            DA.SetDataItem<DataFunc>(0, datafunc);
        }

        /// <summary>
        /// Read and Write only defer to the base class, so nothing beyond the standard component
        /// state is persisted.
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
