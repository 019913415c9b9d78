using System;
using System.Collections.Generic;
using System.Linq;
using TigerKinLib.StructureAnalyze.SlabComfort.models;
using TigerKinLib.StructureAnalyze.SlabComfort.Service;
using TigerKinLib.Utilities;

namespace TigerKinLib.StructureAnalyze.SlabComfort.Loads
{
    /// <summary>
    /// Crowd load on a footbridge (the footbridge guides' crowd model): per unit area
    /// p(t) = F0 n' ψ(f) cos(2π f t), applied at the bridge's own frequency (f vertically, fL
    /// laterally). n' is the equivalent number of pedestrians per m²: 10.8 √(ξ n) / S for a sparse
    /// or dense crowd and 1.85 √n / S for a very dense one (n = d S pedestrians on the area S).
    /// F0 is 280 N vertically and 35 N laterally; ψ drops the load for frequencies that walkers
    /// seldom reach. Histories are built for the crowd densities d = 0.5, 0.8 and 1.0 per m²; the
    /// vertical ones per harmonic range (1: 1.25–2.3 Hz, 2: 2.5–4.6 Hz), the lateral ones for the
    /// first (0.3–1.3 Hz).
    /// </summary>
    public class Comfort_Bridge
    {
        public enum LoadFrenType { 水平, 垂直, 侧向 }

        public static readonly double[] Densities = { 0.5, 0.8, 1.0 };
        public const double VerticalForce = 0.280;
        public const double LateralForce = 0.035;
        public const double MinStepFrequency = 1.25;
        public const double MaxStepFrequency = 2.3;

        static readonly Harmonic[] harmonics = { new Harmonic(1, 1), new Harmonic(2, 1) };

        /// <param name="f">vertical (and longitudinal) frequency of the bridge (Hz)</param>
        /// <param name="fL">lateral frequency of the bridge (Hz)</param>
        /// <param name="_area">loaded deck area S (m²)</param>
        /// <param name="_damping">damping ratio ξ</param>
        public Comfort_Bridge(double f, double fL, double _area, double _damping, double deltaT, double timeSpan)
        {
            Frequency = f;
            FrequencyL = fL;
            Area = _area;
            Damping = _damping;
            var times = TimeSeries.Steps(deltaT, timeSpan);
            foreach (var d in Densities)
            {
                double n = EquivalentPedestrians(d);
                TimeData[d] = new Dictionary<int, List<double>> { [1] = times, [2] = times };
                LoadData[d] = new Dictionary<int, List<double>>
                {
                    [1] = Wave(times, VerticalForce * n * Psi(f, 1), f),
                    [2] = Wave(times, VerticalForce * n * Psi(f, 2), f),
                };
                TimeDataL[d] = new Dictionary<int, List<double>> { [1] = times };
                LoadDataL[d] = new Dictionary<int, List<double>> { [1] = Wave(times, LateralForce * n * PsiLateral(fL), fL) };
            }
        }

        public double Frequency { get; }
        public double FrequencyL { get; }
        public double Area { get; }
        public double Damping { get; }

        /// <summary>Times (s) by crowd density, then by harmonic.</summary>
        public Dictionary<double, Dictionary<int, List<double>>> TimeData { get; } = new Dictionary<double, Dictionary<int, List<double>>>();
        /// <summary>Vertical load (kN/m²) by crowd density, then by harmonic.</summary>
        public Dictionary<double, Dictionary<int, List<double>>> LoadData { get; } = new Dictionary<double, Dictionary<int, List<double>>>();
        /// <summary>Times (s) of the lateral loads.</summary>
        public Dictionary<double, Dictionary<int, List<double>>> TimeDataL { get; } = new Dictionary<double, Dictionary<int, List<double>>>();
        /// <summary>Lateral load (kN/m²) by crowd density, then by harmonic.</summary>
        public Dictionary<double, Dictionary<int, List<double>>> LoadDataL { get; } = new Dictionary<double, Dictionary<int, List<double>>>();

        /// <summary>n': 10.8 √(ξ n) / S below one pedestrian per m², 1.85 √n / S from there.</summary>
        public double EquivalentPedestrians(double density)
        {
            double n = density * Area;
            return density < 1 ? 10.8 * Math.Sqrt(Damping * n) / Area : 1.85 * Math.Sqrt(n) / Area;
        }

        /// <summary>
        /// The step frequencies that tune the load to a bridge frequency f, within 1.25 to 2.3 Hz:
        /// vertically and longitudinally the first and second harmonic (f, f / 2); laterally the
        /// load runs at half the step frequency (2 f, f).
        /// </summary>
        public List<double> GetFrequence1(double f, LoadFrenType type) =>
            ComfortHelper.TunedStepFrequencies(type == LoadFrenType.侧向 ? 2 * f : f, harmonics, MinStepFrequency, MaxStepFrequency);

        /// <summary>ψ of the vertical and longitudinal load for the first or second harmonic range.</summary>
        public static double Psi(double f, int harmonic) => harmonic == 1
            ? Trapezoid(f, 1.25, 1.7, 2.1, 2.3, 1.0)
            : Trapezoid(f, 2.5, 3.4, 4.2, 4.6, 0.25);

        /// <summary>ψ of the lateral load.</summary>
        public static double PsiLateral(double f) => Trapezoid(f, 0.3, 0.5, 1.1, 1.3, 1.0);

        static double Trapezoid(double f, double a, double b, double c, double d, double top)
        {
            if (f <= a || f >= d) return 0;
            if (f < b) return top * (f - a) / (b - a);
            if (f <= c) return top;
            return top * (d - f) / (d - c);
        }

        static List<double> Wave(List<double> times, double amplitude, double f) =>
            times.Select(t => amplitude * Math.Cos(2 * Math.PI * f * t)).ToList();
    }
}
