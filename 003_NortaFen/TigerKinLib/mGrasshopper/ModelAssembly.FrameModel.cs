using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using TigerKinLib.Geometry;
using TigerKinLib.StructureEntities;
using TigerKinLib.TgkEntity.Define.Material;
using TigerKinLib.TgkEntity.Define.Support;

namespace TigerKinLib.mGrasshopper
{
    /// <summary>The model's elements and supports, and readers of models saved as text by
    /// SAP2000 (.s2k) and MIDAS Gen (.mgt, .gdt).</summary>
    public partial class tgkModelAssembly
    {
        public List<tgkFrameObject> Frames { get; set; } = new List<tgkFrameObject>();
        public List<tgkAreaObject> Areas { get; set; } = new List<tgkAreaObject>();
        public List<tgkPointRestraint> Supports { get; set; } = new List<tgkPointRestraint>();

        /// <summary>The model's points (frame ends, then area corners), each once (within 1e-6), in
        /// the order first met.</summary>
        public List<TPoint3d> GetUniquePoint()
        {
            var points = new List<TPoint3d>();
            var all = Frames.SelectMany(f => new[] { f.StartPoint, f.EndPoint }).Concat(Areas.SelectMany(a => a.TMesh.Vertices));
            foreach (var p in all)
                if (!points.Any(q => Math.Abs(q.X - p.X) < 1e-6 && Math.Abs(q.Y - p.Y) < 1e-6 && Math.Abs(q.Z - p.Z) < 1e-6))
                    points.Add(p);
            return points;
        }

        /// <summary>A new model holding the same elements, supports and analyses in lists of its
        /// own, so that removing from the copy leaves the model as it was (null for null).</summary>
        public static tgkModelAssembly ShallowCopy(tgkModelAssembly model)
        {
            if (model == null) return null;
            var copy = new tgkModelAssembly
            {
                Frames = model.Frames?.ToList(),
                Areas = model.Areas?.ToList(),
                Supports = model.Supports?.ToList(),
            };
            copy.TSolvers.AddRange(model.TSolvers);
            return copy;
        }

        /// <summary>
        /// Reads a SAP2000 text model (.s2k): tables "TABLE:  "NAME"" of records Field=Value (a line
        /// ending in " _" goes on in the next). Joints, frames, areas, joint restraints, frame
        /// sections (rectangles: t3 deep, t2 wide), their assignments and the frames' local-axis
        /// angles are taken; element numbers are their labels where these are numbers.
        /// </summary>
        public static tgkModelAssembly ParseModelFromS2k(string s2kFile)
        {
            var tables = new Dictionary<string, List<Dictionary<string, string>>>();
            List<Dictionary<string, string>> table = null;
            string pending = "";
            foreach (var raw in File.ReadAllLines(s2kFile))
            {
                var line = pending + raw.Trim();
                pending = "";
                if (line.EndsWith(" _")) { pending = line.Substring(0, line.Length - 1); continue; }
                if (line.StartsWith("TABLE:"))
                {
                    var name = line.Substring(6).Trim().Trim('"');
                    if (!tables.TryGetValue(name, out table)) tables[name] = table = new List<Dictionary<string, string>>();
                }
                else if (line.StartsWith("END TABLE DATA")) break;
                else if (table != null && line.Contains("="))
                    table.Add(Regex.Matches(line, @"(\S+?)=(""[^""]*""|\S+)").Cast<Match>()
                        .ToDictionary(m => m.Groups[1].Value, m => m.Groups[2].Value.Trim('"'), StringComparer.OrdinalIgnoreCase));
            }
            List<Dictionary<string, string>> Table(string name) => tables.TryGetValue(name, out var t) ? t : new List<Dictionary<string, string>>();
            double Number(Dictionary<string, string> r, string key) => double.Parse(r[key], CultureInfo.InvariantCulture);

            var joints = new Dictionary<string, TPoint3d>();
            foreach (var r in Table("JOINT COORDINATES"))
                joints[r["Joint"]] = r.ContainsKey("GlobalX")
                    ? new TPoint3d(Number(r, "GlobalX"), Number(r, "GlobalY"), Number(r, "GlobalZ"))
                    : new TPoint3d(Number(r, "XorR"), Number(r, "Y"), Number(r, "Z"));
            var sections = new Dictionary<string, tgkFrameSectionBase>();
            foreach (var r in Table("FRAME SECTION PROPERTIES 01 - GENERAL"))
                if (r.TryGetValue("Shape", out var shape) && shape == "Rectangular")
                    sections[r["SectionName"]] = new tgkFrameSection_Rectangle(r["SectionName"], Number(r, "t2"), Number(r, "t3"), new tgkMaterial { Label = r.TryGetValue("Material", out var m) ? m : null });
            var assigned = Table("FRAME SECTION ASSIGNMENTS").ToDictionary(r => r["Frame"], r => r.TryGetValue("AnalSect", out var s) ? s : null);
            var angles = Table("FRAME LOCAL AXES ASSIGNMENTS 1 - TYPICAL").ToDictionary(r => r["Frame"], r => Number(r, "Angle"));

            var model = new tgkModelAssembly();
            foreach (var r in Table("CONNECTIVITY - FRAME"))
            {
                var label = r["Frame"];
                var frame = new tgkFrameObject(new TCurve(joints[r["JointI"]], joints[r["JointJ"]]),
                    assigned.TryGetValue(label, out var sec) && sec != null && sections.TryGetValue(sec, out var section) ? section : null)
                {
                    Label = label,
                    Tag = TagOf(label, model.Frames.Count + 1),
                    Rotate = angles.TryGetValue(label, out var angle) ? angle : 0,
                };
                model.Frames.Add(frame);
            }
            foreach (var r in Table("CONNECTIVITY - AREA"))
            {
                int n = int.Parse(r["NumJoints"], CultureInfo.InvariantCulture);
                var corners = Enumerable.Range(1, n).Select(i => joints[r["Joint" + i]]).ToList();
                model.Areas.Add(new tgkAreaObject(new TMesh(corners)) { Label = r["Area"], Tag = TagOf(r["Area"], model.Areas.Count + 1) });
            }
            foreach (var r in Table("JOINT RESTRAINT ASSIGNMENTS"))
                model.Supports.Add(new tgkPointRestraint(joints[r["Joint"]], new[] { "U1", "U2", "U3", "R1", "R2", "R3" }
                    .Select(k => r.TryGetValue(k, out var v) && v.Equals("Yes", StringComparison.OrdinalIgnoreCase)).ToArray())
                    { Tag = TagOf(r["Joint"], model.Supports.Count + 1) });
            return model;
        }

        /// <summary>
        /// Reads a MIDAS Gen text model (.mgt): blocks opened by *KEYWORD lines, records of comma
        /// separated fields, ";" starting a comment. *NODE (iNO, X, Y, Z), *ELEMENT (BEAM and TRUSS
        /// become frames with their angle; PLATE, WALL and PLANE with three or four nodes become
        /// areas), *SECTION (solid rectangles SB: H, B), *CONSTRAINT (node list such as "1 3to9by2",
        /// flags Dx Dy Dz Rx Ry Rz as 1/0).
        /// </summary>
        public static tgkModelAssembly ParseModelFromMgt(string mgtFile)
        {
            var nodes = new Dictionary<int, TPoint3d>();
            var sections = new Dictionary<int, tgkFrameSectionBase>();
            var elements = new List<string[]>();
            var constraints = new List<string[]>();
            string block = "";
            foreach (var raw in File.ReadAllLines(mgtFile))
            {
                var line = raw.Split(';')[0].Trim();
                if (line.Length == 0) continue;
                if (line.StartsWith("*")) { block = line.Split(' ', '\t')[0].ToUpperInvariant(); continue; }
                var f = line.Split(',').Select(x => x.Trim()).ToArray();
                switch (block)
                {
                    case "*NODE":
                        nodes[int.Parse(f[0])] = new TPoint3d(Double(f[1]), Double(f[2]), Double(f[3]));
                        break;
                    case "*ELEMENT":
                        elements.Add(f);
                        break;
                    case "*CONSTRAINT":
                        constraints.Add(f);
                        break;
                    case "*SECTION":
                        int s = Array.FindIndex(f, 8, x => x == "SB");
                        if (s > 0) sections[int.Parse(f[0])] = new tgkFrameSection_Rectangle(f[2], Double(f[s + 3]), Double(f[s + 2]), null);
                        break;
                }
            }
            var model = new tgkModelAssembly();
            foreach (var f in elements)
            {
                var type = f[1].ToUpperInvariant();
                int tag = int.Parse(f[0]);
                if (type == "BEAM" || type == "TRUSS")
                    model.Frames.Add(new tgkFrameObject(new TCurve(nodes[int.Parse(f[4])], nodes[int.Parse(f[5])]), sections.TryGetValue(int.Parse(f[3]), out var section) ? section : null)
                    {
                        Label = f[0],
                        Tag = tag,
                        MidasType = type == "BEAM" ? tgkFrameObject_Base.mMidasType.BEAM : tgkFrameObject_Base.mMidasType.TRUSS,
                        Rotate = f.Length > 6 ? Double(f[6]) : 0,
                    });
                else if (type == "PLATE" || type == "WALL" || type == "PLANE")
                {
                    var corners = f.Skip(4).Take(4).Select(int.Parse).TakeWhile(n => n > 0).Select(n => nodes[n]).ToList();
                    model.Areas.Add(new tgkAreaObject(new TMesh(corners)) { Label = f[0], Tag = tag });
                }
            }
            foreach (var f in constraints)
                foreach (var n in NodeList(f[0]))
                    model.Supports.Add(new tgkPointRestraint(nodes[n], f[1].PadRight(6, '0').Take(6).Select(c => c == '1').ToArray()) { Tag = n });
            return model;
        }

        /// <summary>Reads a MIDAS Gen data text model (.gdt), which is written in the same keyword
        /// blocks as .mgt.</summary>
        public static tgkModelAssembly ParseFromGdt(string gdtFile) => ParseModelFromMgt(gdtFile);

        static double Double(string text) => double.Parse(text, CultureInfo.InvariantCulture);

        /// <summary>A label's number, or the given number for a label that is not one.</summary>
        static int TagOf(string label, int otherwise) => int.TryParse(label, out var n) ? n : otherwise;

        /// <summary>The nodes of a MIDAS node list: numbers and ranges "atob" or "atobbyc", space separated.</summary>
        static IEnumerable<int> NodeList(string list)
        {
            foreach (var item in list.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))
            {
                var m = Regex.Match(item, @"^(\d+)to(\d+)(?:by(\d+))?$", RegexOptions.IgnoreCase);
                if (!m.Success) { yield return int.Parse(item); continue; }
                int step = m.Groups[3].Success ? int.Parse(m.Groups[3].Value) : 1;
                for (int n = int.Parse(m.Groups[1].Value); n <= int.Parse(m.Groups[2].Value); n += step) yield return n;
            }
        }
    }
}
