using TigerKinLib.Geometry;

namespace TigerKinLib.Entities.mEntity.mDefine.mElement.General
{
    /// <summary>A linear spring over an area (shell) face: its kind, stiffness per unit area, the face
    /// it acts on, whether it acts outward, whether it replaces the area's other springs, and how its
    /// local 1 axis is set.</summary>
    public class tgkAreaAttri_Spring
    {
        public enum SpringType { TensionCompression = 1, Compression = 2, Tension = 3 }
        public enum FaceType { Bottom, Top }
        public enum SpringLocalOneType { Custom }

        public tgkAreaAttri_Spring(SpringType type, double stiffness, FaceType face, bool outward, bool replace, SpringLocalOneType localOne)
        {
            Type = type;
            Stiffness = stiffness;
            Face = face;
            Outward = outward;
            Replace = replace;
            LocalOne = localOne;
        }

        public SpringType Type { get; }
        public double Stiffness { get; }
        public FaceType Face { get; }
        public bool Outward { get; }
        public bool Replace { get; }
        public SpringLocalOneType LocalOne { get; }
    }

    /// <summary>Frame property modifiers: area, shear areas 2 and 3, torsion, moments of inertia 2
    /// and 3, mass and weight.</summary>
    public class tgkFrameAttri_FrameSetModifier : TigerKinLib.mGrasshopper.Interface.ItgkElemAttribute
    {
        public tgkFrameAttri_FrameSetModifier(double area, double shear2, double shear3, double t, double m2, double m3, double mass, double weight)
        {
            Area = area;
            Shear2 = shear2;
            Shear3 = shear3;
            Torsion = t;
            M2 = m2;
            M3 = m3;
            Mass = mass;
            Weight = weight;
        }

        public double Area { get; }
        public double Shear2 { get; }
        public double Shear3 { get; }
        public double Torsion { get; }
        public double M2 { get; }
        public double M3 { get; }
        public double Mass { get; }
        public double Weight { get; }
    }

    /// <summary>Area property modifiers: membrane (f11, f22, f12) and bending (m11, m22, m12), the two
    /// transverse shears, mass and weight.</summary>
    public class tgkAreaAttri_Modifier
    {
        public tgkAreaAttri_Modifier(TVector3d membrane, TVector3d bending, double s2, double s3, double mass, double weight)
        {
            Membrane = membrane;
            Bending = bending;
            S2 = s2;
            S3 = s3;
            Mass = mass;
            Weight = weight;
        }

        public TVector3d Membrane { get; }
        public TVector3d Bending { get; }
        public double S2 { get; }
        public double S3 { get; }
        public double Mass { get; }
        public double Weight { get; }
    }
}
