/*
 * Stand-in for Grasshopper (the host of the NortaFen plug-in; Rhino and Grasshopper cannot run
 * here). It does Grasshopper's part for a component: parameters are registered through the param
 * managers, inputs collect their data (wires or persistent data), SolveInstance runs once per
 * iteration over the input trees (item, list and tree access, longest-list matching), outputs are
 * collected into trees and handed on, and runtime messages are kept. There is no canvas, document
 * window or preview.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using GH_IO.Serialization;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using Rhino.Geometry;

namespace Grasshopper.Kernel
{
    public enum GH_ParamAccess { item, list, tree }

    [Flags]
    public enum GH_Exposure { hidden = -1, primary = 2, secondary = 4, tertiary = 8, quarternary = 16, quinary = 32, senary = 64, septenary = 128, obscure = 65536 }

    public enum GH_SolutionPhase { Blank, Collecting, Collected, Computing, Computed, Failed }

    public enum GH_RuntimeMessageLevel { Blank, Remark, Warning, Error }

    public enum GH_LoadingInstruction { Continue, Abort }

    public enum GH_DataMapping { None, Flatten, Graft }

    public abstract class GH_AssemblyInfo
    {
        public virtual string Name => "";
        public virtual Bitmap Icon => null;
        public virtual string Description => "";
        public virtual Guid Id => Guid.Empty;
        public virtual string AuthorName => "";
        public virtual string AuthorContact => "";
        public virtual string AssemblyVersion => "";
    }

    public abstract class GH_AssemblyPriority
    {
        public abstract GH_LoadingInstruction PriorityLoad();
    }

    public interface IGH_DocumentObject
    {
        string Name { get; set; }
        string NickName { get; set; }
        string Description { get; set; }
        Guid ComponentGuid { get; }
        Guid InstanceGuid { get; }
        GH_Document OnPingDocument();
    }

    public interface IGH_ActiveObject : IGH_DocumentObject
    {
        bool Locked { get; set; }
        GH_SolutionPhase Phase { get; set; }
        void ExpireSolution(bool recompute);
        void AddRuntimeMessage(GH_RuntimeMessageLevel level, string text);
        IList<string> RuntimeMessages(GH_RuntimeMessageLevel level);
    }

    public interface IGH_PreviewObject
    {
        bool Hidden { get; set; }
        bool IsPreviewCapable { get; }
        BoundingBox ClippingBox { get; }
    }

    public interface IGH_Component : IGH_ActiveObject, IGH_PreviewObject
    {
        string Category { get; set; }
        string SubCategory { get; set; }
        GH_ComponentParamServer Params { get; }
        string Message { get; set; }
        void CollectAndSolve();
    }

    public abstract partial class GH_DocumentObject : IGH_DocumentObject
    {
        public string Name { get; set; }
        public string NickName { get; set; }
        public string Description { get; set; }
        public string Category { get; set; }
        public string SubCategory { get; set; }
        public abstract Guid ComponentGuid { get; }
        public Guid InstanceGuid { get; } = Guid.NewGuid();
        protected virtual Bitmap Icon => null;
        public virtual GH_Exposure Exposure => GH_Exposure.primary;
        /// <summary>
        /// Here, Read and Write store and restore nothing and return true. Grasshopper's base
        /// versions also save the object's own fields, such as its names and instance id.
        /// </summary>
        public virtual bool Read(GH_IReader reader) => true;
        public virtual bool Write(GH_IWriter writer) => true;
    }

    public abstract partial class GH_ActiveObject : GH_DocumentObject, IGH_ActiveObject
    {
        readonly List<KeyValuePair<GH_RuntimeMessageLevel, string>> messages = new List<KeyValuePair<GH_RuntimeMessageLevel, string>>();

        /// <summary>
        /// No step here checks Locked, so a locked component still collects and solves. Grasshopper
        /// skips solving disabled components.
        /// </summary>
        public bool Locked { get; set; }
        public GH_SolutionPhase Phase { get; set; }
        public virtual void ExpireSolution(bool recompute) => Phase = GH_SolutionPhase.Blank;
        public void AddRuntimeMessage(GH_RuntimeMessageLevel level, string text) => messages.Add(new KeyValuePair<GH_RuntimeMessageLevel, string>(level, text));
        public IList<string> RuntimeMessages(GH_RuntimeMessageLevel level) => messages.Where(m => m.Key == level).Select(m => m.Value).ToList();
        public GH_RuntimeMessageLevel RuntimeMessageLevel => messages.Count == 0 ? GH_RuntimeMessageLevel.Blank : messages.Max(m => m.Key);
        public void ClearRuntimeMessages() => messages.Clear();
    }

    public class GH_ComponentParamServer : IEnumerable<IGH_Param>
    {
        public List<IGH_Param> Input { get; } = new List<IGH_Param>();
        public List<IGH_Param> Output { get; } = new List<IGH_Param>();

        /// <summary>The inputs, then the outputs.</summary>
        public IEnumerator<IGH_Param> GetEnumerator() => Input.Concat(Output).GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public abstract partial class GH_Component : GH_ActiveObject, IGH_Component
    {
        protected GH_Component(string name, string nickname, string description, string category, string subCategory)
        {
            Name = name;
            NickName = nickname;
            Description = description;
            Category = category;
            SubCategory = subCategory;
            RegisterInputParams(new GH_InputParamManager(this));
            RegisterOutputParams(new GH_OutputParamManager(this));
        }

        public GH_ComponentParamServer Params { get; } = new GH_ComponentParamServer();
        public bool Hidden { get; set; }
        public string Message { get; set; }

        protected abstract void RegisterInputParams(GH_InputParamManager pManager);
        protected abstract void RegisterOutputParams(GH_OutputParamManager pManager);
        protected abstract void SolveInstance(IGH_DataAccess DA);
        protected virtual void BeforeSolveInstance() { }
        protected virtual void AfterSolveInstance() { }

        /// <summary>
        /// In this stub, an expiry with recompute only resets Phase and solves this one component
        /// at once. Grasshopper also expires the objects downstream and runs a new solution of the
        /// whole document.
        /// </summary>
        public override void ExpireSolution(bool recompute)
        {
            base.ExpireSolution(recompute);
            if (recompute) CollectAndSolve();
        }

        /// <summary>Collects every input's data, then solves once per iteration.</summary>
        public void CollectAndSolve()
        {
            ClearRuntimeMessages();
            foreach (var output in Params.Output) output.ClearData();
            Phase = GH_SolutionPhase.Collecting;
            foreach (var input in Params.Input) input.CollectData();
            Phase = GH_SolutionPhase.Computing;
            foreach (var input in Params.Input.Where(p => !p.Optional && p.VolatileData.DataCount == 0))
                AddRuntimeMessage(GH_RuntimeMessageLevel.Warning, $"Input parameter {input.NickName} failed to collect data");
            if (RuntimeMessages(GH_RuntimeMessageLevel.Warning).Count > 0)
            {
                Phase = GH_SolutionPhase.Computed;
                return;
            }
            BeforeSolveInstance();
            var access = new GH_DataAccess(this);
            foreach (var iteration in access.Iterations())
            {
                try
                {
                    SolveInstance(access);
                }
                catch (Exception e)
                {
                    AddRuntimeMessage(GH_RuntimeMessageLevel.Error, "Solution exception:" + (e is System.Reflection.TargetInvocationException t ? t.InnerException : e).Message);
                }
            }
            AfterSolveInstance();
            Phase = RuntimeMessages(GH_RuntimeMessageLevel.Error).Count > 0 ? GH_SolutionPhase.Failed : GH_SolutionPhase.Computed;
        }

        static int Register(GH_Component owner, List<IGH_Param> list, IGH_Param parameter, string name, string nickname, string description, GH_ParamAccess access)
        {
            parameter.Name = name;
            parameter.NickName = nickname;
            parameter.Description = description;
            parameter.Access = access;
            parameter.Owner = owner;
            list.Add(parameter);
            return list.Count - 1;
        }

        public partial class GH_InputParamManager
        {
            readonly GH_Component owner;
            internal GH_InputParamManager(GH_Component owner) => this.owner = owner;

            public int ParamCount => owner.Params.Input.Count;
            public IGH_Param this[int index] => owner.Params.Input[index];

            public int AddParameter(IGH_Param param, string name, string nickname, string description, GH_ParamAccess access) =>
                Register(owner, owner.Params.Input, param, name, nickname, description, access);

            int AddWithDefault<G>(GH_Param<G> parameter, object value, string name, string nickname, string description, GH_ParamAccess access) where G : class, IGH_Goo
            {
                parameter.SetPersistentData(value);
                return AddParameter(parameter, name, nickname, description, access);
            }

            public int AddNumberParameter(string name, string nickname, string description, GH_ParamAccess access) => AddParameter(new Param_Number(), name, nickname, description, access);
            public int AddNumberParameter(string name, string nickname, string description, GH_ParamAccess access, double @default) => AddWithDefault(new Param_Number(), @default, name, nickname, description, access);
            public int AddIntegerParameter(string name, string nickname, string description, GH_ParamAccess access, int @default) => AddWithDefault(new Param_Integer(), @default, name, nickname, description, access);
            public int AddGenericParameter(string name, string nickname, string description, GH_ParamAccess access) => AddParameter(new Param_GenericObject(), name, nickname, description, access);
            public int AddPointParameter(string name, string nickname, string description, GH_ParamAccess access) => AddParameter(new Param_Point(), name, nickname, description, access);
            public int AddMeshParameter(string name, string nickname, string description, GH_ParamAccess access) => AddParameter(new Param_Mesh(), name, nickname, description, access);
            public int AddBrepParameter(string name, string nickname, string description, GH_ParamAccess access) => AddParameter(new Param_Brep(), name, nickname, description, access);
        }

        public partial class GH_OutputParamManager
        {
            readonly GH_Component owner;
            internal GH_OutputParamManager(GH_Component owner) => this.owner = owner;

            public int ParamCount => owner.Params.Output.Count;
            public IGH_Param this[int index] => owner.Params.Output[index];

            public int AddParameter(IGH_Param param, string name, string nickname, string description, GH_ParamAccess access) =>
                Register(owner, owner.Params.Output, param, name, nickname, description, access);

            public int AddNumberParameter(string name, string nickname, string description, GH_ParamAccess access) => AddParameter(new Param_Number(), name, nickname, description, access);
            public int AddGenericParameter(string name, string nickname, string description, GH_ParamAccess access) => AddParameter(new Param_GenericObject(), name, nickname, description, access);
            public int AddPointParameter(string name, string nickname, string description, GH_ParamAccess access) => AddParameter(new Param_Point(), name, nickname, description, access);
            public int AddMeshParameter(string name, string nickname, string description, GH_ParamAccess access) => AddParameter(new Param_Mesh(), name, nickname, description, access);
        }
    }

    public interface IGH_DataAccess
    {
        int Iteration { get; }
        bool GetData<T>(int index, ref T destination);
        bool GetDataList<T>(int index, List<T> list);
        bool GetDataTree<T>(int index, out GH_Structure<T> tree) where T : IGH_Goo;
        bool SetData(int index, object data);
        bool SetDataList(int index, IEnumerable data);
        bool SetDataTree(int index, IGH_Structure tree);
    }

    /// <summary>
    /// One solution's data access. Branches are matched by index (a shorter input repeats its last
    /// branch); within a branch, item inputs are matched by index the same way, and list inputs get
    /// the whole branch. Item outputs collect in the branch's path; list outputs get a sub-branch per
    /// iteration when a branch has more than one.
    /// </summary>
    class GH_DataAccess : IGH_DataAccess
    {
        readonly GH_Component component;
        GH_Path path;
        int item, itemsInBranch, branchIndex;

        public GH_DataAccess(GH_Component component) => this.component = component;

        public int Iteration { get; private set; }

        IList<IGH_Param> Inputs => component.Params.Input;

        static T Last<T>(IList<T> list, int index) => list.Count == 0 ? default : list[Math.Min(index, list.Count - 1)];

        public IEnumerable<int> Iterations()
        {
            var matched = Inputs.Where(p => p.Access != GH_ParamAccess.tree).ToList();
            int branches = Math.Max(1, matched.Select(p => p.VolatileData.PathCount).DefaultIfEmpty(1).Max());
            var lead = matched.OrderByDescending(p => p.VolatileData.PathCount).FirstOrDefault();
            for (branchIndex = 0; branchIndex < branches; branchIndex++)
            {
                path = lead == null || lead.VolatileData.PathCount == 0 ? new GH_Path(0) : Last(lead.VolatileData.Paths, branchIndex);
                var itemInputs = matched.Where(p => p.Access == GH_ParamAccess.item).ToList();
                itemsInBranch = Math.Max(1, itemInputs.Select(p => Branch(p)?.Count ?? 0).DefaultIfEmpty(1).Max());
                for (item = 0; item < itemsInBranch; item++)
                {
                    yield return Iteration;
                    Iteration++;
                }
            }
        }

        IList Branch(IGH_Param param) => Last(param.VolatileData.Paths, branchIndex) is GH_Path p ? param.VolatileData.get_Branch(p) : null;

        static bool Cast<T>(IGH_Goo goo, out T value, IGH_Param param)
        {
            if (goo is T same) { value = same; return true; }
            if (goo != null && goo.CastTo(out value)) return true;
            value = default;
            if (goo != null) param.AddRuntimeMessage(GH_RuntimeMessageLevel.Error, $"Data conversion failed from {goo.TypeName} to {typeof(T).Name}");
            return false;
        }

        public bool GetData<T>(int index, ref T destination)
        {
            var branch = Branch(Inputs[index]);
            if (branch == null || branch.Count == 0) return false;
            if (!Cast(Last(branch.Cast<IGH_Goo>().ToList(), item), out T value, Inputs[index])) return false;
            destination = value;
            return true;
        }

        public bool GetDataList<T>(int index, List<T> list)
        {
            var branch = Branch(Inputs[index]);
            if (branch == null || branch.Count == 0) return false;
            foreach (IGH_Goo goo in branch)
                if (Cast(goo, out T value, Inputs[index])) list.Add(value);
            return true;
        }

        public bool GetDataTree<T>(int index, out GH_Structure<T> tree) where T : IGH_Goo
        {
            tree = new GH_Structure<T>();
            var data = Inputs[index].VolatileData;
            foreach (var p in data.Paths)
            {
                var branch = tree.EnsureBranch(p);
                foreach (IGH_Goo goo in data.get_Branch(p))
                    if (Cast(goo, out T value, Inputs[index])) branch.Add(value);
            }
            return data.PathCount > 0;
        }

        GH_Path ListPath => itemsInBranch > 1 ? path.AppendElement(item) : path;

        public bool SetData(int index, object data)
        {
            var output = component.Params.Output[index];
            var goo = data == null ? null : output.CastGoo(data);
            output.VolatileData.EnsurePath(path);
            if (goo != null) output.VolatileData.AppendGoo(goo, path);
            return goo != null;
        }

        public bool SetDataList(int index, IEnumerable data)
        {
            var output = component.Params.Output[index];
            var target = ListPath;
            output.VolatileData.EnsurePath(target);
            if (data == null) return false;
            foreach (var value in data)
                if (output.CastGoo(value) is IGH_Goo goo) output.VolatileData.AppendGoo(goo, target);
            return true;
        }

        public bool SetDataTree(int index, IGH_Structure tree)
        {
            var output = component.Params.Output[index];
            if (tree == null) return false;
            foreach (var p in tree.Paths)
            {
                output.VolatileData.EnsurePath(p);
                foreach (var value in tree.get_Branch(p))
                    if (output.CastGoo(value) is IGH_Goo goo) output.VolatileData.AppendGoo(goo, p);
            }
            return true;
        }
    }
}
