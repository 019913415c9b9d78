/*
 * Flattens solver output into Grasshopper-ready collections. Floor comfort time histories are read
 * from a solver recipe into two parallel data trees. Story drift rows are read from a live model
 * after a single case or combo is selected for output, which changes the model's output selection.
 */
using ETABSv1;
using Grasshopper;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Types;
using System.Collections.Generic;
using System.Linq;
using TigerKinLib.Entities.mEntity.mSolver.FlrComfort;
using TigerKinLib.CSI.Extension;

namespace NortaFen.Component.mSAP2000
{
    public static class Comp_06_Result
    {
        #region GetFlrComortResult

        /// <summary>
        /// Extract floor comfort results into data trees indexed by [point, loadName].
        /// </summary>
        public static void GetFlrComortResult(
            FlrComfortSolverBase recipe,
            out List<string> pointLabels,
            out List<string> loadNames,
            out GH_Structure<GH_Number> times,
            out GH_Structure<GH_Number> values)
        {
            // Trees are created before the null check, so callers get empty, non-null trees even
            // when there is no recipe.
            times = new GH_Structure<GH_Number>();
            values = new GH_Structure<GH_Number>();

            if (recipe == null)
            {
                pointLabels = new List<string>();
                loadNames = new List<string>();
                return;
            }

            pointLabels = recipe.FlrComfortHelper.ResultPointLabel;
            loadNames = recipe.FlrComfortHelper.GetLoadNames();

            // Point index i and load index j become branch {i;j}, so point 2 under load 0 lands in
            // {2;0} of both trees.
            for (int i = 0; i < pointLabels.Count; i++)
            {
                var pt = pointLabels[i];
                // Each point label is expected to have an entry here, holding one record per load
                // name.
                var jointDict = recipe.FlrComfortHelper.JointResult
                    .Where(x => x.Key == pt)
                    .Select(ou => ou.Value)
                    .FirstOrDefault();

                for (int j = 0; j < loadNames.Count; j++)
                {
                    var ldName = loadNames[j];
                    GH_Path p = new GH_Path(i, j);
                    var loadDict = jointDict
                        .Where(x => x.Key == ldName)
                        .Select(y => y.Value)
                        .First();

                    // Item1 holds the times and Item2 the matching values. The loop is bounded by
                    // the time count, so the value list must be at least as long.
                    var t = loadDict.Item1;
                    var v = loadDict.Item2;

                    for (int k = 0; k < t.Count; k++)
                    {
                        times.Append(new GH_Number(t[k]), p);
                        values.Append(new GH_Number(v[k]), p);
                    }
                }
            }
        }

        #endregion

        #region GetSotryDrift

        /// <summary>
        /// Extract story drift results from ETABS model.
        /// </summary>
        public static void GetSotryDrift(
            cSapModel sapmodel,
            string loadName,
            bool runIt,
            out List<string> stories,
            out List<string> loadcase,
            out List<string> stepType,
            out List<double> stepNum,
            out List<string> direction,
            out List<double> drift,
            out List<string> labels,
            out List<double> x,
            out List<double> y,
            out List<double> z)
        {
            // When not triggered or the model is invalid, every output is null rather than empty,
            // and the model is left untouched.
            if (!runIt || !sapmodel.IsValid())
            {
                stories = null; loadcase = null; stepType = null; stepNum = null;
                direction = null; drift = null; labels = null;
                x = null; y = null; z = null;
                return;
            }

            // Clearing every selection first keeps drifts from other cases out of the results.
            sapmodel.Results.Setup.DeselectAllCasesAndCombosForOutput();
            // A nonzero return means the name was not accepted as a load case, so it is retried as
            // a combination. The combo call's return is not checked.
            int ret = sapmodel.Results.Setup.SetCaseSelectedForOutput(loadName, true);
            if (ret != 0)
                ret = sapmodel.Results.Setup.SetComboSelectedForOutput(loadName, true);

            int numberResults = 0;
            string[] storyArr = null, loadCaseArr = null, stepTypeArr = null, dirArr = null, labelArr = null;
            double[] stepNumArr = null, driftArr = null, xArr = null, yArr = null, zArr = null;

            // Fills parallel arrays of numberResults rows, where index k across all of them
            // describes one drift record.
            sapmodel.Results.StoryDrifts(
                ref numberResults, ref storyArr, ref loadCaseArr, ref stepTypeArr,
                ref stepNumArr, ref dirArr, ref driftArr, ref labelArr,
                ref xArr, ref yArr, ref zArr);

            // The null-conditional keeps an output null if the API left its array unset.
            stories = storyArr?.ToList();
            loadcase = loadCaseArr?.ToList();
            stepType = stepTypeArr?.ToList();
            stepNum = stepNumArr?.ToList();
            direction = dirArr?.ToList();
            drift = driftArr?.ToList();
            labels = labelArr?.ToList();
            x = xArr?.ToList();
            y = yArr?.ToList();
            z = zArr?.ToList();
        }

        #endregion
    }
}
