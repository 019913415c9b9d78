/*
 * Stand-in for ArchiToolkit.Grasshopper (a source-generator package whose generated helpers the
 * plug-in calls): Io<T>, the value read from an input with whether it was got, and
 * ActiveObjectHelper, which reads and writes a component's data through IGH_DataAccess. An enum
 * travels as the integer of its named value.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Types;

namespace ArchiToolkit.Grasshopper
{
    public struct Io<T>
    {
        public Io(bool hasGot, int index, T value)
        {
            HasGot = hasGot;
            Index = index;
            Value = value;
        }

        public bool HasGot { get; }
        public int Index { get; }
        public T Value { get; set; }
        public bool IsValid => HasGot && Value != null;
        public T Item => Value;

        public static implicit operator T(Io<T> io) => io.Value;
    }

    public static class ActiveObjectHelper
    {
        public static Io<T> GetDataItem<T>(this IGH_DataAccess DA, int index)
        {
            if (typeof(T).IsEnum)
            {
                int number = 0;
                bool got = DA.GetData(index, ref number);
                return new Io<T>(got, index, (T)Enum.ToObject(typeof(T), number));
            }
            T value = default;
            return new Io<T>(DA.GetData(index, ref value), index, value);
        }

        public static Io<List<T>> GetDataList<T>(this IGH_DataAccess DA, int index)
        {
            if (typeof(T).IsEnum)
            {
                var numbers = new List<int>();
                bool got = DA.GetDataList(index, numbers);
                return new Io<List<T>>(got, index, numbers.Select(n => (T)Enum.ToObject(typeof(T), n)).ToList());
            }
            var list = new List<T>();
            return new Io<List<T>>(DA.GetDataList(index, list), index, list);
        }

        public static Io<GH_Structure<T>> GetDataTree<T>(this IGH_DataAccess DA, int index) where T : IGH_Goo
        {
            bool got = DA.GetDataTree(index, out GH_Structure<T> tree);
            return new Io<GH_Structure<T>>(got, index, tree);
        }

        static object Plain(object value) => value is Enum e ? Convert.ToInt32(e) : value;

        public static void SetDataItem<T>(this IGH_DataAccess DA, int index, T value) => DA.SetData(index, Plain(value));

        public static void SetDataList<T>(this IGH_DataAccess DA, int index, IEnumerable<T> values) =>
            DA.SetDataList(index, values?.Select(v => Plain(v)).ToList());

        public static void SetDataTree<T>(this IGH_DataAccess DA, int index, GH_Structure<T> tree) where T : IGH_Goo => DA.SetDataTree(index, tree);
    }
}
