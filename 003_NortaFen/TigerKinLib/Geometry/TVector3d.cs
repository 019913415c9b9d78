namespace TigerKinLib.Geometry
{
    /// <summary>The library's own vector, so that its models do not depend on Rhino.</summary>
    public class TVector3d
    {
        public TVector3d(double x, double y, double z)
        {
            X = x;
            Y = y;
            Z = z;
        }

        public double X { get; }
        public double Y { get; }
        public double Z { get; }

        public override string ToString() => $"{X},{Y},{Z}";
    }
}
