/*
 * The generated half of Comp_General_03_Model.AssignFrameParams (.2): its attributes give the Guid,
 * the four optional inputs and the BEAM/TRUSS and beam-type choices.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.mGeneral
{
    /// <summary>
    /// Grasshopper component whose solve step wraps its four inputs and passes them to
    /// Comp_General_03_Model.AssignFrameParams, then puts the resulting FrameObject_Param on its
    /// single output.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_AssignFrameParams : GH_Component
    {
        /// <summary>
        /// Prefix shared by every resource key below. For example, the midasType input's label
        /// comes from "NortaFen.mGeneral.Component_AssignFrameParams.midasType.Name".
        /// </summary>
        private const string ResourceKey = "NortaFen.mGeneral.Component_AssignFrameParams";

        /// <summary>
        /// The display strings come from resources, and the category and subcategory are Tigerkin
        /// and "02.单元 Element".
        /// </summary>
        public Component_AssignFrameParams()
            : base(ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.Component.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }

        /// <summary>
        /// This is the same Guid as the ArchiComponent attribute on AssignFrameParams. The two must
        /// stay equal, and saved definitions find the component by it.
        /// </summary>
        public override global::System.Guid ComponentGuid => new global::System.Guid("8eb4827e-ee30-45e4-87e2-e1c22da9afc2");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_AssignFrameParams.png");

        /// <summary>
        /// Matches the secondary exposure given in the ArchiComponent attribute.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.secondary;

        /// <summary>
        /// Every input is marked Optional, so the component still solves with any of them unwired.
        /// In that case the input's Io is not valid and AssignFrameParams puts in its fallback
        /// value.
        /// </summary>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Param_GenericObject();
            param0.Optional = true;
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.stdflr.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.stdflr.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.stdflr.Description"), GH_ParamAccess.item);
            var param1 = new Param_Integer();
            // The named values let the user pick BEAM (0) or TRUSS (1) from the input's menu. In
            // SolveInstance the integer is then read as an mMidasType.
            param1.AddNamedValue("BEAM", 0);
            param1.AddNamedValue("TRUSS", 1);
            param1.Optional = true;
            pManager.AddParameter(param1, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.midasType.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.midasType.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.midasType.Description"), GH_ParamAccess.item);
            var param2 = new Param_Integer();
            // There are three named choices here. nonlinearBeamColumn (1) is also the value
            // AssignFrameParams uses when this input is not valid.
            param2.AddNamedValue("elasticBeamColumn", 0);
            param2.AddNamedValue("nonlinearBeamColumn", 1);
            param2.AddNamedValue("beamWithHinges", 2);
            param2.Optional = true;
            pManager.AddParameter(param2, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.analyzeType.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.analyzeType.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.analyzeType.Description"), GH_ParamAccess.item);
            // A generic object input, read in SolveInstance as Attribute_Hinges. When it is
            // absent, AssignFrameParams creates a fresh one.
            var param3 = new Param_GenericObject();
            param3.Optional = true;
            pManager.AddParameter(param3, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.hingeatt.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.hingeatt.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.hingeatt.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // The single output carries the FrameObject_Param as a generic object.
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.frameparams.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.frameparams.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_AssignFrameParams.frameparams.Description"), GH_ParamAccess.item);
        }

        /// <summary>
        /// Each GetDataItem wraps its input in an Io at the same index used during registration, so
        /// the call receives items that may be missing rather than bare values.
        /// </summary>
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var stdflr = ActiveObjectHelper.GetDataItem<TigerKinLib.CSIGHComp.Wrapper.ObjectModel.YJK.tgkStdFlr>(DA, 0);
            var midasType = ActiveObjectHelper.GetDataItem<TigerKinLib.StructureEntities.tgkFrameObject_Base.mMidasType>(DA, 1);
            var analyzeType = ActiveObjectHelper.GetDataItem<TigerKinLib.StructureEntities.tgkFrameObject_Base.OSBeamType>(DA, 2);
            var hingeatt = ActiveObjectHelper.GetDataItem<TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special.Attribute_Hinges>(DA, 3);
            // AssignFrameParams always builds a new FrameObject_Param, so the item set on output 0
            // is never null.
            Comp_General_03_Model.AssignFrameParams(stdflr, midasType, analyzeType, hingeatt, out var frameparams);
            ActiveObjectHelper.SetDataItem<NortaFen.Entities.FrameObject_Param>(DA, 0, frameparams);
        }

        /// <summary>
        /// Read and Write add nothing to the base class's persistence.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
