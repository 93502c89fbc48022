// Stand-in for the Jet (MS Access) engine: Jet column types and .NET values to and from SQLite storage.
using System;
using System.Data;
using System.Data.Common;
using System.Data.OleDb;
using System.Globalization;
using Mono.Data.Sqlite;

namespace JetStandIn
{
    static class JetTypes
    {
        internal const string DateFormat = "yyyy-MM-dd HH:mm:ss";

        internal static string BaseName(string decl)
        {
            if (decl == null) return "";
            int p = decl.IndexOf('(');
            if (p >= 0) decl = decl.Substring(0, p);
            return decl.Trim().ToUpperInvariant();
        }

        internal static int Length(string decl)
        {
            int p = decl == null ? -1 : decl.IndexOf('(');
            int n;
            if (p < 0 || !int.TryParse(decl.Substring(p + 1).TrimEnd(')', ' ').Split(',')[0], out n)) return 0;
            return n;
        }

        internal static Type FromDeclared(string decl)
        {
            switch (BaseName(decl))
            {
                case "": return null;
                case "LONG": case "INTEGER": case "INT": case "COUNTER": case "AUTOINCREMENT": case "AUTONUMBER":
                case "LONGINTEGER": case "INT4": case "MEDIUMINT": case "IDENTITY":
                    return typeof(int);
                case "BIGINT": case "INT8": return typeof(long);
                case "SHORT": case "SMALLINT": case "INT2": case "INTEGER2": return typeof(short);
                case "BYTE": case "TINYINT": case "INTEGER1": return typeof(byte);
                case "SINGLE": case "FLOAT4": case "IEEESINGLE": return typeof(float);
                case "DOUBLE": case "FLOAT": case "REAL": case "NUMBER": case "FLOAT8": case "IEEEDOUBLE": case "DOUBLE PRECISION": return typeof(double);
                case "CURRENCY": case "MONEY": case "DECIMAL": case "NUMERIC": case "DEC": case "NUM": return typeof(decimal);
                case "YESNO": case "BIT": case "BOOLEAN": case "BOOL": case "LOGICAL": case "LOGICAL1": return typeof(bool);
                case "DATETIME": case "DATE": case "TIME": case "TIMESTAMP": return typeof(DateTime);
                case "BLOB": case "BINARY": case "VARBINARY": case "LONGBINARY": case "OLEOBJECT": case "IMAGE": case "GENERAL": return typeof(byte[]);
                case "GUID": case "UNIQUEIDENTIFIER": return typeof(Guid);
                default:
                    string b = BaseName(decl);
                    if (b.Contains("INT")) return typeof(int);
                    if (b.Contains("REAL") || b.Contains("FLOA") || b.Contains("DOUB")) return typeof(double);
                    return typeof(string);
            }
        }

        internal static Type ColumnType(SqliteDataReader r, int i)
        {
            Type t = FromDeclared(r.GetDataTypeName(i));
            if (t != null) return t;
            Type v = r.GetFieldType(i);
            if (v == typeof(long) || v == typeof(int) || v == typeof(short) || v == typeof(byte)) return typeof(int);
            if (v == typeof(double) || v == typeof(float)) return typeof(double);
            if (v == typeof(byte[])) return typeof(byte[]);
            if (v == typeof(string)) return typeof(string);
            return typeof(object);
        }

        internal static object FromStorage(SqliteDataReader r, int i, Type t)
        {
            if (r.IsDBNull(i)) return DBNull.Value;
            object v = r.GetValue(i);
            return Convert(v, t);
        }

        internal static object Convert(object v, Type t)
        {
            if (v == null || v is DBNull) return DBNull.Value;
            if (t == typeof(object) || v.GetType() == t) return v;
            try
            {
                if (t == typeof(bool))
                {
                    if (v is string) { string s = ((string)v).Trim(); long n; if (long.TryParse(s, out n)) return n != 0; return bool.Parse(s); }
                    return System.Convert.ToDouble(v, CultureInfo.InvariantCulture) != 0;
                }
                if (t == typeof(DateTime))
                {
                    if (v is string) return DateTime.Parse((string)v, CultureInfo.InvariantCulture);
                    if (v is double) return DateTime.FromOADate((double)v);
                }
                if (t == typeof(Guid)) return v is byte[] ? new Guid((byte[])v) : new Guid(System.Convert.ToString(v, CultureInfo.InvariantCulture));
                if (t == typeof(string) && v is DateTime) return ((DateTime)v).ToString(CultureInfo.CurrentCulture);
                if (t == typeof(byte[])) return v is string ? System.Text.Encoding.UTF8.GetBytes((string)v) : v;
                if (t == typeof(int) && v is long && ((long)v > int.MaxValue || (long)v < int.MinValue)) return v;
                if (v is string && t != typeof(string))
                {
                    double d;
                    if (!double.TryParse((string)v, NumberStyles.Float, CultureInfo.InvariantCulture, out d)) return v;
                    v = d;
                }
                return System.Convert.ChangeType(v, t, CultureInfo.InvariantCulture);
            }
            catch (FormatException) { return v; }
            catch (InvalidCastException) { return v; }
            catch (OverflowException) { return v; }
        }

        // A parameter's value as SQLite keeps it: Yes/No as 1/0, dates as text, Single as its shortest decimal.
        internal static object ToStorage(DbParameter p)
        {
            object v = p.Value;
            if (v == null || v is DBNull) return DBNull.Value;
            var jp = p as JetParameter;
            if (jp != null && jp.DbTypeSet)
            {
                if (p.DbType == DbType.Boolean && !(v is bool)) v = Convert(v, typeof(bool));
                else if ((p.DbType == DbType.DateTime || p.DbType == DbType.Date) && v is string) v = Convert(v, typeof(DateTime));
            }
            if (v is bool) return (bool)v ? 1L : 0L;
            if (v is DateTime) return ((DateTime)v).ToString(DateFormat, CultureInfo.InvariantCulture);
            if (v is float) return double.Parse(((float)v).ToString("R", CultureInfo.InvariantCulture), CultureInfo.InvariantCulture);
            if (v is decimal) return (double)(decimal)v;
            if (v is Guid) return ((Guid)v).ToString("B");
            if (v is char) return v.ToString();
            if (v is Enum) return System.Convert.ToInt64(v);
            if (v is byte || v is sbyte || v is short || v is ushort || v is int || v is uint) return System.Convert.ToInt64(v);
            return v;
        }

        internal static DbType DbTypeOf(Type t)
        {
            switch (Type.GetTypeCode(t))
            {
                case TypeCode.Boolean: return DbType.Boolean;
                case TypeCode.Byte: return DbType.Byte;
                case TypeCode.Int16: return DbType.Int16;
                case TypeCode.Int32: return DbType.Int32;
                case TypeCode.Int64: return DbType.Int64;
                case TypeCode.Single: return DbType.Single;
                case TypeCode.Double: return DbType.Double;
                case TypeCode.Decimal: return DbType.Decimal;
                case TypeCode.DateTime: return DbType.DateTime;
                case TypeCode.String: return DbType.String;
            }
            if (t == typeof(Guid)) return DbType.Guid;
            if (t == typeof(byte[])) return DbType.Binary;
            return DbType.Object;
        }

        /// <summary>
        /// Used for OleDbParameter's inferred OleDbType. Here decimal gives Currency, DateTime
        /// gives Date, string gives WChar and byte[] gives Binary. System.Data.OleDb infers
        /// Decimal, DBTimeStamp, VarWChar and VarBinary for those values.
        /// </summary>
        internal static OleDbType OleDbTypeCode(Type t)
        {
            switch (Type.GetTypeCode(t))
            {
                case TypeCode.Boolean: return OleDbType.Boolean;
                case TypeCode.Byte: return OleDbType.UnsignedTinyInt;
                case TypeCode.Int16: return OleDbType.SmallInt;
                case TypeCode.Int32: return OleDbType.Integer;
                case TypeCode.Int64: return OleDbType.BigInt;
                case TypeCode.Single: return OleDbType.Single;
                case TypeCode.Double: return OleDbType.Double;
                case TypeCode.Decimal: return OleDbType.Currency;
                case TypeCode.DateTime: return OleDbType.Date;
                case TypeCode.String: return OleDbType.WChar;
            }
            if (t == typeof(Guid)) return OleDbType.Guid;
            if (t == typeof(byte[])) return OleDbType.Binary;
            return OleDbType.Variant;
        }

        internal static DbType DbTypeOf(OleDbType t)
        {
            switch (t)
            {
                case OleDbType.Boolean: return DbType.Boolean;
                case OleDbType.UnsignedTinyInt: return DbType.Byte;
                case OleDbType.TinyInt: return DbType.SByte;
                case OleDbType.SmallInt: return DbType.Int16;
                case OleDbType.Integer: return DbType.Int32;
                case OleDbType.BigInt: return DbType.Int64;
                case OleDbType.Single: return DbType.Single;
                case OleDbType.Double: return DbType.Double;
                case OleDbType.Currency: return DbType.Currency;
                case OleDbType.Decimal: case OleDbType.Numeric: case OleDbType.VarNumeric: return DbType.Decimal;
                case OleDbType.Date: case OleDbType.DBTimeStamp: case OleDbType.Filetime: return DbType.DateTime;
                case OleDbType.DBDate: return DbType.Date;
                case OleDbType.DBTime: return DbType.Time;
                case OleDbType.Guid: return DbType.Guid;
                case OleDbType.Binary: case OleDbType.VarBinary: case OleDbType.LongVarBinary: return DbType.Binary;
                // Here Char gives AnsiString, while System.Data.OleDb gives AnsiStringFixedLength.
                case OleDbType.Char: case OleDbType.VarChar: case OleDbType.LongVarChar: return DbType.AnsiString;
                case OleDbType.Variant: case OleDbType.Empty: return DbType.Object;
            }
            // Every OleDbType without a case lands here as String. That includes WChar, which
            // System.Data.OleDb maps to StringFixedLength. It also includes UnsignedSmallInt,
            // UnsignedInt and UnsignedBigInt, which System.Data.OleDb maps to UInt16, UInt32 and
            // UInt64.
            return DbType.String;
        }
    }
}
