/*
 * Turns a choice of constraint handler into a settings object for a finite-element run. The single
 * input offers Transformation, Plain, Lagrange and Penalty as numbered entries. SolveInstance
 * reads the selection as tgkConstraint, passes it to Comp_Assembly.OSConstraint, and puts the
 * returned tgkAnalyzeConstraint on the only output. The component keeps no state of its own
 * between solutions.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using System;

namespace NortaFen
{
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_OSConstraint : GH_Component
    {
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component_OSConstraint";
        /// <summary>
        /// The captions are resource lookups. Using the same category and subcategory keys as the
        /// other analysis setting components keeps them grouped together.
        /// </summary>
        public Component_OSConstraint()
            : base(ArchiToolkitResources.Get("NortaFen.Component_OSConstraint.Component.Name"), ArchiToolkitResources.Get("NortaFen.Component_OSConstraint.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OSConstraint.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override global::System.Guid ComponentGuid
        {
            // Existing documents refer to this component by this Guid, so it has to stay fixed.
            get => new global::System.Guid("63b89f08-f6f0-b536-128f-5a6986c5c01c");
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override global::System.Drawing.Bitmap Icon
        {
            get => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_OSConstraint.png");
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override GH_Exposure Exposure
        {
            // Fourth toolbar group within the subcategory.
            get => GH_Exposure.quarternary;
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // The numbers 0 to 3 are what reach SolveInstance, where they are read as
            // tgkConstraint. Each number must therefore keep matching the member named in its
            // label key. For example, picking Penalty delivers 3.
            var param0 = new Param_Integer();
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkConstraint.Transformation"), 0);
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkConstraint.Plain"), 1);
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkConstraint.Lagrange"), 2);
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkConstraint.Penalty"), 3);
            // With item access, several values on the wire make the component run once per value,
            // producing one settings object each.
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.Component_OSConstraint.type.Name"), ArchiToolkitResources.Get("NortaFen.Component_OSConstraint.type.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OSConstraint.type.Description"), GH_ParamAccess.item);
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // The output is generic, so the tgkAnalyzeConstraint object passes through unchanged
            // to whatever consumes it.
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.Component_OSConstraint.result.Name"), ArchiToolkitResources.Get("NortaFen.Component_OSConstraint.result.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OSConstraint.result.Description"), GH_ParamAccess.item);
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Index 0 refers to the one registered input; reading it as the enum depends on the
            // numbering above.
            TigerKinLib.mGrasshopper.tgkConstraint type = (TigerKinLib.mGrasshopper.tgkConstraint)ActiveObjectHelper.GetDataItem<TigerKinLib.mGrasshopper.tgkConstraint>(DA, 0);
            // Building the constraint settings from the choice is left entirely to the shared
            // routine.
            TigerKinLib.mGrasshopper.tgkAnalyzeConstraint result = Comp_Assembly.OSConstraint(type);
            ActiveObjectHelper.SetDataItem<TigerKinLib.mGrasshopper.tgkAnalyzeConstraint>(DA, 0, result);
        }
        /// <summary>
        /// Persistence is left to the base class, which is enough only while the class adds no
        /// fields.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
