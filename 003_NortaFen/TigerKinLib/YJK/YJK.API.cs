using System.Collections.Generic;
using System.Linq;
using APIData;
using DataFuncApplication;
using TigerKinLib.Entity.YJKPost;
using TigerKinLib.Geometry;
using YJKAPI.YJKDataForDotNet;

namespace TigerKinLib.StructureSoftWare.YJK
{
    /// <summary>The geometry of a YJK model, floor by floor (mm).</summary>
    public static class tgkYJKAPIExtension
    {
        /// <summary>The natural floors, lowest first, each with its bottom and top elevation.</summary>
        static IEnumerable<(Mdl_Floor floor, double bottom, double top)> Floors(Hi_DbModelData db) =>
            db.m_Floor.OrderBy(f => f.LevelB).Select(f => (f, (double)f.LevelB, (double)f.LevelB + f.Height));

        static TPoint3d At(Hi_DbModelData db, int jointID, double z)
        {
            var j = db.m_Joint.First(x => x.ID == jointID);
            return new TPoint3d(j.X, j.Y, z);
        }

        /// <summary>
        /// Beams (at the floor's top), columns and braces (bottom to top), walls (one quad each, up
        /// from the floor's bottom) and slabs (at the floor's top, null for a slab of fewer than three
        /// corners), for each natural floor from its standard floor.
        /// </summary>
        public static (List<TCurve>, List<TCurve>, List<TCurve>, List<TMesh>, List<TMesh>) GetModelGeo(Hi_DbModelData db)
        {
            var beams = new List<TCurve>();
            var columns = new List<TCurve>();
            var braces = new List<TCurve>();
            var walls = new List<TMesh>();
            var slabs = new List<TMesh>();
            foreach (var (floor, bottom, top) in Floors(db))
            {
                foreach (var beam in db.m_BeamSeg.Where(b => b.StdFlrID == floor.StdFlrID))
                {
                    var grid = db.m_Grid.First(g => g.ID == beam.GridID);
                    beams.Add(new TCurve(At(db, grid.Jt1ID, top), At(db, grid.Jt2ID, top)));
                }
                foreach (var column in db.m_Column.Where(c => c.StdFlrID == floor.StdFlrID))
                    columns.Add(new TCurve(At(db, column.JtID, bottom), At(db, column.JtID, top)));
                foreach (var brace in db.m_Brace.Where(b => b.StdFlrID == floor.StdFlrID))
                    braces.Add(new TCurve(At(db, brace.Jt1ID, bottom), At(db, brace.Jt2ID, top)));
                foreach (var wall in db.m_WallSeg.Where(w => w.StdFlrID == floor.StdFlrID))
                {
                    var grid = db.m_Grid.First(g => g.ID == wall.GridID);
                    walls.Add(new TMesh(new List<TPoint3d> { At(db, grid.Jt1ID, bottom), At(db, grid.Jt2ID, bottom), At(db, grid.Jt2ID, top), At(db, grid.Jt1ID, top) }));
                }
                foreach (var slab in db.m_Slab.Where(s => s.StdFlrID == floor.StdFlrID))
                {
                    double[] xs = Numbers(slab.VertexX), ys = Numbers(slab.VertexY), zs = Numbers(slab.VertexZ);
                    if (xs.Length < 3) { slabs.Add(null); continue; }
                    var corners = xs.Select((x, i) => new TPoint3d(x, ys[i], top + (i < zs.Length ? zs[i] : 0))).ToList();
                    slabs.Add(new TMesh(corners, Enumerable.Range(1, corners.Count - 2).Select(i => new[] { 0, i, i + 1 }).ToList()));
                }
            }
            return (beams, columns, braces, walls, slabs);
        }

        /// <summary>The joints of each natural floor at its top, and their IDs.</summary>
        public static (List<TPoint3d>, List<int>) GetModelJoint(Hi_DbModelData db)
        {
            var points = new List<TPoint3d>();
            var ids = new List<int>();
            foreach (var (floor, _, top) in Floors(db))
                foreach (var joint in db.m_Joint.Where(j => j.StdFlrID == floor.StdFlrID))
                {
                    points.Add(new TPoint3d(joint.X, joint.Y, top));
                    ids.Add(joint.ID);
                }
            return (points, ids);
        }

        internal static double[] Numbers(string text) => (text ?? "").Split(',').Where(s => s.Trim().Length > 0)
            .Select(s => double.Parse(s, System.Globalization.CultureInfo.InvariantCulture)).ToArray();
    }
}

namespace TigerKinLib.YJK.API.Wrap
{
    using TigerKinLib.StructureSoftWare.YJK;

    /// <summary>The link to the running YJK.</summary>
    public static class YJKtgkAPIFunction
    {
        public enum tgkRunningMode { 高速 = 0 }

        /// <summary>The model that YJK has open.</summary>
        public static Hi_DbModelData GetcurrentModel() => YJKApp.GetModel();

        /// <summary>The identity of the model that YJK has open.</summary>
        public static string GetUnionID() => YJKApp.UnionID;

        /// <summary>Puts the records added by a linked DataFunc into the open model.</summary>
        public static bool TransferData(UpdateInfo update) => YJKApp.Receive(update);

        /// <summary>Replaces the open model with the given one.</summary>
        public static bool TransferData(Hi_DbModelData model) => YJKApp.Receive(model);

        public static bool RunAnalyze(tgkRunningMode mode) => YJKApp.Analyze((int)mode);

        /// <summary>
        /// The open model's members: joint IDs and joints (at each floor's top), beams, columns,
        /// braces and walls, and the added joints: the bottom ends of the lowest floor's columns and
        /// braces, which are no floor's joints.
        /// </summary>
        public static (List<int>, List<TPoint3d>, List<yBeam>, List<yColumn>, List<yBrace>, List<yWallCol>, List<TPoint3d>) ParseYJKEntity()
        {
            var db = GetcurrentModel();
            var (points, ids) = tgkYJKAPIExtension.GetModelJoint(db);
            var (beamLines, columnLines, braceLines, wallMeshes, _) = tgkYJKAPIExtension.GetModelGeo(db);
            // GetModelGeo lists each floor's members in table order; the same walk gives their records.
            var floors = db.m_Floor.OrderBy(f => f.LevelB).ToList();
            List<T> Members<T, R>(IEnumerable<R> table, System.Func<R, int> stdFlr, System.Func<R, int> id, List<TCurve> lines) where T : yMember, new()
            {
                var members = floors.SelectMany(f => table.Where(r => stdFlr(r) == f.StdFlrID).Select(r => (f.ID, id(r)))).ToList();
                return members.Select((m, i) => new T { ID = m.Item2, FloorID = m.ID, Start = lines[i].StartPoint, End = lines[i].EndPoint }).ToList();
            }
            var beams = Members<yBeam, Mdl_BeamSeg>(db.m_BeamSeg, r => r.StdFlrID, r => r.ID, beamLines);
            var columns = Members<yColumn, Mdl_Column>(db.m_Column, r => r.StdFlrID, r => r.ID, columnLines);
            var braces = Members<yBrace, Mdl_Brace>(db.m_Brace, r => r.StdFlrID, r => r.ID, braceLines);
            var wallLines = wallMeshes.Select(m => new TCurve(m.Vertices[0], m.Vertices[1])).ToList();
            var walls = Members<yWallCol, Mdl_WallSeg>(db.m_WallSeg, r => r.StdFlrID, r => r.ID, wallLines);
            for (int i = 0; i < walls.Count; i++) walls[i].Height = wallMeshes[i].Vertices[2].Z - wallMeshes[i].Vertices[1].Z;
            var lowest = floors.FirstOrDefault();
            var added = columns.Concat<yMember>(braces).Where(m => lowest != null && m.FloorID == lowest.ID).Select(m => m.Start)
                .Where(p => !points.Any(q => q.X == p.X && q.Y == p.Y && q.Z == p.Z))
                .GroupBy(p => (p.X, p.Y, p.Z)).Select(g => g.First()).ToList();
            return (ids, points, beams, columns, braces, walls, added);
        }
    }
}
