/*
 * Generated-style component for Comp_Result.FrameSectionResult: the section forces of one load
 * case at one section index (its own result file), as a tree {time step; element; end}, and the
 * time keys. step and sectionIndex default to Comp_Result.mynumber.
 */
using System;
using System.Collections.Generic;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using TigerKinLib.mGrasshopper;
using TigerKinLib.Models.Structure.Define.Load;

namespace NortaFen
{
    /// <summary>
    /// Grasshopper component that reads four inputs by position, passes them to
    /// Comp_Result.FrameSectionResult, and writes its two results to the outputs.
    /// </summary>
    public sealed class Component_FrameSectionResult : TigerkinBaseComp
    {
        /// <summary>
        /// Prefix of every resource lookup in this class, for names, nicknames, descriptions and
        /// the icon path. For example, the step input's label comes from
        /// "NortaFen.Component_FrameSectionResult.step.Name".
        /// </summary>
        private const string ResourceKey = "NortaFen.Component_FrameSectionResult";

        /// <summary>
        /// Name, nickname and description come from resources under ResourceKey, and the component
        /// is filed under the Tigerkin category and the "06.结果 Result" subcategory.
        /// </summary>
        public Component_FrameSectionResult()
            : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.06.结果 Result"))
        {
        }

        /// <summary>
        /// Saved definitions find this component again by this Guid, so changing it breaks files
        /// that already use the component.
        /// </summary>
        public override Guid ComponentGuid => new Guid("3b599a86-832d-4ec5-8e8d-df116cbba351");

        protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon($"NortaFen.Icons.{ResourceKey}.png");

        public override GH_Exposure Exposure => GH_Exposure.primary;

        /// <summary>
        /// The order of registration sets the input indices: modelassem 0, ld 1, step 2,
        /// sectionIndex 3. SolveInstance reads them by exactly these numbers.
        /// </summary>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get($"{ResourceKey}.modelassem.Name"), ArchiToolkitResources.Get($"{ResourceKey}.modelassem.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.modelassem.Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get($"{ResourceKey}.ld.Name"), ArchiToolkitResources.Get($"{ResourceKey}.ld.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.ld.Description"), GH_ParamAccess.item);
            // Persistent data gives the input a value when no wire is connected, so GetDataItem at
            // index 2 still has an integer to read.
            var step = new Param_Integer();
            step.SetPersistentData(Comp_Result.mynumber);
            pManager.AddParameter(step, ArchiToolkitResources.Get($"{ResourceKey}.step.Name"), ArchiToolkitResources.Get($"{ResourceKey}.step.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.step.Description"), GH_ParamAccess.item);
            // Set the same way as step, so an unwired sectionIndex and an unwired step start from
            // the same number.
            var sectionIndex = new Param_Integer();
            sectionIndex.SetPersistentData(Comp_Result.mynumber);
            pManager.AddParameter(sectionIndex, ArchiToolkitResources.Get($"{ResourceKey}.sectionIndex.Name"), ArchiToolkitResources.Get($"{ResourceKey}.sectionIndex.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.sectionIndex.Description"), GH_ParamAccess.item);
        }

        /// <summary>
        /// Output 0 is a tree of numbers and output 1 is a flat list. SolveInstance writes to these
        /// two indices.
        /// </summary>
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            pManager.AddParameter(new Param_Number(), ArchiToolkitResources.Get($"{ResourceKey}.myout.Name"), ArchiToolkitResources.Get($"{ResourceKey}.myout.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.myout.Description"), GH_ParamAccess.tree);
            pManager.AddParameter(new Param_Number(), ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var modelassem = ActiveObjectHelper.GetDataItem<tgkModelAssembly>(DA, 0);
            var ld = ActiveObjectHelper.GetDataItem<tgkLoadCase>(DA, 1);
            var step = ActiveObjectHelper.GetDataItem<int>(DA, 2);
            var sectionIndex = ActiveObjectHelper.GetDataItem<int>(DA, 3);
            // The method's return value is the list that goes to output 1. The tree arrives
            // through the out parameter and goes to output 0, so the order of results here is the
            // reverse of the output order.
            List<double> result = Comp_Result.FrameSectionResult(modelassem, ld, step, sectionIndex, out GH_Structure<GH_Number> myout);
            ActiveObjectHelper.SetDataTree(DA, 0, myout);
            ActiveObjectHelper.SetDataList(DA, 1, result);
        }

        /// <summary>
        /// Read and Write only forward to the base class, so no state beyond the base's is saved
        /// with the component.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
