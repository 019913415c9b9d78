using System;
using System.Collections.Generic;

namespace TigerKinLib.Utilities
{
    /// <summary>Time axes of the load histories.</summary>
    public static class TimeSeries
    {
        /// <summary>The times 0, deltaT, 2·deltaT, … up to timeSpan (inclusive where it falls on a step).</summary>
        public static List<double> Steps(double deltaT, double timeSpan)
        {
            var times = new List<double>();
            int count = (int)Math.Floor(timeSpan / deltaT + 1e-9);
            for (int k = 0; k <= count; k++) times.Add(k * deltaT);
            return times;
        }
    }
}
