using System;
using System.Collections.Generic;
using System.Linq;
using TigerKinLib.StructureAnalyze.SlabComfort.models;

namespace TigerKinLib.StructureAnalyze.SlabComfort.models
{
    /// <summary>
    /// One harmonic of a periodic crowd load: its order i (the harmonic's frequency is i times the
    /// step frequency) and its dynamic load factor α.
    /// </summary>
    public class Harmonic
    {
        public Harmonic(int order, double alpha)
        {
            Order = order;
            Alpha = alpha;
        }

        public int Order { get; }
        public double Alpha { get; }
    }
}

namespace TigerKinLib.StructureAnalyze.SlabComfort.Service
{
    /// <summary>Kinds of rhythmic activity and the frequency rules the comfort loads share.</summary>
    public static class ComfortHelper
    {
        /// <summary>Rhythmic crowd activities (the floor-vibration guides' rhythmic loads).</summary>
        public enum rhythmicType
        {
            /// <summary>Dancing.</summary>
            跳舞 = 0,
            /// <summary>Stands with fixed seats (lively concert or sports event).</summary>
            看台活动 = 1,
            /// <summary>Stands without fixed seats.</summary>
            看台活动无固定位 = 2,
            /// <summary>Aerobics (jumping exercises).</summary>
            健身操 = 3,
            /// <summary>Jazz dance: loaded as dancing.</summary>
            爵士舞_类别2 = 跳舞,
        }

        /// <summary>
        /// For each harmonic i, the step frequency that tunes harmonic i to the structure
        /// frequency f (f / i), kept within the activity's step-frequency range [low, high]. Where
        /// f / i falls outside the range several harmonics give the same bound.
        /// </summary>
        public static List<double> TunedStepFrequencies(double f, IEnumerable<Harmonic> harmonics, double low, double high) =>
            harmonics.Select(h => Math.Min(high, Math.Max(low, f / h.Order))).ToList();
    }
}
