/*
 * Checks that the analysis-setting components turn their text inputs into the expected settings
 * objects. Each test writes a small definition of named components and their inputs, solves it
 * once with Host.Solve, then casts each named result to its settings type. It compares the
 * result's enum, numbers and lists with what the inputs should give.
 */
using System.Collections.Generic;
using TigerKinLib.mGrasshopper;
using Xunit;

public class AnalysisSettingsTests
{
    [Fact]
    public void NamedValuesBecomeTheEnumOfEachSetting()
    {
        // Some types are given as numbers and one by name; the asserts below expect 3 to read as
        // KrylovNewton, 1 as RCM, 4 as SuperLU and 6 as RelativeTotalNormDispIncr, while Penalty
        // is taken as named.
        var result = Host.Solve(@"
            a = Component_OSAlgorithm
            a.type = 3
            c = OSConstraint
            c.type = Penalty
            n = OSNumberer
            n.type = 1
            s = OStgkAnalyzeSystem
            s.type = 4
            t = OStgkTest
            t.type = 6
            t.tole = 1e-6
            t.nubmer = 25");
        Assert.Equal(tgkAlgorithm.KrylovNewton, ((tgkAnalyzeAlgorithm)result("a")).Type);
        Assert.Equal(tgkConstraint.Penalty, ((tgkAnalyzeConstraint)result("c")).Type);
        Assert.Equal(tgkNumberer.RCM, ((tgkAnalyzeNumberer)result("n")).Type);
        Assert.Equal(tgkSystem.SuperLU, ((tgkAnalyzeSystem)result("s")).Type);
        var test = (tgkAnalyzeTest)result("t");
        // The test setting's tolerance and iteration count come from its tole and nubmer inputs,
        // so 1e-6 and 25 must come back unchanged.
        Assert.Equal((tgkTest.RelativeTotalNormDispIncr, 1e-6, 25), (test.Type, test.Tolerance, test.MaxIterations));
    }

    [Fact]
    public void AnalysisKeepsItsStepsOrDefaultsToOneStep()
    {
        // The second analysis sets only its type, so it checks what happens when no step counts or
        // step names are given.
        var result = Host.Solve(@"
            given = OStgkAnalyzeAnalysis
            given.type = 1
            given.stepNum = [10, 20]
            given.infofEachStep = [gravity, quake]
            fallback = OStgkAnalyzeAnalysis
            fallback.type = 0");
        var given = (tgkAnalyzeAnalysis)result("given");
        Assert.Equal(tgkAnalysis.Transient, given.Type);
        Assert.Equal(new List<int> { 10, 20 }, given.AnalysisStepNum);
        Assert.Equal(new List<string> { "gravity", "quake" }, given.InfoOfEachStep);
        // With no stepNum input, the step list falls back to the single value 1.
        Assert.Equal(new List<int> { 1 }, ((tgkAnalyzeAnalysis)result("fallback")).AnalysisStepNum);
    }

    [Fact]
    public void IntegratorsHoldTheirKindAndArguments()
    {
        // NewMark gets gamma and beta but no third argument, and HHT gets only alpha, so the
        // asserts show how unset arguments are filled.
        var result = Host.Solve(@"
            load = OSIntegratorLoadControl
            load.Lambda = 0.1
            arc = OSIntegratorArcLen
            arc.arclength = 1
            arc.alpha = 6
            newmark = OSIntegratorNewMark
            newmark.gamma = 0.5
            newmark.beta = 0.25
            hht = OSIntegratorHHT
            hht.alpha = 0.9");
        var load = (tgkAnalyzeIntegrator)result("load");
        Assert.Equal((tgkIntegrator.LoadControl, 0.1), (load.Type, load.LC_dLambda1));
        Assert.Equal(new List<double> { 1, 6 }, ((tgkAnalyzeIntegrator)result("arc")).Values);
        // Values keeps the input order, and the unset third NewMark argument comes back as 0.
        Assert.Equal(new List<double> { 0.5, 0.25, 0 }, ((tgkAnalyzeIntegrator)result("newmark")).Values);
        Assert.Equal(tgkIntegrator.HHT, ((tgkAnalyzeIntegrator)result("hht")).Type);
    }

    [Fact]
    public void DisplacementControlTargetsAModelNode()
    {
        // The node input "1,2,3000" is read as a point with X 1, Y 2 and Z 3000, and the model
        // input is built from a type name with new.
        var result = Host.Solve(@"
            d = OSIntegratorDisplControl
            d.Node = 1,2,3000
            d.dof = 1
            d.delta = 0.5
            d.model = new TigerKinLib.mGrasshopper.tgkModelAssembly");
        var displ = (tgkAnalyzeIntegrator)result("d");
        // The delta input becomes the first entry of Values, next to the node, dof and type.
        Assert.Equal((tgkIntegrator.DisplControl, 1, 3000d, 1, 0.5), (displ.Type, displ.Node.X, displ.Node.Z, displ.Dof, displ.Values[0]));
        Assert.IsType<tgkModelAssembly>(displ.Model);
    }
}
