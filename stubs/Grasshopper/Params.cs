// Stand-in for Grasshopper's parameters (Grasshopper.Kernel.Parameters): each holds persistent
// data (values set on it), takes the data of the outputs wired into it, maps it (flatten, graft)
// and casts every item to its own goo type.
using System;
using System.Collections.Generic;
using System.Linq;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Types;

namespace Grasshopper.Kernel
{
    /// <summary>
    /// Parameters keep persistent data and volatile data, and CollectData fills the volatile data.
    /// With no sources wired in, it copies the persistent branches. Otherwise it casts each item of
    /// every source's volatile data, path by path, and drops any item that CastGoo cannot convert
    /// (a conversion error is posted for it). It then rebuilds every branch by DataMapping: Flatten
    /// puts all items into {0}, Graft gives item i its own path (the old path with i appended), and
    /// None keeps an empty branch.
    /// </summary>
    public interface IGH_Param : IGH_ActiveObject
    {
        string Name { get; set; }
        string NickName { get; set; }
        string Description { get; set; }
        GH_ParamAccess Access { get; set; }
        bool Optional { get; set; }
        GH_DataMapping DataMapping { get; set; }
        IGH_Structure VolatileData { get; }
        IList<IGH_Param> Sources { get; }
        IGH_Component Owner { get; set; }
        void AddSource(IGH_Param source);
        void CollectData();
        void ClearData();
        IGH_Goo CastGoo(object data);
    }
}

namespace Grasshopper.Kernel.Parameters
{
    public abstract partial class GH_Param<T> : GH_ActiveObject, IGH_Param where T : class, IGH_Goo
    {
        readonly GH_Structure<T> volatileData = new GH_Structure<T>();

        public override Guid ComponentGuid => GetType().GUID;
        public GH_ParamAccess Access { get; set; }
        public bool Optional { get; set; }
        public GH_DataMapping DataMapping { get; set; }
        public GH_Structure<T> PersistentData { get; } = new GH_Structure<T>();
        public IGH_Structure VolatileData => volatileData;
        public IList<IGH_Param> Sources { get; } = new List<IGH_Param>();
        public IGH_Component Owner { get; set; }
        public Type Type => typeof(T);

        public void AddSource(IGH_Param source) => Sources.Add(source);

        public void SetPersistentData(params object[] values)
        {
            PersistentData.Clear();
            foreach (var value in values)
                if (CastGoo(value) is T goo) PersistentData.Append(goo, new GH_Path(0));
        }

        public void ClearData() => volatileData.Clear();

        /// <summary>Casts any value (or goo) to this parameter's goo; null when it cannot.</summary>
        public virtual IGH_Goo CastGoo(object data)
        {
            if (data == null) return null;
            if (data is T same) return same;
            var goo = (T)Activator.CreateInstance(typeof(T));
            if (goo.CastFrom(data)) return goo;
            AddRuntimeMessage(GH_RuntimeMessageLevel.Error, $"Data conversion failed from {(data as IGH_Goo)?.TypeName ?? data.GetType().Name} to {goo.TypeName}");
            return null;
        }

        public void CollectData()
        {
            volatileData.Clear();
            var collected = new GH_Structure<T>();
            if (Sources.Count == 0)
                foreach (var path in PersistentData.Paths) collected.AppendRange(PersistentData.get_Branch(path), path);
            else
                foreach (var source in Sources)
                    foreach (var path in source.VolatileData.Paths)
                    {
                        var branch = collected.EnsureBranch(path);
                        foreach (var item in source.VolatileData.get_Branch(path))
                            if (CastGoo(item) is T goo) branch.Add(goo);
                    }
            foreach (var path in collected.Paths)
            {
                var items = collected.get_Branch(path);
                for (int i = 0; i < items.Count; i++)
                    volatileData.Append(items[i], DataMapping == GH_DataMapping.Flatten ? new GH_Path(0) : DataMapping == GH_DataMapping.Graft ? path.AppendElement(i) : path);
                if (items.Count == 0 && DataMapping == GH_DataMapping.None) volatileData.EnsurePath(path);
            }
        }
    }

    public class Param_Number : GH_PersistentParam<GH_Number> { }

    /// <summary>
    /// This class derives from GH_Param directly, whereas Grasshopper's Param_Integer derives from
    /// GH_PersistentParam.
    /// </summary>
    public class Param_Integer : GH_Param<GH_Integer>
    {
        /// <summary>The named values offered to the user; the wire carries the integer.</summary>
        public Dictionary<string, int> NamedValues { get; } = new Dictionary<string, int>();

        public void AddNamedValue(string name, int value) => NamedValues[name] = value;

        public override IGH_Goo CastGoo(object data)
        {
            var text = (data as GH_String)?.Value ?? data as string;
            return text != null && NamedValues.TryGetValue(text, out var value) ? new GH_Integer(value) : base.CastGoo(data);
        }
    }

    public class Param_String : GH_Param<GH_String> { }

    public class Param_Boolean : GH_Param<GH_Boolean> { }

    public class Param_Point : GH_Param<GH_Point> { }

    public class Param_Vector : GH_Param<GH_Vector> { }

    public class Param_Plane : GH_Param<GH_Plane> { }

    public class Param_Transform : GH_Param<GH_Transform> { }

    public class Param_Mesh : GH_Param<GH_Mesh> { }

    public class Param_Brep : GH_Param<GH_Brep> { }

    public class Param_Curve : GH_Param<GH_Curve> { }

    /// <summary>Takes any data: goo passes as it is, other values are wrapped in their goo.</summary>
    public class Param_GenericObject : GH_Param<IGH_Goo>
    {
        public override IGH_Goo CastGoo(object data) => GH_Convert.ToGoo(data);
    }
}
