// Stand-in for the Jet (MS Access) engine: Jet's functions and aggregates that SQLite lacks.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace JetStandIn
{
    /// <summary>
    /// Registers each nested SqliteFunction subclass with SQLite once, behind a lock and flag, so
    /// that translated Jet SQL can call these jet_ functions and aggregates.
    /// </summary>
    static class JetFunctions
    {
        static bool registered;

        internal static void EnsureRegistered()
        {
            lock (typeof(JetFunctions))
            {
                if (registered) return;
                foreach (var t in typeof(JetFunctions).GetNestedTypes(System.Reflection.BindingFlags.NonPublic))
                    if (typeof(SqliteFunction).IsAssignableFrom(t)) SqliteFunction.RegisterFunction(t);
                registered = true;
            }
        }

        static bool Null(object v) { return v == null || v is DBNull; }
        static double Num(object v) { return Convert.ToDouble(v is string ? Val((string)v) : v, CultureInfo.InvariantCulture); }
        static double Val(string s)
        {
            var m = Regex.Match(s ?? "", @"^\s*[-+]?(\d+\.?\d*|\.\d+)([eE][-+]?\d+)?");
            return m.Success ? double.Parse(m.Value, CultureInfo.InvariantCulture) : 0;
        }

        class Holder { public bool Set; public object Value; }

        [SqliteFunction(Name = "jet_first", Arguments = 1, FuncType = FunctionType.Aggregate)]
        class First : SqliteFunction
        {
            public override void Step(object[] args, int stepNumber, ref object contextData)
            {
                var h = (Holder)(contextData ?? (contextData = new Holder()));
                if (!h.Set) { h.Set = true; h.Value = args[0]; }
            }
            public override object Final(object contextData) { return contextData == null ? null : ((Holder)contextData).Value; }
        }

        [SqliteFunction(Name = "jet_last", Arguments = 1, FuncType = FunctionType.Aggregate)]
        class Last : SqliteFunction
        {
            public override void Step(object[] args, int stepNumber, ref object contextData)
            {
                var h = (Holder)(contextData ?? (contextData = new Holder()));
                h.Value = args[0];
            }
            public override object Final(object contextData) { return contextData == null ? null : ((Holder)contextData).Value; }
        }

        [SqliteFunction(Name = "jet_first_nn", Arguments = 1, FuncType = FunctionType.Aggregate)]
        class FirstNotNull : SqliteFunction
        {
            public override void Step(object[] args, int stepNumber, ref object contextData)
            {
                var h = (Holder)(contextData ?? (contextData = new Holder()));
                if (!h.Set && !Null(args[0])) { h.Set = true; h.Value = args[0]; }
            }
            public override object Final(object contextData) { return contextData == null ? null : ((Holder)contextData).Value; }
        }

        [SqliteFunction(Name = "jet_last_nn", Arguments = 1, FuncType = FunctionType.Aggregate)]
        class LastNotNull : SqliteFunction
        {
            public override void Step(object[] args, int stepNumber, ref object contextData)
            {
                var h = (Holder)(contextData ?? (contextData = new Holder()));
                if (!Null(args[0])) h.Value = args[0];
            }
            public override object Final(object contextData) { return contextData == null ? null : ((Holder)contextData).Value; }
        }

        [SqliteFunction(Name = "jet_stdev", Arguments = 1, FuncType = FunctionType.Aggregate)]
        class StDev : SqliteFunction
        {
            public override void Step(object[] args, int stepNumber, ref object contextData)
            {
                var l = (List<double>)(contextData ?? (contextData = new List<double>()));
                if (!Null(args[0])) l.Add(Num(args[0]));
            }
            public override object Final(object contextData)
            {
                var l = contextData as List<double>;
                if (l == null || l.Count < 2) return null;
                double mean = 0, sum = 0;
                foreach (double d in l) mean += d / l.Count;
                foreach (double d in l) sum += (d - mean) * (d - mean);
                return Math.Sqrt(sum / (l.Count - 1));
            }
        }

        [SqliteFunction(Name = "jet_nz", Arguments = -1, FuncType = FunctionType.Scalar)]
        class Nz : SqliteFunction
        {
            public override object Invoke(object[] args) { return !Null(args[0]) ? args[0] : args.Length > 1 ? args[1] : ""; }
        }

        [SqliteFunction(Name = "jet_int", Arguments = 1, FuncType = FunctionType.Scalar)]
        class Int : SqliteFunction
        {
            public override object Invoke(object[] args) { return Null(args[0]) ? null : (object)(long)Math.Floor(Num(args[0])); }
        }

        [SqliteFunction(Name = "jet_fix", Arguments = 1, FuncType = FunctionType.Scalar)]
        class Fix : SqliteFunction
        {
            public override object Invoke(object[] args) { return Null(args[0]) ? null : (object)(long)Math.Truncate(Num(args[0])); }
        }

        [SqliteFunction(Name = "jet_cint", Arguments = 1, FuncType = FunctionType.Scalar)]
        class CInt : SqliteFunction
        {
            /// <summary>
            /// Rounds half to even, as Jet's CInt does, but returns a long with no range check,
            /// where Jet raises an overflow outside the Integer range; CLng shares this function.
            /// </summary>
            public override object Invoke(object[] args) { return Null(args[0]) ? null : (object)(long)Math.Round(Num(args[0]), MidpointRounding.ToEven); }
        }

        [SqliteFunction(Name = "jet_cdbl", Arguments = 1, FuncType = FunctionType.Scalar)]
        class CDbl : SqliteFunction
        {
            /// <summary>
            /// Text is read through Val, so '12abc' gives 12 and 'abc' gives 0, where Jet's CDbl
            /// raises a type mismatch.
            /// </summary>
            public override object Invoke(object[] args) { return Null(args[0]) ? null : (object)Num(args[0]); }
        }

        [SqliteFunction(Name = "jet_val", Arguments = 1, FuncType = FunctionType.Scalar)]
        class ValFn : SqliteFunction
        {
            public override object Invoke(object[] args) { return Null(args[0]) ? null : (object)Val(Convert.ToString(args[0], CultureInfo.InvariantCulture)); }
        }

        [SqliteFunction(Name = "jet_cbool", Arguments = 1, FuncType = FunctionType.Scalar)]
        class CBool : SqliteFunction
        {
            /// <summary>
            /// True comes back as 1 here, where Jet's CBool gives -1, and non-numeric text reads as
            /// 0 (false) instead of raising a type mismatch.
            /// </summary>
            public override object Invoke(object[] args) { return Null(args[0]) ? null : (object)(Num(args[0]) != 0 ? 1L : 0L); }
        }

        [SqliteFunction(Name = "jet_cstr", Arguments = 1, FuncType = FunctionType.Scalar)]
        class CStr : SqliteFunction
        {
            public override object Invoke(object[] args) { return Null(args[0]) ? null : Convert.ToString(args[0], CultureInfo.InvariantCulture); }
        }

        [SqliteFunction(Name = "jet_cdate", Arguments = 1, FuncType = FunctionType.Scalar)]
        class CDate : SqliteFunction
        {
            public override object Invoke(object[] args)
            {
                return Null(args[0]) ? null : ((DateTime)JetTypes.Convert(args[0], typeof(DateTime))).ToString(JetTypes.DateFormat, CultureInfo.InvariantCulture);
            }
        }

        [SqliteFunction(Name = "jet_now", Arguments = 0, FuncType = FunctionType.Scalar)]
        class Now : SqliteFunction
        {
            public override object Invoke(object[] args) { return DateTime.Now.ToString(JetTypes.DateFormat, CultureInfo.InvariantCulture); }
        }

        [SqliteFunction(Name = "jet_sqr", Arguments = 1, FuncType = FunctionType.Scalar)]
        class Sqr : SqliteFunction
        {
            /// <summary>
            /// A negative argument gives NaN here, where Jet's Sqr raises an error.
            /// </summary>
            public override object Invoke(object[] args) { return Null(args[0]) ? null : (object)Math.Sqrt(Num(args[0])); }
        }

        [SqliteFunction(Name = "jet_left", Arguments = 2, FuncType = FunctionType.Scalar)]
        class Left : SqliteFunction
        {
            public override object Invoke(object[] args)
            {
                if (Null(args[0])) return null;
                string s = Convert.ToString(args[0], CultureInfo.InvariantCulture);
                return s.Substring(0, Math.Min(s.Length, (int)Num(args[1])));
            }
        }

        [SqliteFunction(Name = "jet_right", Arguments = 2, FuncType = FunctionType.Scalar)]
        class Right : SqliteFunction
        {
            public override object Invoke(object[] args)
            {
                if (Null(args[0])) return null;
                string s = Convert.ToString(args[0], CultureInfo.InvariantCulture);
                int n = Math.Min(s.Length, (int)Num(args[1]));
                return s.Substring(s.Length - n);
            }
        }

        [SqliteFunction(Name = "jet_format", Arguments = -1, FuncType = FunctionType.Scalar)]
        class Format : SqliteFunction
        {
            public override object Invoke(object[] args)
            {
                if (Null(args[0])) return null;
                string f = args.Length > 1 && !Null(args[1]) ? Convert.ToString(args[1]) : "";
                if (args[0] is string) return args[0];
                // Text comes back unformatted, including the dates that jet_cdate and jet_now
                // return as text, and the format string is read as a .NET numeric format, not
                // Jet's Format syntax.
                return Convert.ToDouble(args[0], CultureInfo.InvariantCulture).ToString(f, CultureInfo.CurrentCulture);
            }
        }
    }
}
