// Stand-in for Grasshopper's colour goo and parameter (GH_Colour, Param_Colour).
using System.Drawing;
using Grasshopper.Kernel.Types;

namespace Grasshopper.Kernel.Types
{
    public class GH_Colour : GH_Goo<Color>
    {
        public GH_Colour() { }
        public GH_Colour(Color value) : base(value) { }
        public override bool IsValid => true;
        public override string TypeName => "Colour";
        public override string ToString() => $"{m_value.R},{m_value.G},{m_value.B}";
    }
}

namespace Grasshopper.Kernel.Parameters
{
    public class Param_Colour : GH_Param<GH_Colour> { }
}
