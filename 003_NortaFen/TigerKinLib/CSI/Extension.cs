/*
 * Extension methods read a SAP2000 model's load cases, load patterns, joint labels near given
 * points and rectangular frame sections into the library's own types; load cases can also be read
 * from ETABS. Each read follows the API's pattern of passing a count and a null array by ref, and
 * treats an array that stays null as empty. GetDBSection calls the private GetMaterial for each
 * section's material, so a section whose material cannot be read holds a null material.
 * GetPointLabel reads every joint's coordinates once per enumeration and matches each given point
 * against all of them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using TigerKinLib.Geometry;
using TigerKinLib.mGrasshopper;
using TigerKinLib.Models.Structure.Define.Load;
using TigerKinLib.RhinoFunc.mExtension;
using TigerKinLib.TgkEntity.Define.Material;

namespace TigerKinLib.CSI.Extension
{
    /// <summary>Reading a SAP2000 or ETABS model into the library's own types.</summary>
    public static class CSIExtension
    {
        /// <summary>Whether there is a model (a cast that failed gives none).</summary>
        public static bool IsValid(this SAP2000v1.cSapModel model) => model != null;

        public static bool IsValid(this ETABSv1.cSapModel model) => model != null;

        /// <summary>The model's load cases (LoadCases.GetNameList), all or only those selected for output.</summary>
        public static List<tgkLoadCase> GetLoadCase(this SAP2000v1.cSapModel model, bool selectedForOutput)
        {
            int n = 0;
            string[] names = null;
            model.LoadCases.GetNameList(ref n, ref names);
            // With selectedForOutput false the filter passes every name. With true, a case is kept
            // only where GetCaseSelectedForOutput returns 0, and that call is made once for each
            // case name.
            return (names ?? new string[0]).Where(c => !selectedForOutput || model.Results.Setup.GetCaseSelectedForOutput(c) == 0)
                                           .Select(c => new tgkLoadCase(c)).ToList();
        }

        public static List<tgkLoadCase> GetLoadCase(this ETABSv1.cSapModel model, bool selectedForOutput)
        {
            int n = 0;
            string[] names = null;
            model.LoadCases.GetNameList(ref n, ref names);
            // Same rules as the SAP2000 overload, through the ETABS API.
            return (names ?? new string[0]).Where(c => !selectedForOutput || model.Results.Setup.GetCaseSelectedForOutput(c) == 0)
                                           .Select(c => new tgkLoadCase(c)).ToList();
        }

        /// <summary>Every load pattern of the model with its type and self-weight multiplier.</summary>
        public static List<tgkLoadPattern> GetAllLoadPattern(this SAP2000v1.cSapModel model)
        {
            int n = 0;
            string[] names = null;
            model.LoadPatterns.GetNameList(ref n, ref names);
            // Each pattern costs two more API calls. Their return codes are not checked, so a
            // failed read leaves the default type and a multiplier of 0.
            return (names ?? new string[0]).Select(p =>
            {
                SAP2000v1.eLoadPatternType type = default;
                double selfWeight = 0;
                model.LoadPatterns.GetLoadType(p, ref type);
                model.LoadPatterns.GetSelfWTMultiplier(p, ref selfWeight);
                return new tgkLoadPattern(p, type, selfWeight);
            }).ToList();
        }

        /// <summary>For each point, the label of the nearest joint no farther than the tolerance, or
        /// null where no joint is that near.</summary>
        public static IEnumerable<string> GetPointLabel(this SAP2000v1.cSapModel model, List<TPoint3d> points, double tolerance)
        {
            int n = 0;
            string[] names = null;
            model.PointObj.GetNameList(ref n, ref names);
            // This is an iterator, so the joint list is built only when enumeration begins, and
            // enumerating the result a second time reads every joint from the model again.
            var joints = (names ?? new string[0]).Select(name =>
            {
                double x = 0, y = 0, z = 0;
                model.PointObj.GetCoordCartesian(name, ref x, ref y, ref z);
                return (name, point: new TPoint3d(x, y, z));
            }).ToList();
            foreach (var p in points)
            {
                string label = null;
                // The search is linear over all joints for each point. A joint must be within
                // tolerance and strictly nearer than the best so far, so of two joints at equal
                // distance the first listed wins. For example, with tolerance 0.01, joints at
                // distances 0.008 and then 0.003 give the second joint, and a point whose nearest
                // joint is 0.02 away yields null.
                double best = double.MaxValue;
                foreach (var j in joints)
                {
                    double d = j.point.DistanceTo(p);
                    if (d <= tolerance && d < best) { best = d; label = j.name; }
                }
                yield return label;
            }
        }

        /// <summary>The model's rectangular frame sections, each with its material's kind and elastic
        /// modulus; sections of other shapes are left out.</summary>
        public static List<tgkFrameSectionBase> GetDBSection(this SAP2000v1.cSapModel model)
        {
            int n = 0;
            string[] names = null;
            model.PropFrame.GetNameList(ref n, ref names);
            var sections = new List<tgkFrameSectionBase>();
            foreach (var name in names ?? new string[0])
            {
                string file = null, mat = null, notes = null, guid = null;
                double t3 = 0, t2 = 0;
                int color = 0;
                // A nonzero return from GetRectangle, as for a section of another shape, skips the
                // name. The constructor receives t2 before t3.
                if (model.PropFrame.GetRectangle(name, ref file, ref mat, ref t3, ref t2, ref color, ref notes, ref guid) != 0) continue;
                sections.Add(new tgkFrameSection_Rectangle(name, t2, t3, GetMaterial(model, mat)));
            }
            return sections;
        }

        static tgkMaterial GetMaterial(SAP2000v1.cSapModel model, string name)
        {
            SAP2000v1.eMatType type = default;
            int color = 0;
            string notes = null, guid = null;
            // When the material cannot be read, the section gets a null material. Of the values
            // GetMPIsotropic returns, only E is kept, and its return code is not checked.
            if (model.PropMaterial.GetMaterial(name, ref type, ref color, ref notes, ref guid) != 0) return null;
            double e = 0, u = 0, a = 0, g = 0;
            model.PropMaterial.GetMPIsotropic(name, ref e, ref u, ref a, ref g);
            return new tgkMaterial { Label = name, MatType = type, E = e };
        }
    }
}
