// Stand-in for DAO: Recordset. The rows are read into memory when the recordset opens; a
// table-type or dynaset recordset keeps the SQLite rowid of each row of each table it draws
// from, and Update/Delete write through it. Clones share the rows.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Text;
using Mono.Data.Sqlite;

namespace DAO
{
    internal sealed class Colonne
    {
        internal string Nom;
        internal short Type;
        internal int Taille;
        internal int Attributs;
        internal bool Requis, ZeroLongueur;
        internal object Defaut = "";
        internal int Rid = -1;          // which table the value comes from (-1: an expression)
        internal string ColBase;        // its name in that table
        internal InfoColonne Info;
    }

    internal sealed class Ligne
    {
        internal object[] V;
        internal long[] Rid;
        internal bool Supprimee;
    }

    internal sealed class Donnees
    {
        internal List<Colonne> Cols = new List<Colonne>();
        internal List<Ligne> Lignes = new List<Ligne>();
        internal List<string> Tables = new List<string>();   // real table name of each rowid
        internal List<string> Alias = new List<string>();
        internal int Version;
    }

    public class Recordset
    {
        internal readonly Database Db;
        readonly string source;
        readonly string sqlJet;
        readonly Dictionary<string, object> parametres;
        readonly short type;
        readonly int options;
        readonly bool modifiable;
        InfoTable table;
        Donnees d;
        List<Ligne> vue;
        int versionVue = -1;
        int ecrituresLues;
        Ligne relue;            // the current record re-read since the writes counted in relueA
        int relueA = -1;
        int pos, atteint;
        InfoIndex index;
        int mode;
        object[] tampon;
        bool[] modifie;
        bool noMatch, ferme;
        Fields champs;

        internal Recordset(Database db, string source, short type, int options, InfoTable table, string sqlJet, Dictionary<string, object> parametres)
        {
            Db = db; this.source = source; this.type = type; this.options = options; this.table = table;
            this.sqlJet = sqlJet; this.parametres = parametres;
            modifiable = type != (short)RecordsetTypeEnum.dbOpenSnapshot && type != (short)RecordsetTypeEnum.dbOpenForwardOnly
                && (options & (int)RecordsetOptionEnum.dbReadOnly) == 0 && !db.F.LectureSeule;
            Charger();
        }

        Recordset(Recordset modele)
        {
            Db = modele.Db; source = modele.source; type = modele.type; options = modele.options; table = modele.table;
            sqlJet = modele.sqlJet; parametres = modele.parametres; modifiable = modele.modifiable;
            d = modele.d;
            CreerChamps();
            pos = 0; atteint = Math.Min(1, d.Lignes.Count);
        }

        Fichier F { get { return Db.F; } }

        // ---- loading ----
        void Charger()
        {
            var nd = new Donnees();
            string sql;
            bool avecRid;
            var noms = new List<string>();
            if (table != null)
            {
                sql = "SELECT rowid AS __dao_rid0, * FROM " + JetSql.Nom(table.Nom);
                nd.Tables.Add(table.Nom); nd.Alias.Add(table.Nom);
                avecRid = true;
            }
            else
            {
                string injecte = modifiable ? Injection.Rowids(sqlJet, nd.Tables, nd.Alias) : null;
                avecRid = injecte != null;
                if (!avecRid) { nd.Tables.Clear(); nd.Alias.Clear(); }
                sql = JetSql.Traduire(avecRid ? injecte : sqlJet, noms);
            }
            try { Lire(nd, sql, noms, avecRid); }
            catch (SqliteException) when (avecRid && table == null)
            {
                // not a query SQLite can give rowids for: read-only rows
                nd = new Donnees();
                noms = new List<string>();
                try { Lire(nd, JetSql.Traduire(sqlJet, noms), noms, false); }
                catch (SqliteException e) { throw Fichier.Traduire(e, source); }
            }
            catch (SqliteException e) { throw Fichier.Traduire(e, source); }
            d = nd;
            CreerChamps();
            pos = 0; atteint = Math.Min(1, d.Lignes.Count);
            versionVue = -1;
            ecrituresLues = F.Ecritures;
        }

        // A table-type Recordset shows what SQL or another Recordset wrote in its file since it was read, as Jet's does.
        void Actualiser()
        {
            if (table != null && type == (short)RecordsetTypeEnum.dbOpenTable && mode == 0 && ecrituresLues != F.Ecritures) Charger();
        }

        void Lire(Donnees nd, string sql, List<string> noms, bool avecRid)
        {
            using (var cmd = F.Cnx.CreateCommand())
            {
                cmd.CommandText = sql;
                JetSql.Lier(cmd, noms, parametres);
                using (var r = cmd.ExecuteReader())
                {
                    int k = avecRid ? nd.Tables.Count : 0;
                    string[][] origine = null;
                    string cle = avecRid ? Fichier.CleOrigines(sql) : null;
                    if (avecRid && !F.origines.TryGetValue(cle, out origine))
                    {
                        DataTable schema = (DataTable)Fichier.SchemaSansCles.Invoke(r, new object[] { false, false });
                        origine = new string[r.FieldCount][];
                        for (int i = 0; i < r.FieldCount; i++)
                            origine[i] = new[] { Convert.ToString(schema.Rows[i]["BaseTableName"]), Convert.ToString(schema.Rows[i]["BaseColumnName"]) };
                        F.origines[cle] = origine;
                    }
                    var vus = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);
                    for (int i = k; i < r.FieldCount; i++)
                    {
                        var c = new Colonne { Nom = r.GetName(i) };
                        int taille;
                        c.Type = JetSql.TypeDao(r.GetDataTypeName(i), out taille);
                        c.Taille = taille;
                        if (origine != null)
                        {
                            string bt = origine[i][0], bc = origine[i][1];
                            int trouve = -1, n = 0;
                            for (int t = 0; t < nd.Tables.Count; t++)
                                if (string.Equals(nd.Tables[t], bt, StringComparison.OrdinalIgnoreCase)) { trouve = t; n++; }
                            if (n == 1 && bc.Length > 0)
                            {
                                var it = F.Table(bt);
                                var ic = it == null ? null : it.Colonne(bc);
                                if (ic != null)
                                {
                                    c.Rid = trouve; c.ColBase = ic.Nom; c.Info = ic;
                                    c.Type = ic.Type; c.Taille = ic.Taille; c.Attributs = ic.Attributs;
                                    c.Requis = ic.Requis; c.ZeroLongueur = ic.ZeroLongueur; c.Defaut = ic.Defaut;
                                }
                            }
                        }
                        if (c.Attributs == 0 && c.Type != 0)
                            c.Attributs = (c.Type == 10 || c.Type == 12 || c.Type == 9 || c.Type == 11) ? (int)FieldAttributeEnum.dbVariableField : (int)FieldAttributeEnum.dbFixedField;
                        if (vus.ContainsKey(c.Nom))
                        {
                            // Jet names a field that two tables share "table.field".
                            var autre = nd.Cols[vus[c.Nom]];
                            if (autre.Rid >= 0 && !autre.Nom.Contains(".")) autre.Nom = nd.Alias[autre.Rid] + "." + autre.Nom;
                            if (c.Rid >= 0) c.Nom = nd.Alias[c.Rid] + "." + c.Nom;
                        }
                        else vus[c.Nom] = nd.Cols.Count;
                        nd.Cols.Add(c);
                    }
                    if ((options & (int)RecordsetOptionEnum.dbAppendOnly) != 0) return;
                    int nc = nd.Cols.Count;
                    while (r.Read())
                    {
                        var l = new Ligne { V = new object[nc], Rid = new long[k] };
                        for (int t = 0; t < k; t++) l.Rid[t] = r.IsDBNull(t) ? 0 : r.GetInt64(t);
                        for (int i = 0; i < nc; i++) l.V[i] = Valeurs.VersDao(Valeurs.Brute(r, i + k), nd.Cols[i].Type);
                        nd.Lignes.Add(l);
                    }
                }
            }
        }

        void CreerChamps()
        {
            var l = new List<Field>();
            for (int i = 0; i < d.Cols.Count; i++) l.Add(new Field(this, i));
            champs = new Fields(l, this);
        }

        internal Colonne Col(int i) { return d.Cols[i]; }

        internal int Ordinal(object cle)
        {
            Verifier();
            if (cle is string)
            {
                string s = (string)cle;
                for (int i = 0; i < d.Cols.Count; i++) if (string.Equals(d.Cols[i].Nom, s, StringComparison.OrdinalIgnoreCase)) return i;
                int p = s.LastIndexOf('.');
                if (p > 0)
                {
                    string t = s.Substring(0, p).Trim('[', ']'), c = s.Substring(p + 1).Trim('[', ']');
                    for (int i = 0; i < d.Cols.Count; i++)
                    {
                        var col = d.Cols[i];
                        string nom = col.Nom.Contains(".") ? col.Nom.Substring(col.Nom.LastIndexOf('.') + 1) : col.Nom;
                        if (string.Equals(nom, c, StringComparison.OrdinalIgnoreCase) && (col.Rid < 0 || string.Equals(d.Alias[col.Rid], t, StringComparison.OrdinalIgnoreCase) || string.Equals(d.Tables[col.Rid], t, StringComparison.OrdinalIgnoreCase))) return i;
                    }
                }
                s = s.Trim('[', ']');
                for (int i = 0; i < d.Cols.Count; i++) if (string.Equals(d.Cols[i].Nom, s, StringComparison.OrdinalIgnoreCase)) return i;
                throw Erreur.Nouvelle(Erreur.ElementIntrouvable, "Item not found in this collection. (" + s + ")");
            }
            int n = Convert.ToInt32(cle);
            if (n < 0 || n >= d.Cols.Count) throw Erreur.Nouvelle(Erreur.ElementIntrouvable, "Item not found in this collection.");
            return n;
        }

        // ---- the current record ----
        void Verifier()
        {
            if (ferme || d == null) throw Erreur.Nouvelle(3420, "Object invalid or no longer set.");
        }

        List<Ligne> Vue()
        {
            if (versionVue == d.Version && vue != null) return vue;
            Ligne courante = vue != null && pos >= 0 && pos < vue.Count ? vue[pos] : null;
            if (index == null) vue = d.Lignes;
            else
            {
                var cols = new List<int>();
                foreach (var c in index.Colonnes) cols.Add(Ordinal(c));
                var copie = new List<Ligne>(d.Lignes);
                var rang = new Dictionary<Ligne, int>();
                for (int i = 0; i < copie.Count; i++) rang[copie[i]] = i;
                copie.Sort((a, b) =>
                {
                    for (int i = 0; i < cols.Count; i++)
                    {
                        int c = Valeurs.Comparer(a.V[cols[i]], b.V[cols[i]]);
                        if (c != 0) return index.Descendant[i] ? -c : c;
                    }
                    return rang[a].CompareTo(rang[b]);
                });
                vue = copie;
            }
            versionVue = d.Version;
            if (courante != null) { int p = vue.IndexOf(courante); if (p >= 0) pos = p; }
            return vue;
        }

        Ligne Courante()
        {
            var v = Vue();
            if (pos < 0 || pos >= v.Count) throw Erreur.Nouvelle(Erreur.PasEnregistrementCourant, "No current record.");
            if (v[pos].Supprimee) throw Erreur.Nouvelle(3167, "Record is deleted.");
            // A table-type Recordset's current record shows what SQL wrote in it since, as Jet's does.
            if (table != null && ecrituresLues != F.Ecritures && (v[pos] != relue || relueA != F.Ecritures))
            {
                // Only a Recordset opened on a table re-reads its current record after writes. A
                // dynaset opened from a query keeps the values it loaded, unlike DAO, where a
                // dynaset shows other changes to existing records when they are reached.
                Relire(v[pos], 0);
                relue = v[pos]; relueA = F.Ecritures;
            }
            return v[pos];
        }

        void Relire(Ligne l, int t)
        {
            var lu = F.Lignes("SELECT * FROM " + JetSql.Nom(d.Tables[t]) + " WHERE rowid = @p0", l.Rid[t]);
            var it = F.Table(d.Tables[t]);
            if (lu.Count == 1 && it != null)
                for (int i = 0; i < d.Cols.Count; i++)
                    if (d.Cols[i].Rid == t)
                    {
                        int o = it.Colonnes.IndexOf(it.Colonne(d.Cols[i].ColBase));
                        if (o >= 0) l.V[i] = Valeurs.VersDao(lu[0][o], d.Cols[i].Type);
                    }
        }

        internal object LireValeur(int ord)
        {
            Verifier();
            if (mode != 0) return tampon[ord];
            return Courante().V[ord];
        }

        internal void EcrireValeur(int ord, object valeur)
        {
            Verifier();
            if (mode == 0) throw Erreur.Nouvelle(Erreur.SansEdit, "Update or CancelUpdate without AddNew or Edit.");
            var c = d.Cols[ord];
            if (c.Rid < 0 || (mode == 1 && (c.Attributs & (int)FieldAttributeEnum.dbAutoIncrField) != 0))
                throw Erreur.Nouvelle(3164, "Field cannot be updated.");
            object v = Valeurs.PourChamp(valeur, c.Type, c.Nom);
            if (c.Type == 10 && c.Taille > 0 && v is string && ((string)v).Length > c.Taille)
                throw Erreur.Nouvelle(3163, "The field is too small to accept the amount of data you attempted to add. (" + c.Nom + ")");
            tampon[ord] = v;
            modifie[ord] = true;
        }

        internal void AjouterMorceau(int ord, object morceau)
        {
            object avant = LireValeur(ord);
            if (morceau is byte[])
            {
                var a = avant as byte[] ?? new byte[0];
                var b = (byte[])morceau;
                var r = new byte[a.Length + b.Length];
                Buffer.BlockCopy(a, 0, r, 0, a.Length); Buffer.BlockCopy(b, 0, r, a.Length, b.Length);
                EcrireValeur(ord, r);
            }
            else EcrireValeur(ord, (avant is DBNull ? "" : Convert.ToString(avant)) + Convert.ToString(morceau));
        }

        // ---- the default member: rs("x"), rs!x, rs(0) ----
        public object this[object Item]
        {
            get { return champs[Item]; }
            set { champs[Item] = value; }
        }

        public Fields Fields { get { Verifier(); return champs; } }

        public bool EOF { get { Verifier(); var v = Vue(); return v.Count == 0 || pos >= v.Count; } }
        public bool BOF { get { Verifier(); var v = Vue(); return v.Count == 0 || pos < 0; } }
        public bool NoMatch { get { return noMatch; } }
        public string Name { get { return table != null ? table.Nom : (source.Length > 256 ? source.Substring(0, 256) : source); } }
        public short Type { get { return type; } }
        public bool Updatable { get { return modifiable; } }
        public short EditMode { get { return (short)mode; } }
        /// <summary>
        /// Sort is only stored in this stub and orders nothing. In DAO, Sort orders a Recordset
        /// that is later opened from this one.
        /// </summary>
        public string Sort { get; set; } = "";

        public int RecordCount
        {
            get
            {
                Verifier();
                var v = Vue();
                int fin = table != null ? v.Count : Math.Min(atteint, v.Count), n = 0;
                for (int i = 0; i < fin; i++) if (!v[i].Supprimee) n++;
                return n;
            }
        }

        public int AbsolutePosition
        {
            get { Verifier(); var v = Vue(); return pos >= 0 && pos < v.Count ? pos : -1; }
            set
            {
                Verifier(); var v = Vue();
                if (value < 0 || value >= v.Count) throw Erreur.Nouvelle(3001, "Invalid argument.");
                Aller(value);
            }
        }

        // ---- moving ----
        void Aller(int p)
        {
            mode = 0; tampon = null;
            pos = p;
            if (pos >= 0) atteint = Math.Max(atteint, Math.Min(pos + 1, Vue().Count));
        }

        public void MoveFirst()
        {
            Verifier(); Actualiser(); var v = Vue();
            int p = 0;
            while (p < v.Count && v[p].Supprimee) p++;
            if (p >= v.Count) throw Erreur.Nouvelle(Erreur.PasEnregistrementCourant, "No current record.");
            Aller(p);
        }

        /// <summary>
        /// Options is ignored in this stub. In DAO, passing dbRunAsync makes MoveLast run
        /// asynchronously.
        /// </summary>
        public void MoveLast(int Options = 0)
        {
            Verifier(); Actualiser(); var v = Vue();
            int p = v.Count - 1;
            while (p >= 0 && v[p].Supprimee) p--;
            if (p < 0) throw Erreur.Nouvelle(Erreur.PasEnregistrementCourant, "No current record.");
            atteint = v.Count;
            Aller(p);
        }

        public void MoveNext()
        {
            Verifier(); var v = Vue();
            if (v.Count == 0 || pos >= v.Count) throw Erreur.Nouvelle(Erreur.PasEnregistrementCourant, "No current record.");
            int p = pos + 1;
            while (p < v.Count && v[p].Supprimee) p++;
            Aller(Math.Min(p, v.Count));
        }

        public void MovePrevious()
        {
            // Any type of Recordset can move back here, including dbOpenForwardOnly. DAO raises an
            // error when MovePrevious is called on a forward-only Recordset.
            Verifier(); var v = Vue();
            if (v.Count == 0 || pos < 0) throw Erreur.Nouvelle(Erreur.PasEnregistrementCourant, "No current record.");
            int p = pos - 1;
            while (p >= 0 && v[p].Supprimee) p--;
            Aller(Math.Max(p, -1));
        }

        public void Move(int Rows, object StartBookmark = null)
        {
            // StartBookmark is ignored in this stub, so counting always starts at the current
            // record. In DAO, a given bookmark is the starting point and the current record is not
            // used.
            Verifier(); var v = Vue();
            if (Rows == 0) { Courante(); return; }
            if ((Rows > 0 && pos >= v.Count) || (Rows < 0 && pos < 0) || v.Count == 0)
                throw Erreur.Nouvelle(Erreur.PasEnregistrementCourant, "No current record.");
            int p = pos, pas = Rows > 0 ? 1 : -1, reste = Math.Abs(Rows);
            while (reste > 0 && p >= 0 && p < v.Count)
            {
                p += pas;
                if (p >= 0 && p < v.Count && !v[p].Supprimee) reste--;
            }
            Aller(Math.Max(-1, Math.Min(p, v.Count)));
        }

        // ---- Find and Seek ----
        // Criteria are a Jet WHERE expression on the recordset's fields, evaluated by SQLite with
        // each row's values bound as parameters.
        public void FindFirst(string Criteria)
        {
            // No check on the Recordset type is made here, so a table-type Recordset can be
            // searched. DAO raises an error for the Find methods on a table-type Recordset, which
            // uses Seek instead.
            Verifier(); var v = Vue();
            var jetons = JetSql.Decouper(Criteria ?? "");
            var utilises = new SortedSet<int>();
            var sb = new StringBuilder();
            for (int k = 0; k < jetons.Count; k++)
            {
                var j = jetons[k];
                if (j.Type == TypeJeton.Mot || j.Type == TypeJeton.Crochet)
                {
                    int ord = -1;
                    int s = JetSql.Suivant(jetons, k);
                    string nom = j.Texte;
                    if (s > 0 && jetons[s].Texte == "." && JetSql.Suivant(jetons, s) > 0)
                    {
                        int s2 = JetSql.Suivant(jetons, s);
                        try { ord = Ordinal(nom + "." + jetons[s2].Texte); k = s2; } catch (System.Runtime.InteropServices.COMException) { }
                    }
                    if (ord < 0 && !(s > 0 && jetons[s].Texte == "("))
                        for (int i = 0; i < d.Cols.Count; i++) if (string.Equals(d.Cols[i].Nom, nom, StringComparison.OrdinalIgnoreCase)) { ord = i; break; }
                    if (ord >= 0) { utilises.Add(ord); sb.Append(" __dao_c").Append(ord).Append(' '); continue; }
                }
                sb.Append(Injection.Brut(j));
            }
            string expr = JetSql.Traduire(sb.ToString());
            foreach (int o in utilises)
            {
                var c = d.Cols[o];
                expr = expr.Replace("__dao_c" + o + " ", (c.Type == 10 || c.Type == 12) ? "(@c" + o + " COLLATE NOCASE) " : "@c" + o + " ");
            }
            noMatch = true;
            using (var cmd = F.Cnx.CreateCommand())
            {
                cmd.CommandText = "SELECT CASE WHEN (" + expr + ") THEN 1 ELSE 0 END";
                var ps = new Dictionary<int, SqliteParameter>();
                foreach (int o in utilises) ps[o] = cmd.Parameters.AddWithValue("@c" + o, DBNull.Value);
                for (int i = 0; i < v.Count; i++)
                {
                    if (v[i].Supprimee) continue;
                    foreach (var kv in ps) kv.Value.Value = Valeurs.VersSqlite(v[i].V[kv.Key]);
                    object r;
                    try { r = cmd.ExecuteScalar(); }
                    catch (SqliteException e) { throw Fichier.Traduire(e, Criteria); }
                    if (Convert.ToInt64(r) == 1) { noMatch = false; Aller(i); return; }
                }
            }
        }

        public string Index
        {
            get { return index == null ? "" : index.Nom; }
            set
            {
                Verifier();
                if (table == null) throw Erreur.Nouvelle(3251, "Operation is not supported for this type of object.");
                if (string.IsNullOrEmpty(value)) index = null;
                else
                {
                    var i = table.IndexNomme(value);
                    if (i == null) throw Erreur.Nouvelle(3800, "'" + value + "' is not an index in this table.");
                    index = i;
                }
                versionVue = -1; vue = null;
                Vue();
                Aller(0);
            }
        }

        // Seek on the current index: "=", ">=", ">" find the first record whose key (on as many
        // fields as keys are given) fits; "<=" and "<" the last one.
        public void Seek(string Comparison, object Key1, params object[] Key2)
        {
            Verifier(); Actualiser();
            if (table == null) throw Erreur.Nouvelle(3251, "Operation is not supported for this type of object.");
            if (index == null) throw Erreur.Nouvelle(3019, "Operation invalid without a current index.");
            var cles = new List<object> { Key1 };
            if (Key2 != null) foreach (var k in Key2) if (k != null && k != System.Type.Missing) cles.Add(k);
            int n = Math.Min(cles.Count, index.Colonnes.Count);
            var ords = new int[n];
            var cle = new object[n];
            for (int i = 0; i < n; i++)
            {
                ords[i] = Ordinal(index.Colonnes[i]);
                cle[i] = Valeurs.PourChamp(cles[i], d.Cols[ords[i]].Type, d.Cols[ords[i]].Nom);
            }
            var v = Vue();
            Func<Ligne, int> cmp = l =>
            {
                for (int i = 0; i < n; i++)
                {
                    int c = Valeurs.Comparer(l.V[ords[i]], cle[i]);
                    if (c != 0) return index.Descendant[i] ? -c : c;
                }
                return 0;
            };
            string op = (Comparison ?? "").Trim();
            int trouve = -1;
            if (op == "=" || op == ">=" || op == ">")
            {
                for (int i = 0; i < v.Count; i++)
                {
                    if (v[i].Supprimee) continue;
                    int c = cmp(v[i]);
                    if ((op == "=" && c == 0) || (op == ">=" && c >= 0) || (op == ">" && c > 0)) { trouve = i; break; }
                    if (op == "=" && c > 0) break;
                }
            }
            else if (op == "<=" || op == "<")
            {
                for (int i = v.Count - 1; i >= 0; i--)
                {
                    if (v[i].Supprimee) continue;
                    int c = cmp(v[i]);
                    if ((op == "<=" && c <= 0) || (op == "<" && c < 0)) { trouve = i; break; }
                }
            }
            else throw Erreur.Nouvelle(3001, "Invalid argument.");
            noMatch = trouve < 0;
            Aller(trouve < 0 ? v.Count : trouve);
        }

        // ---- changes ----
        public void Edit()
        {
            Verifier();
            if (!modifiable) throw Erreur.Nouvelle(Erreur.LectureSeule, "Cannot update. Database or object is read-only.");
            var l = Courante();
            tampon = (object[])l.V.Clone();
            modifie = new bool[tampon.Length];
            mode = 1;
        }

        public void AddNew()
        {
            Verifier();
            if (!modifiable) throw Erreur.Nouvelle(Erreur.LectureSeule, "Cannot update. Database or object is read-only.");
            tampon = new object[d.Cols.Count];
            modifie = new bool[tampon.Length];
            for (int i = 0; i < tampon.Length; i++)
            {
                var c = d.Cols[i];
                tampon[i] = c.Info != null ? InfoTable.ValeurDefaut(c.Info) : DBNull.Value;
                if ((c.Attributs & (int)FieldAttributeEnum.dbAutoIncrField) != 0 && c.Rid >= 0)
                {
                    // Jet gives the AutoNumber as soon as the record is begun.
                    string t = d.Tables[c.Rid];
                    long max = Convert.ToInt64(F.Scalaire("SELECT coalesce(max(rowid), 0) FROM " + JetSql.Nom(t)));
                    object seq = F.Scalaire("SELECT seq FROM sqlite_sequence WHERE name = @p0", t);
                    if (seq != null && !(seq is DBNull)) max = Math.Max(max, Convert.ToInt64(seq));
                    tampon[i] = (int)(max + 1);
                    modifie[i] = true;
                }
            }
            mode = 2;
        }

        /// <summary>
        /// Type and Force are ignored in this stub, so every call writes at once. In DAO, Type
        /// selects batch updating for ODBCDirect workspaces, and Force decides whether changes made
        /// by others since Edit are overwritten.
        /// </summary>
        public void Update(int Type = 1, bool Force = false)
        {
            Verifier();
            if (mode == 0) throw Erreur.Nouvelle(Erreur.SansEdit, "Update or CancelUpdate without AddNew or Edit.");
            F.VerifierEcriture();
            if (mode == 1) Ecrire(Courante());
            else Inserer();
            mode = 0; tampon = null; modifie = null;
            Ecrit();
        }

        /// <summary>
        /// UpdateCriteria is ignored in this stub, and the call does a plain Update. In DAO, this
        /// criterion chooses how batch changes are matched with the server.
        /// </summary>
        public void Update(UpdateCriteriaEnum UpdateCriteria, bool forceUpdate = false) { Update(1, forceUpdate); }

        void Ecrire(Ligne l)
        {
            for (int t = 0; t < d.Tables.Count; t++)
            {
                var sets = new List<string>(); var vals = new List<object>();
                for (int i = 0; i < d.Cols.Count; i++)
                    if (modifie[i] && d.Cols[i].Rid == t)
                    {
                        sets.Add(JetSql.Nom(d.Cols[i].ColBase) + " = @p" + vals.Count);
                        vals.Add(tampon[i]);
                    }
                if (sets.Count == 0) continue;
                vals.Add(l.Rid[t]);
                F.Executer("UPDATE " + JetSql.Nom(d.Tables[t]) + " SET " + string.Join(", ", sets) + " WHERE rowid = @p" + (vals.Count - 1), vals.ToArray());
            }
            for (int i = 0; i < d.Cols.Count; i++) if (modifie[i]) l.V[i] = tampon[i];
        }

        void Inserer()
        {
            var l = new Ligne { V = (object[])tampon.Clone(), Rid = new long[d.Tables.Count] };
            for (int t = 0; t < d.Tables.Count; t++)
            {
                var cols = new List<string>(); var vals = new List<object>();
                for (int i = 0; i < d.Cols.Count; i++)
                    if (d.Cols[i].Rid == t && (modifie[i] || !(tampon[i] is DBNull)))
                    {
                        cols.Add(JetSql.Nom(d.Cols[i].ColBase));
                        vals.Add(tampon[i]);
                    }
                if (cols.Count == 0 && d.Tables.Count > 1) continue;
                var ps = new List<string>();
                for (int i = 0; i < vals.Count; i++) ps.Add("@p" + i);
                F.Executer("INSERT INTO " + JetSql.Nom(d.Tables[t]) + (cols.Count == 0 ? " DEFAULT VALUES" : " (" + string.Join(", ", cols) + ") VALUES (" + string.Join(", ", ps) + ")"), vals.ToArray());
                l.Rid[t] = Convert.ToInt64(F.Scalaire("SELECT last_insert_rowid()"));
                Relire(l, t);   // what SQLite stored (defaults included)
            }
            d.Lignes.Add(l);
            d.Version++;
            if (table == null) atteint++;
        }

        public void Delete()
        {
            Verifier();
            if (!modifiable) throw Erreur.Nouvelle(Erreur.LectureSeule, "Cannot update. Database or object is read-only.");
            F.VerifierEcriture();
            var l = Courante();
            mode = 0; tampon = null;
            if (d.Tables.Count == 0) throw Erreur.Nouvelle(Erreur.LectureSeule, "Cannot update. Database or object is read-only.");
            F.Executer("DELETE FROM " + JetSql.Nom(d.Tables[0]) + " WHERE rowid = @p0", l.Rid[0]);
            l.Supprimee = true;
            Ecrit();
        }

        void Ecrit() { F.Ecritures++; ecrituresLues = F.Ecritures; }

        public void CancelUpdate() { mode = 0; tampon = null; }

        /// <summary>
        /// The clone starts on its first record and has no current index. In DAO, a new clone has
        /// no current record until its Bookmark is set.
        /// </summary>
        public Recordset Clone() { Verifier(); return new Recordset(this); }

        /// <summary>
        /// NewQueryDef is ignored in this stub, so the same source is read again. In DAO, passing a
        /// QueryDef re-runs the Recordset from that QueryDef.
        /// </summary>
        public void Requery(object NewQueryDef = null)
        {
            Verifier();
            var i = index;
            Charger();
            if (i != null) { index = i; versionVue = -1; Vue(); pos = 0; }
        }

        public Properties Properties
        {
            get
            {
                Verifier();
                if (table != null) return Schema.ProprietesTable(Db, table.Nom);
                // Only Name, Type and Updatable are given here for a Recordset that is not on a
                // table. DAO's Properties collection for a Recordset holds many more entries.
                var p = new Properties();
                p.AjouterInterne(new Property("Name", 10, Name, null));
                p.AjouterInterne(new Property("Type", 3, type, null));
                p.AjouterInterne(new Property("Updatable", 1, modifiable, null));
                return p;
            }
        }

        public void Close()
        {
            if (ferme) return;
            ferme = true;
            mode = 0;
            Db.Oublier(this);
        }
    }

    // Adds "alias.rowid AS __dao_ridN" for each table of the FROM clause of a SELECT that Jet could
    // update (no DISTINCT, grouping, union or aggregate), so that its rows can be written back.
    internal static class Injection
    {
        static readonly HashSet<string> finsFrom = new HashSet<string>(StringComparer.OrdinalIgnoreCase) { "WHERE", "GROUP", "ORDER", "HAVING", "UNION" };
        static readonly HashSet<string> motsJointure = new HashSet<string>(StringComparer.OrdinalIgnoreCase) { "INNER", "LEFT", "RIGHT", "OUTER", "JOIN", "ON", "CROSS", "FULL" };
        static readonly HashSet<string> agregats = new HashSet<string>(StringComparer.OrdinalIgnoreCase) { "COUNT", "SUM", "MAX", "MIN", "AVG", "FIRST", "LAST" };

        internal static string Rowids(string sql, List<string> tables, List<string> alias)
        {
            var t = JetSql.Decouper(sql);
            int p = JetSql.Suivant(t, -1);
            if (p < 0) return null;
            if (t[p].Est("PARAMETERS")) { while (p < t.Count && t[p].Texte != ";") p++; p = JetSql.Suivant(t, p); }
            if (p < 0 || !t[p].Est("SELECT")) return null;
            int insertion = p + 1;
            int s = JetSql.Suivant(t, p);
            if (s < 0 || t[s].Est("DISTINCT") || t[s].Est("TOP")) return null;
            if (t[s].Est("DISTINCTROW")) insertion = s + 1;
            int prof = 0, from = -1;
            for (int k = s; k < t.Count; k++)
            {
                var j = t[k];
                if (j.Texte == "(" && j.Type == TypeJeton.Symbole) prof++;
                else if (j.Texte == ")" && j.Type == TypeJeton.Symbole) prof--;
                else if (j.Type == TypeJeton.Mot)
                {
                    if (prof == 0 && j.Est("FROM") && from < 0) from = k;
                    else if (j.Est("GROUP") || j.Est("UNION") || j.Est("HAVING") || j.Est("INTO") || j.Est("DISTINCT")) return null;
                    else if (from < 0 && agregats.Contains(j.Texte) && JetSql.Suivant(t, k) > 0 && t[JetSql.Suivant(t, k)].Texte == "(") return null;
                }
            }
            if (from < 0) return null;
            bool attendTable = true;
            prof = 0;
            for (int k = from + 1; k < t.Count; k++)
            {
                var j = t[k];
                if (j.Type == TypeJeton.Espace) continue;
                if (j.Type == TypeJeton.Symbole)
                {
                    if (j.Texte == "(") { prof++; int n = JetSql.Suivant(t, k); if (n > 0 && t[n].Est("SELECT")) return null; }
                    else if (j.Texte == ")") { prof--; if (prof < 0) break; }
                    else if (j.Texte == ",") attendTable = true;
                    else if (j.Texte == ";") break;
                    continue;
                }
                if (prof == 0 && j.Type == TypeJeton.Mot && finsFrom.Contains(j.Texte)) break;
                if (j.Est("JOIN")) { attendTable = true; continue; }
                if (!attendTable) continue;
                if (j.Type != TypeJeton.Mot && j.Type != TypeJeton.Crochet) return null;
                if (j.Type == TypeJeton.Mot && motsJointure.Contains(j.Texte)) continue;
                string nom = j.Texte, al = nom;
                int n2 = JetSql.Suivant(t, k);
                if (n2 > 0 && t[n2].Est("AS")) { int n3 = JetSql.Suivant(t, n2); if (n3 > 0) { al = t[n3].Texte; k = n3; } }
                else if (n2 > 0 && (t[n2].Type == TypeJeton.Crochet || (t[n2].Type == TypeJeton.Mot && !motsJointure.Contains(t[n2].Texte) && !finsFrom.Contains(t[n2].Texte)))) { al = t[n2].Texte; k = n2; }
                tables.Add(nom); alias.Add(al);
                attendTable = false;
            }
            if (tables.Count == 0) return null;
            var sb = new StringBuilder();
            for (int k = 0; k < insertion; k++) sb.Append(Brut(t[k]));
            sb.Append(' ');
            for (int i = 0; i < tables.Count; i++) sb.Append('[').Append(alias[i]).Append("].rowid AS __dao_rid").Append(i).Append(", ");
            for (int k = insertion; k < t.Count; k++) sb.Append(Brut(t[k]));
            return sb.ToString();
        }

        // A token written back as Jet text.
        internal static string Brut(Jeton j)
        {
            switch (j.Type)
            {
                case TypeJeton.Chaine: return "'" + j.Texte.Replace("'", "''") + "'";
                case TypeJeton.Crochet: return "[" + j.Texte + "]";
                case TypeJeton.Date: return "#" + j.Texte + "#";
                default: return j.Texte;
            }
        }
    }
}
