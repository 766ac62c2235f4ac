// Stand-in for DAO: the Jet SQL dialect the code writes, turned into SQLite SQL, and the Jet
// functions that SQL calls (registered as SQLite functions).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text;
using Mono.Data.Sqlite;

namespace DAO
{
    internal enum TypeJeton { Espace, Mot, Chaine, Date, Crochet, Nombre, Symbole }

    internal sealed class Jeton
    {
        internal TypeJeton Type;
        internal string Texte;
        internal int Debut;
        internal Jeton(TypeJeton t, string s) { Type = t; Texte = s; }
        internal bool Est(string mot) { return Type == TypeJeton.Mot && string.Equals(Texte, mot, StringComparison.OrdinalIgnoreCase); }
        public override string ToString() { return Texte; }
    }

    internal static class JetSql
    {
        internal const string FormatDate = "yyyy-MM-dd HH:mm:ss";

        // ---- tokens ----------------------------------------------------------------------------
        internal static List<Jeton> Decouper(string sql)
        {
            var l = new List<Jeton>();
            int i = 0, n = sql.Length;
            while (i < n)
            {
                char c = sql[i];
                int d = i;
                if (char.IsWhiteSpace(c))
                {
                    while (i < n && char.IsWhiteSpace(sql[i])) i++;
                    l.Add(new Jeton(TypeJeton.Espace, sql.Substring(d, i - d)));
                }
                else if (c == '\'' || c == '"')
                {
                    var sb = new StringBuilder();
                    i++;
                    while (i < n)
                    {
                        if (sql[i] == c)
                        {
                            if (i + 1 < n && sql[i + 1] == c) { sb.Append(c); i += 2; continue; }
                            i++; break;
                        }
                        sb.Append(sql[i]); i++;
                    }
                    l.Add(new Jeton(TypeJeton.Chaine, sb.ToString()));
                }
                else if (c == '[')
                {
                    int f = sql.IndexOf(']', i + 1);
                    if (f < 0) f = n - 1;
                    l.Add(new Jeton(TypeJeton.Crochet, sql.Substring(i + 1, f - i - 1)));
                    i = f + 1;
                }
                else if (c == '#' && FinDate(sql, i) > 0)
                {
                    int f = FinDate(sql, i);
                    l.Add(new Jeton(TypeJeton.Date, sql.Substring(i + 1, f - i - 1)));
                    i = f + 1;
                }
                else if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(sql[i + 1])))
                {
                    while (i < n && (char.IsDigit(sql[i]) || sql[i] == '.')) i++;
                    if (i < n && (sql[i] == 'e' || sql[i] == 'E') && i + 1 < n && (char.IsDigit(sql[i + 1]) || sql[i + 1] == '-' || sql[i + 1] == '+'))
                    {
                        i += 2;
                        while (i < n && char.IsDigit(sql[i])) i++;
                    }
                    l.Add(new Jeton(TypeJeton.Nombre, sql.Substring(d, i - d)));
                }
                else if (char.IsLetter(c) || c == '_' || c == '@' || c == '$')
                {
                    while (i < n && (char.IsLetterOrDigit(sql[i]) || sql[i] == '_' || sql[i] == '$' || sql[i] == '@')) i++;
                    l.Add(new Jeton(TypeJeton.Mot, sql.Substring(d, i - d)));
                }
                else
                {
                    if (i + 1 < n && ((c == '<' && (sql[i + 1] == '>' || sql[i + 1] == '=')) || (c == '>' && sql[i + 1] == '=') || (c == '!' && sql[i + 1] == '=') || (c == '|' && sql[i + 1] == '|')))
                        i += 2;
                    else
                        i++;
                    l.Add(new Jeton(TypeJeton.Symbole, sql.Substring(d, i - d)));
                }
                l[l.Count - 1].Debut = d;
            }
            return l;
        }

        static int FinDate(string sql, int debut)
        {
            int f = sql.IndexOf('#', debut + 1);
            if (f < 0 || f - debut > 40) return -1;
            string s = sql.Substring(debut + 1, f - debut - 1);
            if (s.Length == 0 || !char.IsDigit(s[0])) return -1;
            foreach (char ch in s)
                if (!(char.IsLetterOrDigit(ch) || ch == '/' || ch == '-' || ch == ':' || ch == ' ' || ch == '.')) return -1;
            return f;
        }

        // ---- literals --------------------------------------------------------------------------
        internal static string Chaine(string s) { return "'" + s.Replace("'", "''") + "'"; }

        internal static string Nom(string s) { return "\"" + s.Replace("\"", "\"\"") + "\""; }

        // A #date# literal is month/day/year; when that is no date, Jet reads it as day/month/year.
        internal static DateTime LireDateJet(string s)
        {
            string[] us = { "M/d/yyyy", "M/d/yyyy H:m:s", "M/d/yyyy H:m", "M/d/yyyy h:m:s tt", "M/d/yy", "M-d-yyyy", "yyyy-M-d", "yyyy-M-d H:m:s", "yyyy/M/d", "H:m:s", "H:m" };
            string[] fr = { "d/M/yyyy", "d/M/yyyy H:m:s", "d/M/yyyy H:m", "d/M/yy", "d-M-yyyy", "d.M.yyyy" };
            DateTime d;
            s = s.Trim();
            if (DateTime.TryParseExact(s, us, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, out d)) return d;
            if (DateTime.TryParseExact(s, fr, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, out d)) return d;
            if (DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, out d)) return d;
            throw Erreur.Nouvelle(Erreur.SyntaxeSql, "Syntax error in date in query expression '#" + s + "#'.");
        }

        internal static string TexteDate(DateTime d) { return d.ToString(FormatDate, CultureInfo.InvariantCulture); }

        // ---- Jet SQL to SQLite ------------------------------------------------------------------
        // Returns the SQLite text; parametres receives the names of a PARAMETERS clause, and the
        // bracketed references to them become @names.
        internal static string Traduire(string sql, List<string> parametres = null)
        {
            var t = Decouper(sql);
            var noms = parametres ?? new List<string>();
            // PARAMETERS a Text (255), b Long;
            int p = Suivant(t, -1);
            if (p >= 0 && t[p].Est("PARAMETERS"))
            {
                // The types declared in the PARAMETERS clause are dropped here, so each value is
                // bound as given. Jet converts every parameter value to its declared type.
                noms.AddRange(NomsParametres(sql));
                int fin = p + 1;
                while (fin < t.Count && t[fin].Texte != ";") fin++;
                t.RemoveRange(0, Math.Min(fin + 1, t.Count));
            }
            var ps = new HashSet<string>(noms, StringComparer.OrdinalIgnoreCase);

            // DELETE [DISTINCTROW] t.* FROM t  ->  DELETE FROM t
            p = Suivant(t, -1);
            if (p >= 0 && t[p].Est("DELETE"))
            {
                int f = p + 1;
                string cible = null;
                for (; f < t.Count && !t[f].Est("FROM"); f++)
                    if (t[f].Texte == "*" && Precede(t, f, ".")) cible = t[Precedent(t, Precedent(t, f))].Texte;
                if (f < t.Count) { t.RemoveRange(p + 1, f - p - 1); t.Insert(p + 1, new Jeton(TypeJeton.Espace, " ")); }
                // DELETE t.* FROM t LEFT JOIN u ON ... WHERE ...: Jet deletes the rows of t that the join selects.
                if (t.Exists(j => j.Est("JOIN")))
                {
                    f = p + 2;
                    if (cible == null) cible = t[Suivant(t, f)].Texte;
                    int fin = t.Count;
                    while (Precedent(t, fin) >= 0 && t[Precedent(t, fin)].Texte == ";") fin = Precedent(t, fin);
                    t.Insert(fin, new Jeton(TypeJeton.Symbole, ")"));
                    t.InsertRange(f, new[] { new Jeton(TypeJeton.Mot, "FROM "), new Jeton(TypeJeton.Crochet, cible), new Jeton(TypeJeton.Mot, " WHERE rowid IN (SELECT "),
                        new Jeton(TypeJeton.Crochet, cible), new Jeton(TypeJeton.Symbole, "."), new Jeton(TypeJeton.Mot, "rowid"), new Jeton(TypeJeton.Espace, " ") });
                }
            }
            // SELECT ... INTO t FROM ...  ->  CREATE TABLE t AS SELECT ... FROM ...
            string creeTable = null;
            if (p >= 0 && t[p].Est("SELECT"))
            {
                int prof = 0;
                for (int k = p + 1; k < t.Count; k++)
                {
                    if (t[k].Texte == "(") prof++;
                    else if (t[k].Texte == ")") prof--;
                    else if (prof == 0 && t[k].Est("FROM")) break;
                    else if (prof == 0 && t[k].Est("INTO"))
                    {
                        int n = Suivant(t, k);
                        creeTable = t[n].Texte;
                        t.RemoveRange(k, n - k + 1);
                        break;
                    }
                }
            }

            // SELECT [DISTINCT] TOP n ...  ->  SELECT [DISTINCT] ... LIMIT n
            string limite = null;
            if (p >= 0 && t[p].Est("SELECT"))
            {
                int k = Suivant(t, p);
                if (k >= 0 && (t[k].Est("DISTINCT") || t[k].Est("DISTINCTROW") || t[k].Est("ALL"))) k = Suivant(t, k);
                int n = k >= 0 && t[k].Est("TOP") ? Suivant(t, k) : -1;
                // Jet's TOP n also returns every row tied with the nth row on the ORDER BY
                // columns. LIMIT n here stops at exactly n rows.
                if (n >= 0 && t[n].Type == TypeJeton.Nombre) { limite = t[n].Texte; t.RemoveRange(k, n - k + 1); }
            }

            var sb = new StringBuilder();
            // SQLite gives a CREATE TABLE AS column only its expression affinity as declared type:
            // TEXT, NUM, INT, REAL or empty. Read back through TypeDao, a table made by SELECT
            // INTO has only Text(255), Double and Long fields. A source Date, Memo or Yes/No field
            // comes back as Double, where Jet's make-table keeps the source field types.
            if (creeTable != null) sb.Append("CREATE TABLE ").Append(Nom(creeTable)).Append(" AS ");
            for (int k = 0; k < t.Count; k++)
            {
                var j = t[k];
                switch (j.Type)
                {
                    case TypeJeton.Chaine: sb.Append(Chaine(j.Texte)); break;
                    // #1/2/2020# becomes '2020-01-02 00:00:00', a text value, whereas Jet holds
                    // dates as numbers.
                    case TypeJeton.Date: sb.Append(Chaine(TexteDate(LireDateJet(j.Texte)))); break;
                    case TypeJeton.Crochet:
                        if (ps.Contains(j.Texte) && !Precede(t, k, ".")) sb.Append('@').Append(NomParametre(j.Texte));
                        else sb.Append(Nom(j.Texte));
                        break;
                    case TypeJeton.Symbole:
                        // & becomes ||, which gives Null when either side is Null, whereas Jet's &
                        // treats Null as empty text ("a" & Null is "a"). Jet also evaluates x <>
                        // Null to Null, so that condition selects no rows there, unlike the IS NOT
                        // written below.
                        if (j.Texte == "&") sb.Append("||");
                        // x <> Null: the rows where x is filled, as the code's queries ask for them.
                        else if (j.Texte == "<>" && Suivant(t, k) >= 0 && t[Suivant(t, k)].Est("Null")) sb.Append("IS NOT");
                        else if (j.Texte == ";" && Suivant(t, k) < 0) { }
                        // "<> Null" reads as "Is Not Null": the code's "noidentfac <> null" lists the
                        // practitioners that have a billing number.
                        else if (j.Texte == "<>" && Suivant(t, k) >= 0 && t[Suivant(t, k)].Est("NULL")) sb.Append("IS NOT");
                        else sb.Append(j.Texte);
                        break;
                    case TypeJeton.Mot:
                        // DISTINCTROW is dropped, so a query over a join can return rows that Jet
                        // would merge as repeats of the same source records.
                        if (j.Est("DISTINCTROW")) { k = Math.Max(k, Suivant(t, k) - 1); break; }
                        // A word followed by "(" passes through as a function name. Jet functions
                        // that are neither registered below nor built into SQLite, such as Nz or
                        // Format, are unknown to SQLite and fail here.
                        if (Precede(t, k, ".") || Suit(t, k, "(") && !j.Est("MOD")) { sb.Append(j.Texte); break; }
                        if (ps.Contains(j.Texte)) { sb.Append('@').Append(NomParametre(j.Texte)); break; }
                        if (j.Est("True") || j.Est("Yes")) sb.Append("-1");
                        else if (j.Est("False") || j.Est("No")) sb.Append("0");
                        else if (j.Est("MOD")) sb.Append('%');
                        else sb.Append(j.Texte);
                        break;
                    default: sb.Append(j.Texte); break;
                }
            }
            if (limite != null) sb.Append(" LIMIT ").Append(limite);
            return sb.ToString();
        }

        // The names a PARAMETERS clause declares.
        internal static List<string> NomsParametres(string sql)
        {
            var noms = new List<string>();
            var t = Decouper(sql);
            int p = Suivant(t, -1);
            if (p < 0 || !t[p].Est("PARAMETERS")) return noms;
            bool attendNom = true; int prof = 0;
            for (int k = p + 1; k < t.Count && t[k].Texte != ";"; k++)
            {
                var j = t[k];
                if (j.Type == TypeJeton.Espace) continue;
                if (j.Texte == "(") prof++;
                else if (j.Texte == ")") prof--;
                else if (j.Texte == "," && prof == 0) attendNom = true;
                else if (attendNom && (j.Type == TypeJeton.Mot || j.Type == TypeJeton.Crochet)) { noms.Add(j.Texte); attendNom = false; }
            }
            return noms;
        }

        // Binds the values of the parameters a query declares; Jet stops with 3061 when one is missing.
        internal static void Lier(SqliteCommand cmd, List<string> noms, Dictionary<string, object> valeurs)
        {
            foreach (var n in noms)
            {
                object v;
                // The message counts all declared parameters, while Jet's 3061 message counts only
                // the parameters left without a value.
                if (valeurs == null || !valeurs.TryGetValue(n, out v))
                    throw Erreur.Nouvelle(Erreur.TropPeuParametres, "Too few parameters. Expected " + noms.Count + ".");
                cmd.Parameters.AddWithValue("@" + NomParametre(n), Valeurs.VersSqlite(v));
            }
        }

        internal static string NomParametre(string nom)
        {
            var sb = new StringBuilder();
            foreach (char c in nom) sb.Append(char.IsLetterOrDigit(c) ? c : '_');
            return sb.ToString();
        }

        internal static int Suivant(List<Jeton> t, int k)
        {
            for (int i = k + 1; i < t.Count; i++) if (t[i].Type != TypeJeton.Espace) return i;
            return -1;
        }

        static int Precedent(List<Jeton> t, int k)
        {
            for (int i = k - 1; i >= 0; i--) if (t[i].Type != TypeJeton.Espace) return i;
            return -1;
        }

        static bool Precede(List<Jeton> t, int k, string s) { int i = Precedent(t, k); return i >= 0 && t[i].Texte == s && t[i].Type == TypeJeton.Symbole; }

        static bool Suit(List<Jeton> t, int k, string s) { int i = Suivant(t, k); return i >= 0 && t[i].Texte == s && t[i].Type == TypeJeton.Symbole; }

        // ---- column types -----------------------------------------------------------------------
        // The declared SQLite type of a DAO field type; text and memo compare without regard to case
        // as Jet does.
        internal static string Declaration(short type, int taille, int attributs)
        {
            if ((attributs & (int)FieldAttributeEnum.dbAutoIncrField) != 0) return "INTEGER PRIMARY KEY AUTOINCREMENT";
            switch (type)
            {
                case 1: return "BIT";
                case 2: return "BYTE";
                case 3: return "SHORT";
                case 4: return "LONG";
                case 5: return "CURRENCY";
                case 6: return "SINGLE";
                case 7: return "DOUBLE";
                case 8: return "DATETIME";
                case 9: return "BINARY(" + (taille > 0 ? taille : 255) + ")";
                case 11: return "LONGBINARY";
                // SQLite's NOCASE folds only the ASCII letters A to Z, so 'é' and 'É' compare as
                // different here. Jet's text comparison ignores the case of accented letters as
                // well.
                case 12: return "MEMO COLLATE NOCASE";
                case 15: return "GUID";
                case 20: return "DECIMAL";
                default: return "TEXT(" + (taille > 0 ? taille : 255) + ") COLLATE NOCASE";
            }
        }

        // The DAO type and size of a declared type (ours, Jet DDL names or plain SQLite names).
        internal static short TypeDao(string decl, out int taille)
        {
            taille = 0;
            if (string.IsNullOrEmpty(decl)) return 0;
            string s = decl.Trim().ToUpperInvariant();
            int par = s.IndexOf('(');
            string mot = (par >= 0 ? s.Substring(0, par) : s).Trim();
            int sp = mot.IndexOf(' ');
            if (sp > 0) mot = mot.Substring(0, sp);
            if (par >= 0)
            {
                int f = s.IndexOfAny(new[] { ')', ',' }, par);
                int.TryParse(f > par ? s.Substring(par + 1, f - par - 1).Trim() : "", out taille);
            }
            switch (mot)
            {
                case "BIT": case "YESNO": case "LOGICAL": case "LOGICAL1": case "BOOLEAN": case "BOOL": taille = 1; return 1;
                case "BYTE": case "TINYINT": case "INTEGER1": taille = 1; return 2;
                case "SHORT": case "SMALLINT": case "INTEGER2": taille = 2; return 3;
                case "LONG": case "INTEGER": case "INT": case "INTEGER4": case "INT4": case "COUNTER": case "AUTOINCREMENT": case "BIGINT": taille = 4; return 4;
                case "CURRENCY": case "MONEY": taille = 8; return 5;
                case "SINGLE": case "FLOAT4": case "IEEESINGLE": taille = 4; return 6;
                case "DOUBLE": case "FLOAT": case "FLOAT8": case "REAL": case "NUMBER": case "NUMERIC": case "NUM": taille = 8; return 7;
                case "DATETIME": case "DATE": case "TIME": case "TIMESTAMP": taille = 8; return 8;
                case "BINARY": case "VARBINARY": return 9;
                case "LONGBINARY": case "OLEOBJECT": case "GENERAL": case "IMAGE": case "BLOB": taille = 0; return 11;
                case "MEMO": case "LONGTEXT": case "LONGCHAR": case "NOTE": case "NTEXT": case "CLOB": taille = 0; return 12;
                case "GUID": case "UNIQUEIDENTIFIER": taille = 16; return 15;
                case "DECIMAL": taille = 16; return 20;
                default: if (taille == 0) taille = 255; return 10;
            }
        }

        // A Jet DDL type (CREATE TABLE / ALTER COLUMN) as our declared type.
        internal static string DeclarationJet(string mot, int taille)
        {
            int t;
            short type = TypeDao(mot + (taille > 0 ? "(" + taille + ")" : ""), out t);
            string m = mot.ToUpperInvariant();
            int attr = (m == "COUNTER" || m == "AUTOINCREMENT" || m == "IDENTITY") ? (int)FieldAttributeEnum.dbAutoIncrField : 0;
            return Declaration(type, t, attr);
        }

        // CREATE TABLE t (a TEXT(50), b COUNTER, ...) with our declared types.
        internal static string TraduireCreateTable(List<Jeton> t, int ouvrante)
        {
            var sb = new StringBuilder();
            for (int k = 0; k <= ouvrante; k++) sb.Append(Rendu(t[k]));
            int prof = 0; int debutDef = ouvrante + 1;
            var defs = new List<List<Jeton>>();
            int k2 = ouvrante + 1; int fin = t.Count;
            for (; k2 < t.Count; k2++)
            {
                if (t[k2].Texte == "(" && t[k2].Type == TypeJeton.Symbole) prof++;
                else if (t[k2].Texte == ")" && t[k2].Type == TypeJeton.Symbole)
                {
                    if (prof == 0) { defs.Add(t.GetRange(debutDef, k2 - debutDef)); fin = k2; break; }
                    prof--;
                }
                else if (t[k2].Texte == "," && prof == 0) { defs.Add(t.GetRange(debutDef, k2 - debutDef)); debutDef = k2 + 1; }
            }
            for (int d = 0; d < defs.Count; d++)
            {
                if (d > 0) sb.Append(", ");
                sb.Append(TraduireDefinition(defs[d]));
            }
            for (int k = fin; k < t.Count; k++) if (!(t[k].Texte == ";" && t[k].Type == TypeJeton.Symbole)) sb.Append(Rendu(t[k]));
            return sb.ToString();
        }

        internal static string TraduireDefinition(List<Jeton> def)
        {
            var mots = def.FindAll(j => j.Type != TypeJeton.Espace);
            if (mots.Count == 0) return "";
            if (mots[0].Est("CONSTRAINT") || mots[0].Est("PRIMARY") || mots[0].Est("UNIQUE") || mots[0].Est("FOREIGN") || mots[0].Est("CHECK"))
                return Rendre(mots);
            var sb = new StringBuilder(Nom(mots[0].Texte));
            if (mots.Count == 1) return sb.Append(" TEXT(255) COLLATE NOCASE").ToString();
            int i = 1; int taille = 0;
            string type = mots[i].Texte; i++;
            if (i < mots.Count && mots[i].Texte == "(")
            {
                int.TryParse(i + 1 < mots.Count ? mots[i + 1].Texte : "", out taille);
                while (i < mots.Count && mots[i].Texte != ")") i++;
                i++;
            }
            string decl = DeclarationJet(type, taille);
            var reste = mots.GetRange(Math.Min(i, mots.Count), mots.Count - Math.Min(i, mots.Count));
            // A counter with its own PRIMARY KEY constraint: the AutoNumber follows that key.
            int pk = decl.Contains("PRIMARY KEY") ? reste.FindIndex(j => j.Est("PRIMARY")) : -1;
            if (pk >= 0)
            {
                decl = "INTEGER";
                if (pk + 1 < reste.Count && reste[pk + 1].Est("KEY")) reste.Insert(pk + 2, new Jeton(TypeJeton.Mot, "AUTOINCREMENT"));
            }
            sb.Append(' ').Append(decl);
            if (reste.Count > 0) sb.Append(' ').Append(Rendre(reste));
            return sb.ToString();
        }

        static string Rendre(List<Jeton> l)
        {
            var sb = new StringBuilder();
            foreach (var j in l) { if (sb.Length > 0 && j.Texte != ")" && j.Texte != "," && (sb[sb.Length - 1] != '(')) sb.Append(' '); sb.Append(Rendu(j)); }
            return sb.ToString();
        }

        internal static string Rendu(Jeton j)
        {
            switch (j.Type)
            {
                case TypeJeton.Chaine: return Chaine(j.Texte);
                case TypeJeton.Crochet: return Nom(j.Texte);
                case TypeJeton.Date: return Chaine(TexteDate(LireDateJet(j.Texte)));
                case TypeJeton.Mot:
                    if (j.Est("True") || j.Est("Yes")) return "-1";
                    if (j.Est("False") || j.Est("No")) return "0";
                    return j.Texte;
                default: return j.Texte;
            }
        }

        // ---- Jet functions and LIKE ---------------------------------------------------------------
        static bool enregistre;
        internal static void EnregistrerFonctions()
        {
            if (enregistre) return;
            enregistre = true;
            SqliteFunction.RegisterFunction(typeof(FonctionLike));
            SqliteFunction.RegisterFunction(typeof(FonctionYear));
            SqliteFunction.RegisterFunction(typeof(FonctionMonth));
            SqliteFunction.RegisterFunction(typeof(FonctionUCase));
            SqliteFunction.RegisterFunction(typeof(FonctionFirst));
        }

        internal static DateTime? EnDate(object v)
        {
            if (v == null || v is DBNull) return null;
            if (v is DateTime) return (DateTime)v;
            if (v is string)
            {
                DateTime d;
                if (DateTime.TryParseExact((string)v, new[] { FormatDate, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss" }, CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return d;
                if (DateTime.TryParse((string)v, CultureInfo.CurrentCulture, DateTimeStyles.None, out d)) return d;
                return null;
            }
            try { return DateTime.FromOADate(Convert.ToDouble(v, CultureInfo.InvariantCulture)); } catch { return null; }
        }

        // Jet LIKE: * any run, ? one character, # one digit, [..] a set; case is ignored.
        internal static bool Comme(string valeur, string motif)
        {
            var rx = new StringBuilder("^");
            for (int i = 0; i < motif.Length; i++)
            {
                char c = motif[i];
                if (c == '*') rx.Append(".*");
                else if (c == '?') rx.Append('.');
                else if (c == '#') rx.Append("[0-9]");
                else if (c == '[')
                {
                    int f = motif.IndexOf(']', i + 1);
                    if (f < 0) { rx.Append("\\["); continue; }
                    string ens = motif.Substring(i + 1, f - i - 1);
                    if (ens.StartsWith("!")) ens = "^" + ens.Substring(1);
                    rx.Append('[').Append(ens.Replace("\\", "\\\\")).Append(']');
                    i = f;
                }
                else rx.Append(System.Text.RegularExpressions.Regex.Escape(c.ToString()));
            }
            rx.Append('$');
            return System.Text.RegularExpressions.Regex.IsMatch(valeur, rx.ToString(), System.Text.RegularExpressions.RegexOptions.IgnoreCase | System.Text.RegularExpressions.RegexOptions.Singleline | System.Text.RegularExpressions.RegexOptions.CultureInvariant);
        }
    }

    [SqliteFunction(Name = "like", Arguments = 2, FuncType = FunctionType.Scalar)]
    internal sealed class FonctionLike : SqliteFunction
    {
        public override object Invoke(object[] a)
        {
            if (a[0] == null || a[0] is DBNull || a[1] == null || a[1] is DBNull) return DBNull.Value;
            return JetSql.Comme(Convert.ToString(a[1], CultureInfo.InvariantCulture), Convert.ToString(a[0], CultureInfo.InvariantCulture)) ? 1L : 0L;
        }
    }

    [SqliteFunction(Name = "year", Arguments = 1, FuncType = FunctionType.Scalar)]
    internal sealed class FonctionYear : SqliteFunction
    {
        public override object Invoke(object[] a) { var d = JetSql.EnDate(a[0]); return d.HasValue ? (object)(long)d.Value.Year : DBNull.Value; }
    }

    [SqliteFunction(Name = "month", Arguments = 1, FuncType = FunctionType.Scalar)]
    internal sealed class FonctionMonth : SqliteFunction
    {
        public override object Invoke(object[] a) { var d = JetSql.EnDate(a[0]); return d.HasValue ? (object)(long)d.Value.Month : DBNull.Value; }
    }

    [SqliteFunction(Name = "ucase", Arguments = 1, FuncType = FunctionType.Scalar)]
    internal sealed class FonctionUCase : SqliteFunction
    {
        public override object Invoke(object[] a) { return a[0] == null || a[0] is DBNull ? (object)DBNull.Value : Convert.ToString(a[0], CultureInfo.InvariantCulture).ToUpper(CultureInfo.CurrentCulture); }
    }

    // First(x): the value of the first row of the group.
    [SqliteFunction(Name = "first", Arguments = 1, FuncType = FunctionType.Aggregate)]
    internal sealed class FonctionFirst : SqliteFunction
    {
        public override void Step(object[] a, int etape, ref object contexte) { if (etape == 1) contexte = new object[] { a[0] }; }
        public override object Final(object contexte) { return contexte == null ? DBNull.Value : ((object[])contexte)[0]; }
    }
}
