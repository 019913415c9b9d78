/*
 * Solves load-generation, response-spectrum, Excel and image components through Host and checks
 * their data trees against values rebuilt in the tests. Branches and Texts read a named output as
 * one list per path, in path order, so index 0 is the first path. FirstOfEachBranch picks each
 * branch's first item, which is the t = 0 value for load histories. The file tests write under a
 * fresh temp name and delete it in finally, even when an assert fails.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Grasshopper.Kernel;
using TigerKinLib.StructureAnalyze.SlabComfort.Loads;
using Xunit;
using static Host;

public class LoadsTests
{
    /// <summary>The numbers of an output, one list per branch in path order.</summary>
    static List<List<double>> Branches(GH_Component component, string output)
    {
        // First throws if no output has the name, and get_Branch returns the items of one path.
        var data = component.Params.Output.First(p => p.Name == output).VolatileData;
        return data.Paths.Select(path => data.get_Branch(path).Cast<Grasshopper.Kernel.Types.IGH_Goo>().Select(g => Convert.ToDouble(g.ScriptVariable())).ToList()).ToList();
    }

    /// <summary>The texts of an output, one list per branch in path order.</summary>
    static List<List<string>> Texts(GH_Component component, string output)
    {
        var data = component.Params.Output.First(p => p.Name == output).VolatileData;
        return data.Paths.Select(path => data.get_Branch(path).Cast<Grasshopper.Kernel.Types.IGH_Goo>().Select(g => (string)g.ScriptVariable()).ToList()).ToList();
    }

    /// <summary>
    /// Throws on an empty branch.
    /// </summary>
    static List<double> FirstOfEachBranch(GH_Component component, string output) => Branches(component, output).Select(b => b[0]).ToList();

    /// <summary>
    /// Both sides are rounded to 9 decimals to absorb float noise. The sequence compare also fails
    /// on any difference in length or order.
    /// </summary>
    static void Near(IEnumerable<double> expected, IEnumerable<double> actual) =>
        Assert.Equal(expected.Select(x => Math.Round(x, 9)), actual.Select(x => Math.Round(x, 9)));

    [Fact]
    public void WalkingLoadHasOneHistoryPerTunedStepFrequency()
    {
        var c = Components(@"
            w = ComfortLoadWalk
            w.f = 2.2
            w.deltaT = 0.005
            w.timeSpan = 0.02")["w"];
        // Harmonic 1 is tuned to 2.2 Hz; harmonics 2 to 4 would need 1.1, 0.73 and 0.55 Hz and stay at 1.6 Hz.
        Near(new[] { 2.2, 1.6 }, Branches(c, "f1")[0]);
        // 0.02 / 0.005 gives 4 steps, and with t = 0 that makes five times per branch.
        Assert.All(Branches(c, "times"), t => Near(new[] { 0, 0.005, 0.01, 0.015, 0.02 }, t));
        var values = Branches(c, "values");
        // There is one branch per step frequency: 2.2 and 1.6.
        Assert.Equal(2, values.Count);
        // The weights 0.5, 0.2, 0.1 and 0.05 apply to harmonics 1 to 4 of fs, scaled by 0.7. At t
        // = 0 that is 0.7 x 0.85 = 0.595.
        double Walk(double fs, double t) => 0.7 * new[] { 0.5, 0.2, 0.1, 0.05 }.Select((a, i) => a * Math.Cos(2 * Math.PI * (i + 1) * fs * t)).Sum();
        Near(new[] { 0.005, 0.01 }.Select(t => Walk(2.2, t)), values[0].Skip(1).Take(2));
        // Skip(4) leaves only the sample at t = 0.02.
        Near(new[] { 0.02 }.Select(t => Walk(1.6, t)), values[1].Skip(4));
        // Output 3 carries the load object, and its keys follow the step frequencies in the same
        // order.
        var load = (Comfort_WalkLoad)c.Params.Output[3].VolatileData.AllGoo.Single().ScriptVariable();
        Assert.Equal(new[] { 2.2, 1.6 }, load.LoadData.Keys);
    }

    [Fact]
    public void EachRhythmicKindHasItsHarmonicsAndRange()
    {
        var solved = Components(@"
            dance = RhythmicLoad
            dance.type = 0
            dance.f = 5
            fixedSeats = RhythmicLoad
            fixedSeats.type = 1
            fixedSeats.f = 5
            freeStands = RhythmicLoad
            freeStands.type = 看台活动无固定位
            freeStands.f = 5
            aerobics = RhythmicLoad
            aerobics.type = 3
            aerobics.f = 5
            byDefault = RhythmicLoad
            byDefault.timeSpan = 0.01");
        // f1: the step frequency tuning each harmonic to 5 Hz, within the kind's range;
        // values: Q αi at t = 0, branch {step frequency; harmonic}.
        Near(new[] { 3.0 }, Branches(solved["dance"], "f1")[0]);
        // Dancing has one harmonic, so there is one branch.
        Near(new[] { 0.3 }, FirstOfEachBranch(solved["dance"], "values"));
        Near(new[] { 3.0, 2.5 }, Branches(solved["fixedSeats"], "f1")[0]);
        // Two step frequencies with two harmonics each give four branches, so 0.15 and 0.03
        // repeat.
        Near(new[] { 0.15, 0.03, 0.15, 0.03 }, FirstOfEachBranch(solved["fixedSeats"], "values"));
        // The kind given by its text name is accepted like the numbered ones.
        Near(new[] { 0.24, 0.03, 0.24, 0.03 }, FirstOfEachBranch(solved["freeStands"], "values"));
        Near(new[] { 2.75, 2.5, 2.0 }, Branches(solved["aerobics"], "f1")[0]);
        // Three step frequencies times three harmonics give nine branches.
        Assert.Equal(9, Branches(solved["aerobics"], "values").Count);
        // The first three branches are the harmonics of the first step frequency.
        Near(new[] { 0.9, 0.36, 0.06 }, FirstOfEachBranch(solved["aerobics"], "values").Take(3));
        // Unset, the kind is jazz dance, loaded as dancing, at 2.2 Hz and 0.6 kN/m².
        Near(new[] { 2.2 }, Branches(solved["byDefault"], "f1")[0]);
        Near(new[] { 0.3 }, FirstOfEachBranch(solved["byDefault"], "values"));
        // A timeSpan of 0.01 giving three times means the default step is 0.005.
        Assert.Equal(3, Branches(solved["byDefault"], "times")[0].Count);
    }

    [Fact]
    public void BridgeCrowdLoadFollowsDensityAndFrequency()
    {
        var solved = Components(@"
            byDefault = BridgeLoad
            lateral = BridgeLoad
            lateral.type = 健身操
            lateral.fL = 1
            lateral.timeSpan = 0.01");
        var b = solved["byDefault"];
        // All defaults solve without an error.
        Assert.Empty(b.RuntimeMessages(GH_RuntimeMessageLevel.Error));
        Near(new[] { 2.2, 1.25 }, Branches(b, "fqe1")[0]);
        Near(new[] { 2.2, 1.25 }, Branches(b, "fqe2")[0]);
        Near(new[] { 2.3, 2.2 }, Branches(b, "fqeL")[0]);
        // The defaults give 2001 samples per branch, t = 0 included.
        Assert.Equal(2001, Branches(b, "times")[0].Count);
        // n' = 10.8 √(ξ d S) / S for d = 0.5 and 0.8, 1.85 √(d S) / S for d = 1; ψ(2.2 Hz) = 0.5 on the
        // first harmonic and 0 on the second; laterally ψ(2.2 Hz) = 0.
        var n = new[] { 10.8 * Math.Sqrt(0.05 * 10) / 20, 10.8 * Math.Sqrt(0.05 * 16) / 20, 1.85 * Math.Sqrt(20) / 20 };
        // There are six branches, one pair of harmonics per density. Harmonic 2 is 0 at t = 0
        // because its ψ is 0. With d = 0.5, n' = 10.8 √(0.05 x 10) / 20 ≈ 0.382.
        Near(new[] { 0.28 * n[0] * 0.5, 0, 0.28 * n[1] * 0.5, 0, 0.28 * n[2] * 0.5, 0 }, FirstOfEachBranch(b, "values"));
        Assert.All(Branches(b, "valuesL"), v => Assert.All(v, x => Assert.Equal(0, x)));
        // At 1 Hz the lateral load is whole: 35 N n' cos(2π t).
        var lateral = Branches(solved["lateral"], "valuesL");
        // v[2] is the third sample, t = 0.01, with one value per density in the order of n.
        Near(n.Select(x => 0.035 * x * Math.Cos(2 * Math.PI * 0.01)), lateral.Select(v => v[2]));
    }

    [Fact]
    public void SpectrumOfASineRecordPeaksAtItsPeriod()
    {
        // 20 s of 1·sin(2π t / 0.4 s) at 0.01 s: with 5 % damping the response at 0.4 s builds up to
        // about 1 / (2ξ) = 10 times the record; T = 0 gives the record's peak.
        var times = Enumerable.Range(0, 2001).Select(i => i * 0.01).ToList();
        // The R format with the invariant culture writes values that parse back exactly, with '.'
        // decimals on any locale.
        string List(IEnumerable<double> xs) => "[" + string.Join(", ", xs.Select(x => x.ToString("R", System.Globalization.CultureInfo.InvariantCulture))) + "]";
        var solved = Components($@"
            s = CalculateResponseSpectrum
            s.timeSeries = {List(times)}
            s.accelerationSeries = {List(times.Select(t => Math.Sin(2 * Math.PI * t / 0.4)))}
            s.dampingRatio = 0.05
            s.maxPeriod = 1
            s.periodInterval = 0.2
            uneven = CalculateResponseSpectrum
            uneven.timeSeries = [0, 0.01, 0.02]
            uneven.accelerationSeries = [0, 1]
            uneven.dampingRatio = 0.05
            uneven.maxPeriod = 1
            uneven.periodInterval = 0.5");
        // Periods run from 0 to maxPeriod 1 in steps of 0.2, so six of them.
        Near(new[] { 0, 0.2, 0.4, 0.6, 0.8, 1 }, Branches(solved["s"], "result")[0]);
        var values = Branches(solved["s"], "values")[0];
        Assert.Equal(1, values[0], 9);
        // Index 2 is T = 0.4, the record's own period.
        Assert.InRange(values[2], 9.9, 10.2);
        // At the other periods the response stays far below resonance.
        Assert.All(new[] { 1, 3, 4, 5 }, i => Assert.InRange(values[i], 0.1, 4));
        // Three times against two accelerations must raise an error.
        Assert.NotEmpty(solved["uneven"].RuntimeMessages(GH_RuntimeMessageLevel.Error));
    }

    [Fact]
    public void ExcelColumnsGoOutAndComeBackAsRows()
    {
        // A GUID in the name keeps runs from colliding.
        var file = Path.Combine(Path.GetTempPath(), "nortafen-" + Guid.NewGuid().ToString("N") + ".xlsx");
        try
        {
            var solved = Components($@"
                w = ComfortLoadWalk
                w.deltaT = 0.01
                w.timeSpan = 0.01
                titled = ExportExcel
                titled.excelfile = ""{file}""
                titled.sheetname = walk
                titled.columnTitles = [""2.2 Hz"", ""1.6 Hz""]
                titled.dataOfColumn = w.values
                titled.runit = true
                bare = ExportExcel
                bare.excelfile = titled.excelfile
                bare.sheetname = plain
                bare.dataOfColumn = [a, b]
                bare.runit = true
                idle = ExportExcel
                idle.excelfile = titled.excelfile
                idle.sheetname = never
                idle.dataOfColumn = [c]
                names = ExcelTableNames
                names.excelfile = titled.excelfile
                names.runit = true
                walk = ReadExcel
                walk.excelfile = titled.excelfile
                walk.sheet = walk
                walk.runit = true
                plain = ReadExcel
                plain.excelfile = titled.excelfile
                plain.sheet = plain
                plain.runit = true");
            // idle had no runit, so no never sheet was written.
            Assert.Equal(new[] { "walk", "plain" }, Texts(solved["names"], "result").Single());
            var walk = Texts(solved["walk"], "result");
            Assert.Equal(new[] { "2.2 Hz", "1.6 Hz" }, walk[0]);
            // The second row holds each history at t = 0: 0.595, as in Walk.
            Assert.Equal(new[] { "0.595", "0.595" }, walk[1]);
            // A title row plus the samples at t = 0 and 0.01.
            Assert.Equal(3, walk.Count);
            // Without titles the data start on the first row: a one-column sheet.
            Assert.Equal(new[] { "a", "b" }, Texts(solved["plain"], "result").Select(row => row.Single()));
        }
        finally { File.Delete(file); }
    }

    [Fact]
    public void ImagesOfAFolderBecomePngIcons()
    {
        var outdir = Path.Combine(Path.GetTempPath(), "nortafen-" + Guid.NewGuid().ToString("N"));
        try
        {
            var solved = Components($@"
                g = GraphConvert
                g.sourcedir = ""{Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "loads")}""
                g.outdir = ""{outdir}""
                g.width = 16
                g.runit = true");
            // Two images (a PNG and a JPEG); the text file is not one.
            Assert.Equal(2, Branches(solved["g"], "result")[0].Single());
            // Each output is named after its source file, with a .png extension.
            Assert.Equal(new[] { "beam.png", "column.png" }, Directory.GetFiles(outdir).Select(Path.GetFileName).OrderBy(n => n));
            // PNG header: width and height (big-endian) at bytes 16 and 20.
            var png = File.ReadAllBytes(Path.Combine(outdir, "column.png"));
            // Only the low two bytes of each big-endian field are read, which is enough for sizes
            // under 65536. The width is the requested 16.
            Assert.Equal((16, 24), (png[18] << 8 | png[19], png[22] << 8 | png[23]));
        }
        finally { if (Directory.Exists(outdir)) Directory.Delete(outdir, true); }
    }
}
