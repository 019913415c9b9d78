/*
 * Splits one fiber section into three outputs: its name as a string, its point fibers as a list,
 * and the number gj. Comp_General_01_Define.FiberSectionDeconstruction fills all three through out
 * parameters. Each value is then written to the output whose index matches RegisterOutputParams.
 * The component keeps no state between solves.
 */
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using ArchiToolkit.Grasshopper;
using GH_IO.Serialization;
using Rhino.Geometry;
using System;
using System.Collections.Generic;
using TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special;

namespace NortaFen.mGeneral
{
    public sealed class Component_FiberSectionDeconstruction : GH_Component
    {
        private const string ResourceKey = "NortaFen.mGeneral.Component_FiberSectionDeconstruction";

        public Component_FiberSectionDeconstruction()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"), ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.01.定义 Define"))
        {
        }

        public override Guid ComponentGuid => new Guid("1cd35398-d7e1-b5ae-b83f-78ac5c9db33c");

        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        /// <summary>
        /// Senary puts it one panel group after the material and section-building components, at
        /// the same level as Component_PreviewFiberSection.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.senary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".fibersection.Name"), ArchiToolkitResources.Get(ResourceKey + ".fibersection.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".fibersection.Description"), GH_ParamAccess.item);
  
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // The three outputs are registered in the order name, point fibers, gj, and
            // SolveInstance writes to indices 0, 1 and 2 in that same order, so both places must
            // change together.
            pManager.AddParameter(new Param_String(), ArchiToolkitResources.Get(ResourceKey + ".name.Name"), ArchiToolkitResources.Get(ResourceKey + ".name.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".name.Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".pointfiber.Name"), ArchiToolkitResources.Get(ResourceKey + ".pointfiber.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".pointfiber.Description"), GH_ParamAccess.list);
            pManager.AddNumberParameter(ArchiToolkitResources.Get(ResourceKey + ".gj.Name"), ArchiToolkitResources.Get(ResourceKey + ".gj.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".gj.Description"), GH_ParamAccess.item);

        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var fibersection = ActiveObjectHelper.GetDataItem<tgkFrameSection_Fiber>(DA, 0);



            // These are declared without values because FiberSectionDeconstruction assigns them as
            // out parameters before it returns.
            string fibersectionnale;
            List<tgkPointFiber> pointfiber;
            double gj;
            Comp_General_01_Define.FiberSectionDeconstruction(fibersection, out fibersectionnale, out pointfiber, out gj);


            ActiveObjectHelper.SetDataItem(DA, 0, fibersectionnale);
            // Point fibers go out with SetDataList to match the list access of output 1, while the
            // name and gj are single items.
            ActiveObjectHelper.SetDataList(DA, 1, pointfiber);
            ActiveObjectHelper.SetDataItem(DA, 2, gj);
        }

        /// <summary>
        /// Only base behaviour is saved and restored, because the component adds no fields of its
        /// own.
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
