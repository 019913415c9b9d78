using System.Linq;

namespace TigerKinLib.CSIGHComp.Wrapper.ObjectModel
{
    /// <summary>
    /// An isolator (a two-joint link of a link property) at a plan point (mm): in ETABS under a story
    /// (from the story below, or the base, up to it), in SAP2000 between two elevations.
    /// </summary>
    public class tgkIsolatorEntity
    {
        public string PropName { get; set; } = "Default";
        public double X { get; set; }
        public double Y { get; set; }
        /// <summary>The ETABS story whose floor the isolator carries.</summary>
        public string ETABS_Story { get; set; }
        /// <summary>The SAP2000 bottom and top elevations.</summary>
        public double[] Sap_Z { get; set; }
        /// <summary>The name of the link object last made.</summary>
        public string LinkName { get; set; }

        /// <summary>Adds the isolator under its story; false for a story the model lacks.</summary>
        public bool ToETABS(ETABSv1.cSapModel sapModel)
        {
            double baseElevation = 0;
            int count = 0;
            string[] names = null, similar = null;
            double[] elevations = null, heights = null, spliceHeight = null;
            bool[] master = null, splice = null;
            int[] color = null;
            if (sapModel.Story.GetStories_2(ref baseElevation, ref count, ref names, ref elevations, ref heights, ref master, ref similar, ref splice, ref spliceHeight, ref color) != 0) return false;
            int i = names == null ? -1 : System.Array.IndexOf(names, ETABS_Story);
            if (i < 0) return false;
            var below = Enumerable.Range(0, count).Where(k => elevations[k] < elevations[i]).Select(k => elevations[k]).DefaultIfEmpty(baseElevation).Max();
            return Link(sapModel.PointObj.AddCartesian, sapModel.LinkObj.AddByPoint, below, elevations[i]);
        }

        /// <summary>Adds the isolator between its two elevations; false without them.</summary>
        public bool ToSAP(SAP2000v1.cSapModel sapModel)
        {
            if (Sap_Z == null || Sap_Z.Length < 2) return false;
            return Link(sapModel.PointObj.AddCartesian, sapModel.LinkObj.AddByPoint, Sap_Z[0], Sap_Z[1]);
        }

        delegate int AddPoint(double x, double y, double z, ref string name, string userName);
        delegate int AddLink(string point1, string point2, ref string name, bool isSingleJoint, string propName, string userName);

        bool Link(AddPoint addPoint, AddLink addLink, double bottom, double top)
        {
            string p1 = "", p2 = "", name = "";
            if (addPoint(X, Y, bottom, ref p1, "") != 0 || addPoint(X, Y, top, ref p2, "") != 0) return false;
            if (addLink(p1, p2, ref name, false, PropName, "") != 0) return false;
            LinkName = name;
            return true;
        }
    }
}
