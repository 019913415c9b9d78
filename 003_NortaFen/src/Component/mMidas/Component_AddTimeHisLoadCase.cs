/*
 * Registers a Grasshopper component that reads seven inputs, passes them to
 * Comp_01_Load.AddTimeHisLoadCase on a background task, and outputs the load case name and the
 * MRequest key as that call leaves them. SolveInstance works in two passes: first it queues a
 * task, then it collects the finished TaskResult, and if no result was queued it computes in
 * place. ComputeFromInputs reads the inputs by index, and Compute wraps the call in Task.Run under
 * the component's cancel token. TaskResult carries the two outputs back and compares by value. All
 * display text comes from resources through keys built on ResourceKey.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using GH_IO.Serialization;
using System.Drawing;
using System.Text;
using TigerKinLib.MIDAS.API;
using ArchiToolkit.Grasshopper;

namespace NortaFen.Component.mMidas
{
    /// <summary>
    /// MIDAS时程分析荷载
    /// </summary>
    public sealed class Component_AddTimeHisLoadCase : GH_TaskCapableComponent<Component_AddTimeHisLoadCase.TaskResult>
    {
        /// <summary>
        /// Prefix for every resource lookup, so the text and icon keys all derive from it and
        /// renaming it needs matching resource entries.
        /// </summary>
        private const string ResourceKey = "NortaFen.Component.mMidas.Component_AddTimeHisLoadCase";

        public Component_AddTimeHisLoadCase()
            : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
                   ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
                   ArchiToolkitResources.Get("Category.TigerkinMIDAS"),
                   ArchiToolkitResources.Get("Subcategory.03.荷载 Load"))
        {
        }

        /// <summary>
        /// Saved Grasshopper files find this component by this fixed identity, so changing it
        /// breaks existing definitions.
        /// </summary>
        public override Guid ComponentGuid => new Guid("1387712b-6979-03c2-558b-f7f1a7199c45");

        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons." + ResourceKey + ".png");

        public override GH_Exposure Exposure => GH_Exposure.secondary;

        /// <summary>
        /// Joins the prefix, parameter and field into one key, e.g. Text("endTime", "Name") looks
        /// up "...Component_AddTimeHisLoadCase.endTime.Name".
        /// </summary>
        private static string Text(string parameter, string field)
        {
            return ArchiToolkitResources.Get(ResourceKey + "." + parameter + "." + field);
        }

        #region Params (manual)

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            // Registration order fixes the indexes 0 to 6 that ComputeFromInputs reads, so
            // reordering inputs means updating those reads too.
            pManager.AddParameter(new Param_String(), Text("loadname", "Name"), Text("loadname", "Nickname"), Text("loadname", "Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_Number(), Text("endTime", "Name"), Text("endTime", "Nickname"), Text("endTime", "Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_Number(), Text("timestep", "Name"), Text("timestep", "Nickname"), Text("timestep", "Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_Integer(), Text("ID", "Name"), Text("ID", "Nickname"), Text("ID", "Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_GenericObject(), Text("key", "Name"), Text("key", "Nickname"), Text("key", "Description"), GH_ParamAccess.item);

            // Damping and the run switch get persistent values so the component can solve when
            // they are left unconnected, and runIt starts as false.
            Param_Number dampParam = new Param_Number();
            dampParam.SetPersistentData(new object[] { 0.05000000074505806 });
            pManager.AddParameter(dampParam, Text("damp", "Name"), Text("damp", "Nickname"), Text("damp", "Description"), GH_ParamAccess.item);

            Param_Boolean runItParam = new Param_Boolean();
            runItParam.SetPersistentData(new object[] { false });
            pManager.AddParameter(runItParam, Text("runIt", "Name"), Text("runIt", "Nickname"), Text("runIt", "Description"), GH_ParamAccess.item);
        }

        #endregion

        #region Output (manual)

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            // Output indexes 0 and 1 must match the SetDataItem calls in SolveInstance.
            pManager.AddParameter(new Param_String(), Text("loadname", "Name"), Text("loadname", "Nickname"), Text("loadname", "Description"), GH_ParamAccess.item);
            pManager.AddParameter(new Param_GenericObject(), Text("key", "Name"), Text("key", "Nickname"), Text("key", "Description"), GH_ParamAccess.item);
        }

        #endregion

        #region solver

        /// <summary>
        /// 组件求解
        /// </summary>
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            // In the pre-solve pass each iteration only queues its task and returns, and
            // Grasshopper calls SolveInstance again later to collect the results.
            if (InPreSolve)
            {
                TaskList.Add(ComputeFromInputs(DA));
                return;
            }
            // When no queued result exists for this iteration, the work runs inline and .Result
            // blocks until the call finishes.
            if (!GetSolveResults(DA, out TaskResult result))
            {
                result = ComputeFromInputs(DA).Result;
            }
            ActiveObjectHelper.SetDataItem<string>(DA, 0, result.loadname);
            ActiveObjectHelper.SetDataItem<MRequest>(DA, 1, result.key);
        }

        private Task<TaskResult> ComputeFromInputs(IGH_DataAccess DA)
        {
            #region 变量输入

            // Indexes follow the order in RegisterInputParams. All values are read here on the
            // solving thread before the task starts, so the background task uses only these locals
            // and never touches DA.
            string loadname = ActiveObjectHelper.GetDataItem<string>(DA, 0);
            double endTime = ActiveObjectHelper.GetDataItem<double>(DA, 1);
            double timestep = ActiveObjectHelper.GetDataItem<double>(DA, 2);
            int ID = ActiveObjectHelper.GetDataItem<int>(DA, 3);
            MRequest key = ActiveObjectHelper.GetDataItem<MRequest>(DA, 4);
            double damp = ActiveObjectHelper.GetDataItem<double>(DA, 5);
            bool runIt = ActiveObjectHelper.GetDataItem<bool>(DA, 6);

            #endregion

            return Compute(loadname, endTime, timestep, ID, key, damp, runIt);
        }

        private Task<TaskResult> Compute(string loadname, double endTime, double timestep, int ID, MRequest key, double damp, bool runIt)
        {
            // The local function captures loadname and key, so the ref arguments let
            // AddTimeHisLoadCase replace them, and the TaskResult takes their values after the
            // call returns.
            async Task<TaskResult> task()
            {
                #region 函数

                await Comp_01_Load.AddTimeHisLoadCase(ref loadname, endTime, timestep, ID, ref key, damp, runIt);
                #endregion

                return new TaskResult(loadname, key);
            };
            // With CancelToken, a cancelled solution can stop the task before it starts, and an
            // exception from the call comes out through the returned task.
            return Task.Run<TaskResult>(task, CancelToken);
        }

        /// <summary>
        /// Only the base state is saved and restored, because the component keeps no extra fields
        /// in the file.
        /// </summary>
        public override bool Read(GH_IReader reader)
        {
            return base.Read(reader);
        }

        public override bool Write(GH_IWriter writer)
        {
            return base.Write(writer);
        }

        /// <summary>
        /// Holds the two outputs without allowing changes, shaped like a record with value equality
        /// and readable printing.
        /// </summary>
        public readonly struct TaskResult : IEquatable<TaskResult>
        {
            private readonly string _loadname;
            private readonly MRequest _key;

            public TaskResult(string loadname, MRequest key)
            {
                _loadname = loadname;
                _key = key;
            }

            public string loadname
            {
                get => _loadname;
                init => _loadname = value;
            }

            public MRequest key
            {
                get => _key;
                init => _key = value;
            }

            /// <summary>
            /// Produces text such as "TaskResult { loadname = Case1, key = ... }", and the key
            /// prints through its own ToString.
            /// </summary>
            public override string ToString()
            {
                StringBuilder builder = new StringBuilder();
                builder.Append("TaskResult");
                builder.Append(" { ");
                if (PrintMembers(builder)) builder.Append(' ');
                builder.Append('}');
                return builder.ToString();
            }

            private bool PrintMembers(StringBuilder builder)
            {
                builder.Append("loadname = ");
                builder.Append((object)loadname);
                builder.Append(", key = ");
                builder.Append((object)key);
                return true;
            }

            public static bool operator !=(TaskResult left, TaskResult right) => !(left == right);

            public static bool operator ==(TaskResult left, TaskResult right) => left.Equals(right);

            /// <summary>
            /// Combines both field hashes so that equal results hash alike, and a null name
            /// contributes zero through the default comparer.
            /// </summary>
            public override int GetHashCode() =>
                EqualityComparer<string>.Default.GetHashCode(_loadname) * -1521134295
                + EqualityComparer<MRequest>.Default.GetHashCode(_key);

            public override bool Equals(object obj) => obj is TaskResult other && Equals(other);

            /// <summary>
            /// Both fields must match under default equality, and two null names count as equal.
            /// </summary>
            public bool Equals(TaskResult other) =>
                EqualityComparer<string>.Default.Equals(_loadname, other._loadname)
                && EqualityComparer<MRequest>.Default.Equals(_key, other._key);

            /// <summary>
            /// Lets callers unpack both outputs at once, as in var (name, key) = result.
            /// </summary>
            public void Deconstruct(out string loadname, out MRequest key)
            {
                loadname = this.loadname;
                key = this.key;
            }
        }
        #endregion
    }
}
