/*
 * The example host: Grasshopper's part for the NortaFen plug-in and no more. It loads every .gha
 * below a plug-in folder (running their GH_AssemblyPriority classes), reads a text definition,
 * solves its components in order and prints every output and runtime message.
 *
 * Definition lines (# starts a comment):
 *   id = Component            a component, by class name or by its Name
 *   id.input = value          a literal: number, true/false, text ("quoted" or bare), point x,y,z,
 *                             a list [a, b, ...], a tree {[a, b], [c]} (branches {0}, {1}),
 *                             new Full.Type.Name (an object made by its parameterless
 *                             constructor, as a script component would), json Full.Type.Name
 *                             {...} (an object read from JSON), or geometry:
 *                             polyline x,y,z; x,y,z; ... or planar <outline> | <hole> ...
 *   id.input = other.output   a wire from an earlier component's output
 * Inputs and outputs are named by Name, NickName or index.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Types;
using Rhino.Geometry;

public static class GhHost
{
    static readonly List<Assembly> plugins = new List<Assembly>();
    static readonly Dictionary<string, Type> components = new Dictionary<string, Type>(StringComparer.OrdinalIgnoreCase);

    public static int Main(string[] args)
    {
        if (args.Length < 1)
        {
            Console.Error.WriteLine("usage: GhHost <definition file> [plug-in folder]");
            return 2;
        }
        LoadPlugins(args.Length > 1 ? args[1] : Path.Combine("003_NortaFen", "bin", "Debug"));
        var solved = Solve(File.ReadAllText(args[0]));
        foreach (var line in Report(solved)) Console.WriteLine(line);
        return 0;
    }

    /// <summary>Loads the plug-ins below a folder as Grasshopper does: assembly info, priorities, components.</summary>
    public static void LoadPlugins(string folder)
    {
        folder = Path.GetFullPath(folder);
        // A plug-in's own libraries load from the folders of the plug-ins.
        AppDomain.CurrentDomain.AssemblyResolve += (s, e) => plugins.Select(p => Path.Combine(Path.GetDirectoryName(p.Location), new AssemblyName(e.Name).Name + ".dll"))
            .Where(File.Exists).Select(Assembly.LoadFrom).FirstOrDefault();
        if (!Folders.AssemblyFolders.Any(f => f.Folder == folder)) Folders.AssemblyFolders.Add(new GH_AssemblyFolderInfo(folder));
        foreach (var gha in Directory.GetFiles(folder, "*.gha", SearchOption.AllDirectories))
        {
            var assembly = Assembly.LoadFrom(gha);
            if (plugins.Contains(assembly)) continue;
            plugins.Add(assembly);
            var types = assembly.GetTypes().Where(t => !t.IsAbstract).ToList();
            foreach (var info in types.Where(t => typeof(GH_AssemblyInfo).IsAssignableFrom(t)))
                Console.Error.WriteLine($"loaded {((GH_AssemblyInfo)Activator.CreateInstance(info)).Name} from {gha}");
            foreach (var priority in types.Where(t => typeof(GH_AssemblyPriority).IsAssignableFrom(t)))
                ((GH_AssemblyPriority)Activator.CreateInstance(priority)).PriorityLoad();
            foreach (var type in types.Where(t => typeof(GH_Component).IsAssignableFrom(t) && t.GetConstructor(Type.EmptyTypes) != null))
            {
                components[type.Name] = type;
                components[type.FullName] = type;
                try { components[((GH_Component)Activator.CreateInstance(type)).Name] = type; }
                catch (Exception e) { Console.Error.WriteLine($"{type.Name} cannot be made: {e.InnerException?.Message ?? e.Message}"); }
            }
        }
    }

    /// <summary>Reads a definition and solves its components in order.</summary>
    public static List<KeyValuePair<string, GH_Component>> Solve(string definition)
    {
        var placed = new List<KeyValuePair<string, GH_Component>>();
        var document = new GH_Document();
        GH_Component Find(string id) => placed.FirstOrDefault(p => p.Key == id).Value;
        foreach (var raw in definition.Split('\n'))
        {
            var line = raw.Trim();
            if (line.Length == 0 || line.StartsWith("#")) continue;
            var m = Regex.Match(line, @"^(\w+)(?:\.([^=]+?))?\s*=\s*(.*)$");
            if (!m.Success) throw new FormatException("cannot read: " + line);
            string id = m.Groups[1].Value, input = m.Groups[2].Value, value = m.Groups[3].Value.Trim();
            if (input.Length == 0)
            {
                if (!components.TryGetValue(value, out var type)) throw new ArgumentException("no component " + value);
                placed.Add(new KeyValuePair<string, GH_Component>(id, (GH_Component)Activator.CreateInstance(type)));
                document.AddObject(placed[placed.Count - 1].Value);
                continue;
            }
            var component = Find(id) ?? throw new ArgumentException("no component " + id);
            var param = Param(component.Params.Input, input);
            var wire = Regex.Match(value, @"^(\w+)\.(\w+)$");
            if (wire.Success && Find(wire.Groups[1].Value) is GH_Component source)
                param.AddSource(Param(source.Params.Output, wire.Groups[2].Value));
            else if (value.StartsWith("{") && value.EndsWith("}"))
            {
                // A tree: one branch per list, on paths {0}, {1}, ...
                param.GetType().GetMethod("SetPersistentData").Invoke(param, new object[] { new object[0] });
                var data = (IGH_Structure)param.GetType().GetProperty("PersistentData").GetValue(param);
                var lists = Regex.Matches(value, @"\[[^\]]*\]").Cast<Match>().ToList();
                for (int i = 0; i < lists.Count; i++)
                    foreach (var item in Values(lists[i].Value)) data.AppendGoo(param.CastGoo(item), new GH_Path(i));
            }
            else
                param.GetType().GetMethod("SetPersistentData").Invoke(param, new object[] { Values(value).ToArray() });
        }
        foreach (var component in placed) component.Value.CollectAndSolve();
        return placed;
    }

    static IGH_Param Param(List<IGH_Param> list, string name) =>
        list.FirstOrDefault(p => p.Name == name) ?? list.FirstOrDefault(p => p.NickName == name)
        ?? (int.TryParse(name, out var i) && i < list.Count ? list[i] : throw new ArgumentException("no parameter " + name));

    static IEnumerable<object> Values(string text)
    {
        if (text.StartsWith("[") && text.EndsWith("]"))
            return Regex.Matches(text.Substring(1, text.Length - 2), @"""[^""]*""|\([^)]*\)|[^,\s][^,]*")
                .Cast<Match>().Select(m => Value(m.Value.Trim().Trim('(', ')')));
        return new[] { Value(text) };
    }

    static object Value(string text)
    {
        if (text.StartsWith("\"") && text.EndsWith("\"") && text.Length > 1) return text.Substring(1, text.Length - 2);
        if (bool.TryParse(text, out var b)) return b;
        if (double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, out var d)) return d;
        if (text.StartsWith("new ") || text.StartsWith("json "))
        {
            var words = text.Split(new[] { ' ' }, 3);
            var name = words[1].Trim();
            var type = plugins.Concat(plugins.SelectMany(p => p.GetReferencedAssemblies()).Select(Assembly.Load))
                .Select(a => a.GetType(name)).FirstOrDefault(t => t != null)
                ?? throw new ArgumentException("no type " + name);
            // "json Full.Type.Name {...}": an object read by Newtonsoft.Json (which the plug-in ships),
            // for objects that no component makes and a parameterless constructor leaves empty.
            if (words[0] == "json")
                return Type.GetType("Newtonsoft.Json.JsonConvert, Newtonsoft.Json", true).GetMethod("DeserializeObject", new[] { typeof(string), typeof(Type) })
                    .Invoke(null, new object[] { words[2], type });
            return Activator.CreateInstance(type);
        }
        // Geometry, as Grasshopper's own components make it: "polyline x,y,z; x,y,z; ..." a polyline
        // curve, "planar x,y,z; ... | x,y,z; ..." a planar Brep of the first outline, the others holes.
        if (text.StartsWith("polyline ")) return new PolylineCurve(Points(text.Substring(9)));
        if (text.StartsWith("planar "))
        {
            var loops = text.Substring(7).Split('|').Select(l => Points(l + ";" + l.Split(';')[0])).ToList();
            var brep = Brep.CreateTrimmedPlane(new Plane(loops[0][0], loops[0][1], loops[0][2]), new PolylineCurve(loops[0]));
            foreach (var hole in loops.Skip(1)) brep.Loops.AddPlanarFaceLoop(0, BrepLoopType.Inner, new[] { new PolylineCurve(hole) });
            return brep;
        }
        var point = new GH_Point();
        return Regex.IsMatch(text, @"^-?[\d.]+\s*,\s*-?[\d.]+\s*,\s*-?[\d.]+$") && point.CastFrom(text) ? (object)point : text;
    }

    static List<Point3d> Points(string text) =>
        text.Split(';').Select(p => p.Split(',').Select(x => double.Parse(x, CultureInfo.InvariantCulture)).ToArray()).Select(x => new Point3d(x[0], x[1], x[2])).ToList();

    /// <summary>Every output (by path) and every runtime message of the solved components.</summary>
    public static IEnumerable<string> Report(List<KeyValuePair<string, GH_Component>> solved)
    {
        foreach (var pair in solved)
        {
            var c = pair.Value;
            yield return $"{pair.Key}: {c.GetType().Name} \"{c.Name}\"";
            foreach (var level in new[] { GH_RuntimeMessageLevel.Error, GH_RuntimeMessageLevel.Warning, GH_RuntimeMessageLevel.Remark })
                foreach (var message in c.RuntimeMessages(level)) yield return $"  {level}: {message}";
            foreach (var output in c.Params.Output)
                foreach (var path in output.VolatileData.Paths)
                    yield return $"  {output.Name} {path}: " + string.Join("; ", output.VolatileData.get_Branch(path).Cast<IGH_Goo>().Select(Show));
        }
    }

    /// <summary>A number, text or geometry as itself; any other object with its public properties.</summary>
    public static string Show(object value)
    {
        if (value is IGH_Goo goo) value = goo.ScriptVariable();
        if (value == null) return "<null>";
        if (value is string s) return s;
        if (value is bool b) return b.ToString();
        if (value is IFormattable f && !(value is Enum)) return f.ToString(null, CultureInfo.InvariantCulture);
        var type = value.GetType();
        if (value is Enum || type.Namespace?.StartsWith("Rhino") == true) return value.ToString();
        if (value is IEnumerable list) return "[" + string.Join(", ", list.Cast<object>().Select(Show)) + "]";
        var props = type.GetProperties(BindingFlags.Public | BindingFlags.Instance).Where(p => p.GetIndexParameters().Length == 0)
            .Select(p => $"{p.Name} = {ShowProperty(p, value)}");
        return $"{type.Name} {{ {string.Join(", ", props)} }}";
    }

    static string ShowProperty(PropertyInfo p, object owner)
    {
        var v = p.GetValue(owner);
        if (v == null || v is string || v is IEnumerable || v is IFormattable || v.GetType().Namespace?.StartsWith("Rhino") == true) return Show(v);
        return v.GetType().GetMethod("ToString", Type.EmptyTypes).DeclaringType == typeof(object) ? v.GetType().Name : v.ToString();
    }
}
