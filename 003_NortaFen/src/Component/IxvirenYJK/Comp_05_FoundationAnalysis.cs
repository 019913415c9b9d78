/*
 * Three Grasshopper components, each a thin wrapper around one static call on Comp_05_IO. The
 * first reads joints, grid lines, columns, walls and a result object from a ydb string, the second
 * reads a result object from a resultydb string, and the third sends a foundation model object to
 * a project directory with a link flag and outputs a boolean. Each component registers its
 * parameters in a fixed order, and SolveInstance reads and writes them by those same zero-based
 * indices. All three share one category and subcategory and keep no state of their own, since
 * serialization only defers to the base class.
 */
using System;
using ArchiToolkit.Grasshopper;
using GH_IO.Serialization;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using System.Drawing;
using TigerKinLib.Entity.Wrapper.FoundationWrapper;

namespace NortaFen.Component.IxvirenYJK;

#region GetFoundationModel

/// <summary>
/// Component that passes a run flag and a ydb string to Comp_05_IO.GetFoundationModel and spreads
/// its four out lists and its return value over five outputs.
/// </summary>
public sealed class Component_GetFoundationModel : GH_Component
{
    #region ResourceKey

    /// <summary>
    /// Every localized name, nickname, description and the icon path are looked up under this
    /// prefix, so renaming the class through nameof changes every key and needs matching resource
    /// entries.
    /// </summary>
    const string ResourceKey = $"{nameof(NortaFen)}.Component.IxvirenYJK.{nameof(Component_GetFoundationModel)}";

    /// <summary>
    /// Category and subcategory keys are the same in all three components, which places them
    /// together in one panel of the toolbar.
    /// </summary>
    public Component_GetFoundationModel()
        : base(
            ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"),
            ArchiToolkitResources.Get("Category.IxvirenYJK"),
            ArchiToolkitResources.Get("Subcategory.05.分析 Analyze")
        )
    {
    }

    #endregion

    #region Documentation

    /// <summary>
    /// Grasshopper stores this identifier in saved documents to find the component again, so it
    /// must stay fixed and differ from every other component's GUID, including its sibling's, which
    /// differs only in the last digit.
    /// </summary>
    public override Guid ComponentGuid
    {
        get => new Guid("4055e159-7083-4fdb-b332-ae6c23e65170");
    }

    #endregion

    #region RegisterIcon

    /// <summary>
    /// The icon is loaded by a resource name that embeds ResourceKey, so the image's embedded name
    /// has to follow the same prefix.
    /// </summary>
    protected override Bitmap Icon =>
        ArchiToolkitResources.GetIcon($"{nameof(NortaFen)}.Icons.{ResourceKey}.png");

    #endregion

    #region Exposure

    /// <summary>
    /// Secondary exposure groups the two reading components apart from the writing component, which
    /// uses tertiary.
    /// </summary>
    public override GH_Exposure Exposure => GH_Exposure.secondary;

    #endregion
    #region RegisterInputParams

    protected override void RegisterInputParams(GH_InputParamManager pManager)
    {
        var runItParam = new Param_Boolean();
        // The run toggle's default comes from the shared Comp_05_IO.runFlag field, so all three
        // components start with the same value.
        runItParam.SetPersistentData(Comp_05_IO.runFlag);
        pManager.AddParameter(
            runItParam,
            ArchiToolkitResources.Get($"{ResourceKey}.runIt.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.runIt.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.runIt.Description"),
            GH_ParamAccess.item
        );
        // Registered second, so SolveInstance reads it at index 1.
        pManager.AddParameter(
            new Param_String(),
            ArchiToolkitResources.Get($"{ResourceKey}.ydb.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.ydb.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.ydb.Description"),
            GH_ParamAccess.item
        );
    }

    #endregion

    #region RegisterOutputParams

    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        // Output order is the contract for SolveInstance: joints 0, grids 1, columns 2, walls 3,
        // result 4.
        pManager.AddParameter(
            new Param_Point(),
            ArchiToolkitResources.Get($"{ResourceKey}.joints.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.joints.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.joints.Description"),
            GH_ParamAccess.list
        );
        pManager.AddParameter(
            new Param_Curve(),
            ArchiToolkitResources.Get($"{ResourceKey}.grids.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.grids.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.grids.Description"),
            GH_ParamAccess.list
        );
        pManager.AddParameter(
            new Param_Point(),
            ArchiToolkitResources.Get($"{ResourceKey}.cols.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.cols.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.cols.Description"),
            GH_ParamAccess.list
        );
        pManager.AddParameter(
            new Param_Curve(),
            ArchiToolkitResources.Get($"{ResourceKey}.walls.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.walls.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.walls.Description"),
            GH_ParamAccess.list
        );
        // Generic parameter, so the result object passes through unchanged and can feed the
        // foundationModel input of the writing component.
        pManager.AddParameter(
            new Param_GenericObject(),
            ArchiToolkitResources.Get($"{ResourceKey}.result.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.result.Description"),
            GH_ParamAccess.item
        );
    }

    #endregion

    #region SolveInstance

    protected override void SolveInstance(IGH_DataAccess DA)
    {
        // Indices must match the registration order above: 0 is the run toggle, 1 is the ydb
        // string.
        var runIt = (bool)DA.GetDataItem<bool>(0);
        var ydb = (string)DA.GetDataItem<string>(1);
        // The run flag is handed on rather than checked here, so whether anything is read when it
        // is false is decided inside GetFoundationModel.
        var result = Comp_05_IO.GetFoundationModel(
            runIt,
            ydb,
            out var joints,
            out var grids,
            out var cols,
            out var walls);
        
        // Outputs are set unconditionally with whatever the call produced through its out
        // arguments.
        DA.SetDataList(0, joints);
        DA.SetDataList(1, grids);
        DA.SetDataList(2, cols);
        DA.SetDataList(3, walls);
        DA.SetDataItem(4, result);
    }
    #endregion

    #region Serialization

    /// <summary>
    /// No extra fields are persisted; the override only delegates, so adding component state later
    /// means writing and reading it here in matching order.
    /// </summary>
    public override bool Read(GH_IReader reader)
    {
        return base.Read(reader);
    }

    public override bool Write(GH_IWriter writer)
    {
        return base.Write(writer);
    }

    #endregion
}

#endregion

#region GetFoundationResult

/// <summary>
/// Component that passes a run flag and a resultydb string to Comp_05_IO.GetFoundationResult and
/// outputs the single object it returns.
/// </summary>
public sealed class Component_GetFoundationResult : GH_Component
{
    #region ResourceKey

    const string ResourceKey = $"{nameof(NortaFen)}.Component.IxvirenYJK.{nameof(Component_GetFoundationResult)}";

    public Component_GetFoundationResult()
        : base(
            ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"),
            ArchiToolkitResources.Get("Category.IxvirenYJK"),
            ArchiToolkitResources.Get("Subcategory.05.分析 Analyze")
        )
    {
    }

    #endregion

    #region Documentation

    public override Guid ComponentGuid
    {
        // Must remain distinct from the model reader's GUID above even though the two differ only
        // in the final digit.
        get => new Guid("4055e159-7083-4fdb-b332-ae6c23e65171");
    }

    #endregion

    #region RegisterIcon

    protected override Bitmap Icon =>
        ArchiToolkitResources.GetIcon($"{nameof(NortaFen)}.Icons.{ResourceKey}.png");

    #endregion

    #region Exposure

    public override GH_Exposure Exposure => GH_Exposure.secondary;

    #endregion
    #region RegisterInputParams

    protected override void RegisterInputParams(GH_InputParamManager pManager)
    {
        var runItParam = new Param_Boolean();
        // Same shared default as the other run toggles.
        runItParam.SetPersistentData(Comp_05_IO.runFlag);
        pManager.AddParameter(
            runItParam,
            ArchiToolkitResources.Get($"{ResourceKey}.runIt.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.runIt.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.runIt.Description"),
            GH_ParamAccess.item
        );
        // Keyed as resultydb rather than ydb, so it needs its own resource entries even though
        // SolveInstance reads it into a variable named ydb.
        pManager.AddParameter(
            new Param_String(),
            ArchiToolkitResources.Get($"{ResourceKey}.resultydb.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.resultydb.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.resultydb.Description"),
            GH_ParamAccess.item
        );
    }

    #endregion

    #region RegisterOutputParams

    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        pManager.AddParameter(
            new Param_GenericObject(),
            ArchiToolkitResources.Get($"{ResourceKey}.result.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.result.Description"),
            GH_ParamAccess.item
        );
    }

    #endregion

    #region SolveInstance

    protected override void SolveInstance(IGH_DataAccess DA)
    {
        var runIt = (bool)DA.GetDataItem<bool>(0);
        var ydb = (string)DA.GetDataItem<string>(1);
        // Unlike the other two wrappers, this call also receives the component instance itself.
        var result = Comp_05_IO.GetFoundationResult(this, runIt, ydb);
        DA.SetDataItem(0, result);
    }

    #endregion

    #region Serialization

    public override bool Read(GH_IReader reader)
    {
        return base.Read(reader);
    }

    public override bool Write(GH_IWriter writer)
    {
        return base.Write(writer);
    }

    #endregion
}

#endregion

#region FoundationModelToYJK

/// <summary>
/// Component that hands a foundation model object, a target directory and a link flag to
/// Comp_05_IO.FoundationModelToYJK and outputs the boolean it returns.
/// </summary>
public sealed class Component_FoundationModelToYJK : GH_Component
{
    #region ResourceKey

    const string ResourceKey = $"{nameof(NortaFen)}.Component.IxvirenYJK.{nameof(Component_FoundationModelToYJK)}";

    public Component_FoundationModelToYJK()
        : base(
            ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"),
            ArchiToolkitResources.Get("Category.IxvirenYJK"),
            ArchiToolkitResources.Get("Subcategory.05.分析 Analyze")
        )
    {
    }

    #endregion

    #region Documentation

    public override Guid ComponentGuid
    {
        get => new Guid("26cb2e1c-6363-415f-8183-da5c370bd7a9");
    }

    #endregion

    #region RegisterIcon

    protected override Bitmap Icon =>
        ArchiToolkitResources.GetIcon($"{nameof(NortaFen)}.Icons.{ResourceKey}.png");

    #endregion

    #region Exposure

    /// <summary>
    /// Tertiary exposure sets this writing component apart from the two secondary reading
    /// components.
    /// </summary>
    public override GH_Exposure Exposure => GH_Exposure.tertiary;

    #endregion
    #region RegisterInputParams

    protected override void RegisterInputParams(GH_InputParamManager pManager)
    {
        var runItParam = new Param_Boolean();
        runItParam.SetPersistentData(Comp_05_IO.runFlag);
        pManager.AddParameter(
            runItParam,
            ArchiToolkitResources.Get($"{ResourceKey}.runIt.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.runIt.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.runIt.Description"),
            GH_ParamAccess.item
        );
        // Accepts any object at registration, but SolveInstance requests it as
        // tgkFoundationModelAssembly.
        pManager.AddParameter(
            new Param_GenericObject(),
            ArchiToolkitResources.Get($"{ResourceKey}.foundationModel.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.foundationModel.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.foundationModel.Description"),
            GH_ParamAccess.item
        );
        pManager.AddParameter(
            new Param_String(),
            ArchiToolkitResources.Get($"{ResourceKey}.yjkProjDirectory.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.yjkProjDirectory.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.yjkProjDirectory.Description"),
            GH_ParamAccess.item
        );
        var isLinkParam = new Param_Boolean();
        // The link flag defaults to the shared Comp_05_IO.defaultFalse value instead of the run
        // flag's default.
        isLinkParam.SetPersistentData(Comp_05_IO.defaultFalse);
        pManager.AddParameter(
            isLinkParam,
            ArchiToolkitResources.Get($"{ResourceKey}.isLink.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.isLink.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.isLink.Description"),
            GH_ParamAccess.item
        );
    }

    #endregion

    #region RegisterOutputParams

    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        pManager.AddParameter(
            new Param_Boolean(),
            ArchiToolkitResources.Get($"{ResourceKey}.result.Name"),
            ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"),
            ArchiToolkitResources.Get($"{ResourceKey}.result.Description"),
            GH_ParamAccess.item
        );
    }

    #endregion

    #region SolveInstance

    protected override void SolveInstance(IGH_DataAccess DA)
    {
        var runIt = (bool)DA.GetDataItem<bool>(0);
        // Read directly as tgkFoundationModelAssembly with no cast, while the boolean and string
        // inputs are cast after retrieval.
        var foundationModel = DA.GetDataItem<tgkFoundationModelAssembly>(1);
        var yjkProjDirectory = (string)DA.GetDataItem<string>(2);
        var isLink = (bool)DA.GetDataItem<bool>(3);
        // All four inputs are forwarded in registration order; the run flag again gates the work
        // only inside the called method.
        var result = Comp_05_IO.FoundationModelToYJK(runIt, foundationModel, yjkProjDirectory, isLink);

        DA.SetDataItem(0, result);
    }

    #endregion

    #region Serialization

    /// <summary>
    /// Only delegates to the base class, as in the other two components.
    /// </summary>
    public override bool Read(GH_IReader reader)
    {
        return base.Read(reader);
    }

    public override bool Write(GH_IWriter writer)
    {
        return base.Write(writer);
    }

    #endregion
}

#endregion
