/*
 * Sends a toggle, an object label and a vector to Comp_Model.ModePoint and outputs the label
 * together with the vector that call returns. The label is passed by reference, so the label
 * output shows whatever value the call leaves in it, which need not be the text that came in. The
 * component keeps no state of its own, and Read and Write only forward to the base class, so
 * saving stores nothing beyond the standard component data.
 */
using System;
using System.Drawing;
using ArchiToolkit.Grasshopper;
using GH_IO.Serialization;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Rhino.Geometry;

namespace NortaFen.SAP2000;

public sealed class Component_ModePoint : GH_Component
{
    private const string ResourceKey = "NortaFen.SAP2000.Component_ModePoint";

    public Component_ModePoint()
        : base(Text("Component.Name"), Text("Component.Nickname"), Text("Component.Description"),
            ArchiToolkitResources.Get("Category.ValbeDex"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
    {
    }

    private static string Text(string key) => ArchiToolkitResources.Get(ResourceKey + "." + key);

    /// <summary>
    /// Saved definitions find this component by its GUID, so it must stay the same.
    /// </summary>
    public override Guid ComponentGuid => new Guid("3731a85f-5c74-4faf-bd9e-a9b39dce4984");

    protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.SAP2000.Component_ModePoint.png");

    /// <summary>
    /// Places the component in the fourth toolbar group of its subcategory.
    /// </summary>
    public override GH_Exposure Exposure => GH_Exposure.quarternary;

    /// <summary>
    /// Indices 0 to 2 here must match the reads in SolveInstance: toggle, label, vector.
    /// </summary>
    protected override void RegisterInputParams(GH_InputParamManager pManager)
    {
        pManager.AddParameter(new Param_Boolean(), Text("toggle.Name"), Text("toggle.Nickname"), Text("toggle.Description"), GH_ParamAccess.item);
        pManager.AddParameter(new Param_String(), Text("label.Name"), Text("label.Nickname"), Text("label.Description"), GH_ParamAccess.item);
        pManager.AddParameter(new Param_Vector(), Text("vector.Name"), Text("vector.Nickname"), Text("vector.Description"), GH_ParamAccess.item);
    }

    /// <summary>
    /// Output 0 is the label and output 1 is the result vector; SolveInstance writes them by these
    /// indices.
    /// </summary>
    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        pManager.AddParameter(new Param_String(), Text("label.Name"), Text("label.Nickname"), Text("label.Description"), GH_ParamAccess.item);
        pManager.AddParameter(new Param_Vector(), Text("result.Name"), Text("result.Nickname"), Text("result.Description"), GH_ParamAccess.item);
    }

    protected override void SolveInstance(IGH_DataAccess DA)
    {
        var toggle = (bool)ActiveObjectHelper.GetDataItem<bool>(DA, 0);
        var label = (string)ActiveObjectHelper.GetDataItem<string>(DA, 1);
        var vector = (Vector3d)ActiveObjectHelper.GetDataItem<Vector3d>(DA, 2);
        
        // The call runs before either output is set, so output 0 carries the label as the call
        // left it.
        var result = Comp_Model.ModePoint(this, toggle, ref label, vector);

        ActiveObjectHelper.SetDataItem<string>(DA, 0, label);
        ActiveObjectHelper.SetDataItem<Vector3d>(DA, 1, result);
    }

    public override bool Read(GH_IReader reader)
    {
        return base.Read(reader);
    }

    public override bool Write(GH_IWriter writer)
    {
        return base.Write(writer);
    }
}
