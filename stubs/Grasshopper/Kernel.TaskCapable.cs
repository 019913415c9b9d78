/*
 * Stand-in for Grasshopper's GH_TaskCapableComponent<T> (part of the Grasshopper host): a component
 * whose work runs as tasks. As in Grasshopper with multi-threading on, each solution runs in two
 * passes: a pre-solve pass in which SolveInstance reads the inputs of every iteration and queues
 * its task in TaskList, then the ordinary pass in which GetSolveResults hands each iteration the
 * result of its own task (a failed task throws its own exception there).
 */
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;

namespace Grasshopper.Kernel
{
    public abstract class GH_TaskCapableComponent<T> : GH_Component
    {
        protected GH_TaskCapableComponent(string name, string nickname, string description, string category, string subCategory)
            : base(name, nickname, description, category, subCategory) { }

        public List<Task<T>> TaskList { get; } = new List<Task<T>>();
        public bool InPreSolve { get; private set; }
        public CancellationToken CancelToken => CancellationToken.None;

        protected override void BeforeSolveInstance()
        {
            TaskList.Clear();
            InPreSolve = true;
            var access = new GH_DataAccess(this);
            try
            {
                foreach (var iteration in access.Iterations())
                {
                    // A pass that fails before queuing its task leaves that failure in its place.
                    int queued = TaskList.Count;
                    try { SolveInstance(access); }
                    catch (System.Exception e) { if (TaskList.Count == queued) TaskList.Add(Task.FromException<T>(e)); }
                }
            }
            finally
            {
                InPreSolve = false;
            }
        }

        protected override void AfterSolveInstance() => TaskList.Clear();

        /// <summary>The result of this iteration's queued task; false when none was queued.</summary>
        public bool GetSolveResults(IGH_DataAccess DA, out T result)
        {
            if (DA.Iteration >= TaskList.Count)
            {
                result = default;
                return false;
            }
            result = TaskList[DA.Iteration].GetAwaiter().GetResult();
            return true;
        }
    }
}
