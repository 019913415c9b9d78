/*
 * Stand-in for the SAP2000 and ETABS programs (SAP2000v1 / ETABSv1 API), which cannot run here.
 * This file is the one in-memory model behind both APIs: a set of named tables (objects, properties,
 * load cases, functions, stories, result tables, database tables), each with named fields and rows
 * of text. File.OpenFile and File.Save read and write it as a plain text file:
 *
 *   [Table name]
 *   Field1<TAB>Field2<TAB>...
 *   value<TAB>value<TAB>...
 *   (a blank line ends the table)
 *
 * There is no analysis engine: results are the rows that the model file holds.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;

namespace CSI
{
    /// <summary>One table of the model: named fields (case-insensitive) and rows of text.</summary>
    public sealed class Table
    {
        public readonly List<string> Fields = new List<string>();
        public readonly List<List<string>> Rows = new List<List<string>>();

        public int Field(string name) => Fields.FindIndex(f => string.Equals(f, name, StringComparison.OrdinalIgnoreCase));

        public string Get(List<string> row, string field)
        {
            int i = Field(field);
            return i < 0 || i >= row.Count ? "" : row[i];
        }

        public double Num(List<string> row, string field) => Model.Num(Get(row, field));

        public void Set(List<string> row, string field, object value)
        {
            int i = Field(field);
            if (i < 0) { Fields.Add(field); i = Fields.Count - 1; }
            while (row.Count <= i) row.Add("");
            row[i] = value is double d ? Model.Text(d) : Convert.ToString(value, CultureInfo.InvariantCulture);
        }

        public List<string> Find(string field, string value) =>
            Rows.FirstOrDefault(r => string.Equals(Get(r, field), value, StringComparison.OrdinalIgnoreCase));

        public List<string> FindOrAdd(string field, string value)
        {
            var row = Find(field, value);
            if (row == null) { row = new List<string>(); Rows.Add(row); Set(row, field, value); }
            return row;
        }

        public string[] Texts(IEnumerable<List<string>> rows, string field) => rows.Select(r => Get(r, field)).ToArray();
        public double[] Nums(IEnumerable<List<string>> rows, string field) => rows.Select(r => Num(r, field)).ToArray();
        public int[] Ints(IEnumerable<List<string>> rows, string field) => rows.Select(r => (int)Num(r, field)).ToArray();
        public bool[] Bools(IEnumerable<List<string>> rows, string field) => rows.Select(r => Model.Bool(Get(r, field))).ToArray();
        /// <summary>The values of fields Prefix1..PrefixN of one row (a per-degree-of-freedom array).</summary>
        public double[] Series(List<string> row, string prefix, int n) =>
            Enumerable.Range(1, n).Select(k => row == null ? 0 : Num(row, prefix + k)).ToArray();
    }

    /// <summary>The model held by one running program.</summary>
    public sealed class Model
    {
        readonly Dictionary<string, Table> tables = new Dictionary<string, Table>(StringComparer.OrdinalIgnoreCase);
        readonly List<string> order = new List<string>();

        /// <summary>Load cases selected for output (Results.Setup).</summary>
        public readonly HashSet<string> SelectedCases = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        public int Units;
        public readonly Dictionary<string, string> Preferences = new Dictionary<string, string>();

        /// <summary>The table of that name, made empty if the model has none.</summary>
        public Table this[string name]
        {
            get
            {
                if (!tables.TryGetValue(name, out var t)) { t = new Table(); tables[name] = t; order.Add(name); }
                return t;
            }
        }

        public bool Has(string name) => tables.ContainsKey(name);

        /// <summary>Rows of a result table for the cases selected for output, optionally only those
        /// whose <paramref name="objField"/> is <paramref name="name"/>.</summary>
        public List<List<string>> Results(string table, string objField, string name)
        {
            var t = this[table];
            return t.Rows.Where(r => SelectedCases.Contains(t.Get(r, "LoadCase"))
                                     && (objField == null || string.Equals(t.Get(r, objField), name, StringComparison.OrdinalIgnoreCase)))
                         .ToList();
        }

        public bool CaseExists(string name) => this["Load Cases"].Find("Name", name) != null;

        public int Open(string path)
        {
            if (!File.Exists(path)) return 1;
            tables.Clear(); order.Clear(); SelectedCases.Clear();
            Table t = null; bool header = false;
            foreach (var line in File.ReadAllLines(path))
            {
                if (line.StartsWith("[") && line.TrimEnd().EndsWith("]"))
                {
                    t = this[line.Trim().Substring(1, line.Trim().Length - 2)]; header = true;
                }
                else if (line.Trim().Length == 0) t = null;
                else if (t != null && header) { t.Fields.AddRange(line.Split('\t').Select(f => f.Trim())); header = false; }
                else if (t != null) t.Rows.Add(line.Split('\t').Select(f => f.Trim()).ToList());
            }
            return 0;
        }

        public int Save(string path)
        {
            using (var w = new StreamWriter(path))
            {
                foreach (var name in order)
                {
                    var t = tables[name];
                    w.WriteLine("[" + name + "]");
                    w.WriteLine(string.Join("\t", t.Fields));
                    foreach (var r in t.Rows) w.WriteLine(string.Join("\t", r));
                    w.WriteLine();
                }
            }
            return 0;
        }

        public static double Num(string s) =>
            double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, out var v) ? v : 0;

        public static string Text(double v) => v.ToString("R", CultureInfo.InvariantCulture);

        public static bool Bool(string s) => s.Equals("true", StringComparison.OrdinalIgnoreCase) || Num(s) != 0;

        /// <summary>Renames the row keyed <paramref name="name"/> in a table and the references to it in
        /// another table's field, as renaming a property in the program does.</summary>
        public int Rename(string table, string name, string newName, string refTable = null, string refField = null)
        {
            var t = this[table];
            var row = t.Find("Name", name);
            if (row == null || t.Find("Name", newName) != null) return 1;
            t.Set(row, "Name", newName);
            if (refTable != null)
            {
                var rt = this[refTable];
                foreach (var r in rt.Rows.Where(r => string.Equals(rt.Get(r, refField), name, StringComparison.OrdinalIgnoreCase)))
                    rt.Set(r, refField, newName);
            }
            return 0;
        }

        public int Duplicate(string table, string name, string newName)
        {
            var t = this[table];
            var row = t.Find("Name", name);
            if (row == null || t.Find("Name", newName) != null) return 1;
            var copy = new List<string>(row);
            t.Rows.Add(copy);
            t.Set(copy, "Name", newName);
            return 0;
        }
    }

    /// <summary>Base of the API objects: the model they work on and the lookups they share.</summary>
    public abstract class Part
    {
        internal readonly Model M;
        internal Part(Model m) { M = m; }

        internal static int Ends(Model m, string table, string name, ref string point1, ref string point2)
        {
            var t = m[table];
            var row = t.Find("Name", name);
            if (row == null) return 1;
            point1 = t.Get(row, "Point1"); point2 = t.Get(row, "Point2");
            return 0;
        }

        internal static int Names(Table t, ref int number, ref string[] names)
        {
            names = t.Texts(t.Rows, "Name");
            number = names.Length;
            return 0;
        }

        internal static int Get(Table t, string name, string field, ref string value)
        {
            var row = t.Find("Name", name);
            if (row == null) return 1;
            value = t.Get(row, field);
            return 0;
        }

        internal static int Set(Table t, string name, string field, object value)
        {
            var row = t.Find("Name", name);
            if (row == null) return 1;
            t.Set(row, field, value);
            return 0;
        }

        internal bool Exists(string table, string name) => M[table].Find("Name", name) != null;

        /// <summary>The first free number from the table's row count on, as the program names new objects.</summary>
        internal static string NewName(Table t)
        {
            int i = t.Rows.Count + 1;
            while (t.Find("Name", i.ToString()) != null) i++;
            return i.ToString();
        }

        /// <summary>Sets fields of the named row, adding the row when it is new.</summary>
        internal int Fields(string table, string name, params (string field, object value)[] values)
        {
            var t = M[table];
            var row = t.FindOrAdd("Name", name);
            foreach (var (field, value) in values) t.Set(row, field, value is bool b ? (b ? "True" : "False") : value);
            return 0;
        }
    }

    /// <summary>The selection of load cases for output, shared by both programs' Results.Setup.</summary>
    internal static class Select
    {
        internal static int DeselectAll(Model m) { m.SelectedCases.Clear(); return 0; }

        /// <summary>Selects a combination (table Combinations) for output.</summary>
        internal static int Combo(Model m, string name, bool selected)
        {
            if (m["Combinations"].Find("Name", name) == null) return 1;
            if (selected) m.SelectedCases.Add(name); else m.SelectedCases.Remove(name);
            return 0;
        }

        internal static int Case(Model m, string name, bool selected)
        {
            if (!m.CaseExists(name)) return 1;
            if (selected) m.SelectedCases.Add(name); else m.SelectedCases.Remove(name);
            return 0;
        }

        /// <summary>The selected cases in the order of the model's load cases.</summary>
        internal static string[] Selected(Model m)
        {
            var t = m["Load Cases"];
            return t.Texts(t.Rows, "Name").Where(m.SelectedCases.Contains).ToArray();
        }
    }
}
