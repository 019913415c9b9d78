/*
 * Turns one fiber section into a single mesh for viewport preview. The section is read from input
 * 0, Comp_General_01_Define.PreviewFiberSection builds the mesh through an out parameter, and that
 * mesh is set as the only output. Nothing is stored between solves.
 */
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using ArchiToolkit.Grasshopper;
using GH_IO.Serialization;
using Rhino.Geometry;
using System;
using TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special;

namespace NortaFen.mGeneral
{
    public sealed class Component_PreviewFiberSection : GH_Component
    {
        private const string ResourceKey = "NortaFen.mGeneral.Component_PreviewFiberSection";

        public Component_PreviewFiberSection()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.01.定义 Define"))
        {
        }

        /// <summary>
        /// Grasshopper uses this GUID to reload the component from saved files, so keep it
        /// unchanged.
        /// </summary>
        public override Guid ComponentGuid => new Guid("0b9fa58d-3f25-c226-9500-05bc11fc0461");

        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        public override GH_Exposure Exposure => GH_Exposure.senary;


        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".section.Name"), ArchiToolkitResources.Get(ResourceKey + ".section.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".section.Description"), GH_ParamAccess.item);


        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // The output uses Param_Mesh rather than a generic parameter, so the result is handled
            // as Rhino mesh geometry and can draw in the viewport.
            pManager.AddParameter(new Param_Mesh(), ArchiToolkitResources.Get(ResourceKey + ".mesh.Name"), ArchiToolkitResources.Get(ResourceKey + ".mesh.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".mesh.Description"), GH_ParamAccess.item);

        }


        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // The input is read as tgkFrameSection_Fiber, the same type that
            // Component_SectionToFiber produces in its output list.
            var section = ActiveObjectHelper.GetDataItem<tgkFrameSection_Fiber>(DA, 0);


            Rhino.Geometry.Mesh mms;
            Comp_General_01_Define.PreviewFiberSection(section, out mms);


            ActiveObjectHelper.SetDataItem(DA, 0, mms);

        }

        /// <summary>
        /// Read and Write pass straight to the base class, so no extra data is serialized.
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
