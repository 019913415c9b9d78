using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel.Types;
using Grasshopper.Kernel.Parameters;

namespace NortaFen;

[System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
[System.Diagnostics.DebuggerNonUserCode]
public sealed class Component_OSIntegratorDisplControl : Grasshopper.Kernel.GH_Component
{
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    private const string ResourceKey = "NortaFen.Component_OSIntegratorDisplControl";


    public Component_OSIntegratorDisplControl() : base(
     ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.Component.Name"),
     ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.Component.Nickname"),
     ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.Component.Description"),
     ArchiToolkitResources.Get("Category.Tigerkin"),
     ArchiToolkitResources.Get("Subcategory.05.分析 Analyze"))
    { }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override System.Guid ComponentGuid => new System.Guid("3ab991ee-0a73-fac7-49ce-255e1a77a30e");

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component_OSIntegratorDisplControl.png");

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override Grasshopper.Kernel.GH_Exposure Exposure => Grasshopper.Kernel.GH_Exposure.quarternary;

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void RegisterInputParams(Grasshopper.Kernel.GH_Component.GH_InputParamManager
     pManager)
    {
        Param_Point Node = new Param_Point();
        pManager.AddParameter(
         Node,
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.Node.Name"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.Node.Nickname"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.Node.Description"),
         Grasshopper.Kernel.GH_ParamAccess.item);
        Param_Integer dof = new Param_Integer();
        pManager.AddParameter(
         dof,
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.dof.Name"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.dof.Nickname"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.dof.Description"),
         Grasshopper.Kernel.GH_ParamAccess.item);
        Param_Number delta = new Param_Number();
        pManager.AddParameter(
         delta,
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.delta.Name"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.delta.Nickname"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.delta.Description"),
         Grasshopper.Kernel.GH_ParamAccess.item);
        Param_GenericObject model = new Param_GenericObject();
        pManager.AddParameter(
         model,
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.model.Name"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.model.Nickname"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.model.Description"),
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
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.result.Name"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.result.Nickname"),
         ArchiToolkitResources.Get("NortaFen.Component_OSIntegratorDisplControl.result.Description"),
         Grasshopper.Kernel.GH_ParamAccess.item);
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void SolveInstance(Grasshopper.Kernel.IGH_DataAccess
     DA)
    {
        Rhino.Geometry.Point3d Node = DA.GetDataItem<Rhino.Geometry.Point3d>(0);
        int dof = DA.GetDataItem<int>(1);
        double delta = DA.GetDataItem<double>(2);
        TigerKinLib.mGrasshopper.tgkModelAssembly model = DA.GetDataItem<TigerKinLib.mGrasshopper.tgkModelAssembly>(3);
        TigerKinLib.mGrasshopper.tgkAnalyzeIntegrator
         tgkAnalyzeIntegrator = Comp_Assembly.OSIntegratorDisplControl(Node, dof, delta, model);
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
