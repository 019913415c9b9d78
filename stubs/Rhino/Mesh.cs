// Stand-in for the RhinoCommon mesh members that Rhino3dm does not have: AreaMassProperties.Compute(Mesh)
// and Mesh.Offset, written over Rhino3dm's Mesh.
using System.Collections.Generic;
using System.Linq;

namespace Rhino.Geometry
{
    /// <summary>Area and area centroid of a mesh (triangles, quads split along A-C).</summary>
    public class AreaMassProperties
    {
        AreaMassProperties(double area, Point3d centroid)
        {
            Area = area;
            Centroid = centroid;
        }

        public double Area { get; }
        public Point3d Centroid { get; }

        public static AreaMassProperties Compute(Mesh mesh)
        {
            double area = 0;
            var sum = new Vector3d();
            foreach (var (a, b, c) in Triangles(mesh))
            {
                var t = Vector3d.CrossProduct(b - a, c - a).Length / 2;
                area += t;
                sum += t * (new Vector3d(a) + new Vector3d(b) + new Vector3d(c)) / 3;
            }
            return area > 0 ? new AreaMassProperties(area, new Point3d(sum / area)) : null;
        }

        internal static IEnumerable<(Point3d, Point3d, Point3d)> Triangles(Mesh mesh)
        {
            foreach (var f in mesh.Faces)
            {
                Point3d P(int i) => new Point3d(mesh.Vertices[i]);
                yield return (P(f.A), P(f.B), P(f.C));
                if (f.IsQuad) yield return (P(f.A), P(f.C), P(f.D));
            }
        }
    }

    public static class MeshExtensions
    {
        /// <summary>
        /// A copy of the mesh moved along its vertex normals by distance; with solidify, the original
        /// (turned over) and walls along the naked edges close it into a solid.
        /// </summary>
        public static Mesh Offset(this Mesh mesh, double distance, bool solidify)
        {
            // Vertex normals: the area-weighted face normals at each position, so coincident vertices move together.
            var normals = new Dictionary<Point3f, Vector3d>();
            foreach (var f in mesh.Faces)
            {
                Point3d P(int i) => new Point3d(mesh.Vertices[i]);
                var n = f.IsQuad ? Vector3d.CrossProduct(P(f.C) - P(f.A), P(f.D) - P(f.B)) : Vector3d.CrossProduct(P(f.B) - P(f.A), P(f.C) - P(f.A));
                foreach (var i in f.IsQuad ? new[] { f.A, f.B, f.C, f.D } : new[] { f.A, f.B, f.C })
                    normals[mesh.Vertices[i]] = (normals.TryGetValue(mesh.Vertices[i], out var s) ? s : Vector3d.Zero) + n;
            }
            var result = new Mesh();
            var count = mesh.Vertices.Count;
            for (int i = 0; i < count; i++)
            {
                var n = normals.TryGetValue(mesh.Vertices[i], out var s) ? s : Vector3d.Zero;
                n.Unitize();
                result.Vertices.Add(new Point3d(mesh.Vertices[i]) + n * distance);
            }
            foreach (var f in mesh.Faces) result.Faces.AddFace(f);
            if (!solidify) return result;

            for (int i = 0; i < count; i++) result.Vertices.Add(new Point3d(mesh.Vertices[i]));
            var edges = new Dictionary<(Point3f, Point3f), int>();
            var faceEdges = new List<(int, int)>();
            foreach (var f in mesh.Faces)
            {
                result.Faces.AddFace(f.IsQuad ? new MeshFace(f.A + count, f.D + count, f.C + count, f.B + count) : new MeshFace(f.A + count, f.C + count, f.B + count));
                var ring = f.IsQuad ? new[] { f.A, f.B, f.C, f.D } : new[] { f.A, f.B, f.C };
                for (int k = 0; k < ring.Length; k++)
                {
                    int a = ring[k], b = ring[(k + 1) % ring.Length];
                    faceEdges.Add((a, b));
                    var key = Key(mesh.Vertices[a], mesh.Vertices[b]);
                    edges[key] = (edges.TryGetValue(key, out var c) ? c : 0) + 1;
                }
            }
            // A naked edge a->b (one face) gets a wall from the original edge up to the offset edge.
            foreach (var (a, b) in faceEdges.Where(e => edges[Key(mesh.Vertices[e.Item1], mesh.Vertices[e.Item2])] == 1))
                result.Faces.AddFace(a + count, b + count, b, a);
            return result;
        }

        static (Point3f, Point3f) Key(Point3f a, Point3f b) =>
            a.X < b.X || (a.X == b.X && (a.Y < b.Y || (a.Y == b.Y && a.Z <= b.Z))) ? (a, b) : (b, a);
    }
}
