/*
 * General helpers behind the utility components: ReadJsonProps lists what a JSON file holds.
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace NortaFen
{
    public static class Comp_GeneralFunc
    {
        /// <summary>
        /// Reads a JSON file as tokens and lists every value in it, in document order, as "path: value"
        /// (the token path, e.g. "frames[0].section: B300"); an empty object or array is listed with
        /// its path and its text ({} or []).
        /// </summary>
        public static List<string> ReadJsonProps(string jsonFile)
        {
            var root = JToken.Parse(File.ReadAllText(jsonFile));
            return (root is JContainer container ? container.DescendantsAndSelf() : new[] { root })
                .Where(t => t is JValue || (t is JContainer c && !(t is JProperty) && !c.HasValues && t != root))
                .Select(t => $"{t.Path}: {(t is JValue v ? v.ToString(Newtonsoft.Json.Formatting.None).Trim('"') : t.ToString(Newtonsoft.Json.Formatting.None))}")
                .ToList();
        }
    }
}
