using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel.Parameters;

namespace NortaFen;

[System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
[System.Diagnostics.DebuggerNonUserCode]
public sealed class Component_OSIntegratorLoadControl : Grasshopper.Kernel.GH_Component
{
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    private const string ResourceKey = "NortaFen.Component_OSIntegratorLoadControl";


    public Component_OSIntegratorLoadControl() : base(
     ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorLoadControl.Component.Name"),
     ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorLoadControl.Component.Nickname"),
     ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorLoadControl.Component.Description"),
     ArchiToolkitResources.Get("Category.Tigerkin"),
     ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
    { }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override System.Guid ComponentGuid => new System.Guid("47adba6d-27bc-f422-b888-a56753633ae9");

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_OSIntegratorLoadControl.png");

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override Grasshopper.Kernel.GH_Exposure Exposure => Grasshopper.Kernel.GH_Exposure.quarternary;

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void RegisterInputParams(Grasshopper.Kernel.GH_Component.GH_InputParamManager
     pManager)
    {
        Param_Number Lambda = new Param_Number();
        pManager.AddParameter(
         Lambda,
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorLoadControl.Lambda.Name"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorLoadControl.Lambda.Nickname"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorLoadControl.Lambda.Description"),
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
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorLoadControl.result.Name"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorLoadControl.result.Nickname"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorLoadControl.result.Description"),
         Grasshopper.Kernel.GH_ParamAccess.item);
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void SolveInstance(Grasshopper.Kernel.IGH_DataAccess
     DA)
    {
        double Lambda = DA.GetDataItem<double>(0);
        TigerKinLib.mGrasshopper.tgkAnalyzeIntegrator
         tgkAnalyzeIntegrator = Comp_Assembly.OSIntegratorLoadControl(Lambda);
        DA.SetDataItem<TigerKinLib.mGrasshopper.tgkAnalyzeIntegrator>(0, tgkAnalyzeIntegrator);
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
