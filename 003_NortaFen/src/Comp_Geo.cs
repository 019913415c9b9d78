/*
 * Geometry jobs of the Ixviren utility components.
 */
using System.Collections.Generic;
using Rhino.Geometry;

namespace NortaFen
{
    public static class Comp_Geo
    {
        /// <summary>
        /// Meshes the first face of a planar Brep with triangles no larger than gridSize squared, through
        /// the steps of the component: the face's loops to a polygon, the polygon to triangles, the
        /// triangles onto the face's plane. The triangles are joined into one mesh; centroids has the
        /// centre of each triangle.
        /// </summary>
        public static void TriangulateBrep(TriangulateBrepComponent comp, Brep brep, double gridSize, out Mesh mesh, out List<Point3d> centroids)
        {
            var polygon = comp.ConvertBrepToPolygon(brep);
            var triangles = comp.ConvertTriangleNetMeshToRhinoMesh(comp.TriangulatePolygon(polygon, gridSize), brep);
            centroids = comp.CalculateCentroids(triangles);
            mesh = new Mesh();
            mesh.Append(triangles);
        }
    }
}
