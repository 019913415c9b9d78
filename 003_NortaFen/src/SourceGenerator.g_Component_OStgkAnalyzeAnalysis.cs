/*
 * Builds the analysis-type settings for a structural finite-element run as a canvas component. The
 * user picks Static, Transient or VariableTransient from a list of named integers, and may also
 * connect step counts and step notes. SolveInstance reads the three inputs by position and hands
 * them to Comp_Assembly.OStgkAnalyzeAnalysis. It then puts the returned tgkAnalyzeAnalysis object
 * on the single output. Inputs are read by the index they are registered at, so the order in
 * RegisterInputParams and the indices in SolveInstance must change together.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using System;
using System.Collections.Generic;

namespace NortaFen
{
    [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    public sealed class Component_OStgkAnalyzeAnalysis : GH_Component
    {
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component_OStgkAnalyzeAnalysis";
        /// <summary>
        /// Every caption comes from a resource key. The subcategory key is shared with the
        /// constraint, numberer and system components, so all four are listed together.
        /// </summary>
        public Component_OStgkAnalyzeAnalysis()
            : base(ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeAnalysis.Component.Name"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeAnalysis.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeAnalysis.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override global::System.Guid ComponentGuid
        {
            // Saved definitions find this component again by this fixed Guid, so changing it would
            // stop existing files from reloading it.
            get => new global::System.Guid("0cd6abb0-8371-13cc-0f95-a191e331462d");
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override global::System.Drawing.Bitmap Icon
        {
            get => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_OStgkAnalyzeAnalysis.png");
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override GH_Exposure Exposure
        {
            // Places the component in the fourth group of its subcategory on the toolbar.
            get => GH_Exposure.quarternary;
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // SolveInstance reads the chosen integer as tgkAnalysis, so 0, 1 and 2 must keep
            // matching the members named in the label keys. For example, picking the Transient
            // entry delivers 1.
            var param0 = new Param_Integer();
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkAnalysis.Static"), 0);
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkAnalysis.Transient"), 1);
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkAnalysis.VariableTransient"), 2);
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeAnalysis.type.Name"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeAnalysis.type.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeAnalysis.type.Description"), GH_ParamAccess.item);
            var param1 = new Param_Integer();
            // Because the input is optional, the component can still solve when nothing is
            // connected here. List access collects every step count on the wire into one call
            // rather than one call per value.
            param1.Optional = true;
            pManager.AddParameter(param1, ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeAnalysis.stepNum.Name"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeAnalysis.stepNum.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeAnalysis.stepNum.Description"), GH_ParamAccess.list);
            var param2 = new Param_String();
            // Step notes are optional as well, and are read as a whole list in the same way.
            param2.Optional = true;
            pManager.AddParameter(param2, ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeAnalysis.infofEachStep.Name"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeAnalysis.infofEachStep.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeAnalysis.infofEachStep.Description"), GH_ParamAccess.list);
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // A generic object output passes the tgkAnalyzeAnalysis result on to connected
            // components without converting it.
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeAnalysis.result.Name"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeAnalysis.result.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeAnalysis.result.Description"), GH_ParamAccess.item);
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Index 0 is the first registered input, the named-integer selector, read here
            // directly as the enum.
            TigerKinLib.mGrasshopper.tgkAnalysis type = (TigerKinLib.mGrasshopper.tgkAnalysis)ActiveObjectHelper.GetDataItem<TigerKinLib.mGrasshopper.tgkAnalysis>(DA, 0);
            // Step counts stay in the Io wrapper returned by GetDataList, while the notes on the
            // next line are cast to a plain List<string>. OStgkAnalyzeAnalysis takes them in
            // exactly these two forms.
            Io<List<int>> stepNum = ActiveObjectHelper.GetDataList<int>(DA, 1);
            List<string> infofEachStep = (List<string>)ActiveObjectHelper.GetDataList<string>(DA, 2);
            // The shared routine does all the work of interpreting the type, counts and notes;
            // this method only carries the data.
            TigerKinLib.mGrasshopper.tgkAnalyzeAnalysis result = Comp_Assembly.OStgkAnalyzeAnalysis(type, stepNum, infofEachStep);
            ActiveObjectHelper.SetDataItem<TigerKinLib.mGrasshopper.tgkAnalyzeAnalysis>(DA, 0, result);
        }
        /// <summary>
        /// Read and Write only defer to the base class, so nothing beyond the base component's data
        /// is saved. Any state added to this class would need to be written and read here.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
