/*
 * Exposes a curve-division routine as a Grasshopper component. Each solve reads one curve and an
 * integer count, hands them to Comp_General_07_Utility.SplitCurveByNum, and writes the returned
 * curves as a list. Because the inputs use item access and the output uses list access,
 * Grasshopper runs one solve per incoming curve and gives each curve its own output branch of
 * pieces.
 */
namespace NortaFen.mGeneral;

using System;
using System.Collections.Generic;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Rhino.Geometry;

public sealed class Component_SplitCurveByNum : GH_Component
{
    private const string ResourceKey = "NortaFen.mGeneral.Component_SplitCurveByNum";

    public Component_SplitCurveByNum()
        : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
               ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
               ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
               ArchiToolkitResources.Get("Category.Ixviren"),
               ArchiToolkitResources.Get("Subcategory.07.工具 Utility"))
    {
    }

    public override Guid ComponentGuid => new Guid("70845d23-2ff3-f0a6-d6b5-a7b238d5dcfd");

    protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_SplitCurveByNum.png");

    /// <summary>
    /// Tertiary exposure places the component in the third group of its subcategory panel.
    /// </summary>
    public override GH_Exposure Exposure => GH_Exposure.tertiary;

    protected override void RegisterInputParams(GH_InputParamManager pManager)
    {
        pManager.AddParameter(new Param_Curve(),
            ArchiToolkitResources.Get(ResourceKey + ".cv.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".cv.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".cv.Description"),
            GH_ParamAccess.item);
        pManager.AddParameter(new Param_Integer(),
            ArchiToolkitResources.Get(ResourceKey + ".num.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".num.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".num.Description"),
            GH_ParamAccess.item);
    }

    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        pManager.AddParameter(new Param_Curve(),
            ArchiToolkitResources.Get(ResourceKey + ".result.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".result.Description"),
            GH_ParamAccess.list);
    }

    protected override void SolveInstance(IGH_DataAccess DA)
    {
        // The curve is read as nullable and passed on as is, so any handling of a missing curve
        // happens in SplitCurveByNum.
        Curve? cv = DA.GetDataItem<Curve?>(0);
        // The count is not range-checked here; zero or negative values reach the utility
        // unchanged.
        int num = DA.GetDataItem<int>(1);
        List<Curve> result = Comp_General_07_Utility.SplitCurveByNum(cv, num);
        // The whole list goes to output 0, matching the list access registered for it.
        DA.SetDataList(0, result);
    }
}
