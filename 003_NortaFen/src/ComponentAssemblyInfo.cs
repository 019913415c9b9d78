using Grasshopper;
using Grasshopper.Kernel;
using ArchiToolkit.Grasshopper.SourceGenerator; using ArchiToolkit.Grasshopper;

namespace NortaFen
{
    [CodeGenerateFull, AssemblyPriority]
    public sealed class AssemblyPriorityCategoryIcons : GH_AssemblyPriority
    {
        [CodeGenerateFull]
        public override GH_LoadingInstruction PriorityLoad()
        {
            LoadIcon("Category.Ixviren");
            LoadIcon("Category.IxvirenMIDAS");
            LoadIcon("Category.IxvirenSAP");
            LoadIcon("Category.IxvirenYJK");
            return GH_LoadingInstruction.Continue;
        }

        [CodeGenerateFull]
        private static void LoadIcon(string iconName)
        {
            var icon = ArchiToolkitResources.GetIcon($"NortaFen.Icons.{iconName}.png");
            if (icon is null)
                return;
            Instances.ComponentServer.AddCategoryIcon(ArchiToolkitResources.Get(iconName), icon);
        }
    }

    [CodeGenerateFull, AssemblyPriority]
    public sealed class AssemblyPriorityCategoryInfos : GH_AssemblyPriority
    {
        [CodeGenerateFull]
        public override GH_LoadingInstruction PriorityLoad()
        {
            LoadInfo("Category.Ixviren");
            LoadInfo("Category.IxvirenMIDAS");
            LoadInfo("Category.IxvirenSAP");
            LoadInfo("Category.IxvirenYJK");
            return GH_LoadingInstruction.Continue;
        }

        [CodeGenerateFull]
        private static void LoadInfo(string iconName)
        {
            var categoryName = ArchiToolkitResources.Get(iconName);
            Instances.ComponentServer.AddCategoryShortName(categoryName, ArchiToolkitResources.Get($"{iconName}.ShortName"));
            Instances.ComponentServer.AddCategorySymbolName(categoryName, ArchiToolkitResources.Get($"{iconName}.SymbolName")[0]);
        }
    }
}
