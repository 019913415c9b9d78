using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using Rhino.Geometry;
using TigerKinLib.Geometry;
using TigerKinLib.Geometry.mExtension;
using TigerKinLib.mGrasshopper.Interface;
using TigerKinLib.StructureEntities;

namespace TigerKinLib.StructureEntities
{
    /// <summary>What every frame element shares: the kinds it can be given.</summary>
    public abstract class tgkFrameObject_Base
    {
        /// <summary>How end releases are given: Brief by a pin at each end, Detail per degree of
        /// freedom with springs.</summary>
        public enum FrameSpringType { Brief, Detail }

        /// <summary>The element type a frame becomes in MIDAS.</summary>
        public enum mMidasType { BEAM, TRUSS }

        /// <summary>The OpenSees element a frame becomes.</summary>
        public enum OSBeamType { elasticBeamColumn, nonlinearBeamColumn, beamWithHinges }
    }
}

namespace TigerKinLib.mGrasshopper.Interface
{
    /// <summary>Something attached to an element (a load or an attribute).</summary>
    public interface ItgkElemAttribute { }
}

namespace TigerKinLib.mGrasshopper
{
    /// <summary>
    /// A straight frame element (beam, column, brace) from a start to an end point, with a section.
    /// Local axes: x runs from start to end; for a member that is not vertical, y is horizontal
    /// (world Z × x) and z = x × y points up; for a vertical member z is world X and y = z × x.
    /// Rotate (degrees) turns y and z about x. The section's own x (width b) lies along local y
    /// and its y (depth h) along local z.
    /// </summary>
    public partial class tgkFrameObject : tgkFrameObject_Base
    {
        public tgkFrameObject() { }

        public tgkFrameObject(TCurve centerLine, tgkFrameSectionBase section)
        {
            CenterLine = centerLine;
            StartPoint = centerLine.StartPoint;
            EndPoint = centerLine.EndPoint;
            Section = section;
        }

        public string Label { get; set; }
        /// <summary>The element's number in its model.</summary>
        public int Tag { get; set; }
        public TCurve CenterLine { get; set; }
        public TPoint3d StartPoint { get; set; }
        public TPoint3d EndPoint { get; set; }
        public tgkFrameSectionBase Section { get; set; }
        /// <summary>Rotation of the local axes about the member, in degrees.</summary>
        public double Rotate { get; set; }
        public List<ItgkElemAttribute> Loads { get; set; } = new List<ItgkElemAttribute>();
        public List<ItgkElemAttribute> ElemAttributes { get; set; } = new List<ItgkElemAttribute>();

        public FrameSpringType RealeseType { get; set; }
        public bool StartPin { get; set; }
        public bool EndPin { get; set; }
        /// <summary>Released degrees of freedom at each end (U1, U2, U3, R1, R2, R3, local) and the
        /// spring stiffness left in each released one (0: fully released).</summary>
        public bool[] StartRelease { get; } = new bool[6];
        public bool[] EndRelease { get; } = new bool[6];
        public double[] StartSpring { get; } = new double[6];
        public double[] EndSpring { get; } = new double[6];

        public OSBeamType FrameAnalyzeTpye { get; set; }
        public mMidasType MidasType { get; set; }
        /// <summary>Plastic hinge lengths at the ends, as ratios of the member length.</summary>
        public double NormalLenthofPlasticHingeI { get; set; }
        public double NormalLenthofPlasticHingeJ { get; set; }
        public tgkFrameSectionBase NonlinearSection1 { get; set; }
        public tgkFrameSectionBase NonlinearSection2 { get; set; }

        public Line line => new Line(StartPoint.ToRhino(), EndPoint.ToRhino());

        /// <summary>The local y axis of each straight piece (one: the member is straight).</summary>
        public List<Vector3d> localVys => new List<Vector3d> { LocalPlane(StartPoint.ToRhino()).XAxis };
        /// <summary>The local z axis of each straight piece.</summary>
        public List<Vector3d> localVzs => new List<Vector3d> { LocalPlane(StartPoint.ToRhino()).YAxis };

        /// <summary>The faces of the member's sides: the section outline run along the centre line
        /// (null for a frame whose section has no outline).</summary>
        public Mesh SectionMesh => Section?.GetOutLine() is Polyline outline ? GenAreaObejctAsMesh(CenterLine.ToRhino(), outline) : null;

        /// <summary>The section plane at a point of the member: its X axis is local y, its Y axis local z.</summary>
        public Plane LocalPlane(Point3d origin)
        {
            var x = EndPoint.ToRhino() - StartPoint.ToRhino();
            x.Unitize();
            Vector3d y, z;
            if (Vector3d.CrossProduct(Vector3d.ZAxis, x).Length < 1e-9)
            {
                z = Vector3d.XAxis;
                y = Vector3d.CrossProduct(z, x);
            }
            else
            {
                y = Vector3d.CrossProduct(Vector3d.ZAxis, x);
                y.Unitize();
                z = Vector3d.CrossProduct(x, y);
            }
            var plane = new Plane(origin, y, z);
            plane.Rotate(Rotate * Math.PI / 180, x);
            return plane;
        }

        /// <summary>
        /// Sets the releases of one end (0 start, 1 end) from its release text: six entries for U1,
        /// U2, U3, R1, R2, R3 separated by commas, each 1 (released) or 0 (fixed), a released one
        /// optionally followed by ":" and the stiffness of the spring left in it, e.g.
        /// "0,0,0,0,1:500,1". Missing entries are fixed.
        /// </summary>
        public void GetSpringFromShapeVal(int endIndex, string shapeVal)
        {
            var release = endIndex == 0 ? StartRelease : EndRelease;
            var spring = endIndex == 0 ? StartSpring : EndSpring;
            var items = (shapeVal ?? "").Split(',');
            for (int i = 0; i < 6; i++)
            {
                var parts = i < items.Length ? items[i].Split(':') : new[] { "0" };
                release[i] = parts[0].Trim() == "1";
                spring[i] = release[i] && parts.Length > 1 ? double.Parse(parts[1], CultureInfo.InvariantCulture) : 0;
            }
        }

        /// <summary>
        /// The member as a closed mesh: the start profile placed at the start of the centre line,
        /// the end profile at its end (in the section planes), joined by side faces and capped.
        /// Profiles are read as polylines (a curved profile is sampled at 32 points).
        /// </summary>
        public Mesh ExtrudeToMesh(Curve centerline, Curve[] profiles)
        {
            var start = Place(Outline(profiles[0]), LocalPlane(centerline.PointAtStart));
            var end = Place(Outline(profiles[profiles.Length - 1]), LocalPlane(centerline.PointAtEnd));
            var mesh = Sides(start, end);
            foreach (var cap in new[] { start, end })
            {
                int c = mesh.Vertices.Add(new Point3d(cap.Average(p => p.X), cap.Average(p => p.Y), cap.Average(p => p.Z)));
                int first = mesh.Vertices.Count;
                foreach (var p in cap) mesh.Vertices.Add(p);
                for (int i = 0; i < cap.Count; i++) mesh.Faces.AddFace(c, first + i, first + (i + 1) % cap.Count);
            }
            return mesh;
        }

        /// <summary>The member's sides as one mesh: a quad for each edge of the section outline, run
        /// from the start to the end of the centre line.</summary>
        public Mesh GenAreaObejctAsMesh(Curve centerline, Polyline outline)
        {
            var section = Open(outline);
            return Sides(Place(section, LocalPlane(centerline.PointAtStart)), Place(section, LocalPlane(centerline.PointAtEnd)));
        }

        /// <summary>The member's sides as surfaces: one ruled Brep for each edge of the section outline.</summary>
        public List<Brep> GenAreaObejctAsBrep(Curve centerline, Polyline outline)
        {
            var section = Open(outline);
            var a = Place(section, LocalPlane(centerline.PointAtStart));
            var b = Place(section, LocalPlane(centerline.PointAtEnd));
            var breps = new List<Brep>();
            for (int i = 0; i < a.Count; i++)
            {
                int j = (i + 1) % a.Count;
                breps.Add(Brep.CreateFromSurface(NurbsSurface.CreateRuledSurface(new LineCurve(a[i], a[j]), new LineCurve(b[i], b[j]))));
            }
            return breps;
        }

        static List<Point3d> Outline(Curve profile)
        {
            if (profile.TryGetPolyline(out Polyline polyline)) return Open(polyline);
            return Enumerable.Range(0, 32).Select(i => profile.PointAt(profile.Domain.ParameterAt(i / 32.0))).ToList();
        }

        /// <summary>The corners of an outline, without the closing point.</summary>
        static List<Point3d> Open(Polyline outline)
        {
            var points = outline.ToList();
            if (points.Count > 1 && points[0].DistanceTo(points[points.Count - 1]) < 1e-9) points.RemoveAt(points.Count - 1);
            return points;
        }

        static List<Point3d> Place(List<Point3d> section, Plane plane)
        {
            var xform = Transform.PlaneToPlane(Plane.WorldXY, plane);
            return section.Select(p => { p.Transform(xform); return p; }).ToList();
        }

        static Mesh Sides(List<Point3d> a, List<Point3d> b)
        {
            var mesh = new Mesh();
            foreach (var p in a) mesh.Vertices.Add(p);
            foreach (var p in b) mesh.Vertices.Add(p);
            int n = a.Count;
            for (int i = 0; i < n; i++) mesh.Faces.AddFace(i, (i + 1) % n, n + (i + 1) % n, n + i);
            return mesh;
        }
    }

    /// <summary>A frame element of a YJK model: a frame on a standard floor.</summary>
    public class tgkYJKFrame : tgkFrameObject
    {
        public TigerKinLib.CSIGHComp.Wrapper.ObjectModel.YJK.tgkStdFlr StdFlr { get; set; }
    }

    /// <summary>An area element (slab, wall, shell) of a model: its mesh and number.</summary>
    public class tgkAreaObject
    {
        public tgkAreaObject(TMesh mesh) => TMesh = mesh;

        public string Label { get; set; }
        public int Tag { get; set; }
        public TMesh TMesh { get; set; }
    }

    public abstract partial class tgkFrameSectionBase
    {
        /// <summary>The section's outline in its own plane (centred on the origin), closed; null
        /// for a section with no outline of its own.</summary>
        public virtual Polyline GetOutLine() => null;

        /// <summary>The outline as a curve, to be placed at a frame end.</summary>
        public Curve GetProfile() => GetOutLine() is Polyline outline ? new PolylineCurve(outline) : null;
    }

    public partial class tgkFrameSection_Rectangle
    {
        public override Polyline GetOutLine() => new Polyline(new[]
        {
            new Point3d(-B / 2, -H / 2, 0), new Point3d(B / 2, -H / 2, 0), new Point3d(B / 2, H / 2, 0),
            new Point3d(-B / 2, H / 2, 0), new Point3d(-B / 2, -H / 2, 0),
        });
    }
}

namespace TigerKinLib.Entity.Wrapper.Definitions.Section.Frame.Special
{
    using TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special;
    using TigerKinLib.mGrasshopper;

    /// <summary>A tapered section: one section at the start of a frame, another at its end.</summary>
    public class tgkFrameSection_NonPrismatic : tgkFrameSectionBase
    {
        public tgkFrameSection_NonPrismatic(string name, tgkFrameSectionBase secStart, tgkFrameSectionBase secEnd)
        {
            Label = name;
            SecStart = secStart;
            SecEnd = secEnd;
            Material = secStart.Material;
        }

        public tgkFrameSectionBase SecStart { get; }
        public tgkFrameSectionBase SecEnd { get; }

        /// <summary>The start section's fibre sections, then the end section's.</summary>
        public override IEnumerable<tgkFrameSection_Fiber> ToFibersection(double size) =>
            SecStart.ToFibersection(size).Concat(SecEnd.ToFibersection(size));

        public override Polyline GetOutLine() => SecStart.GetOutLine();
    }
}

namespace TigerKinLib.CSIGHComp.Wrapper.ObjectModel.YJK
{
    /// <summary>A YJK standard floor, to which frames are assigned.</summary>
    public class tgkStdFlr { }
}

namespace TigerKinLib.TgkEntity.Define.Support
{
    /// <summary>A point support: its point, number, and which of U1, U2, U3, R1, R2, R3 it restrains.</summary>
    public class tgkPointRestraint
    {
        public tgkPointRestraint(TPoint3d point, bool[] flag)
        {
            Point = point;
            this.flag = flag;
        }

        public TPoint3d Point { get; set; }
        public int Tag { get; set; }
        public bool[] flag { get; set; }
    }
}

namespace TigerKinLib.RhinoFunc
{
    public static partial class RhinoConvert
    {
        /// <summary>A curve as the library's straight curve from its start to its end.</summary>
        public static TCurve ToTigerkin(this Curve curve) => new TCurve(curve.PointAtStart.ToTigerkin(), curve.PointAtEnd.ToTigerkin());
    }
}
