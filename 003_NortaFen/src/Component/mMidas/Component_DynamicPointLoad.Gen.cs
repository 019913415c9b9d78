using System;
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Drawing;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Rhino.Geometry;

namespace NortaFen.Component.mMidas;

[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
[DebuggerNonUserCode]
public sealed partial class Component_DynamicPointLoad : GH_Component
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
    public override Guid ComponentGuid => new Guid("8085058d-7be4-4f94-9f6a-330837ee7495");

    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mMidas.Component_DynamicPointLoad.png");

    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    public override GH_Exposure Exposure => GH_Exposure.secondary;

    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    protected override void RegisterInputParams(GH_InputParamManager pManager)
    {
        var point = new Param_Point();
        pManager.AddParameter(point, ArchiToolkitResources.Get($"{ResourceKey}.point.Name"), ArchiToolkitResources.Get($"{ResourceKey}.point.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.point.Description"), GH_ParamAccess.item);
        var loadcase = new Param_GenericObject();
        pManager.AddParameter(loadcase, ArchiToolkitResources.Get($"{ResourceKey}.loadcase.Name"), ArchiToolkitResources.Get($"{ResourceKey}.loadcase.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.loadcase.Description"), GH_ParamAccess.item);
        var function = new Param_GenericObject();
        pManager.AddParameter(function, ArchiToolkitResources.Get($"{ResourceKey}.function.Name"), ArchiToolkitResources.Get($"{ResourceKey}.function.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.function.Description"), GH_ParamAccess.item);
        var direction = new Param_Vector();
        pManager.AddParameter(direction, ArchiToolkitResources.Get($"{ResourceKey}.direction.Name"), ArchiToolkitResources.Get($"{ResourceKey}.direction.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.direction.Description"), GH_ParamAccess.item);
    }

    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        var result = new Param_GenericObject();
        pManager.AddParameter(result, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
    }

    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    protected override void SolveInstance(IGH_DataAccess DA)
    {
        var point = ActiveObjectHelper.GetDataItem<Point3d>(DA, 0);
        var loadcase = (TigerKinLib.Models.Structure.Define.Load.tgkLoadCaseModalLinearTimeHistory)ActiveObjectHelper.GetDataItem<TigerKinLib.Models.Structure.Define.Load.tgkLoadCaseModalLinearTimeHistory>(DA, 1);
        var function = (TigerKinLib.TgkEntity.Define.Function.tgkFunction_TH)ActiveObjectHelper.GetDataItem<TigerKinLib.TgkEntity.Define.Function.tgkFunction_TH>(DA, 2);
        var direction = ActiveObjectHelper.GetDataItem<Vector3d>(DA, 3);
        var result = Comp_01_Load.DynamicPointLoad(point, loadcase, function, direction);
        ActiveObjectHelper.SetDataItem(DA, 0, result);
    }

    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    public override bool Read(GH_IO.Serialization.GH_IReader reader)
    {
        return base.Read(reader);
    }

    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    public override bool Write(GH_IO.Serialization.GH_IWriter writer)
    {
        return base.Write(writer);
    }
}
