/*
 * Drives the MIDAS components against a local MidasServer that holds a small JSON model of five
 * nodes and five elements, plus a selection. Each test builds a text definition through Solve.
 * Solve always puts a MidasKey component "k" first and points it at that server. Later components
 * are wired to k's key output, or to the key handed on by an earlier component. The tests then
 * check outputs, runtime errors and the server's model afterwards.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Types;
using Midas;
using Newtonsoft.Json.Linq;
using Rhino.Geometry;
using TigerKinLib.Models.Structure.Define.Load;
using Xunit;
using static Host;

/// <summary>The MIDAS jobs, each against its own stand-in server (stubs/Midas) started here.</summary>
public class MidasTests
{
    /// <summary>
    /// Key the server is started with. Solve sends it by default, so passing any other value makes
    /// the server refuse the requests.
    /// </summary>
    const string Key = "test-key";

    /// <summary>
    /// Element 4 lists three non-zero nodes and element 3 lists four, so one area is a triangle and
    /// the other a quad. SELECT picks nodes 5 and 1 and elements 4, 2, 1 and 3, which leaves beam 6
    /// out.
    /// </summary>
    static readonly string model = @"{
        ""NODE"": { ""1"": {""X"":0,""Y"":0,""Z"":0}, ""2"": {""X"":4,""Y"":0,""Z"":0}, ""3"": {""X"":4,""Y"":3,""Z"":0}, ""4"": {""X"":0,""Y"":3,""Z"":0}, ""5"": {""X"":4,""Y"":0,""Z"":3} },
        ""ELEM"": {
            ""1"": {""TYPE"":""BEAM"",""MATL"":1,""SECT"":1,""NODE"":[1,2,0,0,0,0,0,0]},
            ""2"": {""TYPE"":""TRUSS"",""MATL"":2,""SECT"":3,""NODE"":[2,5,0,0,0,0,0,0]},
            ""3"": {""TYPE"":""PLATE"",""MATL"":1,""SECT"":2,""NODE"":[1,2,3,4,0,0,0,0]},
            ""4"": {""TYPE"":""PLATE"",""MATL"":1,""SECT"":2,""NODE"":[2,5,3,0,0,0,0,0]},
            ""6"": {""TYPE"":""BEAM"",""MATL"":1,""SECT"":1,""NODE"":[3,4,0,0,0,0,0,0]} },
        ""SELECT"": { ""NODE_LIST"": [5, 1], ""ELEM_LIST"": [4, 2, 1, 3] } }";

    /// <summary>Solves a definition that starts with a key component "k" for the server.</summary>
    static Dictionary<string, GH_Component> Solve(MidasServer server, string definition, string key = Key) =>
        Components($"k = MidasKey\nk.url = {server.Url}\nk.key = {key}\n" + definition);

    /// <summary>
    /// Only error-level messages are returned; warnings and remarks do not count.
    /// </summary>
    static IList<string> Errors(GH_Component c) => c.RuntimeMessages(GH_RuntimeMessageLevel.Error);

    [Fact]
    public void KeyIsCheckedAndKeptAndAWrongKeyIsRefused()
    {
        // Each test starts its own server on a fresh parse of the model, so changes made by one
        // test never reach another.
        using (var server = new MidasServer(Key, JObject.Parse(model)))
        {
            var good = Solve(server, "");
            // With the right key the key component reports true and hands on a request object
            // whose BaseUrl is the server's URL.
            Assert.Equal(new object[] { true }, Output(good["k"], "result"));
            Assert.Equal(server.Url, ((TigerKinLib.MIDAS.API.MRequest)Output(good["k"], "mapikey")[0]).BaseUrl);
            var wrong = Solve(server, @"
                s = Save
                s.runit = true
                s.mapikey = k.mapikey", "wrong-key");
            // A wrong key is not an error on the key component itself, which only reports false.
            // The refusal shows up as the single error of the Save that uses the key, carrying the
            // 401 status and the server's message.
            Assert.Equal(new object[] { false }, Output(wrong["k"], "result"));
            Assert.Contains("401", Assert.Single(Errors(wrong["s"])));
            Assert.Contains("MAPI-Key is not valid", Errors(wrong["s"])[0]);
        }
    }

    [Fact]
    public void WithRunitFalseNothingIsSentAndTheKeyIsHandedOn()
    {
        using (var server = new MidasServer(Key, JObject.Parse(model)))
        {
            // Snapshot of the model text, compared at the end to show that no component wrote
            // anything.
            var before = server.Model.ToString();
            // No component here sets runit or runIt, so each must pass its key through and send
            // nothing.
            var c = Solve(server, @"
                s = Save
                s.mapikey = k.mapikey
                a = Component_SaveAs
                a.mapikey = k.mapikey
                f = Component_AddTimeHisFunction
                f.ID = 1
                f.mapikey = k.mapikey
                f.funcnames = quake
                f.times = [0, 1]
                f.values = [0, 1]
                t = Component_AddTimeHisLoadCase
                t.loadname = TH1
                t.endTime = 1
                t.timestep = 0.1
                t.ID = 1
                t.key = k.mapikey
                d = Component_AddDynamicNodalLoad
                d.loadName = TH1
                d.functions = quake
                d.directions = 0
                d.nodeIds = 1
                d.scaleFactors = 1
                d.mapikey = k.mapikey
                n = Component_MidasGetNodes
                n.key = k.mapikey
                n.nodetags = 1
                m = Component_MidasGetModel
                m.key = k.mapikey
                r = Component_MidasRunAnalyze
                r.key = k.mapikey
                l = Component_NonliearAnalyze
                l.key = k.mapikey
                l.nonlinearType = 0
                l.iterationMethod = 0");
            var key = Output(c["k"], "mapikey")[0];
            foreach (var id in new[] { "s", "a", "f", "t", "d", "n", "m", "r", "l" })
            {
                Assert.Empty(Errors(c[id]));
                // Components name their key output either mapikey or key. Whichever comes first is
                // read, and it must be the very same object the key component made.
                Assert.Same(key, Output(c[id], c[id].Params.Output.First(p => p.Name == "mapikey" || p.Name == "key").Name)[0]);
            }
            // GetModel without runit reads nothing, so it outputs no points.
            Assert.Empty(Output(c["m"], "points"));
            Assert.Equal(before, server.Model.ToString());
        }
    }

    [Fact]
    public void SaveAsWritesTheModelAndSaveWritesItAgain()
    {
        // A unique name per run keeps repeated or parallel runs from sharing a file.
        var file = Path.Combine(Path.GetTempPath(), "midas-test-" + Guid.NewGuid() + ".mgb");
        try
        {
            using (var server = new MidasServer(Key, JObject.Parse(model)))
            {
                // early is wired straight from k rather than through SaveAs. The load case takes
                // its key from a, and Save takes it from t, so the key that Save sees has passed
                // through SaveAs.
                var c = Solve(server, $@"
                    early = Save
                    early.runit = true
                    early.mapikey = k.mapikey
                    a = Component_SaveAs
                    a.runit = true
                    a.name = {file}
                    a.mapikey = k.mapikey
                    t = Component_AddTimeHisLoadCase
                    t.loadname = TH1
                    t.endTime = 1
                    t.timestep = 0.1
                    t.ID = 1
                    t.key = a.mapikey
                    t.runIt = true
                    s = Save
                    s.runit = true
                    s.mapikey = t.key");
                // Save on a key with no file behind it is expected to report a single error saying
                // there is no file yet.
                Assert.Contains("no file yet", Assert.Single(Errors(c["early"])));
                Assert.Contains(file, (string)Output(c["a"], "result")[0]);
                Assert.Empty(Errors(c["s"]));
                // The saved file is JSON. Finding the TH1 load case in it shows that the later
                // Save wrote to the path SaveAs chose, after the load case was added.
                Assert.Equal("TH1", (string)JObject.Parse(File.ReadAllText(file))["THIS"]["1"]["COMMON"]["NAME"]);
            }
        }
        finally
        {
            // Runs even when an assertion fails, so temp files do not pile up.
            File.Delete(file);
        }
    }

    [Fact]
    public void TimeHistoryFunctionLoadCaseAndNodalLoadsReachTheModel()
    {
        using (var server = new MidasServer(Key, JObject.Parse(model)))
        {
            // The three components are chained through their key outputs, each with runIt set. The
            // function and the load case exist before the nodal load refers to both by name.
            var c = Solve(server, @"
                f = Component_AddTimeHisFunction
                f.ID = 2
                f.mapikey = k.mapikey
                f.funcnames = quake
                f.times = [0, 0.5]
                f.values = [0, 0.3]
                f.runIt = true
                t = Component_AddTimeHisLoadCase
                t.loadname = TH1
                t.endTime = 10
                t.timestep = 0.02
                t.ID = 1
                t.key = f.mapikey
                t.runIt = true
                d = Component_AddDynamicNodalLoad
                d.loadName = TH1
                d.functions = quake
                d.directions = [0, 2]
                d.nodeIds = 5
                d.scaleFactors = [1, -0.5]
                d.mapikey = t.key
                d.arriveTime = 0.5
                d.runIt = true");
            Assert.All(c.Values, x => Assert.Empty(Errors(x)));
            var function = server.Model["THFC"]["2"];
            // Function type ACC and gravity 9.81 are not inputs; the test expects them as the
            // values written for this function.
            Assert.Equal(("quake", "ACC", 9.81), ((string)function["NAME"], (string)function["FUNC_TYPE"], (double)function["GRAVITY"]));
            Assert.Equal(new[] { 0, 0.5, 0, 0.3 }, function["DATA"].Select(p => (double)p["TIME"]).Concat(function["DATA"].Select(p => (double)p["VALUE"])));
            var loadCase = server.Model["THIS"]["1"];
            // The damping ratio 0.05 is not an input either; it is the value expected in the load
            // case.
            Assert.Equal((10.0, 0.02, 0.05f), ((double)loadCase["COMMON"]["END_TIME"], (double)loadCase["COMMON"]["TIME_INC"], (float)loadCase["DAMPING"]["RATIO"]));
            Assert.Equal("TH1", (string)Output(c["t"], "loadname")[0]);
            var items = server.Model["THNL"]["5"]["ITEMS"];
            // directions [0, 2] become X and Z, each paired with the scale factor in the same
            // place: 0 with 1, and 2 with -0.5. Arrival time 0.5 and load case name TH1 go on each
            // item.
            Assert.Equal(new[] { "X 1 quake TH1 0.5", "Z -0.5 quake TH1 0.5" },
                items.Select(i => $"{i["DIR"]} {(double)i["SCALE_FACTOR"]} {i["FUNC_NAME"]} {i["THLCNAME"]} {(double)i["ARRIVAL_TIME"]}"));
        }
    }

    [Fact]
    public void DynamicPointLoadKeepsTheNonZeroAxes()
    {
        // Needs no server: the load case and function are made by type name, and only the load
        // object is checked.
        var c = GhHost.Solve(@"
            p = Component_DynamicPointLoad
            p.point = 1,2,3
            p.loadcase = new TigerKinLib.Models.Structure.Define.Load.tgkLoadCaseModalLinearTimeHistory
            p.function = new TigerKinLib.TgkEntity.Define.Function.tgkFunction_TH
            p.direction = 0,2,-1")[0].Value;
        var load = (tgkDynamicPointLoad)Output(c, "result")[0];
        // direction 0,2,-1 has a zero first axis, so only axes 1 and 2 are kept, with factors 2
        // and -1. A zero axis gives no entry in either list.
        Assert.Equal((1.0, 2.0, 3.0), (load.Point.X, load.Point.Y, load.Point.Z));
        Assert.Equal(new List<int> { 1, 2 }, load.Directions);
        Assert.Equal(new List<double> { 2, -1 }, load.Factors);
        Assert.NotNull(load.LoadCase);
        Assert.NotNull(load.Function);
    }

    [Fact]
    public void SelectionIsReadAsGeometryAndNodesByTag()
    {
        using (var server = new MidasServer(Key, JObject.Parse(model)))
        {
            // GetModel reads the selection. GetNodes then reads nodes 3 and 1 by tag, even though
            // node 3 is not selected.
            var c = Solve(server, @"
                m = Component_MidasGetModel
                m.runit = true
                m.key = k.mapikey
                n = Component_MidasGetNodes
                n.runit = true
                n.key = m.key
                n.nodetags = [3, 1]");
            var m = c["m"];
            Assert.Empty(Errors(m));
            // Node tags and points keep the selection's order, 5 then 1, not ascending order.
            Assert.Equal(new object[] { 5, 1 }, Output(m, "node_tags"));
            Assert.Equal(new object[] { new Point3d(4, 0, 3), new Point3d(0, 0, 0) }, Output(m, "points"));
            // tags, section ids and material ids
            Assert.Equal(new object[] { 1, 1, 1 }, Output(m, "beam_tags").Concat(Output(m, "beam_secid")).Concat(Output(m, "beam_matid")));
            // Truss element 2 has section 3 and material 2, giving 2, 3, 2. Beam 6 is not
            // selected, so the beam outputs hold only element 1.
            Assert.Equal(new object[] { 2, 3, 2 }, Output(m, "truss_tags").Concat(Output(m, "truss_secid")).Concat(Output(m, "truss_matid")));
            var truss = (Curve)Assert.Single(Output(m, "truss_cvs"));
            // The truss runs from node 2 at (4,0,0) to node 5 at (4,0,3).
            Assert.Equal((new Point3d(4, 0, 0), new Point3d(4, 0, 3)), (truss.PointAtStart, truss.PointAtEnd));
            Assert.Equal(new object[] { 4, 3 }, Output(m, "area_tags"));
            var meshes = Output(m, "mshs").Cast<Mesh>().ToList();
            // Area tags and meshes both follow ELEM_LIST order, 4 then 3. Element 4's three nodes
            // give a 3-vertex triangle, and element 3's four give a quad.
            Assert.Equal(new[] { (3, false), (4, true) }, meshes.Select(x => (x.Vertices.Count, x.Faces[0].IsQuad)));
            Assert.Empty(Errors(c["n"]));
            // Points come back in the order the tags were asked for: node 3 at (4,3,0), then node
            // 1.
            Assert.Equal(new object[] { new Point3d(4, 3, 0), new Point3d(0, 0, 0) }, Output(c["n"], "points"));
        }
    }

    [Fact]
    public void NonlinearControlIsSetAndTheAnalysisRuns()
    {
        using (var server = new MidasServer(Key, JObject.Parse(model)))
        {
            // l runs first and sets the control; r takes the key from l and runs the analysis.
            var c = Solve(server, @"
                l = Component_NonliearAnalyze
                l.runit = true
                l.key = k.mapikey
                l.nonlinearType = GEOMMATL
                l.iterationMethod = ARC
                l.energynorm = 0.001
                l.numStep = 5
                r = Component_MidasRunAnalyze
                r.runit = true
                r.key = l.key");
            Assert.All(c.Values, x => Assert.Empty(Errors(x)));
            var control = (JObject)server.Model["NLCT"]["1"];
            // Type, method and step count come from the inputs. 30 iterations is not an input and
            // is the value expected.
            Assert.Equal(("GEOMMATL", "ARC", 5, 30), ((string)control["NONLINEAR_TYPE"], (string)control["ITERATION_METHOD"], (int)control["NUMBER_STEPS"], (int)control["MAX_ITERATIONS"]));
            // Setting energynorm turns the energy norm on with that value. The displacement norm
            // stays off, and its value key is not written at all.
            Assert.Equal((true, 0.001f, false, false), ((bool)control["OPT_ENERGY_NORM"], (float)control["ENERGY_NORM"], (bool)control["OPT_DISPLACEMENT_NORM"], control.ContainsKey("DISPLACEMENT_NORM")));
        }
    }
}
