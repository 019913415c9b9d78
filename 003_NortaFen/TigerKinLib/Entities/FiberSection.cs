using System;
using System.Collections.Generic;
using TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special;
using TigerKinLib.Geometry;
using TigerKinLib.TgkEntity.Define.Material;

namespace TigerKinLib.mGrasshopper
{
    /// <summary>A frame section: its name, its material, and the nonlinear materials that its
    /// fibre form takes (main, and a secondary one for sections made of two materials).</summary>
    public abstract partial class tgkFrameSectionBase
    {
        public string Label { get; set; }
        public tgkMaterial Material { get; set; }
        public tgkMaterial NLMaterial { get; set; }
        public tgkMaterial NLMaterial2 { get; set; }

        /// <summary>The section as fibre sections, with fibres no larger than size across.</summary>
        public abstract IEnumerable<tgkFrameSection_Fiber> ToFibersection(double size);
    }

    /// <summary>A solid b × h rectangle, centred on the section's origin (b along x, h along y).</summary>
    public partial class tgkFrameSection_Rectangle : tgkFrameSectionBase
    {
        public tgkFrameSection_Rectangle(string name, double b, double h, tgkMaterial mat)
        {
            Label = name;
            B = b;
            H = h;
            Material = mat;
        }

        public double B { get; }
        public double H { get; }

        /// <summary>One fibre section: a grid of equal cells, each a fibre of the main nonlinear
        /// material (the section's own material when none is set) at the cell's centre.</summary>
        public override IEnumerable<tgkFrameSection_Fiber> ToFibersection(double size)
        {
            int nx = Math.Max(1, (int)Math.Ceiling(B / size)), ny = Math.Max(1, (int)Math.Ceiling(H / size));
            double dx = B / nx, dy = H / ny;
            var fibers = new List<tgkPointFiber>();
            for (int i = 0; i < nx; i++)
                for (int j = 0; j < ny; j++)
                    fibers.Add(new tgkPointFiber(new TPoint3d(-B / 2 + (i + 0.5) * dx, -H / 2 + (j + 0.5) * dy, 0), dx * dy, NLMaterial ?? Material));
            // Saint-Venant torsion of a rectangle: GJ = G·β·a·c³ with a ≥ c, β = 1/3 − 0.21·c/a·(1 − c⁴/(12a⁴)), G = E/2.4 (ν = 0.2).
            double a = Math.Max(B, H), c = Math.Min(B, H);
            double beta = 1.0 / 3 - 0.21 * c / a * (1 - Math.Pow(c / a, 4) / 12);
            var mat = NLMaterial ?? Material;
            yield return new tgkFrameSection_Fiber(Label, fibers, (mat?.E ?? 0) / 2.4 * beta * a * c * c * c) { Material = mat };
        }
    }
}

namespace TigerKinLib.Entities.mEntity.mDefine.mSection.General.Frame.Special
{
    /// <summary>One fibre of a fibre section: its position in the section plane, area and material.</summary>
    public class tgkPointFiber
    {
        public tgkPointFiber(TPoint3d point, double area, tgkMaterial mat)
        {
            Point = point;
            Area = area;
            Material = mat;
        }

        public TPoint3d Point { get; }
        public double Area { get; }
        public tgkMaterial Material { get; }
    }

    /// <summary>A fibre section (OpenSees section Fiber): point fibres and the torsional stiffness GJ.</summary>
    public class tgkFrameSection_Fiber : TigerKinLib.mGrasshopper.tgkFrameSectionBase
    {
        public tgkFrameSection_Fiber(string name, List<tgkPointFiber> fibers, double gj)
        {
            Label = name;
            PointFibers = fibers;
            GJ = gj;
        }

        public List<tgkPointFiber> PointFibers { get; }
        public double GJ { get; }

        public override IEnumerable<tgkFrameSection_Fiber> ToFibersection(double size)
        {
            yield return this;
        }
    }

    /// <summary>Plastic hinges at a frame's ends: each hinge's length as a ratio of the frame's
    /// length, and the (nonlinear) section of each hinge.</summary>
    public class Attribute_Hinges
    {
        public Attribute_Hinges() { }

        public Attribute_Hinges(double i, double j, TigerKinLib.mGrasshopper.tgkFrameSectionBase secStart, TigerKinLib.mGrasshopper.tgkFrameSectionBase secEnd)
        {
            RatioI = i;
            RatioJ = j;
            SectionStart = secStart;
            SectionEnd = secEnd;
        }

        public double RatioI { get; set; }
        public double RatioJ { get; set; }
        public TigerKinLib.mGrasshopper.tgkFrameSectionBase SectionStart { get; set; }
        public TigerKinLib.mGrasshopper.tgkFrameSectionBase SectionEnd { get; set; }
    }
}
