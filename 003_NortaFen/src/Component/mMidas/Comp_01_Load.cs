/*
 * Builds dynamic loads and sends time-history definitions to the remote analysis service.
 * DynamicPointLoad works locally: it turns a vector into a list of axes and factors for a point
 * load. The other three methods contact the service only when runIt is true; otherwise they return
 * a finished task with no result. Each of those three takes an MRequest made elsewhere, as
 * Comp_00_General.MidasKey does. AddDynamicNodalLoad first flattens its Grasshopper trees into
 * nested lists, branch by branch.
 */
using Grasshopper.Kernel.Types;
using System.Collections.Generic;
using System.Threading.Tasks;
using TigerKinLib.MIDAS.API;
using TigerKinLib.RhinoFunc;
using TigerKinLib.mGrasshopper;
using TigerKinLib.Models.Structure.Define.Load;
using TigerKinLib.TgkEntity.Define.Function;
using static TigerKinLib.MIDAS.API.mdsTHFunction;
using static TigerKinLib.MIDAS.API.NodalDynamic.ITEM;

namespace NortaFen.Component.mMidas
{
    public static class Comp_01_Load
    {
        public static tgkDynamicPointLoad DynamicPointLoad(Rhino.Geometry.Point3d point, tgkLoadCaseModalLinearTimeHistory loadcase, tgkFunction_TH function, Rhino.Geometry.Vector3d direction)
        {
            // Only nonzero components are kept, as axis index 0, 1 or 2 for X, Y or Z, with the
            // component itself as the factor. For example, (0, 2, -1) gives directions [1, 2] and
            // factors [2, -1]. A zero vector gives two empty lists.
            List<int> _directions = new List<int>();
            List<double> _factors = new List<double>();
            if (direction.X != 0)
            {
                _directions.Add(0);
                _factors.Add(direction.X);
            }
            if (direction.Y != 0)
            {
                _directions.Add(1);
                _factors.Add(direction.Y);
            }
            if (direction.Z != 0)
            {
                _directions.Add(2);
                _factors.Add(direction.Z);
            }

            tgkDynamicPointLoad A = new tgkDynamicPointLoad(point.ToTigerkin(), loadcase, _directions, _factors, function);
            return A;
        }

        public static Task<string> AddDynamicNodalLoad(string loadName, List<string> functions, Grasshopper.Kernel.Data.GH_Structure<Grasshopper.Kernel.Types.GH_Integer> directions, List<int> nodeIds, Grasshopper.Kernel.Data.GH_Structure<Grasshopper.Kernel.Types.GH_Number> scaleFactors, ref MRequest mapikey, double arriveTime = 0, bool runIt = false)
        {
            if (runIt == false) { return Task.FromResult<string>(null); }

            List<List<Dir>> allDirections = new List<List<Dir>>();
            // Each branch becomes one list of Dir values, cast from its integers. Branch paths are
            // dropped and only the order of the branches is kept.
            for (int i = 0; i < directions.PathCount; i++)
            {
                List<Dir> dirInABranch = new List<Dir>();
                for (int j = 0; j < directions.get_DataList(i).Count; j++)
                {
                    dirInABranch.Add((Dir)(directions.get_DataList(i)[j] as GH_Integer).Value);
                }
                allDirections.Add(dirInABranch);
            }

            List<List<double>> factors = new List<List<double>>();
            // Factors are flattened in the same branch order, so the i-th factor list comes from
            // the i-th branch, just like the directions.
            for (int i = 0; i < scaleFactors.PathCount; i++)
            {
                List<double> fInABranch = new List<double>();
                for (int j = 0; j < scaleFactors.get_DataList(i).Count; j++)
                {
                    fInABranch.Add((scaleFactors.get_DataList(i)[j] as GH_Number).Value);
                }
                factors.Add(fInABranch);
            }

            return mdsNodalDynamicLoadBLL.AddNodalDynamicLoads(loadName, functions, allDirections, nodeIds, factors, mapikey, arriveTime);
        }

        public static Task<string> AddTimeHisFunction(int ID, ref MRequest mapikey, string funcnames, List<double> times, List<double> values, FunctionType funcType = FunctionType.ACC, THDataType dataTyep = THDataType.Value, ScaleMethod method = ScaleMethod.NONE, double scaleFactor = 1, double gravity = 9.81, bool runIt = false)
        {
            if (!runIt) { return Task.FromResult<string>(null); }
            return mdsTHFunctionBLL.AddTHFunction(ID, mapikey, funcnames, times, values, funcType, dataTyep, method, scaleFactor, gravity);
        }

        public static Task AddTimeHisLoadCase(ref string loadname, double endTime, double timestep, int ID, ref MRequest key, double damp = 0.05000000074505806, bool runIt = false)
        {
            if (!runIt) { return Task.CompletedTask; }
            // damp is narrowed to float here. Its default 0.05000000074505806 is the float nearest
            // to 0.05, so the default passes through the cast unchanged.
            return mdsTHLoadCaseBLL.AddLinearTHLoad(loadname, endTime, timestep, (float)damp, ID, key);
        }
    }
}
