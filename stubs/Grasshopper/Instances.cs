// Stand-in for Grasshopper's application-wide objects: the component server (category icons and
// names registered by GH_AssemblyPriority classes) and the list of plug-in folders.
using System.Collections.Generic;
using System.Drawing;

namespace Grasshopper
{
    public static class Instances
    {
        public static Kernel.GH_ComponentServer ComponentServer { get; } = new Kernel.GH_ComponentServer();
    }

    public static class Folders
    {
        /// <summary>The folders that Grasshopper loads plug-ins from; the host fills it.</summary>
        public static List<GH_AssemblyFolderInfo> AssemblyFolders { get; } = new List<GH_AssemblyFolderInfo>();
    }

    public class GH_AssemblyFolderInfo
    {
        public GH_AssemblyFolderInfo(string folder) => Folder = folder;
        public string Folder { get; }
    }
}

namespace Grasshopper.Kernel
{
    public class GH_ComponentServer
    {
        public Dictionary<string, Bitmap> CategoryIcons { get; } = new Dictionary<string, Bitmap>();
        public Dictionary<string, string> CategoryShortNames { get; } = new Dictionary<string, string>();
        public Dictionary<string, char> CategorySymbolNames { get; } = new Dictionary<string, char>();

        public void AddCategoryIcon(string category, Bitmap icon) => CategoryIcons[category] = icon;
        public void AddCategoryShortName(string category, string shortName) => CategoryShortNames[category] = shortName;
        public void AddCategorySymbolName(string category, char symbol) => CategorySymbolNames[category] = symbol;
    }
}
