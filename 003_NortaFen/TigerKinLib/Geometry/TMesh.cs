using System.Collections.Generic;
using System.Linq;

namespace TigerKinLib.Geometry
{
    /// <summary>The library's own mesh: vertices and faces of three or four vertex indices.</summary>
    public partial class TMesh
    {
        /// <summary>One face through the given three or four corners.</summary>
        public TMesh(List<TPoint3d> corners) : this(corners, new List<int[]> { Enumerable.Range(0, corners.Count).ToArray() }) { }

        public TMesh(List<TPoint3d> vertices, List<int[]> faces)
        {
            Vertices = vertices;
            Faces = faces;
        }

        public List<TPoint3d> Vertices { get; }
        public List<int[]> Faces { get; }

        /// <summary>The mean of the vertices.</summary>
        public TPoint3d Center() => new TPoint3d(Vertices.Average(p => p.X), Vertices.Average(p => p.Y), Vertices.Average(p => p.Z));
    }
}
