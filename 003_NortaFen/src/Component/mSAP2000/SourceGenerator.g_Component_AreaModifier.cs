/*
 * Area property modifiers (Comp_04_Attribute.AreaModifier).
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System;
using System.Collections.Generic;

namespace NortaFen.Component.mSAP2000
{
    /// <summary>
    /// Grasshopper component that takes two vectors and four numbers from its inputs and passes
    /// them on in the same order to Comp_04_Attribute.AreaModifier. It sends back whatever that
    /// call returns as a single generic item.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_AreaModifier : GH_Component
    {
        /// <summary>
        /// Every resource lookup in this class starts with this prefix. Each input or output name,
        /// nickname and description is read from ResourceKey + "." + parameter name + ".Name",
        /// ".Nickname" or ".Description", so renaming a parameter here also needs matching resource
        /// entries.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mSAP2000.Component_AreaModifier";

        /// <summary>
        /// Category and subcategory come from shared resource keys, not from this component's own
        /// prefix, so the component is listed with every other component that uses those same keys.
        /// </summary>
        public Component_AreaModifier()
            : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.TigerkinSAP"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
        {
        }

        /// <summary>
        /// Grasshopper saves this GUID in definitions to find the component type again when a file
        /// is opened, so changing it makes existing files lose this component.
        /// </summary>
        public override Guid ComponentGuid => new Guid("5d93f07a-2c1e-4b88-96a4-e3f10b7d5c29");

        protected override global::System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mSAP2000.Component_AreaModifier.png");

        /// <summary>
        /// Secondary exposure places the component in the second block of its subcategory panel.
        /// </summary>
        public override GH_Exposure Exposure => GH_Exposure.secondary;

        /// <summary>
        /// The registration order fixes the indexes 0 to 5 that SolveInstance reads. None of these
        /// inputs gets persistent data or is marked optional, so each one must be supplied before
        /// the component solves.
        /// </summary>
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            var param0 = new Param_Vector();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.membrane.Name"), ArchiToolkitResources.Get($"{ResourceKey}.membrane.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.membrane.Description"), GH_ParamAccess.item);
            var param1 = new Param_Vector();
            pManager.AddParameter(param1, ArchiToolkitResources.Get($"{ResourceKey}.bending.Name"), ArchiToolkitResources.Get($"{ResourceKey}.bending.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.bending.Description"), GH_ParamAccess.item);
            var param2 = new Param_Number();
            pManager.AddParameter(param2, ArchiToolkitResources.Get($"{ResourceKey}.s2.Name"), ArchiToolkitResources.Get($"{ResourceKey}.s2.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.s2.Description"), GH_ParamAccess.item);
            var param3 = new Param_Number();
            pManager.AddParameter(param3, ArchiToolkitResources.Get($"{ResourceKey}.s3.Name"), ArchiToolkitResources.Get($"{ResourceKey}.s3.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.s3.Description"), GH_ParamAccess.item);
            var param4 = new Param_Number();
            pManager.AddParameter(param4, ArchiToolkitResources.Get($"{ResourceKey}.mass.Name"), ArchiToolkitResources.Get($"{ResourceKey}.mass.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.mass.Description"), GH_ParamAccess.item);
            var param5 = new Param_Number();
            pManager.AddParameter(param5, ArchiToolkitResources.Get($"{ResourceKey}.weight.Name"), ArchiToolkitResources.Get($"{ResourceKey}.weight.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.weight.Description"), GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
        }

        /// <summary>
        /// Each input is read by the index it was registered at, and the six values are passed by
        /// position. If two number registrations were swapped without updating these indexes, the
        /// s3 value would reach the s2 argument with no type error, because both are doubles.
        /// </summary>
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            Rhino.Geometry.Vector3d membrane = (Rhino.Geometry.Vector3d)ActiveObjectHelper.GetDataItem<Rhino.Geometry.Vector3d>(DA, 0);
            Rhino.Geometry.Vector3d bending = (Rhino.Geometry.Vector3d)ActiveObjectHelper.GetDataItem<Rhino.Geometry.Vector3d>(DA, 1);
            double s2 = (double)ActiveObjectHelper.GetDataItem<double>(DA, 2);
            double s3 = (double)ActiveObjectHelper.GetDataItem<double>(DA, 3);
            double mass = (double)ActiveObjectHelper.GetDataItem<double>(DA, 4);
            double weight = (double)ActiveObjectHelper.GetDataItem<double>(DA, 5);
            var result = Comp_04_Attribute.AreaModifier(membrane, bending, s2, s3, mass, weight);
            ActiveObjectHelper.SetDataItem(DA, 0, result);
        }

        /// <summary>
        /// Read and Write only call the base, so nothing beyond what GH_Component saves for itself
        /// is stored.
        /// </summary>
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
