// Stand-in for DAO: TableDef, TableDefs, Index, Indexes, Property, Properties. A table appended to
// TableDefs is created in the SQLite file; its custom properties (sep_demo, rw, ...), the index flags
// SQLite has no place for and the field properties AllowZeroLength/DefaultValue are kept in the
// file's __dao_meta table.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Text;

namespace DAO
{
    /// <summary>
    /// Emulates DAO's TableDef, Index and Property objects on an SQLite file. On a new table,
    /// schema changes wait until TableDefs.Append; on a saved table, they run as SQL at once.
    /// TableDefs rebuilds its list whenever the file's schema version changes. A saved table's
    /// Properties collection is built again from the file on every read.
    /// </summary>
    public class TableDef
    {
        internal Database Db;
        internal bool Enregistree;
        string nom;
        int attributs;
        readonly Fields champs;
        readonly Indexes index;
        Properties proprietes;
        readonly List<Property> proprietesAjoutees = new List<Property>();

        public TableDef()
        {
            champs = new Fields(new List<Field>(), null) { Table = this };
            index = new Indexes(this);
        }

        internal TableDef(Database db, string nom) : this() { Db = db; this.nom = nom; }

        internal TableDef(Database db, InfoTable info) : this()
        {
            Db = db; nom = info.Nom; Enregistree = true;
            Charger(info);
        }

        void Charger(InfoTable info)
        {
            champs.Liste.Clear();
            for (int i = 0; i < info.Colonnes.Count; i++) champs.Liste.Add(new Field(this, info.Colonnes[i], i));
            index.Liste.Clear();
            foreach (var ii in info.Index) index.Liste.Add(new Index(this, ii));
            proprietes = null;
        }

        internal void Relire()
        {
            if (!Enregistree) return;
            Db.F.Invalider();
            var info = Db.F.Table(nom);
            if (info != null) Charger(info);
        }

        Fichier F { get { return Db.F; } }

        public string Name
        {
            get { return nom; }
            set
            {
                if (Enregistree && !string.Equals(nom, value, StringComparison.Ordinal))
                {
                    F.VerifierEcriture();
                    F.Executer("ALTER TABLE " + JetSql.Nom(nom) + " RENAME TO " + JetSql.Nom(value));
                    if (F.MetaPresente()) F.Executer("UPDATE __dao_meta SET tbl = @p0 WHERE tbl = @p1", value, nom);
                    F.Invalider();
                }
                nom = value;
            }
        }

        public int Attributes { get { return attributs; } set { attributs = value; } }
        public string Connect { get { return ""; } set { } }
        public string SourceTableName { get { return ""; } set { } }
        public bool Updatable { get { return Db == null || !Db.F.LectureSeule; } }

        public int RecordCount
        {
            get { return Enregistree ? Convert.ToInt32(F.Scalaire("SELECT count(*) FROM " + JetSql.Nom(nom))) : 0; }
        }

        public Fields Fields { get { return champs; } }
        public Indexes Indexes { get { return index; } }

        public Properties Properties
        {
            get
            {
                if (Enregistree) return Schema.ProprietesTable(Db, nom, this);
                if (proprietes == null)
                {
                    proprietes = new Properties { Table = this };
                    proprietes.AjouterInterne(new Property("Name", 10, nom, null));
                    foreach (var p in proprietesAjoutees) proprietes.AjouterInterne(p);
                }
                return proprietes;
            }
        }

        public Field CreateField(object Name = null, object Type = null, object Size = null)
        {
            var f = new Field(Name == null ? null : Convert.ToString(Name), Type == null ? (short)0 : Convert.ToInt16(Type), Size == null ? 0 : Convert.ToInt32(Size));
            if (Type != null && Size == null) { int t; JetSql.TypeDao(JetSql.Declaration(f.Type, 0, 0), out t); f.Size = t; }
            return f;
        }

        public Index CreateIndex(object Name = null)
        {
            return new Index(this, Name == null ? null : Convert.ToString(Name));
        }

        public Property CreateProperty(object Name = null, object Type = null, object Value = null, object DDL = null)
        {
            // The DDL argument is ignored here. In DAO it marks a property that only an
            // administrator can change.
            return new Property(Name == null ? null : Convert.ToString(Name), Type == null ? (short)0 : Convert.ToInt16(Type), Value, null);
        }

        public Recordset OpenRecordset(object Type = null, object Options = null)
        {
            return Db.OpenRecordset(nom, Type, Options);
        }

        // ---- writing the table to the file ----
        internal void Creer(Database db)
        {
            Db = db;
            if (string.IsNullOrEmpty(nom)) throw Erreur.Nouvelle(3264, "No field defined--cannot append TableDef or Index.");
            if (champs.Count == 0) throw Erreur.Nouvelle(3264, "No field defined--cannot append TableDef or Index.");
            if (F.Table(nom) != null) throw Erreur.Nouvelle(Erreur.TableExiste, "Table '" + nom + "' already exists.");
            var defs = new List<string>();
            foreach (var f in champs.Liste) defs.Add(Definition(f));
            F.VerifierEcriture();
            F.Executer("CREATE TABLE " + JetSql.Nom(nom) + " (" + string.Join(", ", defs) + ")");
            foreach (var f in champs.Liste) MetaChamp(f);
            foreach (var i in index.Liste) CreerIndex(i);
            foreach (var p in proprietesAjoutees) F.EcrireMeta(nom, "", p.Name, p.Type, Valeurs.VersSqlite(p.Value));
            proprietesAjoutees.Clear();
            F.Invalider();
            Enregistree = true;
            Relire();
        }

        static string Definition(Field f)
        {
            var sb = new StringBuilder(JetSql.Nom(f.Name)).Append(' ').Append(JetSql.Declaration(f.Type == 0 ? (short)10 : f.Type, f.Size, f.Attributes));
            if (f.Required && (f.Attributes & (int)FieldAttributeEnum.dbAutoIncrField) == 0) sb.Append(" NOT NULL");
            string def = InfoTable.ClauseDefaut(Convert.ToString(f.DefaultValue, CultureInfo.InvariantCulture));
            if (def != null) sb.Append(' ').Append(def);
            return sb.ToString();
        }

        void MetaChamp(Field f)
        {
            if (f.AllowZeroLength) F.EcrireMeta(nom, "c:" + f.Name, "AllowZeroLength", 1, 1);
            string def = Convert.ToString(f.DefaultValue, CultureInfo.InvariantCulture);
            if (!string.IsNullOrEmpty(def)) F.EcrireMeta(nom, "c:" + f.Name, "DefaultValue", 10, def);
        }

        internal void ProprieteChamp(string champ, string prop, object valeur)
        {
            F.VerifierEcriture();
            F.EcrireMeta(nom, "c:" + champ, prop, 0, valeur);
            F.Invalider();
        }

        internal void AjouterChamp(Field f)
        {
            if (!Enregistree) { f.Table = this; return; }
            F.VerifierEcriture();
            if ((f.Attributes & (int)FieldAttributeEnum.dbAutoIncrField) != 0)
                Reconstruire(null, null, f);
            else
                F.Executer("ALTER TABLE " + JetSql.Nom(nom) + " ADD COLUMN " + Definition(f));
            MetaChamp(f);
            F.Invalider();
            f.Table = this;
            var info = F.Table(nom);
        }

        internal void SupprimerChamp(string champ)
        {
            if (!Enregistree) return;
            F.VerifierEcriture();
            foreach (var i in index.Liste)
                foreach (var c in i.NomsChamps())
                    if (string.Equals(c, champ, StringComparison.OrdinalIgnoreCase))
                        throw Erreur.Nouvelle(3280, "Can't delete a field that is part of an index or is needed by the system.");
            Reconstruire(champ, null, null);
            F.EffacerMeta(nom, "c:" + champ);
            F.Invalider();
        }

        internal void RenommerChamp(string ancien, string nouveau)
        {
            F.VerifierEcriture();
            F.Executer("ALTER TABLE " + JetSql.Nom(nom) + " RENAME COLUMN " + JetSql.Nom(ancien) + " TO " + JetSql.Nom(nouveau));
            if (F.MetaPresente()) F.Executer("UPDATE __dao_meta SET objet = @p0 WHERE tbl = @p1 AND objet = @p2", "c:" + nouveau, nom, "c:" + ancien);
            F.Invalider();
        }

        // SQLite cannot drop an indexed column, change a column type or add an AutoNumber in
        // place: the table is written again under the same name with its rows and indexes.
        // sansChamp: a field left out; changeDecl: (field, new declared type); ajout: a new field.
        internal void Reconstruire(string sansChamp, string[] changeDecl, Field ajout)
        {
            var info = F.Table(nom);
            var r = F.Lignes("SELECT sql FROM sqlite_master WHERE type='index' AND tbl_name = @p0 AND sql IS NOT NULL", info.Nom);
            var defs = new List<string>(); var cols = new List<string>();
            foreach (var r2 in F.Lignes("SELECT name, type, \"notnull\", dflt_value, pk FROM pragma_table_info(@p0)", info.Nom))
            {
                string c = (string)r2[0];
                if (sansChamp != null && string.Equals(c, sansChamp, StringComparison.OrdinalIgnoreCase)) continue;
                string decl = (string)r2[1];
                var ic = info.Colonne(c);
                if ((ic.Attributs & (int)FieldAttributeEnum.dbAutoIncrField) != 0) decl = "INTEGER PRIMARY KEY AUTOINCREMENT";
                else if (decl.StartsWith("TEXT", StringComparison.OrdinalIgnoreCase) || decl.StartsWith("MEMO", StringComparison.OrdinalIgnoreCase)) decl += " COLLATE NOCASE";
                if (changeDecl != null && string.Equals(c, changeDecl[0], StringComparison.OrdinalIgnoreCase)) decl = changeDecl[1];
                var sb = new StringBuilder(JetSql.Nom(c)).Append(' ').Append(decl);
                if (Convert.ToInt64(r2[2]) != 0 && !decl.Contains("PRIMARY KEY")) sb.Append(" NOT NULL");
                if (!(r2[3] is DBNull)) sb.Append(" DEFAULT ").Append((string)r2[3]);
                defs.Add(sb.ToString()); cols.Add(JetSql.Nom(c));
            }
            if ((object)ajout != null) defs.Add(Definition(ajout));
            string tmp = "__dao_tmp_" + info.Nom;
            F.Executer("CREATE TABLE " + JetSql.Nom(tmp) + " (" + string.Join(", ", defs) + ")");
            F.Executer("INSERT INTO " + JetSql.Nom(tmp) + " (" + string.Join(", ", cols) + ") SELECT " + string.Join(", ", cols) + " FROM " + JetSql.Nom(info.Nom));
            F.Executer("DROP TABLE " + JetSql.Nom(info.Nom));
            F.Executer("ALTER TABLE " + JetSql.Nom(tmp) + " RENAME TO " + JetSql.Nom(info.Nom));
            foreach (var ix in r)
            {
                try { F.Executer((string)ix[0]); }
                catch (System.Runtime.InteropServices.COMException) { }
            }
            F.Invalider();
        }

        internal void CreerIndex(Index i)
        {
            var noms = i.NomsChamps();
            if (noms.Count == 0) throw Erreur.Nouvelle(3264, "No field defined--cannot append TableDef or Index.");
            var cols = new List<string>();
            for (int k = 0; k < noms.Count; k++) cols.Add(JetSql.Nom(noms[k]) + (i.Descendants()[k] ? " DESC" : ""));
            string ns = nom + "." + i.Name;
            try
            {
                F.Executer("CREATE " + (i.Unique || i.Primary ? "UNIQUE " : "") + "INDEX " + JetSql.Nom(ns) + " ON " + JetSql.Nom(nom) + " (" + string.Join(", ", cols) + ")");
            }
            catch (System.Runtime.InteropServices.COMException e) when (e.ErrorCode == (unchecked((int)0x800A0000) | Erreur.TableExiste))
            {
                throw Erreur.Nouvelle(3284, "Index already exists.");
            }
            if (i.Primary) F.EcrireMeta(nom, "i:" + i.Name, "Primary", 1, 1);
            if (i.IgnoreNulls) F.EcrireMeta(nom, "i:" + i.Name, "IgnoreNulls", 1, 1);
            if (i.Required) F.EcrireMeta(nom, "i:" + i.Name, "Required", 1, 1);
            if (i.Clustered) F.EcrireMeta(nom, "i:" + i.Name, "Clustered", 1, 1);
            F.Invalider();
        }

        internal void SupprimerIndex(Index i)
        {
            F.VerifierEcriture();
            F.Executer("DROP INDEX " + JetSql.Nom(i.NomSqlite ?? nom + "." + i.Name));
            F.EffacerMeta(nom, "i:" + i.Name);
            F.Invalider();
        }

        internal void AjouterPropriete(Property p)
        {
            if (!Enregistree) { proprietesAjoutees.Add(p); proprietes = null; return; }
            F.VerifierEcriture();
            F.EcrireMeta(nom, "", p.Name, p.Type, Valeurs.VersSqlite(p.Value));
            F.Invalider();
        }
    }

    public class TableDefClass : TableDef
    {
        public TableDefClass() { }
    }

    public class TableDefs : IEnumerable
    {
        readonly Database db;
        List<TableDef> liste;
        int version;

        internal TableDefs(Database db) { this.db = db; }

        List<TableDef> Liste()
        {
            if (liste == null || version != db.F.VersionSchema)
            {
                version = db.F.VersionSchema;
                liste = new List<TableDef>();
                foreach (var n in db.F.NomsTables())
                {
                    var info = db.F.Table(n);
                    if (info != null) liste.Add(new TableDef(db, info));
                }
            }
            return liste;
        }

        public int Count { get { return Liste().Count; } }

        public TableDef this[object Item]
        {
            get
            {
                var l = Liste();
                if (Item is string)
                {
                    foreach (var t in l) if (string.Equals(t.Name, (string)Item, StringComparison.OrdinalIgnoreCase)) return t;
                    throw Erreur.Nouvelle(Erreur.ElementIntrouvable, "Item not found in this collection. (" + Item + ")");
                }
                int n = Convert.ToInt32(Item);
                if (n < 0 || n >= l.Count) throw Erreur.Nouvelle(Erreur.ElementIntrouvable, "Item not found in this collection.");
                return l[n];
            }
        }

        public void Append(object Object)
        {
            var t = (TableDef)Object;
            t.Creer(db);
            liste = null;
        }

        public void Delete(string Name)
        {
            var t = this[Name];
            db.F.VerifierEcriture();
            db.F.Executer("DROP TABLE " + JetSql.Nom(t.Name));
            db.F.EffacerMeta(t.Name);
            db.F.Invalider();
            liste = null;
        }

        public void Refresh() { db.F.Invalider(); liste = null; }

        public IEnumerator GetEnumerator() { return Liste().GetEnumerator(); }
    }

    public class Index
    {
        readonly TableDef table;
        internal readonly string NomSqlite;
        readonly bool enregistre;
        string nom;
        object champs;

        internal Index(TableDef t, string nom)
        {
            table = t; this.nom = nom;
            champs = new Fields(new List<Field>(), null) { Index = this };
        }

        internal Index(TableDef t, InfoIndex i) : this(t, i.Nom)
        {
            NomSqlite = i.NomSqlite; enregistre = true;
            Primary = i.Primaire; Unique = i.Unique || i.Primaire; IgnoreNulls = i.IgnoreNulls; Required = i.Requis; Clustered = i.Cluster;
            var l = ((Fields)champs).Liste;
            for (int k = 0; k < i.Colonnes.Count; k++)
                l.Add(new Field(i.Colonnes[k], 0, 0) { Attributes = i.Descendant[k] ? (int)FieldAttributeEnum.dbDescending : 0 });
        }

        public string Name { get { return nom; } set { VerifierModifiable(); nom = value; } }
        public bool Primary { get; set; }
        public bool Unique { get; set; }
        public bool IgnoreNulls { get; set; }
        public bool Required { get; set; }
        public bool Clustered { get; set; }
        /// <summary>
        /// Always false in this stub. In DAO, Foreign is true for an index that a relationship
        /// created for a foreign key.
        /// </summary>
        public bool Foreign { get { return false; } }

        // DAO's Index.Fields is a Variant: the collection, or set from a text "a;+b;-c" or from
        // another index's fields.
        public object Fields
        {
            get { return champs; }
            set
            {
                VerifierModifiable();
                var l = new List<Field>();
                if (value is Fields)
                {
                    foreach (Field f in ((Fields)value).Liste) l.Add(new Field(f.Name, f.Type, f.Size) { Attributes = f.Attributes });
                }
                else
                {
                    foreach (var s in Convert.ToString(value).Split(';'))
                    {
                        string n = s.Trim();
                        if (n.Length == 0) continue;
                        bool desc = n.StartsWith("-");
                        if (n.StartsWith("-") || n.StartsWith("+")) n = n.Substring(1);
                        l.Add(new Field(n, 0, 0) { Attributes = desc ? (int)FieldAttributeEnum.dbDescending : 0 });
                    }
                }
                champs = new Fields(l, null) { Index = this };
            }
        }

        public Field CreateField(object Name = null, object Type = null, object Size = null)
        {
            return new Field(Name == null ? null : Convert.ToString(Name), Type == null ? (short)0 : Convert.ToInt16(Type), Size == null ? 0 : Convert.ToInt32(Size));
        }

        internal void VerifierModifiable()
        {
            if (enregistre) throw Erreur.Nouvelle(Erreur.OperationInvalide, "Invalid operation.");
        }

        internal void AjouterChamp(Field f) { VerifierModifiable(); }

        internal List<string> NomsChamps()
        {
            var l = new List<string>();
            foreach (Field f in ((Fields)champs).Liste) l.Add(f.Name);
            return l;
        }

        internal List<bool> Descendants()
        {
            var l = new List<bool>();
            foreach (Field f in ((Fields)champs).Liste) l.Add((f.Attributes & (int)FieldAttributeEnum.dbDescending) != 0);
            return l;
        }
    }

    public class Indexes : IEnumerable
    {
        readonly TableDef table;
        internal readonly List<Index> Liste = new List<Index>();

        internal Indexes(TableDef t) { table = t; }

        public int Count { get { return Liste.Count; } }

        public Index this[object Item]
        {
            get
            {
                if (Item is string)
                {
                    foreach (var i in Liste) if (string.Equals(i.Name, (string)Item, StringComparison.OrdinalIgnoreCase)) return i;
                    throw Erreur.Nouvelle(Erreur.ElementIntrouvable, "Item not found in this collection. (" + Item + ")");
                }
                int n = Convert.ToInt32(Item);
                if (n < 0 || n >= Liste.Count) throw Erreur.Nouvelle(Erreur.ElementIntrouvable, "Item not found in this collection.");
                return Liste[n];
            }
        }

        public void Append(object Object)
        {
            var i = (Index)Object;
            foreach (var x in Liste) if (string.Equals(x.Name, i.Name, StringComparison.OrdinalIgnoreCase)) throw Erreur.Nouvelle(3284, "Index already exists.");
            if (i.Primary) foreach (var x in Liste) if (x.Primary) throw Erreur.Nouvelle(3283, "Primary key already exists.");
            if (table.Enregistree) { table.Db.F.VerifierEcriture(); table.CreerIndex(i); table.Relire(); return; }
            Liste.Add(i);
        }

        public void Delete(string Name)
        {
            var i = this[Name];
            if (table.Enregistree) table.SupprimerIndex(i);
            Liste.Remove(i);
        }

        public void Refresh() { table.Relire(); }

        public IEnumerator GetEnumerator() { return Liste.GetEnumerator(); }
    }

    public class Property
    {
        internal Properties Proprietaire;
        readonly bool personnelle;
        string nom;
        short type;
        object valeur;

        internal Property(string nom, short type, object valeur, Properties proprietaire, bool personnelle = false)
        {
            this.nom = nom; this.type = type; this.valeur = valeur; Proprietaire = proprietaire; this.personnelle = personnelle;
        }

        public string Name { get { return nom; } set { nom = value; } }
        public short Type { get { return type; } set { type = value; } }
        public bool Inherited { get { return false; } }

        public object Value
        {
            get { return valeur; }
            set
            {
                object v = value is Field ? ((Field)value).Value : value;
                if (type != 0 && !(v is DBNull) && v != null) v = Valeurs.PourChamp(v, type, nom);
                if (personnelle && Proprietaire != null && Proprietaire.Table != null && Proprietaire.Table.Enregistree)
                {
                    var t = Proprietaire.Table;
                    t.Db.F.VerifierEcriture();
                    t.Db.F.EcrireMeta(t.Name, "", nom, type, Valeurs.VersSqlite(v));
                    t.Db.F.Invalider();
                }
                valeur = v;
            }
        }
    }

    public class Properties : IEnumerable
    {
        internal TableDef Table;
        readonly List<Property> liste = new List<Property>();

        internal void AjouterInterne(Property p) { p.Proprietaire = this; liste.Add(p); }

        public int Count { get { return liste.Count; } }

        public Property this[object Item]
        {
            get
            {
                if (Item is string)
                {
                    foreach (var p in liste) if (string.Equals(p.Name, (string)Item, StringComparison.OrdinalIgnoreCase)) return p;
                    throw Erreur.Nouvelle(Erreur.ProprieteIntrouvable, "Property not found. (" + Item + ")");
                }
                int n = Convert.ToInt32(Item);
                if (n < 0 || n >= liste.Count) throw Erreur.Nouvelle(Erreur.ElementIntrouvable, "Item not found in this collection.");
                return liste[n];
            }
        }

        public void Append(object Object)
        {
            var p = (Property)Object;
            foreach (var x in liste) if (string.Equals(x.Name, p.Name, StringComparison.OrdinalIgnoreCase)) throw Erreur.Nouvelle(Erreur.ProprieteExiste, "Object is already in collection. (" + p.Name + ")");
            if (Table == null) throw Erreur.Nouvelle(Erreur.OperationInvalide, "Invalid operation.");
            Table.AjouterPropriete(p);
            var n = new Property(p.Name, p.Type, p.Value, this, true);
            liste.Add(n);
        }

        public void Delete(string Name)
        {
            var p = this[Name];
            if (Table == null || !Table.Enregistree) { liste.Remove(p); return; }
            Table.Db.F.VerifierEcriture();
            Table.Db.F.EffacerMeta(Table.Name, "", p.Name);
            Table.Db.F.Invalider();
            liste.Remove(p);
        }

        public void Refresh() { }

        public IEnumerator GetEnumerator() { return liste.GetEnumerator(); }
    }

    internal static class Schema
    {
        // The properties of a table of the file: DAO's own, then the custom ones kept in the file.
        internal static Properties ProprietesTable(Database db, string table, TableDef tdef = null)
        {
            var info = db.F.Table(table);
            if (info == null) throw Erreur.Nouvelle(Erreur.TableIntrouvable, "The Microsoft Jet database engine cannot find the input table or query '" + table + "'.");
            var p = new Properties { Table = tdef ?? new TableDef(db, info) };
            // This built-in list leaves out properties that DAO also gives a table, such as
            // DateCreated, LastUpdated and RecordCount.
            p.AjouterInterne(new Property("Name", 10, info.Nom, null));
            p.AjouterInterne(new Property("Updatable", 1, !db.F.LectureSeule, null));
            // Fixed at 0 here. In DAO, Attributes gives the table's real flags, such as
            // dbSystemObject for a system table.
            p.AjouterInterne(new Property("Attributes", 4, 0, null));
            p.AjouterInterne(new Property("Connect", 12, "", null));
            p.AjouterInterne(new Property("SourceTableName", 12, "", null));
            // Here ValidationRule and ValidationText are always empty. A value set on them is not
            // written to the file, and it is lost on the next read of Properties. DAO stores and
            // enforces these properties.
            p.AjouterInterne(new Property("ValidationRule", 12, "", null));
            p.AjouterInterne(new Property("ValidationText", 12, "", null));
            foreach (var x in info.Proprietes)
            {
                short type = (short)x[1];
                var pr = new Property((string)x[0], type, type == 0 ? x[2] : Valeurs.VersDao(x[2], type), null, true);
                p.AjouterInterne(pr);
            }
            return p;
        }
    }
}
