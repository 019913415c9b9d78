/*
 * Builds a storey table for an analysis model from a base elevation, a storey count, a list of
 * storey heights and six optional per-storey lists: names, master flags, similar-to references,
 * splice flags, splice heights and integer colours. SolveInstance reads all nine inputs by
 * position, hands them unchanged to Comp_05_AnalyzeDesign.GenFlrInfForETABS in one call, and
 * places whatever it returns on the single output. Because inputs are read by index, the order of
 * AddParameter calls in RegisterInputParams must match the indices used in SolveInstance. The
 * component keeps no fields of its own between solves.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using System.Collections.Generic;
using TigerKinLib.mGrasshopper;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// 08_FlrInfForETABS类。用于向ETABS中Story系统添加数据。
    /// </summary>
    public sealed class Component_GenFlrInfForETABS : GH_Component
    {
        /// <summary>
        /// Prefix for every resource lookup, so the component's text, the parameters' text and the
        /// icon path all depend on it; for example, the base elevation name is looked up as
        /// "NortaFen.Component.mSAP2000.Component_GenFlrInfForETABS.baseElevation.Name", and
        /// renaming this constant means renaming every matching resource entry.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_GenFlrInfForETABS";
        public Component_GenFlrInfForETABS()
            : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"),
                   ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"),
                   ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"),
                   ArchiToolkitResources.Get("Category.IxvirenSAP"),
                   ArchiToolkitResources.Get("Subcategory.05.分析 Analyze")) { }
        /// <summary>
        /// Grasshopper uses this GUID to find the component when a saved definition is loaded, so
        /// changing it leaves existing files pointing at nothing.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        public override Guid ComponentGuid => new("345c51ab-f8a9-40ff-b562-ace1de44d7c4");

        [System.Diagnostics.DebuggerNonUserCode]
        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon($"NortaFen.Icons.{ResourceKey}.png");
        /// <summary>
        /// Secondary exposure puts the component in the second group of its subcategory on the
        /// toolbar.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        public override GH_Exposure Exposure => GH_Exposure.secondary;

        /// <summary>Registers all the input parameters for this component.</summary>
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // Input 0 is a single required number; the position of each AddParameter call fixes
            // the index SolveInstance reads it from.
            Param_Number @_baseElevation = new();
            pManager.AddParameter(@_baseElevation, ArchiToolkitResources.Get($"{ResourceKey}.baseElevation.Name"), ArchiToolkitResources.Get($"{ResourceKey}.baseElevation.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.baseElevation.Description"), GH_ParamAccess.item);

            // Input 1, the storey count, is read as an integer; nothing here checks it against the
            // length of the heights list, so any such rule lives in GenFlrInfForETABS.
            Param_Integer @_numberStories = new();
            pManager.AddParameter(@_numberStories, ArchiToolkitResources.Get($"{ResourceKey}.numberStories.Name"), ArchiToolkitResources.Get($"{ResourceKey}.numberStories.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.numberStories.Description"), GH_ParamAccess.item);

            Param_Number @_storyHeights = new();
            pManager.AddParameter(@_storyHeights, ArchiToolkitResources.Get($"{ResourceKey}.storyHeights.Name"), ArchiToolkitResources.Get($"{ResourceKey}.storyHeights.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.storyHeights.Description"), GH_ParamAccess.list);

            // Inputs 3 to 8 are optional lists, so the component still solves when they are
            // unconnected and passes them on as read. The local names carry a "u" prefix, but the
            // resource keys do not, for example storyNames rather than ustoryNames.
            Param_String @_ustoryNames = new() { Optional = true };
            pManager.AddParameter(@_ustoryNames, ArchiToolkitResources.Get($"{ResourceKey}.storyNames.Name"), ArchiToolkitResources.Get($"{ResourceKey}.storyNames.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.storyNames.Description"), GH_ParamAccess.list);

            Param_Boolean @_uisMasterStory = new() { Optional = true };
            pManager.AddParameter(@_uisMasterStory, ArchiToolkitResources.Get($"{ResourceKey}.isMasterStory.Name"), ArchiToolkitResources.Get($"{ResourceKey}.isMasterStory.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.isMasterStory.Description"), GH_ParamAccess.list);

            Param_String @_usimilarToStory = new() { Optional = true };
            pManager.AddParameter(@_usimilarToStory, ArchiToolkitResources.Get($"{ResourceKey}.similarToStory.Name"), ArchiToolkitResources.Get($"{ResourceKey}.similarToStory.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.similarToStory.Description"), GH_ParamAccess.list);

            Param_Boolean @_uspliceAbove = new() { Optional = true };
            pManager.AddParameter(@_uspliceAbove, ArchiToolkitResources.Get($"{ResourceKey}.spliceAbove.Name"), ArchiToolkitResources.Get($"{ResourceKey}.spliceAbove.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.spliceAbove.Description"), GH_ParamAccess.list);

            Param_Number @_uspliceHeight = new() { Optional = true };
            pManager.AddParameter(@_uspliceHeight, ArchiToolkitResources.Get($"{ResourceKey}.spliceHeight.Name"), ArchiToolkitResources.Get($"{ResourceKey}.spliceHeight.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.spliceHeight.Description"), GH_ParamAccess.list);

            // Colours arrive as plain integers, one list entry each, not as colour objects.
            Param_Integer @_ucolor = new() { Optional = true };
            pManager.AddParameter(@_ucolor, ArchiToolkitResources.Get($"{ResourceKey}.color.Name"), ArchiToolkitResources.Get($"{ResourceKey}.color.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.color.Description"), GH_ParamAccess.list);
        }

        [System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // A generic output lets whatever object type GenFlrInfForETABS returns pass downstream
            // unchanged.
            Param_GenericObject @_result = new();
            pManager.AddParameter(@_result, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
        }

        /// <summary>This is the method that actually does the work.</summary>
        [System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Indices 0 to 8 follow the registration order, so inserting or reordering an input
            // means updating both methods.
            double baseElevation = ActiveObjectHelper.GetDataItem<double>(DA, 0);

            int numberStories = ActiveObjectHelper.GetDataItem<int>(DA, 1);

            List<double> storyHeights = ActiveObjectHelper.GetDataList<double>(DA, 2);

            List<string> ustoryNames = ActiveObjectHelper.GetDataList<string>(DA, 3);

            List<bool> uisMasterStory = ActiveObjectHelper.GetDataList<bool>(DA, 4);

            List<string> usimilarToStory = ActiveObjectHelper.GetDataList<string>(DA, 5);

            List<bool> uspliceAbove = ActiveObjectHelper.GetDataList<bool>(DA, 6);

            List<double> uspliceHeight = ActiveObjectHelper.GetDataList<double>(DA, 7);

            List<int> ucolor = ActiveObjectHelper.GetDataList<int>(DA, 8);

                // All validation and table construction happen inside this call; this method only
                // gathers the inputs and forwards them.
                var result = Comp_05_AnalyzeDesign.GenFlrInfForETABS(
                        baseElevation,
                        numberStories,
                        storyHeights, ustoryNames, uisMasterStory, usimilarToStory, uspliceAbove, uspliceHeight, ucolor
                    );

            ActiveObjectHelper.SetDataItem(DA, 0, result);
        }
        /// <summary>
        /// Read and Write only defer to the base class, so a saved file holds just the standard
        /// component state.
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
