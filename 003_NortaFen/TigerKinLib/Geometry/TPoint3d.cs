using Rhino.Geometry;

namespace TigerKinLib.Geometry
{
    /// <summary>The library's own point, so that its models do not depend on Rhino.</summary>
    public partial class TPoint3d
    {
        public TPoint3d(double x, double y, double z)
        {
            X = x;
            Y = y;
            Z = z;
        }

        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }

        public override string ToString() => $"{X},{Y},{Z}";
    }
}

namespace TigerKinLib.RhinoFunc
{
    using TigerKinLib.Geometry;

    /// <summary>Conversions between Rhino geometry and the library's own.</summary>
    public static partial class RhinoConvert
    {
        public static TPoint3d ToTigerkin(this Point3d point) => new TPoint3d(point.X, point.Y, point.Z);
    }
}
