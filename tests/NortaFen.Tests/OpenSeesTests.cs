/*
 * Exercises the OpenSees-side components: material builders and deconstructors, material
 * conversion, fibre sections with their preview, hinges and the result readers. Most tests build a
 * definition with Components. Where an input must be an object made in code, Resolve sets it
 * afterwards and solves that component again. Anything wired downstream must then be solved again
 * as well. The result readers are pointed at a temporary plug-in folder holding copies of the test
 * data's result files, registered with Grasshopper for the life of the test.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using Rhino.Geometry;
using TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special;
using TigerKinLib.mGrasshopper;
using TigerKinLib.TgkEntity.Define.Material;
using Xunit;
using static Host;

public class OpenSeesTests
{

    /// <summary>Sets an input to a value made in code, as a wire from a script component would, and solves again.</summary>
    static void Resolve(GH_Component component, params (string input, object value)[] inputs)
    {
        // Each named input must be a Param_GenericObject or the cast throws; persistent data takes
        // the place of a wire.
        foreach (var (input, value) in inputs)
            ((Param_GenericObject)component.Params.Input.First(p => p.Name == input)).SetPersistentData(value);
        // Recollects inputs and solves only this component. Components wired from it keep their
        // old outputs until they are solved too.
        component.CollectAndSolve();
    }

    [Fact]
    public void MaterialsComeApartIntoTheirProperties()
    {
        var c = Components(@"
            steel = GenSteel01
            steel.fy = 345
            sp = Steel01Decontruc
            sp.steel01 = steel.result
            concrete = GenConcrete01
            concrete.epsilonCo = 0.0025
            cp = Concrete01Decontruc
            cp.concrete01 = concrete.result");
        // Outputs are read in a fixed order. Only fy is set, so every other value is the builder's
        // default: E0 206000, b 0.001, rho 7.85e-6.
        var steel = new[] { "fy", "e0", "b", "a1", "a2", "a3", "a4", "rho" }.Select(o => (double)Item(c["sp"], o));
        // a1..a4 are OpenSees' defaults (no isotropic hardening), as GenSteel01 gives none.
        Assert.Equal(new[] { 345, 206000, 0.001, 0, 55, 0, 55, 7.85e-6 }, steel);
        // Each GenConcrete01 input comes back under its own name.
        var concrete = new[] { "fp", "fu", "epsilonco", "epsiloncu", "rho" }.Select(o => (double)Item(c["cp"], o));
        // Only epsilonCo is set, to 0.0025; fp 35, fu 15, epsiloncu 0.0033 and rho 2.5e-6 are the
        // builder's defaults.
        Assert.Equal(new[] { 35, 15, 0.0025, 0.0033, 2.5e-6 }, concrete);
    }

    [Fact]
    public void MaterialToNonlinearFollowsTheMaterialKind()
    {
        // grade, rebar and other get no input here; Resolve gives each of them a material later.
        var c = Components(@"
            plastic = GenSteelPlasticMat
            toSteel = MaterialToNonlinear
            toSteel.mat = plastic.mat
            concrete = GenConcrete01
            same = MaterialToNonlinear
            same.mat = concrete.result
            grade = MaterialToNonlinear
            rebar = MaterialToNonlinear
            other = MaterialToNonlinear");
        var steel01 = (tgkMaterial_Steel01)Item(c["toSteel"], "result");
        // A plastic steel material becomes Steel01 with yield 360, modulus 201000 and hardening
        // ratio 0, labelled from those two numbers.
        Assert.Equal(("y360e201000", 360d, 201000d, 0d), (steel01.Label, steel01.Fy, steel01.E0, steel01.b));
        // A material already of the Concrete01 kind passes through as the same object.
        Assert.Same(Item(c["concrete"], "result"), Item(c["same"], "result"));

        Resolve(c["grade"], ("mat", new tgkMaterial(tgkMaterialConcrete.C30)));
        var c30 = (tgkMaterial_Concrete01)Item(c["grade"], "result");
        // Grade C30 becomes Concrete01 with peak 20.1 at strain 0.002 and an ultimate stress of a
        // fifth of the peak, 20.1 × 0.2 = 4.02, at 0.0033. Near allows 1e-9 on each.
        Assert.Equal((20.1, 0.002, 20.1 * 0.2, 0.0033), (c30.FpCo, c30.EpsilonCo, c30.FpCu, c30.EpsilonCu), new Near());

        Resolve(c["rebar"], ("mat", new tgkMaterial { MatType = SAP2000v1.eMatType.Rebar, Label = "HRB400", Fy = 400, E = 200000 }));
        var bar = (tgkMaterial_Steel01)Item(c["rebar"], "result");
        // A rebar material keeps its label, and its Fy and E become Steel01's Fy and E0.
        Assert.Equal(("HRB400", 400d, 200000d), (bar.Label, bar.Fy, bar.E0));

        Resolve(c["other"], ("mat", new tgkMaterial()));
        // A material of no handled kind gives no output rather than an error.
        Assert.Empty(Output(c["other"], "result"));
    }

    [Fact]
    public void FibreSectionComesApartAndPreviewsOneDiscPerFibre()
    {
        var c = Components(@"
            steel = GenSteel01
            concrete = GenConcrete01
            top = GenPointFiber
            top.position = 0,100,0
            top.area = 40000
            top.mat = concrete.result
            bottom = GenPointFiber
            bottom.position = 0,-100,0
            bottom.area = 314
            bottom.mat = steel.result
            s = GenFiberSection
            s.name = column
            s.fibers = top.result
            s.fibers = bottom.result
            parts = FiberSectionDeconstruction
            parts.fibersection = s.result
            fibre = PointFiberExplode
            fibre.pointFiber = bottom.result
            preview = PreviewFiberSection
            preview.section = s.result");
        // Two fibres went in. gj is not an input, so 1e6 is the expected default.
        Assert.Equal(("column", 2, 1e6), ((string)Item(c["parts"], "name"), Output(c["parts"], "pointfiber").Count, (double)Item(c["parts"], "gj")));
        Assert.Equal((new Point3d(0, -100, 0), 314d), ((Point3d)Item(c["fibre"], "pos"), (double)Item(c["fibre"], "area")));
        // The fibre's material is the same object the steel builder made.
        Assert.Same(Item(c["steel"], "result"), Item(c["fibre"], "mat"));

        var mesh = (Mesh)Item(c["preview"], "mesh");
        // Two discs of the fibres' areas, each one colour, one colour per material.
        Assert.Equal(40314, AreaMassProperties.Compute(mesh).Area, 40314 * 0.002);
        var colours = Enumerable.Range(0, mesh.VertexColors.Count).Select(i => mesh.VertexColors[i].ToArgb()).ToList();
        Assert.Equal(mesh.Vertices.Count, colours.Count);
        // One colour per material gives two in all. The first half of the vertex colours is
        // expected to share a single colour.
        Assert.Equal(2, colours.Distinct().Count());
        Assert.Single(colours.Take(colours.Count / 2).Distinct());
    }

    [Fact]
    public void SectionBecomesFibresOfItsMainMaterialAndHinges()
    {
        var c = Components(@"
            main = GenConcrete01
            sub = GenSteel01
            fibres = SectionToFiber
            fibres.MainMat = main.result
            fibres.subMat = sub.result
            fibres.size = 100
            hinges = HingeAttribute
            hinges.i = 0.1
            hinges.j = 0.2
            hinges.secstart = fibres.fibersection
            hinges.secend = fibres.fibersection");
        // A 200 × 400 rectangle cut at size 100 gives 2 × 4 = 8 fibres of 10000 each, 80000 in
        // all.
        Resolve(c["fibres"], ("section", new tgkFrameSection_Rectangle("rec200x400", 200, 400, new tgkMaterial(tgkMaterialConcrete.C30))));
        var section = (tgkFrameSection_Fiber)Item(c["fibres"], "fibersection");
        Assert.Equal(8, section.PointFibers.Count);
        Assert.Equal(80000, section.PointFibers.Sum(f => f.Area));
        // Every fibre and the section itself take the main material; none take subMat.
        Assert.All(section.PointFibers, f => Assert.Same(Item(c["main"], "result"), f.Material));
        Assert.Same(Item(c["main"], "result"), section.Material);

        // hinges was solved before Resolve changed the fibre section, so it must be solved again
        // to see the new one.
        c["hinges"].CollectAndSolve();
        var hinges = (Attribute_Hinges)Item(c["hinges"], "result");
        Assert.Equal((0.1, 0.2), (hinges.RatioI, hinges.RatioJ));
        // The hinge holds the very section object read from the fibres output.
        Assert.Same(section, hinges.SectionStart);
    }

    [Fact]
    public void QuickRcSectionHasMeshedConcreteAndSixteenBars()
    {
        var c = Components(@"
            concrete = GenConcrete01
            steel = GenSteel01
            rc = QuickRecFiberSecion
            rc.matofConcrete = concrete.result
            rc.matofRebar = steel.result");
        // Concrete fibres are taken to come first in the output, so skipping their count leaves
        // the bars.
        var fibres = Output(c["rc"], "result").Cast<tgkPointFiber>().ToList();
        var concrete = fibres.Where(f => f.Material is tgkMaterial_Concrete01).ToList();
        var bars = fibres.Skip(concrete.Count).ToList();
        Assert.Equal(160000, concrete.Sum(f => f.Area), 1e-6);
        // One mesh per concrete fibre.
        Assert.Equal(concrete.Count, Output(c["rc"], "mymesh").Count);
        Assert.Equal(16, bars.Count);
        Assert.All(bars, b => Assert.Equal(490.625, b.Area, 1e-9));
        // The bars' x positions take five distinct values 82.5 apart, from -165 to 165.
        Assert.Equal(new[] { -165, -82.5, 0, 82.5, 165 }, bars.Select(b => b.Point.X).Distinct().OrderBy(x => x));
    }

    /// <summary>A plug-in folder whose NortaFen folder holds the OpenSees result files of the test data.</summary>
    sealed class ResultFolder : IDisposable
    {
        /// <summary>
        /// A fresh GUID-named root per instance keeps tests from sharing files.
        /// </summary>
        readonly string root = Path.Combine(Path.GetTempPath(), "opensees-" + Guid.NewGuid().ToString("N"));
        readonly GH_AssemblyFolderInfo folder;

        public ResultFolder(params string[] files)
        {
            var gha = Path.Combine(root, "NortaFen");
            var result = Path.Combine(gha, "Solver", "bin", "result");
            Directory.CreateDirectory(result);
            // An empty NortaFen.gha next to the Solver folder gives the folder the layout of the
            // plug-in's own folder.
            File.WriteAllBytes(Path.Combine(gha, "NortaFen.gha"), new byte[0]);
            foreach (var file in files)
                File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "opensees", file), Path.Combine(result, file));
            folder = new GH_AssemblyFolderInfo(root);
            // Registering the folder with Grasshopper changes global state; Dispose removes it
            // again before deleting the files.
            Folders.AssemblyFolders.Add(folder);
        }

        public void Dispose()
        {
            Folders.AssemblyFolders.Remove(folder);
            // Deletes the whole tree, copied results included.
            Directory.Delete(root, true);
        }
    }

    /// <summary>The run of the test data: gravity in two steps, then wind in one.</summary>
    const string Model = @"json TigerKinLib.mGrasshopper.tgkModelAssembly {""TSolvers"": [{""LoadName"": ""gravity"", ""mAnalysis"": {""type"": 0, ""stepNums"": [2]}}, {""LoadName"": ""wind"", ""mAnalysis"": {""type"": 0, ""stepNums"": [1]}}]}";

    /// <summary>
    /// A load case given by label only, for the section reader.
    /// </summary>
    const string Gravity = @"json TigerKinLib.Models.Structure.Define.Load.tgkLoadCase {""Label"": ""gravity""}";

    [Fact]
    public void ResultReadersTakeTheLoadCaseStepsOfTheRun()
    {
        // Each test copies only the files it needs; leaving a file out is how the other test gets
        // no output.
        using (new ResultFolder("NodeDisp.xml", "ElemForce.xml", "ShellStress.xml", "ElemForceWithoutHZ3.xml"))
        {
            var c = Components($@"
                node = NodeResult
                node.modelassem = {Model}
                node.ld = wind
                node.type = disp
                frame = FrameResult
                frame.modelassem = {Model}
                frame.ld = gravity
                area = AreaResult
                area.modelassem = {Model}
                area.ld = wind
                area.step = 0
                section = FrameSectionResult
                section.modelassem = {Model}
                section.ld = {Gravity}
                section.sectionIndex = 3");

            // wind is the third line of the file: one vector per node.
            Assert.Equal(new object[] { 1.5 }, Output(c["node"], "result"));
            Assert.Equal(new object[] { new Vector3d(0, 0, 0), new Vector3d(1.2, 0, -0.8) }, Output(c["node"], "myout"));

            // gravity's two steps, one element, six forces at each end.
            var forces = c["frame"].Params.Output[0].VolatileData;
            // Paths are {step; element; end}: two steps of one element, with ends 0 and 1.
            Assert.Equal("{0;0;0} {0;0;1} {1;0;0} {1;0;1}", string.Join(" ", forces.Paths));
            // Paths[2] is step 1, end 0, which holds 100 followed by five zeros.
            Assert.Equal(new object[] { 100d, 0d, 0d, 0d, 0d, 0d }, forces.get_Branch(forces.Paths[2]).Cast<IGH_Goo>().Select(g => g.ScriptVariable()));
            // Section 3's own file, in the same layout.
            Assert.Equal(new object[] { 0.5, 1d }, Output(c["section"], "result"));
            // Only the first 13 values are checked: six at one end, six at the other, then 80 from
            // the next group.
            Assert.Equal(new object[] { 40d, 0d, 0d, 0d, 0d, 0d, -40d, 0d, 0d, 0d, 0d, 0d, 80d }, Output(c["section"], "myout").Take(13));

            // Shell values in groups of eight (one per Gauss point), transposed: row k holds value k of each point.
            // Branches are {time step; shell; row}: wind's one step holds both shells.
            var stresses = c["area"].Params.Output[0].VolatileData;
            // Two shells times eight rows gives 16 paths.
            Assert.Equal(16, stresses.PathCount);
            // area.step = 0 picks wind's only step, so every path begins with 0.
            Assert.Equal(new[] { 0 }, stresses.Paths.Select(p => p[0]).Distinct());
            // The first path is shell 0, row 0, and holds 3 and 33.
            Assert.Equal(new object[] { 3d, 33d }, stresses.get_Branch(stresses.Paths[0]).Cast<IGH_Goo>().Select(g => g.ScriptVariable()));
        }
    }

    [Fact]
    public void ResultReadersGiveNothingWithoutFileLoadCaseOrAllowedSection()
    {
        using (new ResultFolder("NodeDisp.xml"))
        {
            var c = Components($@"
                vel = NodeResult
                vel.modelassem = {Model}
                vel.ld = wind
                vel.type = vel
                quake = NodeResult
                quake.modelassem = {Model}
                quake.ld = quake
                quake.type = disp
                frame = FrameResult
                frame.modelassem = {Model}
                frame.ld = gravity
                outside = FrameSectionResult
                outside.modelassem = {Model}
                outside.ld = {Gravity}
                outside.sectionIndex = 11");
            foreach (var component in c.Values)
            {
                // None of these cases raises a message: each component stays Blank and every
                // output is empty.
                Assert.Equal(GH_RuntimeMessageLevel.Blank, ((GH_ActiveObject)component).RuntimeMessageLevel);
                Assert.All(component.Params.Output, o => Assert.Equal(0, o.VolatileData.DataCount));
            }
        }
    }

    class Near : IEqualityComparer<(double, double, double, double)>
    {
        /// <summary>
        /// Compares item by item with an absolute tolerance of 1e-9.
        /// </summary>
        public bool Equals((double, double, double, double) a, (double, double, double, double) b) =>
            new[] { a.Item1 - b.Item1, a.Item2 - b.Item2, a.Item3 - b.Item3, a.Item4 - b.Item4 }.All(d => Math.Abs(d) < 1e-9);
        /// <summary>
        /// A constant hash sends every pair on to Equals, so the tolerance alone decides.
        /// </summary>
        public int GetHashCode((double, double, double, double) obj) => 0;
    }
}
