using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;

namespace TigerKinLib.OPENSEES.OUTPUT
{
    /// <summary>The names of the XML recorder files that an OpenSees run writes into its result folder.</summary>
    public static class tgkOSRecorder
    {
        public const string filename_NodeDisp_xml = "NodeDisp.xml";
        public const string filename_NodeVel_xml = "NodeVel.xml";
        public const string filename_NodeAccel_xml = "NodeAccel.xml";
        public const string filename_ElemForce_xml = "ElemForce.xml";
        public const string filename_ShellStress_xml = "ShellStress.xml";
        /// <summary>Base name of the section-force files, one per section index: base name, index, ".xml".</summary>
        public const string filename_ElemForceWithoutHZ = "ElemForceWithoutHZ";
    }

    /// <summary>
    /// Reads an OpenSees XML recorder file (recorder Node/Element -xml ... -time): a header with
    /// one NodeOutput or ElementOutput per node or element, each listing its ResponseType names,
    /// then a Data block of lines "time v1 v2 ...", the values in header order. All load cases of
    /// a run are recorded one after another in the same file: load case i takes the next sum of
    /// its analysis step counts lines.
    /// </summary>
    public static class tgkOSXmlRecorder
    {
        /// <summary>Per load case (by position), its time steps in order, each with one record per node or element.</summary>
        public static Dictionary<int, List<KeyValuePair<double, List<List<double>>>>> Parse(string xmlPath, IList<int>[] stepNums, string outputName, out List<XElement> headers)
        {
            var doc = XDocument.Load(xmlPath);
            headers = doc.Root.Elements().Where(e => e.Name.LocalName == outputName).ToList();
            var counts = headers.Select(h => h.Descendants().Count(d => d.Name.LocalName == "ResponseType")).ToList();
            var data = doc.Root.Elements().First(e => e.Name.LocalName == "Data").Value;
            var lines = data.Split(new[] { '\n', '\r' }, StringSplitOptions.RemoveEmptyEntries)
                .Select(l => l.Split((char[])null, StringSplitOptions.RemoveEmptyEntries).Select(v => double.Parse(v, CultureInfo.InvariantCulture)).ToList())
                .Where(l => l.Count > 0).ToList();
            var result = new Dictionary<int, List<KeyValuePair<double, List<List<double>>>>>();
            int line = 0;
            for (int i = 0; i < stepNums.Length; i++)
            {
                var steps = new List<KeyValuePair<double, List<List<double>>>>();
                int count = stepNums[i]?.Sum() ?? 0;
                for (int s = 0; s < count && line < lines.Count; s++, line++)
                {
                    var values = lines[line];
                    var records = new List<List<double>>();
                    int at = 1;
                    foreach (var n in counts)
                    {
                        records.Add(values.Skip(at).Take(n).ToList());
                        at += n;
                    }
                    steps.Add(new KeyValuePair<double, List<List<double>>>(values[0], records));
                }
                result[i] = steps;
            }
            return result;
        }
    }

    /// <summary>Node results (recorder Node ... disp/vel/accel).</summary>
    public class tgk_OSOut_Node
    {
        public enum nodeResultType { disp, vel, accel }

        /// <summary>Per load case, its time steps, each with one record per node (the node's dof values).</summary>
        public static Dictionary<int, List<KeyValuePair<double, List<List<double>>>>> ParseNodeResult(string xmlPath, IList<int>[] stepNums) =>
            tgkOSXmlRecorder.Parse(xmlPath, stepNums, "NodeOutput", out _);
    }

    /// <summary>Frame element end forces (recorder Element ... localForce): per element N, Vy, Vz, T, My, Mz at end 1, then at end 2.</summary>
    public class tgk_OSOut_Frame
    {
        public static Dictionary<int, List<KeyValuePair<double, List<List<double>>>>> ParseResult(string xmlPath, IList<int>[] stepNums) =>
            tgkOSXmlRecorder.Parse(xmlPath, stepNums, "ElementOutput", out _);
    }

    /// <summary>Shell stresses (recorder Element ... stresses): per element, eight values
    /// (p11, p22, p12, m11, m22, m12, q1, q2) at each Gauss point.</summary>
    public class tgk_OSOut_ElementArea
    {
        /// <summary>One shell element of the file: its tag, its nodes and the names of its values.</summary>
        public class L_MQ2
        {
            public int EleTag { get; set; }
            public List<int> Nodes { get; set; }
            public List<string> ResponseTypes { get; set; }
        }

        public static Dictionary<int, List<KeyValuePair<double, List<List<double>>>>> ParseResult(string xmlPath, IList<int>[] stepNums, out L_MQ2[] elements)
        {
            var result = tgkOSXmlRecorder.Parse(xmlPath, stepNums, "ElementOutput", out var headers);
            elements = headers.Select(h => new L_MQ2
            {
                EleTag = (int?)h.Attribute("eleTag") ?? 0,
                Nodes = h.Attributes().Where(a => a.Name.LocalName.StartsWith("node")).Select(a => (int)a).ToList(),
                ResponseTypes = h.Descendants().Where(d => d.Name.LocalName == "ResponseType").Select(d => d.Value.Trim()).ToList(),
            }).ToArray();
            return result;
        }
    }
}
