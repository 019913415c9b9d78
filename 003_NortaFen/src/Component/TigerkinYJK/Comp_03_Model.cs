/*
 * Reads one standard floor's beam segments and slabs from a structural model database and turns
 * them into Rhino curves and surfaces, and wraps the creation of an infill wall. Beam lines come
 * from a two-step lookup: segment to grid, then grid to its two end joints. Slab surfaces are
 * parsed from comma-separated vertex coordinate strings. Each extraction method returns the
 * filtered records and passes the matching geometry back through an out parameter.
 */
using ETABSv1;
using Grasshopper.Kernel;
using Newtonsoft.Json;
using Rhino.Geometry;
using SAP2000v1;
using System;
using System.Collections.Generic;
using System.Linq;
using APIData;
using TigerKinLib.PDK.DatStruct.YJK.Enum;
using TigerKinLib.YJK;
using TigerKinLib.YJK.Info;
using YJKAPI.YJKDataForDotNet;
using static TigerKinLib.YJK.Dat.tgkYJKData;
using static APIData.Hi_DbModelData;
using YJKAPI.YJKDataForDotNet.YJKInfo;
using TigerKinLib.RhinoFunc;
using TigerKinLib.Geometry;
using static TigerKinLib.Geometry.mExtension.TCurveExtension;
using TigerKinLib.YJK.Entity;
/// <summary>
/// 模型GH组建命名空间
/// </summary>

namespace NortaFen.Component.TigerkinYJK
{
    /// <summary>
    /// Comp_03_Model
    /// 模型综合工具组
    /// </summary>
    public static class Comp_03_Model
    {
        /// <summary>
        /// 梁通过见标准层 
        /// </summary>
        /// <param name="modelData"></param>
        /// <param name="stdFlrID"></param>
        /// <param name="Lines"></param>
        /// <returns></returns>
        public static List<Mdl_BeamSeg> BeamSegByStdFlr(Hi_DbModelData modelData, int stdFlrID, out List<Curve> Lines)
        {
            // A null database sets both the records and the geometry to null rather than to empty
            // lists, so callers must check for null.
            if (modelData == null)
            {
                Lines = null;
                return null;
            }
            else
            {
                List<Mdl_BeamSeg> beamSegs = modelData.m_BeamSeg.Where(x => x.StdFlrID == stdFlrID).ToList();
                List<Mdl_Joint> joints = modelData.m_Joint;
                var curves = new List<TCurve>();

                foreach (var beam in beamSegs)
                {
                    int gridID = beam.GridID;

                    // Grids are matched on both ID and standard floor, so the same grid ID on
                    // another standard floor is not picked.
                    var grids = modelData.m_Grid.Where(x => x.ID == gridID && x.StdFlrID == stdFlrID);
                    // Precondition: every segment's grid must exist on this standard floor,
                    // because the result is dereferenced below without a check.
                    var grid = grids.FirstOrDefault();

                    // Joints are matched by ID only, not by standard floor, and the first match is
                    // used.
                    var joints1 = joints.Where(x => x.ID == grid.Jt1ID);
                    var joint1 = joints1.FirstOrDefault();

                    var joints2 = joints.Where(x => x.ID == grid.Jt2ID);
                    var joint2 = joints2.FirstOrDefault();

                    // Z is forced to 0, so every line lies in plan at zero elevation whatever the
                    // floor height; joints (0,0) and (6000,0) give a 6000-long line along X.
                    var myCurve = new TCurve(new TPoint3d(joint1.X, joint1.Y, 0), new TPoint3d(joint2.X, joint2.Y, 0));
                    curves.Add(myCurve);
                }

                // There is one curve per segment, in the same order, so Lines[i] belongs to the
                // i-th returned segment.
                Lines = curves.Select(x => x.ToRhino()).ToList();
                return beamSegs;
            }
        }

        /// <summary>
        /// 包含板数据的板平面
        /// </summary>
        /// <param name="modelData"></param>
        /// <param name="stdFlrID"></param>
        /// <param name="tolerance"></param>
        /// <param name="breps"></param>
        /// <returns></returns>
        public static List<Mdl_Slab> SlabByStdFlr(Hi_DbModelData modelData, int stdFlrID, double tolerance, out List<Brep> breps)
        {
            if (modelData == null)
            {
                breps = null;
                return null;
            }
            else
            {
                var slabs = modelData.m_Slab.Where(x => x.StdFlrID == stdFlrID).ToList();
                var joints = modelData.m_Joint;
                var mBreps = new List<Brep>();

                foreach (var slab in slabs)
                {
                    // Slabs with no vertex string are skipped, so the surface list can be shorter
                    // than the returned slab list, and indices no longer line up after a skip.
                    if (string.IsNullOrEmpty(slab.VertexX)) continue;
                    var Xjts = slab.VertexX.Split(',');
                    var Yjts = slab.VertexY.Split(',');
                    var Zjts = slab.VertexZ.Split(',');
                    var points = new List<Point3d>();
                    // The last split entry is never used: "0,6000,6000," splits into 4 items and
                    // gives 3 points.
                    for (int i = 0; i < Xjts.Length - 1; i++)
                    {
                        // The Y and Z strings must have at least as many entries as X, and every
                        // entry must parse as a double under the current culture, or an exception
                        // is thrown.
                        points.Add(new Point3d(double.Parse(Xjts[i]), double.Parse(Yjts[i]), double.Parse(Zjts[i])));
                    };

                    var brep = RhinoFunc.CreatePlanarSurfaceFromPoints(points, tolerance);
                    mBreps.Add(brep);

                };
                breps = mBreps;
                return slabs;
            }
        }

        /// <summary>
        /// 生成填充墙
        /// </summary>
        /// <param name="sec"></param>
        /// <param name="stdFlrID"></param>
        /// <param name="startPoint"></param>
        /// <param name="endPoint"></param>
        /// <returns></returns>
        public static tgkFillWallObject GneFillWall(tgkFillWallSection sec, int stdFlrID, Point3d startPoint, Point3d endPoint)
        {
            // Only the X and Y of the two points are kept, and the four trailing numeric arguments
            // are always 0.
            var filwall = new tgkFillWallObject(sec, new TPoint2d(startPoint.X, startPoint.Y), new TPoint2d(endPoint.X, endPoint.Y), stdFlrID, 0, 0, 0, 0);
            return filwall;
        }




    }
}
