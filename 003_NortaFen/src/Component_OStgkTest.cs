using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel.Parameters;

namespace NortaFen;

[System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
[System.Diagnostics.DebuggerNonUserCode]
public sealed class Component_OStgkTest : Grasshopper.Kernel.GH_Component
{
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    private const string ResourceKey = "NortaFen.Component_OStgkTest";


    public Component_OStgkTest() : base(
     ArchiToolkitResources.Get("NortaFen.Component_OStgkTest.Component.Name"),
     ArchiToolkitResources.Get("NortaFen.Component_OStgkTest.Component.Nickname"),
     ArchiToolkitResources.Get("NortaFen.Component_OStgkTest.Component.Description"),
     ArchiToolkitResources.Get("Category.Tigerkin"),
     ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
    { }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override System.Guid ComponentGuid => new System.Guid("99fbaecb-8a12-9805-8d1e-3ebe416a5d5f");

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_OStgkTest.png");

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override Grasshopper.Kernel.GH_Exposure Exposure => Grasshopper.Kernel.GH_Exposure.quarternary;

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void RegisterInputParams(Grasshopper.Kernel.GH_Component.GH_InputParamManager
     pManager)
    {
        Param_Integer type = new Param_Integer();
        type.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkTest.EnergyIncr"), 0);
        type.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkTest.RelativeEnergylncr"), 1);
        type.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkTest.NormUnbalance"), 2);
        type.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkTest.RelativeNormUnbalance"), 3);
        type.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkTest.NormDisplncr"), 4);
        type.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkTest.RelativeNormDispIncr"), 5);
        type.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkTest.RelativeTotalNormDisplncr"), 6);
        type.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.mGrasshopper.tgkTest.FixedNumlter"), 7);
        pManager.AddParameter(
         type,
         ArchiToolkitResources.Get("NortaFen.Component_OStgkTest.type.Name"),
         ArchiToolkitResources.Get("NortaFen.Component_OStgkTest.type.Nickname"),
         ArchiToolkitResources.Get("NortaFen.Component_OStgkTest.type.Description"),
         Grasshopper.Kernel.GH_ParamAccess.item);
        Param_Number tole = new Param_Number();
        pManager.AddParameter(
         tole,
         ArchiToolkitResources.Get("NortaFen.Component_OStgkTest.tole.Name"),
         ArchiToolkitResources.Get("NortaFen.Component_OStgkTest.tole.Nickname"),
         ArchiToolkitResources.Get("NortaFen.Component_OStgkTest.tole.Description"),
         Grasshopper.Kernel.GH_ParamAccess.item);
        Param_Integer nubmer = new Param_Integer();
        pManager.AddParameter(
         nubmer,
         ArchiToolkitResources.Get("NortaFen.Component_OStgkTest.nubmer.Name"),
         ArchiToolkitResources.Get("NortaFen.Component_OStgkTest.nubmer.Nickname"),
         ArchiToolkitResources.Get("NortaFen.Component_OStgkTest.nubmer.Description"),
         Grasshopper.Kernel.GH_ParamAccess.item);
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void RegisterOutputParams(Grasshopper.Kernel.GH_Component.GH_OutputParamManager
     pManager)
    {
        Param_GenericObject result = new Param_GenericObject();
        pManager.AddParameter(
         result,
         ArchiToolkitResources.Get("NortaFen.Component_OStgkTest.result.Name"),
         ArchiToolkitResources.Get("NortaFen.Component_OStgkTest.result.Nickname"),
         ArchiToolkitResources.Get("NortaFen.Component_OStgkTest.result.Description"),
         Grasshopper.Kernel.GH_ParamAccess.item);
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void SolveInstance(Grasshopper.Kernel.IGH_DataAccess
     DA)
    {
        TigerKinLib.mGrasshopper.tgkTest
         type = DA.GetDataItem<TigerKinLib.mGrasshopper.tgkTest>(0);
        double tole = DA.GetDataItem<double>(1);
        int nubmer = DA.GetDataItem<int>(2);
        TigerKinLib.mGrasshopper.tgkAnalyzeTest
         tgkAnalyzeTest = Comp_Assembly.OStgkTest(type, tole, nubmer);
        DA.SetDataItem<TigerKinLib.mGrasshopper.tgkAnalyzeTest>(0, tgkAnalyzeTest);
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override bool Read(GH_IO.Serialization.GH_IReader
     reader)
    {
        return base.Read(reader);
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override bool Write(GH_IO.Serialization.GH_IWriter
     writer)
    {
        return base.Write(writer);
    }
}
