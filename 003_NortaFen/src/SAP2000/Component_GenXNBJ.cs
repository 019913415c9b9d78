/*
 * Builds a composite wall-type value from a link section, a wall section, an insertion point, a
 * direction vector and four sizes. It hands all of them, together with the component itself, to
 * Comp_Model.GenXNBJ and puts the result on the single output. The walls and links lists are
 * instance state shared between solving and previewing: BeforeSolveInstance replaces them with
 * empty lists, AfterSolveInstance gives every wall mesh vertex a color, and DrawViewportMeshes and
 * ClippingBox read them. The vertex coloring has to happen after the solve and before drawing,
 * because false-color drawing takes its colors from the mesh vertices.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using ArchiToolkit.Grasshopper;
using GH_IO.Serialization;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Parameters;
using Rhino.Geometry;
using TigerKinLib.Extension;
using TigerKinLib.mGrasshopper;

namespace NortaFen.SAP2000;

public sealed class Component_GenXNBJ : GH_Component
{
    /// <summary>
    /// Prefix for every localized text key; Text joins it with a key such as "wallwidth.Name" to
    /// look up the displayed label.
    /// </summary>
    private const string ResourceKey = "NortaFen.SAP2000.Component_GenXNBJ";

    /// <summary>
    /// Wall meshes drawn in the viewport; this class only resets, colors and draws them and never
    /// adds to them itself.
    /// </summary>
    public List<Mesh> walls;
    public List<Curve> links;
    /// <summary>
    /// Wallcolor outlines the wall meshes and Linkcolor draws the link curves; Write does not save
    /// either one, so a changed color is lost when the file is saved.
    /// </summary>
    public Color Wallcolor { get; set; } = Color.Red;
    public Color Linkcolor { get; set; } = Color.Blue;

    public Component_GenXNBJ()
        : base(Text("Component.Name"), Text("Component.Nickname"), Text("Component.Description"),
            ArchiToolkitResources.Get("Category.ValbeDex"), ArchiToolkitResources.Get("Subcategory.02.单元 Element"))
    {
    }

    private static string Text(string key) => ArchiToolkitResources.Get(ResourceKey + "." + key);

    /// <summary>
    /// Grasshopper finds saved components by this GUID, so changing it breaks existing definitions
    /// that use the component.
    /// </summary>
    public override Guid ComponentGuid => new Guid("1273451c-09ff-7eb8-b0e4-d66b8985b4a6");

    protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.SAP2000.Component_GenXNBJ.png");

    public override GH_Exposure Exposure => GH_Exposure.primary;

    /// <summary>
    /// The registration order fixes indices 0 to 7 that SolveInstance reads; inserting or moving a
    /// parameter means renumbering the reads there.
    /// </summary>
    protected override void RegisterInputParams(GH_InputParamManager pManager)
    {
        pManager.AddParameter(new Param_GenericObject(), Text("linksec.Name"), Text("linksec.Nickname"), Text("linksec.Description"), GH_ParamAccess.item);
        pManager.AddParameter(new Param_GenericObject(), Text("wallsec.Name"), Text("wallsec.Nickname"), Text("wallsec.Description"), GH_ParamAccess.item);
        pManager.AddParameter(new Param_Point(), Text("position.Name"), Text("position.Nickname"), Text("position.Description"), GH_ParamAccess.item);
        pManager.AddParameter(new Param_Vector(), Text("vector.Name"), Text("vector.Nickname"), Text("vector.Description"), GH_ParamAccess.item);

        // Persistent data is the value used when nothing is wired in: width 1500, spacing height
        // 3000, link height 400 and rotation 0.
        var wallwidth = new Param_Number();
        wallwidth.SetPersistentData(new object[] { 1500 });
        pManager.AddParameter(wallwidth, Text("wallwidth.Name"), Text("wallwidth.Nickname"), Text("wallwidth.Description"), GH_ParamAccess.item);

        var spacingheight = new Param_Number();
        spacingheight.SetPersistentData(new object[] { 3000 });
        pManager.AddParameter(spacingheight, Text("spacingheight.Name"), Text("spacingheight.Nickname"), Text("spacingheight.Description"), GH_ParamAccess.item);

        var linkheight = new Param_Number();
        linkheight.SetPersistentData(new object[] { 400 });
        pManager.AddParameter(linkheight, Text("linkheight.Name"), Text("linkheight.Nickname"), Text("linkheight.Description"), GH_ParamAccess.item);

        var linkrotate = new Param_Number();
        linkrotate.SetPersistentData(new object[] { 0 });
        pManager.AddParameter(linkrotate, Text("linkrotate.Name"), Text("linkrotate.Nickname"), Text("linkrotate.Description"), GH_ParamAccess.item);
    }

    protected override void RegisterOutputParams(GH_OutputParamManager pManager)
    {
        pManager.AddParameter(new Param_GenericObject(), Text("result.Name"), Text("result.Nickname"), Text("result.Description"), GH_ParamAccess.item);
    }

    protected override void SolveInstance(IGH_DataAccess DA)
    {
        // Each index must match the registration order above, for example index 4 is the wall
        // width.
        var linksec = (tgkLinkSectionBase)ActiveObjectHelper.GetDataItem<tgkLinkSectionBase>(DA, 0);
        var wallsec = (tgkAreaSection)ActiveObjectHelper.GetDataItem<tgkAreaSection>(DA, 1);
        var position = (Point3d)ActiveObjectHelper.GetDataItem<Point3d>(DA, 2);
        var vector = (Vector3d)ActiveObjectHelper.GetDataItem<Vector3d>(DA, 3);
        var wallwidth = (double)ActiveObjectHelper.GetDataItem<double>(DA, 4);
        var spacingheight = (double)ActiveObjectHelper.GetDataItem<double>(DA, 5);
        var linkheight = (double)ActiveObjectHelper.GetDataItem<double>(DA, 6);
        var linkrotate = (double)ActiveObjectHelper.GetDataItem<double>(DA, 7);

        var result = Comp_Model.GenXNBJ(this, linksec, wallsec, position, vector, wallwidth, spacingheight, linkheight, linkrotate);

        ActiveObjectHelper.SetDataItem<tgkWallType_XNBJ>(DA, 0, result);
    }

    public override bool Read(GH_IReader reader)
    {
        return base.Read(reader);
    }

    public override bool Write(GH_IWriter writer)
    {
        return base.Write(writer);
    }

    protected override void BeforeSolveInstance()
    {
        // Fresh lists on every solution keep previews from piling up across recomputes; this runs
        // once per solution rather than once per iteration, so the lists gather every iteration's
        // data.
        walls = new List<Mesh>();
        links = new List<Curve>();
        base.BeforeSolveInstance();
    }

    protected override void AfterSolveInstance()
    {
        // Runs once after all iterations and adds one orange color per vertex, so a 4-vertex mesh
        // gets 4 entries and DrawMeshFalseColors has a color for every vertex.
        if (walls.IsValid())
            foreach (var msh in walls)
                for (var i = 0; i < msh.Vertices.Count; i++)
                    msh.VertexColors.Add(Color.Orange);

        base.AfterSolveInstance();
    }

    public override void DrawViewportMeshes(IGH_PreviewArgs args)
    {
        if (walls.IsValid())
            foreach (var msh in walls)
            {
                // Faces take their shading from the vertex colors added after solving, then the
                // wires are drawn in Wallcolor on top.
                args.Display.DrawMeshFalseColors(msh);
                args.Display.DrawMeshWires(msh, Wallcolor);
            }

        if (links.IsValid())
            foreach (var crv in links)
                args.Display.DrawCurve(crv, Linkcolor, 2);
    }

    public override BoundingBox ClippingBox
    {
        get
        {
            // Wall mesh boxes are added only when at least one parameter is a visible preview
            // object; GetBoundingBox(true) asks for an accurate box.
            var result = base.ClippingBox;
            foreach (var obj in Params)
                if (obj is IGH_PreviewObject preview && !preview.Hidden)
                    if (walls.IsValid())
                        foreach (var mesh in walls)
                            result.Union(mesh.GetBoundingBox(true));

            return result;
        }
    }

    public override bool IsPreviewCapable => true;
}
