using System.Collections.Generic;
using System.Drawing;
using System.Linq;

namespace TigerKinLib.Extension
{
    public static class CollectionExtension
    {
        /// <summary>Consecutive pieces of the given length (the last may be shorter).</summary>
        public static List<List<T>> SplitByLength<T>(this IEnumerable<T> source, int length)
        {
            var list = source.ToList();
            var pieces = new List<List<T>>();
            for (int i = 0; i < list.Count; i += length) pieces.Add(list.Skip(i).Take(length).ToList());
            return pieces;
        }

        /// <summary>Rows become columns: item j of row i becomes item i of row j.</summary>
        public static List<List<T>> Transpose<T>(this List<List<T>> rows)
        {
            int columns = rows.Count == 0 ? 0 : rows.Max(r => r.Count);
            return Enumerable.Range(0, columns).Select(j => rows.Where(r => j < r.Count).Select(r => r[j]).ToList()).ToList();
        }

        /// <summary>True for a collection that is there and holds at least one item.</summary>
        public static bool IsValid<T>(this IEnumerable<T> source) => source != null && source.Any();
    }

    public static class ColorExtension
    {
        /// <summary>count colours of evenly spaced hue, fully saturated.</summary>
        public static List<Color> GetColors(int count)
        {
            var colors = new List<Color>();
            for (int i = 0; i < count; i++)
            {
                double h = 6.0 * i / count;
                int sector = (int)h;
                int rise = (int)System.Math.Round(255 * (h - sector)), fall = 255 - rise;
                switch (sector)
                {
                    case 0: colors.Add(Color.FromArgb(255, rise, 0)); break;
                    case 1: colors.Add(Color.FromArgb(fall, 255, 0)); break;
                    case 2: colors.Add(Color.FromArgb(0, 255, rise)); break;
                    case 3: colors.Add(Color.FromArgb(0, fall, 255)); break;
                    case 4: colors.Add(Color.FromArgb(rise, 0, 255)); break;
                    default: colors.Add(Color.FromArgb(255, 0, fall)); break;
                }
            }
            return colors;
        }
    }
}
