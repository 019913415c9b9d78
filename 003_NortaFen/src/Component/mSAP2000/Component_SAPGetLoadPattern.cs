/*
 * Reads load patterns from a structural model as a Grasshopper component. It mirrors the load case
 * component but takes only the model and the run switch. SolveInstance reads them by input index,
 * passes them to Comp_01_Load.SAPGetLoadPattern and writes the returned tgkLoadPattern list to the
 * single list output. Labels come from ArchiToolkitResources under keys built from ResourceKey.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using System.Runtime.InteropServices;
using Rhino.Geometry;
using System;
using System.Collections.Generic;
using System.Drawing;
using GH = Grasshopper;
using TigerKinLib.Models.Structure.Define.Load;
using TigerKinLib.Toolkits;

namespace NortaFen.Component.mSAP2000
{
    public sealed class Component_SAPGetLoadPattern : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_SAPGetLoadPattern";

        public Component_SAPGetLoadPattern()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenSAP"),
                   ArchiToolkitResources.Get("Subcategory.03.荷载 Load"))
        {
        }

        /// <summary>
        /// This id differs from the load case component's by one character; each component needs
        /// its own fixed id, since Grasshopper uses it to restore saved components.
        /// </summary>
        public override Guid ComponentGuid => new Guid("9caf1005-d8d3-4282-b394-cf3ea46bc30e");
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon($"NortaFen.Icons.{this.GetType().FullName}.png");
        public override GH_Exposure Exposure => GH_Exposure.tertiary;
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param_GenericObject0 = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            pManager.AddParameter(param_GenericObject0, ArchiToolkitResources.Get(ResourceKey + ".sapmodel.Name"), ArchiToolkitResources.Get(ResourceKey + ".sapmodel.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".sapmodel.Description"), GH_ParamAccess.item);
            var param_Boolean1 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            // The default is taken from Comp_01_Load.runit, shared with the other load components,
            // so all of them start with the same run state.
            param_Boolean1.SetPersistentData(Comp_01_Load.runit);
            pManager.AddParameter(param_Boolean1, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
        }
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var param_GenericObject0 = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            // List access spreads the returned patterns over the output one item each instead of
            // emitting the list as one object.
            pManager.AddParameter(param_GenericObject0, ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.list);
        }
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Index 0 is the model and index 1 the run switch, matching RegisterInputParams; there
            // is no runtime input here, so the call gets only these two values.
            Io<object> sapmodel = ActiveObjectHelper.GetDataItem<object>(DA, 0);
            bool runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 1);
            List<tgkLoadPattern> result = Comp_01_Load.SAPGetLoadPattern(sapmodel, runIt);
            ActiveObjectHelper.SetDataList(DA, 0, result);
        }
        /// <summary>
        /// Read and Write only call the base, so the component stores no state of its own beyond
        /// what Grasshopper saves.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);
        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
