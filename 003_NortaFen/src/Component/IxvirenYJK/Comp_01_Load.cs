/*
 * Thin static wrappers over a DataFunc model object. The Def methods build load definitions
 * (Mdl_LoadSect) from a load type and values. SkinLOad builds an area load object without touching
 * any model. The Apply methods attach an existing Mdl_LoadSect to beam segments, or to a slab
 * along curves, so they need a definition produced first, usually by a Def method on the same
 * DataFunc.
 */
using System.Collections.Generic;
using Rhino.Geometry;
using APIData;
using DataFuncApplication;
using TigerKinLib.YJK.API;
using TigerKinLib.mGrasshopper;
using TigerKinLib.Extension;


namespace NortaFen.Component.IxvirenYJK
{
    public static class Comp_01_Load
    {

        /// <summary>
        /// Assembly-wide values, 0.2 and 1. The methods of this class take width and tolerance as
        /// arguments rather than reading these fields.
        /// </summary>
        internal static double lwidth = 0.2;
        internal static double tole = 1;

        #region Load
        /// <summary>
        /// 多段数值荷载，返回的是荷载信息对象
        /// </summary>
        /// <param name="dataFunc">模型数据对象</param>
        /// <param name="type">荷载类型</param>
        /// <param name="value">荷载值</param>
        /// <returns></returns>

        public static Mdl_LoadSect DefBeamLoad(ref DataFunc dataFunc, tgjkYJKLoadType type, List<double> value)
        {
            // dataFunc is taken by ref but never reassigned, so the call always works on the
            // caller's instance. There is no null guard here, unlike the Apply methods.
            Mdl_LoadSect LoadSect = dataFunc.DefBeamLoad(type, value);
            return LoadSect;
        }

        /// <summary>
        /// 楼板线荷载，返回的是荷载信息对象
        /// </summary>
        /// <param name="dataFunc">模型数据对象</param>
        /// <param name="value">荷载值</param>
        /// <param name="loadwidth">加载范围</param>
        /// <returns></returns>
        public static Mdl_LoadSect DefSlabLoad(ref DataFunc dataFunc, double value, double loadwidth)
        {
            // value and loadwidth are forwarded unchecked, and the returned definition is what
            // ApplySlabLoad later expects as loadsec.
            Mdl_LoadSect LoadSect = dataFunc.DefSlabLineLoad(value, loadwidth);
            return LoadSect;
        }

        public static Mdl_LoadSect DefGeneralLoad(ref DataFunc dataFunc, tgkYJKElementKind elemkind, tgjkYJKLoadType type, List<double> value)
        {
            // Same pass-through as DefBeamLoad, with an extra element-kind argument forwarded
            // unchanged.
            Mdl_LoadSect LoadSect = dataFunc.DefGeneralLoad(elemkind, type, value);
            return LoadSect;
        }
        #endregion

        /// <summary>
        /// 创建铺满的面板
        /// </summary>
        /// <param name="skinkind">蒙皮所在的构件类型</param>
        /// <param name="stype">蒙皮荷载分布类型</param>
        /// <param name="dir">蒙皮分布方向</param>
        /// <param name="value">蒙皮荷载的分布值</param>
        /// <returns></returns>
        public static tgkAreaUniformLoad SkinLOad(eSkinLoadKind skinkind, eSkinLoadStyle stype, eSkinLoadDir dir, double value)
        {
            // The constructor takes value first, then style, kind and direction, so the arguments
            // are reordered from the method's parameter list.
            tgkAreaUniformLoad skin_load = new tgkAreaUniformLoad(value, stype, skinkind, dir);
            return skin_load;
        }


        /// <summary>
        /// 施加全局坐标下的荷载工况
        /// </summary>
        /// <param name="datafunc"></param>
        /// <param name="beamsegs"></param>
        /// <param name="loadsect"></param>
        public static void ApplyBeamLoad(ref DataFunc datafunc, List<Mdl_BeamSeg> beamsegs, Mdl_LoadSect loadsect)
        {
            // A null model or a beam list that fails IsValid turns the call into a silent no-op.
            // The braced block below is plain scope, reached only when the guard does not return.
            // loadsect itself is not checked.
            if (datafunc == null || !beamsegs.IsValid()) return;
            {
                datafunc.ApplyLoadOnBeam(beamsegs, loadsect);
            }

        }

        /// <summary>
        /// 施加线荷载到楼板对象
        /// </summary>
        /// <param name="datafunc"></param>
        /// <param name="slab"></param>
        /// <param name="loadsec"></param>
        /// <param name="curves"></param>
        /// <param name="tolerance"></param>
        /// <returns></returns>
        public static void ApplySlabLoad(ref DataFunc datafunc, Mdl_Slab slab, Mdl_LoadSect loadsec, List<Curve> curves, double tolerance)
        {
            // A null model, slab or load, or a curve list that fails IsValid, returns without
            // applying anything. tolerance is passed on unchecked.
            if (datafunc == null || slab == null || loadsec == null || !curves.IsValid()) return;
            {
                datafunc.ApplyLoadOnSlab(slab, loadsec, curves, tolerance);
            }
        }
    }
}
