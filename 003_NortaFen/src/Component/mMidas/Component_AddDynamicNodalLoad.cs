using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.Diagnostics;
using System.Text;

using ArchiToolkit.Grasshopper;

using GH_IO.Serialization;

using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;

using TigerKinLib.MIDAS.API;

namespace NortaFen.Component.mMidas;

[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
[DebuggerNonUserCode]
public sealed class Component_AddDynamicNodalLoad : GH_TaskCapableComponent<Component_AddDynamicNodalLoad.TaskResult>
{
	[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
	private const string ResourceKey = "NortaFen.Component.mMidas.Component_AddDynamicNodalLoad";

	public Component_AddDynamicNodalLoad() : base(ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get($"Category.IxvirenMIDAS"), ArchiToolkitResources.Get($"Subcategory.03.荷载 Load"))
	{
	}

	[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
	[DebuggerNonUserCode]
	public override Guid ComponentGuid => new("d6973b19-22d7-1fb7-bcf9-7a3050b42ea3");

	[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
	[DebuggerNonUserCode]
	protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon($"NortaFen.Icons.{ResourceKey}.png");

	[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
	[DebuggerNonUserCode]
	public override GH_Exposure Exposure => GH_Exposure.secondary;

	[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
	[DebuggerNonUserCode]
	protected override void RegisterInputParams(GH_InputParamManager pManager)
	{
		var loadNameParam = new Param_String();
		pManager.AddParameter(loadNameParam, ArchiToolkitResources.Get($"{ResourceKey}.loadName.Name"), ArchiToolkitResources.Get($"{ResourceKey}.loadName.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.loadName.Description"), GH_ParamAccess.item);

		var functionsParam = new Param_String();
		pManager.AddParameter(functionsParam, ArchiToolkitResources.Get($"{ResourceKey}.functions.Name"), ArchiToolkitResources.Get($"{ResourceKey}.functions.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.functions.Description"), GH_ParamAccess.list);

		var directionsParam = new Param_Integer();
		pManager.AddParameter(directionsParam, ArchiToolkitResources.Get($"{ResourceKey}.directions.Name"), ArchiToolkitResources.Get($"{ResourceKey}.directions.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.directions.Description"), GH_ParamAccess.tree);

		var nodeIdsParam = new Param_Integer();
		pManager.AddParameter(nodeIdsParam, ArchiToolkitResources.Get($"{ResourceKey}.nodeIds.Name"), ArchiToolkitResources.Get($"{ResourceKey}.nodeIds.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.nodeIds.Description"), GH_ParamAccess.list);

		var scaleFactorsParam = new Param_Number();
		pManager.AddParameter(scaleFactorsParam, ArchiToolkitResources.Get($"{ResourceKey}.scaleFactors.Name"), ArchiToolkitResources.Get($"{ResourceKey}.scaleFactors.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.scaleFactors.Description"), GH_ParamAccess.tree);

		var mapikeyParam = new Param_GenericObject();
		pManager.AddParameter(mapikeyParam, ArchiToolkitResources.Get($"{ResourceKey}.mapikey.Name"), ArchiToolkitResources.Get($"{ResourceKey}.mapikey.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.mapikey.Description"), GH_ParamAccess.item);

		var arriveTimeParam = new Param_Number();
		arriveTimeParam.SetPersistentData(0);
		pManager.AddParameter(arriveTimeParam, ArchiToolkitResources.Get($"{ResourceKey}.arriveTime.Name"), ArchiToolkitResources.Get($"{ResourceKey}.arriveTime.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.arriveTime.Description"), GH_ParamAccess.item);

		var runItParam = new Param_Boolean();
		runItParam.SetPersistentData(false);
		pManager.AddParameter(runItParam, ArchiToolkitResources.Get($"{ResourceKey}.runIt.Name"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.runIt.Description"), GH_ParamAccess.item);
	}

	[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
	[DebuggerNonUserCode]
	protected override void RegisterOutputParams(GH_OutputParamManager pManager)
	{
		var mapikeyParam = new Param_GenericObject();
		pManager.AddParameter(mapikeyParam, ArchiToolkitResources.Get($"{ResourceKey}.mapikey.Name"), ArchiToolkitResources.Get($"{ResourceKey}.mapikey.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.mapikey.Description"), GH_ParamAccess.item);

		var resultParam = new Param_GenericObject();
		pManager.AddParameter(resultParam, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.item);
	}

	[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
	[DebuggerNonUserCode]
	protected override void SolveInstance(IGH_DataAccess DA)
	{
		if (InPreSolve)
		{
			var loadName = ActiveObjectHelper.GetDataItem<string>(DA, 0);
			var functions = ActiveObjectHelper.GetDataList<string>(DA, 1);
			var directions = ActiveObjectHelper.GetDataTree<GH_Integer>(DA, 2);
			var nodeIds = ActiveObjectHelper.GetDataList<int>(DA, 3);
			var scaleFactors = ActiveObjectHelper.GetDataTree<GH_Number>(DA, 4);
			var mapikey = ActiveObjectHelper.GetDataItem<MRequest>(DA, 5);
			var arriveTime = ActiveObjectHelper.GetDataItem<double>(DA, 6);
			var runIt = ActiveObjectHelper.GetDataItem<bool>(DA, 7);
			var task = Compute(loadName, functions, directions, nodeIds, scaleFactors, mapikey, arriveTime, runIt);
			TaskList.Add(task);
		}
		else
		{
			if (!GetSolveResults(DA, out var result))
			{
				var loadName = ActiveObjectHelper.GetDataItem<string>(DA, 0);
				var functions = ActiveObjectHelper.GetDataList<string>(DA, 1);
				var directions = ActiveObjectHelper.GetDataTree<GH_Integer>(DA, 2);
				var nodeIds = ActiveObjectHelper.GetDataList<int>(DA, 3);
				var scaleFactors = ActiveObjectHelper.GetDataTree<GH_Number>(DA, 4);
				var mapikey = ActiveObjectHelper.GetDataItem<MRequest>(DA, 5);
				var arriveTime = ActiveObjectHelper.GetDataItem<double>(DA, 6);
				var runIt = ActiveObjectHelper.GetDataItem<bool>(DA, 7);
				result = Compute(loadName, functions, directions, nodeIds, scaleFactors, mapikey, arriveTime, runIt).Result;
			}
			ActiveObjectHelper.SetDataItem<MRequest>(DA, 0, result.mapikey);
			ActiveObjectHelper.SetDataItem<string>(DA, 1, result.result);
		}
	}

	[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
	[DebuggerNonUserCode]
	public override bool Read(GH_IReader reader)
	{
		return base.Read(reader);
	}

	[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
	[DebuggerNonUserCode]
	public override bool Write(GH_IWriter writer)
	{
		return base.Write(writer);
	}

	[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
	[DebuggerNonUserCode]
	private System.Threading.Tasks.Task<TaskResult> Compute(string loadName, List<string> functions, GH_Structure<GH_Integer> directions, List<int> nodeIds, GH_Structure<GH_Number> scaleFactors, MRequest mapikey, double arriveTime, bool runIt) => System.Threading.Tasks.Task.Run(async () =>
	{
		var result = await Comp_01_Load.AddDynamicNodalLoad(loadName, functions, directions, nodeIds, scaleFactors, ref mapikey, arriveTime, runIt);
		return new TaskResult(mapikey, result);
	}, CancelToken);

	[GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
	[DebuggerNonUserCode]
	public readonly struct TaskResult(MRequest mapikey, string result) : IEquatable<TaskResult>
	{
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private readonly MRequest _mapikey = mapikey;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private readonly string _result = result;

		public MRequest mapikey { get => _mapikey; init => _mapikey = value; }

		public string result { get => _result; init => _result = value; }

		public override string ToString()
		{
			var builder = new StringBuilder();
			builder.Append("TaskResult");
			builder.Append(" { ");
			if (PrintMembers(builder))
				builder.Append(' ');
			builder.Append('}');
			return builder.ToString();
		}
		private bool PrintMembers(StringBuilder builder)
		{
			builder.Append("mapikey = ");
			builder.Append((object)this.mapikey);
			builder.Append(", result = ");
			builder.Append((object)this.result);
			return true;
		}
		public static bool operator != (TaskResult left, TaskResult right) => !(left == right);

		public static bool operator == (TaskResult left, TaskResult right) => left.Equals(right);

		public override int GetHashCode() => EqualityComparer<MRequest>.Default.GetHashCode(_mapikey) * -1521134295 + EqualityComparer<string>.Default.GetHashCode(_result);

		public override bool Equals(object obj) => obj is TaskResult && this.Equals((TaskResult)obj);

		public bool Equals(TaskResult other) => EqualityComparer<MRequest>.Default.Equals(_mapikey, other._mapikey) && EqualityComparer<string>.Default.Equals(_result, other._result);

		public void Deconstruct(out MRequest mapikey, out string result)
		{
			mapikey = this.mapikey;
			result = this.result;
		}
	}
}
