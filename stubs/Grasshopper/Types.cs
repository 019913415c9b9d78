// Stand-in for Grasshopper's goo types (Grasshopper.Kernel.Types): the wrappers that carry values
// on wires, with the casts Grasshopper makes between them.
using System;
using System.Globalization;
using Rhino.Geometry;

namespace Grasshopper.Kernel.Types
{
    /// <summary>
    /// Each goo keeps its value in m_value. Every CastFrom first unwraps a goo to its
    /// ScriptVariable, so a cast between goo types works on the raw value. GH_Number, GH_Integer,
    /// GH_Boolean and GH_String convert numbers through TryNumber and TryFromNumber.
    /// GH_Convert.ToGoo chooses the goo for a raw value and falls back to GH_ObjectWrapper.
    /// </summary>
    public interface IGH_Goo
    {
        bool IsValid { get; }
        string TypeName { get; }
        bool CastFrom(object source);
        bool CastTo<Q>(out Q target);
        object ScriptVariable();
        IGH_Goo Duplicate();
    }

    public abstract class GH_Goo<T> : IGH_Goo
    {
        public T m_value;

        protected GH_Goo() { }
        protected GH_Goo(T value) => m_value = value;

        public virtual T Value { get => m_value; set => m_value = value; }
        public virtual bool IsValid => m_value != null;
        public virtual string TypeName => typeof(T).Name;

        public virtual bool CastFrom(object source)
        {
            source = Unwrap(source);
            if (source is T value)
            {
                m_value = value;
                return true;
            }
            return false;
        }

        public virtual bool CastTo<Q>(out Q target)
        {
            if (m_value is Q q)
            {
                target = q;
                return true;
            }
            target = default;
            return false;
        }

        public virtual object ScriptVariable() => m_value;
        /// <summary>
        /// MemberwiseClone copies only the wrapper, so a duplicated GH_Mesh, GH_Brep or GH_Curve
        /// shares its geometry object with the original. Grasshopper's geometric goo duplicate the
        /// geometry itself.
        /// </summary>
        public virtual IGH_Goo Duplicate() => (IGH_Goo)MemberwiseClone();
        public override string ToString() => m_value == null ? "<null>" : Convert.ToString(m_value, CultureInfo.InvariantCulture);

        /// <summary>A goo handed to CastFrom stands for its value.</summary>
        protected static object Unwrap(object source) => source is IGH_Goo goo ? goo.ScriptVariable() : source;

        protected static bool TryNumber(object source, out double number)
        {
            switch (source)
            {
                case double d: number = d; return true;
                case float f: number = f; return true;
                case int i: number = i; return true;
                case long l: number = l; return true;
                case bool b: number = b ? 1 : 0; return true;
                case Enum e: number = Convert.ToInt64(e); return true;
                case string s: return double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, out number);
                default: number = 0; return false;
            }
        }

        /// <summary>Numbers cast to the numeric types, to bool (not zero) and to enums.</summary>
        protected static bool TryFromNumber<Q>(double number, out Q target)
        {
            object value = null;
            var type = typeof(Q);
            if (type == typeof(double) || type == typeof(object)) value = number;
            else if (type == typeof(int)) value = (int)Math.Round(number);
            else if (type == typeof(bool)) value = number != 0;
            else if (type.IsEnum) value = Enum.ToObject(type, (int)Math.Round(number));
            else if (type == typeof(string)) value = number.ToString(CultureInfo.InvariantCulture);
            else if (type == typeof(GH_Number)) value = new GH_Number(number);
            else if (type == typeof(GH_Integer)) value = new GH_Integer((int)Math.Round(number));
            target = value is Q q ? q : default;
            return value != null;
        }
    }

    public class GH_Number : GH_Goo<double>
    {
        public GH_Number() { }
        public GH_Number(double value) : base(value) { }
        public override bool IsValid => !double.IsNaN(m_value);
        public override string TypeName => "Number";
        public override bool CastFrom(object source)
        {
            if (!TryNumber(Unwrap(source), out var n)) return false;
            m_value = n;
            return true;
        }
        public override bool CastTo<Q>(out Q target) => TryFromNumber(m_value, out target);
    }

    public class GH_Integer : GH_Goo<int>
    {
        public GH_Integer() { }
        public GH_Integer(int value) : base(value) { }
        public override bool IsValid => true;
        public override string TypeName => "Integer";
        public override bool CastFrom(object source)
        {
            if (!TryNumber(Unwrap(source), out var n)) return false;
            m_value = (int)Math.Round(n);
            return true;
        }
        public override bool CastTo<Q>(out Q target) => TryFromNumber(m_value, out target);
    }

    public class GH_Boolean : GH_Goo<bool>
    {
        public GH_Boolean() { }
        public GH_Boolean(bool value) : base(value) { }
        public override bool IsValid => true;
        public override string TypeName => "Boolean";
        public override bool CastFrom(object source)
        {
            source = Unwrap(source);
            if (source is string s && bool.TryParse(s, out var b)) { m_value = b; return true; }
            if (!TryNumber(source, out var n)) return false;
            m_value = n != 0;
            return true;
        }
        public override bool CastTo<Q>(out Q target) => base.CastTo(out target) || TryFromNumber(m_value ? 1 : 0, out target);
    }

    public class GH_String : GH_Goo<string>
    {
        public GH_String() { }
        public GH_String(string value) : base(value) { }
        public override string TypeName => "Text";
        public override bool CastFrom(object source)
        {
            source = Unwrap(source);
            if (source == null) return false;
            m_value = Convert.ToString(source, CultureInfo.InvariantCulture);
            return true;
        }
        public override bool CastTo<Q>(out Q target)
        {
            if (base.CastTo(out target)) return true;
            if (m_value != null && typeof(Q) == typeof(bool) && bool.TryParse(m_value, out var b)) { target = (Q)(object)b; return true; }
            return TryNumber(m_value, out var n) && TryFromNumber(n, out target);
        }
    }

    public class GH_Point : GH_Goo<Point3d>
    {
        public GH_Point() { }
        public GH_Point(Point3d value) : base(value) { }
        public override bool IsValid => m_value.IsValid;
        public override string TypeName => "Point";
        public override bool CastFrom(object source)
        {
            source = Unwrap(source);
            if (source is Point3f f) source = new Point3d(f);
            if (source is string s)
            {
                var parts = s.Trim('{', '}', '(', ')', ' ').Split(',');
                if (parts.Length != 3) return false;
                var xyz = new double[3];
                for (int i = 0; i < 3; i++)
                    if (!double.TryParse(parts[i], NumberStyles.Float, CultureInfo.InvariantCulture, out xyz[i])) return false;
                source = new Point3d(xyz[0], xyz[1], xyz[2]);
            }
            return base.CastFrom(source);
        }
        public override bool CastTo<Q>(out Q target)
        {
            if (typeof(Q) == typeof(Vector3d)) { target = (Q)(object)new Vector3d(m_value); return true; }
            return base.CastTo(out target);
        }
    }

    public class GH_Vector : GH_Goo<Vector3d>
    {
        public GH_Vector() { }
        public GH_Vector(Vector3d value) : base(value) { }
        public override bool IsValid => m_value.IsValid;
        public override string TypeName => "Vector";
        public override bool CastFrom(object source)
        {
            source = Unwrap(source);
            return base.CastFrom(source is Point3d p ? new Vector3d(p) : source);
        }
    }

    public class GH_Plane : GH_Goo<Plane>
    {
        public GH_Plane() { }
        public GH_Plane(Plane value) : base(value) { }
        public override string TypeName => "Plane";
        /// <summary>A point becomes the plane parallel to world XY through it.</summary>
        public override bool CastFrom(object source)
        {
            source = Unwrap(source);
            return base.CastFrom(source is Point3d p ? new Plane(p, Vector3d.XAxis, Vector3d.YAxis) : source);
        }
    }

    public class GH_Transform : GH_Goo<Transform>
    {
        public GH_Transform() { }
        public GH_Transform(Transform value) : base(value) { }
        public override string TypeName => "Transform";
    }

    public class GH_Mesh : GH_Goo<Mesh>
    {
        public GH_Mesh() { }
        public GH_Mesh(Mesh value) : base(value) { }
        public override string TypeName => "Mesh";
    }

    public class GH_Brep : GH_Goo<Brep>
    {
        public GH_Brep() { }
        public GH_Brep(Brep value) : base(value) { }
        public override string TypeName => "Brep";
    }

    public class GH_Curve : GH_Goo<Curve>
    {
        public GH_Curve() { }
        public GH_Curve(Curve value) : base(value) { }
        public override string TypeName => "Curve";
        public override bool CastFrom(object source)
        {
            source = Unwrap(source);
            return base.CastFrom(source is Line line ? new LineCurve(line) : source);
        }
    }

    /// <summary>Carries any object that has no goo of its own.</summary>
    public class GH_ObjectWrapper : GH_Goo<object>
    {
        public GH_ObjectWrapper() { }
        public GH_ObjectWrapper(object value) : base(value) { }
        public override string TypeName => m_value?.GetType().Name ?? "Null";
        public override bool CastFrom(object source)
        {
            m_value = Unwrap(source);
            return true;
        }
    }

    public static class GH_Convert
    {
        /// <summary>Wraps a value in the goo Grasshopper uses for its type.</summary>
        public static IGH_Goo ToGoo(object data)
        {
            switch (data)
            {
                case null: return null;
                case IGH_Goo goo: return goo;
                case double d: return new GH_Number(d);
                case float f: return new GH_Number(f);
                case int i: return new GH_Integer(i);
                case Enum e: return new GH_Integer(Convert.ToInt32(e));
                case bool b: return new GH_Boolean(b);
                case string s: return new GH_String(s);
                case Point3d p: return new GH_Point(p);
                case Point3f p: return new GH_Point(new Point3d(p));
                case Vector3d v: return new GH_Vector(v);
                case Plane p: return new GH_Plane(p);
                case Transform t: return new GH_Transform(t);
                case Mesh m: return new GH_Mesh(m);
                case Brep b: return new GH_Brep(b);
                case Curve c: return new GH_Curve(c);
                case Line l: return new GH_Curve(new LineCurve(l));
                default: return new GH_ObjectWrapper(data);
            }
        }
    }
}
