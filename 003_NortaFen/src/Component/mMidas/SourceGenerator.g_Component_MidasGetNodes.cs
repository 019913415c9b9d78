/*
 * The component of Comp_05_Model.MidasGetNodes, which no component called: reads the coordinates of
 * the given node tags from MIDAS when runit is true, as points in the order of the tags, and hands
 * the key on.
 */
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Drawing;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.Component.mMidas;

[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
[DebuggerNonUserCode]
public sealed class Component_MidasGetNodes : GH_TaskCapableComponent<Component_MidasGetNodes.TaskResult>
{
    private const string ResourceKey = "NortaFen.Component.mMidas.Component_MidasGetNodes";

    public Component_MidasGetNodes()
      : base
        (
          ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
          ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
          ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
          ArchiToolkitResources.Get("Category.IxvirenMIDAS"),
          ArchiToolkitResources.Get("Subcategory.05.分析 Analyze")
        ) { }

    protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mMidas.Component_MidasGetNodes.png");

    public override Guid ComponentGuid => new("94ec80b8-b351-4551-8611-d11554c35e93");

    public override GH_Exposure Exposure => GH_Exposure.secondary;

    private static string Res(string name) => ArchiToolkitResources.Get(ResourceKey + "." + name);

    protected override void RegisterInputParams(GH_InputParamManager pManager)
    {
        var runitParam = new Param_Boolean();
        runitParam.SetPersistentData(Comp_05_Model.runit);
        pManager.AddParameter(runitParam, Res("runit.Name"), Res("runit.Nickname"), Res("runit.Description"), GH_ParamAccess.item);
        pManager.AddParameter(new Param_GenericObject(), Res("key.Name"), Res("key.Nickname"), Res("key.Description"), GH_ParamAccess.item);
        pManager.AddParameter(new Param_Integer(), Res("nodetags.Name"), Res("nodetags.Nickname"), Res("nodetags.Description"), GH_ParamAccess.list);
    }

    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        pManager.AddParameter(new Param_GenericObject(), Res("key.Name"), Res("key.Nickname"), Res("key.Description"), GH_ParamAccess.item);
        pManager.AddParameter(new Param_Point(), Res("points.Name"), Res("points.Nickname"), Res("points.Description"), GH_ParamAccess.list);
    }

    protected override void SolveInstance(IGH_DataAccess DA)
    {
        if (InPreSolve)
        {
            TaskList.Add(ComputeFromInputs(DA));
            return;
        }
        if (!GetSolveResults(DA, out var taskResult))
        {
            taskResult = ComputeFromInputs(DA).Result;
        }
        ActiveObjectHelper.SetDataItem(DA, 0, taskResult.key);
        ActiveObjectHelper.SetDataList(DA, 1, taskResult.points);
    }

    private Task<TaskResult> ComputeFromInputs(IGH_DataAccess DA) => Compute(
        DA.GetDataItem<bool>(0),
        DA.GetDataItem<MRequest>(1),
        DA.GetDataList<int>(2));

    public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

    public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);

    private Task<TaskResult> Compute(bool runit, MRequest key, List<int> nodetags) => Task.Run
    (
        async () =>
        {
            await Comp_05_Model.MidasGetNodes(runit, ref key, nodetags, out var points);
            return new TaskResult(key, points);
        },
        CancelToken
    );

    public readonly record struct TaskResult(MRequest key, List<Rhino.Geometry.Point3d> points);
}
