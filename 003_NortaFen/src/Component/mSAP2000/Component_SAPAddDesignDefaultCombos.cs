/*
 * Adds default design load combinations to a structural model as a Grasshopper component, for any
 * mix of steel, concrete, aluminium and cold-formed design. SolveInstance reads seven inputs by
 * the index order that RegisterInputParams declares and passes them to
 * Comp_01_Load.SAPAddDesignDefaultCombos. It publishes two outputs: the model object that the call
 * returns through its out parameter, and the boolean that the call returns. The run switch shares
 * its default with the other load components through Comp_01_Load.runit, and all labels come from
 * ArchiToolkitResources under ResourceKey.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using System.Runtime.InteropServices;
using Rhino.Geometry;
using System;
using System.Drawing;
using GH = Grasshopper;
using TigerKinLib.Models.Structure.Define.Load;

using TigerKinLib.Toolkits;

namespace NortaFen.Component.mSAP2000
{
    public sealed class Component_SAPAddDesignDefaultCombos : GH_Component
    {
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_SAPAddDesignDefaultCombos";

        public Component_SAPAddDesignDefaultCombos()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenSAP"),
                   ArchiToolkitResources.Get("Subcategory.03.荷载 Load"))
        {
        }

        /// <summary>
        /// Grasshopper restores saved components by this id, so it must stay fixed and distinct
        /// from the ids of the other load components.
        /// </summary>
        public override Guid ComponentGuid => new Guid("806da079-7d3f-4617-9d7f-e4f3b11d150d");
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon($"NortaFen.Icons.{this.GetType().FullName}.png");
        public override GH_Exposure Exposure => GH_Exposure.tertiary;
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param_GenericObject0 = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            pManager.AddParameter(param_GenericObject0, ArchiToolkitResources.Get(ResourceKey + ".sapmodel.Name"), ArchiToolkitResources.Get(ResourceKey + ".sapmodel.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".sapmodel.Description"), GH_ParamAccess.item);

            // The run switch is input 1 and takes its default from Comp_01_Load.runit, like the
            // other load components.
            var param_Boolean1_1 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            param_Boolean1_1.SetPersistentData(Comp_01_Load.runit);
            pManager.AddParameter(param_Boolean1_1, ArchiToolkitResources.Get(ResourceKey + ".runIt.Name"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runIt.Description"), GH_ParamAccess.item);

            // Of the four material switches only steel defaults to true, so a freshly placed
            // component with untouched inputs passes steel on and concrete, aluminium and
            // cold-formed off.
            var param_Boolean1_2 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            param_Boolean1_2.SetPersistentData(true);
            pManager.AddParameter(param_Boolean1_2, ArchiToolkitResources.Get(ResourceKey + ".DesignSteel.Name"), ArchiToolkitResources.Get(ResourceKey + ".DesignSteel.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".DesignSteel.Description"), GH_ParamAccess.item);

            var param_Boolean1_3 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            param_Boolean1_3.SetPersistentData(false);
            pManager.AddParameter(param_Boolean1_3, ArchiToolkitResources.Get(ResourceKey + ".DesignConcrete.Name"), ArchiToolkitResources.Get(ResourceKey + ".DesignConcrete.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".DesignConcrete.Description"), GH_ParamAccess.item);

            var param_Boolean1_4 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            param_Boolean1_4.SetPersistentData(false);
            pManager.AddParameter(param_Boolean1_4, ArchiToolkitResources.Get(ResourceKey + ".DesignAluminum.Name"), ArchiToolkitResources.Get(ResourceKey + ".DesignAluminum.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".DesignAluminum.Description"), GH_ParamAccess.item);

            var param_Boolean1_5 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            param_Boolean1_5.SetPersistentData(false);
            pManager.AddParameter(param_Boolean1_5, ArchiToolkitResources.Get(ResourceKey + ".DesignColdFormed.Name"), ArchiToolkitResources.Get(ResourceKey + ".DesignColdFormed.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".DesignColdFormed.Description"), GH_ParamAccess.item);

            // The runtime switch comes last, at index 6, after the material switches, and defaults
            // to true.
            var param_Boolean1_6 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            param_Boolean1_6.SetPersistentData(true);
            pManager.AddParameter(param_Boolean1_6, ArchiToolkitResources.Get(ResourceKey + ".runtime.Name"), ArchiToolkitResources.Get(ResourceKey + ".runtime.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runtime.Description"), GH_ParamAccess.item);

        }
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var param_GenericObject0 = new Grasshopper.Kernel.Parameters.Param_GenericObject();
            // Output 0 carries the model object that the call hands back through its out
            // parameter, so it can be wired into later components; output 1 carries the call's
            // boolean result.
            pManager.AddParameter(param_GenericObject0, ArchiToolkitResources.Get(ResourceKey + ".mysapp.Name"), ArchiToolkitResources.Get(ResourceKey + ".mysapp.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".mysapp.Description"), GH_ParamAccess.item);
            var param_Boolean1 = new Grasshopper.Kernel.Parameters.Param_Boolean();
            pManager.AddParameter(param_Boolean1, ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);
        }
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            Io<object> sapmodel = ActiveObjectHelper.GetDataItem<object>(DA, 0);
            bool runIt = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 1);
            // Indices 2 to 5 are the steel, concrete, aluminium and cold-formed switches in that
            // order; an input added in between shifts every later index and must be matched here.
            bool DesignSteel = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 2);
            bool DesignConcrete = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 3);
            bool DesignAluminum = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 4);
            bool DesignColdFormed = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 5);
            bool runtime = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 6);

            // The argument order differs from the input order: the out parameter sits between
            // runIt and the material switches, and runtime goes last. Arguments must therefore be
            // matched by their position in the call, not by input index.
            bool result = Comp_01_Load.SAPAddDesignDefaultCombos(sapmodel, runIt, out object mysapp, DesignSteel, DesignConcrete, DesignAluminum, DesignColdFormed, runtime);

            ActiveObjectHelper.SetDataItem(DA, 0, mysapp);
            ActiveObjectHelper.SetDataItem(DA, 1, result);
        }
        /// <summary>
        /// Read and Write only delegate to the base.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);
        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
