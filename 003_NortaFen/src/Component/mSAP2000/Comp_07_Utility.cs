/*
 * Wrappers that take a model passed between components, apply one setting or query, and return the
 * model so later components can chain on it. Unless runIt is true, each does nothing and returns
 * null. Otherwise the wrapped object is cast through Comm.mApplication first.
 */
using ETABSv1;
using ArchiToolkit.Grasshopper;
using Rhino.Geometry;
using SAP2000v1;
using System.Collections.Generic;
using System.Linq;
using TigerKinLib.CSI.Extension;
using TigerKinLib.RhinoFunc;

namespace NortaFen.Component.mSAP2000
{
    public static class Comp_07_Utility
    {
        #region SetSapUnit

        /// <summary>
        /// Set unit for SAP2000 model.
        /// </summary>
        public static object SetSapUnit(
            Io<object> sapmodel,
            SAP2000v1.eUnits units,
            bool runIt = false)
        {
            if (!runIt) return null;

            // The chosen units apply to later API input and output on this model.
            var smdl = Comm.mApplication.CastToSAPModel(sapmodel);
            smdl.SetPresentUnits(units);
            return smdl;
        }

        #endregion

        #region QueryPointLabelFromSAP

        /// <summary>
        /// Query SAP2000 point labels from point coordinates.
        /// </summary>
        public static object QueryPointLabelFormSAP(
            Io<object> sapmodel,
            List<Point3d> pts,
            out List<string> labels,
            bool runIt = false,
            double tolerance = 0.001)
        {
            if (!runIt)
            {
                labels = null;
                return null;
            }

            var smdl = Comm.mApplication.CastToSAPModel(sapmodel);
            // Rhino points are converted to the library's point type before being matched to model
            // joints within the tolerance.
            var tkPts = pts.Select(x => x.ToTigerkin()).ToList();
            var result = smdl.GetPointLabel(tkPts, tolerance);
            labels = result.ToList();
            return smdl;
        }

        #endregion

        #region SetAnaylzeDof

        /// <summary>
        /// Set active degrees of freedom for analysis.
        /// </summary>
        public static object SetAnalyzeDof(
            Io<object> sapmodel,
            out bool success,
            bool runIt = false,
            bool ux = true,
            bool uy = true,
            bool uz = true,
            bool rx = true,
            bool ry = true,
            bool rz = true)
        {
            if (!runIt)
            {
                success = false;
                return null;
            }

            var smdl = Comm.mApplication.CastToSAPModel(sapmodel);
            // This is the UX, UY, UZ, RX, RY, RZ order that SetActiveDOF expects, so reordering it
            // would deactivate the wrong freedoms.
            var dofs = new bool[] { ux, uy, uz, rx, ry, rz };
            // The API returns 0 on success. success is also false when runIt is false, even though
            // nothing was attempted.
            success = smdl.Analyze.SetActiveDOF(ref dofs) == 0;
            return smdl;
        }

        #endregion

        #region SetEtabsUnit

        /// <summary>
        /// Set present units for ETABS model.
        /// </summary>
        public static object SetEtabsUnit(
            Io<object> etmodel,
            ETABSv1.eUnits units,
            bool runIt = false)
        {
            if (!runIt) return null;

            // Uses the ETABS cast and ETABS eUnits, a type distinct from the SAP2000 enum of the
            // same name.
            var emdl = Comm.mApplication.CastToEtabsModel(etmodel);
            emdl.SetPresentUnits(units);
            return emdl;
        }

        #endregion
    }
}
