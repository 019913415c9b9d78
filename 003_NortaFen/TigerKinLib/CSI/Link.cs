using Microsoft.VisualBasic;
using TigerKinLib.Toolkits;

namespace TigerKinLib.CSI.SAP2000
{
    /// <summary>The link to the running SAP2000: its open model, attached to on first use.</summary>
    public static class General
    {
        static SAP2000v1.cSapModel model;

        /// <summary>The running SAP2000's model; null while no SAP2000 can be attached to.</summary>
        public static SAP2000v1.cSapModel SapModel =>
            model ?? (model = Link.Attach(() => ((SAP2000v1.cOAPI)Interaction.CreateObject("CSi.SAP2000.API")).SapModel));

        /// <summary>Whether a running SAP2000 could be attached to.</summary>
        public static bool linkSuccess => SapModel != null;
    }
}

namespace TigerKinLib.CSI.ETABS
{
    /// <summary>The link to the running ETABS: its open model, attached to on first use.</summary>
    public static class eGeneral
    {
        static ETABSv1.cSapModel model;

        /// <summary>The running ETABS's model; null while no ETABS can be attached to.</summary>
        public static ETABSv1.cSapModel SapModel =>
            model ?? (model = Link.Attach(() => ((ETABSv1.cOAPI)Interaction.CreateObject("CSI.ETABS.API.ETABSObject")).SapModel));

        /// <summary>Whether a running ETABS could be attached to.</summary>
        public static bool linkSuccess => SapModel != null;
    }
}

// The load components import this namespace, and use none of its types.
namespace TigerKinLib.Toolkits
{
    internal static class Link
    {
        /// <summary>The program's model, or null when the program cannot be reached.</summary>
        internal static T Attach<T>(System.Func<T> model) where T : class
        {
            try { return model(); }
            catch (System.Exception) { return null; }
        }
    }
}
