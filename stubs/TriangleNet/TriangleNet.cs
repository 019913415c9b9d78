// Stand-in for Triangle.NET (not served): the members the plug-in and TigerKinLib call. A polygon of
// contours (outlines and holes) is meshed by NetTopologySuite's conforming Delaunay triangulation,
// with the contours as constraints; triangles outside the outlines or inside a hole are dropped, and
// triangles larger than QualityOptions.MaximumArea or with an angle below MinimumAngle are refined by
// inserting points (a bounded number of rounds; the angle with no more points than the start had,
// and not where NetTopologySuite gives up on those points). Every point NetTopologySuite is handed,
// its own split points too, is rounded to a power-of-two grid so that its orientation tests are exact.
using System;
using System.Collections.Generic;
using System.Linq;
using NetTopologySuite.Geometries;
using Polygon = TriangleNet.Geometry.Polygon;
using Triangle = TriangleNet.Topology.Triangle;
using QuadEdgeVertex = NetTopologySuite.Triangulate.QuadEdge.Vertex;
using NetTopologySuite.Triangulate;
using TriangleNet.Geometry;
using TriangleNet.Meshing;
using TriangleNet.Topology;

namespace TriangleNet.Geometry
{
    /// <summary>A point of the plane; Label is the boundary mark it was given (0 for inserted points).</summary>
    public class Vertex
    {
        public Vertex(double x, double y) : this(x, y, 0) { }
        public Vertex(double x, double y, int mark)
        {
            X = x;
            Y = y;
            Label = mark;
        }

        public double X { get; }
        public double Y { get; }
        public int Label { get; }
        public override string ToString() => $"{X},{Y}";
    }

    /// <summary>A closed ring of vertices (the last joins the first).</summary>
    public class Contour
    {
        public Contour(IEnumerable<Vertex> points) => Points = points.ToList();
        public List<Vertex> Points { get; }
    }

    /// <summary>Outlines and holes to mesh.</summary>
    public class Polygon
    {
        internal readonly List<(Contour contour, bool hole)> Contours = new List<(Contour, bool)>();

        public void Add(Contour contour, bool hole = false) => Contours.Add((contour, hole));

        /// <summary>Meshes the region inside the outlines and outside the holes.</summary>
        public IMesh Triangulate(ConstraintOptions options, QualityOptions quality) => Mesher.Run(this, quality);
    }
}

namespace TriangleNet.Topology
{
    public class Triangle
    {
        readonly Vertex[] vertices;
        internal Triangle(Vertex a, Vertex b, Vertex c) => vertices = new[] { a, b, c };

        /// <summary>Corner 0, 1 or 2, counter-clockwise.</summary>
        public Vertex GetVertex(int index) => vertices[index];
    }
}

namespace TriangleNet.Meshing
{
    /// <summary>The triangulation is always conforming Delaunay here.</summary>
    public class ConstraintOptions
    {
        public bool ConformingDelaunay { get; set; }
    }

    public class QualityOptions
    {
        /// <summary>Smallest wanted angle in degrees (0: no angle refinement).</summary>
        public double MinimumAngle { get; set; }
        /// <summary>Largest triangle area allowed (0 or less: no limit).</summary>
        public double MaximumArea { get; set; }
    }

    public interface IMesh
    {
        ICollection<Vertex> Vertices { get; }
        ICollection<Triangle> Triangles { get; }
    }

    static class Mesher
    {
        const int Rounds = 40;

        public static TriangleNet.Mesh Run(Polygon polygon, QualityOptions quality)
        {
            var factory = new GeometryFactory();
            // Every point handed to NetTopologySuite lies on a grid of a 2^-25 part of the extent, so that
            // its orientation tests, made in plain floating point, are exact; a contour is the ring of its
            // points as they are handed on.
            var extent = new Envelope();
            foreach (var (contour, _) in polygon.Contours) foreach (var v in contour.Points) extent.ExpandToInclude(v.X, v.Y);
            double q = Math.Pow(2, Math.Ceiling(Math.Log(Math.Max(extent.Width, extent.Height), 2)) - 25);
            Coordinate Snap(double x, double y) => new Coordinate(Math.Round(x / q) * q, Math.Round(y / q) * q);
            var outlines = new List<Coordinate[]>();
            var holes = new List<Coordinate[]>();
            bool Inside(Coordinate p) =>
                outlines.Any(r => NetTopologySuite.Algorithm.PointLocation.IsInRing(p, r)) &&
                !holes.Any(r => NetTopologySuite.Algorithm.PointLocation.IsInRing(p, r));

            // The given vertices keep their marks and coordinates.
            var known = new Dictionary<Coordinate, Vertex>();
            foreach (var (contour, _) in polygon.Contours)
                foreach (var v in contour.Points)
                    if (!known.ContainsKey(Snap(v.X, v.Y))) known[Snap(v.X, v.Y)] = v;

            var maxArea = quality?.MaximumArea ?? 0;
            var minAngle = quality?.MinimumAngle ?? 0;
            var segments = new List<LineString>();
            var sites = new List<Coordinate>(known.Keys);
            double h = maxArea > 0 ? Math.Sqrt(maxArea) : 0;
            foreach (var (contour, hole) in polygon.Contours.OrderBy(c => c.hole))
            {
                // Long sides are split at once into pieces no longer than the grid step.
                var ring = Ring(contour.Points.Select(v => Snap(v.X, v.Y)).ToList());
                var points = new List<Coordinate>();
                for (int i = 0; i + 1 < ring.Length; i++)
                {
                    var a = ring[i];
                    var b = ring[i + 1];
                    int n = h > 0 ? Math.Max(1, (int)Math.Ceiling(a.Distance(b) / h)) : 1;
                    for (int k = 0; k < n; k++) points.Add(Snap(a.X + (b.X - a.X) * k / n, a.Y + (b.Y - a.Y) * k / n));
                }
                points.Add(points[0].Copy());
                sites.AddRange(points);
                segments.Add(factory.CreateLineString(points.ToArray()));
                (hole ? holes : outlines).Add(points.ToArray());
            }
            if (h > 0)
            {
                // A grid of step sqrt(MaximumArea) inside the region, kept half a step off the contours.
                var boundary = factory.CreateMultiLineString(segments.ToArray());
                for (double x = extent.MinX + h / 2; x < extent.MaxX; x += h)
                    for (double y = extent.MinY + h / 2; y < extent.MaxY; y += h)
                    {
                        var c = Snap(x, y);
                        if (Inside(c) && boundary.Distance(factory.CreatePoint(c)) > h / 2) sites.Add(c);
                    }
            }

            // Circumcentres can crowd a contour without end, so the angle is tried only while it has
            // added fewer points than the contours and the grid gave.
            int angleBudget = sites.Count;
            List<Coordinate[]> kept = null;
            var angled = new HashSet<Coordinate>();
            for (int round = 0; round < Rounds; round++)
            {
                // As ConformingDelaunayTriangulationBuilder does it, with the points that split a contour on the grid.
                var ends = new SortedDictionary<Coordinate, QuadEdgeVertex>();
                foreach (var c in segments.SelectMany(l => l.Coordinates)) ends[c] = new ConstraintVertex(c);
                var cdt = new ConformingDelaunayTriangulator(sites.Distinct().OrderBy(c => c).Where(c => !ends.ContainsKey(c)).Select(c => new ConstraintVertex(c)), 1e-9)
                { SplitPointFinder = new GridSplitPointFinder { Snap = Snap } };
                cdt.SetConstraints(segments.SelectMany(l => l.Coordinates.Zip(l.Coordinates.Skip(1), (a, b) => new Segment(a, b))).ToList(), ends.Values.ToList());
                GeometryCollection triangles;
                try
                {
                    cdt.FormInitialDelaunay();
                    cdt.EnforceConstraints();
                    triangles = cdt.Subdivision.GetTriangles(factory);
                }
                catch (Exception) when (angled.Count > 0)
                {
                    // NetTopologySuite gives up where circumcentres crowd a corner sharper than the minimum
                    // angle, or a side; the angles there stay as they are: the last circumcentres are
                    // taken out and no more are tried.
                    sites.RemoveAll(angled.Contains);
                    angled.Clear();
                    angleBudget = 0;
                    continue;
                }
                angled.Clear();
                kept = new List<Coordinate[]>();
                var added = new List<Coordinate>();
                foreach (var g in triangles.Geometries)
                {
                    var c = g.Coordinates;
                    var t = new[] { c[0], c[1], c[2] };
                    var centroid = new Coordinate((t[0].X + t[1].X + t[2].X) / 3, (t[0].Y + t[1].Y + t[2].Y) / 3);
                    if (!Inside(centroid)) continue;
                    kept.Add(t);
                    if (maxArea > 0 && Area(t) > maxArea) added.Add(Snap(centroid.X, centroid.Y));
                    else if (minAngle > 0 && angleBudget > 0 && MinAngle(t) < minAngle && Circumcentre(t) is Coordinate c0 && Snap(c0.X, c0.Y) is Coordinate cc && Inside(cc)
                             && sites.All(s => s.Distance(cc) > 1e-6 * (1 + Math.Sqrt(Area(t)))))
                    {
                        added.Add(cc);
                        angled.Add(cc);
                        angleBudget--;
                    }
                }
                // Angle refinement stops after the size limit is met and a round adds nothing new.
                if (added.Count == 0 || (round >= Rounds / 2 && kept.All(t => maxArea <= 0 || Area(t) <= maxArea))) break;
                sites.AddRange(added);
            }

            var mesh = new TriangleNet.Mesh();
            var used = new HashSet<Vertex>();
            Vertex Get(Coordinate c)
            {
                var key = new Coordinate(c.X, c.Y);
                if (!known.TryGetValue(key, out var v))
                {
                    known[key] = v = new Vertex(c.X, c.Y);
                }
                if (used.Add(v)) mesh.vertices.Add(v);
                return v;
            }
            foreach (var t in kept)
            {
                // Counter-clockwise, as Triangle.NET gives them.
                var ccw = Cross(t) > 0 ? t : new[] { t[0], t[2], t[1] };
                mesh.triangles.Add(new Triangle(Get(ccw[0]), Get(ccw[1]), Get(ccw[2])));
            }
            return mesh;
        }

        class GridSplitPointFinder : IConstraintSplitPointFinder
        {
            public Func<double, double, Coordinate> Snap;
            public Coordinate FindSplitPoint(Segment seg, Coordinate encroachPt)
            {
                var p = new NonEncroachingSplitPointFinder().FindSplitPoint(seg, encroachPt);
                return Snap(p.X, p.Y);
            }
        }

        static Coordinate[] Ring(List<Coordinate> c)
        {
            if (!c[0].Equals2D(c[c.Count - 1])) c.Add(c[0].Copy());
            return c.ToArray();
        }

        static double Cross(Coordinate[] t) => (t[1].X - t[0].X) * (t[2].Y - t[0].Y) - (t[2].X - t[0].X) * (t[1].Y - t[0].Y);
        static double Area(Coordinate[] t) => Math.Abs(Cross(t)) / 2;

        static double MinAngle(Coordinate[] t)
        {
            double a = t[1].Distance(t[2]), b = t[0].Distance(t[2]), c = t[0].Distance(t[1]);
            double Angle(double opposite, double s1, double s2) => Math.Acos(Math.Max(-1, Math.Min(1, (s1 * s1 + s2 * s2 - opposite * opposite) / (2 * s1 * s2)))) * 180 / Math.PI;
            return Math.Min(Angle(a, b, c), Math.Min(Angle(b, a, c), Angle(c, a, b)));
        }

        static Coordinate Circumcentre(Coordinate[] t)
        {
            double d = 2 * Cross(t);
            if (Math.Abs(d) < 1e-300) return null;
            double bx = t[1].X - t[0].X, by = t[1].Y - t[0].Y, cx = t[2].X - t[0].X, cy = t[2].Y - t[0].Y;
            double b2 = bx * bx + by * by, c2 = cx * cx + cy * cy;
            return new Coordinate(t[0].X + (cy * b2 - by * c2) / d, t[0].Y + (bx * c2 - cx * b2) / d);
        }
    }
}

namespace TriangleNet
{
    /// <summary>A triangle mesh: its vertices and its counter-clockwise triangles.</summary>
    public class Mesh : IMesh
    {
        internal readonly List<Vertex> vertices = new List<Vertex>();
        internal readonly List<Triangle> triangles = new List<Triangle>();

        public ICollection<Vertex> Vertices => vertices;
        public ICollection<Triangle> Triangles => triangles;
    }
}
