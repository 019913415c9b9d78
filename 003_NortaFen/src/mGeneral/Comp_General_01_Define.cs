/*
 * Static helpers behind the definition components. They build an ideal plastic steel material,
 * split point fibers, and build a fiber section for a rectangular reinforced concrete column. They
 * also wrap hinge data, turn a section or material into nonlinear form, split fiber sections and
 * build a coloured preview mesh. The methods share no state, and results go back through return
 * values or out parameters.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using TigerKinLib;
using TigerKinLib.TgkEntity.Define.Material;
using TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special;
using TigerKinLib.Geometry.mExtension;
using TigerKinLib.mTriangleNet;
using TigerKinLib.Geometry;
using TigerKinLib.RhinoFunc;
using TigerKinLib.mGrasshopper;
using TigerKinLib.Extension;
 
namespace NortaFen.mGeneral
{
    /// <summary>
    /// 建模工具
    /// </summary>
    public static class Comp_General_01_Define
    {
        internal static double _y = 360;
        internal static double _e = 201000;

        /// <summary>
        /// 建立一个理想塑形材料
        /// </summary>
        /// <param name="y">屈服强度</param>
        /// <param name="e">弹性模量</param>
        public static void GenSteelPlasticMat(double y,double e,out tgkMaterialPlasticSteel mat)
        {
            // The label joins both inputs, so y = 360 and e = 201000 give y360e201000; two
            // materials made from the same inputs get the same label.
            var m = new  tgkMaterialPlasticSteel(y, e)
            {
                Label = $"y{y}e{e}"
            };
            mat = m;
        }

        /// <summary>
        /// 发布点纤维截面组件
        /// </summary>
        /// <param name="pointFiber"></param>
        /// <param name="pos"></param>
        /// <param name="area"></param>
        /// <param name="mat"></param>
        public static void PointFiberExplode(tgkPointFiber pointFiber,
            out Rhino.Geometry.Point3d pos,out double area,out tgkMaterial mat)
        {
            pos =pointFiber.Point.ToRhino();
            area =pointFiber.Area;
            mat =pointFiber.Material;
        }

        /// <summary>
        /// Returns concrete fibers from a mesh of a b by h rectangle centred on the origin,
        /// followed by rebar fibers. mymesh holds the exploded mesh faces in the same order as the
        /// concrete fibers.
        /// </summary>
        public static List<tgkPointFiber> QuickRecFiberSecion(tgkMaterial matofConcrete, tgkMaterial matofRebar,out List<Rhino.Geometry.Mesh> mymesh,
            double b = 400,
            double h = 400,
            double Dcor =25,
            double Dx = 25,
            double Dy = 25,
            int numofX = 3,
            int numofY = 3,
            double mas = 35,
            double meshSiz = 20)
        {
            var  a= new TriangleNet.Geometry.Vertex(-b / 2,-h/2);
            var  b1= new TriangleNet.Geometry.Vertex(-b / 2, h/2);
            var  c= new TriangleNet.Geometry.Vertex(b / 2, h/2);
            var  d= new TriangleNet.Geometry.Vertex(b / 2,-h/2);
            var ply = TriangleExtension.PolygonByVertex(new List<TriangleNet.Geometry.Vertex>()
                { a ,b1 , c , d });

            var m = TriangleExtension.MeshPolygon(ply, meshSiz).ConvertToRhinoMesh()
            ;
            var secmesh = RhinoFunc.MeshExplode(m);
            var fiberlist = new List<tgkPointFiber>();
            foreach (var item in secmesh)
            {
                // Each exploded face becomes one concrete fiber at its centroid with that face's
                // area, so the concrete fiber areas add up to the meshed rectangle.
                var pointsec = new tgkPointFiber(Rhino.Geometry.AreaMassProperties.Compute(item).Centroid
                    .ToTigerkin(), Rhino.Geometry.AreaMassProperties.Compute(item).Area,matofConcrete);
                fiberlist.Add(pointsec);
            }
            //配筋
            var rebar1 = new tgkPointFiber(new TPoint3d(-b / 2 + mas, -h / 2 + mas, 0), 3.14*Dcor*Dcor/4,matofRebar);
            // Corner bars use diameter Dcor and sit mas in from each edge; with b = h = 400 and
            // mas = 35 they are at (±165, ±165), each with area 3.14 × 25 × 25 / 4 = 490.625.
            var rebar2 = new tgkPointFiber(new TPoint3d(-b / 2 + mas, h/2 - mas, 0), 3.14*Dcor*Dcor/4,matofRebar);
            var rebar3 = new tgkPointFiber(new TPoint3d(b / 2 - mas, h / 2 - mas, 0), 3.14*Dcor*Dcor/4,matofRebar);
            var rebar4 = new tgkPointFiber(new TPoint3d(b / 2 - mas, -h / 2 + mas, 0), 3.14*Dcor*Dcor/4,matofRebar);
            fiberlist.Add(rebar1);fiberlist.Add(rebar2);
            fiberlist.Add(rebar3);
            fiberlist.Add(rebar4);
            // numofX bars are spaced evenly between the corner bars on the bottom and top rows.
            // With the defaults, distX = (400 − 70) / 4 = 82.5, which places bars at x = −82.5, 0
            // and 82.5. If numofX = 0, no bars are added.
            var distX = (b - 2 * mas) / (numofX + 1);
            var areaRebarX = 3.14 * Dx * Dx / 4;
            for (int i = 1;i<numofX+1;i++)
            {
                var p1 = new TPoint3d(-b / 2 + mas + i * distX, -h / 2 + mas, 0);
                var p2 = new TPoint3d(-b / 2 + mas + i * distX, h / 2 - mas, 0);
                var rebar1g = new tgkPointFiber(p1,areaRebarX,matofRebar);
                var tebar2g = new tgkPointFiber(p2,areaRebarX,matofRebar);
                fiberlist.Add(rebar1g);
                fiberlist.Add(tebar2g);
            }
            var distY = (h - 2 * mas) / (numofY + 1);
            var areaRebarY = 3.14 * Dy * Dy / 4;

            // The same rule places numofY bars on the left and right sides between the corners, so
            // the defaults give 4 + 2 × 3 + 2 × 3 = 16 rebar fibers in all.
            for (int i = 1; i < numofY + 1; i++)
            {
                var p1 = new TPoint3d(-b / 2 + mas, -h/ 2 + mas + i * distY, 0);
                var p2 = new TPoint3d(b/2-mas, -h / 2 + mas + i * distY, 0);
                var rebar1g = new tgkPointFiber(p1, areaRebarY, matofRebar);
                var tebar2g = new tgkPointFiber(p2, areaRebarY, matofRebar);
                fiberlist.Add(rebar1g);
                fiberlist.Add(tebar2g);
            }
            mymesh = secmesh;
            return fiberlist;
        }

        public static Attribute_Hinges HingeAttribute(double i,double j,tgkFrameSectionBase secstart,tgkFrameSectionBase secend)
        {
            var hingeAttribue = new Attribute_Hinges(i, j, secstart, secend);
            return hingeAttribue;
        }

        public static void SectionToFiber(tgkFrameSectionBase section, tgkMaterial MainMat, tgkMaterial subMat,out List<tgkFrameSection_Fiber> fibersection,
            double size = 20)
        {
            section.NLMaterial = MainMat;
            section.NLMaterial2 = subMat;
            var fiber = section.ToFibersection(size).ToList();
            // After conversion, the first and last fiber sections are set to MainMat whatever
            // material they came back with; First and Last throw if the conversion returns no
            // sections.
            fiber.First().Material = MainMat;
            fiber.Last().Material = MainMat;
            fibersection = fiber;
        }

        public static tgkMaterial MaterialToNonlinear(tgkMaterial mat)
        {
            // Steel and Rebar both map to GetSteel01, and Concrete maps to GetConcrete01; any
            // other material type returns null, which callers must handle.
            switch (mat.MatType)
            {
                case SAP2000v1.eMatType.Steel:
                    return mat.GetSteel01();
                case SAP2000v1.eMatType.Concrete:
                    return mat.GetConcrete01();
               
                case SAP2000v1.eMatType.Rebar:
                    return mat.GetSteel01();
                default: return null;
            }
        }

        public static void FiberSectionDeconstruction(tgkFrameSection_Fiber fibersection,out string name,out List<tgkPointFiber> pointfiber,out double gj)
        {
            // A null section gives a null name, a null fiber list and a GJ of 0 instead of
            // throwing.
            pointfiber = fibersection?.PointFibers;
            name =fibersection?.Label;
            gj = fibersection?.GJ??0;
        }

        public static void PreviewFiberSection(tgkFrameSection_Fiber section, out Rhino.Geometry.Mesh mesh)
        {
            List<Rhino.Geometry.Mesh> meshlist = new List<Rhino.Geometry.Mesh>();

            // Each distinct material gets one colour, and the colour index follows the order in
            // which materials first appear among the fibers.
            var mats = section.PointFibers.Select(x => x.Material).Distinct().ToList();
            var colors = TigerKinLib.Extension.ColorExtension.GetColors(mats.Count);
            for (int i = 0; i < section.PointFibers.Count; i++)
            {
                var pos = section.PointFibers[i].Point.ToRhino();
                var area = section.PointFibers[i].Area;
                // The radius makes the disc's area equal the fiber area: an area of 490.625 gives
                // r ≈ 12.5.
                var r = Math.Sqrt(area/Math.PI);

                var plane = new Rhino.Geometry.Plane(pos, Rhino.Geometry.Vector3d.ZAxis);
                var circle = RhinoFunc.CreateCircleSurface(plane, r);

                // Only the first mesh made from the circle surface is kept, and every vertex gets
                // the same colour, so each disc shows a single flat colour.
                var circle_mesh = Rhino.Geometry.Mesh.CreateFromBrep(circle, new Rhino.Geometry.MeshingParameters()).First();
                var matVal = section.PointFibers[i].Material;
                var matidx = mats.IndexOf(matVal);
                var color = colors[matidx];
                for (int j = 0; j < circle_mesh.Vertices.Count; j++)
                {
                    circle_mesh.VertexColors.Add(color);
                }
                meshlist.Add(circle_mesh);
            }
            var fianlmesh = new Rhino.Geometry.Mesh();
            // The discs are merged into one mesh only when the list passes IsValid; otherwise an
            // empty mesh is returned.
            if (meshlist.IsValid())
            {
                foreach (var item in meshlist)
                {
                    fianlmesh.Append(item);
                }
            }
            mesh = fianlmesh;
        }
    }
}
