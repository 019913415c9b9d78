/*
 * Produces the punching check results from a foundation result controller as three lists, sent to
 * the DJ, CT and Raft outputs. SolveInstance reads the run toggle and the controller by input
 * index, passes both to Comp_06_Result.FoundationpunchFromControler, and writes the three out
 * lists to the outputs in the order they were registered. The component holds no state of its own
 * between solutions, and saving and loading are left to the base class.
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
    public sealed class Component_FoundationpunchFromControler : GH_Component
    {
        /// <summary>
        /// Prefix for every localized string and for the icon resource name, so renaming it breaks
        /// all of those lookups unless the resources are renamed with it.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mYJK.Component_FoundationpunchFromControler";
        public Component_FoundationpunchFromControler()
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
        /// Grasshopper finds saved instances of this component by this GUID, so it must stay
        /// unchanged and must not match any other component's.
        /// </summary>
        public override Guid ComponentGuid => new("d6660413-e991-439d-9111-2b78d44f6ef3");

        /// <summary>
        /// Places the component in the fourth group of its subcategory panel.
        /// </summary>
        public override GH_Exposure Exposure =>
            GH_Exposure.quarternary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var bool_run = new Param_Boolean();
            // The toggle's default is copied from Comp_06_Result.runFlag when the input is
            // registered, so an unwired toggle starts with that value.
            bool_run.SetPersistentData(Comp_06_Result.runFlag);
            pManager.AddParameter(bool_run, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
            var Controler = new Param_GenericObject();
            // Input order matters: SolveInstance reads the toggle at index 0 and the controller at
            // index 1.
            pManager.AddParameter(Controler, ArchiToolkitResources.Get(ResourceKey + ".controler.Name"), ArchiToolkitResources.Get(ResourceKey + ".controler.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".controler.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var DJ = new Param_GenericObject();
            // Each output is a list, and the order of these registrations fixes the indices 0, 1
            // and 2 used in SolveInstance.
            pManager.AddParameter(DJ, ArchiToolkitResources.Get(ResourceKey + ".DJ.Name"), ArchiToolkitResources.Get(ResourceKey + ".DJ.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".DJ.Description"), GH_ParamAccess.list);
            var CT = new Param_GenericObject();
            pManager.AddParameter(CT, ArchiToolkitResources.Get(ResourceKey + ".CT.Name"), ArchiToolkitResources.Get(ResourceKey + ".CT.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".CT.Description"), GH_ParamAccess.list);
            var Raft = new Param_GenericObject();
            pManager.AddParameter(Raft, ArchiToolkitResources.Get(ResourceKey + ".Raft.Name"), ArchiToolkitResources.Get(ResourceKey + ".Raft.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Raft.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            bool run_bool = ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            // The controller is requested as JcResultDataFunc and arrives wrapped in Io, which is
            // passed on as it is.
            Io<JcResultDataFunc> result_datafunc = ActiveObjectHelper.GetDataItem<JcResultDataFunc>(DA, 1);
            // The toggle is not checked here; it goes to the call together with the controller,
            // and the call fills all three out lists.
            Comp_06_Result.FoundationpunchFromControler(
        run_bool, result_datafunc,out List<APIData.Mdl_jcResult_punch_DJ> DJ,out List<APIData.Mdl_jcResult_punch_CT> CT,out List<APIData.Mdl_jcResult_punch_Raft> Raft);
            // Output indices must match RegisterOutputParams: 0 is DJ, 1 is CT, 2 is Raft.
            ActiveObjectHelper.SetDataList<APIData.Mdl_jcResult_punch_DJ>(DA, 0, DJ);
            ActiveObjectHelper.SetDataList<APIData.Mdl_jcResult_punch_CT>(DA, 1, CT);
            ActiveObjectHelper.SetDataList<APIData.Mdl_jcResult_punch_Raft>(DA, 2, Raft);
        }

        public override bool Read(GH_IReader reader)
        {
            // Only the standard component data is restored.
            return base.Read(reader);
        }

        public override bool Write(GH_IWriter writer)
        {
            // Only the standard component data is saved.
            return base.Write(writer);
        }
    }
}
