using System;
using System.Collections.Generic;
using System.Linq;

namespace TigerKinLib
{
    /// <summary>Dynamics of structures.</summary>
    public static class StructureDynamic
    {
        /// <summary>
        /// Elastic response spectrum of a ground-acceleration record: for each period T = 0,
        /// periodInterval, 2·periodInterval, … up to maxPeriod, the peak absolute acceleration of
        /// a single-degree-of-freedom oscillator with the damping ratio (below 1), in the units of
        /// the record. The oscillator ü + 2ξωu̇ + ω²u = −a(t) is integrated exactly for an
        /// acceleration that runs linearly between the samples (the time steps may differ).
        /// T = 0 gives the record's peak acceleration.
        /// </summary>
        public static List<KeyValuePair<double, double>> CalculateResponseSpectrum(double[] time, double[] acc, double damping, double maxPeriod, double periodInterval)
        {
            if (time.Length != acc.Length) throw new ArgumentException("time and acceleration records differ in length");
            var spectrum = new List<KeyValuePair<double, double>>();
            int count = (int)Math.Floor(maxPeriod / periodInterval + 1e-9);
            for (int k = 0; k <= count; k++)
            {
                double period = k * periodInterval;
                spectrum.Add(new KeyValuePair<double, double>(period, period == 0 ? acc.Max(a => Math.Abs(a)) : PeakAbsoluteAcceleration(time, acc, damping, period)));
            }
            return spectrum;
        }

        static double PeakAbsoluteAcceleration(double[] time, double[] acc, double z, double period)
        {
            double w = 2 * Math.PI / period, k = w * w, r = Math.Sqrt(1 - z * z), wd = w * r;
            double u = 0, v = 0, peak = 0;
            for (int i = 0; i + 1 < time.Length; i++)
            {
                double dt = time[i + 1] - time[i];
                double e = Math.Exp(-z * w * dt), s = Math.Sin(wd * dt), c = Math.Cos(wd * dt);
                // Piecewise-exact recurrence for unit mass and load p = −a (linear over the step).
                double A = e * (z / r * s + c);
                double B = e * s / wd;
                double C = (2 * z / (w * dt) + e * (((1 - 2 * z * z) / (wd * dt) - z / r) * s - (1 + 2 * z / (w * dt)) * c)) / k;
                double D = (1 - 2 * z / (w * dt) + e * ((2 * z * z - 1) / (wd * dt) * s + 2 * z / (w * dt) * c)) / k;
                double A1 = -e * w / r * s;
                double B1 = e * (c - z / r * s);
                double C1 = (-1 / dt + e * ((w / r + z / (dt * r)) * s + c / dt)) / k;
                double D1 = (1 - e * (z / r * s + c)) / (k * dt);
                double p0 = -acc[i], p1 = -acc[i + 1];
                double u1 = A * u + B * v + C * p0 + D * p1;
                double v1 = A1 * u + B1 * v + C1 * p0 + D1 * p1;
                u = u1;
                v = v1;
                // Absolute acceleration ü + a = −(2ξωu̇ + ω²u).
                peak = Math.Max(peak, Math.Abs(2 * z * w * v + k * u));
            }
            return peak;
        }
    }
}
