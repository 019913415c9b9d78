/*
 * Exposes standard-floor data from a design database as three integer lists. SolveInstance takes
 * one Hi_DbModelData input and calls Comp_04_Assembly.GetStdInf once. It routes that call's two
 * out lists and its return value to the three list outputs. The component holds no state of its
 * own, so each solve depends only on the current database input.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
#pragma warning disable 0108
namespace NortaFen.Component.TigerkinYJK
{
    using APIData;
    using ArchiToolkit.Grasshopper;
    using Grasshopper.Kernel;
    using Grasshopper.Kernel.Data;
    using Grasshopper.Kernel.Types;
    using Grasshopper.Kernel.Parameters;
    using GH_IO.Serialization;
    using DataFuncApplication;

    public sealed class Component_GetStdInf : GH_Component
    {
        /// <summary>
        /// Shared prefix; each parameter appends its suffix and .Name, .Nickname or .Description to
        /// build its resource key.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.TigerkinYJK.Component_GetStdInf";

        public Component_GetStdInf() : base(
            ArchiToolkitResources.Get("NortaFen.Component.TigerkinYJK.Component_GetStdInf.Component.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.TigerkinYJK.Component_GetStdInf.Component.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.TigerkinYJK.Component_GetStdInf.Component.Description"),
            ArchiToolkitResources.Get("Category.TigerkinYJK"),
            ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        /// <summary>
        /// Fixed identity used by saved definitions; changing it breaks loading of existing files.
        /// </summary>
        public override Guid ComponentGuid => new Guid("59219f83-d3fc-81db-8c87-8d3ebfb400b6");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.TigerkinYJK.Component_GetStdInf.png");

        public override GH_Exposure Exposure => GH_Exposure.primary;

        protected override void RegisterInputParams(GH_Component.GH_InputParamManager pManager)
        {
            var db = new Param_GenericObject();
            // Item access means one database object per solve; a list on this input makes
            // Grasshopper run SolveInstance once per item.
            pManager.AddParameter(db, ArchiToolkitResources.Get(ResourceKey + ".DB.Name"), ArchiToolkitResources.Get(ResourceKey + ".DB.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".DB.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_Component.GH_OutputParamManager pManager)
        {
            var stdflrs = new Param_Integer();
            // All three outputs use list access, so each solve emits a whole list of integers.
            pManager.AddParameter(stdflrs, ArchiToolkitResources.Get(ResourceKey + ".stdflrs.Name"), ArchiToolkitResources.Get(ResourceKey + ".stdflrs.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".stdflrs.Description"), GH_ParamAccess.list);
            var mylb = new Param_Integer();
            pManager.AddParameter(mylb, ArchiToolkitResources.Get(ResourceKey + ".mylb.Name"), ArchiToolkitResources.Get(ResourceKey + ".mylb.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".mylb.Description"), GH_ParamAccess.list);
            var result = new Param_Integer();
            pManager.AddParameter(result, ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var ip_DB = (Hi_DbModelData)ActiveObjectHelper.GetDataItem<Hi_DbModelData>(DA, 0);
            // GetStdInf fills stdflrs and mylb through out parameters and returns the third list,
            // so one call yields all three outputs.
            List<int> result = Comp_04_Assembly.GetStdInf(ip_DB, out List<int> stdflrs, out List<int> mylb);
            // Outputs are written as stdflrs, mylb and then the returned list, matching
            // registration order rather than the call's return-first shape. Swapping these indices
            // would mislabel the lists.
            ActiveObjectHelper.SetDataList<int>(DA, 0, stdflrs);
            ActiveObjectHelper.SetDataList<int>(DA, 1, mylb);
            ActiveObjectHelper.SetDataList<int>(DA, 2, result);
        }

        /// <summary>
        /// Read and Write only delegate to GH_Component; no extra state is saved or restored.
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
