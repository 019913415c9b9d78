/*
 * The points, frames, areas, cables, links and tendons of a SAP2000 or ETABS model as geometry,
 * each with its label list (Comp_05_AnalyzeDesign.GetModel). Without WPF the kinds are a plain
 * Comp_GetModel_ViewModel with every kind on (in Rhino, the WPF base ticks them in a dialog).
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using System.Collections.Generic;
using Rhino.Geometry;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// Grasshopper component that reads a model object and three flags, then makes one call to
    /// Comp_05_AnalyzeDesign.GetModel with them, the per-instance _viewModel and the component
    /// itself. It publishes the twelve out lists filled by that call as six pairs of outputs, each
    /// a geometry list followed by a label list.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_GetModel : GH_Component
    {
        /// <summary>
        /// Every parameter's name, nickname and description is looked up under this prefix plus the
        /// parameter name, so renaming a parameter here also needs matching resource entries.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_GetModel";
        /// <summary>
        /// Each component instance owns one view model, created with every kind set to true. It is
        /// a class instance, so every GetModel call receives this same object, and changes made to
        /// it last for the life of the component. Read and Write below only call the base, so its
        /// values are not written to the file by this class and start as all true when a definition
        /// is opened.
        /// </summary>
        private readonly NortaFen.WPF.Comp_GetModel_ViewModel _viewModel = new NortaFen.WPF.Comp_GetModel_ViewModel();

        /// <summary>
        /// Category and subcategory come from shared resource keys, which place this component in
        /// whatever panel those keys name.
        /// </summary>
        public Component_GetModel()
            : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.IxvirenSAP"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        /// <summary>
        /// Grasshopper saves this GUID in definitions to find the component type again, so changing
        /// it makes existing files lose this component.
        /// </summary>
        public override Guid ComponentGuid => new Guid("17f5744c-1eb8-4d76-98b7-7030838d29cd");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_GetModel.png");

        /// <summary>
        /// Primary exposure places the component in the first block of its subcategory panel.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.primary;

        /// <summary>
        /// SolveInstance reads inputs 0 to 3 by index in this order.
        /// </summary>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Name"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Description"), GH_ParamAccess.item);
            var param1 = new Param_Boolean();
            // The defaults of runtime and selected are copied from the static fields
            // Comp_05_AnalyzeDesign.runtimeflag and selectedflag once, here, when the parameters
            // are registered. Later changes to those fields do not reach parameters that are
            // already registered.
            param1.SetPersistentData(Comp_05_AnalyzeDesign.runtimeflag);
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.runtime.Name"), ArchiToolkitResources.Get($"{ResourceKey}.runtime.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.runtime.Description"), GH_ParamAccess.item);
            var param2 = new Param_Boolean();
            // toggle alone has a fixed default of false, unlike the other two flags, which take
            // theirs from static fields.
            param2.SetPersistentData(false);
            pManager.AddParameter(param2, ArchiToolkitResources.Get($"{ResourceKey}.toggle.Name"), ArchiToolkitResources.Get($"{ResourceKey}.toggle.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.toggle.Description"), GH_ParamAccess.item);
            var param3 = new Param_Boolean();
            param3.SetPersistentData(Comp_05_AnalyzeDesign.selectedflag);
            pManager.AddParameter(param3, ArchiToolkitResources.Get($"{ResourceKey}.selected.Name"), ArchiToolkitResources.Get($"{ResourceKey}.selected.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.selected.Description"), GH_ParamAccess.item);
        }

        /// <summary>
        /// Outputs come in pairs of geometry then labels, in the order points, frames, areas,
        /// cables, links and tendons, at indexes 0 to 11. Points use Param_Point, areas use
        /// Param_Mesh, and frames, cables, links and tendons use Param_Curve.
        /// </summary>
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var param0 = new Param_Point();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.points.Name"), ArchiToolkitResources.Get($"{ResourceKey}.points.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.points.Description"), GH_ParamAccess.list);
            var param1 = new Param_String();
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.pointlabels.Name"), ArchiToolkitResources.Get($"{ResourceKey}.pointlabels.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.pointlabels.Description"), GH_ParamAccess.list);
            var param2 = new Param_Curve();
            pManager.AddParameter(param2, ArchiToolkitResources.Get($"{ResourceKey}.frames.Name"), ArchiToolkitResources.Get($"{ResourceKey}.frames.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.frames.Description"), GH_ParamAccess.list);
            var param3 = new Param_String();
            pManager.AddParameter(param3, ArchiToolkitResources.Get($"{ResourceKey}.framelabels.Name"), ArchiToolkitResources.Get($"{ResourceKey}.framelabels.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.framelabels.Description"), GH_ParamAccess.list);
            var param4 = new Param_Mesh();
            pManager.AddParameter(param4, ArchiToolkitResources.Get($"{ResourceKey}.areas.Name"), ArchiToolkitResources.Get($"{ResourceKey}.areas.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.areas.Description"), GH_ParamAccess.list);
            var param5 = new Param_String();
            pManager.AddParameter(param5, ArchiToolkitResources.Get($"{ResourceKey}.arealabels.Name"), ArchiToolkitResources.Get($"{ResourceKey}.arealabels.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.arealabels.Description"), GH_ParamAccess.list);
            var param6 = new Param_Curve();
            pManager.AddParameter(param6, ArchiToolkitResources.Get($"{ResourceKey}.cables.Name"), ArchiToolkitResources.Get($"{ResourceKey}.cables.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.cables.Description"), GH_ParamAccess.list);
            var param7 = new Param_String();
            pManager.AddParameter(param7, ArchiToolkitResources.Get($"{ResourceKey}.cablelabels.Name"), ArchiToolkitResources.Get($"{ResourceKey}.cablelabels.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.cablelabels.Description"), GH_ParamAccess.list);
            var param8 = new Param_Curve();
            pManager.AddParameter(param8, ArchiToolkitResources.Get($"{ResourceKey}.links.Name"), ArchiToolkitResources.Get($"{ResourceKey}.links.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.links.Description"), GH_ParamAccess.list);
            var param9 = new Param_String();
            pManager.AddParameter(param9, ArchiToolkitResources.Get($"{ResourceKey}.linklabels.Name"), ArchiToolkitResources.Get($"{ResourceKey}.linklabels.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.linklabels.Description"), GH_ParamAccess.list);
            var param10 = new Param_Curve();
            pManager.AddParameter(param10, ArchiToolkitResources.Get($"{ResourceKey}.tendons.Name"), ArchiToolkitResources.Get($"{ResourceKey}.tendons.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.tendons.Description"), GH_ParamAccess.list);
            var param11 = new Param_String();
            pManager.AddParameter(param11, ArchiToolkitResources.Get($"{ResourceKey}.tendonlabels.Name"), ArchiToolkitResources.Get($"{ResourceKey}.tendonlabels.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.tendonlabels.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // sapmodel is read as a plain object and held as Io<object>, which is passed to
            // GetModel as it is. The three flags are cast to bool after reading.
            Io<object> sapmodel = ActiveObjectHelper.GetDataItem<object>(DA, 0);
            bool runtime = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 1);
            bool toggle = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 2);
            bool selected = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 3);
            // One call fills all twelve out lists. Their out order (points, frames, areas, cables,
            // links, tendons, each followed by its labels) matches the output registration order,
            // which is why the SetDataList indexes below simply count up from 0.
            Comp_05_AnalyzeDesign.GetModel(_viewModel, this, sapmodel, runtime, toggle, selected, out List<Point3d> points, out List<string> pointlabels, out List<Curve> frames, out List<string> framelabels, out List<Mesh> areas, out List<string> arealabels, out List<Curve> cables, out List<string> cablelabels, out List<Curve> links, out List<string> linklabels, out List<Curve> tendons, out List<string> tendonlabels);
            // Each list goes to the output at the index it was registered at. Moving a
            // registration in RegisterOutputParams without updating these indexes would put lists
            // on the wrong outputs, for example frame curves on a label output.
            ActiveObjectHelper.SetDataList(DA, 0, points);
            ActiveObjectHelper.SetDataList(DA, 1, pointlabels);
            ActiveObjectHelper.SetDataList(DA, 2, frames);
            ActiveObjectHelper.SetDataList(DA, 3, framelabels);
            ActiveObjectHelper.SetDataList(DA, 4, areas);
            ActiveObjectHelper.SetDataList(DA, 5, arealabels);
            ActiveObjectHelper.SetDataList(DA, 6, cables);
            ActiveObjectHelper.SetDataList(DA, 7, cablelabels);
            ActiveObjectHelper.SetDataList(DA, 8, links);
            ActiveObjectHelper.SetDataList(DA, 9, linklabels);
            ActiveObjectHelper.SetDataList(DA, 10, tendons);
            ActiveObjectHelper.SetDataList(DA, 11, tendonlabels);
        }

        /// <summary>
        /// Only GH_Component's own state is read or written here, and _viewModel is not part of it.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
