/*
 * Stand-in for the SAP2000 .NET API (namespace SAP2000v1): the members that the Visual Basic
 * library calls, in the forms it calls them, over the in-memory model of Model.cs.
 * CreateObject("CSi.SAP2000.API") gives the running program (cOAPI); its SapModel is the one model
 * of this process, as attaching to a running SAP2000 gives its open model.
 * Tables used: Point Objects, Frame Objects, Link Objects, Area Objects (Points joined by ';'),
 * Selection, Functions, Stories, Materials, Frame Sections, Link Properties, Load Cases and the
 * "Results ..." tables; every method returns 0 on success and 1 when the named item is missing.
 */
using System.Linq;
using System.Runtime.InteropServices;
using CSI;

namespace SAP2000v1
{
    public enum eMatType { Steel = 1, Concrete = 2, Rebar = 6 }
    public enum eFrameLoadType { }
    public enum eFrameLoadDir { }
    public enum eLoadPatternType { }
    public enum eCSysOption { }

    [ComVisible(true), ProgId("CSi.SAP2000.API")]
    public class cOAPI
    {
        static readonly cSapModel running = new cSapModel(new Model());
        public cSapModel SapModel => running;
    }

    public class cSapModel
    {
        public cSapModel(Model model)
        {
            File = new cFile(model); SelectObj = new cSelect(model); FrameObj = new cFrameObj(model);
            AreaObj = new cAreaObj(model); LinkObj = new cLinkObj(model); PointObj = new cPointObj(model);
            Func = new cFunction(model); Story = new cStory(model); PropMaterial = new cPropMaterial(model);
            PropFrame = new cPropFrame(model); PropLink = new cPropLink(model); Results = new cAnalysisResults(model);
            M = model;
        }
        readonly Model M;
        public cFile File { get; }
        public cSelect SelectObj { get; }
        public cFrameObj FrameObj { get; }
        public cAreaObj AreaObj { get; }
        public cLinkObj LinkObj { get; }
        public cPointObj PointObj { get; }
        public cFunction Func { get; }
        public cStory Story { get; }
        public cPropMaterial PropMaterial { get; }
        public cPropFrame PropFrame { get; }
        public cPropLink PropLink { get; }
        public cAnalysisResults Results { get; }

        public int SetPreference(string Name, int Item, int Value)
        {
            M.Preferences[Name + "/" + Item] = Value.ToString();
            return 0;
        }
    }

    public class cFile : Part
    {
        internal cFile(Model m) : base(m) { }
        string path;
        public int OpenFile(string FileName) { path = FileName; return M.Open(FileName); }
        public int Save(string FileName = "") => M.Save(string.IsNullOrEmpty(FileName) ? path : FileName);
    }

    public class cSelect : Part
    {
        internal cSelect(Model m) : base(m) { }
        public int GetSelected(ref int NumberItems, ref int[] ObjectType, ref string[] ObjectName)
        {
            var t = M["Selection"];
            NumberItems = t.Rows.Count;
            ObjectType = t.Ints(t.Rows, "ObjectType");
            ObjectName = t.Texts(t.Rows, "Name");
            return 0;
        }
    }

    public class cFrameObj : Part
    {
        internal cFrameObj(Model m) : base(m) { }
        public int GetPoints(string Name, ref string Point1, ref string Point2) => Ends(M, "Frame Objects", Name, ref Point1, ref Point2);
        public int Count(string MainType = "") => M["Frame Objects"].Rows.Count;
        public int GetNameList(ref int NumberNames, ref string[] MyName) => Names(M["Frame Objects"], ref NumberNames, ref MyName);
    }

    public class cAreaObj : Part
    {
        internal cAreaObj(Model m) : base(m) { }
        public int GetPoints(string Name, ref int NumberPoints, ref string[] Point)
        {
            var t = M["Area Objects"];
            var row = t.Find("Name", Name);
            if (row == null) return 1;
            Point = t.Get(row, "Points").Split(new[] { ';' }, System.StringSplitOptions.RemoveEmptyEntries).Select(p => p.Trim()).ToArray();
            NumberPoints = Point.Length;
            return 0;
        }
    }

    public class cLinkObj : Part
    {
        internal cLinkObj(Model m) : base(m) { }
        public int GetPoints(string Name, ref string Point1, ref string Point2) => Ends(M, "Link Objects", Name, ref Point1, ref Point2);
        public int GetProperty(string Name, ref string PropName) => Get(M["Link Objects"], Name, "Property", ref PropName);
        public int SetProperty(string Name, string PropName) => Set(M["Link Objects"], Name, "Property", PropName);
    }

    public class cPointObj : Part
    {
        internal cPointObj(Model m) : base(m) { }
        public int GetCoordCartesian(string Name, ref double X, ref double Y, ref double Z)
        {
            var t = M["Point Objects"];
            var row = t.Find("Name", Name);
            if (row == null) return 1;
            X = t.Num(row, "X"); Y = t.Num(row, "Y"); Z = t.Num(row, "Z");
            return 0;
        }
    }

    public class cFunction : Part
    {
        internal cFunction(Model m) : base(m) { }
        public int GetNameList(ref int NumberNames, ref string[] MyName) => Names(M["Functions"], ref NumberNames, ref MyName);
    }

    public class cStory : Part
    {
        internal cStory(Model m) : base(m) { }
        public int GetNumberStories() => M["Stories"].Rows.Count;
    }

    public class cPropMaterial : Part
    {
        internal cPropMaterial(Model m) : base(m) { }
        const string T = "Materials";

        public int Delete(string Name)
        {
            var t = M[T];
            return t.Rows.Remove(t.Find("Name", Name)) ? 0 : 1;
        }

        public int SetMaterial(string Name, eMatType MatType, int Color = -1, string Notes = "") =>
            Fields(T, Name, ("Type", (int)MatType), ("Color", Color), ("Notes", Notes));

        /// <summary>Concrete data; the three arguments after SSHysType and the last four, whose
        /// meaning the callers do not show, are not kept.</summary>
        public int SetOConcrete_1(string Name, double Fc, bool IsLightweight, double FcsFactor, int SSType, int SSHysType,
                                  double Arg7, double StrainAtFc, double StrainUltimate, double FinalSlope,
                                  double Arg11, double Arg12, double Arg13, double Arg14) =>
            Exists(T, Name) ? Fields(T, Name, ("Fc", Fc), ("IsLightweight", IsLightweight), ("FcsFactor", FcsFactor),
                ("SSType", SSType), ("SSHysType", SSHysType), ("StrainAtFc", StrainAtFc),
                ("StrainUltimate", StrainUltimate), ("FinalSlope", FinalSlope)) : 1;

        public int SetOSyStrain(string Name, int SSType, bool Hardening, double Strain) =>
            Exists(T, Name) ? Fields(T, Name, ("SSType", SSType), ("Hardening", Hardening), ("Strain", Strain)) : 1;

        public int SetMPIsotropic(string Name, double E, double U, double A) =>
            Exists(T, Name) ? Fields(T, Name, ("E", E), ("U", U), ("A", A)) : 1;
    }

    public class cPropFrame : Part
    {
        internal cPropFrame(Model m) : base(m) { }
        public int SetRectangle(string Name, string MatProp, double T3, double T2, int Color = -1, string Notes = "") =>
            Fields("Frame Sections", Name, ("Shape", "Rectangular"), ("Material", MatProp), ("T3", T3), ("T2", T2), ("Color", Color), ("Notes", Notes));
    }

    public class cPropLink : Part
    {
        internal cPropLink(Model m) : base(m) { }
        const string T = "Link Properties";
        /// <summary>The link property type that GetTypeOAPI_1 reports for a plastic (Wen) property.</summary>
        const int PlasticWen = 1;

        public int GetNLPlasticWen(string Name, ref double E1, ref double A1, ref double A2, ref double U1, ref double U2,
                                   ref double G12, ref double Nu12, ref double TransTLength, ref double MinWLength)
        {
            var t = M[T];
            var r = t.Find("Name", Name);
            if (r == null) return 1;
            E1 = t.Num(r, "E1"); A1 = t.Num(r, "A1"); A2 = t.Num(r, "A2"); U1 = t.Num(r, "U1"); U2 = t.Num(r, "U2");
            G12 = t.Num(r, "G12"); Nu12 = t.Num(r, "Nu12"); TransTLength = t.Num(r, "TransTLength"); MinWLength = t.Num(r, "MinWLength");
            return 0;
        }

        public int SetNLPlasticWen(string Name, double E1, double A1, double A2, double U1, double U2,
                                   double G12, double Nu12, double TransTLength, double MinWLength) =>
            Fields(T, Name, ("Type", PlasticWen), ("E1", E1), ("A1", A1), ("A2", A2), ("U1", U1), ("U2", U2),
                   ("G12", G12), ("Nu12", Nu12), ("TransTLength", TransTLength), ("MinWLength", MinWLength));

        public int GetTypeOAPI_1(string Name, ref string PropType) => Get(M[T], Name, "Type", ref PropType);

        /// <summary>Hands back the property's K1 in AssNo(0); the other arrays are left as passed.</summary>
        public int DesignProcedure_1(string Name, int Item, int Option, ref string[] AssNo, ref double[] Fi, ref double[] Fj,
                                     ref double[] Fk, ref double[] AR)
        {
            string k1 = null;
            if (Get(M[T], Name, "K1", ref k1) != 0) return 1;
            AssNo = new[] { k1 };
            return 0;
        }

        public int ChangeName(string Name, string NewName) => M.Rename(T, Name, NewName, "Link Objects", "Property");
        public int SetPDuplicate(string Name, string NewName) => M.Duplicate(T, Name, NewName);

        public int GetNLDamperExp(string Name, ref double TE, ref double C1, ref double Alpha, ref double Kdx, ref double Kup,
                                  ref double Kphi, ref double Ktheta, ref double TransTLength)
        {
            var t = M[T];
            var r = t.Find("Name", Name);
            if (r == null) return 1;
            TE = t.Num(r, "TE"); C1 = t.Num(r, "C1"); Alpha = t.Num(r, "Alpha"); Kdx = t.Num(r, "Kdx"); Kup = t.Num(r, "Kup");
            Kphi = t.Num(r, "Kphi"); Ktheta = t.Num(r, "Ktheta"); TransTLength = t.Num(r, "TransTLength");
            return 0;
        }
    }

    public class cAnalysisResultsSetup : Part
    {
        internal cAnalysisResultsSetup(Model m) : base(m) { }
        public int DeselectAllCasesAndCombosForOutput() => Select.DeselectAll(M);
        public int SetCaseSelectedForOutput(string Name, bool Selected = true) => Select.Case(M, Name, Selected);
        /// <summary>0 when the case is selected for output, 1 when it is not or does not exist.</summary>
        public int GetCaseSelectedForOutput(string Name) => M.SelectedCases.Contains(Name ?? "") ? 0 : 1;
    }

    public class cAnalysisResults : Part
    {
        internal cAnalysisResults(Model m) : base(m) { Setup = new cAnalysisResultsSetup(m); }
        public cAnalysisResultsSetup Setup { get; }

        public int GeneralizedDispl(string Name, ref int NumberResults, ref string[] LoadCase, ref string[] Value)
        {
            var t = M["Results GeneralizedDispl"];
            var rows = M.Results("Results GeneralizedDispl", "Name", Name);
            NumberResults = rows.Count; LoadCase = t.Texts(rows, "LoadCase"); Value = t.Texts(rows, "Value");
            return 0;
        }

        /// <summary>Joins the link's deformation rows with its force rows of the same case and step.</summary>
        public int LinkJoint(string Name, ref int NumberResults, ref string[] Obj, ref string[] Elm, ref string[] LoadCase,
                             ref double[] StepNum, ref double[] U1, ref double[] U2, ref double[] U3, ref double[] R1,
                             ref double[] R2, ref double[] R3, ref double[] P, ref double[] V2, ref double[] V3,
                             ref double[] T, ref double[] M2, ref double[] M3)
        {
            var d = M["Results LinkDeformation"];
            var f = M["Results LinkForce"];
            var rows = M.Results("Results LinkDeformation", "Obj", Name);
            var forces = M.Results("Results LinkForce", "Obj", Name);
            var paired = rows.Select(r => forces.FirstOrDefault(x => f.Get(x, "LoadCase") == d.Get(r, "LoadCase")
                && f.Get(x, "StepType") == d.Get(r, "StepType") && f.Num(x, "StepNum") == d.Num(r, "StepNum"))
                ?? new System.Collections.Generic.List<string>()).ToList();
            NumberResults = rows.Count; Obj = d.Texts(rows, "Obj"); Elm = d.Texts(rows, "Elm"); LoadCase = d.Texts(rows, "LoadCase");
            StepNum = d.Nums(rows, "StepNum");
            U1 = d.Nums(rows, "U1"); U2 = d.Nums(rows, "U2"); U3 = d.Nums(rows, "U3");
            R1 = d.Nums(rows, "R1"); R2 = d.Nums(rows, "R2"); R3 = d.Nums(rows, "R3");
            P = f.Nums(paired, "P"); V2 = f.Nums(paired, "V2"); V3 = f.Nums(paired, "V3");
            T = f.Nums(paired, "T"); M2 = f.Nums(paired, "M2"); M3 = f.Nums(paired, "M3");
            return 0;
        }

        /// <summary>The first row of the group and section cut for the selected cases.</summary>
        public int GroupJointForce(string GroupName, string SecCut, ref string StoryName, ref string StepType, ref double StepNum,
                                   ref double GlobalFX, ref double GlobalFY, ref double GlobalMZ)
        {
            var t = M["Results GroupJointForce"];
            var row = M.Results("Results GroupJointForce", "SecCut", SecCut)
                       .FirstOrDefault(r => string.Equals(t.Get(r, "GroupName"), GroupName, System.StringComparison.OrdinalIgnoreCase));
            if (row == null) return 1;
            StoryName = t.Get(row, "Story"); StepType = t.Get(row, "StepType"); StepNum = t.Num(row, "StepNum");
            GlobalFX = t.Num(row, "GlobalFX"); GlobalFY = t.Num(row, "GlobalFY"); GlobalMZ = t.Num(row, "GlobalMZ");
            return 0;
        }

        /// <summary>Positions 7 and 8 are numbers in the calls; they get the step number and ElmSta.</summary>
        public int JointDispl(string Name, int ItemTypeElm, ref int NumberResults, ref string[] Obj, ref string[] Elm,
                              ref string[] LoadCase, ref double[] StepNum, ref double[] ElmSta, ref double[] U1,
                              ref double[] U2, ref double[] U3, ref double[] R1, ref double[] R2, ref double[] R3)
        {
            var t = M["Results JointDispl"];
            var rows = M.Results("Results JointDispl", "Obj", Name);
            NumberResults = rows.Count; Obj = t.Texts(rows, "Obj"); Elm = t.Texts(rows, "Elm"); LoadCase = t.Texts(rows, "LoadCase");
            StepNum = t.Nums(rows, "StepNum"); ElmSta = t.Nums(rows, "ElmSta");
            U1 = t.Nums(rows, "U1"); U2 = t.Nums(rows, "U2"); U3 = t.Nums(rows, "U3");
            R1 = t.Nums(rows, "R1"); R2 = t.Nums(rows, "R2"); R3 = t.Nums(rows, "R3");
            return 0;
        }

        /// <summary>The fifth argument gets the step number (the callers read it as the time of the
        /// step); the scalar eighth argument is not read.</summary>
        public int FrameForce(string Name, int ItemTypeElm, ref int NumberResults, ref string[] Obj, ref double[] StepNum,
                              ref string[] Elm, ref string[] LoadCase, int Option, ref double[] P, ref double[] V2,
                              ref double[] V3, ref double[] T, ref double[] M2, ref double[] M3)
        {
            var t = M["Results FrameForce"];
            var rows = M.Results("Results FrameForce", "Obj", Name);
            NumberResults = rows.Count; Obj = t.Texts(rows, "Obj"); StepNum = t.Nums(rows, "StepNum");
            Elm = t.Texts(rows, "Elm"); LoadCase = t.Texts(rows, "LoadCase");
            P = t.Nums(rows, "P"); V2 = t.Nums(rows, "V2"); V3 = t.Nums(rows, "V3");
            T = t.Nums(rows, "T"); M2 = t.Nums(rows, "M2"); M3 = t.Nums(rows, "M3");
            return 0;
        }

        public int Hinge(ref int NumberResults, ref string[] Obj, ref double[] Dist, ref string[] AssignHinge, ref string[] GenHinge,
                         ref string[] LoadCase, ref string[] StepType, ref double[] StepNum, ref double[] U1Plastic,
                         ref double[] U2Plastic, ref double[] U3Plastic, ref double[] R1Plastic, ref double[] R2Plastic,
                         ref double[] R3Plastic)
        {
            var t = M["Results Hinge"];
            var rows = M.Results("Results Hinge", null, null);
            NumberResults = rows.Count; Obj = t.Texts(rows, "Obj"); Dist = t.Nums(rows, "Dist");
            AssignHinge = t.Texts(rows, "AssignHinge"); GenHinge = t.Texts(rows, "GenHinge"); LoadCase = t.Texts(rows, "LoadCase");
            StepType = t.Texts(rows, "StepType"); StepNum = t.Nums(rows, "StepNum");
            U1Plastic = t.Nums(rows, "U1Plastic"); U2Plastic = t.Nums(rows, "U2Plastic"); U3Plastic = t.Nums(rows, "U3Plastic");
            R1Plastic = t.Nums(rows, "R1Plastic"); R2Plastic = t.Nums(rows, "R2Plastic"); R3Plastic = t.Nums(rows, "R3Plastic");
            return 0;
        }

        public int HingeState(ref int NumberResults, ref string[] Obj, ref double[] Dist, ref string[] LoadCase, ref string[] StepType,
                              ref double[] StepNum, ref int[] U1State, ref int[] U2State, ref int[] U3State, ref int[] R1State,
                              ref int[] R2State, ref int[] R3State)
        {
            var t = M["Results Hinge"];
            var rows = M.Results("Results Hinge", null, null);
            NumberResults = rows.Count; Obj = t.Texts(rows, "Obj"); Dist = t.Nums(rows, "Dist"); LoadCase = t.Texts(rows, "LoadCase");
            StepType = t.Texts(rows, "StepType"); StepNum = t.Nums(rows, "StepNum");
            U1State = t.Ints(rows, "U1State"); U2State = t.Ints(rows, "U2State"); U3State = t.Ints(rows, "U3State");
            R1State = t.Ints(rows, "R1State"); R2State = t.Ints(rows, "R2State"); R3State = t.Ints(rows, "R3State");
            return 0;
        }

        public int GetLoadCasesSelectedForDisplay(ref int NumberCases, ref string[] CaseName)
        {
            CaseName = Select.Selected(M);
            NumberCases = CaseName.Length;
            return 0;
        }
    }
}
