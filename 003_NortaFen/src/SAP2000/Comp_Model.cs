/*
 * Model helpers behind the SAP2000 element components: the names of a model's section cuts and
 * generalized displacements, and a frame's insertion point. Each reader returns null unless the
 * model input holds a value and runIt is true. Also the wall-and-link energy-dissipating member
 * (XNBJ) with its preview, and moving a point of the running SAP2000's model.
 */
using System.Collections.Generic;
using ArchiToolkit.Grasshopper;
using Grasshopper.Kernel;
using NortaFen.Comm;
using Rhino.Geometry;
using TigerKinLib.Geometry;
using TigerKinLib.Geometry.mExtension;
using TigerKinLib.mGrasshopper;

namespace NortaFen.SAP2000;

public static class Comp_Model
{
    /// <summary>The names of the model's section cuts.</summary>
    public static List<string> GetNameListOfCuts(Io<object> sapmodel, bool runIt)
    {
        if (!sapmodel.HasGot || !runIt) return null;
        var model = mApplication.CastToSAPModel(sapmodel);
        int number = 0;
        string[] names = null;
        model.SectCut.GetNameList(ref number, ref names);
        return names == null ? new List<string>() : new List<string>(names);
    }

    /// <summary>The names of the model's generalized displacements.</summary>
    public static List<string> GetNameListOfGenealDispl(Io<object> sapmodel, bool runIt)
    {
        if (!sapmodel.HasGot || !runIt) return null;
        var model = mApplication.CastToSAPModel(sapmodel);
        int number = 0;
        string[] names = null;
        model.GDispl.GetNameList(ref number, ref names);
        return names == null ? new List<string>() : new List<string>(names);
    }

    /// <summary>Gives the frame an insertion point, mirror flags and stiffness transform; the frame
    /// that comes in stays as it was, a copy with these values goes out.</summary>
    public static void InsertPoint(ref tgkFrameObject frame, PositionPoint Position, bool Mirror2, bool Mirror3, bool stiffTransform)
    {
        if (frame == null) return;
        frame = frame.ShallowCopy();
        frame.CardinalPoint = Position;
        frame.Mirror2 = Mirror2;
        frame.Mirror3 = Mirror3;
        frame.StiffTransform = stiffTransform;
    }

    /// <summary>The wall-and-link member from its sections, the wall's first bottom corner and plan
    /// direction, and its sizes; its wall mesh and link line go to the component's preview lists.</summary>
    public static tgkWallType_XNBJ GenXNBJ(Component_GenXNBJ comp, tgkLinkSectionBase linksec, tgkAreaSection wallsec, Point3d position,
        Vector3d vector, double wallwidth, double spacingheight, double linkheight, double linkrotate)
    {
        var result = new tgkWallType_XNBJ(linksec, wallsec, new TPoint3d(position.X, position.Y, position.Z),
            new TVector3d(vector.X, vector.Y, vector.Z), wallwidth, spacingheight, linkheight, linkrotate);
        comp.walls.AddRange(new TMesh(result.WallCorners).ToRhino());
        comp.links.Add(new TCurve(result.LinkStart, result.LinkEnd).ToRhino());
        return result;
    }

    /// <summary>Moves the point of that label in the running SAP2000's model by vector
    /// (EditPoint.ChangeCoordinates_1). A point moved onto another one is merged into it, and label
    /// becomes that point's label. Gives the point's coordinates after the move; with the toggle off,
    /// zero, and the model is not touched.</summary>
    public static Vector3d ModePoint(IGH_Component comp, bool toggle, ref string label, Vector3d vector)
    {
        if (!toggle) return Vector3d.Zero;
        var model = TigerKinLib.CSI.SAP2000.General.SapModel;
        if (model == null) { comp.AddRuntimeMessage(GH_RuntimeMessageLevel.Error, "未连接到SAP2000"); return Vector3d.Zero; }
        double x = 0, y = 0, z = 0;
        if (model.PointObj.GetCoordCartesian(label, ref x, ref y, ref z) != 0)
        {
            comp.AddRuntimeMessage(GH_RuntimeMessageLevel.Error, "no point " + label);
            return Vector3d.Zero;
        }
        model.EditPoint.ChangeCoordinates_1(ref label, x + vector.X, y + vector.Y, z + vector.Z);
        model.PointObj.GetCoordCartesian(label, ref x, ref y, ref z);
        return new Vector3d(x, y, z);
    }
}
