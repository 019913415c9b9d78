using System.Collections.Generic;
using System.Linq;
using TriangleNet.Geometry;
using TriangleNet.Meshing;

namespace TigerKinLib.mTriangleNet
{
    /// <summary>Planar outlines to triangle meshes (Triangle.NET) and on to Rhino meshes.</summary>
    public static class TriangleExtension
    {
        /// <summary>A polygon with one outline through the vertices.</summary>
        public static Polygon PolygonByVertex(List<Vertex> vertices)
        {
            var polygon = new Polygon();
            polygon.Add(new Contour(vertices));
            return polygon;
        }

        /// <summary>
        /// A quality mesh of the polygon whose triangles are no larger than size x size (the grid size
        /// squared) and whose angles are at least 20 degrees where the outline allows.
        /// </summary>
        public static TriangleNet.Mesh MeshPolygon(Polygon polygon, double size) =>
            (TriangleNet.Mesh)polygon.Triangulate(new ConstraintOptions { ConformingDelaunay = true },
                new QualityOptions { MinimumAngle = 20.0, MaximumArea = size * size });

        /// <summary>The same over several outlines; an outline flagged in isHole is cut out as a hole.</summary>
        public static TriangleNet.Mesh MeshPolygon(List<List<Vertex>> polygons, List<bool> isHole, double size)
        {
            var polygon = new Polygon();
            for (int i = 0; i < polygons.Count; i++)
                polygon.Add(new Contour(polygons[i]), i < isHole.Count && isHole[i]);
            return MeshPolygon(polygon, size);
        }

        /// <summary>A Rhino mesh in the XY plane (z = 0) with one vertex per mesh vertex.</summary>
        public static Rhino.Geometry.Mesh ConvertToRhinoMesh(this TriangleNet.Mesh mesh)
        {
            var rhino = new Rhino.Geometry.Mesh();
            var index = new Dictionary<Vertex, int>();
            foreach (var v in mesh.Vertices) index[v] = rhino.Vertices.Add(v.X, v.Y, 0);
            foreach (var t in mesh.Triangles) rhino.Faces.AddFace(index[t.GetVertex(0)], index[t.GetVertex(1)], index[t.GetVertex(2)]);
            return rhino;
        }
    }
}
