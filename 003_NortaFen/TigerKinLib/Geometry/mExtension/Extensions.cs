using System;
using System.Collections.Generic;
using System.Linq;
using Rhino.Geometry;

namespace TigerKinLib.Geometry.mExtension
{
    public static partial class TPoint3dExtension
    {
        public static Point3d ToRhino(this TPoint3d point) => new Point3d(point.X, point.Y, point.Z);

        /// <summary>
        /// The value at a target point from the values at nearby points: the value of the nearest point
        /// when it lies within tolerance of the target, otherwise the mean of the values of the
        /// numOfPoints nearest points. Item2 gives the indices of the points used, nearest first.
        /// </summary>
        public static (double, List<int>) GetNearestPointsAverage2(List<Point3d> points, List<double> values, int numOfPoints, double tolerance, Point3d targetPoint)
        {
            var nearest = Enumerable.Range(0, points.Count).OrderBy(i => points[i].DistanceTo(targetPoint)).ToList();
            var used = points[nearest[0]].DistanceTo(targetPoint) <= tolerance ? nearest.Take(1).ToList() : nearest.Take(Math.Max(1, numOfPoints)).ToList();
            return (used.Average(i => values[i]), used);
        }

        /// <summary>Points are equal when they lie within Tolerance of each other.</summary>
        public class PointCompare : IEqualityComparer<Point3d>
        {
            public double Tolerance { get; set; }
            public bool Equals(Point3d a, Point3d b) => a.DistanceTo(b) <= Tolerance;
            /// <summary>One hash for all points, since nearby points must compare equal.</summary>
            public int GetHashCode(Point3d point) => 0;
        }
    }

    public static partial class TCurveExtension
    {
        public static Curve ToRhino(this TCurve curve) => new LineCurve(curve.StartPoint.ToRhino(), curve.EndPoint.ToRhino());
    }

    public static partial class TMeshExtension
    {
        /// <summary>The mesh as a Rhino mesh (a list of one).</summary>
        public static List<Mesh> ToRhino(this TMesh mesh)
        {
            var rhino = new Mesh();
            foreach (var p in mesh.Vertices) rhino.Vertices.Add(p.ToRhino());
            foreach (var f in mesh.Faces)
                if (f.Length == 4) rhino.Faces.AddFace(f[0], f[1], f[2], f[3]);
                else rhino.Faces.AddFace(f[0], f[1], f[2]);
            return new List<Mesh> { rhino };
        }
    }
}

namespace TigerKinLib.RhinoFunc
{
    using TigerKinLib.Geometry;

    public static partial class RhinoConvert
    {
        public static TMesh ToTMesh(this Mesh mesh) =>
            new TMesh(mesh.Vertices.Select(v => new TPoint3d(v.X, v.Y, v.Z)).ToList(),
                mesh.Faces.Select(f => f.IsQuad ? new[] { f.A, f.B, f.C, f.D } : new[] { f.A, f.B, f.C }).ToList());
    }
}
