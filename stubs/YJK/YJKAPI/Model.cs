/*
 * Stand-in for YJK's .NET API: the model database (APIData.Hi_DbModelData and its records), the
 * model editor (DataFuncApplication.DataFunc) and the .ydb writer/reader (CsToYjk). Lengths are mm.
 * A floor (Mdl_Floor) stands at LevelB with its Height and takes the members of its standard floor
 * (StdFlrID); joints are plan points of a standard floor, grids join two joints, beams and walls lie
 * on grids, columns stand on joints, braces join two joints.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Rhino.Geometry;

namespace APIData
{
    public class Mdl_Floor { public int ID { get; set; } public int StdFlrID { get; set; } public int LevelB { get; set; } public int Height { get; set; } }
    public class Mdl_Joint { public int ID { get; set; } public int StdFlrID { get; set; } public double X { get; set; } public double Y { get; set; } }
    public class Mdl_Grid { public int ID { get; set; } public int StdFlrID { get; set; } public int Jt1ID { get; set; } public int Jt2ID { get; set; } }
    public class Mdl_BeamSeg { public int ID { get; set; } public int StdFlrID { get; set; } public int GridID { get; set; } }
    public class Mdl_Column { public int ID { get; set; } public int StdFlrID { get; set; } public int JtID { get; set; } }
    public class Mdl_Brace { public int ID { get; set; } public int StdFlrID { get; set; } public int Jt1ID { get; set; } public int Jt2ID { get; set; } }
    /// <summary>A wall on a grid; SectID names its Mdl_WallSect (0 for none).</summary>
    public class Mdl_WallSeg { public int ID { get; set; } public int StdFlrID { get; set; } public int GridID { get; set; } public int SectID { get; set; } }
    /// <summary>A wall section: thickness (mm), and for an infill wall (Kind 1) its bulk density.</summary>
    public class Mdl_WallSect { public int ID { get; set; } public int Kind { get; set; } public int Thick { get; set; } public int Density { get; set; } }
    /// <summary>A slab: its outline's coordinates, each string "v1,v2,...," (comma after each).</summary>
    public class Mdl_Slab { public int ID { get; set; } public int StdFlrID { get; set; } public string VertexX { get; set; } public string VertexY { get; set; } public string VertexZ { get; set; } }
    /// <summary>A load definition: member kind, load type and values ("v1,v2,...").</summary>
    public class Mdl_LoadSect { public int ID { get; set; } public int ElemKind { get; set; } public int LoadType { get; set; } public string Values { get; set; } }
    /// <summary>A defined load on a beam segment.</summary>
    public class Mdl_BeamLoad { public int ID { get; set; } public int LoadSectID { get; set; } public int BeamSegID { get; set; } }
    /// <summary>A defined line load on a slab, from (X1,Y1) to (X2,Y2).</summary>
    public class Mdl_SlabLineLoad { public int ID { get; set; } public int LoadSectID { get; set; } public int SlabID { get; set; } public double X1 { get; set; } public double Y1 { get; set; } public double X2 { get; set; } public double Y2 { get; set; } }

    /// <summary>The model database: one list (table) per record type.</summary>
    public class Hi_DbModelData
    {
        public List<Mdl_Floor> m_Floor { get; set; } = new List<Mdl_Floor>();
        public List<Mdl_Joint> m_Joint { get; set; } = new List<Mdl_Joint>();
        public List<Mdl_Grid> m_Grid { get; set; } = new List<Mdl_Grid>();
        public List<Mdl_BeamSeg> m_BeamSeg { get; set; } = new List<Mdl_BeamSeg>();
        public List<Mdl_Column> m_Column { get; set; } = new List<Mdl_Column>();
        public List<Mdl_Brace> m_Brace { get; set; } = new List<Mdl_Brace>();
        public List<Mdl_WallSeg> m_WallSeg { get; set; } = new List<Mdl_WallSeg>();
        public List<Mdl_WallSect> m_WallSect { get; set; } = new List<Mdl_WallSect>();
        public List<Mdl_Slab> m_Slab { get; set; } = new List<Mdl_Slab>();
        public List<Mdl_LoadSect> m_LoadSect { get; set; } = new List<Mdl_LoadSect>();
        public List<Mdl_BeamLoad> m_BeamLoad { get; set; } = new List<Mdl_BeamLoad>();
        public List<Mdl_SlabLineLoad> m_SlabLineLoad { get; set; } = new List<Mdl_SlabLineLoad>();
    }
}

namespace DataFuncApplication
{
    using APIData;

    /// <summary>What a DataFunc added since it was tied to the open YJK model (InitForLink).</summary>
    public class UpdateInfo
    {
        public string UnionID { get; set; }
        public Hi_DbModelData Added { get; set; }
    }

    /// <summary>
    /// Edits a model: additions wait in a pending set until DbModel_Assign puts them into the model.
    /// A new record takes the next free ID of its table.
    /// </summary>
    public class DataFunc
    {
        Hi_DbModelData model = new Hi_DbModelData();
        Hi_DbModelData pending = new Hi_DbModelData();
        Hi_DbModelData assigned = new Hi_DbModelData();
        string unionID;

        /// <summary>Ties the editor to the model that YJK has open.</summary>
        public void InitForLink(string unionId) => unionID = unionId;

        /// <summary>Starts from a copy of the given model (an empty one for null).</summary>
        public void SetModel(Hi_DbModelData data)
        {
            model = data == null ? new Hi_DbModelData() : Ydb.Copy(data);
            pending = new Hi_DbModelData();
            assigned = new Hi_DbModelData();
        }

        public Hi_DbModelData GetDbModelData() => model;

        public UpdateInfo GetUpdateInfo() => new UpdateInfo { UnionID = unionID, Added = assigned };

        /// <summary>Puts the pending additions into the model.</summary>
        public void DbModel_Assign()
        {
            foreach (var table in typeof(Hi_DbModelData).GetProperties())
            {
                var add = (System.Collections.IList)table.GetValue(pending);
                foreach (var row in add)
                {
                    ((System.Collections.IList)table.GetValue(model)).Add(row);
                    ((System.Collections.IList)table.GetValue(assigned)).Add(row);
                }
                add.Clear();
            }
        }

        static int Next<T>(List<T> done, List<T> waiting, Func<T, int> id) => done.Concat(waiting).Select(id).DefaultIfEmpty(0).Max() + 1;

        /// <summary>Adds a record to the pending set, with the next free ID of its table.</summary>
        public T Add<T>(T record) where T : class
        {
            var table = typeof(Hi_DbModelData).GetProperties().First(f => f.PropertyType == typeof(List<T>));
            var id = typeof(T).GetProperty("ID");
            var done = (List<T>)table.GetValue(model);
            var waiting = (List<T>)table.GetValue(pending);
            id.SetValue(record, Next(done, waiting, r => (int)id.GetValue(r)));
            waiting.Add(record);
            return record;
        }

        public Mdl_LoadSect DefGeneralLoad(Enum elemKind, Enum loadType, List<double> values) =>
            Add(new Mdl_LoadSect { ElemKind = Convert.ToInt32(elemKind), LoadType = Convert.ToInt32(loadType), Values = string.Join(",", (values ?? new List<double>()).Select(v => v.ToString(System.Globalization.CultureInfo.InvariantCulture))) });

        /// <summary>A beam load (member kind 12, beam).</summary>
        public Mdl_LoadSect DefBeamLoad(Enum loadType, List<double> values) =>
            Add(new Mdl_LoadSect { ElemKind = 12, LoadType = Convert.ToInt32(loadType), Values = string.Join(",", (values ?? new List<double>()).Select(v => v.ToString(System.Globalization.CultureInfo.InvariantCulture))) });

        /// <summary>A line load on a slab (member kind 65, slab; load type 71, line load on a slab): value and width.</summary>
        public Mdl_LoadSect DefSlabLineLoad(double value, double loadwidth) =>
            Add(new Mdl_LoadSect { ElemKind = 65, LoadType = 71, Values = string.Join(",", new[] { value, loadwidth }.Select(v => v.ToString(System.Globalization.CultureInfo.InvariantCulture))) });

        bool Defined(Mdl_LoadSect load) => load != null && model.m_LoadSect.Concat(pending.m_LoadSect).Any(l => l.ID == load.ID);

        /// <summary>Puts the load on each of the beams that the model holds; false for a load this model does not define.</summary>
        public bool ApplyLoadOnBeam(List<Mdl_BeamSeg> beams, Mdl_LoadSect load)
        {
            if (!Defined(load)) return false;
            foreach (var beam in beams.Where(b => model.m_BeamSeg.Any(m => m.ID == b.ID)))
                Add(new Mdl_BeamLoad { LoadSectID = load.ID, BeamSegID = beam.ID });
            return true;
        }

        /// <summary>
        /// Puts the load on the slab along each straight run of the curves whose ends lie on or inside the
        /// slab's outline (within tolerance); false for a load this model does not define or a slab it lacks.
        /// </summary>
        public bool ApplyLoadOnSlab(Mdl_Slab slab, Mdl_LoadSect load, List<Curve> curves, double tolerance)
        {
            if (!Defined(load) || !model.m_Slab.Any(s => s.ID == slab.ID)) return false;
            double[] xs = Numbers(slab.VertexX), ys = Numbers(slab.VertexY);
            var outline = new Polyline(xs.Select((x, i) => new Point3d(x, ys[i], 0)));
            outline.Add(outline[0]);
            bool Inside(Point3d p)
            {
                p.Z = 0;
                if (outline.ClosestPoint(p).DistanceTo(p) <= tolerance) return true;
                bool inside = false;
                for (int i = 0, j = outline.Count - 2; i < outline.Count - 1; j = i++)
                    if ((outline[i].Y > p.Y) != (outline[j].Y > p.Y) && p.X < (outline[j].X - outline[i].X) * (p.Y - outline[i].Y) / (outline[j].Y - outline[i].Y) + outline[i].X)
                        inside = !inside;
                return inside;
            }
            foreach (var curve in curves.Where(c => c != null))
            {
                Point3d a = curve.PointAtStart, b = curve.PointAtEnd;
                if (Inside(a) && Inside(b))
                    Add(new Mdl_SlabLineLoad { LoadSectID = load.ID, SlabID = slab.ID, X1 = a.X, Y1 = a.Y, X2 = b.X, Y2 = b.Y });
            }
            return true;
        }

        static double[] Numbers(string text) => (text ?? "").Split(',').Where(s => s.Trim().Length > 0)
            .Select(s => double.Parse(s, System.Globalization.CultureInfo.InvariantCulture)).ToArray();
    }
}

namespace CsToYjk
{
    using APIData;

    /// <summary>Writes a model into a .ydb file and reads one back.</summary>
    public class Hi_AddToAndReadYjk
    {
        Hi_DbModelData model;

        public Hi_AddToAndReadYjk() { }
        public Hi_AddToAndReadYjk(Hi_DbModelData data) => model = data;

        public void SetDbmodel(Hi_DbModelData data) => model = data;

        /// <summary>Writes the model as dir/fileName; false when there is no model or the file cannot be written.</summary>
        public bool CreateYDB(string dir, string fileName)
        {
            if (model == null) return false;
            try
            {
                Ydb.Save(model, Path.Combine(dir, fileName));
                return true;
            }
            catch (Exception e) when (e is IOException || e is UnauthorizedAccessException || e is System.Data.SQLite.SQLiteException)
            {
                return false;
            }
        }

        public Hi_DbModelData ReadYdb(string path)
        {
            var data = new Hi_DbModelData();
            Ydb.Load(data, path);
            return data;
        }
    }
}
