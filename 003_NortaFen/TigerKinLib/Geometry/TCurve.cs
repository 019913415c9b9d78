namespace TigerKinLib.Geometry
{
    /// <summary>The library's own straight curve from a start to an end point.</summary>
    public partial class TCurve
    {
        public TCurve(TPoint3d start, TPoint3d end)
        {
            StartPoint = start;
            EndPoint = end;
        }

        public TPoint3d StartPoint { get; set; }
        public TPoint3d EndPoint { get; set; }

        public TPoint3d GetMidPoint() => new TPoint3d((StartPoint.X + EndPoint.X) / 2, (StartPoint.Y + EndPoint.Y) / 2, (StartPoint.Z + EndPoint.Z) / 2);
    }
}
