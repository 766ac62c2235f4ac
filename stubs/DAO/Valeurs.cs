// Stand-in for DAO: how Jet values are kept in SQLite and given back. Dates are text
// "yyyy-MM-dd HH:mm:ss" (so that comparison and ORDER BY follow time), Yes/No is -1/0, text and
// memo compare without regard to case (COLLATE NOCASE).
using System;
using System.Globalization;
using Mono.Data.Sqlite;

namespace DAO
{
    internal static class Valeurs
    {
        // A value as it is bound to an SQLite parameter.
        internal static object VersSqlite(object v)
        {
            if (v == null || v is DBNull) return DBNull.Value;
            if (v is Field) return VersSqlite(((Field)v).Value);
            if (v is DateTime) return JetSql.TexteDate((DateTime)v);
            if (v is bool) return (bool)v ? -1L : 0L;
            if (v is decimal) return (double)(decimal)v;
            if (v is float) return (double)(float)v;
            if (v is byte || v is short || v is int || v is ushort || v is uint || v is sbyte) return Convert.ToInt64(v);
            if (v is Enum) return Convert.ToInt64(v);
            if (v is char) return v.ToString();
            return v;
        }

        // The value read from a reader column, as SQLite stored it (no conversion by declared type).
        internal static object Brute(SqliteDataReader r, int i)
        {
            if (r.IsDBNull(i)) return DBNull.Value;
            object v;
            try { v = r.GetValue(i); }
            catch (Exception) { v = r.GetString(i); }
            if (v is bool) return (bool)v ? -1L : 0L;
            if (v is DateTime) return JetSql.TexteDate((DateTime)v);
            if (v is decimal) return (double)(decimal)v;
            if (v is int || v is short || v is byte) return Convert.ToInt64(v);
            if (v is float) return (double)(float)v;
            return v;
        }

        // A stored value as the DAO type of its field gives it back; type 0 is an expression
        // column with no declared type.
        internal static object VersDao(object v, short type)
        {
            if (v == null || v is DBNull) return DBNull.Value;
            try
            {
                switch (type)
                {
                    case 1: return Convert.ToDouble(v, CultureInfo.InvariantCulture) != 0;
                    case 2: return Convert.ToByte(v, CultureInfo.InvariantCulture);
                    case 3: return Convert.ToInt16(v, CultureInfo.InvariantCulture);
                    case 4: return Convert.ToInt32(v, CultureInfo.InvariantCulture);
                    case 5: case 20: return Convert.ToDecimal(v, CultureInfo.InvariantCulture);
                    case 6: return Convert.ToSingle(v, CultureInfo.InvariantCulture);
                    case 7: return Convert.ToDouble(v, CultureInfo.InvariantCulture);
                    case 8: { var d = JetSql.EnDate(v); return d.HasValue ? (object)d.Value : v; }
                    case 9: case 11: return v is string ? System.Text.Encoding.Default.GetBytes((string)v) : v;
                    case 10: case 12: return v is string ? v : (v is byte[] ? System.Text.Encoding.Default.GetString((byte[])v) : Convert.ToString(v, CultureInfo.InvariantCulture));
                    case 15: return v;
                }
            }
            catch (FormatException) { return v; }
            catch (OverflowException) { return v; }
            catch (InvalidCastException) { return v; }
            // an expression: whole numbers are Long when they fit, text in our date form is a date
            if (v is long)
            {
                long l = (long)v;
                return l >= int.MinValue && l <= int.MaxValue ? (object)(int)l : (object)(double)l;
            }
            if (v is string && ((string)v).Length == 19 && ((string)v)[4] == '-' && ((string)v)[13] == ':')
            {
                DateTime d;
                if (DateTime.TryParseExact((string)v, JetSql.FormatDate, CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return d;
            }
            return v;
        }

        // A value the code assigns to a field, converted as Jet converted it for the field type
        // (text read with the machine's regional settings). Error 3421 when it cannot be.
        internal static object PourChamp(object v, short type, string nom)
        {
            if (v is Field) v = ((Field)v).Value;
            if (v == null || v is DBNull) return DBNull.Value;
            try
            {
                switch (type)
                {
                    case 1:
                        if (v is string) { string s = ((string)v).Trim(); if (s.Equals("Yes", StringComparison.OrdinalIgnoreCase) || s.Equals("True", StringComparison.OrdinalIgnoreCase) || s.Equals("Vrai", StringComparison.OrdinalIgnoreCase) || s.Equals("Oui", StringComparison.OrdinalIgnoreCase)) return true; if (s.Equals("No", StringComparison.OrdinalIgnoreCase) || s.Equals("False", StringComparison.OrdinalIgnoreCase) || s.Equals("Faux", StringComparison.OrdinalIgnoreCase) || s.Equals("Non", StringComparison.OrdinalIgnoreCase)) return false; }
                        return Convert.ToDouble(v, CultureInfo.CurrentCulture) != 0;
                    case 2: return Convert.ToByte(Arrondi(v));
                    case 3: return Convert.ToInt16(Arrondi(v));
                    case 4: return Convert.ToInt32(Arrondi(v));
                    case 5: case 20: return Convert.ToDecimal(v is string ? Nombre((string)v) : v, CultureInfo.CurrentCulture);
                    case 6: return Convert.ToSingle(v is string ? Nombre((string)v) : v, CultureInfo.CurrentCulture);
                    case 7: return Convert.ToDouble(v is string ? Nombre((string)v) : v, CultureInfo.CurrentCulture);
                    case 8:
                        if (v is DateTime) return v;
                        if (v is string)
                        {
                            if (((string)v).Trim().Length == 0) return DBNull.Value;
                            return DateTime.Parse((string)v, CultureInfo.CurrentCulture);
                        }
                        return DateTime.FromOADate(Convert.ToDouble(v, CultureInfo.CurrentCulture));
                    case 10: case 12:
                        if (v is string) return v;
                        if (v is DateTime) return ((DateTime)v).ToString(CultureInfo.CurrentCulture);
                        if (v is bool) return (bool)v ? "True" : "False";
                        return Convert.ToString(v, CultureInfo.CurrentCulture);
                    default: return v;
                }
            }
            catch (Exception e) when (e is FormatException || e is InvalidCastException || e is OverflowException)
            {
                throw Erreur.Nouvelle(Erreur.ValeurInvalide, "Data type conversion error. (" + nom + ")");
            }
        }

        static object Nombre(string s)
        {
            s = s.Trim();
            if (s.Length == 0) return 0;
            return s;
        }

        // Jet rounds (banker's rounding, as CLng) a fraction stored into a whole-number field.
        static object Arrondi(object v)
        {
            if (v is string) { string s = ((string)v).Trim(); if (s.Length == 0) return 0; v = double.Parse(s, CultureInfo.CurrentCulture); }
            if (v is bool) return (bool)v ? -1 : 0;
            if (v is double || v is float || v is decimal) return Math.Round(Convert.ToDouble(v));
            return v;
        }

        // Jet comparison of two values for Seek and index order: Null first, text without case.
        internal static int Comparer(object a, object b)
        {
            bool na = a == null || a is DBNull, nb = b == null || b is DBNull;
            if (na || nb) return na == nb ? 0 : (na ? -1 : 1);
            if (a is string || b is string)
            {
                if (a is string && b is string)
                    return string.Compare((string)a, (string)b, CultureInfo.CurrentCulture, CompareOptions.IgnoreCase);
                try { return Convert.ToDouble(a, CultureInfo.CurrentCulture).CompareTo(Convert.ToDouble(b, CultureInfo.CurrentCulture)); }
                catch { return string.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.OrdinalIgnoreCase); }
            }
            if (a is DateTime || b is DateTime)
            {
                var da = JetSql.EnDate(a); var db = JetSql.EnDate(b);
                return Nullable.Compare(da, db);
            }
            if (a is bool) a = (bool)a ? -1 : 0;
            if (b is bool) b = (bool)b ? -1 : 0;
            return Convert.ToDouble(a).CompareTo(Convert.ToDouble(b));
        }
    }
}
