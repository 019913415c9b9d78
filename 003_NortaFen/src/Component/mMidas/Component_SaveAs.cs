/*
 * Gives the save-as component its display name, nickname, description, tab and subcategory, each
 * fetched by key from ArchiToolkitResources when the component is constructed.
 */
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Rhino.Geometry;

namespace NortaFen.Component.mMidas;

public sealed partial class Component_SaveAs
{
    /// <summary>
    /// Prefix shared by the component and parameter label keys, such as the runit, name and mapikey
    /// labels; changing it breaks those lookups.
    /// </summary>
    private const string ResourceKey = "NortaFen.Component.mMidas.Component_SaveAs";

    public Component_SaveAs() : base(
        ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"),
        ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"),
        ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"),
        ArchiToolkitResources.Get("Category.TigerkinMIDAS"),
        ArchiToolkitResources.Get("Subcategory.00.Tigerkin"))
    {
    }
}
