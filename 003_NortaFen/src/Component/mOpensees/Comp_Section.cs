/*
 * Builds point fibres and fibre sections for nonlinear analysis, creates Concrete01 and Steel01
 * materials with default values, and reads material properties back out. A fibre made by
 * GenPointFiber carries its material, so a material from GenConcrete01 or GenSteel01 comes first,
 * then the fibres, and GenFiberSection gathers them last. The deconstruct methods only copy
 * properties to out parameters, with no checks or unit conversion.
 */
using System.Collections.Generic;
using TigerKinLib.RhinoFunc;
using TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special;
using TigerKinLib.TgkEntity.Define.Material;

namespace NortaFen.Component.mOpensees
{
    public static class Comp_Section
    {
        #region section
        // --- Section ---

        public static tgkPointFiber GenPointFiber(Rhino.Geometry.Point3d position, double area,tgkMaterial mat)
        {
            // The Rhino point is converted with ToTigerkin before it is passed on, together with
            // the area and material.
            return new tgkPointFiber(position.ToTigerkin(), area, mat);
        }

        /// <summary>
        /// gj is 1e6 when the caller passes none. The fibre list is passed on as given, with no
        /// check here for null or empty.
        /// </summary>
        public static tgkFrameSection_Fiber GenFiberSection(string name, List<tgkPointFiber> fibers, double gj = 1e6)
        {
            return new tgkFrameSection_Fiber(name, fibers, gj);
        }

        #endregion

        #region material
        // --- Material ---
        public static tgkMaterial_Concrete01 GenConcrete01(
            string matName = "concrete01",
            double fpco = 35,
            double fpcu = 15.0,
            double epsilonCo = 0.002,
            double epsilonCu = 0.0033,
            double rho = 2.50e-06)
        {
            return new tgkMaterial_Concrete01(matName, fpco, epsilonCo, fpcu, epsilonCu, rho);
        }

        public static tgkMaterial_Steel01 GenSteel01(string matName = "steel01", double fy = 235, double e0 = 206000, double b=0.001, double rho=7.85e-06)
        {
            return new tgkMaterial_Steel01(matName, fy, e0, b, rho:rho);
        }
        #endregion

        #region deconstruct
        /// <summary>
        /// a1 to a4 are read with explicit casts to double. The other values are copied as stored.
        /// </summary>
        public static void Steel01Decontruc(tgkMaterial_Steel01 steel01, out double fy, out double e0, out double b, out double a1, out double a2, out double a3, out double a4, out double rho)
        {
            fy = steel01.Fy;
            e0 = steel01.E0;
            b = steel01.b;
            a1=(double)steel01.a1;
            a2 = (double)steel01.a2;
            a3 = (double)steel01.a3;
            a4 = (double)steel01.a4;
            rho = steel01.Rho;
        }

        public static void Concrete01Decontruc(tgkMaterial_Concrete01 concrete01,out double fp, out double fu,out double epsilonco, out double epsiloncu,out double rho)
        {
            fp=concrete01.FpCo;
            fu = concrete01.FpCu;
            epsilonco = concrete01.EpsilonCo;
            epsiloncu = concrete01.EpsilonCu;
            rho = concrete01.Rho;
        }
        #endregion

    }
}
