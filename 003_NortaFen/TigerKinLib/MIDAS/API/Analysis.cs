using System.Threading.Tasks;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace TigerKinLib.MIDAS.API.Analysis
{
    /// <summary>Runs the analysis of the open model (doc/ANAL).</summary>
    public class Analyze
    {
        readonly MRequest m;
        public Analyze(MRequest m) => this.m = m;

        public Task<string> RunAnalysis() => m.Post("doc/ANAL", new JObject { ["Argument"] = new JObject() });
    }

    /// <summary>Nonlinear analysis control (table NLCT); a norm left null is not checked.</summary>
    public class mds_NLCT
    {
        public enum NonlinearType { GEOM = 0, MATL = 1, GEOMMATL = 2 }
        public enum IterationMethod { NEWTOWN = 0, ARC = 1, DISP = 2 }

        public mds_NLCT(NonlinearType type, IterationMethod method, int numStep, int maxIter,
            float? energyNorm, float? displNorm, float? forceNorm, NEWTON_ITEMS[] newtonItems, DISPCT_ITEMS[] dispctItems)
        {
            NONLINEAR_TYPE = type;
            ITERATION_METHOD = method;
            NUMBER_STEPS = numStep;
            MAX_ITERATIONS = maxIter;
            ENERGY_NORM = energyNorm;
            DISPLACEMENT_NORM = displNorm;
            FORCE_NORM = forceNorm;
            NEWTON_ITEMS = newtonItems;
            DISPCT_ITEMS = dispctItems;
        }

        public NonlinearType NONLINEAR_TYPE { get; }
        public IterationMethod ITERATION_METHOD { get; }
        public int NUMBER_STEPS { get; }
        public int MAX_ITERATIONS { get; }
        public bool OPT_ENERGY_NORM => ENERGY_NORM != null;
        public float? ENERGY_NORM { get; }
        public bool OPT_DISPLACEMENT_NORM => DISPLACEMENT_NORM != null;
        public float? DISPLACEMENT_NORM { get; }
        public bool OPT_FORCE_NORM => FORCE_NORM != null;
        public float? FORCE_NORM { get; }
        public NEWTON_ITEMS[] NEWTON_ITEMS { get; }
        public DISPCT_ITEMS[] DISPCT_ITEMS { get; }
    }

    /// <summary>A load step of the Newton-Raphson method (none are set by the plug-in).</summary>
    public class NEWTON_ITEMS { }

    /// <summary>A step of the displacement-control method (none are set by the plug-in).</summary>
    public class DISPCT_ITEMS { }
}

namespace TigerKinLib.MIDAS.API.Analysis.BLL
{
    public static class mdsNonLinearAnalyzeBLL
    {
        /// <summary>Sets the nonlinear analysis control as record id of table NLCT.</summary>
        public static Task<string> AddNLCT(mds_NLCT data, int id, MRequest m) => m.Post("db/NLCT", MRequest.Assign(id, data));
    }
}
