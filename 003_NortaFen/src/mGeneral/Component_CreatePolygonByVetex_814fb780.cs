/*
 * Wraps a polygon-mesh builder as a Grasshopper component. Each solve reads the point tree, the
 * hole flags and a size value in registration order and passes them unchanged to
 * Comp_General_07_Utility.CreatePolygonByVetex. The single mesh it returns goes to the only
 * output. Every label and description is looked up from a resource key built on ResourceKey, so
 * renaming that constant or a parameter segment leaves the text without a match.
 */
namespace NortaFen.mGeneral;

using System;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using Rhino.Geometry;

public sealed class Component_CreatePolygonByVetex_814fb780 : GH_Component
{
    /// <summary>
    /// Prefix for every resource lookup below; for example, the first input's label comes from
    /// ResourceKey + ".points.Name".
    /// </summary>
    private const string ResourceKey = "NortaFen.mGeneral.Component_CreatePolygonByVetex_814fb780";

    public Component_CreatePolygonByVetex_814fb780()
        : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
               ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
               ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
               ArchiToolkitResources.Get("Category.Ixviren"),
               ArchiToolkitResources.Get("Subcategory.07.工具 Utility"))
    {
    }

    /// <summary>
    /// Grasshopper identifies saved instances by this GUID, so changing it stops existing
    /// definitions from finding the component.
    /// </summary>
    public override Guid ComponentGuid => new Guid("814fb780-4ae2-cd4e-1f39-b244ba6ba5df");

    protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_CreatePolygonByVetex_814fb780.png");

    public override GH_Exposure Exposure => GH_Exposure.secondary;

    protected override void RegisterInputParams(GH_InputParamManager pManager)
    {
        // Points arrive as a tree while the hole flags below are a flat list; how branches pair
        // with flags is decided inside CreatePolygonByVetex, not here.
        pManager.AddParameter(new Param_Point(),
            ArchiToolkitResources.Get(ResourceKey + ".points.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".points.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".points.Description"),
            GH_ParamAccess.tree);
        pManager.AddParameter(new Param_Boolean(),
            ArchiToolkitResources.Get(ResourceKey + ".isHole.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".isHole.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".isHole.Description"),
            GH_ParamAccess.list);
        pManager.AddParameter(new Param_Number(),
            ArchiToolkitResources.Get(ResourceKey + ".size.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".size.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".size.Description"),
            GH_ParamAccess.item);
    }

    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        pManager.AddParameter(new Param_Mesh(),
            ArchiToolkitResources.Get(ResourceKey + ".result.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".result.Description"),
            GH_ParamAccess.item);
    }

    /// <summary>
    /// Indices 0, 1 and 2 follow the order of the AddParameter calls above, so reordering
    /// registration means changing these reads too.
    /// </summary>
    protected override void SolveInstance(IGH_DataAccess DA)
    {
        var points = DA.GetDataTree<GH_Point>(0);
        var isHole = DA.GetDataList<bool>(1);
        var size = DA.GetDataItem<double>(2);
        Mesh result = Comp_General_07_Utility.CreatePolygonByVetex(points, isHole, size);
        // Index 0 is the only output, the mesh parameter registered above.
        DA.SetDataItem(0, result);
    }
}
