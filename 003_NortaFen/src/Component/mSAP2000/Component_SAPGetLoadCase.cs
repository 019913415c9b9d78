/*
 * Reads load cases from a structural model as a Grasshopper component. SolveInstance pulls three
 * inputs by the index order that RegisterInputParams adds them in: the model, a run switch and a
 * runtime switch. It hands them to Comp_01_Load.SAPGetLoadCase and writes the returned tgkLoadCase
 * list to the only output. Every display text comes from ArchiToolkitResources under keys that
 * start with ResourceKey, so the constant and the resource entries must change together.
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
    public sealed class Component_SAPGetLoadCase : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_SAPGetLoadCase";

        public Component_SAPGetLoadCase()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenSAP"),
                   ArchiToolkitResources.Get("Subcategory.03.荷载 Load"))
        {
        }

        /// <summary>
        /// Grasshopper matches saved definitions to this component by this id, so it must stay
        /// fixed; changing it leaves existing documents with a missing component.
        /// </summary>
        public override Guid ComponentGuid => new Guid("9caf1005-d8d3-4282-b394-cf3ea46bc31e");
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon($"NortaFen.Icons.{this.GetType().FullName}.png");
        public override GH_Exposure Exposure => GH_Exposure.tertiary;
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param_GenericObject0 = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            pManager.AddParameter(param_GenericObject0, ArchiToolkitResources.Get(ResourceKey + ".sapmodel.Name"), ArchiToolkitResources.Get(ResourceKey + ".sapmodel.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".sapmodel.Description"), GH_ParamAccess.item);
            var param_Boolean1 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            // The run switch defaults to the shared Comp_01_Load.runit value, the same default the
            // other load components use, so they all start in the same state.
            param_Boolean1.SetPersistentData(Comp_01_Load.runit);
            pManager.AddParameter(param_Boolean1, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);
            var param_Boolean2 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            param_Boolean2.SetPersistentData(true);
            pManager.AddParameter(param_Boolean2, ArchiToolkitResources.Get(ResourceKey + ".runtime.Name"), ArchiToolkitResources.Get(ResourceKey + ".runtime.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runtime.Description"), GH_ParamAccess.item);
        }
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var param_GenericObject0 = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            // List access makes each tgkLoadCase in the result a separate item on the output
            // rather than one wrapped list.
            pManager.AddParameter(param_GenericObject0, ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.list);
        }
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // The indices 0, 1 and 2 follow the order of RegisterInputParams; reordering the
            // inputs without changing these reads passes the wrong values to the load call.
            Io<object> sapmodel = ActiveObjectHelper.GetDataItem<object>(DA, 0);
            bool runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 1);
            bool runtime = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 2);
            List<tgkLoadCase> result = Comp_01_Load.SAPGetLoadCase(sapmodel, runIt, runtime);
            ActiveObjectHelper.SetDataList(DA, 0, result);
        }
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);
        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
