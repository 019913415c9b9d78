// Stand-in for GH_IO (Grasshopper's file format): the reader and writer that components' Read and
// Write receive, over a plain dictionary of named strings.
using System.Collections.Generic;

namespace GH_IO.Serialization
{
    public interface GH_IReader
    {
        bool TryGetString(string item_name, ref string item_value);
    }

    public interface GH_IWriter
    {
        void SetString(string item_name, string item_value);
    }

    /// <summary>One chunk of named strings, readable and writable.</summary>
    public class GH_Chunk : GH_IReader, GH_IWriter
    {
        readonly Dictionary<string, string> items = new Dictionary<string, string>();

        public bool TryGetString(string item_name, ref string item_value)
        {
            if (!items.TryGetValue(item_name, out var value)) return false;
            item_value = value;
            return true;
        }

        public void SetString(string item_name, string item_value) => items[item_name] = item_value;
    }
}
