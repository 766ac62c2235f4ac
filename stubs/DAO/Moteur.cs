// Stand-in for DAO: the engine (DBEngine), its workspaces and the shared SQLite connection of each
// database file. A .mdb/.mda path is an SQLite file at the same path; every Database object opened
// on one file shares one connection, so that a transaction covers all of them as a DAO workspace
// transaction does.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using Mono.Data.Sqlite;

namespace DAO
{
    public class DBEngine
    {
        readonly Workspace defaut;
        readonly Properties proprietes;

        public DBEngine()
        {
            JetSql.EnregistrerFonctions();
            defaut = new Workspace("#Default Workspace#");
            proprietes = new Properties();
            proprietes.AjouterInterne(new Property("Name", 10, "DBEngine", null));
            proprietes.AjouterInterne(new Property("Version", 10, "4.0", null));
        }

        public string IniPath { get; set; }
        // The Jet system database (users and rights): kept, without effect on SQLite files.
        public string SystemDB { get; set; }
        public string DefaultUser { get; set; }
        public string DefaultPassword { get; set; }
        public Properties Properties { get { return proprietes; } }

        public Workspace CreateWorkspace(string Name, string UserName, object Password, object UseType = null)
        {
            return new Workspace(Name);
        }

        public Database OpenDatabase(string Name, object Options = null, object ReadOnly = null, object Connect = null)
        {
            return defaut.OpenDatabase(Name, Options, ReadOnly, Connect);
        }

        public Database CreateDatabase(string Name, string Locale, object Option = null)
        {
            return defaut.CreateDatabase(Name, Locale, Option);
        }

        public void BeginTrans() { defaut.BeginTrans(); }
        public void CommitTrans(int Option = 0) { defaut.CommitTrans(Option); }
        public void Rollback() { defaut.Rollback(); }

        // Jet rewrote the file without its free space into a new file, which must not exist yet.
        public void CompactDatabase(string SrcName, string DstName, object DstLocale = null, object Options = null, object SrcLocale = null)
        {
            string src = Fichier.CheminLocal(SrcName), dst = Fichier.CheminLocal(DstName);
            if (!File.Exists(src)) throw Erreur.Nouvelle(Erreur.FichierIntrouvable, "Could not find file '" + SrcName + "'.");
            if (File.Exists(dst)) throw Erreur.Nouvelle(3204, "Database already exists.");
            using (var c = new SqliteConnection("Data Source=" + src))
            {
                c.Open();
                using (var cmd = c.CreateCommand())
                {
                    cmd.CommandText = "VACUUM INTO @dst";
                    cmd.Parameters.AddWithValue("@dst", Path.GetFullPath(dst));
                    try { cmd.ExecuteNonQuery(); }
                    catch (SqliteException e) { throw Fichier.Traduire(e, SrcName); }
                }
            }
        }

        // Waits for background work in Jet; here reads always see the file, so there is nothing to do.
        public void Idle(object Action = null) { }

        readonly Dictionary<int, object> options = new Dictionary<int, object>();
        // Jet registry options (page timeout, lock retry...): kept, without effect on SQLite.
        public void SetOption(int Option, object Value) { options[Option] = Value; }
    }

    public class DBEngineClass : DBEngine { }

    public class Databases : System.Collections.IEnumerable
    {
        internal readonly List<Database> Liste = new List<Database>();
        public int Count { get { return Liste.Count; } }
        public Database this[int Index] { get { return Liste[Index]; } }
        public System.Collections.IEnumerator GetEnumerator() { return Liste.GetEnumerator(); }
    }

    public class Workspace
    {
        readonly string nom;
        readonly List<Fichier> enTransaction = new List<Fichier>();
        int niveau;

        internal Workspace(string nom) { this.nom = nom; }

        public string Name { get { return nom; } }
        public bool IsolateODBCTrans { get; set; }
        // The databases opened in this workspace and not yet closed.
        public Databases Databases { get; } = new Databases();

        public Database OpenDatabase(string Name, object Options = null, object ReadOnly = null, object Connect = null)
        {
            string connect = Connect == null || Connect is DBNull ? "" : Convert.ToString(Connect);
            if (connect.StartsWith("ODBC;", StringComparison.OrdinalIgnoreCase))
                // No SQL Server and no ODBC driver exist here: the connection fails as DAO reports it.
                throw Erreur.Nouvelle(3151, "ODBC--connection to '" + connect + "' failed.");
            if (connect.Length > 0 && !connect.StartsWith(";"))
                // FoxPro, dBase and the other ISAM drivers are not installed here.
                throw Erreur.Nouvelle(3170, "Could not find installable ISAM.");
            bool exclusif = VraiOption(Options), lecture = VraiOption(ReadOnly);
            var f = Fichier.Ouvrir(Name, exclusif, lecture);
            var db = new Database(this, f, Name, connect);
            while (f.Niveau < niveau) f.Debut();
            return db;
        }

        // A new, empty database file (Jet refused to write over an existing one).
        public Database CreateDatabase(string Name, string Locale, object Option = null)
        {
            string chemin = Fichier.CheminLocal(Name);
            if (File.Exists(chemin)) throw Erreur.Nouvelle(3204, "Database already exists.");
            string dossier = Path.GetDirectoryName(Path.GetFullPath(chemin));
            if (!Directory.Exists(dossier)) throw Erreur.Nouvelle(Erreur.CheminInvalide, "'" + Name + "' is not a valid path.");
            File.WriteAllBytes(chemin, new byte[0]);
            return OpenDatabase(Name);
        }

        static bool VraiOption(object o)
        {
            if (o == null || o is DBNull || o == Type.Missing) return false;
            if (o is bool) return (bool)o;
            try { return Convert.ToInt64(o) != 0; } catch { return false; }
        }

        public void BeginTrans()
        {
            niveau++;
            foreach (var f in Fichier.Ouverts()) f.Debut();
        }

        public void CommitTrans(int Option = 0)
        {
            if (niveau == 0) throw Erreur.Nouvelle(Erreur.PasDeTransaction, "Commit or Rollback without BeginTrans.");
            niveau--;
            foreach (var f in Fichier.Ouverts()) if (f.Niveau > niveau) f.Valider();
        }

        public void Rollback()
        {
            if (niveau == 0) throw Erreur.Nouvelle(Erreur.PasDeTransaction, "Commit or Rollback without BeginTrans.");
            niveau--;
            foreach (var f in Fichier.Ouverts()) if (f.Niveau > niveau) f.Annuler();
        }

        // Closing a workspace closes the databases opened in it.
        public void Close() { foreach (var db in new List<Database>(Databases.Liste)) db.Close(); }
    }

    // One open SQLite file, shared by the Database objects opened on it.
    internal sealed class Fichier
    {
        static readonly Dictionary<string, Fichier> ouverts = new Dictionary<string, Fichier>(StringComparer.Ordinal);
        internal readonly string Chemin;
        internal readonly SqliteConnection Cnx;
        internal bool LectureSeule;
        internal int Niveau;
        // Rows written by SQL (Database.Execute): a table-type Recordset opened before reads its table again.
        internal int Ecritures;
        int utilisateurs;
        Dictionary<string, InfoTable> tables;
        bool metaPresente;

        internal static IEnumerable<Fichier> Ouverts() { return new List<Fichier>(ouverts.Values); }

        // A Windows path as a path of this machine, by the rule of the native file-name layer
        // (stubs/native/winpath.h): "\" is "/", drive X: is the folder x under WIN_DRIVE_ROOT,
        // \\server\share is WIN_DRIVE_ROOT/unc/server/share. SQLite's own file calls then go through
        // the layer, which finds names in another case.
        // (Jet read the name as a C string: it ends at the first NUL, as after a fixed-length buffer.)
        internal static string CheminLocal(string nom)
        {
            if (nom == null) return "";
            int nul = nom.IndexOf('\0');
            if (nul >= 0) nom = nom.Substring(0, nul);
            string s = nom.Trim().Replace('\\', '/');
            string racine = Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT");
            if (string.IsNullOrEmpty(racine)) racine = (Environment.GetEnvironmentVariable("HOME") ?? "/tmp") + "/.win_drive_root";
            racine = racine.TrimEnd('/');
            if (s.Length >= 2 && s[1] == ':' && char.IsLetter(s[0]))
                s = racine + "/" + char.ToLowerInvariant(s[0]) + "/" + s.Substring(2).TrimStart('/');
            else if (s.StartsWith("//"))
                s = racine + "/unc/" + s.Substring(2);
            return s;
        }

        Fichier(string chemin, SqliteConnection cnx) { Chemin = chemin; Cnx = cnx; }

        internal static Fichier Ouvrir(string nom, bool exclusif, bool lectureSeule)
        {
            string chemin = CheminLocal(nom);
            if (chemin.Length == 0) throw Erreur.Nouvelle(Erreur.FichierIntrouvable, "Could not find file ''.");
            string complet = Path.GetFullPath(chemin);
            Fichier f;
            if (ouverts.TryGetValue(complet, out f))
            {
                f.utilisateurs++;
                return f;
            }
            if (!File.Exists(complet))
            {
                string dossier = Path.GetDirectoryName(complet);
                if (!string.IsNullOrEmpty(dossier) && !Directory.Exists(dossier))
                    throw Erreur.Nouvelle(Erreur.CheminInvalide, "'" + nom + "' is not a valid path.");
                throw Erreur.Nouvelle(Erreur.FichierIntrouvable, "Could not find file '" + nom + "'.");
            }
            var cnx = new SqliteConnection("Data Source=" + complet + (lectureSeule ? ";Read Only=True" : "") + ";Pooling=False");
            try
            {
                cnx.Open();
                using (var cmd = cnx.CreateCommand())
                {
                    cmd.CommandText = "PRAGMA busy_timeout = 3000";
                    cmd.ExecuteNonQuery();
                    if (exclusif)
                    {
                        // Another program keeps its hold on the file until this one closes it.
                        cmd.CommandText = "PRAGMA locking_mode = EXCLUSIVE";
                        cmd.ExecuteNonQuery();
                        cmd.CommandText = "BEGIN EXCLUSIVE; COMMIT;";
                        cmd.ExecuteNonQuery();
                    }
                    cmd.CommandText = "SELECT count(*) FROM sqlite_master";
                    cmd.ExecuteScalar();
                }
            }
            catch (SqliteException e)
            {
                cnx.Dispose();
                if (e.ErrorCode == SQLiteErrorCode.Busy || e.ErrorCode == SQLiteErrorCode.Locked)
                    throw Erreur.Nouvelle(Erreur.FichierVerrouille, "Could not use '" + nom + "'; file already in use.");
                if (e.ErrorCode == SQLiteErrorCode.NotADatabase || e.ErrorCode == SQLiteErrorCode.Corrupt)
                    throw Erreur.Nouvelle(3343, "Unrecognized database format '" + nom + "'.");
                throw Traduire(e, nom);
            }
            f = new Fichier(complet, cnx) { LectureSeule = lectureSeule, utilisateurs = 1 };
            ouverts[complet] = f;
            return f;
        }

        internal void Liberer()
        {
            if (--utilisateurs > 0) return;
            while (Niveau > 0) Annuler();
            ouverts.Remove(Chemin);
            Cnx.Dispose();
        }

        // ---- transactions (one savepoint a level) ----
        internal void Debut() { Niveau++; Executer("SAVEPOINT dao" + Niveau); }
        internal void Valider() { Executer("RELEASE dao" + Niveau); Niveau--; }
        internal void Annuler() { Executer("ROLLBACK TO dao" + Niveau); Executer("RELEASE dao" + Niveau); Niveau--; Invalider(); }

        // ---- commands ----
        internal SqliteCommand Commande(string sql, IList<object> valeurs = null)
        {
            var cmd = Cnx.CreateCommand();
            cmd.CommandText = sql;
            if (valeurs != null)
                for (int i = 0; i < valeurs.Count; i++) cmd.Parameters.AddWithValue("@p" + i, Valeurs.VersSqlite(valeurs[i]));
            return cmd;
        }

        internal int Executer(string sql, params object[] valeurs)
        {
            using (var cmd = Commande(sql, valeurs))
            {
                try { return cmd.ExecuteNonQuery(); }
                catch (SqliteException e) { throw Traduire(e, sql); }
            }
        }

        internal object Scalaire(string sql, params object[] valeurs)
        {
            using (var cmd = Commande(sql, valeurs))
            {
                try { return cmd.ExecuteScalar(); }
                catch (SqliteException e) { throw Traduire(e, sql); }
            }
        }

        internal List<object[]> Lignes(string sql, params object[] valeurs)
        {
            var l = new List<object[]>();
            using (var cmd = Commande(sql, valeurs))
            {
                try
                {
                    using (var r = cmd.ExecuteReader())
                        while (r.Read())
                        {
                            var v = new object[r.FieldCount];
                            for (int i = 0; i < v.Length; i++) v[i] = Valeurs.Brute(r, i);
                            l.Add(v);
                        }
                }
                catch (SqliteException e) { throw Traduire(e, sql); }
            }
            return l;
        }

        internal void VerifierEcriture()
        {
            if (LectureSeule) throw Erreur.Nouvelle(Erreur.LectureSeule, "Cannot update. Database or object is read-only.");
        }

        // The DAO error for an SQLite failure.
        internal static Exception Traduire(SqliteException e, string quoi)
        {
            string m = e.Message ?? "";
            if (m.IndexOf("no such table", StringComparison.OrdinalIgnoreCase) >= 0)
            {
                string t = m.Substring(m.IndexOf("no such table", StringComparison.OrdinalIgnoreCase) + 14).Trim().Trim(':').Trim();
                return Erreur.Nouvelle(Erreur.TableIntrouvable, "The Microsoft Jet database engine cannot find the input table or query '" + t + "'.");
            }
            if (m.IndexOf("no such column", StringComparison.OrdinalIgnoreCase) >= 0)
                return Erreur.Nouvelle(Erreur.TropPeuParametres, "Too few parameters. (" + m.Trim() + ")");
            if (m.IndexOf("UNIQUE constraint", StringComparison.OrdinalIgnoreCase) >= 0 || m.IndexOf("is not unique", StringComparison.OrdinalIgnoreCase) >= 0)
                return Erreur.Nouvelle(Erreur.DoublonIndex, "The changes you requested to the table were not successful because they would create duplicate values in the index, primary key, or relationship.");
            if (m.IndexOf("NOT NULL constraint", StringComparison.OrdinalIgnoreCase) >= 0)
                return Erreur.Nouvelle(Erreur.ChampRequis, "The field cannot contain a Null value. (" + m.Trim() + ")");
            if (m.IndexOf("already exists", StringComparison.OrdinalIgnoreCase) >= 0)
                return Erreur.Nouvelle(Erreur.TableExiste, m.Trim());
            if (e.ErrorCode == SQLiteErrorCode.ReadOnly)
                return Erreur.Nouvelle(Erreur.LectureSeule, "Cannot update. Database or object is read-only.");
            if (e.ErrorCode == SQLiteErrorCode.Busy || e.ErrorCode == SQLiteErrorCode.Locked)
                return Erreur.Nouvelle(3218, "Could not update; currently locked.");
            if (m.IndexOf("syntax error", StringComparison.OrdinalIgnoreCase) >= 0 || m.IndexOf("incomplete input", StringComparison.OrdinalIgnoreCase) >= 0)
                return Erreur.Nouvelle(Erreur.SyntaxeSql, "Syntax error in query expression '" + quoi + "'. (" + m.Trim() + ")");
            if (m.IndexOf("mismatch", StringComparison.OrdinalIgnoreCase) >= 0)
                return Erreur.Nouvelle(3464, "Data type mismatch in criteria expression. (" + m.Trim() + ")");
            return Erreur.Nouvelle(3001, m.Trim() + " (" + quoi + ")");
        }

        // ---- schema ----
        internal int VersionSchema;
        internal void Invalider() { tables = null; origines.Clear(); VersionSchema++; }

        // The table and field each column of a query comes from, by the query's SQL before its WHERE
        // (CleOrigines), read once from SQLite's schema table.
        internal readonly Dictionary<string, string[][]> origines = new Dictionary<string, string[][]>(StringComparer.Ordinal);

        // The schema table without its key columns (Mono.Data.Sqlite's GetSchemaTable(false, false), not
        // public): the public GetSchemaTable reads the whole base's index list for each column.
        internal static readonly System.Reflection.MethodInfo SchemaSansCles = typeof(SqliteDataReader).GetMethod("GetSchemaTable",
            System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic, null, new[] { typeof(bool), typeof(bool) }, null);

        // The select list and the FROM clause alone say where the columns come from: queries that differ
        // only in their criteria or order (each row's own literal) share one lookup.
        internal static string CleOrigines(string sql)
        {
            int prof = 0;
            foreach (var j in JetSql.Decouper(sql))
            {
                if (j.Type == TypeJeton.Symbole && j.Texte == "(") prof++;
                else if (j.Type == TypeJeton.Symbole && j.Texte == ")") prof--;
                else if (prof == 0 && (j.Est("WHERE") || j.Est("ORDER"))) return sql.Substring(0, j.Debut);
            }
            return sql;
        }

        internal IEnumerable<string> NomsTables()
        {
            var l = new List<string>();
            foreach (var v in Lignes("SELECT name FROM sqlite_master WHERE type='table' AND name NOT LIKE 'sqlite!_%' ESCAPE '!' AND name NOT LIKE '!_!_dao!_%' ESCAPE '!' ORDER BY name COLLATE NOCASE"))
                l.Add((string)v[0]);
            return l;
        }

        internal InfoTable Table(string nom)
        {
            if (tables == null) tables = new Dictionary<string, InfoTable>(StringComparer.OrdinalIgnoreCase);
            InfoTable t;
            if (tables.TryGetValue(nom, out t)) return t;
            var r = Lignes("SELECT name, sql FROM sqlite_master WHERE type='table' AND name = @p0 COLLATE NOCASE", nom);
            if (r.Count == 0 || ((string)r[0][0]).StartsWith("__dao_") || ((string)r[0][0]).StartsWith("sqlite_")) return null;
            t = InfoTable.Lire(this, (string)r[0][0], r[0][1] as string);
            tables[nom] = t;
            return t;
        }

        // ---- the properties DAO kept in the file and SQLite has no place for ----
        // __dao_meta (tbl, objet, prop, type, valeur): objet "" for the table itself, "c:<field>"
        // for a field, "i:<index>" for an index.
        internal bool MetaPresente()
        {
            if (!metaPresente)
                metaPresente = Convert.ToInt64(Scalaire("SELECT count(*) FROM sqlite_master WHERE name='__dao_meta'")) > 0;
            return metaPresente;
        }

        internal void CreerMeta()
        {
            if (MetaPresente()) return;
            Executer("CREATE TABLE __dao_meta (tbl TEXT COLLATE NOCASE, objet TEXT COLLATE NOCASE, prop TEXT COLLATE NOCASE, type INTEGER, valeur, PRIMARY KEY (tbl, objet, prop))");
            metaPresente = true;
        }

        internal List<object[]> LireMeta(string table)
        {
            if (!MetaPresente()) return new List<object[]>();
            return Lignes("SELECT objet, prop, type, valeur FROM __dao_meta WHERE tbl = @p0 ORDER BY rowid", table);
        }

        internal void EcrireMeta(string table, string objet, string prop, int type, object valeur)
        {
            CreerMeta();
            Executer("INSERT OR REPLACE INTO __dao_meta (tbl, objet, prop, type, valeur) VALUES (@p0, @p1, @p2, @p3, @p4)", table, objet, prop, type, valeur);
        }

        internal void EffacerMeta(string table, string objet = null, string prop = null)
        {
            if (!MetaPresente()) return;
            if (objet == null) Executer("DELETE FROM __dao_meta WHERE tbl = @p0", table);
            else if (prop == null) Executer("DELETE FROM __dao_meta WHERE tbl = @p0 AND objet = @p1", table, objet);
            else Executer("DELETE FROM __dao_meta WHERE tbl = @p0 AND objet = @p1 AND prop = @p2", table, objet, prop);
        }
    }
}
