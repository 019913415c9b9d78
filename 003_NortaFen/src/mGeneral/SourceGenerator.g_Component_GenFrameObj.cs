/*
 * The generated half of Component_GenFrameObj (Component_GenFrameObj.cs keeps its preview):
 * Comp_General_03_Model.GenFrameObj with the inputs and defaults that the method's parameters and
 * the class's static fields give. Without WPF the settings are a plain Comp_Frameobj_ViewModel
 * (in Rhino, the WPF base holds them and opens a dialog on them).
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.mGeneral
{
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed partial class Component_GenFrameObj
    {
        private const string ResourceKey = "NortaFen.mGeneral.Component_GenFrameObj";
#if !WPF
        private readonly NortaFen.WPF.Comp_Frameobj_ViewModel _viewModel = new NortaFen.WPF.Comp_Frameobj_ViewModel();
#endif

        public Component_GenFrameObj()
            : base(ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.Component.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }

        public override global::System.Guid ComponentGuid => new global::System.Guid("0b7f9d16-ac18-4e53-9d2e-6b8d0ecf4a75");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_GenFrameObj.png");

        public override GH_Exposure Exposure => GH_Exposure.primary;

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Param_Curve();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.curve.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.curve.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.curve.Description"), GH_ParamAccess.item);
            var param1 = new Param_GenericObject();
            param1.Optional = true;
            pManager.AddParameter(param1, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.section.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.section.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.section.Description"), GH_ParamAccess.item);
            var param2 = new Param_Number();
            param2.Optional = true;
            pManager.AddParameter(param2, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.rotate.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.rotate.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.rotate.Description"), GH_ParamAccess.item);
            var param3 = new Param_GenericObject();
            param3.Optional = true;
            pManager.AddParameter(param3, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.loads.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.loads.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.loads.Description"), GH_ParamAccess.list);
            var param4 = new Param_GenericObject();
            param4.Optional = true;
            pManager.AddParameter(param4, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.attributes.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.attributes.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.attributes.Description"), GH_ParamAccess.list);
            var param5 = new Param_String();
            param5.SetPersistentData(Comp_General_03_Model._split);
            pManager.AddParameter(param5, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.split.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.split.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.split.Description"), GH_ParamAccess.item);
            var param6 = new Param_Integer();
            param6.AddNamedValue("Brief", 0);
            param6.AddNamedValue("Detail", 1);
            param6.SetPersistentData(Comp_General_03_Model._releaseType);
            pManager.AddParameter(param6, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.releaseType.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.releaseType.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.releaseType.Description"), GH_ParamAccess.item);
            var param7 = new Param_Boolean();
            param7.SetPersistentData(Comp_General_03_Model._defbool);
            pManager.AddParameter(param7, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.startPin.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.startPin.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.startPin.Description"), GH_ParamAccess.item);
            var param8 = new Param_Boolean();
            param8.SetPersistentData(Comp_General_03_Model._defbool);
            pManager.AddParameter(param8, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.endPin.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.endPin.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.endPin.Description"), GH_ParamAccess.item);
            var param9 = new Param_GenericObject();
            param9.Optional = true;
            pManager.AddParameter(param9, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.frameparams.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.frameparams.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.frameparams.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.result.Name"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.result.Nickname"), ArchiToolkitResources.Get("NortaFen.mGeneral.Component_GenFrameObj.result.Description"), GH_ParamAccess.item);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var curve = (Rhino.Geometry.Curve)ActiveObjectHelper.GetDataItem<Rhino.Geometry.Curve>(DA, 0);
            var section = ActiveObjectHelper.GetDataItem<TigerKinLib.mGrasshopper.tgkFrameSectionBase>(DA, 1);
            var rotate = ActiveObjectHelper.GetDataItem<double>(DA, 2);
            var loads = ActiveObjectHelper.GetDataList<object>(DA, 3);
            var attributes = ActiveObjectHelper.GetDataList<object>(DA, 4);
            string split = (string)ActiveObjectHelper.GetDataItem<string>(DA, 5);
            var releaseType = (TigerKinLib.StructureEntities.tgkFrameObject_Base.FrameSpringType)ActiveObjectHelper.GetDataItem<TigerKinLib.StructureEntities.tgkFrameObject_Base.FrameSpringType>(DA, 6);
            bool startPin = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 7);
            bool endPin = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 8);
            var frameparams = ActiveObjectHelper.GetDataItem<NortaFen.Entities.FrameObject_Param>(DA, 9);
            var result = Comp_General_03_Model.GenFrameObj(_viewModel, this, curve, section, rotate, loads, attributes, split, releaseType, startPin, endPin, frameparams);
            ActiveObjectHelper.SetDataItem<TigerKinLib.mGrasshopper.tgkFrameObject>(DA, 0, result);
        }

        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
