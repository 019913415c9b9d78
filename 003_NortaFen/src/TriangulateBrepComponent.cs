/*
 * Turns the first planar face of a Brep into a list of single-triangle meshes and gives one centre
 * point per triangle. SolveInstance reads the Brep and the grid size, then runs four steps in a
 * fixed chain. First the trim start points become Triangle.NET contours, and those contours are
 * meshed with an area cap taken from the grid size. Then each triangle is mapped from world XY
 * onto the face's plane, and the three vertices of each mesh are averaged. Each step works only on
 * the previous step's return value, and the component keeps no state between solves.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Grasshopper.Kernel;
using Rhino.Geometry;
 
namespace NortaFen
{
    public class TriangulateBrepComponent : GH_Component
    {
        public TriangulateBrepComponent(string name, string nickname, string dic, string cat, string subcat) : base(name, nickname, dic, cat, subcat)
        {
        }

        protected override void RegisterInputParams(GH_InputParamManager pManager)
        {
            pManager.AddBrepParameter("Brep", "B", "The Brep to triangulate.", GH_ParamAccess.item);
            pManager.AddNumberParameter("Grid Size", "GS", "The grid size for triangulation.", GH_ParamAccess.item);
        }

        protected override void RegisterOutputParams(GH_OutputParamManager pManager)
        {
            pManager.AddMeshParameter("Mesh", "M", "The triangulated mesh.", GH_ParamAccess.list);
            pManager.AddPointParameter("Centroids", "C", "The centroids of each triangle in the mesh.", GH_ParamAccess.list);
        }

        protected override void SolveInstance(IGH_DataAccess DA)
        {
            Brep brep = null;
            double gridSize = 0;

            // Either missing input ends the solve with both outputs left unset; a zero grid size
            // is not rejected here and goes straight into the area cap.
            if (!DA.GetData(0, ref brep)) return;
            if (!DA.GetData(1, ref gridSize)) return;

            // Convert Brep to Polygon
            var polygon = ConvertBrepToPolygon(brep);

            // Triangulate the polygon
            var mesh = TriangulatePolygon(polygon, gridSize);

            // Convert the triangulated mesh into a Rhino mesh assigned to the planar surface
            var rhinoMeshes = ConvertTriangleNetMeshToRhinoMesh(mesh, brep);

            // Calculate centroids of each mesh
            var centroids = CalculateCentroids(rhinoMeshes);

            // Output the meshes and centroids
            DA.SetDataList(0, rhinoMeshes);
            // The two lists are index-aligned: centroid k belongs to mesh k, because
            // CalculateCentroids walks the mesh list in order.
            DA.SetDataList(1, centroids);
        }

        public TriangleNet.Geometry.Polygon ConvertBrepToPolygon(Brep brep)
        {
            var polygon = new TriangleNet.Geometry.Polygon();
            brep.Faces[0].TryGetPlane(out Plane plane);

            // Every loop of the Brep becomes its own contour, added to the polygon one after
            // another in loop order; an inner loop is a hole.
            foreach (BrepLoop loop in brep.Loops)
            {
                var contour = new List<TriangleNet.Geometry.Vertex>();

                // Only each trim's start point is kept, so the contour is the polygon through
                // those points: a curved trim becomes a straight chord to the next trim's start.
                // A trim lives in the face's (u, v) parameter space: its point on the face is
                // taken in the coordinates of the face's plane.
                foreach (BrepTrim trim in loop.Trims)
                {
                    // Use Curve methods to get points from the BrepTrim
                    var startPoint = trim.PointAtStart;
                    var endPoint = trim.PointAtEnd;

                    // Add start point to contour
                    plane.ClosestParameter(loop.Face.PointAt(startPoint.X, startPoint.Y), out double x, out double y);
                    contour.Add(new TriangleNet.Geometry.Vertex(x, y));
                }

                polygon.Add(new TriangleNet.Geometry.Contour(contour), loop.LoopType == BrepLoopType.Inner);
            }

            return polygon;
        }

        public TriangleNet.Meshing.IMesh TriangulatePolygon(TriangleNet.Geometry.Polygon polygon, double gridSize)
        {
            var constraintOptions = new TriangleNet.Meshing.ConstraintOptions
            {
                ConformingDelaunay = true
            };

            // MaximumArea is the grid size squared, so a grid size of 0.5 caps every triangle at
            // 0.25 square units; a smaller grid size gives more triangles, and the 20-degree
            // minimum angle keeps them from getting thin.
            var qualityOptions = new TriangleNet.Meshing.QualityOptions
            {
                MinimumAngle = 20.0,
                MaximumArea = gridSize * gridSize
            };

            return polygon.Triangulate(constraintOptions, qualityOptions);
        }

        public List<Mesh> ConvertTriangleNetMeshToRhinoMesh(TriangleNet.Meshing.IMesh mesh, Brep brep)
        {
            // The list is filled only when face 0 reports a plane; if the first face is not
            // planar, an empty list comes back and both outputs are empty.
            var rhinoMeshes = new List<Mesh>();

            // Get the plane from the Brep
            if (brep.Faces[0].TryGetPlane(out Plane plane))
            {
                // Original plane: assuming mesh is generated in XY plane
                var originalPlane = Plane.WorldXY;

                // Create a transformation from the original plane to the target plane
                var xform = Transform.PlaneToPlane(originalPlane, plane);

                foreach (var triangle in mesh.Triangles)
                {
                    // Create a new Rhino mesh for each triangle
                    var rhinoMesh = new Mesh();

                    // Add the vertices of the triangle, transforming them to the Brep plane
                    var vertex0 = new Point3d(triangle.GetVertex(0).X, triangle.GetVertex(0).Y, 0);
                    var vertex1 = new Point3d(triangle.GetVertex(1).X, triangle.GetVertex(1).Y, 0);
                    var vertex2 = new Point3d(triangle.GetVertex(2).X, triangle.GetVertex(2).Y, 0);

                    // Triangle.NET works in 2D, so each vertex gets Z = 0 first, and PlaneToPlane
                    // then moves it from world XY onto the face plane.
                    vertex0.Transform(xform);
                    vertex1.Transform(xform);
                    vertex2.Transform(xform);

                    // Each Rhino mesh carries exactly one triangle with its own copy of three
                    // vertices, so neighbouring triangles share no vertices.
                    rhinoMesh.Vertices.Add(vertex0);
                    rhinoMesh.Vertices.Add(vertex1);
                    rhinoMesh.Vertices.Add(vertex2);

                    // Add the face (triangle)
                    rhinoMesh.Faces.AddFace(0, 1, 2);

                    // Add the transformed mesh to the list
                    rhinoMeshes.Add(rhinoMesh);
                }
            }

            return rhinoMeshes;
        }

        public List<Point3d> CalculateCentroids(List<Mesh> meshes)
        {
            var centroids = new List<Point3d>();

            foreach (var mesh in meshes)
            {
                var centroid = Point3d.Origin;

                foreach (var vertex in mesh.Vertices)
                {
                    // Vertices are cast up to Point3d before summing and then divided by the
                    // count, which is 3 here; for example, (0,0,0), (3,0,0) and (0,3,0) give
                    // (1,1,0).
                    centroid += (Point3d)vertex;
                }

                centroid /= mesh.Vertices.Count;
                centroids.Add(centroid);
            }

            return centroids;
        }

        protected override System.Drawing.Bitmap Icon => null;
        public override Guid ComponentGuid => new Guid("YOUR-GUID-HERE");
    }
}
