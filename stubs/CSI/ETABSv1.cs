/*
 * Stand-in for the ETABS .NET API (namespace ETABSv1): the members that the Visual Basic library
 * calls, in the forms it calls them, over the in-memory model of Model.cs (the same tables as the
 * SAP2000 stand-in, plus Case Loads, Function Points, Tendon Objects, Results StoryDrifts and the
 * display tables, which are tables of the model under their own keys; the object, load-case and material members shared with SAP2000
 * are in Objects.cs). CreateObject("CSI.ETABS.API.ETABSObject") gives the running
 * program (cOAPI), whose SapModel is the one ETABS model of this process.
 * Every method returns 0 on success and 1 when the named item or table is missing.
 */
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using CSI;

namespace ETABSv1
{
    /// <summary>Force, length and temperature units, as the unit inputs number them.</summary>
    public enum eUnits
    {
        lb_in_F = 1, lb_ft_F = 2, kip_in_F = 3, kip_ft_F = 4, kN_mm_C = 5, kN_m_C = 6, kgf_mm_C = 7, kgf_m_C = 8,
        N_mm_C = 9, N_m_C = 10, Ton_mm_C = 11, Ton_m_C = 12, kN_cm_C = 13, kgf_cm_C = 14, N_cm_C = 15, Ton_cm_C = 16
    }
    /// <summary>File kinds for import and export, as the kind inputs number them.</summary>
    public enum eFileTypeIO { TextFile = 1, DBTablesExcel = 2, DBTablesAccess = 3, DBTablesText = 4, DBTablesXML = 5 }
    /// <summary>LinearStatic is 1 (the callers compare the type with 1); the stand-in numbers the rest.</summary>
    public enum eLoadCaseType { LinearStatic = 1, NonlinearStatic, LinearHistory, NonlinearHistory }
    public enum eLoadPatternType { }
    /// <summary>
    /// ETABS also has Element, GroupElm and SelectionElm. Here only ObjectElm exists, and the
    /// result methods below never read their ItemTypeElm argument, so their Name is always matched
    /// as an object name.
    /// </summary>
    public enum eItemTypeElm { ObjectElm = 0 }
    /// <summary>
    /// Steel, Concrete and Rebar carry the same numbers as in ETABS. ETABS's other material kinds,
    /// such as Tendon (7), have no name here.
    /// </summary>
    public enum eMatType { Steel = 1, Concrete = 2, Rebar = 6 }

    [ComVisible(true), ProgId("CSI.ETABS.API.ETABSObject")]
    public class cOAPI
    {
        static readonly cSapModel running = new cSapModel(new Model());
        public cSapModel SapModel => running;
    }

    public class cSapModel
    {
        public cSapModel(Model model)
        {
            M = model;
            File = new cFile(model); Story = new cStory(model); LoadCases = new cLoadCases(model); Analyze = new cAnalyze(model);
            Func = new cFunction(model); DatabaseTables = new cDatabaseTables(model); Results = new cAnalysisResults(model);
            PropMaterial = new cPropMaterial(model); PropFrame = new cPropFrame(model); PropLink = new cPropLink(model);
            LinkObj = new cLinkObj(model); SelectObj = new cSelect(model); PointObj = new cPointObj(model);
            FrameObj = new cFrameObj(model); AreaObj = new cAreaObj(model); PropArea = new cPropArea(model);
            RespCombo = new cCombo(model); TendonObj = new cTendonObj(model);
        }
        readonly Model M;
        public cFile File { get; }
        public cStory Story { get; }
        public cLoadCases LoadCases { get; }
        public cAnalyze Analyze { get; }
        public cFunction Func { get; }
        public cDatabaseTables DatabaseTables { get; }
        public cAnalysisResults Results { get; }
        public cPropMaterial PropMaterial { get; }
        public cPropFrame PropFrame { get; }
        public cPropLink PropLink { get; }
        public cLinkObj LinkObj { get; }
        public cSelect SelectObj { get; }
        public cPointObj PointObj { get; }
        public cFrameObj FrameObj { get; }
        public cAreaObj AreaObj { get; }
        public cPropArea PropArea { get; }
        public cCombo RespCombo { get; }
        public cTendonObj TendonObj { get; }

        /// <summary>Records the units; results are handed back in the units the model file holds.</summary>
        public int SetPresentUnits(eUnits Units) { M.Units = (int)Units; return 0; }
    }

    public class cFile : Part
    {
        internal cFile(Model m) : base(m) { }
        string path;
        public int OpenFile(string FileName) { path = FileName; return M.Open(FileName); }
        public int Save(string FileName = "") => M.Save(string.IsNullOrEmpty(FileName) ? path : FileName);

        /// <summary>Reads a model from a text file or database tables as text (the stand-in's model
        /// file, which is both); the stand-in reads no Excel, Access or XML tables (1). Type is not read.</summary>
        public int ImportFile(string FileName, eFileTypeIO FileType, int Type = 1) =>
            FileType == eFileTypeIO.TextFile || FileType == eFileTypeIO.DBTablesText ? M.Open(FileName) : 1;

        /// <summary>Writes the model as a text file or database tables as text, leaving the model's own
        /// path as it is; no Excel, Access or XML tables (1).</summary>
        public int ExportFile(string FileName, eFileTypeIO FileType) =>
            FileType == eFileTypeIO.TextFile || FileType == eFileTypeIO.DBTablesText ? M.Save(FileName) : 1;
    }

    public class cCombo : ComboList
    {
        internal cCombo(Model m) : base(m) { }
    }

    public class cStory : Part
    {
        internal cStory(Model m) : base(m) { }
        /// <summary>Stories as the Stories table lists them; the base elevation is the bottom of the
        /// lowest story.</summary>
        public int GetStories_2(ref double BaseElevation, ref int NumberStories, ref string[] StoryNames, ref double[] StoryElevations,
                                ref double[] StoryHeights, ref bool[] IsMasterStory, ref string[] SimilarToStory, ref bool[] SpliceAbove,
                                ref double[] SpliceHeight, ref int[] Color)
        {
            var t = M["Stories"];
            var rows = t.Rows;
            NumberStories = rows.Count; StoryNames = t.Texts(rows, "Name"); StoryElevations = t.Nums(rows, "Elevation");
            StoryHeights = t.Nums(rows, "Height"); IsMasterStory = t.Bools(rows, "IsMasterStory");
            SimilarToStory = t.Texts(rows, "SimilarTo"); SpliceAbove = t.Bools(rows, "SpliceAbove");
            SpliceHeight = t.Nums(rows, "SpliceHeight"); Color = t.Ints(rows, "Color");
            var elevations = StoryElevations; var heights = StoryHeights;
            BaseElevation = rows.Count == 0 ? 0 : Enumerable.Range(0, rows.Count).Min(i => elevations[i] - heights[i]);
            return 0;
        }
    }

    public class cLoadCases : LoadCaseList<eLoadCaseType, eLoadPatternType>
    {
        internal cLoadCases(Model m) : base(m)
        {
            ModHistNonlinear = new cCaseModalHistoryNonlinear(m);
            StaticNonlinear = new cCaseStaticNonlinear(m);
            DirectHistory = new cCaseDirectHistoryNonlinear(m);
        }
        public cCaseModalHistoryNonlinear ModHistNonlinear { get; }
        public cCaseStaticNonlinear StaticNonlinear { get; }
        public cCaseDirectHistoryNonlinear DirectHistory { get; }
    }

    /// <summary>What the three kinds of case definition share (CSI.CaseDefinition).</summary>
    public abstract class cCase : CaseDefinition
    {
        internal cCase(Model m, eLoadCaseType type, int subType) : base(m, type, subType) { }
    }

    public class cCaseModalHistoryNonlinear : cCase
    {
        internal cCaseModalHistoryNonlinear(Model m) : base(m, eLoadCaseType.NonlinearHistory, 1) { }
        public int SetModalCase(string Name, string ModalCase) => Case(Name, ("ModalCase", ModalCase));
        public int SetLoads(string Name, int NumberLoads, ref string[] LoadType, ref string[] LoadName, ref string[] Func,
                            ref double[] SF, ref double[] TF, ref double[] AT) => Loads(Name, NumberLoads, LoadType, LoadName, Func, SF, TF, AT);
        public int SetTimeStep(string Name, int nstep, double DT) => Case(Name, ("NumberSteps", nstep), ("StepSize", DT));
    }

    public class cCaseStaticNonlinear : cCase
    {
        internal cCaseStaticNonlinear(Model m) : base(m, eLoadCaseType.NonlinearStatic, 0) { }
        public int SetLoads(string Name, int NumberLoads, ref string[] LoadType, ref string[] LoadName, ref double[] SF) =>
            Loads(Name, NumberLoads, LoadType, LoadName, null, SF, null, null);
    }

    public class cCaseDirectHistoryNonlinear : cCase
    {
        internal cCaseDirectHistoryNonlinear(Model m) : base(m, eLoadCaseType.NonlinearHistory, 2) { }
        public int SetInitialCase(string Name, string InitialCase) => Case(Name, ("InitialCase", InitialCase));
        public int SetLoads(string Name, int NumberLoads, ref string[] LoadType, ref string[] LoadName, ref string[] Func,
                            ref double[] SF, ref double[] TF, ref double[] AT) => Loads(Name, NumberLoads, LoadType, LoadName, Func, SF, TF, AT);
        /// <summary>The callers pass t1, t2 and alpha.</summary>
        public int SetNonlinearParameters(string Name, double T1, double T2, double Alpha) =>
            Case(Name, ("T1", T1), ("T2", T2), ("Alpha", Alpha));
    }

    public class cAnalyze : CaseStatusList
    {
        internal cAnalyze(Model m) : base(m) { }
    }

    public class cFunction : Part
    {
        internal cFunction(Model m) : base(m) { FuncTH = new cFunctionTH(m); }
        public cFunctionTH FuncTH { get; }
    }

    public class cFunctionTH : TimeHistoryFunctions
    {
        internal cFunctionTH(Model m) : base(m) { }
    }

    public class cDatabaseTables : Part
    {
        internal cDatabaseTables(Model m) : base(m) { }
        /// <summary>The model table of that key, row after row; FieldKeyList (when given) picks fields.</summary>
        public int GetTableForDisplayArray(string TableKey, ref string[] FieldKeyList, string GroupName, ref int TableVersion,
                                           ref string[] FieldsKeysIncluded, ref int NumberRecords, ref string[] TableData)
        {
            if (!M.Has(TableKey)) return 1;
            var t = M[TableKey];
            var fields = FieldKeyList == null || FieldKeyList.Length == 0
                ? t.Fields.ToArray() : FieldKeyList.Where(f => t.Field(f) >= 0).ToArray();
            // This is 1 for every table, where ETABS returns that table's own version number.
            TableVersion = 1;
            FieldsKeysIncluded = fields;
            // GroupName is not read, so every row of the table comes back. ETABS limits the rows
            // to the objects of that group.
            NumberRecords = t.Rows.Count;
            TableData = t.Rows.SelectMany(r => fields.Select(f => t.Get(r, f))).ToArray();
            return 0;
        }
    }

    public class cAnalysisResultsSetup : Part
    {
        internal cAnalysisResultsSetup(Model m) : base(m) { }
        public int DeselectAllCasesAndCombosForOutput() => Select.DeselectAll(M);
        public int SetCaseSelectedForOutput(string Name, bool Selected = true) => Select.Case(M, Name, Selected);
        public int SetComboSelectedForOutput(string Name, bool Selected = true) => Select.Combo(M, Name, Selected);
        /// <summary>0 when the case is selected for output, 1 when it is not or does not exist.</summary>
        public int GetCaseSelectedForOutput(string Name) => M.SelectedCases.Contains(Name ?? "") ? 0 : 1;
    }

    public class cAnalysisResults : Part
    {
        internal cAnalysisResults(Model m) : base(m) { Setup = new cAnalysisResultsSetup(m); }
        public cAnalysisResultsSetup Setup { get; }

        public int GeneralizedDispl(string Name, ref int NumberResults, ref string[] GD, ref string[] LoadCase, ref string[] StepType,
                                    ref double[] StepNum, ref string[] DType, ref double[] Value)
        {
            var t = M["Results GeneralizedDispl"];
            var rows = M.Results("Results GeneralizedDispl", "Name", Name);
            NumberResults = rows.Count; GD = t.Texts(rows, "Name"); LoadCase = t.Texts(rows, "LoadCase");
            StepType = t.Texts(rows, "StepType"); StepNum = t.Nums(rows, "StepNum"); DType = t.Texts(rows, "DType");
            Value = t.Nums(rows, "Value");
            return 0;
        }

        /// <summary>ItemTypeElm is not read: Name is the link object.</summary>
        public int LinkForce(string Name, eItemTypeElm ItemTypeElm, ref int NumberResults, ref string[] Obj, ref string[] Elm,
                             ref string[] PointElm, ref string[] LoadCase, ref string[] StepType, ref double[] StepNum,
                             ref double[] P, ref double[] V2, ref double[] V3, ref double[] T, ref double[] M2, ref double[] M3)
        {
            var t = M["Results LinkForce"];
            var rows = M.Results("Results LinkForce", "Obj", Name);
            NumberResults = rows.Count; Obj = t.Texts(rows, "Obj"); Elm = t.Texts(rows, "Elm"); PointElm = t.Texts(rows, "PointElm");
            LoadCase = t.Texts(rows, "LoadCase"); StepType = t.Texts(rows, "StepType"); StepNum = t.Nums(rows, "StepNum");
            P = t.Nums(rows, "P"); V2 = t.Nums(rows, "V2"); V3 = t.Nums(rows, "V3");
            T = t.Nums(rows, "T"); M2 = t.Nums(rows, "M2"); M3 = t.Nums(rows, "M3");
            return 0;
        }

        public int LinkDeformation(string Name, eItemTypeElm ItemTypeElm, ref int NumberResults, ref string[] Obj, ref string[] Elm,
                                   ref string[] LoadCase, ref string[] StepType, ref double[] StepNum, ref double[] U1,
                                   ref double[] U2, ref double[] U3, ref double[] R1, ref double[] R2, ref double[] R3) =>
            Displacements("Results LinkDeformation", Name, ref NumberResults, ref Obj, ref Elm, ref LoadCase, ref StepType,
                          ref StepNum, ref U1, ref U2, ref U3, ref R1, ref R2, ref R3);

        public int JointDispl(string Name, eItemTypeElm ItemTypeElm, ref int NumberResults, ref string[] Obj, ref string[] Elm,
                              ref string[] LoadCase, ref string[] StepType, ref double[] StepNum, ref double[] U1,
                              ref double[] U2, ref double[] U3, ref double[] R1, ref double[] R2, ref double[] R3) =>
            Displacements("Results JointDispl", Name, ref NumberResults, ref Obj, ref Elm, ref LoadCase, ref StepType,
                          ref StepNum, ref U1, ref U2, ref U3, ref R1, ref R2, ref R3);

        int Displacements(string table, string name, ref int n, ref string[] obj, ref string[] elm, ref string[] loadCase,
                          ref string[] stepType, ref double[] stepNum, ref double[] u1, ref double[] u2, ref double[] u3,
                          ref double[] r1, ref double[] r2, ref double[] r3)
        {
            var t = M[table];
            var rows = M.Results(table, "Obj", name);
            n = rows.Count; obj = t.Texts(rows, "Obj"); elm = t.Texts(rows, "Elm"); loadCase = t.Texts(rows, "LoadCase");
            stepType = t.Texts(rows, "StepType"); stepNum = t.Nums(rows, "StepNum");
            u1 = t.Nums(rows, "U1"); u2 = t.Nums(rows, "U2"); u3 = t.Nums(rows, "U3");
            r1 = t.Nums(rows, "R1"); r2 = t.Nums(rows, "R2"); r3 = t.Nums(rows, "R3");
            return 0;
        }

        public int FrameForce(string Name, eItemTypeElm ItemTypeElm, ref int NumberResults, ref string[] Obj, ref double[] ObjSta,
                              ref string[] Elm, ref double[] ElmSta, ref string[] LoadCase, ref string[] StepType, ref double[] StepNum,
                              ref double[] P, ref double[] V2, ref double[] V3, ref double[] T, ref double[] M2, ref double[] M3)
        {
            var t = M["Results FrameForce"];
            var rows = M.Results("Results FrameForce", "Obj", Name);
            NumberResults = rows.Count; Obj = t.Texts(rows, "Obj"); ObjSta = t.Nums(rows, "ObjSta"); Elm = t.Texts(rows, "Elm");
            ElmSta = t.Nums(rows, "ElmSta"); LoadCase = t.Texts(rows, "LoadCase"); StepType = t.Texts(rows, "StepType");
            StepNum = t.Nums(rows, "StepNum");
            P = t.Nums(rows, "P"); V2 = t.Nums(rows, "V2"); V3 = t.Nums(rows, "V3");
            T = t.Nums(rows, "T"); M2 = t.Nums(rows, "M2"); M3 = t.Nums(rows, "M3");
            return 0;
        }

        /// <summary>Story drifts (table Results StoryDrifts) for the cases and combinations selected for output.</summary>
        public int StoryDrifts(ref int NumberResults, ref string[] Story, ref string[] LoadCase, ref string[] StepType, ref double[] StepNum,
                               ref string[] Direction, ref double[] Drift, ref string[] Label, ref double[] X, ref double[] Y, ref double[] Z)
        {
            var t = M["Results StoryDrifts"];
            var rows = M.Results("Results StoryDrifts", null, null);
            NumberResults = rows.Count; Story = t.Texts(rows, "Story"); LoadCase = t.Texts(rows, "LoadCase");
            StepType = t.Texts(rows, "StepType"); StepNum = t.Nums(rows, "StepNum"); Direction = t.Texts(rows, "Direction");
            Drift = t.Nums(rows, "Drift"); Label = t.Texts(rows, "Label"); X = t.Nums(rows, "X"); Y = t.Nums(rows, "Y"); Z = t.Nums(rows, "Z");
            return 0;
        }

        public int SectionCutAnalysis(ref int NumberResults, ref string[] SCut, ref string[] LoadCase, ref string[] StepType,
                                      ref double[] StepNum, ref double[] F1, ref double[] F2, ref double[] F3, ref double[] M1,
                                      ref double[] M2, ref double[] M3)
        {
            var t = M["Results SectionCut"];
            var rows = M.Results("Results SectionCut", null, null);
            NumberResults = rows.Count; SCut = t.Texts(rows, "SCut"); LoadCase = t.Texts(rows, "LoadCase");
            StepType = t.Texts(rows, "StepType"); StepNum = t.Nums(rows, "StepNum");
            F1 = t.Nums(rows, "F1"); F2 = t.Nums(rows, "F2"); F3 = t.Nums(rows, "F3");
            M1 = t.Nums(rows, "M1"); M2 = t.Nums(rows, "M2"); M3 = t.Nums(rows, "M3");
            return 0;
        }
    }

    public class cPropMaterial : MaterialList<eMatType>
    {
        internal cPropMaterial(Model m) : base(m) { }
        const string T = "Materials";
        public int SetMaterial(string Name, eMatType MatType) => Fields(T, Name, ("Type", (int)MatType));
        public int ChangeName(string Name, string NewName) => M.Rename(T, Name, NewName, "Frame Sections", "Material");
        public int SetColor(string Name, int Color) => Set(M[T], Name, "Color", Color);
    }

    public class cPropFrame : Part
    {
        internal cPropFrame(Model m) : base(m) { }
        public int SetRectangle(string Name, string MatProp, double T3, double T2) =>
            Fields("Frame Sections", Name, ("Shape", "Rectangular"), ("Material", MatProp), ("T3", T3), ("T2", T2));
    }

    public class cPropLink : Part
    {
        internal cPropLink(Model m) : base(m) { }
        const string T = "Link Properties";

        /// <summary>Per degree of freedom (fields DOF1..6, Ke1..6, Ce1..6, Yield1..6 and so on).</summary>
        public int GetNLLinear(string Name, ref int SubType, ref int Operation, ref double Percent, ref double[] Options, ref bool[] DOF,
                               ref double[] Ke, ref double[] Ce, ref double[] Kac, ref double[] Kae, ref double[] Cac,
                               ref double[] Cae, ref double[] Sm, ref double[] Sc, ref double[] Se, ref double[] Yield,
                               ref double[] Ratio, ref double[] PostYield, ref double[] Stiff, ref int[] StiffType)
        {
            var t = M[T];
            var r = t.Find("Name", Name);
            if (r == null) return 1;
            SubType = (int)t.Num(r, "SubType"); Operation = (int)t.Num(r, "Operation"); Percent = t.Num(r, "Percent");
            Options = t.Series(r, "Option", 2);
            DOF = t.Series(r, "DOF", 6).Select(v => v != 0).ToArray();
            Ke = t.Series(r, "Ke", 6); Ce = t.Series(r, "Ce", 6); Kac = t.Series(r, "Kac", 6); Kae = t.Series(r, "Kae", 6);
            Cac = t.Series(r, "Cac", 6); Cae = t.Series(r, "Cae", 6); Sm = t.Series(r, "Sm", 6); Sc = t.Series(r, "Sc", 6);
            Se = t.Series(r, "Se", 6); Yield = t.Series(r, "Yield", 6); Ratio = t.Series(r, "Ratio", 6);
            PostYield = t.Series(r, "PostYield", 6); Stiff = t.Series(r, "Stiff", 6);
            StiffType = t.Series(r, "StiffType", 6).Select(v => (int)v).ToArray();
            return 0;
        }

        /// <summary>Sets the degrees of freedom and their stiffness and damping, from the first.</summary>
        public int SetLinear(string Name, ref bool[] DOF, ref double[] Ke, ref double[] Ce)
        {
            var t = M[T];
            var r = t.FindOrAdd("Name", Name);
            for (int i = 0; i < DOF.Length; i++)
            {
                t.Set(r, "DOF" + (i + 1), DOF[i] ? 1.0 : 0.0);
                t.Set(r, "Ke" + (i + 1), i < Ke.Length ? Ke[i] : 0.0);
                t.Set(r, "Ce" + (i + 1), i < Ce.Length ? Ce[i] : 0.0);
            }
            return 0;
        }

        public int Duplicate(string Name, string NewName, object[] OtherData) => M.Duplicate(T, Name, NewName);
    }

    public class cSelect : SelectionList
    {
        internal cSelect(Model m) : base(m) { }
    }

    public class cPointObj : PointObjects
    {
        internal cPointObj(Model m) : base(m) { }
    }

    public class cFrameObj : LineObjects
    {
        internal cFrameObj(Model m) : base(m, "Frame Objects", "Section") { }
        public int AddByPoint(string Point1, string Point2, ref string Name, string PropName = "Default", string UserName = "") =>
            Add(Point1, Point2, ref Name, PropName, UserName);
    }

    public class cAreaObj : AreaObjects
    {
        internal cAreaObj(Model m) : base(m) { }
    }

    public class cTendonObj : LineObjects
    {
        internal cTendonObj(Model m) : base(m, "Tendon Objects", "Property") { }
    }

    public class cPropArea : AreaSections
    {
        internal cPropArea(Model m) : base(m) { }
    }

    public class cLinkObj : LineObjects
    {
        internal cLinkObj(Model m) : base(m, "Link Objects", "Property") { }
        public int GetProperty(string Name, ref string PropName) => Get(M[T], Name, P, ref PropName);
        /// <summary>A link between two points (a single-joint link has Point1 only).</summary>
        public int AddByPoint(string Point1, string Point2, ref string Name, bool IsSingleJoint = false, string PropName = "Default",
                              string UserName = "") => Add(Point1, IsSingleJoint ? Point1 : Point2, ref Name, PropName, UserName);
        /// <summary>The angle of the link's local 2 and 3 axes about its local 1 axis, in degrees.</summary>
        public int SetLocalAxes(string Name, double Ang) => Set(M[T], Name, "Angle", Ang);
    }
}
