// Stand-in for Grasshopper's line parameter and goo (Param_Line, GH_Line): a line takes a line, or
// a curve that is a straight line.
using Grasshopper.Kernel.Types;
using Rhino.Geometry;

namespace Grasshopper.Kernel.Types
{
    public class GH_Line : GH_Goo<Line>
    {
        public GH_Line() { }
        public GH_Line(Line value) : base(value) { }
        public override string TypeName => "Line";
        public override bool CastFrom(object source)
        {
            source = Unwrap(source);
            if (source is Curve curve && curve.IsLinear()) source = new Line(curve.PointAtStart, curve.PointAtEnd);
            return base.CastFrom(source);
        }
    }
}

namespace Grasshopper.Kernel.Parameters
{
    public class Param_Line : GH_Param<GH_Line> { }
}
