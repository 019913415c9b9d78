using System.Collections.Generic;
using System.Linq;
using TigerKinLib.Geometry;

namespace TigerKinLib.mGrasshopper
{
    /// <summary>OpenSees solution algorithm.</summary>
    public enum tgkAlgorithm { Newton = 0, Linear = 1, ModifiedNewton = 2, KrylovNewton = 3 }

    /// <summary>OpenSees analysis type.</summary>
    public enum tgkAnalysis { Static = 0, Transient = 1, VariableTransient = 2 }

    /// <summary>OpenSees constraint handler.</summary>
    public enum tgkConstraint { Transformation = 0, Plain = 1, Lagrange = 2, Penalty = 3 }

    /// <summary>OpenSees degree-of-freedom numberer.</summary>
    public enum tgkNumberer { Plain = 0, RCM = 1, AMD = 2 }

    /// <summary>OpenSees system of equations.</summary>
    public enum tgkSystem { BandGeneral = 0, BandSPD = 1, ProfileSPD = 2, FullGeneral = 3, SuperLU = 4, UmfPack = 5, Cusp = 6, SparseSYM = 7 }

    /// <summary>OpenSees convergence test.</summary>
    public enum tgkTest { EnergyIncr = 0, RelativeEnergyIncr = 1, NormUnbalance = 2, RelativeNormUnbalance = 3, NormDispIncr = 4, RelativeNormDispIncr = 5, RelativeTotalNormDispIncr = 6, FixedNumIter = 7 }

    /// <summary>OpenSees integrator.</summary>
    public enum tgkIntegrator { LoadControl, DisplControl, ArcLength, NewMark, HHT }

    public class tgkAnalyzeAlgorithm
    {
        public tgkAnalyzeAlgorithm(tgkAlgorithm type) => Type = type;
        public tgkAlgorithm Type { get; }
    }

    public class tgkAnalyzeAnalysis
    {
        public tgkAnalyzeAnalysis(tgkAnalysis type, List<int> stepNums, List<string> infoOfEachStep)
        {
            Type = type;
            AnalysisStepNum = stepNums;
            InfoOfEachStep = infoOfEachStep;
        }

        public tgkAnalysis Type { get; }
        /// <summary>The number of steps of each analysis step.</summary>
        public List<int> AnalysisStepNum { get; }
        /// <summary>A note on each analysis step.</summary>
        public List<string> InfoOfEachStep { get; }
    }

    public class tgkAnalyzeConstraint
    {
        public tgkAnalyzeConstraint(tgkConstraint type) => Type = type;
        public tgkConstraint Type { get; }
    }

    public class tgkAnalyzeNumberer
    {
        public tgkAnalyzeNumberer(tgkNumberer type) => Type = type;
        public tgkNumberer Type { get; }
    }

    public class tgkAnalyzeSystem
    {
        public tgkAnalyzeSystem(tgkSystem type) => Type = type;
        public tgkSystem Type { get; }
    }

    public class tgkAnalyzeTest
    {
        public tgkAnalyzeTest(tgkTest type, double tolerance, int maxIterations)
        {
            Type = type;
            Tolerance = tolerance;
            MaxIterations = maxIterations;
        }

        public tgkTest Type { get; }
        public double Tolerance { get; }
        public int MaxIterations { get; }
    }

    public class tgkAnalyzeIntegrator
    {
        /// <summary>An integrator given by its numeric arguments, in the order OpenSees takes them
        /// (LoadControl: λ; ArcLength: arc length, α; NewMark: γ, β, form; HHT: α).</summary>
        public tgkAnalyzeIntegrator(tgkIntegrator type, params double[] values)
        {
            Type = type;
            Values = values.ToList();
            if (type == tgkIntegrator.LoadControl) LC_dLambda1 = values[0];
        }

        /// <summary>Displacement control: the node at <paramref name="node"/> of the model moves by
        /// <paramref name="delta"/> in degree of freedom <paramref name="dof"/> each step.</summary>
        public tgkAnalyzeIntegrator(TPoint3d node, int dof, double delta, tgkModelAssembly model, tgkIntegrator type)
        {
            Type = type;
            Node = node;
            Dof = dof;
            Values = new List<double> { delta };
            Model = model;
        }

        public tgkIntegrator Type { get; }
        public List<double> Values { get; }
        /// <summary>The load factor increment of a load-control integrator.</summary>
        public double LC_dLambda1 { get; set; }
        public TPoint3d Node { get; }
        public int Dof { get; }
        public tgkModelAssembly Model { get; }
    }

    /// <summary>The structural model that the analysis components work on.</summary>
    public partial class tgkModelAssembly
    {
    }
}
