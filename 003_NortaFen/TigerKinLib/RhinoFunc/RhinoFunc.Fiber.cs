using System.Collections.Generic;
using Rhino.Geometry;

namespace TigerKinLib.RhinoFunc
{
    public static partial class RhinoFunc
    {
        /// <summary>Each face of the mesh as a mesh of its own, in face order.</summary>
        public static List<Mesh> MeshExplode(Mesh mesh)
        {
            var meshes = new List<Mesh>();
            foreach (var f in mesh.Faces)
            {
                var part = new Mesh();
                part.Vertices.Add(mesh.Vertices[f.A]);
                part.Vertices.Add(mesh.Vertices[f.B]);
                part.Vertices.Add(mesh.Vertices[f.C]);
                if (f.IsQuad)
                {
                    part.Vertices.Add(mesh.Vertices[f.D]);
                    part.Faces.AddFace(0, 1, 2, 3);
                }
                else part.Faces.AddFace(0, 1, 2);
                meshes.Add(part);
            }
            return meshes;
        }

        /// <summary>A disc of radius r on the plane, centred on its origin, as a trimmed planar surface.</summary>
        public static Brep CreateCircleSurface(Plane plane, double r) =>
            Brep.CreateTrimmedPlane(plane, new ArcCurve(new Circle(plane, r)));
    }
}
