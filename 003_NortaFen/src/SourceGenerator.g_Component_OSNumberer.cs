/*
 * Exposes the choice of equation numberer as a one-input, one-output component. The user selects
 * Plain, RCM or AMD from a named integer list. SolveInstance reads that integer as tgkNumberer and
 * forwards it to Comp_Assembly.OSNumberer. The resulting tgkAnalyzeNumberer is sent out unchanged,
 * and nothing is stored between solutions.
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
    public sealed class Component_OSNumberer : GH_Component
    {
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component_OSNumberer";
        /// <summary>
        /// All visible text is looked up by key. The shared subcategory key places this component
        /// beside the analysis, constraint and system components.
        /// </summary>
        public Component_OSNumberer()
            : base(ArchiToolkitResources.Get("NortaFen.Component_OSNumberer.Component.Name"), ArchiToolkitResources.Get("NortaFen.Component_OSNumberer.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OSNumberer.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override global::System.Guid ComponentGuid
        {
            // Keep this Guid constant, because saved definitions use it to recreate the component.
            get => new global::System.Guid("32e5c91e-900c-3212-9311-249c2362a64a");
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override global::System.Drawing.Bitmap Icon
        {
            get => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_OSNumberer.png");
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override GH_Exposure Exposure
        {
            // Puts the component in the fourth group of the subcategory's toolbar section.
            get => GH_Exposure.quarternary;
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // SolveInstance interprets the selected value as tgkNumberer, so 0, 1 and 2 must line
            // up with the members in the label keys. Choosing AMD, for instance, sends 2.
            var param0 = new Param_Integer();
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkNumberer.Plain"), 0);
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkNumberer.RCM"), 1);
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkNumberer.AMD"), 2);
            // Item access means one numberer choice per solution; a list of choices produces one
            // result per entry.
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.Component_OSNumberer.type.Name"), ArchiToolkitResources.Get("NortaFen.Component_OSNumberer.type.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OSNumberer.type.Description"), GH_ParamAccess.item);
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // The result goes out as a generic object so that downstream assembly components
            // receive the tgkAnalyzeNumberer itself.
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.Component_OSNumberer.result.Name"), ArchiToolkitResources.Get("NortaFen.Component_OSNumberer.result.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OSNumberer.result.Description"), GH_ParamAccess.item);
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Reads the first and only input, whose index follows from the registration order
            // above.
            TigerKinLib.mGrasshopper.tgkNumberer type = (TigerKinLib.mGrasshopper.tgkNumberer)ActiveObjectHelper.GetDataItem<TigerKinLib.mGrasshopper.tgkNumberer>(DA, 0);
            // OSNumberer alone decides how the choice becomes a settings object.
            TigerKinLib.mGrasshopper.tgkAnalyzeNumberer result = Comp_Assembly.OSNumberer(type);
            ActiveObjectHelper.SetDataItem<TigerKinLib.mGrasshopper.tgkAnalyzeNumberer>(DA, 0, result);
        }
        /// <summary>
        /// Only the base component's data is written and read back, because these overrides add
        /// nothing.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
