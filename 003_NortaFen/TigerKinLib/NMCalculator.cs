using System;
using System.Collections.Generic;
using System.Linq;
using TigerKinLib.Geometry;
using TigerKinLib.TgkEntity.Define.Material;

namespace TigerKinLib
{
    /// <summary>
    /// The axial force–moment (N–M) interaction curve of a section made of meshed regions, each of
    /// one material (mats[i] for meshes[i]; the last material serves the rest). Every mesh face is a
    /// fibre at its centroid with its area, in the section's XY plane, bending about the X axis.
    /// </summary>
    public class NMCalculator
    {
        readonly List<(double Y, double Area, tgkMaterial Material)> fibers = new List<(double, double, tgkMaterial)>();

        public NMCalculator(List<TMesh> meshes, List<tgkMaterial> mats)
        {
            for (int i = 0; i < meshes.Count; i++)
            {
                var mat = mats[Math.Min(i, mats.Count - 1)];
                var v = meshes[i].Vertices;
                foreach (var f in meshes[i].Faces)
                    for (int t = 1; t + 1 < f.Length; t++)
                    {
                        TPoint3d a = v[f[0]], b = v[f[t]], c = v[f[t + 1]];
                        double area = Math.Abs((b.X - a.X) * (c.Y - a.Y) - (c.X - a.X) * (b.Y - a.Y)) / 2;
                        fibers.Add(((a.Y + b.Y + c.Y) / 3, area, mat));
                    }
            }
        }

        /// <summary>
        /// numPoints points (N, M) of the curve, compression positive, for curvatures evenly from
        /// minCurv to maxCurv. At each, the strain falls linearly with the curvature from the top
        /// fibre, whose strain is the concrete's crushing strain εcu, or less where the section is
        /// mostly compressed: the strain 3/7 of the depth down is kept to the peak strain ε0 (the
        /// pivots of GB 50010 and Eurocode 2); a section without concrete takes 0.01.
        /// N = Σσ·A, M = Σσ·A·(y − centroid). Curvature 0 gives pure compression; large curvatures
        /// run towards pure tension.
        /// </summary>
        public List<(double, double)> GenerateNMcurve(double minCurv, double maxCurv, int numPoints)
        {
            var concretes = fibers.Select(f => f.Material).Distinct()
                .Where(m => m.MatType == SAP2000v1.eMatType.Concrete).Select(m => (tgkMaterial_Concrete01)m.GetConcrete01()).ToList();
            double ultimate = concretes.Count > 0 ? concretes.Min(c => c.EpsilonCu) : 0.01;
            double peak = concretes.Count > 0 ? concretes.Min(c => c.EpsilonCo) : 0.01;
            double top = fibers.Max(f => f.Y), depth = top - fibers.Min(f => f.Y);
            double centroid = fibers.Sum(f => f.Y * f.Area) / fibers.Sum(f => f.Area);
            var curve = new List<(double, double)>();
            for (int k = 0; k < numPoints; k++)
            {
                double phi = numPoints == 1 ? minCurv : minCurv + (maxCurv - minCurv) * k / (numPoints - 1);
                double n = 0, m = 0, strain = Math.Min(ultimate, peak + phi * depth * 3 / 7);
                foreach (var f in fibers)
                {
                    double force = f.Material.Stress(strain - phi * (top - f.Y)) * f.Area;
                    n += force;
                    m += force * (f.Y - centroid);
                }
                curve.Add((n, m));
            }
            return curve;
        }
    }
}
