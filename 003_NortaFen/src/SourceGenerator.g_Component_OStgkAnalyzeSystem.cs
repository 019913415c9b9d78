/*
 * Selects the equation solver for a finite-element run. Eight named integer entries, from
 * BandGeneral to SparseSYM, are offered on a single input. SolveInstance reads the selection as
 * tgkSystem and passes it to Comp_Assembly.OStgkAnalyzeSystem. The returned tgkAnalyzeSystem
 * object goes to the one output. As with the sibling setting components, the inputs and outputs
 * are matched by registration index, and no state is kept.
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
    public sealed class Component_OStgkAnalyzeSystem : GH_Component
    {
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.Component_OStgkAnalyzeSystem";
        /// <summary>
        /// The constructor only fetches captions by resource key. The common subcategory key groups
        /// this component with the other three setting components.
        /// </summary>
        public Component_OStgkAnalyzeSystem()
            : base(ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeSystem.Component.Name"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeSystem.Component.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeSystem.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
        {
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override global::System.Guid ComponentGuid
        {
            // This Guid identifies the component in saved files, so changing it would orphan
            // existing instances.
            get => new global::System.Guid("b60bc96a-1d5b-a174-e1aa-4b953506f191");
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override global::System.Drawing.Bitmap Icon
        {
            get => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_OStgkAnalyzeSystem.png");
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override GH_Exposure Exposure
        {
            // Places the component in the fourth group of its subcategory.
            get => GH_Exposure.quarternary;
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // The values run from 0 to 7 without gaps and are read as tgkSystem in SolveInstance.
            // Each number must keep matching the member named in its label key, so inserting an
            // option means renumbering consistently. For example, picking SuperLU delivers 4.
            var param0 = new Param_Integer();
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkSystem.BandGeneral"), 0);
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkSystem.BandSPD"), 1);
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkSystem.ProfileSPD"), 2);
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkSystem.FullGeneral"), 3);
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkSystem.SuperLU"), 4);
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkSystem.UmfPack"), 5);
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkSystem.Cusp"), 6);
            param0.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkSystem.SparseSYM"), 7);
            // At item access, each value on the wire yields its own solver settings object.
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeSystem.type.Name"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeSystem.type.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeSystem.type.Description"), GH_ParamAccess.item);
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // A generic object output hands the tgkAnalyzeSystem result on as it is.
            var param0 = new Param_GenericObject();
            pManager.AddParameter(param0, ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeSystem.result.Name"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeSystem.result.Nickname"), ArchiToolkitResources.Get("NortaFen.Component_OStgkAnalyzeSystem.result.Description"), GH_ParamAccess.item);
        }
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // Index 0 is the solver selector registered above, read directly as the enum.
            TigerKinLib.mGrasshopper.tgkSystem type = (TigerKinLib.mGrasshopper.tgkSystem)ActiveObjectHelper.GetDataItem<TigerKinLib.mGrasshopper.tgkSystem>(DA, 0);
            // Comp_Assembly.OStgkAnalyzeSystem builds the settings. This component adds no checks
            // of its own on the chosen value.
            TigerKinLib.mGrasshopper.tgkAnalyzeSystem result = Comp_Assembly.OStgkAnalyzeSystem(type);
            ActiveObjectHelper.SetDataItem<TigerKinLib.mGrasshopper.tgkAnalyzeSystem>(DA, 0, result);
        }
        /// <summary>
        /// Both overrides simply defer to the base class, so only base component data survives a
        /// save and reload.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);
        [global::System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [global::System.Diagnostics.DebuggerNonUserCode]
        public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);
    }
}
