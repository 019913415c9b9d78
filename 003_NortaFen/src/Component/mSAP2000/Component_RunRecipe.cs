/*
 * Triggers an automated analysis recipe on a connected model and passes the resulting solver
 * object downstream. SolveInstance reads a boolean flag, a model object and a recipe object by
 * position and forwards all three to Comp_05_AnalyzeDesign.RunRecipe. It then outputs the
 * ItgkCSISolver that call returns through its out parameter. No branching on the flag happens
 * here, so what a false flag does is decided inside RunRecipe.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using ETABSv1;
using SAP2000v1;
using TigerKinLib.Entities.mInterface;
namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// 14_RunRecipe类。用于CSI系列软件自动运行的组件。
    /// </summary>
    public sealed class Component_RunRecipe : GH_Component
    {
        /// <summary>
        /// Every text and icon lookup is keyed from this prefix, so renaming it means renaming the
        /// matching resource entries.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_RunRecipe";
        public Component_RunRecipe()
            : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"),
                   ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"),
                   ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenSAP"),
                   ArchiToolkitResources.Get("Subcategory.05.分析 Analyze")) { }
        [System.Diagnostics.DebuggerNonUserCode]
        public override Guid ComponentGuid => new("970d1164-90a2-4b21-b0d3-b9ef96a5ce20");

        /// <summary>
        /// The icon path expands to
        /// "NortaFen.Icons.NortaFen.Component.mSAP2000.Component_RunRecipe.png".
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon($"NortaFen.Icons.{ResourceKey}.png");
        /// <summary>Registers all the input parameters for this component.</summary>

        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // Input 0 is the run flag, a single required boolean.
            Param_Boolean @_runIt = new();
            pManager.AddParameter(@_runIt, ArchiToolkitResources.Get($"{ResourceKey}.runIt.Name"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Description"), GH_ParamAccess.item);

            // The model and the recipe are taken as generic objects, so any type can be wired in
            // and any type checking falls to RunRecipe.
            Param_GenericObject @_sapmodel = new();
            pManager.AddParameter(@_sapmodel, ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Name"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.sapmodel.Description"), GH_ParamAccess.item);

            Param_GenericObject @_recipe = new();
            pManager.AddParameter(@_recipe, ArchiToolkitResources.Get($"{ResourceKey}.recipe.Name"), ArchiToolkitResources.Get($"{ResourceKey}.recipe.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.recipe.Description"), GH_ParamAccess.item);
        }

        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            Param_GenericObject @_myrecipe = new();
            pManager.AddParameter(@_myrecipe, ArchiToolkitResources.Get($"{ResourceKey}.myrecipe.Name"), ArchiToolkitResources.Get($"{ResourceKey}.myrecipe.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.myrecipe.Description"), GH_ParamAccess.item);
        }

        /// <summary>This is the method that actually does the work.</summary>
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            bool runIt = ActiveObjectHelper.GetDataItem<bool>(DA, 0);

            var sapmodel = ActiveObjectHelper.GetDataItem<object>(DA, 1);

            var recipe = ActiveObjectHelper.GetDataItem<object>(DA, 2);

                // Called on every solve whatever the flag's value, because runIt is passed on
                // rather than checked here.
                Comp_05_AnalyzeDesign.RunRecipe(
                        
                        runIt,
                        sapmodel, recipe,
                        out ItgkCSISolver myrecipe
                    );

            // The solver from the out parameter goes to output 0, where downstream components can
            // pick it up.
            ActiveObjectHelper.SetDataItem(DA, 0, myrecipe);
        }
        /// <summary>
        /// Serialization only defers to the base class; the component has no extra state to save.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        public override bool Read(GH_IO.Serialization.GH_IReader reader)
        {
            return base.Read(reader);
        }
        [System.Diagnostics.DebuggerNonUserCode]
        public override bool Write(GH_IO.Serialization.GH_IWriter writer)
        {
            return base.Write(writer);
        }
    }
}
