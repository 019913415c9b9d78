using System;
using System.Collections.Generic;
using System.Linq;
using TigerKinLib.StructureAnalyze.SlabComfort.models;
using TigerKinLib.StructureAnalyze.SlabComfort.Service;
using TigerKinLib.Utilities;
using static TigerKinLib.StructureAnalyze.SlabComfort.Service.ComfortHelper;

namespace TigerKinLib.StructureAnalyze.SlabComfort.Loads
{
    /// <summary>
    /// Rhythmic crowd load on a floor (the floor-vibration guides' rhythmic model): per unit area,
    /// harmonic i is Q αi cos(2π i fs t). Each activity has its step-frequency range and harmonics:
    /// dancing 1.5–3 Hz, α = 0.5; stands with fixed seats 1.5–3 Hz, α = 0.25, 0.05; stands without
    /// fixed seats 1.5–3 Hz, α = 0.4, 0.05; aerobics 2–2.75 Hz, α = 1.5, 0.6, 0.1. One set of
    /// histories is built for every step frequency that tunes a harmonic to the floor frequency f,
    /// one history per harmonic (their peak responses are combined afterwards).
    /// </summary>
    public class Comfort_Rhythmic
    {
        /// <param name="Q">the crowd's weight per unit area (kN/m²)</param>
        /// <param name="f">the floor's frequency (Hz)</param>
        public Comfort_Rhythmic(double Q, double f, rhythmicType type, double deltaT, double timeSpan)
        {
            this.Q = Q;
            Frequency = f;
            Type = type;
            DeltaT = deltaT;
            TimeSpan = timeSpan;
            var times = TimeSeries.Steps(deltaT, timeSpan);
            foreach (var fs in GetFrequece1(f).Distinct())
            {
                TimeData[fs] = Harmonics.ToDictionary(h => h.Order, h => times);
                LoadData[fs] = Harmonics.ToDictionary(h => h.Order, h => times.Select(t => Q * h.Alpha * Math.Cos(2 * Math.PI * h.Order * fs * t)).ToList());
            }
        }

        public double Q { get; }
        public double Frequency { get; }
        public rhythmicType Type { get; }
        public double DeltaT { get; }
        public double TimeSpan { get; }

        /// <summary>Lowest and highest step frequency of the activity (Hz).</summary>
        public (double Low, double High) StepFrequencyRange => Type == rhythmicType.健身操 ? (2.0, 2.75) : (1.5, 3.0);

        /// <summary>The harmonics of the activity.</summary>
        public IReadOnlyList<Harmonic> Harmonics
        {
            get
            {
                switch (Type)
                {
                    case rhythmicType.看台活动: return new[] { new Harmonic(1, 0.25), new Harmonic(2, 0.05) };
                    case rhythmicType.看台活动无固定位: return new[] { new Harmonic(1, 0.4), new Harmonic(2, 0.05) };
                    case rhythmicType.健身操: return new[] { new Harmonic(1, 1.5), new Harmonic(2, 0.6), new Harmonic(3, 0.1) };
                    default: return new[] { new Harmonic(1, 0.5) };
                }
            }
        }

        /// <summary>Times (s) by step frequency, then by harmonic.</summary>
        public Dictionary<double, Dictionary<int, List<double>>> TimeData { get; } = new Dictionary<double, Dictionary<int, List<double>>>();

        /// <summary>Load per unit area (kN/m²) by step frequency, then by harmonic.</summary>
        public Dictionary<double, Dictionary<int, List<double>>> LoadData { get; } = new Dictionary<double, Dictionary<int, List<double>>>();

        /// <summary>The step frequency that tunes each harmonic to f, within the activity's range (one per harmonic).</summary>
        public List<double> GetFrequece1(double f) =>
            TunedStepFrequencies(f, Harmonics, StepFrequencyRange.Low, StepFrequencyRange.High);
    }
}
