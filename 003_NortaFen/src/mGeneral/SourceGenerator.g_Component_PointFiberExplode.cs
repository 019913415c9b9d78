/*
 * The generated half of Component_PointFiberExplode: a point fibre in, its position, area and
 * material out, through Comp_General_01_Define.PointFiberExplode.
 */
using System;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special;
using TigerKinLib.TgkEntity.Define.Material;

namespace NortaFen.mGeneral
{
    public partial class Component_PointFiberExplode
    {
        /// <summary>
        /// Prefix for every resource key of this component: name, nickname, description, icon and
        /// each parameter build their key from it. Renaming it means renaming the resource entries
        /// too.
        /// </summary>
        private const string ResourceKey = "NortaFen.mGeneral.Component_PointFiberExplode";

        public Component_PointFiberExplode()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.01.定义 Define"))
        {
        }

        /// <summary>
        /// The GUID Grasshopper records for this component in saved files. It must stay fixed so
        /// those files still open with it.
        /// </summary>
        public override Guid ComponentGuid => new Guid("9c3d32aa-5444-4250-ac77-05d859d84010");

        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        /// <summary>
        /// Senary: the sixth group of the subcategory's toolbar panel.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.senary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // A single item-access input, so a list of fibres makes the component solve once per
            // fibre, giving one position, area and material each.
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".pointFiber.Name"), ArchiToolkitResources.Get(ResourceKey + ".pointFiber.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".pointFiber.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // Output order 0 position, 1 area, 2 material must match the SetDataItem indices in
            // SolveInstance.
            pManager.AddParameter(new Param_Point(), ArchiToolkitResources.Get(ResourceKey + ".pos.Name"), ArchiToolkitResources.Get(ResourceKey + ".pos.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".pos.Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_Number(), ArchiToolkitResources.Get(ResourceKey + ".area.Name"), ArchiToolkitResources.Get(ResourceKey + ".area.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".area.Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".mat.Name"), ArchiToolkitResources.Get(ResourceKey + ".mat.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".mat.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var pointFiber = ActiveObjectHelper.GetDataItem<tgkPointFiber>(DA, 0);
            // PointFiberExplode returns its three parts through out parameters. Each part is then
            // written to the output index registered for it.
            Comp_General_01_Define.PointFiberExplode(pointFiber, out Rhino.Geometry.Point3d pos, out double area, out tgkMaterial mat);
            ActiveObjectHelper.SetDataItem(DA, 0, pos);
            ActiveObjectHelper.SetDataItem(DA, 1, area);
            ActiveObjectHelper.SetDataItem(DA, 2, mat);
        }

        /// <summary>
        /// Read and Write defer to the base, so no extra state is persisted.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
