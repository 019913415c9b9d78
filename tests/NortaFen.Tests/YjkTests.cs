/*
 * Drives the YJK-facing Grasshopper components end to end. Each test passes Components a script
 * that names components and their types, and wires inputs as other.output. It then checks the
 * Output lists, the files written to a per-instance temp folder, and what Read loads back from
 * those files. Tests that talk to a running YJK point the static YJKRunInfo.ProjectFile at a file,
 * and Dispose clears it and deletes the folder. xUnit builds a new instance for each test, so each
 * test gets its own folder.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using APIData;
using Grasshopper.Kernel;
using Rhino.Geometry;
using TigerKinLib.CSIGHComp.Wrapper.ObjectModel;
using TigerKinLib.mGrasshopper;
using Xunit;
using static Host;
using YJKAPI.YJKDataForDotNet;
using YJKAPI.YJKDataForDotNet.YJKInfo;

/// <summary>The YJK jobs over a small model file (data/yjk/model.ydb: two storeys of one standard floor, four beams, one slab, one wall).</summary>
public class YjkTests : IDisposable
{
    /// <summary>
    /// Fixtures are found under data/yjk beside the test assembly, so they must be copied to the
    /// build output.
    /// </summary>
    static readonly string data = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "yjk");
    static readonly string model = Path.Combine(data, "model.ydb");
    /// <summary>
    /// The Guid "N" form gives 32 hex digits with no hyphens, so each instance writes into its own
    /// empty folder and never sees another test's files.
    /// </summary>
    readonly string dir = Path.Combine(Path.GetTempPath(), "yjk-tests-" + Guid.NewGuid().ToString("N"));

    public YjkTests() => Directory.CreateDirectory(dir);

    public void Dispose()
    {
        // The property is static, so clearing it stops a path set by one test from carrying into
        // tests that set none, such as the foundation link test.
        YJKRunInfo.ProjectFile = null;
        // The recursive delete also removes any project subfolders a test wrote.
        Directory.Delete(dir, true);
    }

    /// <summary>
    /// Only Error-level messages count, so warnings or remarks would not satisfy the failure test.
    /// </summary>
    static IList<string> Errors(GH_Component c) => c.RuntimeMessages(GH_RuntimeMessageLevel.Error);

    /// <summary>
    /// A fresh reader on each call loads a written ydb back, so its records can be checked apart
    /// from the component outputs.
    /// </summary>
    static Hi_DbModelData Read(string path) => new CsToYjk.Hi_AddToAndReadYjk().ReadYdb(path);

    [Fact]
    public void AModelFileGivesItsFloorsAndOneStandardFloorsBeamsAndSlabs()
    {
        // f, b and s all read r's result. none asks for standard floor 2, which the model lacks,
        // and off shows a read with runIt false.
        var c = Components($@"
            r = Component_GetDBFromYDB
            r.runIt = true
            r.ydbPath = {model}
            f = Component_GetStdInf
            f.DB = r.result
            b = Component_BeamSegByStdFlr
            b.modelData = r.result
            b.stdFlrID = 1
            s = Component_SlabByStdFlr
            s.modelData = r.result
            s.stdFlrID = 1
            s.tolerance = 1
            none = Component_BeamSegByStdFlr
            none.modelData = r.result
            none.stdFlrID = 2
            off = Component_GetDBFromYDB
            off.runIt = false
            off.ydbPath = {model}");
        // Each storey takes its standard floor's members: beams at its top, columns up from its bottom.
        Assert.Equal(8, Output(c["r"], "beams").Count);
        // Column 4 runs from 3000, the upper storey's bottom level given by mylb, up to 6000.
        var column = (Curve)Output(c["r"], "columns")[4];
        Assert.Equal((3000d, 6000d), (column.PointAtStart.Z, column.PointAtEnd.Z));
        // Both storeys use standard floor 1, which is how four beams become eight.
        Assert.Equal(new List<object> { 1, 1 }, Output(c["f"], "stdflrs"));
        Assert.Equal(new List<object> { 0, 3000 }, Output(c["f"], "mylb"));
        Assert.Equal(new List<object> { 1, 2 }, Output(c["f"], "result"));
        var lines = Output(c["b"], "Lines").Cast<Curve>().ToList();
        // Segment IDs come out as 1 to 4, and the first segment's line ends at (6000,0,0).
        Assert.Equal(new[] { 1, 2, 3, 4 }, Output(c["b"], "result").Cast<Mdl_BeamSeg>().Select(x => x.ID));
        Assert.Equal(new Point3d(6000, 0, 0), lines[0].PointAtEnd);
        var slab = (Brep)Output(c["s"], "breps").Single();
        var box = slab.GetBoundingBox(true);
        // The single slab's box spans 0 to 6000 in X and Y at Z 0.
        Assert.Equal((new Point3d(0, 0, 0), new Point3d(6000, 6000, 0)), (box.Min, box.Max));
        // A standard floor that does not exist gives an empty list, not an error.
        Assert.Empty(Output(c["none"], "result"));
        // With runIt false there is no item, or only a null one, so SingleOrDefault gives null.
        Assert.Null(Output(c["off"], "result").SingleOrDefault());
    }

    [Fact]
    public void LoadsDefinedAndAppliedInADataFuncGoIntoTheWrittenModel()
    {
        // The data func is threaded from df through g, a, p, sl and sa to m, each step taking the
        // last one's dataFunc, so every load lands in the one model that m turns back into a
        // database for export. 梁 means beam, 均布荷载 a uniform load and 集中荷载 a concentrated load.
        var c = Components($@"
            r = Component_GetDBFromYDB
            r.runIt = true
            r.ydbPath = {model}
            b = Component_BeamSegByStdFlr
            b.modelData = r.result
            b.stdFlrID = 1
            s = Component_SlabByStdFlr
            s.modelData = r.result
            s.stdFlrID = 1
            s.tolerance = 1
            df = Component_BuildDataFunc
            df.runflag = true
            df.data = r.result
            g = Component_DefGeneralLoad
            g.dataFunc = df.result
            g.elemkind = 梁
            g.type = 均布荷载
            g.value = [5]
            a = Component_ApplyBeamLoad
            a.datafunc = g.dataFunc
            a.beamsegs = b.result
            a.loadsect = g.result
            p = Component_DefBeamLoad
            p.dataFunc = a.datafunc
            p.type = 集中荷载
            p.value = [20, 3000]
            sl = Component_DefSlabLoad
            sl.dataFunc = p.dataFunc
            sl.value = 3
            sa = Component_ApplySlabLoad
            sa.datafunc = sl.dataFunc
            sa.slab = s.result
            sa.loadsec = sl.result
            sa.curves = [(polyline 1000,1000,0; 5000,1000,0), (polyline 1000,1000,0; 9000,1000,0)]
            m = Component_GetDBFromModelControler
            m.runIt = true
            m.dataFunc = sa.datafunc
            e = Component_ExportYDB
            e.runIt = true
            e.DB = m.result
            e.dir = {dir}
            e.filename = loaded
            idle = Component_ExportYDB
            idle.runIt = false
            idle.DB = m.result
            idle.dir = {dir}
            idle.filename = idle");
        // The export returns the full path: dir, then filename with .ydb added.
        Assert.Equal(Path.Combine(dir, "loaded.ydb"), Output(c["e"], "result").Single());
        var back = Read(Path.Combine(dir, "loaded.ydb"));
        // Sections keep definition order: the uniform beam load with value 5, the concentrated one
        // with 20 and 3000, then the slab load, whose stored values hold 0.2 after the 3 given.
        Assert.Equal(new[] { "12 1 5", "12 4 20,3000", "65 71 3,0.2" }, back.m_LoadSect.Select(l => $"{l.ElemKind} {l.LoadType} {l.Values}"));
        // Only the uniform section is applied to beams, once per segment, giving loads for
        // segments 1 to 4; the concentrated section is defined but never applied.
        Assert.Equal(new[] { 1, 2, 3, 4 }, back.m_BeamLoad.Select(l => l.BeamSegID));
        // Only the curve that lies on the slab carries the line load.
        var line = Assert.Single(back.m_SlabLineLoad);
        // The kept curve runs from X 1000 to 5000 inside the 0 to 6000 slab, so X2 is 5000, while
        // the curve to 9000 leaves the slab. LoadSectID 3 is the third, slab section.
        Assert.Equal((3, 5000d), (line.LoadSectID, line.X2));
        // A switched-off export gives an empty string and writes no file.
        Assert.Equal("", Output(c["idle"], "result").Single());
        Assert.False(File.Exists(Path.Combine(dir, "idle.ydb")));
    }

    [Fact]
    public void MembersAndAnInfillWallWrittenIntoAModelFile()
    {
        var c = Components($@"
            r = Component_GetDBFromYDB
            r.runIt = true
            r.ydbPath = {model}
            sec = Component_FillWallSec
            sec.bulkdensity = 8
            sec.thick = 200
            w = Component_GneFillWall
            w.sec = sec.result
            w.stdFlrID = 1
            w.startPoint = 0,0,0
            w.endPoint = 6000,0,500
            x = Component_ExportYDB2
            x.runIt = true
            x.DB = r.result
            x.addition = w.result
            x.dir = {dir}
            x.filename = wall
            skin = Component_SkinLOad
            skin.skinkind = WindXPlus
            skin.stype = ShapeFactor
            skin.dir = Normal
            skin.value = 1.3
            d = Component_GenDias
            d.node = new APIData.Mdl_jc_node
            d.kind = new TigerKinLib.Entity.Wrapper.FoundationWrapper.Section.tgkDiasSection
            d.ex = 100
            d.ey = -100
            d.ang = 30
            d.idaispilelen = 12000
            d.dBotElevat = -15000
            d.isBGAbs = true");
        var back = Read(Path.Combine(dir, "wall.ydb"));
        // The wall takes the model's joints at its ends, a new grid between them and an infill section.
        Assert.Equal(4, back.m_Joint.Count);
        var grid = back.m_Grid.Last();
        // Grid 5 comes after the model's grids and joins joints 1 and 2.
        Assert.Equal((5, 1, 2), (grid.ID, grid.Jt1ID, grid.Jt2ID));
        var sect = Assert.Single(back.m_WallSect);
        // Thick and Density carry the section's inputs 200 and 8.
        Assert.Equal((1, 200, 8), (sect.Kind, sect.Thick, sect.Density));
        // The last wall segment sits on the new grid 5 and uses the only wall section.
        Assert.Equal((5, sect.ID), (back.m_WallSeg.Last().GridID, back.m_WallSeg.Last().SectID));
        // skin and d are not written to the file; these checks only show that their outputs carry
        // their inputs.
        var skin = (tgkAreaUniformLoad)Output(c["skin"], "result").Single();
        Assert.Equal((eSkinLoadKind.WindXPlus, eSkinLoadStyle.ShapeFactor, eSkinLoadDir.Normal, 1.3), (skin.Kind, skin.Style, skin.Dir, skin.Value));
        var dias = (TigerKinLib.Entity.Wrapper.FoundationWrapper.Entity.tgkDias)Output(c["d"], "result").Single();
        // A new default node with ex 100 and ey -100 puts the centre at (100,-100,0). The angle,
        // pile length and bottom level are not checked.
        Assert.Equal(new Point3d(100, -100, 0), dias.Center);
    }

    [Fact]
    public void TheRunningYjksModelIsReadUpdatedAndAnalysed()
    {
        // A copy of the model becomes the open project, so the update writes into the temp folder
        // and the fixture stays unchanged.
        YJKRunInfo.ProjectFile = Path.Combine(dir, "open.ydb");
        File.Copy(model, YJKRunInfo.ProjectFile);
        // The count is taken before running, so the later check shows that run added exactly one
        // analysis.
        int analyses = YJKApp.Analyses.Count;
        // 局部更新 means a local update.
        var c = Components(@"
            api = Component_GetDBFromAPI
            api.runIt = true
            geo = Component_GetGeometryFromAPI
            geo.runIt = true
            sec = Component_FillWallSec
            sec.bulkdensity = 8
            sec.thick = 200
            w = Component_GneFillWall
            w.sec = sec.result
            w.stdFlrID = 1
            w.startPoint = 0,0,0
            w.endPoint = 6000,0,0
            up = Component_ModelToYJKAPI
            up.runIt = true
            up.method = 局部更新
            up.DB = api.result
            up.addition = w.result
            e = Component_GetYJKEntityFormAPI
            e.runIt = true
            run = Component_RunYJKAnalyze
            run.runIt = true
            idle = Component_GetDBFromAPI
            idle.runIt = false");
        Assert.IsType<Hi_DbModelData>(Output(c["api"], "result").Single());
        Assert.Equal(8, Output(c["geo"], "result").Count);
        // Two walls: the model's one wall on each of the two storeys.
        Assert.Equal(2, Output(c["geo"], "walls").Count);
        Assert.Equal(true, Output(c["up"], "result").Single());
        // The update added the wall to the open model, which the entities then show on both storeys.
        Assert.Equal(2, Read(YJKRunInfo.ProjectFile).m_WallSeg.Count);
        // Two walls on each of two storeys gives four.
        Assert.Equal(4, Output(c["e"], "walls").Count);
        Assert.Equal(4, Output(c["e"], "addjoint").Count);
        Assert.Equal(analyses + 1, YJKApp.Analyses.Count);
        // A switched-off read gives no result even with a project open.
        Assert.Null(Output(c["idle"], "result").SingleOrDefault());
    }

    [Fact]
    public void WithoutARunningYjkTheLinkJobsFail()
    {
        // The path names a file that is never created, so the link has no model to reach.
        YJKRunInfo.ProjectFile = Path.Combine(dir, "none.ydb");
        var c = Components(@"
            api = Component_GetDBFromAPI
            api.runIt = true
            run = Component_RunYJKAnalyze
            run.runIt = true");
        // Both components report errors instead of throwing, so the assertions are reached.
        Assert.NotEmpty(Errors(c["api"]));
        Assert.NotEmpty(Errors(c["run"]));
    }

    [Fact]
    public void AnIsolatorGoesToEtabsUnderItsStoryOrToSap2000BetweenTheCurvesEnds()
    {
        // Opens the ETABS fixture in the shared SapModel that e sends to.
        var etabs = TigerKinLib.CSI.ETABS.eGeneral.SapModel;
        etabs.File.OpenFile(Path.Combine(data, "etabs.txt"));
        // e names Story2 and goes to ETABS. s names no story and goes to SAP2000. off has runIt
        // false and returns false.
        var c = Components(@"
            e = Component_IsolatorSendToCSI
            e.runIt = true
            e.isolator = new TigerKinLib.CSIGHComp.Wrapper.ObjectModel.tgkIsolatorEntity
            e.stroyName = Story2
            e.curve = polyline 0,0,-1500; 0,0,0
            s = Component_IsolatorSendToCSI
            s.runIt = true
            s.isolator = new TigerKinLib.CSIGHComp.Wrapper.ObjectModel.tgkIsolatorEntity
            s.curve = polyline 0,0,-1500; 0,0,0
            off = Component_IsolatorSendToCSI
            off.runIt = false
            off.isolator = new TigerKinLib.CSIGHComp.Wrapper.ObjectModel.tgkIsolatorEntity
            off.curve = polyline 0,0,-1500; 0,0,0");
        Assert.Equal(true, Output(c["e"], "result").Single());
        Assert.Equal(true, Output(c["s"], "result").Single());
        Assert.Equal(false, Output(c["off"], "result").Single());
        // Input 1 holds the isolator, and after the send it carries the LinkName used to find the
        // link's points.
        var onEtabs = (tgkIsolatorEntity)c["e"].Params.Input[1].VolatileData.AllGoo.Single().ScriptVariable();
        string p1 = "", p2 = "";
        etabs.LinkObj.GetPoints(onEtabs.LinkName, ref p1, ref p2);
        // The second call overwrites x and y, so only each end's Z is compared.
        double x = 0, y = 0, z1 = 0, z2 = 0;
        etabs.PointObj.GetCoordCartesian(p1, ref x, ref y, ref z1);
        etabs.PointObj.GetCoordCartesian(p2, ref x, ref y, ref z2);
        // The ends sit at Z 3000 and 6000, set by Story2, not at the curve's -1500 and 0.
        Assert.Equal((3000d, 6000d), (z1, z2));
        var onSap = (tgkIsolatorEntity)c["s"].Params.Input[1].VolatileData.AllGoo.Single().ScriptVariable();
        // With no story, the SAP2000 Z values are the curve's end Z values.
        Assert.Equal(new[] { -1500d, 0 }, onSap.Sap_Z);
        Assert.NotNull(onSap.LinkName);
    }
    [Fact]
    public void AFoundationModelFileGivesItsGeometryAndRecords()
    {
        // missing points at a file that is never created, and off has runIt false.
        var c = Components($@"
            jc = Component_GetFoundationModel
            jc.runIt = true
            jc.ydb = {Path.Combine(data, "jc.ydb")}
            g = Component_FoundationGeoFromDB
            g.runIt = true
            g.controler = jc.result
            missing = Component_GetFoundationModel
            missing.runIt = true
            missing.ydb = {Path.Combine(dir, "none.ydb")}
            off = Component_FoundationGeoFromDB
            off.runIt = false
            off.controler = jc.result");
        Assert.Equal(4, Output(c["jc"], "joints").Count);
        var grid = (Curve)Output(c["jc"], "grids")[0];
        // The first grid runs from the origin to (6000,0,0).
        Assert.Equal((new Point3d(0, 0, 0), new Point3d(6000, 0, 0)), (grid.PointAtStart, grid.PointAtEnd));
        Assert.Equal(new Point3d(6000, 6000, 0), Output(c["jc"], "cols")[2]);
        Assert.Equal(new Point3d(0, 6000, 0), ((Curve)Output(c["jc"], "walls").Single()).PointAtStart);
        // There is one pile application, on node 1, and one load record, with N 1200.
        Assert.Equal(1, ((Mdl_jc_app_Pile)Output(c["g"], "pileApps").Single()).NodeID);
        Assert.Equal(1200, ((Mdl_jc_Loads)Output(c["g"], "loads").Single()).N);
        Assert.Empty(Output(c["g"], "raftslab"));
        // A missing file yields no model rather than an error being asserted.
        Assert.Null(Output(c["missing"], "result").SingleOrDefault());
        Assert.Empty(Output(c["off"], "nodes"));
    }

    [Fact]
    public void AFoundationModelIsWrittenIntoAProjectFolderAndOverTheLinkOnlyIntoTheOpenProject()
    {
        // w writes to a plain project folder. link asks for the link path while this test sets no
        // open project.
        var c = Components($@"
            jc = Component_GetFoundationModel
            jc.runIt = true
            jc.ydb = {Path.Combine(data, "jc.ydb")}
            w = Component_FoundationModelToYJK
            w.runIt = true
            w.foundationModel = jc.result
            w.yjkProjDirectory = {Path.Combine(dir, "project")}
            link = Component_FoundationModelToYJK
            link.runIt = true
            link.foundationModel = jc.result
            link.yjkProjDirectory = {Path.Combine(dir, "other")}
            link.isLink = true");
        Assert.Equal(true, Output(c["w"], "result").Single());
        // The folder write produces Jccad_0.ydb, read back here through the foundation assembly.
        var written = TigerKinLib.Entity.Wrapper.FoundationWrapper.tgkFoundationModelAssembly.ReadJCYbd(Path.Combine(dir, "project", "Jccad_0.ydb"));
        Assert.Equal(4, written.GetJcNodeList().Count);
        // The link write returns false and never creates its folder.
        Assert.Equal(false, Output(c["link"], "result").Single());
        Assert.False(Directory.Exists(Path.Combine(dir, "other")));
    }

    [Fact]
    public void AFoundationResultFileIsUnpackedByResultFamily()
    {
        // Each FromControler component takes r's result and unpacks one result family; off is
        // switched off, and missing names a file that is never created.
        var c = Components($@"
            r = Component_GetFoundationResult
            r.runIt = true
            r.resultydb = {Path.Combine(data, "result.ydb")}
            geo = Component_FoundationResultFromControler
            geo.runIt = true
            geo.controler = r.result
            soil = Component_FoundationsoilcapFromControler
            soil.runIt = true
            soil.controler = r.result
            react = Component_FoundationReactFromControler
            react.runIt = true
            react.controler = r.result
            total = Component_FoundationTotalLoadFromControler
            total.runIt = true
            total.controler = r.result
            inforce = Component_FoundationInForceFromControler
            inforce.runIt = true
            inforce.controler = r.result
            rein = Component_FoundationReinFromControler
            rein.runIt = true
            rein.controler = r.result
            punch = Component_FoundationpunchFromControler
            punch.runIt = true
            punch.controler = r.result
            compress = Component_FoundationLocalCompressFromControler
            compress.runIt = true
            compress.controler = r.result
            shear = Component_FoundationShearFromControler
            shear.runIt = true
            shear.controler = r.result
            settle = Component_FoundationsettleFromControler
            settle.runIt = true
            settle.controler = r.result
            settletotal = Component_FoundationsettletotalFromControler
            settletotal.runIt = true
            settletotal.controler = r.result
            off = Component_FoundationsettleFromControler
            off.runIt = false
            off.controler = r.result
            missing = Component_GetFoundationResult
            missing.runIt = true
            missing.resultydb = {Path.Combine(dir, "none.ydb")}");
        // The reader reports success through its Message, as the text True.
        Assert.Equal("True", c["r"].Message);
        Assert.Equal(2, Output(c["geo"], "geonode").Count);
        Assert.Equal("1.3DL+1.5LL", ((Mdl_jcResult_load_Comb)Output(c["geo"], "loadcomb").Single()).Name);
        // The record type differs per family, so Value reads the property named Value by
        // reflection. Single makes it throw if a family gives more than one record.
        double Value(string id, string output) => (double)Output(c[id], output).Single().GetType().GetProperty("Value").GetValue(Output(c[id], output).Single());
        // One expected value per family, in the order soil, react, total, rein, punch, compress,
        // shear, settletotal.
        Assert.Equal((180d, 1200d, 1500d, 1256d, 0.82, 0.4, 0.6, 26.5), (Value("soil", "DJ"), Value("react", "DJ"), Value("total", "DJ"), Value("rein", "DJ"),
            Value("punch", "DJ"), Value("compress", "DJ"), Value("shear", "DJ"), Value("settletotal", "DJ")));
        // Internal force and settlement each give two DJ records, compared in order.
        Assert.Equal(new[] { 350.5, 410.0 }, Output(c["inforce"], "DJ").Cast<Mdl_jcResult_inforce_DJ>().Select(r => r.Value));
        Assert.Equal(new[] { 12.5, 14.0 }, Output(c["settle"], "DJ").Cast<Mdl_jcResult_settle_DJ>().Select(r => r.Value));
        // This result file has no pile settlement records.
        Assert.Empty(Output(c["settle"], "Pile"));
        Assert.Empty(Output(c["off"], "DJ"));
        // A result file that does not exist gives no controller.
        Assert.Null(Output(c["missing"], "result").SingleOrDefault());
    }
}
