using System.Collections.Generic;
using System.Linq;
using Rhino.Geometry;

namespace TigerKinLib.RhinoFunc
{
    public static partial class RhinoFunc
    {
        /// <summary>A planar surface inside the closed polyline through the points; null for fewer than three points or points not in a plane within tolerance.</summary>
        public static Brep CreatePlanarSurfaceFromPoints(List<Point3d> points, double tolerance)
        {
            if (points == null || points.Count < 3) return null;
            var outline = new Polyline(points);
            if (outline.First.DistanceTo(outline.Last) > tolerance) outline.Add(outline.First);
            var plane = new Plane(points[0], points[1], points[2]);
            if (!plane.IsValid || points.Any(p => System.Math.Abs(plane.DistanceTo(p)) > tolerance)) return null;
            return Brep.CreateTrimmedPlane(plane, new PolylineCurve(outline));
        }
    }
}
