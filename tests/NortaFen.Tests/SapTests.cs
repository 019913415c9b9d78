/*
 * Runs the SAP2000 and ETABS components against the programs the model components connect to.
 * Every definition begins with Open, which makes two model components, the ETABS one with runTime
 * 1, and opens the same test model file in each. Later components take open.result or eopen.result
 * as their model. Many checks read the model back by saving or exporting it as text to the temp
 * folder and finding rows under a bracketed table header. Components with runIt or toggle left
 * unset sit next to run ones, to show that they do nothing.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Types;
using TigerKinLib.Entities.mEntity.mDefine.mElement.General;
using TigerKinLib.mGrasshopper;
using TigerKinLib.Models.Structure.Define.Load;
using Xunit;
using static Host;

/// <summary>The SAP2000/ETABS jobs against the stand-in, each definition opening the test model
/// (data/sap/model.txt) in the running SAP2000 and ETABS first.</summary>
public class SapTests
{
    /// <summary>
    /// Resolved against the test's base directory, not the working directory.
    /// </summary>
    static readonly string ModelFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "sap", "model.txt");

    /// <summary>
    /// etabs differs from sap only in runTime 1. Solve gives open and eopen their file inputs.
    /// </summary>
    const string Open = @"
        sap = Component_MySapModel
        etabs = Component_MySapModel
        etabs.runTime = 1
        open = Component_SAPOpenfile
        open.sapmodel = sap.model
        open.runit = true
        eopen = Component_ETABSOpenfile
        eopen.sapmodel = etabs.model
        eopen.runit = true
";

    /// <summary>
    /// The file lines go after Open and before the test's own definition, so the test can wire from
    /// open and eopen.
    /// </summary>
    static Dictionary<string, GH_Component> Solve(string definition) =>
        Components(Open + $"open.file = \"{ModelFile}\"\neopen.file = \"{ModelFile}\"\n" + definition);

    /// <summary>
    /// Fixed names in the temp folder, so each run overwrites the previous run's files.
    /// </summary>
    static string Temp(string name) => Path.Combine(Path.GetTempPath(), "sap-tests-" + name);

    [Fact]
    public void FilesOpenSaveExportAndImportTheModel()
    {
        // import reads back the text export, and cases reads load cases from the imported model.
        var c = Solve($@"
            save = Component_SAPOExportFile
            save.sapmodel = open.result
            save.file = ""{Temp("saved.txt")}""
            save.runit = true
            export = Component_ETOExportFile
            export.sapmodel = eopen.result
            export.file = ""{Temp("export.txt")}""
            export.kind = TextFile
            export.runit = true
            excel = Component_ETOExportFile
            excel.sapmodel = eopen.result
            excel.file = ""{Temp("export.xlsx")}""
            excel.kind = DBTablesExcel
            excel.runit = true
            import = Component_ETABSImportfile
            import.sapmodel = eopen.result
            import.file = ""{Temp("export.txt")}""
            import.kind = DBTablesText
            import.runit = true
            cases = Component_SAPGetLoadCase
            cases.sapmodel = import.result
            cases.runIt = true
            cases.runtime = false");
        Assert.IsType<SAP2000v1.cSapModel>(Item(c["open"], "result"));
        Assert.IsType<ETABSv1.cSapModel>(Item(c["eopen"], "result"));
        // Saving and text export both reproduce the model file line for line.
        Assert.Equal(File.ReadAllLines(ModelFile), File.ReadAllLines(Temp("saved.txt")));
        Assert.Equal(File.ReadAllLines(ModelFile), File.ReadAllLines(Temp("export.txt")));
        // The stand-in writes no Excel tables; the status is not handed on, the model is.
        Assert.False(File.Exists(Temp("export.xlsx")));
        Assert.IsType<ETABSv1.cSapModel>(Item(c["excel"], "result"));
        // The imported model still has the three load cases DEAD, LIVE and MODAL.
        Assert.Equal(new[] { "DEAD", "LIVE", "MODAL" }, Output(c["cases"], "result").Select(x => x.ToString()));
    }

    [Fact]
    public void UnitsAndDegreesOfFreedomAreSetOnlyWhenRun()
    {
        // idle has no runIt, so it sets nothing. dof turns off uz, rx and ry and is saved so the
        // result can be read.
        var c = Solve($@"
            units = Component_SetSapUnit
            units.sapmodel = open.result
            units.units = kN_m_C
            units.runIt = true
            eunits = Component_SetEtabsUnit
            eunits.etmodel = eopen.result
            eunits.units = kN_mm_C
            eunits.runIt = true
            idle = Component_SetSapUnit
            idle.sapmodel = open.result
            idle.units = 1
            dof = Component_SetAnalyzeDof
            dof.sapmodel = open.result
            dof.runIt = true
            dof.uz = false
            dof.rx = false
            dof.ry = false
            save = Component_SAPOExportFile
            save.sapmodel = dof.result
            save.file = ""{Temp("dof.txt")}""
            save.runit = true");
        Assert.IsType<SAP2000v1.cSapModel>(Item(c["units"], "result"));
        Assert.IsType<ETABSv1.cSapModel>(Item(c["eunits"], "result"));
        // Without runIt the unit component outputs no model at all.
        Assert.Null(Item(c["idle"], "result"));
        Assert.Equal(true, Item(c["dof"], "success"));
        var lines = File.ReadAllLines(Temp("dof.txt"));
        int table = Array.IndexOf(lines, "[Active DOF]");
        // The line after the table name is the column header, so +2 is the row of values. With
        // three flags off it reads True, True, False, False, False, True.
        Assert.Equal("True\tTrue\tFalse\tFalse\tFalse\tTrue", lines[table + 2]);
    }

    [Fact]
    public void PointLabelsAreTheJointsWithinTheTolerance()
    {
        var c = Solve(@"
            near = Component_QueryPointLabelFormSAP
            near.sapmodel = open.result
            near.pts = [(100,100,100), (6000,0,3000.0004), (0,0,2999)]
            near.runIt = true
            loose = Component_QueryPointLabelFormSAP
            loose.sapmodel = open.result
            loose.pts = [(0,0,2999)]
            loose.tolerance = 2
            loose.runIt = true");
        // Points off every joint get no label.
        Assert.Equal(new object[] { "3" }, Output(c["near"], "labels"));
        // (6000,0,3000.0004) falls within the default tolerance of joint 3. (0,0,2999) is 1 off
        // joint 2 at (0,0,3000) and does not, but a tolerance of 2 takes it in.
        Assert.Equal(new object[] { "2" }, Output(c["loose"], "labels"));
    }

    [Fact]
    public void LoadPatternsCasesAndDefaultDesignCombos()
    {
        // combos adds the default combinations; saving from its mysapp output writes them out so
        // the rows can be read.
        var c = Solve($@"
            patterns = Component_SAPGetLoadPattern
            patterns.sapmodel = open.result
            patterns.runIt = true
            cases = Component_SAPGetLoadCase
            cases.sapmodel = open.result
            cases.runIt = true
            combos = Component_SAPAddDesignDefaultCombos
            combos.sapmodel = open.result
            combos.runIt = true
            combos.DesignConcrete = true
            save = Component_SAPOExportFile
            save.sapmodel = combos.mysapp
            save.file = ""{Temp("combos.txt")}""
            save.runit = true
            wind = Component_GenLoadPatternAttri
            wind.rt = 4");
        var patterns = Output(c["patterns"], "result").Cast<tgkLoadPattern>().ToList();
        // Pattern types come as integers: DEAD is 1 with self-weight 1, LIVE is 3 with none.
        Assert.Equal(new[] { ("DEAD", 1, 1.0), ("LIVE", 3, 0.0) }, patterns.Select(p => (p.Label, (int)p.Type, p.SelfWeightMultiplier)));
        Assert.Equal(new[] { "DEAD", "LIVE", "MODAL" }, Output(c["cases"], "result").Cast<tgkLoadCase>().Select(x => x.Label));
        Assert.Equal(true, Item(c["combos"], "result"));
        var lines = File.ReadAllLines(Temp("combos.txt")).Where(l => l.StartsWith("DSTL1") || l.StartsWith("DCON1"));
        // With DesignConcrete set, both a steel and a concrete default combination appear, each
        // DEAD + LIVE at factor 1.
        Assert.Equal(new[] { "DSTL1\tSteel\tDEAD*1;LIVE*1", "DCON1\tConcrete\tDEAD*1;LIVE*1" }, lines);
        var wind = (tgkLoadPatternAttribute)Item(c["wind"], "result");
        // rt 4 gives category D. The exposure, 0.3 and 0.02 are the defaults expected.
        Assert.Equal((tgkLoadPatternAttribute.ExposureFromType.AreaObject, tgkLoadPatternAttribute.RtTpye.D, 0.3, 0.02),
                     (wind.ExposureFrom, wind.Rt, wind.Wzero, wind.DampRatio));
    }

    [Fact]
    public void AttributesAndGroupsOfObjects()
    {
        var c = Solve(@"
            modifier = Component_FrameSetModifier
            modifier.area = 1
            modifier.shear2 = 2
            modifier.shear3 = 3
            modifier.t = 4
            modifier.m2 = 5
            modifier.m3 = 6
            modifier.mass = 7
            modifier.weight = 8
            spring = Component_AreaSpring
            spring.type = Tension
            spring.striffness = 5000
            spring.face = Top
            amod = Component_AreaModifier
            amod.membrane = 1,2,3
            amod.bending = 4,5,6
            amod.s2 = 7
            amod.s3 = 8
            amod.mass = 9
            amod.weight = 10
            frame = Component_GetGroupAssign
            frame.sapmodel = open.result
            frame.elementTpye = 1
            frame.elemLabel = 2
            frame.runit = true
            area = Component_GetGroupAssign
            area.sapmodel = open.result
            area.elementTpye = 2
            area.elemLabel = 1
            area.runit = true
            other = Component_GetGroupAssign
            other.sapmodel = open.result
            other.elementTpye = 8
            other.elemLabel = 1
            other.runit = true");
        var m = (tgkFrameAttri_FrameSetModifier)Item(c["modifier"], "result");
        // Inputs area, shear2, shear3, t, m2, m3, mass and weight carry 1 to 8 in that order, with
        // t landing in Torsion.
        Assert.Equal(new[] { 1.0, 2, 3, 4, 5, 6, 7, 8 }, new[] { m.Area, m.Shear2, m.Shear3, m.Torsion, m.M2, m.M3, m.Mass, m.Weight });
        var s = (tgkAreaAttri_Spring)Item(c["spring"], "result");
        // Outward and Replace are not inputs; both are expected true.
        Assert.Equal((tgkAreaAttri_Spring.SpringType.Tension, 5000.0, tgkAreaAttri_Spring.FaceType.Top, true, true),
                     (s.Type, s.Stiffness, s.Face, s.Outward, s.Replace));
        var a = (tgkAreaAttri_Modifier)Item(c["amod"], "result");
        Assert.Equal(new[] { 1.0, 2, 3, 4, 5, 6, 7, 8, 9, 10 },
                     new[] { a.Membrane.X, a.Membrane.Y, a.Membrane.Z, a.Bending.X, a.Bending.Y, a.Bending.Z, a.S2, a.S3, a.Mass, a.Weight });
        // Element type 1 with label 2 is frame 2, in groups ALL and BEAMS. Type 2 with label 1 is
        // area 1, in ALL only.
        Assert.Equal(new object[] { "ALL", "BEAMS" }, Output(c["frame"], "names"));
        Assert.Equal(new object[] { "ALL" }, Output(c["area"], "names"));
        // A code outside 1 to 7 reads no groups, and the model is still handed on.
        Assert.Empty(Output(c["other"], "names"));
        Assert.IsType<SAP2000v1.cSapModel>(Item(c["other"], "result"));
    }

    [Fact]
    public void SectionsOfObjectsAndOfTheModel()
    {
        // frame, area and off have no sapmodel input, and off has no toggle.
        var c = Solve(@"
            frame = Component_GetFrameSection
            frame.toggle = true
            frame.type = 0
            frame.label = 2
            area = Component_GetFrameSection
            area.toggle = true
            area.type = 1
            area.label = 1
            off = Component_GetFrameSection
            off.type = 0
            off.label = 2
            db = Component_ParseDBSection
            db.sapmodel = open.result
            db.runIt = true
            idle = Component_ParseDBSection
            idle.sapmodel = open.result");
        // Type 0 reads a frame's section and type 1 an area's.
        Assert.Equal("BM300X600", Item(c["frame"], "secName"));
        Assert.Empty(c["frame"].RuntimeMessages(GH_RuntimeMessageLevel.Error));
        Assert.Equal("WALL200", Item(c["area"], "secName"));
        // Without toggle the section name is empty, not null.
        Assert.Equal("", Item(c["off"], "secName"));
        var sections = Output(c["db"], "result").Cast<tgkFrameSection_Rectangle>().ToList();
        // The model's sections parse into rectangles, with B and H taken from their sizes, such as
        // COL400 at 400 × 400.
        Assert.Equal(new[] { ("COL400", 400.0, 400.0), ("BM300X600", 300.0, 600.0) }, sections.Select(x => (x.Label, x.B, x.H)));
        // Their material comes across as concrete with E 30000.
        Assert.Equal((SAP2000v1.eMatType.Concrete, 30000.0), (sections[0].Material.MatType, sections[0].Material.E));
        // idle has no runIt, so it parses nothing.
        Assert.Empty(Output(c["idle"], "result"));
    }

    [Fact]
    public void WithoutAModelOrRunTheJobsDoNothing()
    {
        // none has runIt but no model; the others have a model but no runIt.
        var c = Solve(@"
            none = Component_SAPGetLoadPattern
            none.runIt = true
            idle = Component_SAPGetLoadPattern
            idle.sapmodel = open.result
            ecases = Component_SAPGetLoadCase
            ecases.sapmodel = eopen.result
            combos = Component_SAPAddDesignDefaultCombos
            combos.sapmodel = open.result
            groups = Component_GetGroupAssign
            groups.sapmodel = open.result
            groups.elementTpye = 1
            groups.elemLabel = 2");
        // A missing model is a warning naming the sapmodel input, not an error.
        Assert.Contains(c["none"].RuntimeMessages(GH_RuntimeMessageLevel.Warning), m => m.Contains("sapmodel"));
        Assert.Empty(Output(c["none"], "result"));
        Assert.Empty(Output(c["idle"], "result"));
        Assert.Empty(Output(c["ecases"], "result"));
        // The combo component still outputs false when idle, where the others output nothing.
        Assert.Equal(false, Item(c["combos"], "result"));
        Assert.Empty(Output(c["groups"], "names"));
    }

    static List<List<double>> Branches(GH_Component c, string name)
    {
        // Throws if no output has that name.
        var data = c.Params.Output.First(p => p.Name == name).VolatileData;
        // One list per branch, in path order. Each item's script value is converted to double, so
        // integers and doubles both come out as doubles.
        return data.Paths.Select(path => data.get_Branch(path).Cast<IGH_Goo>().Select(g => Convert.ToDouble(g.ScriptVariable())).ToList()).ToList();
    }

    [Fact]
    public void FloorComfortRecipeDefinesTheWalkingCasesAndReadsTheAccelerations()
    {
        // Working folder for the recipe; the model saved for the run is read from here.
        var work = Temp("comfort");
        // Steps of 0.005 over 0.01 give three samples, at times 0, 0.005 and 0.01.
        var c = Solve($@"
            walk = ComfortLoadWalk
            walk.f = 2.2
            walk.deltaT = 0.005
            walk.timeSpan = 0.01
            recipe = Component_SlabComfortRecipe_Walk
            recipe.walkLoad = walk.result
            recipe.deadName = DEAD
            recipe.liveName = LIVE
            recipe.livescaleFac = 0.5
            recipe.unitLoadPoint = [(0,0,3000)]
            recipe.resultGetPoint = [(6000,0,3000)]
            recipe.model = new TigerKinLib.mGrasshopper.tgkModelAssembly
            recipe.workdir = ""{work}""
            idle = Component_RunRecipe
            idle.runIt = false
            idle.sapmodel = open.result
            idle.recipe = recipe.result
            run = Component_RunRecipe
            run.runIt = true
            run.sapmodel = open.result
            run.recipe = recipe.result
            comfort = Component_GetFlrComortResult
            comfort.recipe = run.myrecipe");
        // The walk at f = 2.2 yields two load cases, one named for 2.2 and one for 1.6.
        Assert.Equal(new object[] { "WALK1_2.2", "WALK1_1.6" }, Output(c["recipe"], "loadNames"));
        // idle does not run, so it passes on no recipe.
        Assert.Empty(Output(c["idle"], "myrecipe"));
        // The result point (6000,0,3000) is joint 3.
        Assert.Equal(new object[] { "3" }, Output(c["comfort"], "pointLabels"));
        Assert.Equal(new object[] { "WALK1_2.2", "WALK1_1.6" }, Output(c["comfort"], "loadNames"));
        Assert.Equal(new[] { new List<double> { 0, 0.005, 0.01 }, new List<double> { 0, 0.005, 0.01 } }, Branches(c["comfort"], "times"));
        // One branch per load case, in the same order as loadNames.
        Assert.Equal(new[] { new List<double> { 0, -0.021, -0.034 }, new List<double> { 0, -0.012, -0.019 } }, Branches(c["comfort"], "values"));
        // The model saved for the run holds what the recipe defined.
        var saved = File.ReadAllLines(Path.Combine(work, "FlrComfort_WalkLoad.sdb"));
        // Finds the first row starting with start at or after the table's header, and throws if
        // there is none.
        string Row(string table, string start) => saved.SkipWhile(l => l != "[" + table + "]").First(l => l.StartsWith(start));
        // The unit load point (0,0,3000) is joint 2, loaded with -1 under pattern UNIT1.
        Assert.Equal("2\tUNIT1\t0\t0\t-1\t0\t0\t0", Row("Joint Loads", "2\t"));
        // The mass source takes LIVE scaled by livescaleFac, 0.5.
        Assert.Equal("FlrComfort\tFalse\tFalse\tTrue\tTrue\tLIVE\t0.5", Row("Mass Source", "FlrComfort\tFalse\tFalse\tTrue\tTrue\tLIVE"));
        Assert.Equal("WALK1_1.6\tLinearHistory\t\t1\t2\t0.005\t0.05", Row("Load Cases", "WALK1_1.6"));
        // The 1.6 case applies UNIT1 with the WALK_1.6 function.
        Assert.Equal("WALK1_1.6\tLoad\tUNIT1\tWALK_1.6\t1\t1\t0", Row("Case Loads", "WALK1_1.6"));
    }

    [Fact]
    public void SteelDesignCombosGroupsAndSectionsToVerify()
    {
        // deflection marks COMB2 only and strength marks both. all has no group and writes a row
        // named All, while beams writes BEAMS.
        var c = Solve($@"
            deflection = Component_SAPSetComboDeflection
            deflection.sapmodel = open.result
            deflection.combos = [COMB2]
            deflection.runIt = true
            strength = Component_SAPSetComboStrength
            strength.sapmodel = open.result
            strength.combos = [COMB1, COMB2]
            strength.runIt = true
            all = Component_SAPSetGroup
            all.sapmodel = open.result
            all.runIt = true
            beams = Component_SAPSetGroup
            beams.sapmodel = open.result
            beams.group = json TigerKinLib.TgkEntity.Define.Group.tgkGroup {{""Label"": ""BEAMS""}}
            beams.runIt = true
            verify = Component_VerifySections
            verify.sapmodel = open.result
            verify.runIt = true
            idle = Component_VerifySections
            idle.sapmodel = open.result
            notsap = Component_VerifySections
            notsap.sapmodel = eopen.result
            notsap.runIt = true
            save = Component_SAPOExportFile
            save.sapmodel = verify.result
            save.file = ""{Temp("design.txt")}""
            save.runit = true");
        var saved = File.ReadAllLines(Temp("design.txt"));
        // Skip(1) drops the table name and keeps the column header.
        var combos = saved.SkipWhile(l => l != "[Combinations]").Skip(1).Take(3).ToList();
        // COMB1 is in the strength list only; COMB2, in both lists, has both flags set.
        Assert.Equal(new[] { "Name\tDesign\tCases\tSteelDeflection\tSteelStrength", "COMB1\t\tDEAD*1.3;LIVE*1.5\tFalse\tTrue",
                             "COMB2\t\tDEAD*1;LIVE*1\tTrue\tTrue" }, combos);
        // Skip(2) drops the table name and the column header.
        Assert.Equal(new[] { "All\tTrue", "BEAMS\tTrue" }, saved.SkipWhile(l => l != "[Steel Design Groups]").Skip(2).Take(2));
        // One section to verify, that of frame 2.
        Assert.Equal(1, Item(c["verify"], "num"));
        Assert.Equal(new object[] { "2" }, Output(c["verify"], "names"));
        // idle reports a count of 0 and hands on no model.
        Assert.Equal(new object[] { 0 }, Output(c["idle"], "num"));
        Assert.Empty(Output(c["idle"], "result"));
        // An ETABS model given to the verify component raises no error.
        Assert.Empty(c["notsap"].RuntimeMessages(GH_RuntimeMessageLevel.Error));
    }

    [Fact]
    public void StoryDriftsOfACaseOrCombination()
    {
        // combo reads a combination and live a load case; idle lacks runIt.
        var c = Solve(@"
            combo = Component_GetSotryDrift
            combo.sapmodel = eopen.result
            combo.loadName = COMB1
            combo.runIt = true
            live = Component_GetSotryDrift
            live.sapmodel = eopen.result
            live.loadName = LIVE
            live.runIt = true
            idle = Component_GetSotryDrift
            idle.sapmodel = eopen.result
            idle.loadName = LIVE");
        Assert.Equal(new object[] { "Story2", "Story1" }, Output(c["combo"], "stories"));
        Assert.Equal(new object[] { "X", "Y" }, Output(c["combo"], "direction"));
        // Stories come top first, each with its direction and drift in matching order.
        Assert.Equal(new object[] { 0.00062, 0.00051 }, Output(c["combo"], "drift"));
        // Each row carries the load name it was read for.
        Assert.Equal(new object[] { "LIVE", "LIVE" }, Output(c["live"], "loadcase"));
        Assert.Empty(Output(c["idle"], "drift"));
    }

    [Fact]
    public void StoryTablesTakeOneHeightForAllAndRefuseListsOfAnotherLength()
    {
        var c = Solve(@"
            stories = Component_GenFlrInfForETABS
            stories.baseElevation = 100
            stories.numberStories = 3
            stories.storyHeights = 3000
            stories.spliceAbove = [false, true, false]
            wrong = Component_GenFlrInfForETABS
            wrong.baseElevation = 0
            wrong.numberStories = 3
            wrong.storyHeights = [3000, 4000]");
        var s = (tgkStoryInf)Item(c["stories"], "result");
        Assert.Equal(new[] { "Story1", "Story2", "Story3" }, s.StoryNames);
        // Base 100 plus the one height 3000 gives 3100, then 3000 more per story: 6100 and 9100.
        Assert.Equal(new[] { 3100.0, 6100, 9100 }, s.StoryElevations);
        Assert.Equal(new[] { false, true, false }, s.SpliceAbove);
        Assert.Empty(Output(c["wrong"], "result"));
        // Two heights for three stories is refused with an error naming storyHeights, and no table
        // is output.
        Assert.Contains(c["wrong"].RuntimeMessages(GH_RuntimeMessageLevel.Error), m => m.Contains("storyHeights"));
    }

    [Fact]
    public void CutsGeneralizedDisplacementsAndInsertionPoints()
    {
        var c = Solve(@"
            cuts = Component_GetNameListOfCuts
            cuts.sapmodel = open.result
            cuts.runIt = true
            gd = Component_GetNameListOfGenealDispl
            gd.sapmodel = open.result
            gd.runIt = true
            idle = Component_GetNameListOfCuts
            idle.sapmodel = open.result
            insert = Component_InsertPoint
            insert.frame = json TigerKinLib.mGrasshopper.tgkFrameObject {""Label"": ""B1""}
            insert.Position = TopCenter
            insert.Mirror2 = true");
        // The model has section cuts SC1 and SC2 and one generalized displacement, GD1.
        Assert.Equal(new object[] { "SC1", "SC2" }, Output(c["cuts"], "result"));
        Assert.Equal(new object[] { "GD1" }, Output(c["gd"], "result"));
        Assert.Empty(Output(c["idle"], "result"));
        var f = (tgkFrameObject)Item(c["insert"], "frame");
        // Position and Mirror2 come from the inputs; Mirror3 and StiffTransform stay false.
        Assert.Equal(("B1", PositionPoint.TopCenter, true, false, false), (f.Label, f.CardinalPoint, f.Mirror2, f.Mirror3, f.StiffTransform));
    }

    [Fact]
    public void GetModelReadsAllOrSelectedObjects()
    {
        // The program's selection: frame 2 and point 4.
        File.WriteAllText(Temp("selected.txt"), File.ReadAllText(ModelFile) + "[Selection]\nObjectType\tName\n2\t2\n1\t4\n\n");
        // viaEtabs reads through the ETABS model with runtime false, while unlinked leaves runtime
        // at its default. reopen loads the copy that holds the selection.
        var c = Solve($@"
            all = Component_GetModel
            all.sapmodel = open.result
            all.toggle = true
            viaEtabs = Component_GetModel
            viaEtabs.sapmodel = eopen.result
            viaEtabs.runtime = false
            viaEtabs.toggle = true
            unlinked = Component_GetModel
            unlinked.sapmodel = eopen.result
            unlinked.toggle = true
            reopen = Component_SAPOpenfile
            reopen.sapmodel = sap.model
            reopen.file = ""{Temp("selected.txt")}""
            reopen.runit = true
            selected = Component_GetModel
            selected.sapmodel = reopen.result
            selected.toggle = true
            selected.selected = true");
        Assert.Equal(new object[] { "1", "2", "3", "4" }, Output(c["all"], "pointlabels"));
        // Point 3 sits at (6000,0,3000).
        Assert.Equal(new Rhino.Geometry.Point3d(6000, 0, 3000), Output(c["all"], "points")[2]);
        Assert.Equal(new object[] { "1", "2", "3" }, Output(c["all"], "framelabels"));
        Assert.Equal(new Rhino.Geometry.Point3d(0, 0, 3000), ((Rhino.Geometry.Curve)Item(c["all"], "frames")).PointAtEnd);
        Assert.Equal(new object[] { "1" }, Output(c["all"], "arealabels"));
        Assert.Empty(Output(c["all"], "links"));
        // Read through the ETABS model with runtime false, the frame labels match those read
        // through SAP2000.
        Assert.Equal(Output(c["all"], "framelabels"), Output(c["viaEtabs"], "framelabels"));
        // With an ETABS model and runtime left at its default, the component reports that exact
        // error text and reads nothing.
        Assert.Contains("未连接到SAP2000！", c["unlinked"].RuntimeMessages(GH_RuntimeMessageLevel.Error));
        Assert.Empty(Output(c["unlinked"], "pointlabels"));
        // With selected set, only the selection is read: point 4, frame 2 and no areas.
        Assert.Equal(new object[] { "4" }, Output(c["selected"], "pointlabels"));
        Assert.Equal(new object[] { "2" }, Output(c["selected"], "framelabels"));
        Assert.Empty(Output(c["selected"], "arealabels"));
    }

    [Fact]
    public void GenXNBJBuildsAWallWithALinkOnTopAndPreviewsThem()
    {
        // Doubled braces become single JSON braces after string.Format, and {0} becomes the
        // component name.
        const string Sections = @"
            {0}.linksec = json TigerKinLib.mGrasshopper.tgkLinkSectionBase {{""Label"": ""LD1""}}
            {0}.wallsec = json TigerKinLib.mGrasshopper.tgkAreaSection {{""Label"": ""WALL200""}}";
        // up gets the same sections but a vertical direction.
        var c = Solve("xnbj = Component_GenXNBJ" + string.Format(Sections, "xnbj") + @"
            xnbj.position = 1000,0,3000
            xnbj.vector = 0,2,1
            xnbj.linkrotate = 90
            up = Component_GenXNBJ" + string.Format(Sections, "up") + @"
            up.position = 0,0,0
            up.vector = 0,0,1");
        var x = (tgkWallType_XNBJ)Item(c["xnbj"], "result");
        Assert.Equal(("LD1", "WALL200", 90.0), (x.LinkSection.Label, x.WallSection.Label, x.LinkRotate));
        // Along the plan direction only, 1500 wide and 3000 − 400 high; the link up to the floor above.
        Assert.Equal(new[] { (1000.0, 0.0, 3000.0), (1000, 1500, 3000), (1000, 1500, 5600), (1000, 0, 5600) }, x.WallCorners.Select(p => (p.X, p.Y, p.Z)));
        Assert.Equal(((1000.0, 750.0, 5600.0), (1000.0, 750.0, 6000.0)), ((x.LinkStart.X, x.LinkStart.Y, x.LinkStart.Z), (x.LinkEnd.X, x.LinkEnd.Y, x.LinkEnd.Z)));
        var comp = (NortaFen.SAP2000.Component_GenXNBJ)c["xnbj"];
        // The component keeps one wall mesh with a colour per corner, and one link curve that ends
        // at the floor above.
        Assert.Equal(4, Assert.Single(comp.walls).VertexColors.Count);
        Assert.Equal(new Rhino.Geometry.Point3d(1000, 750, 6000), Assert.Single(comp.links).PointAtEnd);
        var args = new GH_PreviewArgs();
        comp.DrawViewportMeshes(args);
        // The preview draws the wall in false colours, its edges in red and the link in blue, in
        // that order.
        Assert.Equal(new[] { "false colors", "wires Red", "curve Blue" }, args.Display.Drawn.Select(d => d.Key));
        // A wall needs a direction in plan.
        Assert.Contains(c["up"].RuntimeMessages(GH_RuntimeMessageLevel.Error), m => m.Contains("horizontal"));
        // After the error no wall is kept.
        Assert.Empty(((NortaFen.SAP2000.Component_GenXNBJ)c["up"]).walls);
    }

    [Fact]
    public void ModePointMovesAPointAndMergesOneMovedOntoAnother()
    {
        // off has toggle false; none asks for joint 9, which the model does not have.
        var c = Solve(@"
            move = Component_ModePoint
            move.toggle = true
            move.label = 2
            move.vector = 0,500,100
            merge = Component_ModePoint
            merge.toggle = true
            merge.label = 4
            merge.vector = 0,0,3000
            off = Component_ModePoint
            off.toggle = false
            off.label = 1
            off.vector = 0,0,100
            none = Component_ModePoint
            none.toggle = true
            none.label = 9
            none.vector = 0,0,100");
        // Joint 2 at (0,0,3000) moved by (0,500,100) lands at (0,500,3100).
        Assert.Equal(("2", new Rhino.Geometry.Vector3d(0, 500, 3100)), ((string)Item(c["move"], "label"), (Rhino.Geometry.Vector3d)Item(c["move"], "result")));
        // Joint 4 moved by (0,0,3000) lands on joint 3's position, (6000,0,3000), so the label
        // reported is 3.
        Assert.Equal(("3", new Rhino.Geometry.Vector3d(6000, 0, 3000)), ((string)Item(c["merge"], "label"), (Rhino.Geometry.Vector3d)Item(c["merge"], "result")));
        // Reads the SAP2000 model directly to check what the merge left behind.
        var sap = TigerKinLib.CSI.SAP2000.General.SapModel;
        int n = 0;
        string[] names = null;
        string p1 = null, p2 = null;
        sap.PointObj.GetNameList(ref n, ref names);
        sap.FrameObj.GetPoints("3", ref p1, ref p2);
        Assert.Equal(new[] { "1", "2", "3" }, names);
        // After the merge only joints 1 to 3 remain, and frame 3 has joint 3 at both ends.
        Assert.Equal(("3", "3"), (p1, p2));
        // With toggle false nothing moves: the label comes back as given, with a zero vector.
        Assert.Equal(("1", Rhino.Geometry.Vector3d.Zero), ((string)Item(c["off"], "label"), (Rhino.Geometry.Vector3d)Item(c["off"], "result")));
        // A label that names no joint gives an error that includes the label.
        Assert.Contains(c["none"].RuntimeMessages(GH_RuntimeMessageLevel.Error), m => m.Contains("9"));
    }
}
