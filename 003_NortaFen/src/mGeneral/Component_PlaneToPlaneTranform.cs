/*
 * Builds a Transform from a plane, two points and a rotation value, and exposes it as a
 * Grasshopper component. Each solve reads all four inputs in registration order and passes them to
 * Comp_General_07_Utility.PlaneToPlaneTranform. The resulting matrix goes to the single transform
 * output, where downstream components can apply it to geometry. Only the rotation input has a
 * stored default, so the plane and both points must be connected before the component solves.
 */
namespace NortaFen.mGeneral;

using System;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Rhino.Geometry;

public sealed class Component_PlaneToPlaneTranform : GH_Component
{
    private const string ResourceKey = "NortaFen.mGeneral.Component_PlaneToPlaneTranform";

    public Component_PlaneToPlaneTranform()
        : base(ArchiToolkitResources.Get(ResourceKey + ".Component.Name"),
               ArchiToolkitResources.Get(ResourceKey + ".Component.Nickname"),
               ArchiToolkitResources.Get(ResourceKey + ".Component.Description"),
               ArchiToolkitResources.Get("Category.Ixviren"),
               ArchiToolkitResources.Get("Subcategory.07.工具 Utility"))
    {
    }

    public override Guid ComponentGuid => new Guid("bc4b16f0-16c7-7008-9f1e-d567caedb72a");

    protected override System.Drawing.Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_PlaneToPlaneTranform.png");

    public override GH_Exposure Exposure => GH_Exposure.tertiary;

    protected override void RegisterInputParams(GH_InputParamManager pManager)
    {
        pManager.AddParameter(new Param_Plane(),
            ArchiToolkitResources.Get(ResourceKey + ".original.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".original.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".original.Description"),
            GH_ParamAccess.item);
        // The start and end points have no persistent data, so the component stays unsolved until
        // both are supplied.
        pManager.AddParameter(new Param_Point(),
            ArchiToolkitResources.Get(ResourceKey + ".start.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".start.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".start.Description"),
            GH_ParamAccess.item);
        pManager.AddParameter(new Param_Point(),
            ArchiToolkitResources.Get(ResourceKey + ".end.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".end.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".end.Description"),
            GH_ParamAccess.item);
        // The rotation parameter is built separately so that its default can be stored before it
        // is registered.
        var rorateParam = new Param_Number();
        // The default is 0, so an unconnected rotation input supplies zero instead of blocking the
        // solve; the unit of the angle is decided inside the utility.
        rorateParam.SetPersistentData(0);
        pManager.AddParameter(rorateParam,
            ArchiToolkitResources.Get(ResourceKey + ".rorate.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".rorate.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".rorate.Description"),
            GH_ParamAccess.item);
    }

    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        pManager.AddParameter(new Param_Transform(),
            ArchiToolkitResources.Get(ResourceKey + ".result.Name"),
            ArchiToolkitResources.Get(ResourceKey + ".result.Nickname"),
            ArchiToolkitResources.Get(ResourceKey + ".result.Description"),
            GH_ParamAccess.item);
    }

    /// <summary>
    /// Indices 0 to 3 match the registration order: plane, start point, end point, rotation.
    /// </summary>
    protected override void SolveInstance(IGH_DataAccess DA)
    {
        Plane plane = DA.GetDataItem<Plane>(0);
        Point3d start = DA.GetDataItem<Point3d>(1);
        Point3d end = DA.GetDataItem<Point3d>(2);
        double rorate = DA.GetDataItem<double>(3);
        Transform result = Comp_General_07_Utility.PlaneToPlaneTranform(plane, start, end, rorate);
        // The Transform is written as a single item to output 0.
        DA.SetDataItem(0, result);
    }
}
