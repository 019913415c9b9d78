/*
 * The component of Comp_01_Load.AddTimeHisFunction, which no component called: sends a
 * time-history function (a name and its time and value lists) to MIDAS as record ID when runIt is
 * true, and hands the key on with MIDAS's answer.
 */
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Drawing;
using Grasshopper.Kernel.Parameters;

namespace NortaFen.Component.mMidas;

[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
[DebuggerNonUserCode]
public sealed class Component_AddTimeHisFunction : GH_TaskCapableComponent<Component_AddTimeHisFunction.TaskResult>
{
    private const string ResourceKey = "NortaFen.Component.mMidas.Component_AddTimeHisFunction";

    public Component_AddTimeHisFunction()
      : base
        (
          ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
          ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
          ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
          ArchiToolkitResources.Get("Category.TigerkinMIDAS"),
          ArchiToolkitResources.Get("Subcategory.03.荷载 Load")
        ) { }

    protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.Component.mMidas.Component_AddTimeHisFunction.png");

    public override Guid ComponentGuid => new("e8150d7f-1d54-4a47-a777-b13cdb7b5352");

    public override GH_Exposure Exposure => GH_Exposure.secondary;

    private static void Add(GH_InputParamManager pManager, IGH_Param param, string name, GH_ParamAccess access) =>
        pManager.AddParameter(param, ArchiToolkitResources.Get(ResourceKey + "." + name + ".Name"), ArchiToolkitResources.Get(ResourceKey + "." + name + ".Nickname"), ArchiToolkitResources.Get(ResourceKey + "." + name + ".Description"), access);

    protected override void RegisterInputParams(GH_InputParamManager pManager)
    {
        Add(pManager, new Param_Integer(), "ID", GH_ParamAccess.item);
        Add(pManager, new Param_GenericObject(), "mapikey", GH_ParamAccess.item);
        Add(pManager, new Param_String(), "funcnames", GH_ParamAccess.item);
        Add(pManager, new Param_Number(), "times", GH_ParamAccess.list);
        Add(pManager, new Param_Number(), "values", GH_ParamAccess.list);
        var funcTypeParam = new Param_Integer();
        funcTypeParam.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.MIDAS.API.mdsTHFunction.FunctionType.ACC"), 0);
        funcTypeParam.SetPersistentData(mdsTHFunction.FunctionType.ACC);
        Add(pManager, funcTypeParam, "funcType", GH_ParamAccess.item);
        var dataTyepParam = new Param_Integer();
        dataTyepParam.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.MIDAS.API.mdsTHFunction.THDataType.Value"), 0);
        dataTyepParam.SetPersistentData(mdsTHFunction.THDataType.Value);
        Add(pManager, dataTyepParam, "dataTyep", GH_ParamAccess.item);
        var methodParam = new Param_Integer();
        methodParam.AddNamedValue(ArchiToolkitResources.Get("TigerKinLib.MIDAS.API.mdsTHFunction.ScaleMethod.NONE"), 0);
        methodParam.SetPersistentData(mdsTHFunction.ScaleMethod.NONE);
        Add(pManager, methodParam, "method", GH_ParamAccess.item);
        var scaleFactorParam = new Param_Number();
        scaleFactorParam.SetPersistentData(1);
        Add(pManager, scaleFactorParam, "scaleFactor", GH_ParamAccess.item);
        var gravityParam = new Param_Number();
        gravityParam.SetPersistentData(9.81);
        Add(pManager, gravityParam, "gravity", GH_ParamAccess.item);
        var runItParam = new Param_Boolean();
        runItParam.SetPersistentData(false);
        Add(pManager, runItParam, "runIt", GH_ParamAccess.item);
    }

    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".mapikey.Name"), ArchiToolkitResources.Get(ResourceKey + ".mapikey.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".mapikey.Description"), GH_ParamAccess.item);
        pManager.AddParameter(new Param_GenericObject(), ArchiToolkitResources.Get(ResourceKey + ".result.Name"), ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"), ArchiToolkitResources.Get(ResourceKey + ".result.Description"), GH_ParamAccess.item);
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
        DA.SetDataItem(0, taskResult.mapikey);
        DA.SetDataItem(1, taskResult.result);
    }

    private Task<TaskResult> ComputeFromInputs(IGH_DataAccess DA) => Compute(
        DA.GetDataItem<int>(0),
        DA.GetDataItem<MRequest>(1),
        DA.GetDataItem<string>(2),
        DA.GetDataList<double>(3),
        DA.GetDataList<double>(4),
        DA.GetDataItem<mdsTHFunction.FunctionType>(5),
        DA.GetDataItem<mdsTHFunction.THDataType>(6),
        DA.GetDataItem<mdsTHFunction.ScaleMethod>(7),
        DA.GetDataItem<double>(8),
        DA.GetDataItem<double>(9),
        DA.GetDataItem<bool>(10));

    public override bool Read(GH_IO.Serialization.GH_IReader reader) => base.Read(reader);

    public override bool Write(GH_IO.Serialization.GH_IWriter writer) => base.Write(writer);

    private Task<TaskResult> Compute(int ID, MRequest mapikey, string funcnames, List<double> times, List<double> values, mdsTHFunction.FunctionType funcType, mdsTHFunction.THDataType dataTyep, mdsTHFunction.ScaleMethod method, double scaleFactor, double gravity, bool runIt) => Task.Run
    (
        async () =>
        {
            var result = await Comp_01_Load.AddTimeHisFunction(ID, ref mapikey, funcnames, times, values, funcType, dataTyep, method, scaleFactor, gravity, runIt);
            return new TaskResult(mapikey, result);
        },
        CancelToken
    );

    public readonly record struct TaskResult(MRequest mapikey, string result);
}
