// Stand-in for DAO: what DAO knew of a table, read from the SQLite schema and from __dao_meta.
// Index names: the SQLite index "<table>.<name>" is the DAO index <name> of <table> (SQLite index
// names are unique in the whole file, DAO names only in their table); an index SQLite made for a
// PRIMARY KEY constraint is DAO's "PrimaryKey". A field declared INTEGER PRIMARY KEY AUTOINCREMENT is
// a DAO AutoNumber (Long, dbAutoIncrField).
using System;
using System.Collections.Generic;
using System.Globalization;

namespace DAO
{
    internal sealed class InfoColonne
    {
        internal string Nom;
        internal short Type;
        internal int Taille;
        internal int Attributs;
        internal bool Requis;
        internal bool ZeroLongueur;
        internal object Defaut = "";
        internal string Decl;
    }

    internal sealed class InfoIndex
    {
        internal string Nom;
        internal string NomSqlite;
        internal bool Primaire, Unique, IgnoreNulls, Requis, Cluster;
        internal List<string> Colonnes = new List<string>();
        internal List<bool> Descendant = new List<bool>();
    }

    internal sealed class InfoTable
    {
        internal string Nom;
        internal string Sql;
        internal List<InfoColonne> Colonnes = new List<InfoColonne>();
        internal List<InfoIndex> Index = new List<InfoIndex>();
        internal List<object[]> Proprietes = new List<object[]>();   // name, type, value

        internal InfoColonne Colonne(string nom)
        {
            foreach (var c in Colonnes) if (string.Equals(c.Nom, nom, StringComparison.OrdinalIgnoreCase)) return c;
            return null;
        }

        internal InfoIndex IndexNomme(string nom)
        {
            foreach (var i in Index) if (string.Equals(i.Nom, nom, StringComparison.OrdinalIgnoreCase)) return i;
            return null;
        }

        internal string Compteur()
        {
            foreach (var c in Colonnes) if ((c.Attributs & (int)FieldAttributeEnum.dbAutoIncrField) != 0) return c.Nom;
            return null;
        }

        internal static InfoTable Lire(Fichier f, string nom, string sql)
        {
            var t = new InfoTable { Nom = nom, Sql = sql ?? "" };
            bool auto = t.Sql.IndexOf("AUTOINCREMENT", StringComparison.OrdinalIgnoreCase) >= 0;
            foreach (var r in f.Lignes("SELECT name, type, \"notnull\", dflt_value, pk FROM pragma_table_info(@p0)", nom))
            {
                var c = new InfoColonne { Nom = (string)r[0], Decl = r[1] as string ?? "" };
                int taille;
                c.Type = JetSql.TypeDao(c.Decl, out taille);
                if (c.Type == 0) { c.Type = 10; taille = 255; }
                c.Taille = taille;
                c.Requis = Convert.ToInt64(r[2]) != 0;
                if (!(r[3] is DBNull)) c.Defaut = LireDefaut((string)r[3]);
                bool pk = Convert.ToInt64(r[4]) != 0;
                if (pk && auto && c.Decl.Trim().Equals("INTEGER", StringComparison.OrdinalIgnoreCase))
                {
                    c.Attributs = (int)FieldAttributeEnum.dbAutoIncrField | (int)FieldAttributeEnum.dbFixedField;
                    c.Type = 4; c.Taille = 4;
                }
                else c.Attributs = (c.Type == 10 || c.Type == 12 || c.Type == 11 || c.Type == 9) ? (int)FieldAttributeEnum.dbVariableField : (int)FieldAttributeEnum.dbFixedField;
                t.Colonnes.Add(c);
            }
            foreach (var r in f.Lignes("SELECT name, \"unique\", origin FROM pragma_index_list(@p0)", nom))
            {
                string ns = (string)r[0];
                var i = new InfoIndex { NomSqlite = ns, Unique = Convert.ToInt64(r[1]) != 0 };
                string origine = r[2] as string ?? "c";
                if (origine == "pk") { i.Nom = "PrimaryKey"; i.Primaire = true; }
                else if (ns.StartsWith(nom + ".", StringComparison.OrdinalIgnoreCase)) i.Nom = ns.Substring(nom.Length + 1);
                else i.Nom = ns.StartsWith("sqlite_autoindex_") ? "Index" + ns.Substring(ns.LastIndexOf('_')) : ns;
                foreach (var k in f.Lignes("SELECT name, \"desc\", key FROM pragma_index_xinfo(@p0) ORDER BY seqno", ns))
                {
                    if (Convert.ToInt64(k[2]) == 0) continue;
                    i.Colonnes.Add(k[0] as string ?? "");
                    i.Descendant.Add(Convert.ToInt64(k[1]) != 0);
                }
                t.Index.Insert(0, i);
            }
            t.Index.Sort((a, b) => string.Compare(a.Nom, b.Nom, StringComparison.OrdinalIgnoreCase));
            foreach (var m in f.LireMeta(nom))
            {
                string objet = (string)m[0], prop = (string)m[1];
                if (objet.Length == 0) { t.Proprietes.Add(new object[] { prop, Convert.ToInt16(m[2]), m[3] }); continue; }
                if (objet.StartsWith("c:"))
                {
                    var c = t.Colonne(objet.Substring(2));
                    if (c == null) continue;
                    if (prop == "AllowZeroLength") c.ZeroLongueur = Convert.ToInt64(m[3]) != 0;
                    else if (prop == "DefaultValue") c.Defaut = m[3] is DBNull ? "" : Convert.ToString(m[3], CultureInfo.InvariantCulture);
                    else if (prop == "Required") c.Requis = Convert.ToInt64(m[3]) != 0;
                }
                else if (objet.StartsWith("i:"))
                {
                    var i = t.IndexNomme(objet.Substring(2));
                    if (i == null) continue;
                    bool v = Convert.ToInt64(m[3]) != 0;
                    if (prop == "Primary") i.Primaire = v;
                    else if (prop == "IgnoreNulls") i.IgnoreNulls = v;
                    else if (prop == "Required") i.Requis = v;
                    else if (prop == "Clustered") i.Cluster = v;
                }
            }
            return t;
        }

        // An SQLite DEFAULT text as the Jet DefaultValue text.
        static string LireDefaut(string s)
        {
            if (s.StartsWith("'") && s.EndsWith("'") && s.Length >= 2) return "\"" + s.Substring(1, s.Length - 2).Replace("''", "'") + "\"";
            return s;
        }

        // A Jet DefaultValue text as an SQLite DEFAULT clause, or null when SQLite cannot hold it.
        internal static string ClauseDefaut(string jet)
        {
            if (string.IsNullOrEmpty(jet)) return null;
            string s = jet.Trim();
            if (s.StartsWith("=")) s = s.Substring(1).Trim();
            double d;
            if (double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, out d)) return "DEFAULT " + s;
            if ((s.StartsWith("\"") && s.EndsWith("\"") && s.Length >= 2) || (s.StartsWith("'") && s.EndsWith("'") && s.Length >= 2))
                return "DEFAULT " + JetSql.Chaine(s.Substring(1, s.Length - 2));
            if (s.Equals("Yes", StringComparison.OrdinalIgnoreCase) || s.Equals("True", StringComparison.OrdinalIgnoreCase)) return "DEFAULT -1";
            if (s.Equals("No", StringComparison.OrdinalIgnoreCase) || s.Equals("False", StringComparison.OrdinalIgnoreCase)) return "DEFAULT 0";
            return null;
        }

        // The value a new record starts with in AddNew.
        internal static object ValeurDefaut(InfoColonne c)
        {
            string s = Convert.ToString(c.Defaut, CultureInfo.InvariantCulture);
            if (string.IsNullOrEmpty(s)) return DBNull.Value;
            s = s.Trim();
            if (s.StartsWith("=")) s = s.Substring(1).Trim();
            if (s.Equals("Now()", StringComparison.OrdinalIgnoreCase)) return Valeurs.VersDao(JetSql.TexteDate(DateTime.Now), c.Type);
            if (s.Equals("Date()", StringComparison.OrdinalIgnoreCase)) return Valeurs.VersDao(JetSql.TexteDate(DateTime.Today), c.Type);
            string clause = ClauseDefaut(s);
            // Jet accepts any expression as a DefaultValue, such as Time() or arithmetic. Here,
            // anything other than Now(), Date(), a number, quoted text or Yes/No/True/False starts
            // the new record as Null instead.
            if (clause == null) return DBNull.Value;
            string lit = clause.Substring(8);
            if (lit.StartsWith("'")) lit = lit.Substring(1, lit.Length - 2).Replace("''", "'");
            return Valeurs.VersDao(lit, c.Type);
        }
    }
}
