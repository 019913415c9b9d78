/*
 * Produces the shear check results from a foundation result controller as three lists, for the DJ,
 * CT and CTBeam outputs. SolveInstance reads the run toggle and the controller by input index,
 * hands both to Comp_06_Result.FoundationShearFromControler, and sends each out list to the output
 * registered in the same position. The component keeps nothing between solutions, and persistence
 * is left to the base class.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using GH_IO.Serialization;
using ArchiToolkit.Grasshopper;
using DataFuncApplication;

namespace NortaFen.Component.mYJK
{
    public sealed class Component_FoundationShearFromControler : GH_Component
    {
        /// <summary>
        /// Forms the keys for all localized texts and for the icon resource name, so it must match
        /// those resource entries.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mYJK.Component_FoundationShearFromControler";
        public Component_FoundationShearFromControler()
          : base(
              ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
              ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
              ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
              ArchiToolkitResources.Get("Category.IxvirenYJK"),
              ArchiToolkitResources.Get("Subcategory.06b.结果 Result")
          )
        {
        }

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        /// <summary>
        /// Grasshopper matches saved instances to this component by this GUID, so it has to stay
        /// fixed and differ from every other component's.
        /// </summary>
        public override Guid ComponentGuid => new("f997f6e9-00d3-4371-b2be-47760fdab033");

        /// <summary>
        /// Shown in the fourth group of the subcategory, together with the punching and local
        /// compression components.
        /// </summary>
        public override GH_Exposure Exposure =>
            GH_Exposure.quarternary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var bool_run = new Param_Boolean();
            // An unwired toggle starts with the value that Comp_06_Result.runFlag holds when this
            // input is registered.
            bool_run.SetPersistentData(Comp_06_Result.runFlag);
            pManager.AddParameter(bool_run, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
            var Controler = new Param_GenericObject();
            // SolveInstance reads this input at index 1, so it must stay registered second.
            pManager.AddParameter(Controler, ArchiToolkitResources.Get(ResourceKey + ".controler.Name"), ArchiToolkitResources.Get(ResourceKey + ".controler.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".controler.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var DJ = new Param_GenericObject();
            pManager.AddParameter(DJ, ArchiToolkitResources.Get(ResourceKey + ".DJ.Name"), ArchiToolkitResources.Get(ResourceKey + ".DJ.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".DJ.Description"), GH_ParamAccess.list);
            var CT = new Param_GenericObject();
            pManager.AddParameter(CT, ArchiToolkitResources.Get(ResourceKey + ".CT.Name"), ArchiToolkitResources.Get(ResourceKey + ".CT.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".CT.Description"), GH_ParamAccess.list);
            // The third output is CTBeam rather than Raft, so its index 2 carries a different
            // record type than in the punching component.
            var CTBeam = new Param_GenericObject();
            pManager.AddParameter(CTBeam, ArchiToolkitResources.Get(ResourceKey + ".CTBeam.Name"), ArchiToolkitResources.Get(ResourceKey + ".CTBeam.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".CTBeam.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Index 0 is the toggle because it is registered first.
            bool run_bool = ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            Io<JcResultDataFunc> result_datafunc = ActiveObjectHelper.GetDataItem<JcResultDataFunc>(DA, 1);
            // The toggle is passed along unchecked; the call decides what to return and fills all
            // three out lists.
            Comp_06_Result.FoundationShearFromControler(
        run_bool, result_datafunc,out List<APIData.Mdl_jcResult_shear_DJ> DJ,out List<APIData.Mdl_jcResult_shear_CT> CT,out List<APIData.Mdl_jcResult_shear_CTBeam> CTBeam);
            // Indices 0, 1 and 2 follow the output registration order: DJ, CT, CTBeam.
            ActiveObjectHelper.SetDataList<APIData.Mdl_jcResult_shear_DJ>(DA, 0, DJ);
            ActiveObjectHelper.SetDataList<APIData.Mdl_jcResult_shear_CT>(DA, 1, CT);
            ActiveObjectHelper.SetDataList<APIData.Mdl_jcResult_shear_CTBeam>(DA, 2, CTBeam);
        }

        public override bool Read(GH_IReader reader)
        {
            // Only the standard component data is restored.
            return base.Read(reader);
        }

        public override bool Write(GH_IWriter writer)
        {
            // Only the standard component data is written.
            return base.Write(writer);
        }
    }
}
