using System;
using System.Collections.Generic;
using System.Linq;
using TigerKinLib.StructureAnalyze.SlabComfort.models;
using TigerKinLib.StructureAnalyze.SlabComfort.Service;
using TigerKinLib.Utilities;

namespace TigerKinLib.StructureAnalyze.SlabComfort.Loads
{
    /// <summary>
    /// Walking load of one person on a floor (the floor-vibration guides' walking model):
    /// F(t) = P Σ αi cos(2π i fs t), with four harmonics (α = 0.5, 0.2, 0.1, 0.05) and a step
    /// frequency fs of 1.6 to 2.2 Hz. One history is built for every step frequency that tunes a
    /// harmonic to the floor frequency f.
    /// </summary>
    public class Comfort_WalkLoad
    {
        public const double MinStepFrequency = 1.6;
        public const double MaxStepFrequency = 2.2;

        public static readonly IReadOnlyList<Harmonic> Harmonics = new[]
        {
            new Harmonic(1, 0.5), new Harmonic(2, 0.2), new Harmonic(3, 0.1), new Harmonic(4, 0.05),
        };

        /// <param name="f">the floor's frequency (Hz)</param>
        /// <param name="deltaT">time step (s)</param>
        /// <param name="timeSpan">length of the histories (s)</param>
        /// <param name="weight">the walker's weight P (kN)</param>
        public Comfort_WalkLoad(double f, double deltaT, double timeSpan, double weight)
        {
            Frequency = f;
            DeltaT = deltaT;
            TimeSpan = timeSpan;
            Weight = weight;
            var times = TimeSeries.Steps(deltaT, timeSpan);
            foreach (var fs in GetFrequece1(f).Distinct())
            {
                TimeData[fs] = times;
                LoadData[fs] = times.Select(t => weight * Harmonics.Sum(h => h.Alpha * Math.Cos(2 * Math.PI * h.Order * fs * t))).ToList();
            }
        }

        public double Frequency { get; }
        public double DeltaT { get; }
        public double TimeSpan { get; }
        public double Weight { get; }

        /// <summary>Times of each history (s), by step frequency.</summary>
        public Dictionary<double, List<double>> TimeData { get; } = new Dictionary<double, List<double>>();

        /// <summary>Load of each history (kN), by step frequency.</summary>
        public Dictionary<double, List<double>> LoadData { get; } = new Dictionary<double, List<double>>();

        /// <summary>The step frequency that tunes each harmonic to f, within 1.6 to 2.2 Hz (one per harmonic).</summary>
        public static List<double> GetFrequece1(double f) =>
            ComfortHelper.TunedStepFrequencies(f, Harmonics, MinStepFrequency, MaxStepFrequency);
    }
}
