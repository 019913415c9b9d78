global using ArchiToolkit.Grasshopper;
global using Grasshopper.Kernel;
global using System;
global using System.Collections.Generic;
global using System.Linq;
global using System.Threading.Tasks;
global using TigerKinLib.MIDAS.API;
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Drawing;

namespace NortaFen.Component.mMidas;

/// <summary>
/// 信息保存组件（Save）
/// </summary>
[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
[DebuggerNonUserCode]
public sealed partial class Component_Save : GH_TaskCapableComponent<Component_Save.TaskResult>
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    private const string ResourceKey = "NortaFen.Component.mMidas.Component_Save";
    /// <summary>
    /// 初始化 Save 实例
    /// </summary>
    public Component_Save()
      : base
        (
          ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
          ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
          ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
          ArchiToolkitResources.Get("Category.IxvirenMIDAS"),
          ArchiToolkitResources.Get("Subcategory.00.Ixviren")
        ) { }

    /// <inheritdoc/>
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mMidas.Component_Save.png");

    /// <inheritdoc/>
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public override Guid ComponentGuid => new("b77ef698-dd9c-fa51-c8d0-782ec709003f");

    /// <inheritdoc/>
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    protected override void RegisterInputParams(GH_InputParamManager pManager)
    {
        var runitParam = new Grasshopper.Kernel.Parameters.Param_Boolean();
        #region Save 组件输入参数
        runitParam.SetPersistentData(Comp_00_General.runit);
        pManager.AddParameter(runitParam, ArchiToolkitResources.Get(ResourceKey + ".runit.Name"), ArchiToolkitResources.Get(ResourceKey + ".runit.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".runit.Description"), GH_ParamAccess.item);
        var mapikeyParam = new Grasshopper.Kernel.Parameters.Param_GenericObject();
        pManager.AddParameter(mapikeyParam, ArchiToolkitResources.Get(ResourceKey + ".mapikey.Name"), ArchiToolkitResources.Get(ResourceKey + ".mapikey.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".mapikey.Description"), GH_ParamAccess.item);
        #endregion
    }

    /// <inheritdoc/>
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        #region Save 组件输出参数
        var mapikeyParam = new Grasshopper.Kernel.Parameters.Param_GenericObject();
        pManager.AddParameter(mapikeyParam, ArchiToolkitResources.Get(ResourceKey + ".mapikey.Name"), ArchiToolkitResources.Get(ResourceKey + ".mapikey.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".mapikey.Description"), GH_ParamAccess.item);
        var resultParam = new Grasshopper.Kernel.Parameters.Param_GenericObject();
        pManager.AddParameter(resultParam, ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);
        #endregion
    }

    /// <inheritdoc/>
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    protected override void SolveInstance(IGH_DataAccess DA)
    {
        if (InPreSolve)
        {
            #region Collect
            var runitValue = (bool)DA.GetDataItem<bool>(0);
            var mapikeyValue = (TigerKinLib.MIDAS.API.MRequest)DA.GetDataItem<TigerKinLib.MIDAS.API.MRequest>(1);
            #endregion
            TaskList.Add(Compute(runitValue, mapikeyValue));
            return;
        }
        if (!GetSolveResults(DA, out var taskResult))
        {
            #region Collect
            var runitValue = (bool)DA.GetDataItem<bool>(0);
            var mapikeyValue = (TigerKinLib.MIDAS.API.MRequest)DA.GetDataItem<TigerKinLib.MIDAS.API.MRequest>(1);
            #endregion
            taskResult = Compute(runitValue, mapikeyValue).Result;
        }
        #region Distribute
        DA.SetDataItem(0, taskResult.mapikey);
        DA.SetDataItem(1, taskResult.result);
        #endregion
    }

    /// <inheritdoc/>
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public override bool Read(GH_IO.Serialization.GH_IReader reader)
    {
        #region ReadCustomItems
        return base.Read(reader);
        #endregion
    }

    /// <inheritdoc/>
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public override bool Write(GH_IO.Serialization.GH_IWriter writer)
    {
        #region WriteCustomItems
        return base.Write(writer);
        #endregion
    }

    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    private Task<TaskResult> Compute(bool runit, TigerKinLib.MIDAS.API.MRequest mapikey) => Task.Run
    (
        async () =>
        {
            var result = await Comp_00_General.Save(runit, ref mapikey);
            return new TaskResult(mapikey, result);
        }, 
        CancelToken
    );

    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public readonly record struct TaskResult(TigerKinLib.MIDAS.API.MRequest mapikey, string result);
}
