using System.Collections.Generic;
using TigerKinLib.Geometry;
using TigerKinLib.TgkEntity.Define.Function;

namespace TigerKinLib.Models.Structure.Define.Load
{
    /// <summary>A load case of a modal linear time-history analysis.</summary>
    public class tgkLoadCaseModalLinearTimeHistory : tgkLoadCase
    {
    }

    /// <summary>
    /// A time-history load on a point: the function's values times Factors[i] act along axis
    /// Directions[i] (0, 1, 2 for X, Y, Z) in the load case.
    /// </summary>
    public class tgkDynamicPointLoad
    {
        public tgkDynamicPointLoad(TPoint3d point, tgkLoadCaseModalLinearTimeHistory loadCase, List<int> directions, List<double> factors, tgkFunction_TH function)
        {
            Point = point;
            LoadCase = loadCase;
            Directions = directions;
            Factors = factors;
            Function = function;
        }

        public TPoint3d Point { get; }
        public tgkLoadCaseModalLinearTimeHistory LoadCase { get; }
        public List<int> Directions { get; }
        public List<double> Factors { get; }
        public tgkFunction_TH Function { get; }
    }
}

namespace TigerKinLib.TgkEntity.Define.Function
{
    /// <summary>A time-history function.</summary>
    public class tgkFunction_TH
    {
    }
}
