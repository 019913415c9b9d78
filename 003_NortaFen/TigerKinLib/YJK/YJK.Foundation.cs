using System.IO;
using System.Linq;
using APIData;
using DataFuncApplication;
using Rhino.Geometry;
using TigerKinLib.Geometry;
using YJKAPI.YJKDataForDotNet.YJKInfo;

namespace TigerKinLib.Entity.Wrapper.FoundationWrapper
{
    /// <summary>A foundation (JC) model, read from and written into a YJK project's foundation model file.</summary>
    public class tgkFoundationModelAssembly : JcDataFunc
    {
        /// <summary>The foundation model file in a YJK project folder.</summary>
        public const string FileName = "Jccad_0.ydb";

        public static tgkFoundationModelAssembly ReadJCYbd(string path)
        {
            var model = new tgkFoundationModelAssembly();
            model.ReadYdb(path);
            return model;
        }

        /// <summary>
        /// Writes the model as the foundation model file of the project folder (made if missing).
        /// Over the link (isLink), YJK must have that project open; false otherwise.
        /// </summary>
        public bool ToYJK(string yjkProjDirectory, bool isLink)
        {
            if (string.IsNullOrEmpty(yjkProjDirectory)) return false;
            if (isLink && !(YJKRunInfo.IsRunning && Path.GetFullPath(Path.GetDirectoryName(Path.GetFullPath(YJKRunInfo.ProjectFile))) == Path.GetFullPath(yjkProjDirectory).TrimEnd('/', '\\')))
                return false;
            Directory.CreateDirectory(yjkProjDirectory);
            SaveYdb(Path.Combine(yjkProjDirectory, FileName));
            return true;
        }
    }

    public static class JcExtension
    {
        public static Point3d ToRhino(this Mdl_jc_node node) => new Point3d(node.X, node.Y, node.Z);

        public static Curve ToRhino(this Mdl_jc_wall wall) => new LineCurve(new Point3d(wall.X1, wall.Y1, 0), new Point3d(wall.X2, wall.Y2, 0));

        /// <summary>The grid line between its two nodes of the foundation model.</summary>
        public static TCurve ToIxviren(this Mdl_jc_iwag grid, JcDataFunc model)
        {
            var nodes = model.GetJcNodeList();
            var a = nodes.First(n => n.ID == grid.Node1ID);
            var b = nodes.First(n => n.ID == grid.Node2ID);
            return new TCurve(new TPoint3d(a.X, a.Y, a.Z), new TPoint3d(b.X, b.Y, b.Z));
        }
    }
}

namespace TigerKinLib.Entity.Wrapper.FoundationWrapper.Section
{
    /// <summary>A pile cap's (Dias) kind: its name, pile diameter and pile count (mm).</summary>
    public class tgkDiasSection
    {
        public string Name { get; set; }
        public double PileDiameter { get; set; }
        public int PileCount { get; set; }
    }
}

namespace TigerKinLib.Entity.Wrapper.FoundationWrapper.Entity
{
    using TigerKinLib.Entity.Wrapper.FoundationWrapper.Section;

    /// <summary>
    /// A pile cap (Dias) under a foundation node: its kind, offsets from the node (mm), rotation
    /// (degrees), pile length, bottom elevation, and whether that elevation is absolute.
    /// </summary>
    public class tgkDias
    {
        public tgkDias(Mdl_jc_node node, tgkDiasSection section, double ex, double ey, double ang, double pileLength, double botElevation, bool isBGAbs)
        {
            Node = node;
            Section = section;
            Ex = ex;
            Ey = ey;
            Ang = ang;
            PileLength = pileLength;
            BotElevation = botElevation;
            IsBGAbs = isBGAbs;
        }

        public Mdl_jc_node Node { get; set; }
        public tgkDiasSection Section { get; set; }
        public double Ex { get; set; }
        public double Ey { get; set; }
        public double Ang { get; set; }
        public double PileLength { get; set; }
        public double BotElevation { get; set; }
        public bool IsBGAbs { get; set; }

        /// <summary>The cap's centre in plan: the node moved by the offsets.</summary>
        public Point3d Center => Node == null ? Point3d.Unset : new Point3d(Node.X + Ex, Node.Y + Ey, Node.Z);
    }
}
