/*
 * Wraps three load builders so their results can be handed to Grasshopper as data trees. Each
 * method builds one load object from the caller's frequency, time step and time span, and pulls
 * out its frequency lists. It then copies every time list and load list into a GH_Structure, one
 * branch per list. Times and loads are filled in separate passes that use the same path numbering,
 * so a branch in the times tree lines up with the same branch in the values tree.
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Types;
using Rhino;
using Rhino.Geometry;
using NortaFen;
using TigerKinLib.StructureAnalyze.SlabComfort.Loads;
using TigerKinLib.StructureAnalyze.SlabComfort.Service;
using TigerKinLib.Utilities;
using static TigerKinLib.StructureAnalyze.SlabComfort.Service.ComfortHelper;
using File = System.IO.File;
namespace NortaFen
{
    //加载类 一些加载类直接写在这
      public static class IxvirenForGH_Load
      {
        internal static double deltat = 0.005;
        internal static double tspan = 10;
        internal static double w = 0.7;
        internal static rhythmicType mtype = rhythmicType.爵士舞_类别2;
        internal static double crowload = 0.6;
        internal static double freq = 2.2;
        internal static double marea = 20;
        internal static double _damp = 0.05;


        /// <summary>
        /// Builds a Comfort_WalkLoad, flattens its time and load lists into two one-level trees,
        /// and also returns the load object itself.
        /// </summary>
        public static Comfort_WalkLoad ComfortLoadWalk(double f, double deltaT, double timeSpan,
            double weight,
         out List<double> f1,
         out GH_Structure<GH_Number> times,
         out GH_Structure<GH_Number> values)
        {
            var LOADDATA = new Comfort_WalkLoad(f, deltaT, timeSpan, weight);

            // Distinct keeps only the first occurrence of each frequency value, in the order
            // GetFrequece1 yields them.
            f1 = Comfort_WalkLoad.GetFrequece1(f).Distinct().ToList();
            List<List<double>> TIMEss = LOADDATA.TimeData.Select(x => x.Value).ToList();
            List<List<double>> datass = LOADDATA.LoadData.Select(x => x.Value).ToList();
            var dataDout = new GH_Structure<GH_Number>();
            var timeDout = new GH_Structure<GH_Number>();
            // Each LoadData entry becomes branch {i}, where i is its position in enumeration
            // order, not its key; for example, three lists of 4 values give branches {0}, {1} and
            // {2} of 4 numbers each.
            for (int i = 0; i < datass.Count; i++)
            {
                GH_Path Paths = new GH_Path(i);
                for (int j = 0; j < datass[i].Count; j++)
                {
                    dataDout.Append(new GH_Number(datass[i][j]), Paths);
                }
            }
            // The times pass uses the same i numbering, so time branch {i} pairs with load branch
            // {i} as long as TimeData and LoadData enumerate their entries in matching order.
            for (int i = 0; i < TIMEss.Count; i++)
            {
                GH_Path Paths = new GH_Path(i);
                for (int j = 0; j < TIMEss[i].Count; j++)
                {
                    timeDout.Append(new GH_Number(TIMEss[i][j]), Paths);
                }
            }

            times = timeDout;
            values = dataDout;

            return LOADDATA;
        }


        /// <summary>
        /// Flattens the data the same way as ComfortLoadWalk, but each TimeData and LoadData entry
        /// holds a dictionary of lists, so paths have two levels and the load object is not
        /// returned.
        /// </summary>
        public static void RhythmicLoad(double Q, double f, rhythmicType type, double deltaT, double timeSpan,
           out List<double> f1,
           out GH_Structure<GH_Number> times,
           out GH_Structure<GH_Number> values)
        {
            var LOADDATA = new Comfort_Rhythmic(Q, f, type, deltaT, timeSpan);
            f1 = LOADDATA.GetFrequece1(f).Distinct().ToList();


            GH_Structure<GH_Number> dataDout = new GH_Structure<GH_Number>();
            GH_Structure<GH_Number> timeDout = new GH_Structure<GH_Number>();

            List<Dictionary<int, List<double>>> TIMEss = LOADDATA.TimeData.Select(y => y.Value).ToList();

            List<Dictionary<int, List<double>>> datass = LOADDATA.LoadData.Select(y => y.Value).ToList();
            int itemIndex = 0;

            foreach (var dic in TIMEss)
            {
                var subDatas = dic.Select(y => y.Value).ToList();
                // 　遍历，添加新的子项
                for (int i = 0; i < subDatas.Count; i++)
                {
                    // The second path index i is the list's position in the dictionary's
                    // enumeration, not its int key; two outer entries with three inner lists each
                    // give paths {0;0} to {0;2} and {1;0} to {1;2}.
                    var path = new GH_Path(new[] { itemIndex, i });
                    for (int j = 0; j < subDatas[i].Count; j++)
                    {
                        timeDout.Append(new GH_Number(subDatas[i][j]), path);
                    }
                }

                itemIndex += 1;
            }



            // itemIndex must be reset here; otherwise the load tree would start numbering where
            // the time tree stopped, and its paths would no longer match the time paths.
            itemIndex = 0;
            foreach (var dic in datass)
            {
                var subDatas = dic.Select(y => y.Value).ToList();
                // 　遍历，添加新的子项
                for (int i = 0; i < subDatas.Count; i++)
                {
                    var path = new GH_Path(new[] { itemIndex, i });
                    for (int j = 0; j < subDatas[i].Count; j++)
                    {
                        dataDout.Append(new GH_Number(subDatas[i][j]), path);
                    }
                }

                itemIndex += 1;
            }


            times = timeDout;
            values = dataDout;

        }


        /// <summary>
        /// Produces two pairs of trees from one Comfort_Bridge: times and values come from TimeData
        /// and LoadData, and timesL and valuesL come from TimeDataL and LoadDataL, each built with
        /// the same {item;list} paths as RhythmicLoad.
        /// </summary>
        public static void BridgeLoad(double f, double fL, double _area,
            double _damping,
            rhythmicType type,
            double deltaT,
            double timeSpan,
        out List<double> fqe1,
        out List<double> fqe2,
        out List<double> fqeL,
        out GH_Structure<GH_Number> times,
        out GH_Structure<GH_Number> values,
        out GH_Structure<GH_Number> timesL,
        out GH_Structure<GH_Number> valuesL)
        {
            var LOADDATA = new Comfort_Bridge(f, fL, _area, _damping, deltaT, timeSpan);
            // All three frequency lists come from the same base frequency f, using the
            // LoadFrenType values 水平, 垂直 and 侧向; only fqeL keeps duplicates, because it skips
            // Distinct.
            fqe1 = LOADDATA.GetFrequence1(f, Comfort_Bridge.LoadFrenType.水平).Distinct().ToList();
            fqe2 = LOADDATA.GetFrequence1(f, Comfort_Bridge.LoadFrenType.垂直).Distinct().ToList();
            fqeL = LOADDATA.GetFrequence1(f, Comfort_Bridge.LoadFrenType.侧向).ToList();



            //时程荷载模式
            GH_Structure<GH_Number> dataDout = new GH_Structure<GH_Number>();
            GH_Structure<GH_Number> timeDout = new GH_Structure<GH_Number>();
         
            GH_Structure<GH_Number> dataDoutL = new GH_Structure<GH_Number>();
            GH_Structure<GH_Number> timeDoutL = new GH_Structure<GH_Number>();



            List<Dictionary<int, List<double>>> TIMEss = LOADDATA.TimeData.Select(x => x.Value).ToList();
            List<Dictionary<int, List<double>>> TIMEssL = LOADDATA.TimeDataL.Select(x => x.Value).ToList();

            List<Dictionary<int, List<double>>> datass = LOADDATA.LoadData.Select(x => x.Value).ToList();
            List<Dictionary<int, List<double>>> datassL = LOADDATA.LoadDataL.Select(x => x.Value).ToList();


            int itemIndex = 0;
            foreach (var dic in TIMEss)
            {
                var subDatas = dic.Select(y => y.Value).ToList();
                // 　遍历，添加新的子项
                for (int i = 0; i < subDatas.Count; i++)
                {
                    var path = new GH_Path(new[] { itemIndex, i });
                    for (int j = 0; j < subDatas[i].Count; j++)
                    {
                        timeDout.Append(new GH_Number(subDatas[i][j]), path);
                    }
                }
                itemIndex += 1;
            }

            // Each of the four passes starts itemIndex at 0, so all four trees number their outer
            // entries from 0 and matching entries land on the same paths.
            itemIndex = 0;
            foreach (var dic in TIMEssL)
            {
                var subDatas = dic.Select(y => y.Value).ToList();
                // 　遍历，添加新的子项
                for (int i = 0; i < subDatas.Count; i++)
                {
                    var path = new GH_Path(new[] { itemIndex, i });
                    for (int j = 0; j < subDatas[i].Count; j++)
                    {
                        timeDoutL.Append(new GH_Number(subDatas[i][j]), path);
                    }
                }
                itemIndex += 1;
            }
            itemIndex = 0;

            foreach (var dic in datass)
            {
                var subDatas = dic.Select(y => y.Value).ToList();
                // 　遍历，添加新的子项
                for (int i = 0; i < subDatas.Count; i++)
                {
                    var path = new GH_Path(new[] { itemIndex, i });
                    for (int j = 0; j < subDatas[i].Count; j++)
                    {
                        dataDout.Append(new GH_Number(subDatas[i][j]), path);
                    }
                }
                itemIndex += 1;
            }






            itemIndex = 0;

            foreach (var dic in datassL)
            {
                var subDatas = dic.Select(y => y.Value).ToList();
                // 　遍历，添加新的子项
                for (int i = 0; i < subDatas.Count; i++)
                {
                    var path = new GH_Path(new[] { itemIndex, i });
                    for (int j = 0; j < subDatas[i].Count; j++)
                    {
                        dataDoutL.Append(new GH_Number(subDatas[i][j]), path);
                    }
                }
                itemIndex += 1;
            }




            // The four trees are assigned only after every pass has run; if TimeDataL or LoadDataL
            // is empty, the matching L tree comes back empty.
            times = timeDout;
            values = dataDout;

            timesL = timeDoutL;
            valuesL = dataDoutL;

}
    }
}
