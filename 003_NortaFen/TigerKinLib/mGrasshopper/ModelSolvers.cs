using System.Collections.Generic;

namespace TigerKinLib.mGrasshopper
{
    public partial class tgkModelAssembly
    {
        /// <summary>The model's OpenSees analyses, one per load case, in the order they run (and
        /// are recorded in the result files).</summary>
        public List<tgkSolver> TSolvers { get; } = new List<tgkSolver>();
    }

    /// <summary>One OpenSees analysis of a model: the load case it applies and how it is analysed.</summary>
    public class tgkSolver
    {
        public tgkSolver(string loadName, tgkAnalyzeAnalysis mAnalysis)
        {
            LoadName = loadName;
            this.mAnalysis = mAnalysis;
        }

        public string LoadName { get; }
        public tgkAnalyzeAnalysis mAnalysis { get; }
    }
}
