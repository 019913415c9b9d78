using System;
using System.Collections.Generic;

using Grasshopper.Kernel;

using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel.Parameters;
using TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special;

namespace NortaFen.Component.mOpensees;

[System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
[System.Diagnostics.DebuggerNonUserCode]
public sealed class Component_GenFiberSection : GH_Component
{
    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    private const string ResourceKey = "NortaFen.Component.mOpensees.Component_GenFiberSection";

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    public override Guid ComponentGuid
    {
        get { return new Guid("d1c94634-b007-24b3-c435-0d375afa07fa"); }
    }

    public Component_GenFiberSection()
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
            return ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mOpensees.Component_GenFiberSection.png");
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
        global::Grasshopper.Kernel.Parameters.Param_String param_name = new global::Grasshopper.Kernel.Parameters.Param_String();
        pManager.AddParameter(param_name, ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenFiberSection.name.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenFiberSection.name.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenFiberSection.name.Description"),
            GH_ParamAccess.item);
        global::Grasshopper.Kernel.Parameters.Param_GenericObject param_fibers = new global::Grasshopper.Kernel.Parameters.Param_GenericObject();
        pManager.AddParameter(param_fibers, ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenFiberSection.fibers.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenFiberSection.fibers.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenFiberSection.fibers.Description"),
            GH_ParamAccess.list);
        global::Grasshopper.Kernel.Parameters.Param_Number param_gj = new global::Grasshopper.Kernel.Parameters.Param_Number();
        param_gj.SetPersistentData(1000000);
        pManager.AddParameter(param_gj, ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenFiberSection.gj.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenFiberSection.gj.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenFiberSection.gj.Description"),
            GH_ParamAccess.item);
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        global::Grasshopper.Kernel.Parameters.Param_GenericObject param_result = new global::Grasshopper.Kernel.Parameters.Param_GenericObject();
        pManager.AddParameter(param_result, ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenFiberSection.result.Name"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenFiberSection.result.Nickname"),
            ArchiToolkitResources.Get("NortaFen.Component.mOpensees.Component_GenFiberSection.result.Description"),
            GH_ParamAccess.item);
    }

    [System.CodeDom.Compiler.GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [System.Diagnostics.DebuggerNonUserCode]
    protected override void SolveInstance(IGH_DataAccess DA)
    {
        string name = ActiveObjectHelper.GetDataItem<string>(DA, 0);
        List<tgkPointFiber> fibers = ActiveObjectHelper.GetDataList<tgkPointFiber>(DA, 1);
        double gj = ActiveObjectHelper.GetDataItem<double>(DA, 2);
        tgkFrameSection_Fiber result = Comp_Section.GenFiberSection(name, fibers, gj);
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
