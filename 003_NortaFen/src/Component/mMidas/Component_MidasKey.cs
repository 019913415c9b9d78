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
/// Midas登陆授权组件（MidasKey）
/// </summary>
[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
[DebuggerNonUserCode]
public sealed partial class Component_MidasKey : GH_TaskCapableComponent<Component_MidasKey.TaskResult>
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    private const string ResourceKey = "NortaFen.Component.mMidas.Component_MidasKey";
    /// <summary>
    /// 初始化 MidasKey 实例
    /// </summary>
    public Component_MidasKey()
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
    protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mMidas.Component_MidasKey.png");

    /// <inheritdoc/>
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public override Guid ComponentGuid => new("5f28ee20-04a1-4f22-b670-2b734d0c5aa4");

    /// <inheritdoc/>
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    protected override void RegisterInputParams(GH_InputParamManager pManager)
    {
        var urlParam = new Grasshopper.Kernel.Parameters.Param_String();
        #region MidasKey 组件输入参数
        urlParam.SetPersistentData(Comp_00_General.myurl);
        pManager.AddParameter(urlParam, ArchiToolkitResources.Get(ResourceKey + ".url.Name"), ArchiToolkitResources.Get(ResourceKey + ".url.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".url.Description"), GH_ParamAccess.item);
        var keyParam = new Grasshopper.Kernel.Parameters.Param_String();
        pManager.AddParameter(keyParam, ArchiToolkitResources.Get(ResourceKey + ".key.Name"), ArchiToolkitResources.Get(ResourceKey + ".key.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".key.Description"), GH_ParamAccess.item);
        #endregion
    }

    /// <inheritdoc/>
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        #region MidasKey 组件输出参数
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
            var urlValue = (string?)DA.GetDataItem<string>(0);
            var keyValue = (string?)DA.GetDataItem<string>(1);
            #endregion
            TaskList.Add(Compute(urlValue!, keyValue!));
            return;
        }
        if (!GetSolveResults(DA, out var taskResult))
        {
            #region Collect
            var urlValue = (string?)DA.GetDataItem<string>(0);
            var keyValue = (string?)DA.GetDataItem<string>(1);
            #endregion
            taskResult = Compute(urlValue!, keyValue!).Result;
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
    private Task<TaskResult> Compute(string url, string key) => Task.Run
    (
        async () =>
        {
            TigerKinLib.MIDAS.API.MRequest mapikey;
            var result = await Comp_00_General.MidasKey(url, key, out mapikey);
            return new TaskResult(mapikey, result);
        }, 
        CancelToken
    );

    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public readonly record struct TaskResult(TigerKinLib.MIDAS.API.MRequest mapikey, bool result);
}
