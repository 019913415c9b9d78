using System;

using Grasshopper.Kernel;

using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel.Parameters;
using TigerKinLib.TgkEntity.Define.Material;

namespace NortaFen.Component.mOpensees;

[System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
[System.Diagnostics.DebuggerNonUserCode]
public sealed class Component_GenConcrete01 : GH_Component
{
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    private const string ResourceKey = "NortaFen.Component.mOpensees.Component_GenConcrete01";

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override Guid ComponentGuid
    {
        get { return new Guid("b6de63d2-48cf-bd80-ea33-ebcb903f9d7f"); }
    }

    public Component_GenConcrete01()
        : base(
            ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
            ArchiToolkitResources.Get("Category.Ixviren"),
            ArchiToolkitResources.Get("Subcategory.01.定义 Define"))
    {
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override System.Drawing.Bitmap Icon
    {
        get
        {
            return ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mOpensees.Component_GenConcrete01.png");
        }
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override GH_Exposure Exposure
    {
        get { return GH_Exposure.quinary; }
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void RegisterInputParams(GH_InputParamManager pManager)
    {
        global::Grasshopper.Kernel.Parameters.Param_String param_matName = new global::Grasshopper.Kernel.Parameters.Param_String();
        param_matName.SetPersistentData("concrete01");
        pManager.AddParameter(param_matName, ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.matName.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.matName.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.matName.Description"),
            GH_ParamAccess.item);
        global::Grasshopper.Kernel.Parameters.Param_Number param_fpco = new global::Grasshopper.Kernel.Parameters.Param_Number();
        param_fpco.SetPersistentData(35);
        pManager.AddParameter(param_fpco, ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.fpco.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.fpco.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.fpco.Description"),
            GH_ParamAccess.item);
        global::Grasshopper.Kernel.Parameters.Param_Number param_fpcu = new global::Grasshopper.Kernel.Parameters.Param_Number();
        param_fpcu.SetPersistentData(15);
        pManager.AddParameter(param_fpcu, ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.fpcu.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.fpcu.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.fpcu.Description"),
            GH_ParamAccess.item);
        global::Grasshopper.Kernel.Parameters.Param_Number param_epscoo = new global::Grasshopper.Kernel.Parameters.Param_Number();
        param_epscoo.SetPersistentData(0.002);
        pManager.AddParameter(param_epscoo, ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.epsilonCo.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.epsilonCo.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.epsilonCo.Description"),
            GH_ParamAccess.item);
        global::Grasshopper.Kernel.Parameters.Param_Number param_epscu = new global::Grasshopper.Kernel.Parameters.Param_Number();
        param_epscu.SetPersistentData(0.0033);
        pManager.AddParameter(param_epscu, ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.epsilonCu.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.epsilonCu.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.epsilonCu.Description"),
            GH_ParamAccess.item);
        global::Grasshopper.Kernel.Parameters.Param_Number param_rho = new global::Grasshopper.Kernel.Parameters.Param_Number();
        param_rho.Optional = true;
        param_rho.SetPersistentData(2.5E-06);
        pManager.AddParameter(param_rho, ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.rho.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.rho.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.rho.Description"),
            GH_ParamAccess.item);
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        global::Grasshopper.Kernel.Parameters.Param_GenericObject param_result = new global::Grasshopper.Kernel.Parameters.Param_GenericObject();
        pManager.AddParameter(param_result, ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.result.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.result.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenConcrete01.result.Description"),
            GH_ParamAccess.item);
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void SolveInstance(IGH_DataAccess DA)
    {
        string matName = ActiveObjectHelper.GetDataItem<string>(DA, 0);
        double fpco = ActiveObjectHelper.GetDataItem<double>(DA, 1);
        double fpcu = ActiveObjectHelper.GetDataItem<double>(DA, 2);
        double epscoo = ActiveObjectHelper.GetDataItem<double>(DA, 3);
        double epscu = ActiveObjectHelper.GetDataItem<double>(DA, 4);
        double rho = ActiveObjectHelper.GetDataItem<double>(DA, 5);
        tgkMaterial_Concrete01 result = Comp_Section.GenConcrete01(matName, fpco, fpcu, epscoo, epscu, rho);
        ActiveObjectHelper.SetDataItem(DA, 0, result);
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override bool Read(GH_IO.Serialization.GH_IReader reader)
    {
        return base.Read(reader);
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override bool Write(GH_IO.Serialization.GH_IWriter writer)
    {
        return base.Write(writer);
    }
}
