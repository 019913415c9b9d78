/*
 * The walking-load floor-comfort recipe (Comp_05_AnalyzeDesign.SlabComfortRecipe_Walk), for RunRecipe to run.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using System.Collections.Generic;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// Component that builds the walking-load floor comfort recipe. It gathers thirteen inputs:
    /// damping, walking load, dead and live case names with their scale factors, load and result
    /// points, a model assembly, a working directory, and three optional separator strings. It
    /// passes them all to Comp_05_AnalyzeDesign.SlabComfortRecipe_Walk and outputs the returned
    /// recipe and the load names the call produces.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_SlabComfortRecipe_Walk : GH_Component
    {
        /// <summary>
        /// Prefix for every resource key below, including the three separator parameters.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_SlabComfortRecipe_Walk";

        public Component_SlabComfortRecipe_Walk()
            : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.IxvirenSAP"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }

        /// <summary>
        /// Grasshopper uses this GUID to find the component in saved definitions.
        /// </summary>
        public override Guid ComponentGuid => new Guid("7a2e5c18-4b9d-4e07-8f36-d1c0a9b3e574");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_SlabComfortRecipe_Walk.png");

        /// <summary>
        /// Secondary exposure puts it in the second section of the Analyze panel.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.secondary;

        /// <summary>
        /// Registration order fixes indices 0 to 12, and SolveInstance reads them by those indices.
        /// Inserting a parameter anywhere shifts every later index.
        /// </summary>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Param_Number();
            // The default comes from the static Comp_05_AnalyzeDesign.damp and is read when the
            // parameter is registered. A later change to that field does not affect components
            // already created.
            param0.SetPersistentData(Comp_05_AnalyzeDesign.damp);
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.damping.Name"), ArchiToolkitResources.Get($"{ResourceKey}.damping.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.damping.Description"), GH_ParamAccess.item);
            var param1 = new Param_GenericObject();
            // A generic object parameter, because the walking load is a Comfort_WalkLoad object
            // with no dedicated Grasshopper parameter.
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.walkLoad.Name"), ArchiToolkitResources.Get($"{ResourceKey}.walkLoad.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.walkLoad.Description"), GH_ParamAccess.item);
            var param2 = new Param_String();
            // Optional, so an unconnected separator raises no warning. Its value is still read at
            // index 2 and forwarded to the recipe method.
            param2.Optional = true;
            pManager.AddParameter(param2, ArchiToolkitResources.Get($"{ResourceKey}.seperator.Name"), ArchiToolkitResources.Get($"{ResourceKey}.seperator.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.seperator.Description"), GH_ParamAccess.item);
            var param3 = new Param_String();
            pManager.AddParameter(param3, ArchiToolkitResources.Get($"{ResourceKey}.deadName.Name"), ArchiToolkitResources.Get($"{ResourceKey}.deadName.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.deadName.Description"), GH_ParamAccess.item);
            var param4 = new Param_String();
            pManager.AddParameter(param4, ArchiToolkitResources.Get($"{ResourceKey}.liveName.Name"), ArchiToolkitResources.Get($"{ResourceKey}.liveName.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.liveName.Description"), GH_ParamAccess.item);
            var param5 = new Param_Number();
            // Default dead load scale factor, taken from Comp_05_AnalyzeDesign.deadsf when the
            // parameter is registered.
            param5.SetPersistentData(Comp_05_AnalyzeDesign.deadsf);
            pManager.AddParameter(param5, ArchiToolkitResources.Get($"{ResourceKey}.deadscaleFac.Name"), ArchiToolkitResources.Get($"{ResourceKey}.deadscaleFac.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.deadscaleFac.Description"), GH_ParamAccess.item);
            var param6 = new Param_Number();
            // Default live load scale factor, taken from Comp_05_AnalyzeDesign.livesf in the same
            // way.
            param6.SetPersistentData(Comp_05_AnalyzeDesign.livesf);
            pManager.AddParameter(param6, ArchiToolkitResources.Get($"{ResourceKey}.livescaleFac.Name"), ArchiToolkitResources.Get($"{ResourceKey}.livescaleFac.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.livescaleFac.Description"), GH_ParamAccess.item);
            var param7 = new Param_String();
            // Second optional separator, read at index 7 and passed on like the first.
            param7.Optional = true;
            pManager.AddParameter(param7, ArchiToolkitResources.Get($"{ResourceKey}.seperator2.Name"), ArchiToolkitResources.Get($"{ResourceKey}.seperator2.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.seperator2.Description"), GH_ParamAccess.item);
            var param8 = new Param_Point();
            // List access: every unit load point arrives in one solve as one list.
            pManager.AddParameter(param8, ArchiToolkitResources.Get($"{ResourceKey}.unitLoadPoint.Name"), ArchiToolkitResources.Get($"{ResourceKey}.unitLoadPoint.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.unitLoadPoint.Description"), GH_ParamAccess.list);
            var param9 = new Param_Point();
            // Result points are read as a separate list at index 9.
            pManager.AddParameter(param9, ArchiToolkitResources.Get($"{ResourceKey}.resultGetPoint.Name"), ArchiToolkitResources.Get($"{ResourceKey}.resultGetPoint.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.resultGetPoint.Description"), GH_ParamAccess.list);
            var param10 = new Param_String();
            // Third optional separator, read at index 10.
            param10.Optional = true;
            pManager.AddParameter(param10, ArchiToolkitResources.Get($"{ResourceKey}.seperator3.Name"), ArchiToolkitResources.Get($"{ResourceKey}.seperator3.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.seperator3.Description"), GH_ParamAccess.item);
            var param11 = new Param_GenericObject();
            // Generic input for the model, cast to tgkModelAssembly in SolveInstance.
            pManager.AddParameter(param11, ArchiToolkitResources.Get($"{ResourceKey}.model.Name"), ArchiToolkitResources.Get($"{ResourceKey}.model.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.model.Description"), GH_ParamAccess.item);
            var param12 = new Param_String();
            // The working directory is optional, and its value reaches the recipe method still
            // wrapped in Io<string>.
            param12.Optional = true;
            pManager.AddParameter(param12, ArchiToolkitResources.Get($"{ResourceKey}.workdir.Name"), ArchiToolkitResources.Get($"{ResourceKey}.workdir.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.workdir.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // Output 0 holds the recipe object and output 1 the list of load names.
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
            var param1 = new Param_String();
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.loadNames.Name"), ArchiToolkitResources.Get($"{ResourceKey}.loadNames.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.loadNames.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Number and text inputs are cast from their Io wrappers to plain values.
            double damping = (double)ActiveObjectHelper.GetDataItem<double>(DA, 0);
            // The walking load is cast to Comfort_WalkLoad before the call.
            var walkLoad = (TigerKinLib.StructureAnalyze.SlabComfort.Loads.Comfort_WalkLoad)ActiveObjectHelper.GetDataItem<TigerKinLib.StructureAnalyze.SlabComfort.Loads.Comfort_WalkLoad>(DA, 1);
            string seperator = (string)ActiveObjectHelper.GetDataItem<string>(DA, 2);
            string deadName = (string)ActiveObjectHelper.GetDataItem<string>(DA, 3);
            string liveName = (string)ActiveObjectHelper.GetDataItem<string>(DA, 4);
            double deadscaleFac = (double)ActiveObjectHelper.GetDataItem<double>(DA, 5);
            double livescaleFac = (double)ActiveObjectHelper.GetDataItem<double>(DA, 6);
            string seperator2 = (string)ActiveObjectHelper.GetDataItem<string>(DA, 7);
            // Both point lists are cast to List<Point3d>.
            List<Rhino.Geometry.Point3d> unitLoadPoint = (List<Rhino.Geometry.Point3d>)ActiveObjectHelper.GetDataList<Rhino.Geometry.Point3d>(DA, 8);
            List<Rhino.Geometry.Point3d> resultGetPoint = (List<Rhino.Geometry.Point3d>)ActiveObjectHelper.GetDataList<Rhino.Geometry.Point3d>(DA, 9);
            string seperator3 = (string)ActiveObjectHelper.GetDataItem<string>(DA, 10);
            // The model is cast to tgkModelAssembly, the type the recipe method takes.
            var model = (TigerKinLib.mGrasshopper.tgkModelAssembly)ActiveObjectHelper.GetDataItem<TigerKinLib.mGrasshopper.tgkModelAssembly>(DA, 11);
            // workdir is kept as Io<string>, unlike the other inputs, so the method receives the
            // wrapper rather than a plain string.
            Io<string> workdir = ActiveObjectHelper.GetDataItem<string>(DA, 12);
            // Arguments follow the method's parameter order, which matches the input order, and
            // loadNames is filled through the out parameter. Reordering inputs means changing both
            // this call and the indices above.
            var result = Comp_05_AnalyzeDesign.SlabComfortRecipe_Walk(damping, walkLoad, seperator, deadName, liveName, deadscaleFac, livescaleFac,
                seperator2, unitLoadPoint, resultGetPoint, seperator3, model, workdir, out List<string> loadNames);
            // The returned recipe goes to output 0 as a generic object.
            ActiveObjectHelper.SetDataItem(DA, 0, result);
            // The load names from the out parameter go to output 1.
            ActiveObjectHelper.SetDataList(DA, 1, loadNames);
        }

        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        /// <summary>
        /// Only the base class state is saved.
        /// </summary>
        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
