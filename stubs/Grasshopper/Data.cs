// Stand-in for Grasshopper's data trees (Grasshopper.Kernel.Data): paths and structures of goo
// items, one list of items per path, kept in the order the paths were first used.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Grasshopper.Kernel.Types;

namespace Grasshopper.Kernel.Data
{
    public partial class GH_Path : IComparable<GH_Path>
    {
        public int[] Indices { get; }

        public GH_Path(params int[] indices) => Indices = indices.Length == 0 ? new[] { 0 } : (int[])indices.Clone();
        public GH_Path(int index) : this(new[] { index }) { }
        public GH_Path(GH_Path other) : this(other.Indices) { }

        public int Length => Indices.Length;
        public int this[int index] => Indices[index];
        public GH_Path AppendElement(int index) => new GH_Path(Indices.Concat(new[] { index }).ToArray());

        public override string ToString() => "{" + string.Join(";", Indices) + "}";
        public override bool Equals(object obj) => obj is GH_Path p && p.Indices.SequenceEqual(Indices);
        public override int GetHashCode() => Indices.Aggregate(17, (h, i) => h * 31 + i);

        public int CompareTo(GH_Path other)
        {
            for (int i = 0; i < Math.Min(Length, other.Length); i++)
                if (Indices[i] != other.Indices[i]) return Indices[i].CompareTo(other.Indices[i]);
            return Length.CompareTo(other.Length);
        }
    }

    public interface IGH_Structure
    {
        IList<GH_Path> Paths { get; }
        int PathCount { get; }
        int DataCount { get; }
        IList get_Branch(GH_Path path);
        IEnumerable<IGH_Goo> AllGoo { get; }
        void AppendGoo(IGH_Goo goo, GH_Path path);
        void EnsurePath(GH_Path path);
    }

    public partial class GH_Structure<T> : IGH_Structure, IEnumerable<T> where T : IGH_Goo
    {
        /// <summary>
        /// In this stub, Paths keep the order in which each path was first used; Grasshopper's
        /// GH_Structure keeps its paths sorted, so code that reads branches by index can get a
        /// different order there.
        /// </summary>
        readonly List<GH_Path> paths = new List<GH_Path>();
        readonly Dictionary<GH_Path, List<T>> branches = new Dictionary<GH_Path, List<T>>();

        public GH_Structure() { }

        public IList<GH_Path> Paths => paths;
        public IList<List<T>> Branches => paths.Select(p => branches[p]).ToList();
        public int PathCount => paths.Count;
        public int DataCount => branches.Values.Sum(b => b.Count);
        public bool IsEmpty => DataCount == 0;

        public List<T> EnsureBranch(GH_Path path)
        {
            if (!branches.TryGetValue(path, out var branch))
            {
                branches[path] = branch = new List<T>();
                paths.Add(path);
            }
            return branch;
        }

        public void EnsurePath(GH_Path path) => EnsureBranch(path);
        public void Append(T data, GH_Path path) => EnsureBranch(path).Add(data);
        public void Append(T data) => Append(data, new GH_Path(0));
        public void AppendRange(IEnumerable<T> data, GH_Path path) => EnsureBranch(path).AddRange(data);
        public List<T> get_Branch(GH_Path path) => branches.TryGetValue(path, out var b) ? b : null;
        IList IGH_Structure.get_Branch(GH_Path path) => get_Branch(path);
        public List<T> this[GH_Path path] => get_Branch(path);
        public IEnumerable<T> AllData(bool skipNulls) => paths.SelectMany(p => branches[p]).Where(x => !skipNulls || x != null);
        public List<T> FlattenData() => AllData(false).ToList();
        IEnumerable<IGH_Goo> IGH_Structure.AllGoo => AllData(false).Cast<IGH_Goo>();
        void IGH_Structure.AppendGoo(IGH_Goo goo, GH_Path path) => Append((T)goo, path);

        public void Clear()
        {
            paths.Clear();
            branches.Clear();
        }

        public IEnumerator<T> GetEnumerator() => AllData(false).GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();

        public override string ToString() => $"tree ({PathCount} branches, {DataCount} items)";
    }
}
