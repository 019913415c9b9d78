/*
 * Gives the dynamic point load component its display name, nickname, description, tab and
 * subcategory, each fetched by key from ArchiToolkitResources.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Rhino.Geometry;

namespace NortaFen.Component.mMidas;

public sealed partial class Component_DynamicPointLoad
{
    /// <summary>
    /// Prefix for the point, loadcase, function, direction and result label keys as well as the
    /// component's own.
    /// </summary>
    private const string ResourceKey = "NortaFen.Component.mMidas.Component_DynamicPointLoad";

    public Component_DynamicPointLoad() : base(
        ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"),
        ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"),
        ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"),
        ArchiToolkitResources.Get("Category.TigerkinMIDAS"),
        ArchiToolkitResources.Get("Subcategory.03.荷载 Load"))
    {
    }
}
