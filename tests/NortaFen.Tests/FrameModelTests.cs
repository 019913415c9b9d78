/*
 * Runs the frame-model, support and file jobs through the Grasshopper host and checks what they
 * output. The jobs read MGT, GDT and S2K models from the data/framemodel folder beside the test
 * assembly, remove members and supports by tag, split supports, build frames, draw previews and
 * list JSON properties. Host.Solve gives each named component's result. GhHost.Solve gives the
 * solved components themselves, so a test can read their output parameters or draw their previews.
 * The static constructor loads the plug-ins from the base directory once for the class, before the
 * first test solves a definition.
 */
using System;
using System.IO;
using System.Linq;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using NortaFen.Entities;
using NortaFen.mGeneral;
using NortaFen.WPF;
using Rhino.Display;
using Rhino.Geometry;
using TigerKinLib.CSIGHComp.Wrapper.ObjectModel.YJK;
using TigerKinLib.Geometry;
using TigerKinLib.mGrasshopper;
using TigerKinLib.StructureEntities;
using Xunit;

/// <summary>The frame-model, support and file utility jobs (examples/GhHost/framemodel.txt).</summary>
public class FrameModelTests
{
    static FrameModelTests() => GhHost.LoadPlugins(AppDomain.CurrentDomain.BaseDirectory);

    /// <summary>
    /// The full path is spliced into definitions between doubled quotes, so it reaches the
    /// component as a quoted string.
    /// </summary>
    static string Data(string file) => Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "framemodel", file);

    /// <summary>
    /// Solves the whole definition and returns the component keyed by id; First throws when no
    /// component has that key.
    /// </summary>
    static GH_Component Solved(string definition, string id) => GhHost.Solve(definition).First(p => p.Key == id).Value;

    [Fact]
    public void MgtAndGdtModelsAreReadAndRemoveByTagLeavesTheInputWhole()
    {
        // off reads the same file with runIt false, so its result is expected to be null. noBeam
        // and noSlab both take mgt.result, which lets the last asserts show whether removal
        // touches the source model.
        var result = Host.Solve($@"
            mgt = ParseModelFromMGT
            mgt.runIt = true
            mgt.mgtFile = ""{Data("portal.mgt")}""
            gdt = ParseModelFromGDT
            gdt.runIt = true
            gdt.gdtFile = ""{Data("portal.gdt")}""
            off = ParseModelFromMGT
            off.runIt = false
            off.mgtFile = ""{Data("portal.mgt")}""
            noBeam = RemoveByTag
            noBeam.model = mgt.result
            noBeam.tag = 2
            noSlab = RemoveByTag
            noSlab.model = mgt.result
            noSlab.tag = 11");
        var model = (tgkModelAssembly)result("mgt");
        Assert.Equal(new[] { 1, 2, 3, 4 }, model.Frames.Select(f => f.Tag));
        var beam = model.Frames[1];
        // The frame at index 1 has tag 2: a 200 by 500 rectangle turned by 90.
        Assert.Equal((200d, 500d, 90d), (((tgkFrameSection_Rectangle)beam.Section).B, ((tgkFrameSection_Rectangle)beam.Section).H, beam.Rotate));
        Assert.Equal(tgkFrameObject_Base.mMidasType.TRUSS, model.Frames[3].MidasType);
        Assert.Equal(11, model.Areas.Single().Tag);
        Assert.Equal(4, model.Areas[0].TMesh.Vertices.Count);
        // "1 4" fixed, "5to6" pinned
        Assert.Equal(new[] { 1, 4, 5, 6 }, model.Supports.Select(s => s.Tag));
        // Index 3 is tag 6, from the pinned range, so only its first three flags are set.
        Assert.Equal(new[] { true, true, true, false, false, false }, model.Supports[3].flag);
        // Four frames on a portal share their end points, which leaves 6 distinct points.
        Assert.Equal(6, model.GetUniquePoint().Count);
        Assert.Equal(4, ((tgkModelAssembly)result("gdt")).Frames.Count);
        Assert.Null(result("off"));
        // Removing tag 2 leaves frames 1, 3 and 4, and removing tag 11 leaves no areas.
        Assert.Equal(new[] { 1, 3, 4 }, ((tgkModelAssembly)result("noBeam")).Frames.Select(f => f.Tag));
        Assert.Empty(((tgkModelAssembly)result("noSlab")).Areas);
        // The source model still holds all 4 frames and its single area after both removals, so
        // RemoveByTag returns a changed copy.
        Assert.Equal(4, model.Frames.Count);
        Assert.Single(model.Areas);
    }

    [Fact]
    public void S2kTablesGiveJointsFramesAreasAndRestraints()
    {
        var model = (tgkModelAssembly)Host.Solve($@"
            s2k = ParseModelFromSAP
            s2k.runIt = true
            s2k.s2kFile = ""{Data("beam.s2k")}""")("s2k");
        // Frame end points print as X,Y,Z; both frames end at X 5, one at Y 0 and one at Y 4.
        Assert.Equal(new[] { "5,0,0", "5,4,0" }, model.Frames.Select(f => f.EndPoint.ToString()));
        var section = (tgkFrameSection_Rectangle)model.Frames[0].Section;
        // Sizes keep the file's own units, so the section is 0.3 by 0.5 rather than mm.
        Assert.Equal((0.3, 0.5), (section.B, section.H));
        Assert.Equal((0d, 30d), (model.Frames[0].Rotate, model.Frames[1].Rotate));
        // the area record goes on in a line of its own (" _")
        Assert.Equal(4, model.Areas.Single().TMesh.Vertices.Count);
        // The support at index 1 has only its third flag set.
        Assert.Equal(new[] { false, false, true, false, false, false }, model.Supports[1].flag);
    }

    [Fact]
    public void SupportsAreSplitAndRemovedFromACopy()
    {
        // GhHost.Solve is used here because the asserts read components' output parameters rather
        // than just one result each.
        var solved = GhHost.Solve($@"
            mgt = ParseModelFromMGT
            mgt.runIt = true
            mgt.mgtFile = ""{Data("portal.mgt")}""
            removed = RemoveSupport
            removed.model = mgt.result
            removed.tag = 5
            support = DecunstructSupport
            support.supp = json TigerKinLib.TgkEntity.Define.Support.tgkPointRestraint {{""Point"": {{""X"": 1, ""Y"": 2, ""Z"": 0}}, ""flag"": [true, false, true, false, false, true], ""Tag"": 7}}");
        // Reads output i of component id as the script values of all its items, in order.
        object[] Out(string id, int i) => solved.First(p => p.Key == id).Value.Params.Output[i].VolatileData.AllGoo.Select(g => g.ScriptVariable()).ToArray();
        // Removing support tag 5 leaves 1, 4 and 6 on the copy, while the mgt output still holds
        // all 4 supports.
        Assert.Equal(new[] { 1, 4, 6 }, ((tgkModelAssembly)Out("removed", 0)[0]).Supports.Select(s => s.Tag));
        Assert.Equal(4, ((tgkModelAssembly)Out("mgt", 0)[0]).Supports.Count);
        // DecunstructSupport puts the point, tag and flags on outputs 0, 1 and 2, taken from the
        // JSON support.
        Assert.Equal(new object[] { new Point3d(1, 2, 0) }, Out("support", 0));
        Assert.Equal(new object[] { 7 }, Out("support", 1));
        Assert.Equal(new object[] { true, false, true, false, false, true }, Out("support", 2));
    }

    [Fact]
    public void GenFrameObjBuildsTheFrameFromItsParametersAndPreviewsIt()
    {
        // defaults sets no inputs, so it shows the parameter defaults; params sets midasType and
        // analyzeType by name, and modifier sets m3 to 2 so that value can be traced onto the
        // frame.
        var definition = @"
            defaults = AssignFrameParams
            params = AssignFrameParams
            params.midasType = TRUSS
            params.analyzeType = elasticBeamColumn
            modifier = Component_FrameSetModifier
            modifier.area = 1
            modifier.shear2 = 1
            modifier.shear3 = 1
            modifier.t = 1
            modifier.m2 = 1
            modifier.m3 = 2
            modifier.mass = 1
            modifier.weight = 1
            beam = GenFrameObj
            beam.curve = polyline 0,0,0; 6000,0,0
            beam.startPin = true
            beam.frameparams = params.frameparams
            beam.attributes = modifier.result";
        var result = Host.Solve(definition);
        var defaults = (FrameObject_Param)result("defaults");
        // With no inputs, a parameter set is a BEAM using nonlinearBeamColumn and carries a hinge
        // attribute.
        Assert.Equal((tgkFrameObject_Base.mMidasType.BEAM, tgkFrameObject_Base.OSBeamType.nonlinearBeamColumn), (defaults.MidasMethod, defaults.AnalyzeType));
        Assert.NotNull(defaults.HingeAttibute);
        var beam = (tgkFrameObject)result("beam");
        // No section is wired to the beam, so it gets the one labelled rec200x400.
        Assert.Equal("rec200x400", beam.Section.Label);
        Assert.Equal((tgkFrameObject_Base.mMidasType.TRUSS, tgkFrameObject_Base.OSBeamType.elasticBeamColumn), (beam.MidasType, beam.FrameAnalyzeTpye));
        Assert.Equal((true, false), (beam.StartPin, beam.EndPin));
        // the wired modifier stays on the frame
        Assert.Equal(2, ((TigerKinLib.Entities.mEntity.mDefine.mElement.General.tgkFrameAttri_FrameSetModifier)beam.ElemAttributes.Single()).M3);

        // The same definition is solved again through GhHost to get the component itself, for its
        // message and preview.
        var component = (Component_GenFrameObj)Solved(definition, "beam");
        Assert.Equal("Set Brief Release", component.Message);
        var args = new GH_PreviewArgs();
        component.DrawViewportMeshes(args);
        // The preview draws twice, in this order: a shaded mesh in Aqua, then wires in LightGray.
        Assert.Equal(new[] { "shaded Aqua", "wires LightGray" }, args.Display.Drawn.Select(d => d.Key));
        // the 200 x 400 box: 200 wide across the beam, 400 deep
        var box = ((Mesh)args.Display.Drawn[0].Value).GetBoundingBox(true);
        // The box is 6000 along the beam's X, 200 in Y and 400 in Z.
        Assert.Equal((6000d, 200d, 400d), (box.Max.X - box.Min.X, box.Max.Y - box.Min.Y, box.Max.Z - box.Min.Z));

        // Detail releases come from the settings; a standard floor makes a YJK frame
        var settings = new Comp_Frameobj_ViewModel { StartReleaseInfo = "0,0,0,0,1:500,1", EndReleaseInfo = "1" };
        var column = new LineCurve(new Point3d(0, 0, 0), new Point3d(0, 0, 3000));
        // With the Detail spring type, the releases come from the settings and the component
        // message lists both strings.
        var detail = Comp_General_03_Model.GenFrameObj(settings, component, column, default, default, default, default, "",
            tgkFrameObject_Base.FrameSpringType.Detail, true, true, default);
        Assert.Equal(new[] { false, false, false, false, true, true }, detail.StartRelease);
        Assert.Equal(new[] { 0d, 0, 0, 0, 500, 0 }, detail.StartSpring);
        Assert.Equal(new[] { true, false, false, false, false, false }, detail.EndRelease);
        Assert.Equal((false, false), (detail.StartPin, detail.EndPin));
        Assert.Equal("Set Detail Release\n0,0,0,0,1:500,1\n1", component.Message);
        Assert.Contains("精细化方式定义梁端释放：请通过单击button来定义！", component.RuntimeMessages(GH_RuntimeMessageLevel.Blank));
        // With the Brief type and a parameter set that carries a standard floor, the result is a
        // tgkYJKFrame, and its start is pinned.
        var yjk = Comp_General_03_Model.GenFrameObj(settings, component, column, default, default, default, default, "",
            tgkFrameObject_Base.FrameSpringType.Brief, true, false, new Io<FrameObject_Param>(true, 0, new FrameObject_Param { StdFlr = new tgkStdFlr() }));
        Assert.IsType<tgkYJKFrame>(yjk);
        Assert.True(yjk.StartPin);
    }

    [Fact]
    public void LocalAxesSectionMeshAndFacesFollowTheMember()
    {
        var solved = GhHost.Solve(@"
            column = GenFrameObj
            column.curve = polyline 0,0,0; 0,0,3000
            beam = GenFrameObj
            beam.curve = polyline 0,0,0; 6000,0,0
            beam.rotate = 90
            columnAxes = ShowFrameLocalAxis
            columnAxes.frame = column.result
            columnAxes.size = 100
            beamAxes = ShowFrameLocalAxis
            beamAxes.frame = beam.result
            sides = FrameSectionMesh
            sides.frame = column.result
            faces = FrameSectionBrep
            faces.frame = column.result");
        // Reads the single item of output i of component id.
        object Out(string id, int i) => solved.First(p => p.Key == id).Value.Params.Output[i].VolatileData.AllGoo.Single().ScriptVariable();
        // a vertical member: local z is world X, local y = z x x = -Y; lines from the midpoint
        Assert.Equal(new Line(0, 0, 1500, 0, -100, 1500), Out("columnAxes", 0));
        // Both axis lines are 100 long, which is the size input, and start from z 1500, the
        // midpoint of the 3000 column.
        Assert.Equal(new Line(0, 0, 1500, 100, 0, 1500), Out("columnAxes", 1));
        // a beam along X turned by 90 degrees: y goes up, z to -Y
        var y = ((Line)Out("beamAxes", 0)).Direction;
        var z = ((Line)Out("beamAxes", 1)).Direction;
        Assert.True(y.EpsilonEquals(Vector3d.ZAxis, 1e-9) && z.EpsilonEquals(-Vector3d.YAxis, 1e-9), $"{y} {z}");
        var mesh = (Mesh)Out("sides", 0);
        // The side mesh has four faces on the 8 corners of the section box.
        Assert.Equal((8, 4), (mesh.Vertices.Count, mesh.Faces.Count));
        var faces = solved.First(p => p.Key == "faces").Value.Params.Output[0].VolatileData.AllGoo.Select(g => (Brep)g.ScriptVariable()).ToList();
        Assert.Equal(4, faces.Count);
        // the faces 400 wide (along X) lie at y = +-100
        Assert.Equal(2, faces.Count(f => Math.Abs(f.GetBoundingBox(true).Max.Y - f.GetBoundingBox(true).Min.Y) < 1e-9));
    }

    [Fact]
    public void PreviewsLabelPointsAndElementTags()
    {
        var solved = GhHost.Solve($@"
            mgt = ParseModelFromMGT
            mgt.runIt = true
            mgt.mgtFile = ""{Data("portal.mgt")}""
            points = PreviewPoint
            points.model = mgt.result
            points.size = 50
            frames = PreviewElemnetTag
            frames.model = mgt.result
            areas = PreviewElemnetTag
            areas.model = mgt.result
            areas.elementType = 1");
        // Draws one component's wires into new preview args and returns the texts drawn, in order.
        Text3d[] Drawn(string id)
        {
            var args = new GH_PreviewArgs();
            solved.First(p => p.Key == id).Value.DrawViewportWires(args);
            return args.Display.Drawn.Select(d => (Text3d)d.Value).ToArray();
        }
        var points = Drawn("points");
        Assert.Equal(new[] { "1", "2", "3", "4", "5", "6" }, points.Select(t => t.Text));
        // Point tag 3 sits at (6000,0,3000) and has height 50, the size input.
        Assert.Equal((new Point3d(6000, 0, 3000), 50d), (points[2].TextPlane.Origin, points[2].Height));
        Assert.Equal(new[] { "1", "2", "3", "4" }, Drawn("frames").Select(t => t.Text));
        // Frame 1 runs up X 0 to a height of 3000, and its tag sits at its midpoint, z 1500.
        Assert.Equal(new Point3d(0, 0, 1500), Drawn("frames")[0].TextPlane.Origin);
        var area = Drawn("areas").Single();
        // elementType 1 switches to area tags; the single area's tag 11 is drawn at
        // (3000,3000,3000).
        Assert.Equal(("11", new Point3d(3000, 3000, 3000)), (area.Text, area.TextPlane.Origin));
    }

    [Fact]
    public void ReadJsonPropsListsEveryValueByItsPath()
    {
        var solved = Solved($@"
            json = ReadJsonProps
            json.jsonfile = ""{Data("settings.json")}""", "json");
        // Each value is listed as "path: value". Array items take an index in brackets, and an
        // empty array shows as [].
        Assert.Equal(new object[] { "project: portal", "storeys: 2", "frames[0].section: B200x500", "frames[0].pinned: true", "notes: []" },
            solved.Params.Output[0].VolatileData.AllGoo.Select(g => g.ScriptVariable()));
    }
}
