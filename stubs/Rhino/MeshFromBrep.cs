// Stand-in for RhinoCommon's Mesh.CreateFromBrep, which Rhino3dm (no meshing engine) lacks: a
// static extension of Rhino3dm's Mesh that meshes each face of a brep whose faces are planar and
// star-shaped about the centre of their outline (discs, convex polygons): the outer trim loop is
// sampled to a polygon and fanned from its centre. The class is in the global namespace so that
// the member is found wherever Mesh is written out in full, as in Rhino.Geometry.Mesh.CreateFromBrep.
using System.Collections.Generic;
using System.Linq;
using Rhino.Geometry;

public static class MeshFromBrepExtensions
{
    extension(Mesh)
    {
        /// <summary>One mesh per brep face.</summary>
        public static Mesh[] CreateFromBrep(Brep brep, MeshingParameters meshingParameters)
        {
            var meshes = new List<Mesh>();
            foreach (var face in brep.Faces)
            {
                var outline = face.OuterLoop.To3dCurve();
                var points = new List<Point3d>();
                if (outline.TryGetPolyline(out var polyline)) points.AddRange(polyline.Take(polyline.Count - (polyline.IsClosed ? 1 : 0)));
                else
                {
                    // A curved outline: 64 segments, so a disc keeps its area within 0.2 %.
                    const int segments = 64;
                    for (int i = 0; i < segments; i++) points.Add(outline.PointAt(outline.Domain.ParameterAt((double)i / segments)));
                }
                var centre = new Point3d(points.Average(p => p.X), points.Average(p => p.Y), points.Average(p => p.Z));
                var mesh = new Mesh();
                mesh.Vertices.Add(centre);
                foreach (var p in points) mesh.Vertices.Add(p);
                for (int i = 0; i < points.Count; i++) mesh.Faces.AddFace(0, 1 + i, 1 + (i + 1) % points.Count);
                mesh.Normals.ComputeNormals();
                meshes.Add(mesh);
            }
            return meshes.ToArray();
        }
    }
}
