using System;
using SAP2000v1;

namespace TigerKinLib.TgkEntity.Define.Material
{
    /// <summary>
    /// A structural material: its kind (as SAP2000 names it), strength, elastic modulus and
    /// density. Strengths and strains are positive numbers; stresses in compression are positive
    /// for concrete, and steel is the same both ways.
    /// </summary>
    public class tgkMaterial
    {
        public tgkMaterial() { }

        /// <summary>A concrete of a Chinese grade (GB 50010): Cxx is the cube strength fcu,k in MPa.
        /// Fc is the characteristic prism strength fck = 0.88·0.76·fcu,k and E = 1e5/(2.2 + 34.7/fcu,k).</summary>
        public tgkMaterial(TigerKinLib.mGrasshopper.tgkMaterialConcrete grade)
        {
            double fcu = int.Parse(grade.ToString().Substring(1));
            Label = grade.ToString();
            MatType = eMatType.Concrete;
            Fc = Math.Round(0.88 * 0.76 * fcu, 1);
            E = Math.Round(1e5 / (2.2 + 34.7 / fcu) / 100) * 100;
            Rho = 2.5e-6;
        }

        public string Label { get; set; }
        public eMatType MatType { get; set; }
        /// <summary>Yield strength of a steel or rebar.</summary>
        public double Fy { get; set; }
        /// <summary>Compressive strength of a concrete.</summary>
        public double Fc { get; set; }
        /// <summary>Elastic modulus.</summary>
        public double E { get; set; }
        public double Rho { get; set; }

        /// <summary>The OpenSees Steel01 form: bilinear with fy and E, no hardening (b = 0).</summary>
        public virtual tgkMaterial GetSteel01() => new tgkMaterial_Steel01(Label, Fy, E, 0, rho: Rho);

        /// <summary>The OpenSees Concrete01 form: peak fc at strain 0.002, crushing at 0.0033
        /// with 0.2·fc left (GB 50010 strains for grades up to C50).</summary>
        public virtual tgkMaterial GetConcrete01() => new tgkMaterial_Concrete01(Label, Fc, 0.002, 0.2 * Fc, 0.0033, Rho);

        /// <summary>The stress at a strain (compression positive) by the material's nonlinear form.</summary>
        public virtual double Stress(double strain) =>
            (MatType == eMatType.Concrete ? GetConcrete01() : GetSteel01()).Stress(strain);

        public override string ToString() => $"{GetType().Name} {Label}";
    }

    /// <summary>OpenSees Steel01: bilinear steel with kinematic hardening ratio b and the isotropic
    /// hardening parameters a1..a4 (OpenSees' defaults 0, 55, 0, 55: none).</summary>
    public class tgkMaterial_Steel01 : tgkMaterial
    {
        public tgkMaterial_Steel01(string name, double fy, double e0, double b, double a1 = 0, double a2 = 55, double a3 = 0, double a4 = 55, double rho = 0)
        {
            Label = name;
            MatType = eMatType.Steel;
            Fy = fy;
            E = e0;
            this.b = b;
            this.a1 = a1;
            this.a2 = a2;
            this.a3 = a3;
            this.a4 = a4;
            Rho = rho;
        }

        public double E0 => E;
        public double b { get; }
        public double a1 { get; }
        public double a2 { get; }
        public double a3 { get; }
        public double a4 { get; }

        public override tgkMaterial GetSteel01() => this;

        /// <summary>Monotonic Steel01: E·ε up to fy, then slope b·E.</summary>
        public override double Stress(double strain)
        {
            double ey = Fy / E0;
            if (Math.Abs(strain) <= ey) return E0 * strain;
            return Math.Sign(strain) * (Fy + b * E0 * (Math.Abs(strain) - ey));
        }
    }

    /// <summary>OpenSees Concrete01 (Kent–Scott–Park, no tension), in OpenSees' argument order:
    /// peak strength fpc at strain epsc0, crushing strength fpcu at strain epsU.</summary>
    public class tgkMaterial_Concrete01 : tgkMaterial
    {
        public tgkMaterial_Concrete01(string name, double fpc, double epsc0, double fpcu, double epsU, double rho)
        {
            Label = name;
            MatType = eMatType.Concrete;
            FpCo = fpc;
            EpsilonCo = epsc0;
            FpCu = fpcu;
            EpsilonCu = epsU;
            Fc = fpc;
            E = 2 * fpc / epsc0;
            Rho = rho;
        }

        public double FpCo { get; }
        public double FpCu { get; }
        public double EpsilonCo { get; }
        public double EpsilonCu { get; }

        public override tgkMaterial GetConcrete01() => this;

        /// <summary>Monotonic Concrete01 in compression: parabola to (epsc0, fpc), straight line to
        /// (epsU, fpcu), then fpcu; nothing in tension.</summary>
        public override double Stress(double strain)
        {
            if (strain <= 0) return 0;
            if (strain <= EpsilonCo)
            {
                double r = strain / EpsilonCo;
                return FpCo * (2 * r - r * r);
            }
            if (strain <= EpsilonCu) return FpCo + (FpCu - FpCo) * (strain - EpsilonCo) / (EpsilonCu - EpsilonCo);
            return FpCu;
        }
    }

    /// <summary>An ideal elastic–plastic steel.</summary>
    public class tgkMaterialPlasticSteel : tgkMaterial
    {
        public tgkMaterialPlasticSteel(double fy, double E)
        {
            MatType = eMatType.Steel;
            Fy = fy;
            this.E = E;
        }
    }
}

namespace TigerKinLib.mGrasshopper
{
    /// <summary>Concrete grades (GB 50010), named by cube strength.</summary>
    public enum tgkMaterialConcrete { C30 }
}
