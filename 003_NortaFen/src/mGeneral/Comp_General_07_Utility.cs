/*
 * Static helpers that pass Grasshopper inputs to TigerKinLib and TigerkinLib routines and reshape
 * their results for output. Library calls that return pairs are split into a returned list of
 * first items and an out list of second items, matched by index. The spreadsheet and image helpers
 * do nothing unless runit is true. AddTopMostView uses two user32 calls to open a floating
 * perspective view and make the foreground window topmost.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Types;
using Rhino.Geometry;
using Rhino.Geometry.Intersect;
using Rhino.UI;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Interop;
using System.Windows.Threading;
using TigerKinLib;
using TigerKinLib.RhinoFunc;
using TigerKinLib.Geometry.mExtension;
using TigerKinLib.mEPPlus;
using TriangleNet.Geometry;
namespace NortaFen.mGeneral
{
    public static class Comp_General_07_Utility
    {
        // 定义SetWindowPos函数的Windows API调用
        [DllImport("user32.dll", CharSet = CharSet.Auto, ExactSpelling = true)]
        public static extern IntPtr GetForegroundWindow();

        /// <summary>
        /// AddTopMostView calls this with hWndInsertAfter = -1 (HWND_TOPMOST) and flags
        /// SWP_NOSIZE|SWP_NOMOVE, so the zero x, y, width and height are ignored.
        /// </summary>
        [DllImport("user32.dll", CharSet = CharSet.Auto)]
        static extern int SetWindowPos(IntPtr hWnd, int hWndInsertAfter,
            int x, int y, int Width, int Height, int flags);



        /// <summary>
        /// Keys of the spectrum pairs become the returned list and their Values become the out
        /// list, in the same order.
        /// </summary>
        public static List<double> CalculateResponseSpectrum(
            IGH_Component comp,
            List<double> timeSeries,
            List<double> accelerationSeries,
            double dampingRatio,
            double maxPeriod,
            double periodInterval,
            out List<double> values)
        {
            comp.Message = comp.Name;

            // The time and acceleration lists are copied to arrays and passed as parallel
            // sequences.
            var spectrum = TigerKinLib.StructureDynamic.CalculateResponseSpectrum(
                timeSeries.ToArray(), accelerationSeries.ToArray(), dampingRatio, maxPeriod, periodInterval);

            values = spectrum.Select(x => x.Value).ToList();

            return spectrum.Select(x => x.Key).ToList();


        }
        /// <summary>
        /// Each mesh is converted with ToTMesh and passed with mats to NMCalculator. Item1 of each
        /// generated tuple is returned and Item2 goes to the out list, index-aligned.
        /// </summary>
        public static List<double> CalculateNMCurve(
            List<Mesh> trimeshs,
            List<TigerKinLib.TgkEntity.Define.Material.tgkMaterial> mats,
            double minCurvature,
            double maxCurvature,
            int numPoints,
            out List<double> values

            )
        {


            var calculator = new TigerKinLib.NMCalculator(trimeshs.Select(x => x.ToTMesh()).ToList(), mats);
            var values2 = calculator.GenerateNMcurve(minCurvature, maxCurvature, numPoints);

            values = values2.Select(x => x.Item2).ToList();
            return values2.Select(x => x.Item1).ToList();


        }


        /// <summary>
        /// Each channel is drawn from 0 to 255, since Next's upper bound is exclusive, and alpha
        /// stays at 255. A count of zero or less gives an empty list. A new clock-seeded Random on
        /// every call means two calls very close together can return the same colors.
        /// </summary>
        public static List<System.Drawing.Color> RandomColor(int colorCount)
        {
            List<System.Drawing.Color> colors = new List<System.Drawing.Color>();
            Random random = new Random();
            for (int i = 0; i < colorCount; i++)
            {
                int R = random.Next(0, 256);
                int G = random.Next(0, 256);
                int B = random.Next(0, 256);
                colors.Add(System.Drawing.Color.FromArgb(R, G, B));
            }
            return colors;
        }


        public static void ExportExcel(
            ref string excelfile,
            ref string sheetname,
            Io<List<string>> columnTitles,
            GH_Structure<GH_String> dataOfColumn,
            bool runit = false)
        {
            if (!runit) return;

            //keep datatree structure
            var datas = new List<List<string>>();
            // Each branch becomes one inner list in branch order, and the paths themselves are
            // dropped. For example, a tree with 3 branches of 4 strings becomes 3 lists of 4.
            for (int i = 0; i < dataOfColumn.Branches.Count; i++)
            {
                var d = new List<string>();
                for (int j = 0; j < dataOfColumn.Branches[i].Count; j++)
                {
                    var v = dataOfColumn.Branches[i][j].Value.ToString();
                    d.Add(v);
                }
                datas.Add(d);
            }

            // Column titles are passed only when the optional input was supplied; otherwise null
            // is passed.
            TigerKinLib.mEPPlus.EPPlustExtension.ExportExcel(excelfile, sheetname, datas, columnTitles.HasGot ? columnTitles.Value : null);



        }
        public static List<string> ExcelTableNames(ref string excelfile, bool runit = false)
        {
            // Callers get null, not an empty list, when the helper is not run.
            if (!runit) return null;


            return TigerKinLib.mEPPlus.EPPlustExtension.ReadAllTableName(excelfile);


        }

        public static GH_Structure<GH_String> ReadExcel(ref string excelfile, ref string sheet, bool runit = false)
        {
            // Also returns null rather than an empty tree when not run.
            if (!runit) return null;

            var data = TigerKinLib.mEPPlus.EPPlustExtension.ReadExcelSheet(excelfile, sheet);

            var data2 = new GH_Structure<GH_String>();

            for (int i = 0; i < data.Count; i++)
            {
                // Row i of the sheet data goes to path {i}, so the third row lands on {2}. A row
                // with no cells creates no branch, because Append is never called for it.
                var path = new GH_Path(i);
                for (int j = 0; j < data[i].Count; j++)
                {
                    data2.Append(new GH_String(data[i][j]), path);
                }
            }

            return data2;

        }

        public static int GraphConvert(string sourcedir, string outdir, int width = 24, int height = 24, bool runit = false)
        {
            // Returns 0 when not run; otherwise returns the count from the library. width and
            // height are passed through unchanged.
            if (!runit) return 0;

            var num = TigerKinLib.Extension.GraphExportHelper.BatchConvertImagesTo24x24(sourcedir, outdir, ImageFormat.Png, width, height);
            return num;


        }

        //顶尖视图
        public static void AddTopMostView()
        {
            // 获取主显示器的分辨率
            System.Windows.Forms.Screen primaryScreen = System.Windows.Forms.Screen.PrimaryScreen;
            int screenWidth = primaryScreen.Bounds.Width;
            int screenHeight = primaryScreen.Bounds.Height;

            // The view takes 40% of the primary screen's width and 70% of its height.
            int width = (int)(screenWidth * 0.4);
            int height = (int)(screenHeight * 0.7);





            // The view is placed 30 px from the right and top edges. On a 1920x1080 screen this
            // gives 768x756 at (1122, 30).
            var rhcRec = new System.Drawing.Rectangle(new System.Drawing.Point(screenWidth - width - 30, 30),new System.Drawing.Size(width, height));

            // The final true makes the view floating, and ActiveDoc must be non-null. Next,
            // whatever window is in the foreground becomes topmost while keeping its position and
            // size.
            Rhino.RhinoDoc.ActiveDoc.Views.Add(
                "Tigerkin Perspective",
                Rhino.Display.DefinedViewportProjection.Perspective,
                rhcRec,
                true);

            //置顶当前活动窗口
            IntPtr windowHandle = GetForegroundWindow();
            // 将当前窗口设置为顶层最前面
            SetWindowPos(windowHandle, -1, 0, 0, 0, 0, 0x0001 | 0x0002);

        }

        public static double GetNearPointsValue(
            List<Point3d> points,
            List<double> values,
            int numOfPoints,
            double tolerance,
            Point3d targetPoint,
            out List<int> indexs)
        {

            // points and values are passed unchanged as parallel lists. The tuple's first item is
            // returned and its second, a list of ints, is exposed as indexs.
            var res = TigerKinLib.Geometry.mExtension.TPoint3dExtension.GetNearestPointsAverage2(
                points,
                values,
                numOfPoints,
                tolerance,
                targetPoint);
            indexs = res.Item2;



            return res.Item1;

        }




        /// <summary>
        /// Collects every mesh with at least one vertex within tolerance of targetPoint, as judged
        /// by PointCompare. refArea adds up one share of each collected mesh's area.
        /// </summary>
        public static List<Mesh> GetMeshByVert(List<Mesh> meshs,Point3d targetPoint, out double refArea, double tolerance = 1.0)
        {
            List<Mesh> dmeshs = new List<Mesh>();
            var pc = new TigerKinLib.Geometry.mExtension.TPoint3dExtension.PointCompare();
            pc.Tolerance = tolerance;


            double refAreaTemp = 0.0;
           
            foreach(Mesh mesh in meshs)
            {
                foreach(Point3f pt in mesh.Vertices)
                {
                    
                    // Each Point3f vertex is widened to Point3d for the tolerance comparison.
                    var checkres = pc.Equals(pt,targetPoint);  
                    if (checkres)
                    {
                        dmeshs.Add(mesh);
                        // The face type is judged only from Faces[0]: the area is divided by 3 for
                        // a triangle and by 4 otherwise. A triangle mesh of area 6 adds 2, and a
                        // quad mesh of area 8 adds 2.
                        double refA = mesh.Faces[0].IsTriangle ? (Rhino.Geometry.AreaMassProperties.Compute(mesh).Area / 3) //rhino计算mesh面积
                                                   : ( Rhino.Geometry.AreaMassProperties.Compute(mesh).Area / 4) ;
                        refAreaTemp += refA;


                        // Stops at the first matching vertex, so each mesh is added and counted
                        // once.
                        break;
                    }

                }

            }

            refArea = refAreaTemp;
            return dmeshs;
        }


        //三角化


        /// <summary>
        /// 输入轮廓线及其size 输出三角网格
        /// </summary>
        /// <returns></returns>
        public static Rhino.Geometry.Mesh CreatePolygonByVetex(List<Point3d> points,double size)
        {

            // Only X and Y are kept, so the outline is flattened onto the XY plane before
            // triangulation.
            var polygon = TigerKinLib.mTriangleNet.TriangleExtension.PolygonByVertex(points.Select(x => new Vertex(x.X, x.Y)).ToList());
            // size is passed straight to MeshPolygon as its meshing parameter.
            TriangleNet.Mesh mesh = TigerKinLib.mTriangleNet.TriangleExtension.MeshPolygon(polygon, size);

            return TigerKinLib.mTriangleNet.TriangleExtension.ConvertToRhinoMesh(mesh);
        }






        /// <summary>
        /// 输入带轮廓线及其size 输出三角网格
        /// </summary>
        /// <returns></returns>
        public static Rhino.Geometry.Mesh CreatePolygonByVetex(GH_Structure<GH_Point> points, List<bool> isHole,double size)
        {
            var polygons = new List<List<Vertex>>();
            // Each branch becomes one polygon. Its vertices carry branch index + 1 as a marker, so
            // branch 0 is marked 1.
            for (int i = 0; i < points.PathCount; i++)
            {
                var ptReg = new List<Vertex>();

                foreach (GH_Point pt in points[i])
                {
                    var vert = new Vertex(pt.Value.X, pt.Value.Y,i+1);
                    ptReg.Add(vert);
                }

                polygons.Add(ptReg);
            }

            // isHole is passed unchanged with the polygon list, and only X and Y of each point are
            // used.
            return TigerKinLib.mTriangleNet.TriangleExtension.ConvertToRhinoMesh(TigerKinLib.mTriangleNet.TriangleExtension.MeshPolygon(polygons, isHole, size));
        }

        public static List<Curve> SplitCurveByNum(Curve cv,int num)
        {

            // Passes the split straight to RhinoFunc.CurveSplitByNum.
            return RhinoFunc.CurveSplitByNum(cv, num);
        }
        public static Transform PlaneToPlaneTranform(Plane original, Point3d start, Point3d end,double rorate = 0.0)
        {

            // start and end are converted to a TCurve segment, and the rotation value is passed
            // unchanged.
            return RhinoFunc.GetPlaneToPlaneTransform(
                original,
                new TigerKinLib.Geometry.TCurve(start.ToTigerkin(), end.ToTigerkin()),
                rorate
                );
        }


        /// <summary>
        /// Internal defaults named after CalculateNMCurve's inputs: 100 points over a curvature
        /// range from 0 to 0.001.
        /// </summary>
        internal static int _number = 100;
        internal static double _minCurvature = 0;
        internal static double _maxCurvature = 0.001;
       
    }//class
}
