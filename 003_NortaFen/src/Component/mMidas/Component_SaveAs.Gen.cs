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
public sealed partial class Component_SaveAs : GH_TaskCapableComponent<Component_SaveAs.TaskResult>
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
    public override Guid ComponentGuid => new Guid("fd6045e8-c86f-41b3-8912-7bff60d6fc24");

    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mMidas.Component_SaveAs.png");

    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    protected override void RegisterInputParams(GH_InputParamManager pManager)
    {
        var runit = new Param_Boolean();
        runit.SetPersistentData(Comp_00_General.runit);
        pManager.AddParameter(runit, ArchiToolkitResources.Get($"{ResourceKey}.runit.Name"), ArchiToolkitResources.Get($"{ResourceKey}.runit.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.runit.Description"), GH_ParamAccess.item);
        var name = new Param_String();
        name.SetPersistentData(Comp_00_General.name);
        pManager.AddParameter(name, ArchiToolkitResources.Get($"{ResourceKey}.name.Name"), ArchiToolkitResources.Get($"{ResourceKey}.name.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.name.Description"), GH_ParamAccess.item);
        var mapikey = new Param_GenericObject();
        pManager.AddParameter(mapikey, ArchiToolkitResources.Get($"{ResourceKey}.mapikey.Name"), ArchiToolkitResources.Get($"{ResourceKey}.mapikey.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.mapikey.Description"), GH_ParamAccess.item);
    }

    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        var mapikey = new Param_GenericObject();
        pManager.AddParameter(mapikey, ArchiToolkitResources.Get($"{ResourceKey}.mapikey.Name"), ArchiToolkitResources.Get($"{ResourceKey}.mapikey.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.mapikey.Description"), GH_ParamAccess.item);
        var result = new Param_GenericObject();
        pManager.AddParameter(result, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
    }

    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    protected override void SolveInstance(IGH_DataAccess DA)
    {
        if (InPreSolve)
        {
            var runit = ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            var name = ActiveObjectHelper.GetDataItem<string>(DA, 1);
            var mapikey = ActiveObjectHelper.GetDataItem<TigerKinLib.MIDAS.API.MRequest>(DA, 2);
            TaskList.Add(Compute(runit, name, mapikey));
            return;
        }
        if (!GetSolveResults(DA, out TaskResult result))
        {
            var runit = ActiveObjectHelper.GetDataItem<bool>(DA, 0);
            var name = ActiveObjectHelper.GetDataItem<string>(DA, 1);
            var mapikey = ActiveObjectHelper.GetDataItem<TigerKinLib.MIDAS.API.MRequest>(DA, 2);
            result = Compute(runit, name, mapikey).Result;
        }
        ActiveObjectHelper.SetDataItem(DA, 0, result.mapikey);
        ActiveObjectHelper.SetDataItem(DA, 1, result.result);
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
