/*
 * Stand-in for the SAP2000 and ETABS programs (SAP2000v1 / ETABSv1 API): what both programs' object,
 * selection, load-case and material members share over the one model of Model.cs. The classes of
 * each API namespace derive from these, so both programs read and write the same tables:
 * Point Objects (Name, X, Y, Z), Frame Objects and Link Objects (Name, Point1, Point2, Section or
 * Property, Angle), Area Objects (Name, Points joined by ';', Property), Area Sections (Name,
 * ShellType, Material, Thickness), Selection (ObjectType, Name), Load Cases (Name, Type, Status, ...)
 * and Materials (Name, Type); Group Assignments (Group, ObjectType, Name), Load Patterns (Name, Type,
 * SelfWtMult), Combinations (Name, Design, Cases joined by ';') and Active DOF (UX..RZ).
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace CSI
{
    /// <summary>The objects selected in the program's window (table Selection).</summary>
    public abstract class SelectionList : Part
    {
        internal SelectionList(Model m) : base(m) { }
        public int GetSelected(ref int NumberItems, ref int[] ObjectType, ref string[] ObjectName)
        {
            var t = M["Selection"];
            NumberItems = t.Rows.Count;
            ObjectType = t.Ints(t.Rows, "ObjectType");
            ObjectName = t.Texts(t.Rows, "Name");
            return 0;
        }
    }

    /// <summary>Objects of one kind (table of that kind): the groups each belongs to.</summary>
    public abstract class NamedObjects : Part
    {
        internal NamedObjects(Model m, string table) : base(m) { Table = table; }
        internal readonly string Table;

        /// <summary>The groups of table Group Assignments that list the object under its kind (the
        /// table's name without " Objects").</summary>
        public int GetGroupAssign(string Name, ref int NumberGroups, ref string[] Groups)
        {
            if (!Exists(Table, Name)) return 1;
            var t = M["Group Assignments"];
            var kind = Table.Replace(" Objects", "");
            Groups = t.Texts(t.Rows.Where(r => string.Equals(t.Get(r, "ObjectType"), kind, StringComparison.OrdinalIgnoreCase)
                                               && string.Equals(t.Get(r, "Name"), Name, StringComparison.OrdinalIgnoreCase)), "Group");
            NumberGroups = Groups.Length;
            return 0;
        }
    }

    /// <summary>Point objects: coordinates, and adding a point where none is yet.</summary>
    public abstract class PointObjects : NamedObjects
    {
        internal PointObjects(Model m) : base(m, "Point Objects") { }
        public int GetNameList(ref int NumberNames, ref string[] MyName) => Names(M[T], ref NumberNames, ref MyName);
        const string T = "Point Objects";
        /// <summary>Points closer than this are one point, as the program merges them.</summary>
        internal const double Merge = 1e-6;

        public int GetCoordCartesian(string Name, ref double X, ref double Y, ref double Z)
        {
            var t = M[T];
            var row = t.Find("Name", Name);
            if (row == null) return 1;
            X = t.Num(row, "X"); Y = t.Num(row, "Y"); Z = t.Num(row, "Z");
            return 0;
        }

        /// <summary>Adds a point at (X, Y, Z) and gives its name; a point already there gives its own name.</summary>
        public int AddCartesian(double X, double Y, double Z, ref string Name, string UserName = "")
        {
            var t = M[T];
            var row = t.Rows.FirstOrDefault(r => Math.Abs(t.Num(r, "X") - X) < Merge && Math.Abs(t.Num(r, "Y") - Y) < Merge
                                                 && Math.Abs(t.Num(r, "Z") - Z) < Merge);
            if (row != null) { Name = t.Get(row, "Name"); return 0; }
            Name = string.IsNullOrEmpty(UserName) ? NewName(t) : UserName;
            return Fields(T, Name, ("X", X), ("Y", Y), ("Z", Z));
        }
    }

    /// <summary>Frame or link objects: two end points and a property.</summary>
    public abstract class LineObjects : NamedObjects
    {
        internal LineObjects(Model m, string table, string propField) : base(m, table) { T = table; P = propField; }
        internal readonly string T, P;

        public int GetPoints(string Name, ref string Point1, ref string Point2) => Ends(M, T, Name, ref Point1, ref Point2);
        public int GetNameList(ref int NumberNames, ref string[] MyName) => Names(M[T], ref NumberNames, ref MyName);

        internal int Add(string point1, string point2, ref string name, string prop, string userName)
        {
            if (!Exists("Point Objects", point1) || !Exists("Point Objects", point2)) return 1;
            name = string.IsNullOrEmpty(userName) ? NewName(M[T]) : userName;
            return Fields(T, name, ("Point1", point1), ("Point2", point2), (P, prop));
        }
    }

    /// <summary>Area objects: corner points in order and a property.</summary>
    public abstract class AreaObjects : NamedObjects
    {
        internal AreaObjects(Model m) : base(m, "Area Objects") { }
        const string T = "Area Objects";

        public int GetNameList(ref int NumberNames, ref string[] MyName) => Names(M[T], ref NumberNames, ref MyName);
        public int GetProperty(string Name, ref string PropName) => Get(M[T], Name, "Property", ref PropName);

        public int GetPoints(string Name, ref int NumberPoints, ref string[] Point)
        {
            var t = M[T];
            var row = t.Find("Name", Name);
            if (row == null) return 1;
            Point = t.Get(row, "Points").Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries).Select(p => p.Trim()).ToArray();
            NumberPoints = Point.Length;
            return 0;
        }

        /// <summary>Adds an area over existing corner points and gives its name.</summary>
        public int AddByPoint(int NumberPoints, ref string[] Point, ref string Name, string PropName = "Default", string UserName = "")
        {
            if (NumberPoints < 3 || Point.Take(NumberPoints).Any(p => !Exists("Point Objects", p))) return 1;
            Name = string.IsNullOrEmpty(UserName) ? NewName(M[T]) : UserName;
            return Fields(T, Name, ("Points", string.Join(";", Point.Take(NumberPoints))), ("Property", PropName));
        }
    }

    /// <summary>Shell section properties of areas (table Area Sections).</summary>
    public abstract class AreaSections : Part
    {
        internal AreaSections(Model m) : base(m) { }
        public int GetShell_1(string Name, ref int ShellType, ref bool IncludeDrillingDOF, ref string MatProp, ref double MatAng,
                              ref double Thickness, ref double Bending, ref int Color, ref string Notes, ref string GUID)
        {
            var t = M["Area Sections"];
            var r = t.Find("Name", Name);
            if (r == null) return 1;
            ShellType = (int)t.Num(r, "ShellType"); MatProp = t.Get(r, "Material"); MatAng = t.Num(r, "MatAng");
            Thickness = t.Num(r, "Thickness"); Bending = t.Num(r, "Bending"); Color = (int)t.Num(r, "Color");
            Notes = t.Get(r, "Notes"); GUID = t.Get(r, "GUID");
            return 0;
        }
    }

    /// <summary>Load case names and types (table Load Cases; Type holds a case type by name or number).</summary>
    public abstract class LoadCaseList<TCase, TPattern> : Part where TCase : struct, Enum where TPattern : struct, Enum
    {
        internal LoadCaseList(Model m) : base(m) { }
        public int GetNameList(ref int NumberNames, ref string[] MyName) => Names(M["Load Cases"], ref NumberNames, ref MyName);

        public int GetTypeOAPI_1(string Name, ref TCase CaseType, ref int SubType, ref TPattern DesignType,
                                 ref int DesignTypeOption, ref int Auto)
        {
            var t = M["Load Cases"];
            var r = t.Find("Name", Name);
            if (r == null) return 1;
            if (!Enum.TryParse(t.Get(r, "Type"), true, out CaseType)) CaseType = default;
            SubType = (int)t.Num(r, "SubType");
            DesignType = (TPattern)Enum.ToObject(typeof(TPattern), (int)t.Num(r, "DesignType"));
            DesignTypeOption = (int)t.Num(r, "DesignTypeOption");
            Auto = (int)t.Num(r, "Auto");
            return 0;
        }
    }

    /// <summary>The analysis status of each load case (field Status; 4: run and finished).</summary>
    public abstract class CaseStatusList : Part
    {
        internal CaseStatusList(Model m) : base(m) { }
        public int GetCaseStatus(ref int NumberItems, ref string[] CaseName, ref int[] Status)
        {
            var t = M["Load Cases"];
            CaseName = t.Texts(t.Rows, "Name"); Status = t.Ints(t.Rows, "Status"); NumberItems = CaseName.Length;
            return 0;
        }
    }

    /// <summary>Material names, all or those of one type (field Type: 1 steel, 2 concrete, 6 rebar).</summary>
    public abstract class MaterialList<TMat> : Part where TMat : struct, Enum
    {
        internal MaterialList(Model m) : base(m) { }
        public int GetNameList(ref int NumberNames, ref string[] MyName, TMat MatType = default)
        {
            var t = M["Materials"];
            int type = Convert.ToInt32(MatType);
            MyName = t.Texts(t.Rows.Where(r => type == 0 || (int)t.Num(r, "Type") == type), "Name");
            NumberNames = MyName.Length;
            return 0;
        }
    }

    /// <summary>Load patterns (table Load Patterns; Type holds a pattern type by name or number).</summary>
    public abstract class LoadPatternList<TPattern> : Part where TPattern : struct, Enum
    {
        internal LoadPatternList(Model m) : base(m) { }
        const string T = "Load Patterns";
        public int GetNameList(ref int NumberNames, ref string[] MyName) => Names(M[T], ref NumberNames, ref MyName);

        public int GetLoadType(string Name, ref TPattern MyType)
        {
            string type = null;
            if (Get(M[T], Name, "Type", ref type) != 0) return 1;
            if (!Enum.TryParse(type, true, out MyType)) MyType = default;
            return 0;
        }

        public int GetSelfWTMultiplier(string Name, ref double SelfWTMultiplier)
        {
            string value = null;
            if (Get(M[T], Name, "SelfWtMult", ref value) != 0) return 1;
            SelfWTMultiplier = Model.Num(value);
            return 0;
        }
    }

    /// <summary>Load combinations (table Combinations: Name, Design, Cases as Case*Factor joined by ';').</summary>
    public abstract class ComboList : Part
    {
        internal ComboList(Model m) : base(m) { }
        const string T = "Combinations";
        public int GetNameList(ref int NumberNames, ref string[] MyName) => Names(M[T], ref NumberNames, ref MyName);

        /// <summary>For each design kind asked for, one combination named D + the kind's code + 1
        /// (DSTL1, DCON1, DAL1, DCF1) that adds every linear static load case at a factor of 1 (the
        /// stand-in has no design code to draw factors from). 1 when the model has no linear static case.</summary>
        public int AddDesignDefaultCombos(bool DesignSteel, bool DesignConcrete, bool DesignAluminum, bool DesignColdFormed)
        {
            var cases = M["Load Cases"];
            var statics = cases.Rows.Where(r => cases.Get(r, "Type") == "1" || string.Equals(cases.Get(r, "Type"), "LinearStatic",
                                                StringComparison.OrdinalIgnoreCase)).Select(r => cases.Get(r, "Name") + "*1").ToList();
            if (statics.Count == 0) return 1;
            var kinds = new[] { (DesignSteel, "STL", "Steel"), (DesignConcrete, "CON", "Concrete"),
                                (DesignAluminum, "AL", "Aluminum"), (DesignColdFormed, "CF", "ColdFormed") };
            foreach (var (wanted, code, design) in kinds.Where(k => k.Item1))
                Fields(T, "D" + code + "1", ("Design", design), ("Cases", string.Join(";", statics)));
            return 0;
        }
    }

    /// <summary>The degrees of freedom active in the analysis (table Active DOF, one row UX..RZ).</summary>
    internal static class ActiveDof
    {
        internal static readonly string[] Names = { "UX", "UY", "UZ", "RX", "RY", "RZ" };

        internal static int Set(Model m, bool[] dof)
        {
            if (dof == null || dof.Length != Names.Length) return 1;
            var t = m["Active DOF"];
            t.Rows.Clear();
            var row = new List<string>();
            t.Rows.Add(row);
            for (int i = 0; i < dof.Length; i++) t.Set(row, Names[i], dof[i] ? "True" : "False");
            return 0;
        }
    }

    /// <summary>A kind of load case definition: a case row of its type and its loads (table Case Loads).</summary>
    public abstract class CaseDefinition : Part
    {
        internal CaseDefinition(Model m, object type, int subType) : base(m) { this.type = type; this.subType = subType; }
        readonly object type;
        readonly int subType;

        /// <summary>Adds the case, or makes an existing one of this kind afresh, without loads.</summary>
        public int SetCase(string Name)
        {
            M["Case Loads"].Rows.RemoveAll(r => M["Case Loads"].Get(r, "Case") == Name);
            M["Load Cases"].Rows.Remove(M["Load Cases"].Find("Name", Name));
            return Fields("Load Cases", Name, ("Type", type), ("SubType", subType));
        }

        internal int Loads(string name, int n, string[] loadType, string[] loadName, string[] func, double[] sf, double[] tf, double[] at)
        {
            if (!M.CaseExists(name)) return 1;
            var t = M["Case Loads"];
            t.Rows.RemoveAll(r => t.Get(r, "Case") == name);
            for (int i = 0; i < n; i++)
            {
                var row = new List<string>();
                t.Rows.Add(row);
                t.Set(row, "Case", name); t.Set(row, "LoadType", loadType[i]); t.Set(row, "LoadName", loadName[i]);
                t.Set(row, "Function", func?[i] ?? ""); t.Set(row, "SF", sf[i]);
                t.Set(row, "TF", tf?[i] ?? 1.0); t.Set(row, "AT", at?[i] ?? 0.0);
            }
            return 0;
        }

        internal int Case(string name, params (string, object)[] values) => M.CaseExists(name) ? Fields("Load Cases", name, values) : 1;
    }

    /// <summary>Time-history functions from time and value pairs (tables Functions and Function Points).</summary>
    public abstract class TimeHistoryFunctions : Part
    {
        internal TimeHistoryFunctions(Model m) : base(m) { }

        /// <summary>Defines (or replaces) a user time-history function from time and value pairs.</summary>
        public int SetUser(string Name, int NumberItems, ref double[] MyTime, ref double[] Value)
        {
            Fields("Functions", Name, ("Type", "TimeHistoryUser"));
            var t = M["Function Points"];
            t.Rows.RemoveAll(r => t.Get(r, "Name") == Name);
            for (int i = 0; i < NumberItems; i++)
            {
                var row = new List<string>();
                t.Rows.Add(row);
                t.Set(row, "Name", Name); t.Set(row, "Time", MyTime[i]); t.Set(row, "Value", Value[i]);
            }
            return 0;
        }
    }

    /// <summary>The rows of a result table of joint or link motions (fields Obj, Elm, LoadCase,
    /// StepType, StepNum, U1..R3) for the cases selected for output.</summary>
    internal static class Motions
    {
        internal static int Read(Model m, string table, string name, ref int n, ref string[] obj, ref string[] elm, ref string[] loadCase,
                                 ref string[] stepType, ref double[] stepNum, ref double[] u1, ref double[] u2, ref double[] u3,
                                 ref double[] r1, ref double[] r2, ref double[] r3)
        {
            var t = m[table];
            var rows = m.Results(table, "Obj", name);
            n = rows.Count; obj = t.Texts(rows, "Obj"); elm = t.Texts(rows, "Elm"); loadCase = t.Texts(rows, "LoadCase");
            stepType = t.Texts(rows, "StepType"); stepNum = t.Nums(rows, "StepNum");
            u1 = t.Nums(rows, "U1"); u2 = t.Nums(rows, "U2"); u3 = t.Nums(rows, "U3");
            r1 = t.Nums(rows, "R1"); r2 = t.Nums(rows, "R2"); r3 = t.Nums(rows, "R3");
            return 0;
        }
    }
}
