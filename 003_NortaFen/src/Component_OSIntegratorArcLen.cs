using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel.Parameters;

namespace NortaFen;

[System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
[System.Diagnostics.DebuggerNonUserCode]
public sealed class Component_OSIntegratorArcLen : Grasshopper.Kernel.GH_Component
{
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    private const string ResourceKey = "NortaFen.Component_OSIntegratorArcLen";


    public Component_OSIntegratorArcLen() : base(
     ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorArcLen.Component.Name"),
     ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorArcLen.Component.Nickname"),
     ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorArcLen.Component.Description"),
     ArchiToolkitResources.Get("Category.Tigerkin"),
     ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
    { }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override System.Guid ComponentGuid => new System.Guid("46273664-bd02-7a85-2aa3-4491a3b7bbc5");

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_OSIntegratorArcLen.png");

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override Grasshopper.Kernel.GH_Exposure Exposure => Grasshopper.Kernel.GH_Exposure.quarternary;

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void RegisterInputParams(Grasshopper.Kernel.GH_Component.GH_InputParamManager
     pManager)
    {
        Param_Number arclength = new Param_Number();
        pManager.AddParameter(
         arclength,
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorArcLen.arclength.Name"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorArcLen.arclength.Nickname"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorArcLen.arclength.Description"),
         Grasshopper.Kernel.GH_ParamAccess.item);
        Param_Number alpha = new Param_Number();
        pManager.AddParameter(
         alpha,
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorArcLen.alpha.Name"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorArcLen.alpha.Nickname"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorArcLen.alpha.Description"),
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
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorArcLen.result.Name"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorArcLen.result.Nickname"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorArcLen.result.Description"),
         Grasshopper.Kernel.GH_ParamAccess.item);
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void SolveInstance(Grasshopper.Kernel.IGH_DataAccess
     DA)
    {
        double arclength = DA.GetDataItem<double>(0);
        double alpha = DA.GetDataItem<double>(1);
        TigerKinLib.mGrasshopper.tgkAnalyzeIntegrator
         tgkAnalyzeIntegrator = Comp_Assembly.OSIntegratorArcLen(arclength, alpha);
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
