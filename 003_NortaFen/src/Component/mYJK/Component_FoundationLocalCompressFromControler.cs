/*
 * Produces the local compression check results from a foundation result controller as four lists,
 * for the DJ, CT, FBeam and Raft outputs. SolveInstance takes the run toggle from input 0 and the
 * controller from input 1, then passes both to
 * Comp_06_Result.FoundationLocalCompressFromControler. That call returns the four lists through
 * out parameters, and each list goes to the output registered in the same position. No state is
 * kept between solutions, and only the base class's data is saved and read back.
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
    public sealed class Component_FoundationLocalCompressFromControler : GH_Component
    {
        /// <summary>
        /// Used to build the keys for the component's name, nickname, description, parameter texts
        /// and icon, so it has to match the resource entries exactly.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mYJK.Component_FoundationLocalCompressFromControler";
        public Component_FoundationLocalCompressFromControler()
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
        /// Saved definitions refer to this component type by this GUID, so changing it would leave
        /// existing instances unresolved.
        /// </summary>
        public override Guid ComponentGuid => new("86d74223-f043-49bc-8713-bbb5527a00cf");

        public override GH_Exposure Exposure =>
            GH_Exposure.quarternary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var bool_run = new Param_Boolean();
            // The default for an unwired toggle is copied from Comp_06_Result.runFlag, read once
            // when this input is created.
            bool_run.SetPersistentData(Comp_06_Result.runFlag);
            pManager.AddParameter(bool_run, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
            var Controler = new Param_GenericObject();
            // A generic parameter accepts any object; SolveInstance asks for it as a
            // JcResultDataFunc.
            pManager.AddParameter(Controler, ArchiToolkitResources.Get(ResourceKey + ".controler.Name"), ArchiToolkitResources.Get(ResourceKey + ".controler.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".controler.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var DJ = new Param_GenericObject();
            // Registration order sets the output indices: DJ 0, CT 1, FBeam 2, Raft 3.
            pManager.AddParameter(DJ, ArchiToolkitResources.Get(ResourceKey + ".DJ.Name"), ArchiToolkitResources.Get(ResourceKey + ".DJ.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".DJ.Description"), GH_ParamAccess.list);
            var CT = new Param_GenericObject();
            pManager.AddParameter(CT, ArchiToolkitResources.Get(ResourceKey + ".CT.Name"), ArchiToolkitResources.Get(ResourceKey + ".CT.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".CT.Description"), GH_ParamAccess.list);
            var FBeam = new Param_GenericObject();
            // FBeam has an output only in this component; the punching and shear components have
            // no such list.
            pManager.AddParameter(FBeam, ArchiToolkitResources.Get(ResourceKey + ".FBeam.Name"), ArchiToolkitResources.Get(ResourceKey + ".FBeam.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".FBeam.Description"), GH_ParamAccess.list);
            var Raft = new Param_GenericObject();
            pManager.AddParameter(Raft, ArchiToolkitResources.Get(ResourceKey + ".Raft.Name"), ArchiToolkitResources.Get(ResourceKey + ".Raft.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Raft.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Index 0 must stay the toggle registered first in RegisterInputParams.
            bool run_bool = ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            Io<JcResultDataFunc> result_datafunc = ActiveObjectHelper.GetDataItem<JcResultDataFunc>(DA, 1);
            // The run decision and all reading of results happen inside this call; this method
            // only routes its four out lists.
            Comp_06_Result.FoundationLocalCompressFromControler(
        run_bool, result_datafunc,out List<APIData.Mdl_jcResult_localcompress_DJ> DJ,out List<APIData.Mdl_jcResult_localcompress_CT> CT,out List<APIData.Mdl_jcResult_localcompress_FBeam> FBeam,out List<APIData.Mdl_jcResult_localcompress_Raft> Raft);
            // Each index here must equal the position of the matching output in
            // RegisterOutputParams, or lists reach the wrong outputs.
            ActiveObjectHelper.SetDataList<APIData.Mdl_jcResult_localcompress_DJ>(DA, 0, DJ);
            ActiveObjectHelper.SetDataList<APIData.Mdl_jcResult_localcompress_CT>(DA, 1, CT);
            ActiveObjectHelper.SetDataList<APIData.Mdl_jcResult_localcompress_FBeam>(DA, 2, FBeam);
            ActiveObjectHelper.SetDataList<APIData.Mdl_jcResult_localcompress_Raft>(DA, 3, Raft);
        }

        public override bool Read(GH_IReader reader)
        {
            // Delegates to the base reader, so only the standard component data comes back on
            // load.
            return base.Read(reader);
        }

        public override bool Write(GH_IWriter writer)
        {
            // Delegates to the base writer, so only the standard component data is stored.
            return base.Write(writer);
        }
    }
}
