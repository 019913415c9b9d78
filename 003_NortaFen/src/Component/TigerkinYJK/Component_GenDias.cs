/*
 * Wraps pile creation as a Grasshopper component. Eight inputs are read by position and passed
 * unchanged to Comp_03_Model_Base.GenDias, and the tgkDias it returns goes to the single output.
 * The pile cap node and the pile section come in as generic objects and get their types only when
 * SolveInstance fetches them. Offsets, rotation, length and bottom elevation are plain numbers,
 * and the last input is a Boolean. The input order in RegisterInputParams must match the indices
 * used in SolveInstance, because Grasshopper addresses parameters by their registration position.
 */
using System;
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
    using TigerKinLib.Entity.Wrapper.FoundationWrapper.Section;
    using TigerKinLib.Entity.Wrapper.FoundationWrapper.Entity;

    public sealed class Component_GenDias : GH_Component
    {
        /// <summary>
        /// Prefix for every parameter resource key; each parameter appends its own suffix plus
        /// .Name, .Nickname or .Description. The constructor spells the same prefix out in full
        /// instead of using this constant, so a change here must be repeated there.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.TigerkinYJK.Component_GenDias";

        public Component_GenDias() : base(
            ArchiToolkitResources.Get("NortaFen.Component.TigerkinYJK.Component_GenDias.Component.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.TigerkinYJK.Component_GenDias.Component.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.TigerkinYJK.Component_GenDias.Component.Description"),
            ArchiToolkitResources.Get("Category.TigerkinYJK"),
            ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }

        /// <summary>
        /// Grasshopper stores this GUID in saved definitions to find the component again, so it
        /// must stay fixed; a new value leaves existing files unable to resolve this component.
        /// </summary>
        public override Guid ComponentGuid => new Guid("34898b88-5298-4c04-bf6e-a31cc4662869");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.TigerkinYJK.Component_GenDias.png");

        public override GH_Exposure Exposure => GH_Exposure.primary;

        protected override void RegisterInputParams(GH_Component.GH_InputParamManager pManager)
        {
            var node = new Param_GenericObject();
            pManager.AddParameter(node, ArchiToolkitResources.Get(ResourceKey + ".node.Name"), ArchiToolkitResources.Get(ResourceKey + ".node.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".node.Description"), GH_ParamAccess.item);
            // The section is also a generic object; it is typed as tgkDiasSection only at solve
            // time.
            var kind = new Param_GenericObject();
            pManager.AddParameter(kind, ArchiToolkitResources.Get(ResourceKey + ".kind.Name"), ArchiToolkitResources.Get(ResourceKey + ".kind.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".kind.Description"), GH_ParamAccess.item);
            var ex = new Param_Number();
            pManager.AddParameter(ex, ArchiToolkitResources.Get(ResourceKey + ".ex.Name"), ArchiToolkitResources.Get(ResourceKey + ".ex.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".ex.Description"), GH_ParamAccess.item);
            var ey = new Param_Number();
            pManager.AddParameter(ey, ArchiToolkitResources.Get(ResourceKey + ".ey.Name"), ArchiToolkitResources.Get(ResourceKey + ".ey.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".ey.Description"), GH_ParamAccess.item);
            var ang = new Param_Number();
            pManager.AddParameter(ang, ArchiToolkitResources.Get(ResourceKey + ".ang.Name"), ArchiToolkitResources.Get(ResourceKey + ".ang.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".ang.Description"), GH_ParamAccess.item);
            var pileLength = new Param_Number();
            // This is input index 5 in SolveInstance. The resource suffix differs from the local
            // variable name, and the key decides the text shown on the canvas.
            pManager.AddParameter(pileLength, ArchiToolkitResources.Get(ResourceKey + ".idaispilelen.Name"), ArchiToolkitResources.Get(ResourceKey + ".idaispilelen.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".idaispilelen.Description"), GH_ParamAccess.item);
            var bottomElevation = new Param_Number();
            pManager.AddParameter(bottomElevation, ArchiToolkitResources.Get(ResourceKey + ".dBotElevat.Name"), ArchiToolkitResources.Get(ResourceKey + ".dBotElevat.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".dBotElevat.Description"), GH_ParamAccess.item);
            // Boolean input at index 7, passed as the last argument of GenDias.
            var isBGAbs = new Param_Boolean();
            pManager.AddParameter(isBGAbs, ArchiToolkitResources.Get(ResourceKey + ".isBGAbs.Name"), ArchiToolkitResources.Get(ResourceKey + ".isBGAbs.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".isBGAbs.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_Component.GH_OutputParamManager pManager)
        {
            var result = new Param_GenericObject();
            pManager.AddParameter(result, ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Each GetDataItem index mirrors registration order, e.g. index 6 is the bottom
            // elevation, which was added seventh.
            var ip__node = (Mdl_jc_node)ActiveObjectHelper.GetDataItem<Mdl_jc_node>(DA, 0);
            var ip_kind = (tgkDiasSection)ActiveObjectHelper.GetDataItem<tgkDiasSection>(DA, 1);
            var ip_ex = (double)ActiveObjectHelper.GetDataItem<double>(DA, 2);
            var ip_ey = (double)ActiveObjectHelper.GetDataItem<double>(DA, 3);
            var ip_ang = (double)ActiveObjectHelper.GetDataItem<double>(DA, 4);
            var ip_idaispilelen = (double)ActiveObjectHelper.GetDataItem<double>(DA, 5);
            var ip_dBotElevat = (double)ActiveObjectHelper.GetDataItem<double>(DA, 6);
            var ip_isBGAbs = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 7);
            // All eight values go to GenDias in their registration order. No validation or
            // defaulting happens here, so absent or out-of-range values are handled by GetDataItem
            // and GenDias.
            var result = Comp_03_Model_Base.GenDias(ip__node, ip_kind, ip_ex, ip_ey, ip_ang, ip_idaispilelen, ip_dBotElevat, ip_isBGAbs);
            // Written to output 0, the only output registered.
            ActiveObjectHelper.SetDataItem<tgkDias>(DA, 0, result);
        }

        /// <summary>
        /// Read and Write only delegate to GH_Component, so nothing beyond the base state is
        /// persisted; a new field would need matching code in both.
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
