// Stand-in for DAO: Database, QueryDef and its Parameters.
using System;
using System.Collections;
using System.Collections.Generic;

namespace DAO
{
    public class Database
    {
        internal Fichier F;
        readonly Workspace ws;
        readonly string nom;
        readonly string connect;
        readonly List<Recordset> ouverts = new List<Recordset>();
        TableDefs tables;
        bool ferme;

        internal Database(Workspace ws, Fichier f, string nom, string connect)
        {
            this.ws = ws; F = f; this.nom = nom; this.connect = connect;
            ws.Databases.Liste.Add(this);
        }

        void Verifier() { if (ferme) throw Erreur.Nouvelle(3420, "Object invalid or no longer set."); }

        public string Name { get { return nom; } }
        public string Connect { get { return connect; } }
        public bool Updatable { get { return !F.LectureSeule; } }
        public string Version { get { return "4.0"; } }
        public int QueryTimeout { get; set; }
        public int RecordsAffected { get; private set; }

        public TableDefs TableDefs { get { Verifier(); return tables ?? (tables = new TableDefs(this)); } }

        /// <summary>
        /// Only four properties are given, and the collection is rebuilt on each read, so a
        /// property appended to it is lost. DAO keeps user-defined properties appended to a
        /// database's Properties in the file.
        /// </summary>
        public Properties Properties
        {
            get
            {
                var p = new Properties();
                p.AjouterInterne(new Property("Name", 10, nom, null));
                p.AjouterInterne(new Property("Connect", 10, connect, null));
                p.AjouterInterne(new Property("Version", 10, "4.0", null));
                p.AjouterInterne(new Property("Updatable", 1, !F.LectureSeule, null));
                return p;
            }
        }

        // A local table name opens a table-type recordset unless another type is asked; anything
        // else is Jet SQL and opens a dynaset unless a snapshot is asked.
        public Recordset OpenRecordset(string Name, object Type = null, object Options = null, object LockEdit = null)
        {
            // LockEdit is ignored, so asking for pessimistic or optimistic locking has no effect
            // here, unlike DAO, which applies the locking asked for.
            Verifier();
            return Ouvrir(Name, Type, Options, null);
        }

        internal Recordset Ouvrir(string source, object type, object options, Dictionary<string, object> parametres)
        {
            string s = (source ?? "").Trim();
            short t = type == null || type is DBNull || type == System.Type.Missing ? (short)0 : Convert.ToInt16(type);
            int o = options == null || options is DBNull || options == System.Type.Missing ? 0 : Convert.ToInt32(options);
            // A forward-only request is opened as a snapshot, so moving backwards still works. A
            // DAO forward-only recordset allows only forward moves.
            if (t == (short)RecordsetTypeEnum.dbOpenForwardOnly) t = (short)RecordsetTypeEnum.dbOpenSnapshot;
            string nomTable = s.StartsWith("[") && s.EndsWith("]") ? s.Substring(1, s.Length - 2) : s;
            var info = parametres == null && nomTable.Length > 0 ? F.Table(nomTable) : null;
            Recordset rs;
            if (info != null && (t == 0 || t == (short)RecordsetTypeEnum.dbOpenTable))
                rs = new Recordset(this, s, (short)RecordsetTypeEnum.dbOpenTable, o, info, null, null);
            else
            {
                if (t == (short)RecordsetTypeEnum.dbOpenTable) throw Erreur.Nouvelle(Erreur.OperationInvalide, "Invalid operation.");
                if (t == 0) t = (short)RecordsetTypeEnum.dbOpenDynaset;
                string sql = info != null ? "SELECT * FROM [" + info.Nom + "]" : s;
                var premier = JetSql.Decouper(sql).Find(j => j.Type != TypeJeton.Espace && !(j.Type == TypeJeton.Symbole && j.Texte == "("));
                if (premier == null || !(premier.Est("SELECT") || premier.Est("PARAMETERS") || premier.Est("TRANSFORM")))
                    throw Erreur.Nouvelle(Erreur.TableIntrouvable, "The Microsoft Jet database engine cannot find the input table or query '" + s + "'.  Make sure it exists and that its name is spelled correctly.");
                rs = new Recordset(this, s, t, o, null, sql, parametres);
            }
            ouverts.Add(rs);
            return rs;
        }

        internal void Oublier(Recordset rs) { ouverts.Remove(rs); }

        /// <summary>
        /// Options is ignored. Every error of the statement is raised, as if dbFailOnError were
        /// always given. DAO without that option does not raise for rows it fails to change.
        /// </summary>
        public void Execute(string Query, object Options = null)
        {
            Verifier();
            RecordsAffected = Executer(Query, null);
        }

        internal int Executer(string requete, Dictionary<string, object> parametres)
        {
            var jetons = JetSql.Decouper(requete ?? "");
            int p = JetSql.Suivant(jetons, -1);
            if (p < 0) throw Erreur.Nouvelle(Erreur.SqlInvalide, "Invalid SQL statement; expected 'DELETE', 'INSERT', 'PROCEDURE', 'SELECT', or 'UPDATE'.");
            if (jetons[p].Est("PARAMETERS"))
            {
                while (p < jetons.Count && jetons[p].Texte != ";") p++;
                p = JetSql.Suivant(jetons, p);
            }
            F.VerifierEcriture();
            var noms = new List<string>();
            string sql;
            bool ddl = false;
            if (jetons[p].Est("SELECT"))
            {
                if (!requete.ToUpperInvariant().Contains(" INTO ")) throw Erreur.Nouvelle(3065, "Cannot execute a select query.");
                ddl = true;
                sql = JetSql.Traduire(requete, noms);
            }
            else if (jetons[p].Est("CREATE") && JetSql.Suivant(jetons, p) > 0 && jetons[JetSql.Suivant(jetons, p)].Est("TABLE"))
            {
                int ouv = jetons.FindIndex(j => j.Type == TypeJeton.Symbole && j.Texte == "(");
                if (ouv < 0) throw Erreur.Nouvelle(3290, "Syntax error in CREATE TABLE statement.");
                sql = JetSql.TraduireCreateTable(jetons, ouv);
                ddl = true;
            }
            else if (jetons[p].Est("CREATE") || (jetons[p].Est("DROP") && jetons.Exists(j => j.Est("INDEX"))))
            {
                Index(jetons, p);
                F.Invalider();
                return 0;
            }
            else if (jetons[p].Est("ALTER"))
            {
                AlterTable(jetons, p);
                F.Invalider();
                return 0;
            }
            else if (jetons[p].Est("DROP"))
            {
                int q = JetSql.Suivant(jetons, p); int n = q > 0 ? JetSql.Suivant(jetons, q) : -1;
                if (q > 0 && jetons[q].Est("TABLE") && n > 0) F.EffacerMeta(jetons[n].Texte);
                sql = JetSql.Traduire(requete, noms);
                ddl = true;
            }
            else sql = JetSql.Traduire(requete, noms);
            var vals = new List<object>();
            using (var cmd = F.Cnx.CreateCommand())
            {
                cmd.CommandText = sql;
                JetSql.Lier(cmd, noms, parametres);
                int n;
                try { n = cmd.ExecuteNonQuery(); }
                catch (Mono.Data.Sqlite.SqliteException e) { throw Fichier.Traduire(e, requete); }
                if (ddl) F.Invalider();
                else if (n > 0) F.Ecritures++;
                return n;
            }
        }

        // ALTER TABLE t ADD [COLUMN] c type | ALTER [COLUMN] c type | DROP [COLUMN] c
        void AlterTable(List<Jeton> j, int p)
        {
            var mots = j.FindAll(x => x.Type != TypeJeton.Espace && !(x.Type == TypeJeton.Symbole && x.Texte == ";"));
            int k = mots.IndexOf(j[p]);
            if (mots.Count < k + 5 || !mots[k + 1].Est("TABLE")) throw Erreur.Nouvelle(3293, "Syntax error in ALTER TABLE statement.");
            string table = mots[k + 2].Texte;
            var info = F.Table(table);
            if (info == null) throw Erreur.Nouvelle(Erreur.TableIntrouvable, "The Microsoft Jet database engine cannot find the input table or query '" + table + "'.");
            var tdef = new TableDef(this, info);
            var action = mots[k + 3];
            int c = k + 4;
            if (mots[c].Est("COLUMN")) c++;
            string champ = mots[c].Texte;
            var reste = mots.GetRange(c, mots.Count - c);
            if (action.Est("ADD"))
                F.Executer("ALTER TABLE " + JetSql.Nom(info.Nom) + " ADD COLUMN " + JetSql.TraduireDefinition(reste));
            else if (action.Est("ALTER"))
            {
                string def = JetSql.TraduireDefinition(reste);
                string decl = def.Substring(JetSql.Nom(champ).Length).Trim();
                if (info.Colonne(champ) == null) throw Erreur.Nouvelle(Erreur.ElementIntrouvable, "Item not found in this collection. (" + champ + ")");
                tdef.Reconstruire(null, new[] { champ, decl }, null);
            }
            else if (action.Est("DROP"))
                tdef.SupprimerChamp(champ);
            else throw Erreur.Nouvelle(3293, "Syntax error in ALTER TABLE statement.");
        }

        // CREATE [UNIQUE] INDEX i ON t (a [DESC], ...) [WITH PRIMARY | DISALLOW NULL | IGNORE NULL],
        // DROP INDEX i ON t: the index i of table t (SQLite name "t.i").
        void Index(List<Jeton> j, int p)
        {
            var m = j.FindAll(x => x.Type != TypeJeton.Espace && !(x.Type == TypeJeton.Symbole && x.Texte == ";"));
            int k = m.IndexOf(j[p]);
            int on = m.FindIndex(x => x.Est("ON"));
            if (on < 0 || on + 1 >= m.Count) throw Erreur.Nouvelle(3289, "Syntax error in CONSTRAINT clause.");
            var info = F.Table(m[on + 1].Texte);
            if (info == null) throw Erreur.Nouvelle(Erreur.TableIntrouvable, "The Microsoft Jet database engine cannot find the input table or query '" + m[on + 1].Texte + "'.");
            var tdef = new TableDef(this, info);
            string nom = m[on - 1].Texte;
            if (m[k].Est("DROP")) { tdef.Indexes.Delete(nom); return; }
            var i = tdef.CreateIndex(nom);
            i.Unique = m[k + 1].Est("UNIQUE");
            var champs = new List<string>();
            int f = on + 2;
            for (f = on + 3; f < m.Count && m[f].Texte != ")"; f++)
            {
                if (m[f].Texte == ",") continue;
                if (m[f].Est("DESC")) { champs[champs.Count - 1] = "-" + champs[champs.Count - 1].TrimStart('+'); continue; }
                if (m[f].Est("ASC")) continue;
                champs.Add("+" + m[f].Texte);
            }
            i.Fields = string.Join(";", champs);
            for (; f < m.Count; f++)
            {
                if (m[f].Est("PRIMARY")) i.Primary = true;
                else if (m[f].Est("DISALLOW")) i.Required = true;
                else if (m[f].Est("IGNORE")) i.IgnoreNulls = true;
            }
            tdef.Indexes.Append(i);
        }

        /// <summary>
        /// SourceTableName and Connect are ignored, so a linked table cannot be made. DAO links the
        /// table when they are given.
        /// </summary>
        public TableDef CreateTableDef(object Name = null, object Attributes = null, object SourceTableName = null, object Connect = null)
        {
            Verifier();
            var t = new TableDef(this, Name == null ? null : Convert.ToString(Name));
            if (Attributes != null && !(Attributes is DBNull)) t.Attributes = Convert.ToInt32(Attributes);
            return t;
        }

        /// <summary>
        /// Name is ignored, so the query is always temporary and its Name reads empty. Under DAO, a
        /// non-empty name gives a saved query appended to QueryDefs.
        /// </summary>
        public QueryDef CreateQueryDef(object Name = null, object SQLText = null)
        {
            Verifier();
            return new QueryDef(this, SQLText == null ? "" : Convert.ToString(SQLText));
        }

        public void Close()
        {
            if (ferme) return;
            foreach (var rs in new List<Recordset>(ouverts)) rs.Close();
            ferme = true;
            ws.Databases.Liste.Remove(this);
            F.Liberer();
        }
    }

    // A temporary query (CreateQueryDef("", sql)): its PARAMETERS are filled through
    // Parameters("p").Value and bound when it runs.
    public class QueryDef
    {
        readonly Database db;
        string sql;
        Parameters parametres;

        internal QueryDef(Database db, string sql) { this.db = db; SQL = sql; }

        public string Name { get { return ""; } }

        public string SQL
        {
            get { return sql; }
            set
            {
                sql = value ?? "";
                parametres = new Parameters(JetSql.NomsParametres(sql));
            }
        }

        public Parameters Parameters { get { return parametres; } }

        public Recordset OpenRecordset(object Type = null, object Options = null, object LockEdit = null)
        {
            return db.Ouvrir(sql, Type, Options, parametres.Valeurs());
        }

        public void Execute(object Options = null)
        {
            db.Executer(sql, parametres.Valeurs());
        }

        public void Close() { }
    }

    public class Parameters : IEnumerable
    {
        readonly List<Parameter> liste = new List<Parameter>();

        internal Parameters(List<string> noms) { foreach (var n in noms) liste.Add(new Parameter(n)); }

        public int Count { get { return liste.Count; } }

        public Parameter this[object Item]
        {
            get
            {
                if (Item is string)
                {
                    foreach (var p in liste) if (string.Equals(p.Name, (string)Item, StringComparison.OrdinalIgnoreCase)) return p;
                    throw Erreur.Nouvelle(Erreur.ElementIntrouvable, "Item not found in this collection. (" + Item + ")");
                }
                int n = Convert.ToInt32(Item);
                if (n < 0 || n >= liste.Count) throw Erreur.Nouvelle(Erreur.ElementIntrouvable, "Item not found in this collection.");
                return liste[n];
            }
        }

        internal Dictionary<string, object> Valeurs()
        {
            var v = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            foreach (var p in liste) v[p.Name] = p.Value;
            return v;
        }

        public IEnumerator GetEnumerator() { return liste.GetEnumerator(); }
    }

    public class Parameter
    {
        internal Parameter(string nom) { Name = nom; Value = DBNull.Value; }
        public string Name { get; private set; }
        public object Value { get; set; }
    }
}
