/*
 * Mesh utilities of the Ixviren utility components.
 */
using Rhino.Geometry;

namespace NortaFen
{
    public static class Comp_GeometryUtility
    {
        /// <summary>Default offset distance.</summary>
        internal static double offsetval = 1.0;
        /// <summary>Default: offset the surface only, not a closed solid.</summary>
        internal static bool solidflag = false;

        /// <summary>
        /// The mesh offset along its vertex normals by distance, closed into a solid when solid is set;
        /// null unless runit.
        /// </summary>
        public static Mesh MeshOffset(bool runit, Mesh mesh, double distance, bool solid)
        {
            if (!runit) return null;
            return mesh.Offset(distance, solid);
        }
    }
}
