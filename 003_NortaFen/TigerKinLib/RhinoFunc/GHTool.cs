using Grasshopper.Kernel;
using Rhino.Display;
using Rhino.Geometry;

namespace TigerKinLib.RhinoFunc
{
    /// <summary>Helpers for Grasshopper previews.</summary>
    public static class GHTool
    {
        /// <summary>Text of the given height at a point, on a plane facing the viewport's camera
        /// (its X and Y axes the camera's), so that it reads straight on screen.</summary>
        public static Text3d GetScreenPlaneText3d(IGH_PreviewArgs args, Point3d point, string text, double size) =>
            new Text3d(text, new Plane(point, args.Viewport.CameraX, args.Viewport.CameraY), size);
    }
}
