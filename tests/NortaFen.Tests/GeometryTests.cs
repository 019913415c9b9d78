/*
 * Runs small Grasshopper definitions through GhHost and checks the solved outputs of meshing,
 * offset, lookup, curve, transform, colour, view and section components against areas, bounds and
 * positions worked out by hand. The static constructor loads the plug-ins before any test here
 * runs. Each definition line either names a component by id or sets one of its inputs, sometimes
 * wiring in another component's result. Solve keeps the solved components and hands back a lookup,
 * so a test can read any output by id and index as plain script values.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using Rhino.Geometry;
using Xunit;

public class GeometryTests
{
    /// <summary>
    /// This runs once, before the first use of the class, so every definition can resolve the
    /// plug-in's component names.
    /// </summary>
    static GeometryTests() => GhHost.LoadPlugins(AppDomain.CurrentDomain.BaseDirectory);

    /// <summary>Solves a definition; then the items of a component's output, by id and output index.</summary>
    static Func<string, int, List<object>> Solve(string definition)
    {
        // The definition is solved once here, and the returned closure only reads these results,
        // so repeated lookups do not solve it again.
        var solved = GhHost.Solve(definition);
        // First throws if no component has the id. AllGoo flattens every branch into one list, and
        // a null item stays null instead of failing on ScriptVariable.
        return (id, output) => solved.First(p => p.Key == id).Value.Params.Output[output].VolatileData.AllGoo.Select(g => g?.ScriptVariable()).ToList();
    }

    /// <summary>
    /// With the 6-decimal asserts, a 10 x 10 square must give 100.
    /// </summary>
    static double Area(Mesh mesh) => AreaMassProperties.Compute(mesh).Area;

    /// <summary>Each face of a mesh as its three corners.</summary>
    static IEnumerable<Point3d[]> Triangles(Mesh mesh) =>
        mesh.Faces.Select(f => new[] { f.A, f.B, f.C }.Select(i => new Point3d(mesh.Vertices[i])).ToArray());

    /// <summary>
    /// The bounds are strict, so points on the edges of the 4 x 4 hole count as outside and
    /// triangles may touch the hole's boundary.
    /// </summary>
    static bool InHole(Point3d p) => p.X > 3 && p.X < 7 && p.Y > 3 && p.Y < 7;

    [Fact]
    public void OutlinesAreMeshedWithinTheSizeAndHolesStayEmpty()
    {
        // holed.points is a tree of two branches, the outer square and the inner square, and
        // isHole marks the second branch as the hole.
        var result = Solve(@"
            square = CreatePolygonByVetex_211a462a
            square.points = [(0,0,0), (10,0,0), (10,10,0), (0,10,0)]
            square.size = 2
            holed = CreatePolygonByVetex_814fb780
            holed.points = {[(0,0,0), (10,0,0), (10,10,0), (0,10,0)], [(3,3,0), (7,3,0), (7,7,0), (3,7,0)]}
            holed.isHole = [false, true]
            holed.size = 2");
        var square = (Mesh)result("square", 0).Single();
        var holed = (Mesh)result("holed", 0).Single();
        Assert.Equal(100, Area(square), 6);
        // The 10 x 10 outline minus the 4 x 4 hole gives 100 - 16 = 84, so the hole must be cut
        // out, not meshed over.
        Assert.Equal(84, Area(holed), 6);
        // Counter-clockwise triangles no larger than size x size.
        Assert.All(Triangles(square).Concat(Triangles(holed)), t => Assert.InRange(Vector3d.CrossProduct(t[1] - t[0], t[2] - t[0]).Z / 2, 1e-9, 4 + 1e-9));
        // A centroid inside the hole would mean a filled hole, e.g. corners (3,3), (7,3), (7,7)
        // give the centroid (5.67, 4.33).
        Assert.DoesNotContain(Triangles(holed), t => InHole((t[0] + t[1] + t[2]) / 3));
    }

    [Fact]
    public void BrepFacesAreMeshedInTheirPlaneWithInnerLoopsAsHoles()
    {
        // After the bar comes the inner loop of the planar face at z = 5. The definition gives
        // unit no brep; its input is set further down.
        var solved = GhHost.Solve(@"
            holed = Component_TriangulateBrep
            holed.brep = planar 0,0,5; 10,0,5; 10,10,5; 0,10,5 | 3,3,5; 7,3,5; 7,7,5; 3,7,5
            holed.grid_size = 2
            unit = Component_TriangulateBrep
            unit.grid_size = 2");
        var holed = solved.First(p => p.Key == "holed").Value;
        // Output 1 holds points, read here as Point3d without a null check.
        var centres = holed.Params.Output[1].VolatileData.AllGoo.Select(g => (Point3d)g.ScriptVariable()).ToList();
        Assert.Equal(84, Area((Mesh)holed.Params.Output[0].VolatileData.AllGoo.Single().ScriptVariable()), 6);
        Assert.All(centres, c => Assert.False(InHole(c)));
        // Every point lies off the hole and at z = 5, so the face is meshed in its own plane and
        // not flattened to z = 0.
        Assert.All(centres, c => Assert.Equal(5, c.Z, 9));

        // A 10 x 10 face whose surface parameters run over 0..1: the trims are read in parameter space.
        var surface = new PlaneSurface(Plane.WorldXY, new Interval(0, 10), new Interval(0, 10));
        // Only the parameter domain shrinks to 0..1 while the surface stays 10 x 10, so anything
        // measured in parameter units instead of world units would miss the area of 100.
        surface.SetDomain(0, new Interval(0, 1));
        surface.SetDomain(1, new Interval(0, 1));
        var unit = solved.First(p => p.Key == "unit").Value;
        ((Param_Brep)unit.Params.Input[0]).SetPersistentData(Brep.CreateFromSurface(surface));
        // This gathers the newly set persistent brep and solves this one component again.
        unit.CollectAndSolve();
        Assert.Equal(100, Area((Mesh)unit.Params.Output[0].VolatileData.AllGoo.Single().ScriptVariable()), 6);
    }

    [Fact]
    public void AnOutlineWithAHoleAndNoGridIsMeshedInBoundedTime()
    {
        // Grid 0 sets no area limit; the 20-degree angle is tried within a bound, so the meshing ends.
        var solve = System.Threading.Tasks.Task.Run(() => GhHost.Solve(@"
            brep = Component_TriangulateBrep
            brep.brep = planar 0,0,0; 8,0,0; 8,4,0; 0,4,0 | 3,1,0; 5,1,0; 5,3,0; 3,3,0
            brep.grid_size = 0"));
        // The solve runs on a task so the test can give up after 60 s instead of hanging. Wait
        // returns false on timeout.
        Assert.True(solve.Wait(TimeSpan.FromSeconds(60)), "meshing did not end");
        var brep = solve.Result.Single().Value;
        // The 8 x 4 = 32 outline minus the 2 x 2 hole gives 28.
        Assert.Equal(28, Area((Mesh)brep.Params.Output[0].VolatileData.AllGoo.Single().ScriptVariable()), 6);
        // The box is the inner loop's interior, (3..5, 1..3).
        Assert.DoesNotContain(brep.Params.Output[1].VolatileData.AllGoo.Select(g => (Point3d)g.ScriptVariable()), p => p.X > 3 && p.X < 5 && p.Y > 1 && p.Y < 3);
    }

    [Fact]
    public void OutlinesThatNetTopologySuiteFindsHardAreMeshedWithinTheSize()
    {
        // A corner sharper than the minimum angle, and slanted sides split finely.
        var result = Solve(@"
            sharp = CreatePolygonByVetex_211a462a
            sharp.points = [(0,0,0), (10,0,0), (10,3,0)]
            sharp.size = 2
            tri = CreatePolygonByVetex_211a462a
            tri.points = [(0,0,0), (10,0,0), (5,8,0)]
            tri.size = 0.25");
        // Each tuple holds an id, its area and its size bound: 10 x 3 / 2 = 15 for the sharp
        // triangle and 10 x 8 / 2 = 40 for the other.
        foreach (var (id, area, size) in new[] { ("sharp", 15.0, 2.0), ("tri", 40, 0.25) })
        {
            var mesh = (Mesh)result(id, 0).Single();
            Assert.Equal(area, Area(mesh), 6);
            // Here the full cross-product length is used, so orientation is not checked. Each
            // triangle's area must stay at or below size squared, e.g. 0.0625 for tri.
            Assert.All(Triangles(mesh), t => Assert.InRange(Vector3d.CrossProduct(t[1] - t[0], t[2] - t[0]).Length / 2, 0, size * size + 1e-9));
        }
    }

    [Fact]
    public void MeshOffsetRunsOnlyWhenAskedAndClosesASolid()
    {
        // off has runit false. solid sets a distance of 2 and solid mode. sheet sets neither, so
        // it shows the defaults.
        var result = Solve(@"
            square = CreatePolygonByVetex_211a462a
            square.points = [(0,0,0), (10,0,0), (10,10,0), (0,10,0)]
            square.size = 5
            off = Component_MeshOffset
            off.runit = false
            off.mesh = square.result
            solid = Component_MeshOffset
            solid.runit = true
            solid.mesh = square.result
            solid.distance = 2
            solid.solid = true
            sheet = Component_MeshOffset
            sheet.runit = true
            sheet.mesh = square.result");
        // With runit false nothing is output, and SingleOrDefault turns the empty list into null.
        Assert.Null(result("off", 0).SingleOrDefault());
        var solid = (Mesh)result("solid", 0).Single();
        // Top and bottom are each 10 x 10 and there are four 10 x 2 sides: 200 + 80 = 280.
        Assert.Equal(2 * 100 + 4 * 10 * 2, Area(solid), 6);
        Assert.True(solid.IsClosed);
        var sheet = (Mesh)result("sheet", 0).Single();
        Assert.Equal(100, Area(sheet), 6);
        // With the defaults the result is one open sheet of the same 100 area, lifted to z = 1.
        Assert.All(sheet.Vertices, v => Assert.Equal(1, v.Z, 6));
    }

    [Fact]
    public void MeshesAtAVertexShareATributaryArea()
    {
        // pick is given two meshes with tolerance 1. strict is given only tri, with tolerance 0.1.
        var result = Solve(@"
            tri = CreatePolygonByVetex_211a462a
            tri.points = [(0,0,0), (4,0,0), (0,3,0)]
            tri.size = 10
            far = CreatePolygonByVetex_211a462a
            far.points = [(5,5,0), (9,5,0), (5,8,0)]
            far.size = 10
            pick = GetMeshByVert
            pick.meshs = tri.result
            pick.meshs = far.result
            pick.targetPoint = 0.5,0,0
            pick.tolerance = 1
            strict = GetMeshByVert
            strict.meshs = tri.result
            strict.targetPoint = 0.5,0,0
            strict.tolerance = 0.1");
        // Only tri's vertex (0,0,0) lies within 1 of the target, at distance 0.5. Its area 4 x 3 /
        // 2 = 6 is split over three vertices, which gives 2.
        Assert.Equal(6.0 / 3, (double)result("pick", 0).Single(), 9);
        Assert.Single(result("pick", 1));
        Assert.Equal(0, (double)result("strict", 0).Single());
        // Within 0.1 no vertex matches, so the area is 0 and no item is returned.
        Assert.Empty(result("strict", 1));
    }

    [Fact]
    public void NearPointsGiveTheHitValueOrTheMeanOfTheNearest()
    {
        var result = Solve(@"
            mean = GetNearPointsValue
            mean.points = [(0,0,0), (10,0,0), (0,10,0), (10,10,0)]
            mean.values = [1, 2, 3, 4]
            mean.numOfPoints = 2
            mean.tolerance = 0.1
            mean.targetPoint = 1,2,0
            hit = GetNearPointsValue
            hit.points = [(0,0,0), (10,0,0), (0,10,0), (10,10,0)]
            hit.values = [1, 2, 3, 4]
            hit.numOfPoints = 2
            hit.tolerance = 0.1
            hit.targetPoint = 10,10.05,0");
        // From (1,2,0) the two nearest points are index 0 (about 2.24 away) and index 2 (about
        // 8.06 away). Their values 1 and 3 average to 2.
        Assert.Equal(new List<object> { 0, 2 }, result("mean", 0));
        Assert.Equal(2.0, result("mean", 1).Single());
        Assert.Equal(new List<object> { 3 }, result("hit", 0));
        // (10,10.05,0) is within 0.1 of point 3, so its value 4 comes back on its own, with no
        // averaging.
        Assert.Equal(4.0, result("hit", 1).Single());
    }

    [Fact]
    public void CurvesSplitIntoPiecesOfEqualLength()
    {
        // The polyline is 10 + 5 = 15 long, so three pieces of 5.
        var result = Solve(@"
            split = SplitCurveByNum
            split.cv = polyline 0,0,0; 10,0,0; 10,5,0
            split.num = 3");
        var pieces = result("split", 0).Cast<Curve>().ToList();
        Assert.Equal(3, pieces.Count);
        Assert.All(pieces, c => Assert.Equal(5, c.PointAtStart.DistanceTo(c.PointAtEnd), 6));
        // The second piece spans 5..10 along the polyline, so it ends exactly on the corner
        // (10,0,0).
        Assert.Equal(0, pieces[1].PointAtEnd.DistanceTo(new Point3d(10, 0, 0)), 6);
    }

    [Fact]
    public void APlaneIsMovedOntoAMemberAndTurnedAboutIt()
    {
        var result = Solve(@"
            xform = PlaneToPlaneTranform
            xform.original = 0,0,0
            xform.start = 1,2,3
            xform.end = 1,2,13
            xform.rorate = 90");
        var xform = (Transform)result("xform", 0).Single();
        // A vertical member from (1,2,3): world Z runs along it, X turns from world X to world Y.
        Assert.Equal(new Point3d(1, 2, 4), xform * new Point3d(0, 0, 1));
        // Subtracting the start leaves where local X lands relative to the member. It is compared
        // by length within 1e-9 to allow rounding from the rotation.
        var x = xform * new Point3d(1, 0, 0) - new Point3d(1, 2, 3);
        Assert.True((x - Vector3d.YAxis).Length < 1e-9);
    }

    [Fact]
    public void RandomColoursAreOpaque()
    {
        var result = Solve(@"
            some = Component_RandomColor
            some.colorCount = 50
            none = Component_RandomColor
            none.colorCount = 0");
        var colours = result("some", 0).Cast<Color>().ToList();
        Assert.Equal(50, colours.Count);
        Assert.All(colours, c => Assert.Equal(255, c.A));
        // More than one distinct colour shows they are not a single repeated value.
        Assert.True(colours.Distinct().Count() > 1);
        Assert.Empty(result("none", 0));
    }

    [Fact]
    public void ATopMostViewFloatsAtTheTopRightOfTheScreen()
    {
        GhHost.Solve("view = AddTopMostView");
        var screen = System.Windows.Forms.Screen.PrimaryScreen.Bounds;
        // The most recently added view is taken as the one the component made.
        var view = Rhino.RhinoDoc.ActiveDoc.Views.Last();
        Assert.Equal(("Tigerkin Perspective", Rhino.Display.DefinedViewportProjection.Perspective, true), (view.Title, view.Projection, view.Floating));
        // The view is 40 % of the screen wide and 70 % high, set 30 px in from the top and right
        // edges. A 1920 x 1080 screen gives (1122, 30, 768, 756).
        Assert.Equal(new Rectangle(screen.Width - (int)(screen.Width * 0.4) - 30, 30, (int)(screen.Width * 0.4), (int)(screen.Height * 0.7)), view.ScreenRectangle);
    }
    [Fact]
    public void AFibreSectionGivesItsAxialForceMomentCurve()
    {
        // The plate is 100 x 200, centred on the origin, meshed at size 20 with steel of yield
        // 345.
        var result = Solve(@"
            plate = CreatePolygonByVetex_211a462a
            plate.points = [(-50,-100,0), (50,-100,0), (50,100,0), (-50,100,0)]
            plate.size = 20
            steel = GenSteel01
            steel.fy = 345
            nm = Component_CalculateNMCurve
            nm.trimeshs = plate.result
            nm.mats = steel.result
            nm.numPoints = 3");
        // Output 0 holds the moments and output 1 the axial forces, one per curve point.
        var moments = result("nm", 0).Cast<double>().ToList();
        var forces = result("nm", 1).Cast<double>().ToList();
        // Curvature 0: the whole 100 x 200 section yields in compression (a little hardening), with no moment.
        Assert.InRange(forces[0], 345 * 100 * 200, 1.01 * 345 * 100 * 200);
        Assert.Equal(0, moments[0], 3);
        Assert.Equal(3, forces.Count);
        // The last point has curvature, so a moment appears and the axial force falls below the
        // curvature-0 value.
        Assert.True(moments[2] > 0 && forces[2] < forces[0]);
    }
}
