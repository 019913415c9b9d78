using System;

using Grasshopper.Kernel;

using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel.Parameters;
using TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special;
using TigerKinLib.TgkEntity.Define.Material;

namespace NortaFen.Component.mOpensees;

[System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
[System.Diagnostics.DebuggerNonUserCode]
public sealed class Component_GenPointFiber : GH_Component
{
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    private const string ResourceKey = "NortaFen.Component.mOpensees.Component_GenPointFiber";

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override Guid ComponentGuid
    {
        get { return new Guid("f4501082-c1ad-c9da-9adc-14ae794b7833"); }
    }

    public Component_GenPointFiber()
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
            return ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mOpensees.Component_GenPointFiber.png");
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
        global::Grasshopper.Kernel.Parameters.Param_Point param_position = new global::Grasshopper.Kernel.Parameters.Param_Point();
        pManager.AddParameter(param_position, ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenPointFiber.position.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenPointFiber.position.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenPointFiber.position.Description"),
            GH_ParamAccess.item);
        global::Grasshopper.Kernel.Parameters.Param_Number param_area = new global::Grasshopper.Kernel.Parameters.Param_Number();
        pManager.AddParameter(param_area, ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenPointFiber.area.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenPointFiber.area.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenPointFiber.area.Description"),
            GH_ParamAccess.item);
        global::Grasshopper.Kernel.Parameters.Param_GenericObject param_mat = new global::Grasshopper.Kernel.Parameters.Param_GenericObject();
        pManager.AddParameter(param_mat, ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenPointFiber.mat.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenPointFiber.mat.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenPointFiber.mat.Description"),
            GH_ParamAccess.item);
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        global::Grasshopper.Kernel.Parameters.Param_GenericObject param_result = new global::Grasshopper.Kernel.Parameters.Param_GenericObject();
        pManager.AddParameter(param_result, ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenPointFiber.result.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenPointFiber.result.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenPointFiber.result.Description"),
            GH_ParamAccess.item);
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void SolveInstance(IGH_DataAccess DA)
    {
        Rhino.Geometry.Point3d position = ActiveObjectHelper.GetDataItem<Rhino.Geometry.Point3d>(DA, 0);
        double area = ActiveObjectHelper.GetDataItem<double>(DA, 1);
        tgkMaterial mat = ActiveObjectHelper.GetDataItem<tgkMaterial>(DA, 2);
        tgkPointFiber result = Comp_Section.GenPointFiber(position, area, mat);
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
