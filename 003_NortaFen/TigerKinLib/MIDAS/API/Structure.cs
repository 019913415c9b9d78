using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Newtonsoft.Json;
using TigerKinLib.Geometry;
using TigerKinLib.MIDAS.API.Structure.ItemData;

namespace TigerKinLib.MIDAS.API
{
    /// <summary>MIDAS's view: what the user has selected (view/SELECT).</summary>
    public class mds_View
    {
        readonly MRequest m;
        public mds_View(MRequest m) => this.m = m;

        public Task<Host_Select> GetSelect() => m.Get<Host_Select>("view/SELECT");
    }
}

namespace TigerKinLib.MIDAS.API.Structure.ItemData
{
    /// <summary>The model's nodes (table NODE) and elements (table ELEM).</summary>
    public class Element
    {
        readonly MRequest m;
        public Element(MRequest m) => this.m = m;

        /// <summary>Every node, by id.</summary>
        public Task<NodeWrapper> GetNode() => m.Get<NodeWrapper>("db/NODE");

        /// <summary>The nodes of the given ids, one per id in the same order; an unknown id throws.</summary>
        public async Task<List<mdl_Node>> GetNodeByID_New(List<int> ids)
        {
            var all = (await GetNode()).Assignments;
            return ids.Select(id => all.TryGetValue(id, out var node) ? node : throw new KeyNotFoundException($"MIDAS has no node {id}")).ToList();
        }

        /// <summary>The elements among the given ids that are of the given type, by id.</summary>
        public async Task<Dictionary<int, MElement>> GetElementByIDWithFilter(List<int> ids, mStype type)
        {
            var all = (await m.Get<ElementWrapper>("db/ELEM")).Assignments;
            var found = new Dictionary<int, MElement>();
            foreach (var id in ids)
                if (all.TryGetValue(id, out var element) && element.TYPE == type.ToString()) found[id] = element;
            return found;
        }
    }

    public class mdl_Node
    {
        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
    }

    public static class mdl_NodeExtension
    {
        public static TPoint3d ToTigerkin(this mdl_Node node) => new TPoint3d(node.X, node.Y, node.Z);
    }

    public class NodeWrapper
    {
        [JsonProperty("NODE")] public Dictionary<int, mdl_Node> Assignments { get; set; } = new Dictionary<int, mdl_Node>();
    }

    public enum mStype { BEAM, TRUSS, PLATE }

    public class MElement
    {
        /// <summary>BEAM, TRUSS, PLATE or another of MIDAS's element types.</summary>
        public string TYPE { get; set; }
        [JsonProperty("MATL")] public int MAT { get; set; }
        public int SECT { get; set; }
        /// <summary>The element's node ids; 0 where it has no node (a three-node plate has Node[3] = 0).</summary>
        [JsonProperty("NODE")] public List<int> Node { get; set; } = new List<int>();
    }

    public class ElementWrapper
    {
        [JsonProperty("ELEM")] public Dictionary<int, MElement> Assignments { get; set; } = new Dictionary<int, MElement>();
    }

    public class Host_Select
    {
        public class Selection
        {
            [JsonProperty("NODE_LIST")] public List<int> NodeList { get; set; } = new List<int>();
            [JsonProperty("ELEM_LIST")] public List<int> ElemList { get; set; } = new List<int>();
        }

        [JsonProperty("SELECT")] public Selection Select { get; set; } = new Selection();
    }
}
