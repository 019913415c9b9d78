/*
 * Joints and frame, cable, tendon, link and area objects are read from a SAP2000 or ETABS model
 * into the library's types, either all of them or only those selected in the program. Of builds a
 * Reader whose delegates wrap one program's API calls, so the reading logic in Reader serves both
 * programs. A delegate calls the API only when invoked, so every public method reads the model
 * afresh. Line objects become a straight TCurve between their two end joints, each area becomes a
 * single mesh face through its corner joints, and joints become a label-to-point dictionary.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using TigerKinLib.Geometry;
using TigerKinLib.mGrasshopper;
using TigerKinLib.RhinoFunc.mExtension;
using TigerKinLib.TgkEntity.Element.Cable;
using TigerKinLib.TgkEntity.Element.Frame;

namespace TigerKinLib.TgkEntity.Element.Cable
{
    /// <summary>An element along a line between two joints, known by its label.</summary>
    public abstract class tgkLineObjectBase
    {
        /// <summary>
        /// Set by the readers to the object's name from GetNameList.
        /// </summary>
        public string Label { get; set; }
        /// <summary>
        /// Set by the readers to a straight curve from the first end joint the API reports to the
        /// second.
        /// </summary>
        public TCurve CenterLine { get; set; }
    }

    public class tgkCableObject : tgkLineObjectBase { }

    public class tgkTendonObject : tgkLineObjectBase { }
}

namespace TigerKinLib.TgkEntity.Element.Frame
{
    public class tgkLinkObject : TigerKinLib.TgkEntity.Element.Cable.tgkLineObjectBase { }
}

namespace TigerKinLib.RhinoFunc.mExtension
{
    internal static class TPoint3dDistance
    {
        /// <summary>
        /// Euclidean distance between the two points; for example, (0,0,0) to (3,4,0) gives 5.
        /// GetPointLabel compares this distance against its tolerance.
        /// </summary>
        internal static double DistanceTo(this TPoint3d a, TPoint3d b) =>
            Math.Sqrt((a.X - b.X) * (a.X - b.X) + (a.Y - b.Y) * (a.Y - b.Y) + (a.Z - b.Z) * (a.Z - b.Z));
    }
}

namespace TigerKinLib.CSI.Extension
{
    /// <summary>
    /// The objects of a SAP2000 or ETABS model as the library's own: joints, and frames, cables,
    /// tendons, links and areas with their joints' coordinates; all of them, or only those selected
    /// in the program (SelectObj.GetSelected, whose object types are 1 point, 2 frame, 3 cable,
    /// 4 tendon, 5 area, 6 solid, 7 link).
    /// </summary>
    public static partial class CSIObjects
    {
        /// <summary>
        /// Object type codes as GetSelected reports them. No method here reads selected solids
        /// (code 6).
        /// </summary>
        const int PointType = 1, FrameType = 2, CableType = 3, TendonType = 4, AreaType = 5, LinkType = 7;

        /// <summary>The model through delegates over one program's API.</summary>
        class Reader
        {
            /// <summary>
            /// Name lists, one for each object kind, each returning an empty array where the API
            /// gives none.
            /// </summary>
            public Func<string[]> Points, Frames, Cables, Tendons, Links, Areas;
            public Func<string, TPoint3d> Coord;
            /// <summary>
            /// End joint names of a line object, in the order the API returns them, which sets the
            /// direction of each curve built from them.
            /// </summary>
            public Func<string, (string, string)> FrameEnds, CableEnds, TendonEnds, LinkEnds;
            public Func<string, string[]> AreaPoints;
            /// <summary>
            /// Every selected object as a pair of type code and name, across all kinds.
            /// </summary>
            public Func<List<(int type, string name)>> Selected;

            public Func<string, bool> Keep(bool selected, int type)
            {
                // Without selection, every name passes. With selection, GetSelected is called once
                // for each Keep call and the names of the given type go into a set, so each later
                // name test is a hash lookup rather than another API call.
                if (!selected) return _ => true;
                var names = new HashSet<string>(Selected().Where(s => s.type == type).Select(s => s.name));
                return names.Contains;
            }

            /// <summary>
            /// Serves cables, tendons and links alike. The name list and end reader choose the
            /// kind, the type code drives the selection filter, and T is the class that is built.
            /// </summary>
            public List<T> Lines<T>(Func<string[]> names, Func<string, (string, string)> ends, bool selected, int type) where T : tgkLineObjectBase, new()
            {
                var keep = Keep(selected, type);
                return names().Where(keep).Select(n =>
                {
                    var (p1, p2) = ends(n);
                    return new T { Label = n, CenterLine = new TCurve(Coord(p1), Coord(p2)) };
                }).ToList();
            }

            public Dictionary<string, TPoint3d> GetPoint(bool selected, bool includeFree)
            {
                var keep = Keep(selected, PointType);
                var used = new HashSet<string>();
                // When free joints are left out, the ends of every line object and the corners of
                // every area are collected first. This reads all objects of the model even when
                // selected is true, so a selected joint counts as used if any object joins it,
                // whether or not that object is selected.
                if (!includeFree)
                {
                    foreach (var (names, ends) in new[] { (Frames, FrameEnds), (Cables, CableEnds), (Tendons, TendonEnds), (Links, LinkEnds) })
                        foreach (var n in names()) { var (a, b) = ends(n); used.Add(a); used.Add(b); }
                    foreach (var n in Areas()) used.UnionWith(AreaPoints(n));
                }
                // A joint is kept when it passes the selection filter and, unless includeFree is
                // set, appears in the used set. Coordinates are read only for kept joints. For
                // example, a lone joint that nothing joins is dropped when includeFree is false
                // and kept when it is true.
                return Points().Where(p => keep(p) && (includeFree || used.Contains(p))).ToDictionary(p => p, Coord);
            }

            public List<tgkFrameObject> GetFrames(bool selected)
            {
                var keep = Keep(selected, FrameType);
                return Frames().Where(keep).Select(n =>
                {
                    var (p1, p2) = FrameEnds(n);
                    var line = new TCurve(Coord(p1), Coord(p2));
                    // StartPoint and EndPoint are copied from the curve, so they match the first
                    // and second end joints.
                    return new tgkFrameObject { Label = n, CenterLine = line, StartPoint = line.StartPoint, EndPoint = line.EndPoint };
                }).ToList();
            }

            public List<tgkAreaObject> GetAreas(bool selected)
            {
                var keep = Keep(selected, AreaType);
                // Corner joints go into the mesh in the order AreaObj.GetPoints lists them. An
                // area whose corner list comes back empty yields a mesh with no points.
                return Areas().Where(keep).Select(n => new tgkAreaObject(new TMesh(AreaPoints(n).Select(Coord).ToList())) { Label = n }).ToList();
            }
        }


        /// <summary>
        /// Each lambda captures m, so the Reader holds no model data of its own. Selected pairs the
        /// i-th type code with the i-th name for the n entries GetSelected reports.
        /// </summary>
        static Reader Of(SAP2000v1.cSapModel m) => new Reader
        {
            Points = () => { int n = 0; string[] s = null; m.PointObj.GetNameList(ref n, ref s); return s ?? new string[0]; },
            Frames = () => { int n = 0; string[] s = null; m.FrameObj.GetNameList(ref n, ref s); return s ?? new string[0]; },
            Cables = () => { int n = 0; string[] s = null; m.CableObj.GetNameList(ref n, ref s); return s ?? new string[0]; },
            Tendons = () => { int n = 0; string[] s = null; m.TendonObj.GetNameList(ref n, ref s); return s ?? new string[0]; },
            Links = () => { int n = 0; string[] s = null; m.LinkObj.GetNameList(ref n, ref s); return s ?? new string[0]; },
            Areas = () => { int n = 0; string[] s = null; m.AreaObj.GetNameList(ref n, ref s); return s ?? new string[0]; },
            Coord = p => { double x = 0, y = 0, z = 0; m.PointObj.GetCoordCartesian(p, ref x, ref y, ref z); return new TPoint3d(x, y, z); },
            FrameEnds = f => { string a = null, b = null; m.FrameObj.GetPoints(f, ref a, ref b); return (a, b); },
            CableEnds = f => { string a = null, b = null; m.CableObj.GetPoints(f, ref a, ref b); return (a, b); },
            TendonEnds = f => { string a = null, b = null; m.TendonObj.GetPoints(f, ref a, ref b); return (a, b); },
            LinkEnds = f => { string a = null, b = null; m.LinkObj.GetPoints(f, ref a, ref b); return (a, b); },
            AreaPoints = a => { int n = 0; string[] s = null; m.AreaObj.GetPoints(a, ref n, ref s); return s ?? new string[0]; },
            Selected = () => { int n = 0; int[] t = null; string[] s = null; m.SelectObj.GetSelected(ref n, ref t, ref s); return Enumerable.Range(0, n).Select(i => (t[i], s[i])).ToList(); },
        };

        /// <summary>ETABS has no cable objects.</summary>
        static Reader Of(ETABSv1.cSapModel m) => new Reader
        {
            Points = () => { int n = 0; string[] s = null; m.PointObj.GetNameList(ref n, ref s); return s ?? new string[0]; },
            Frames = () => { int n = 0; string[] s = null; m.FrameObj.GetNameList(ref n, ref s); return s ?? new string[0]; },
            Cables = () => new string[0],
            Tendons = () => { int n = 0; string[] s = null; m.TendonObj.GetNameList(ref n, ref s); return s ?? new string[0]; },
            Links = () => { int n = 0; string[] s = null; m.LinkObj.GetNameList(ref n, ref s); return s ?? new string[0]; },
            Areas = () => { int n = 0; string[] s = null; m.AreaObj.GetNameList(ref n, ref s); return s ?? new string[0]; },
            Coord = p => { double x = 0, y = 0, z = 0; m.PointObj.GetCoordCartesian(p, ref x, ref y, ref z); return new TPoint3d(x, y, z); },
            FrameEnds = f => { string a = null, b = null; m.FrameObj.GetPoints(f, ref a, ref b); return (a, b); },
            CableEnds = f => (null, null),
            TendonEnds = f => { string a = null, b = null; m.TendonObj.GetPoints(f, ref a, ref b); return (a, b); },
            LinkEnds = f => { string a = null, b = null; m.LinkObj.GetPoints(f, ref a, ref b); return (a, b); },
            AreaPoints = a => { int n = 0; string[] s = null; m.AreaObj.GetPoints(a, ref n, ref s); return s ?? new string[0]; },
            Selected = () => { int n = 0; int[] t = null; string[] s = null; m.SelectObj.GetSelected(ref n, ref t, ref s); return Enumerable.Range(0, n).Select(i => (t[i], s[i])).ToList(); },
        };

        /// <summary>The joints by label (all, or the selected ones), and unless includeFree only those
        /// that a frame, cable, tendon, link or area joins.</summary>
        public static Dictionary<string, TPoint3d> GetPoint(this SAP2000v1.cSapModel model, bool selected, bool includeFree) => Of(model).GetPoint(selected, includeFree);
        /// <summary>
        /// ETABS overload with the same rules. Its Reader reports no cables, so cables add no
        /// joints to the used set.
        /// </summary>
        public static Dictionary<string, TPoint3d> GetPoint(this ETABSv1.cSapModel model, bool selected, bool includeFree) => Of(model).GetPoint(selected, includeFree);

        /// <summary>
        /// Frames go through GetFrames rather than Lines because a tgkFrameObject also needs its
        /// start and end points set.
        /// </summary>
        public static List<tgkFrameObject> GetAllFrameObjecs(this SAP2000v1.cSapModel model, bool selected) => Of(model).GetFrames(selected);
        public static List<tgkFrameObject> GetAllFrameObjecs(this ETABSv1.cSapModel model, bool selected) => Of(model).GetFrames(selected);

        /// <summary>
        /// Each call builds a fresh Reader and hands Lines that reader's cable name list, its cable
        /// end reader and the cable type code.
        /// </summary>
        public static List<tgkCableObject> GetAllCableObjects(this SAP2000v1.cSapModel model, bool selected) { var r = Of(model); return r.Lines<tgkCableObject>(r.Cables, r.CableEnds, selected, CableType); }
        /// <summary>
        /// The ETABS Reader's cable list is empty, so this always returns an empty list and its
        /// (null, null) end reader is never invoked.
        /// </summary>
        public static List<tgkCableObject> GetAllCableObjects(this ETABSv1.cSapModel model, bool selected) { var r = Of(model); return r.Lines<tgkCableObject>(r.Cables, r.CableEnds, selected, CableType); }

        public static List<tgkTendonObject> GetAllTendonObjects(this SAP2000v1.cSapModel model, bool selected) { var r = Of(model); return r.Lines<tgkTendonObject>(r.Tendons, r.TendonEnds, selected, TendonType); }
        /// <summary>
        /// Tendons are read the same way for both programs, filtered by the tendon type code.
        /// </summary>
        public static List<tgkTendonObject> GetAllTendonObjects(this ETABSv1.cSapModel model, bool selected) { var r = Of(model); return r.Lines<tgkTendonObject>(r.Tendons, r.TendonEnds, selected, TendonType); }

        public static List<tgkLinkObject> GetAllLinkObjects(this SAP2000v1.cSapModel model, bool selected) { var r = Of(model); return r.Lines<tgkLinkObject>(r.Links, r.LinkEnds, selected, LinkType); }
        /// <summary>
        /// Links use the link type code 7 for the selection filter.
        /// </summary>
        public static List<tgkLinkObject> GetAllLinkObjects(this ETABSv1.cSapModel model, bool selected) { var r = Of(model); return r.Lines<tgkLinkObject>(r.Links, r.LinkEnds, selected, LinkType); }

        /// <summary>Areas with one mesh face through their corner joints.</summary>
        public static List<tgkAreaObject> GetAllAreaObjects(this SAP2000v1.cSapModel model, bool selected) => Of(model).GetAreas(selected);
        /// <summary>
        /// ETABS overload of the same mesh reading, through the ETABS area and point API.
        /// </summary>
        public static List<tgkAreaObject> GetAllAreaObjects(this ETABSv1.cSapModel model, bool selected) => Of(model).GetAreas(selected);
    }
}
