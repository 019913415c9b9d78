using System.Linq;
using APIData;
using DataFuncApplication;
using TigerKinLib.Geometry;
using TigerKinLib.mGrasshopper.Interface;

namespace TigerKinLib.mGrasshopper.Interface
{
    /// <summary>An object that writes itself into a YJK model.</summary>
    public interface ItgkYJKObject
    {
        bool ToYJK(DataFunc dataFunc);
    }
}

namespace TigerKinLib.Geometry
{
    /// <summary>A plan point.</summary>
    public partial class TPoint2d
    {
        public TPoint2d(double x, double y)
        {
            X = x;
            Y = y;
        }

        public double X { get; set; }
        public double Y { get; set; }

        public override string ToString() => $"{X},{Y}";
    }
}

namespace TigerKinLib.YJK.Entity
{
    /// <summary>An infill wall's section: bulk density (kN/m3) and thickness (mm).</summary>
    public class tgkFillWallSection
    {
        public tgkFillWallSection(int bulkdensity, int thick)
        {
            BulkDensity = bulkdensity;
            Thick = thick;
        }

        public int BulkDensity { get; set; }
        public int Thick { get; set; }
    }

    /// <summary>
    /// An infill wall on a standard floor from a start to an end plan point, with its offsets
    /// (eccentricity, bottom and the two top ends, mm), which the YJK wall record does not carry.
    /// </summary>
    public class tgkFillWallObject : ItgkYJKObject
    {
        public tgkFillWallObject(tgkFillWallSection section, TPoint2d start, TPoint2d end, int stdFlrID, double ecc, double bottomOffset, double topOffset1, double topOffset2)
        {
            Section = section;
            Start = start;
            End = end;
            StdFlrID = stdFlrID;
            Ecc = ecc;
            BottomOffset = bottomOffset;
            TopOffset1 = topOffset1;
            TopOffset2 = topOffset2;
        }

        public tgkFillWallSection Section { get; set; }
        public TPoint2d Start { get; set; }
        public TPoint2d End { get; set; }
        public int StdFlrID { get; set; }
        public double Ecc { get; set; }
        public double BottomOffset { get; set; }
        public double TopOffset1 { get; set; }
        public double TopOffset2 { get; set; }

        /// <summary>
        /// Adds the wall on a grid between two joints of its standard floor (a joint of the model
        /// within 1 mm is taken, otherwise a new one), with an infill wall section (kind 1) of its
        /// thickness and density (an equal one of the model is taken).
        /// </summary>
        public bool ToYJK(DataFunc dataFunc)
        {
            if (dataFunc == null || Section == null || Start == null || End == null) return false;
            var model = dataFunc.GetDbModelData();
            Mdl_Joint Joint(TPoint2d p) =>
                model.m_Joint.FirstOrDefault(j => j.StdFlrID == StdFlrID && System.Math.Abs(j.X - p.X) <= 1 && System.Math.Abs(j.Y - p.Y) <= 1)
                ?? dataFunc.Add(new Mdl_Joint { StdFlrID = StdFlrID, X = p.X, Y = p.Y });
            var grid = dataFunc.Add(new Mdl_Grid { StdFlrID = StdFlrID, Jt1ID = Joint(Start).ID, Jt2ID = Joint(End).ID });
            var sect = model.m_WallSect.FirstOrDefault(s => s.Kind == 1 && s.Thick == Section.Thick && s.Density == Section.BulkDensity)
                ?? dataFunc.Add(new Mdl_WallSect { Kind = 1, Thick = Section.Thick, Density = Section.BulkDensity });
            dataFunc.Add(new Mdl_WallSeg { StdFlrID = StdFlrID, GridID = grid.ID, SectID = sect.ID });
            return true;
        }
    }
}

namespace TigerKinLib.Entity.YJKPost
{
    /// <summary>A member of the model that YJK has open, on a natural floor, from start to end (mm).</summary>
    public abstract class yMember
    {
        public int ID { get; set; }
        public int FloorID { get; set; }
        public TPoint3d Start { get; set; }
        public TPoint3d End { get; set; }
    }

    public class yBeam : yMember { }
    public class yColumn : yMember { }
    public class yBrace : yMember { }
    /// <summary>A wall: Start and End are its bottom ends; Height is its height.</summary>
    public class yWallCol : yMember { public double Height { get; set; } }
}

namespace TigerKinLib.mGrasshopper
{
    /// <summary>What a skin load stands for.</summary>
    public enum eSkinLoadKind { Dead = 0, Live = 1, WindXPlus = 2, WindXMinus = 3, WindYPlus = 4, WindYMinus = 5 }
    /// <summary>Whether the value is a load or a wind shape factor.</summary>
    public enum eSkinLoadStyle { Load = 0, ShapeFactor = 1 }
    /// <summary>Whether the load acts on the projected area or normal to the surface.</summary>
    public enum eSkinLoadDir { Project = 0, Normal = 1 }

    /// <summary>A uniform load over a whole surface (a skin load).</summary>
    public class tgkAreaUniformLoad
    {
        public tgkAreaUniformLoad(double value, eSkinLoadStyle style, eSkinLoadKind kind, eSkinLoadDir dir)
        {
            Value = value;
            Style = style;
            Kind = kind;
            Dir = dir;
        }

        public double Value { get; set; }
        public eSkinLoadStyle Style { get; set; }
        public eSkinLoadKind Kind { get; set; }
        public eSkinLoadDir Dir { get; set; }
    }
}
