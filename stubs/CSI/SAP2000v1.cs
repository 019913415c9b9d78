/*
 * Stand-in for the SAP2000 .NET API (namespace SAP2000v1): the members that the Visual Basic
 * library calls, in the forms it calls them, over the in-memory model of Model.cs.
 * CreateObject("CSi.SAP2000.API") gives the running program (cOAPI); its SapModel is the one model
 * of this process, as attaching to a running SAP2000 gives its open model.
 * Tables used: Point Objects, Frame Objects, Link Objects, Area Objects (Points joined by ';'),
 * Area Sections, Selection, Functions, Stories, Materials, Frame Sections, Link Properties, Load Cases,
 * Cable, Tendon and Solid Objects (Name, Property), Load Patterns, Combinations, Group Assignments,
 * Joint Loads, Mass Source, Section Cuts, Generalized Displacements, Steel Design Groups, Case Loads,
 * Functions and Function Points, and the "Results ..." tables (Results JointAcc among them) (the object, load-case and material members shared with ETABS are
 * in Objects.cs); every method returns 0 on success and 1 when the named item is missing.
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
    /// <summary>LinearStatic is 1 (the callers compare the type with 1); the stand-in numbers the rest.</summary>
    public enum eLoadCaseType { LinearStatic = 1, NonlinearStatic, LinearHistory, NonlinearHistory }
    public enum eCSysOption { }
    public enum eItemTypeElm { ObjectElm = 0 }
    /// <summary>Force, length and temperature units, as the unit inputs number them.</summary>
    public enum eUnits
    {
        lb_in_F = 1, lb_ft_F = 2, kip_in_F = 3, kip_ft_F = 4, kN_mm_C = 5, kN_m_C = 6, kgf_mm_C = 7, kgf_m_C = 8,
        N_mm_C = 9, N_m_C = 10, Ton_mm_C = 11, Ton_m_C = 12, kN_cm_C = 13, kgf_cm_C = 14, N_cm_C = 15, Ton_cm_C = 16
    }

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
            PropArea = new cPropArea(model); LoadCases = new cLoadCases(model); Analyze = new cAnalyze(model);
            RespCombo = new cCombo(model); LoadPatterns = new cLoadPatterns(model); CableObj = new cCableObj(model);
            TendonObj = new cTendonObj(model); SolidObj = new cSolidObj(model); DesignSteel = new cDesignSteel(model);
            SourceMass = new cMassSource(model); SectCut = new cSectCut(model); GDispl = new cGenDispl(model);
            EditPoint = new cEditPoint(model);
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
        public cPropArea PropArea { get; }
        public cLoadCases LoadCases { get; }
        public cAnalyze Analyze { get; }
        public cCombo RespCombo { get; }
        public cLoadPatterns LoadPatterns { get; }
        public cCableObj CableObj { get; }
        public cTendonObj TendonObj { get; }
        public cSolidObj SolidObj { get; }
        public cDesignSteel DesignSteel { get; }
        public cMassSource SourceMass { get; }
        public cSectCut SectCut { get; }
        public cGenDispl GDispl { get; }
        public cEditPoint EditPoint { get; }

        /// <summary>Records the units; results are handed back in the units the model file holds.</summary>
        public int SetPresentUnits(eUnits Units) { M.Units = (int)Units; return 0; }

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

    public class cSelect : SelectionList
    {
        internal cSelect(Model m) : base(m) { }
    }

    public class cFrameObj : LineObjects
    {
        internal cFrameObj(Model m) : base(m, "Frame Objects", "Section") { }
        public int Count(string MainType = "") => M[T].Rows.Count;
        public int AddByPoint(string Point1, string Point2, ref string Name, string PropName = "Default", string UserName = "") =>
            Add(Point1, Point2, ref Name, PropName, UserName);
        /// <summary>The frame's section, and the auto-select list it was picked from (field AutoSelect; empty when none).</summary>
        public int GetSection(string Name, ref string PropName, ref string SAuto)
        {
            if (Get(M[T], Name, P, ref PropName) != 0) return 1;
            return Get(M[T], Name, "AutoSelect", ref SAuto);
        }
    }

    public class cCableObj : LineObjects
    {
        internal cCableObj(Model m) : base(m, "Cable Objects", "Property") { }
        public int GetProperty(string Name, ref string PropName) => Get(M[T], Name, P, ref PropName);
    }

    public class cTendonObj : LineObjects
    {
        internal cTendonObj(Model m) : base(m, "Tendon Objects", "Property") { }
        public int GetProperty(string Name, ref string PropName) => Get(M[T], Name, P, ref PropName);
    }

    public class cSolidObj : NamedObjects
    {
        internal cSolidObj(Model m) : base(m, "Solid Objects") { }
        public int GetProperty(string Name, ref string PropName) => Get(M[Table], Name, "Property", ref PropName);
    }

    public class cCombo : ComboList
    {
        internal cCombo(Model m) : base(m) { }
    }

    public class cAreaObj : AreaObjects
    {
        internal cAreaObj(Model m) : base(m) { }
    }

    public class cLinkObj : LineObjects
    {
        internal cLinkObj(Model m) : base(m, "Link Objects", "Property") { }
        public int GetProperty(string Name, ref string PropName) => Get(M[T], Name, P, ref PropName);
        public int SetProperty(string Name, string PropName) => Set(M[T], Name, P, PropName);
        /// <summary>A link between two points (a single-joint link has Point1 only).</summary>
        public int AddByPoint(string Point1, string Point2, ref string Name, bool IsSingleJoint = false, string PropName = "Default",
                              string UserName = "") => Add(Point1, IsSingleJoint ? Point1 : Point2, ref Name, PropName, UserName);
        /// <summary>The angle of the link's local 2 and 3 axes about its local 1 axis, in degrees.</summary>
        public int SetLocalAxes(string Name, double Ang) => Set(M[T], Name, "Angle", Ang);
    }

    public class cPointObj : PointObjects
    {
        internal cPointObj(Model m) : base(m) { }

        /// <summary>Joint forces F1, F2, F3, M1, M2, M3 of a load pattern (table Joint Loads); added to
        /// the joint's loads of that pattern unless Replace.</summary>
        public int SetLoadForce(string Name, string LoadPat, ref double[] Value, bool Replace = false)
        {
            if (!Exists("Point Objects", Name) || !Exists("Load Patterns", LoadPat) || Value == null || Value.Length != 6) return 1;
            var t = M["Joint Loads"];
            var row = t.Rows.FirstOrDefault(r => t.Get(r, "Point") == Name && t.Get(r, "LoadPattern") == LoadPat);
            if (row == null) { row = new System.Collections.Generic.List<string>(); t.Rows.Add(row); t.Set(row, "Point", Name); t.Set(row, "LoadPattern", LoadPat); }
            var names = new[] { "F1", "F2", "F3", "M1", "M2", "M3" };
            for (int i = 0; i < 6; i++) t.Set(row, names[i], (Replace ? 0 : t.Num(row, names[i])) + Value[i]);
            return 0;
        }
    }

    /// <summary>Editing points: moving one to new coordinates. A point moved onto another one (within
    /// the points' merge tolerance) is merged into it: the objects on it move to that point, it is
    /// deleted, and Name becomes that point's name.</summary>
    public class cEditPoint : Part
    {
        internal cEditPoint(Model m) : base(m) { }

        public int ChangeCoordinates_1(ref string Name, double x, double y, double z, bool NoRefresh = false)
        {
            var t = M["Point Objects"];
            var row = t.Find("Name", Name);
            if (row == null) return 1;
            var other = t.Rows.FirstOrDefault(r => r != row && System.Math.Abs(t.Num(r, "X") - x) < PointObjects.Merge
                && System.Math.Abs(t.Num(r, "Y") - y) < PointObjects.Merge && System.Math.Abs(t.Num(r, "Z") - z) < PointObjects.Merge);
            if (other == null)
            {
                t.Set(row, "X", x); t.Set(row, "Y", y); t.Set(row, "Z", z);
                return 0;
            }
            string name = Name, into = t.Get(other, "Name");
            foreach (var table in new[] { "Frame Objects", "Link Objects", "Cable Objects", "Tendon Objects" }.Where(M.Has))
                foreach (var r in M[table].Rows)
                    foreach (var end in new[] { "Point1", "Point2" })
                        if (M[table].Get(r, end) == name) M[table].Set(r, end, into);
            if (M.Has("Area Objects"))
            {
                var areas = M["Area Objects"];
                foreach (var r in areas.Rows)
                    areas.Set(r, "Points", string.Join(";", areas.Get(r, "Points").Split(';').Select(p => p.Trim() == name ? into : p)));
            }
            t.Rows.Remove(row);
            Name = into;
            return 0;
        }
    }

    public class cFunction : Part
    {
        internal cFunction(Model m) : base(m) { FuncTH = new cFunctionTH(m); }
        public cFunctionTH FuncTH { get; }
        public int GetNameList(ref int NumberNames, ref string[] MyName) => Names(M["Functions"], ref NumberNames, ref MyName);
    }

    /// <summary>Section cuts (table Section Cuts).</summary>
    public class cSectCut : Part
    {
        internal cSectCut(Model m) : base(m) { }
        public int GetNameList(ref int NumberNames, ref string[] MyName) => Names(M["Section Cuts"], ref NumberNames, ref MyName);
    }

    /// <summary>Generalized displacements (table Generalized Displacements).</summary>
    public class cGenDispl : Part
    {
        internal cGenDispl(Model m) : base(m) { }
        public int GetNameList(ref int NumberNames, ref string[] MyName) => Names(M["Generalized Displacements"], ref NumberNames, ref MyName);
    }

    public class cFunctionTH : TimeHistoryFunctions
    {
        internal cFunctionTH(Model m) : base(m) { }
    }

    /// <summary>Mass sources (table Mass Source: one row per load pattern and its factor).</summary>
    public class cMassSource : Part
    {
        internal cMassSource(Model m) : base(m) { }

        /// <summary>A mass source from the given load patterns times their factors (the element and
        /// added-mass flags are kept); IsDefault makes it the one the analysis uses.</summary>
        public int SetMassSource(string Name, bool MassFromElements, bool MassFromMasses, bool MassFromLoads, bool IsDefault,
                                 int NumberLoads, ref string[] LoadPat, ref double[] SF)
        {
            var t = M["Mass Source"];
            if (LoadPat.Take(NumberLoads).Any(p => !Exists("Load Patterns", p))) return 1;
            t.Rows.RemoveAll(r => t.Get(r, "Name") == Name);
            if (IsDefault) foreach (var r in t.Rows) t.Set(r, "IsDefault", "False");
            for (int i = 0; i < NumberLoads; i++)
            {
                var row = new System.Collections.Generic.List<string>();
                t.Rows.Add(row);
                t.Set(row, "Name", Name); t.Set(row, "Elements", MassFromElements ? "True" : "False");
                t.Set(row, "Masses", MassFromMasses ? "True" : "False"); t.Set(row, "Loads", MassFromLoads ? "True" : "False");
                t.Set(row, "IsDefault", IsDefault ? "True" : "False"); t.Set(row, "LoadPattern", LoadPat[i]); t.Set(row, "SF", SF[i]);
            }
            return 0;
        }
    }

    /// <summary>Steel frame design: the combinations it checks (fields SteelStrength and
    /// SteelDeflection of table Combinations), the groups it designs (table Steel Design Groups)
    /// and the frames whose design section differs from their analysis section.</summary>
    public class cDesignSteel : Part
    {
        internal cDesignSteel(Model m) : base(m) { }
        public int SetComboStrength(string Name, bool Selected) => Set(M["Combinations"], Name, "SteelStrength", Selected ? "True" : "False");
        public int SetComboDeflection(string Name, bool Selected) => Set(M["Combinations"], Name, "SteelDeflection", Selected ? "True" : "False");

        /// <summary>Selects a group (ALL, or one of table Group Assignments) for design.</summary>
        public int SetGroup(string Name, bool Selected)
        {
            var groups = M["Group Assignments"];
            if (!string.Equals(Name, "ALL", System.StringComparison.OrdinalIgnoreCase) && groups.Find("Group", Name) == null) return 1;
            var t = M["Steel Design Groups"];
            t.Rows.Remove(t.Find("Name", Name));
            if (Selected) Fields("Steel Design Groups", Name, ("Selected", "True"));
            return 0;
        }

        /// <summary>The frames whose DesignSection (field of Frame Objects) is given and differs from their Section.</summary>
        public int VerifySections(ref int NumberItems, ref string[] MyName)
        {
            var t = M["Frame Objects"];
            MyName = t.Texts(t.Rows.Where(r => t.Get(r, "DesignSection") != "" && !string.Equals(t.Get(r, "DesignSection"), t.Get(r, "Section"),
                                                   System.StringComparison.OrdinalIgnoreCase)), "Name");
            NumberItems = MyName.Length;
            return 0;
        }
    }

    public class cStory : Part
    {
        internal cStory(Model m) : base(m) { }
        public int GetNumberStories() => M["Stories"].Rows.Count;
    }

    public class cPropMaterial : MaterialList<eMatType>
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

        public int GetMaterial(string Name, ref eMatType MatType, ref int Color, ref string Notes, ref string GUID)
        {
            var t = M[T];
            var r = t.Find("Name", Name);
            if (r == null) return 1;
            MatType = (eMatType)(int)t.Num(r, "Type"); Color = (int)t.Num(r, "Color"); Notes = t.Get(r, "Notes"); GUID = t.Get(r, "GUID");
            return 0;
        }

        /// <summary>Elastic modulus, Poisson's ratio, thermal coefficient and shear modulus E / (2 (1 + U)).</summary>
        public int GetMPIsotropic(string Name, ref double E, ref double U, ref double A, ref double G)
        {
            var t = M[T];
            var r = t.Find("Name", Name);
            if (r == null) return 1;
            E = t.Num(r, "E"); U = t.Num(r, "U"); A = t.Num(r, "A"); G = E / (2 * (1 + U));
            return 0;
        }

        public int SetMPIsotropic(string Name, double E, double U, double A) =>
            Exists(T, Name) ? Fields(T, Name, ("E", E), ("U", U), ("A", A)) : 1;
    }

    public class cPropArea : AreaSections
    {
        internal cPropArea(Model m) : base(m) { }
    }

    public class cLoadCases : LoadCaseList<eLoadCaseType, eLoadPatternType>
    {
        internal cLoadCases(Model m) : base(m) { ModHistLinear = new cCaseModalHistoryLinear(m); }
        public cCaseModalHistoryLinear ModHistLinear { get; }
    }

    /// <summary>Linear modal time-history cases: loads, time steps and constant modal damping.</summary>
    public class cCaseModalHistoryLinear : CaseDefinition
    {
        internal cCaseModalHistoryLinear(Model m) : base(m, eLoadCaseType.LinearHistory, 1) { }
        public int SetLoads(string Name, int NumberLoads, ref string[] LoadType, ref string[] LoadName, ref string[] Func,
                            ref double[] SF, ref double[] TF, ref double[] AT) => Loads(Name, NumberLoads, LoadType, LoadName, Func, SF, TF, AT);
        public int SetTimeStep(string Name, int nstep, double DT) => Case(Name, ("NumberSteps", nstep), ("StepSize", DT));
        public int SetDampConstant(string Name, double Damp) => Case(Name, ("Damping", Damp));
    }

    public class cLoadPatterns : LoadPatternList<eLoadPatternType>
    {
        internal cLoadPatterns(Model m) : base(m) { }

        /// <summary>Adds a load pattern (1 when one of that name is there), and a linear static case
        /// of the same name when AddAnalysisCase.</summary>
        public int Add(string Name, eLoadPatternType MyType, double SelfWTMultiplier = 0, bool AddAnalysisCase = true)
        {
            if (Exists("Load Patterns", Name)) return 1;
            Fields("Load Patterns", Name, ("Type", (int)MyType), ("SelfWtMult", SelfWTMultiplier));
            if (AddAnalysisCase && !M.CaseExists(Name)) Fields("Load Cases", Name, ("Type", eLoadCaseType.LinearStatic));
            return 0;
        }
    }

    public class cAnalyze : CaseStatusList
    {
        internal cAnalyze(Model m) : base(m) { }
        /// <summary>No analysis engine: marks every load case as run and finished (Status 4); the
        /// results are the result tables the model file holds.</summary>
        public int RunAnalysis()
        {
            var t = M["Load Cases"];
            foreach (var r in t.Rows) t.Set(r, "Status", 4);
            return 0;
        }

        /// <summary>UX, UY, UZ, RX, RY, RZ in that order; 1 unless six are given.</summary>
        public int SetActiveDOF(ref bool[] DOF) => ActiveDof.Set(M, DOF);
    }

    public class cPropFrame : Part
    {
        internal cPropFrame(Model m) : base(m) { }
        const string T = "Frame Sections";
        public int GetNameList(ref int NumberNames, ref string[] MyName) => Names(M[T], ref NumberNames, ref MyName);

        /// <summary>A rectangular section's material, depth T3 and width T2; 1 for a section of another shape.</summary>
        public int GetRectangle(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref int Color,
                                ref string Notes, ref string GUID)
        {
            var t = M[T];
            var r = t.Find("Name", Name);
            if (r == null || !string.Equals(t.Get(r, "Shape"), "Rectangular", System.StringComparison.OrdinalIgnoreCase)) return 1;
            FileName = t.Get(r, "FileName"); MatProp = t.Get(r, "Material"); T3 = t.Num(r, "T3"); T2 = t.Num(r, "T2");
            Color = (int)t.Num(r, "Color"); Notes = t.Get(r, "Notes"); GUID = t.Get(r, "GUID");
            return 0;
        }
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

        /// <summary>Joint accelerations (table Results JointAcc) for the cases selected for output.</summary>
        public int JointAcc(string Name, eItemTypeElm ItemTypeElm, ref int NumberResults, ref string[] Obj, ref string[] Elm,
                            ref string[] LoadCase, ref string[] StepType, ref double[] StepNum, ref double[] U1, ref double[] U2,
                            ref double[] U3, ref double[] R1, ref double[] R2, ref double[] R3) =>
            Motions.Read(M, "Results JointAcc", Name, ref NumberResults, ref Obj, ref Elm, ref LoadCase, ref StepType, ref StepNum,
                         ref U1, ref U2, ref U3, ref R1, ref R2, ref R3);

        public int GetLoadCasesSelectedForDisplay(ref int NumberCases, ref string[] CaseName)
        {
            CaseName = Select.Selected(M);
            NumberCases = CaseName.Length;
            return 0;
        }
    }
}
