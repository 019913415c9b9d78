namespace TigerKinLib.Models.Structure.Define.Load
{
    /// <summary>A load pattern of a SAP2000 model: its name, type and self-weight multiplier.</summary>
    public class tgkLoadPattern
    {
        public tgkLoadPattern(string label, SAP2000v1.eLoadPatternType type, double selfWeightMultiplier)
        {
            Label = label;
            Type = type;
            SelfWeightMultiplier = selfWeightMultiplier;
        }

        public string Label { get; }
        public SAP2000v1.eLoadPatternType Type { get; }
        public double SelfWeightMultiplier { get; }

        public override string ToString() => Label;
    }

    /// <summary>
    /// The settings of a wind load pattern's automatic load by the Chinese load code (GB 50009):
    /// where the exposure comes from, the wind direction, the shape factor μs, the building width,
    /// the basic wind pressure w0, the terrain roughness, how the mode coefficient φz and the
    /// fundamental period T1 are found, the user's T1, the damping ratio and whether the exposure is
    /// the user's. Five further values are kept as given (the callers fix them to false, 1, false, 0, 0).
    /// </summary>
    public class tgkLoadPatternAttribute
    {
        /// <summary>Exposure widths from the rigid diaphragms or from area objects.</summary>
        public enum ExposureFromType { RigidDiaphragms = 1, AreaObject = 2 }

        /// <summary>Terrain roughness categories A to D.</summary>
        public enum RtTpye { A = 1, B = 2, C = 3, D = 4 }

        /// <summary>φz from the modal analysis or from the Z/H ratio; PhiZOpt, the default, is the modal analysis.</summary>
        public enum PhiZOptTpye { ModaAnalysis = 0, ZHRatio = 1, PhiZOpt = ModaAnalysis }

        /// <summary>T1 from the modal analysis or the user's; T1, the default, is the modal analysis.</summary>
        public enum T1OptTpye { ModaAnalysis = 0, UserDefine = 1, T1 = ModaAnalysis }

        public tgkLoadPatternAttribute(ExposureFromType exposureFrom, double dirAngle, double us, double buildingWidth,
            bool flag1, double factor1, bool flag2, double value1, double value2,
            double wzero, RtTpye rt, PhiZOptTpye phiZOpt, T1OptTpye t1Opt, double userT, double dampRatio, bool userExposure)
        {
            ExposureFrom = exposureFrom;
            DirAngle = dirAngle;
            Us = us;
            BuildingWidth = buildingWidth;
            Flag1 = flag1;
            Factor1 = factor1;
            Flag2 = flag2;
            Value1 = value1;
            Value2 = value2;
            Wzero = wzero;
            Rt = rt;
            PhiZOpt = phiZOpt;
            T1Opt = t1Opt;
            UserT = userT;
            DampRatio = dampRatio;
            UserExposure = userExposure;
        }

        public ExposureFromType ExposureFrom { get; }
        public double DirAngle { get; }
        public double Us { get; }
        public double BuildingWidth { get; }
        public bool Flag1 { get; }
        public double Factor1 { get; }
        public bool Flag2 { get; }
        public double Value1 { get; }
        public double Value2 { get; }
        public double Wzero { get; }
        public RtTpye Rt { get; }
        public PhiZOptTpye PhiZOpt { get; }
        public T1OptTpye T1Opt { get; }
        public double UserT { get; }
        public double DampRatio { get; }
        public bool UserExposure { get; }
    }
}
