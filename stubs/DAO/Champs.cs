// Stand-in for DAO: Field and Fields. A Field belongs to a recordset (its Value is the current
// record's), to a table of the file (its properties are the column's), or to nothing yet
// (CreateField, New Field). Value is the default member, and a Field converts as its value does,
// so that x = rs("x"), "a" & rs.Fields("x") and CInt(rs!x) read the value as under DAO.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic.CompilerServices;

namespace DAO
{
    /// <summary>
    /// Name can be changed without error on a recordset's field here. DAO makes Name read-only on
    /// recordset fields and raises an error when it is set.
    /// </summary>
    [DefaultMember("Value")]
    public class Field : IConvertible
    {
        internal readonly Recordset Rs;
        internal readonly int Ord;
        internal TableDef Table;        // the table whose column this is (once appended)
        string nom;
        short type;
        int taille, attributs;
        bool requis, zeroLongueur;
        object defaut = "";
        short ordinal;
        object valeur = DBNull.Value;

        public Field() { }

        internal Field(Recordset rs, int ord)
        {
            Rs = rs; Ord = ord;
            var c = rs.Col(ord);
            nom = c.Nom; type = c.Type == 0 ? (short)10 : c.Type; taille = c.Taille; attributs = c.Attributs;
            requis = c.Requis; zeroLongueur = c.ZeroLongueur; defaut = c.Defaut; ordinal = (short)ord;
        }

        internal Field(string nom, short type, int taille)
        {
            this.nom = nom; this.type = type; this.taille = taille;
        }

        internal Field(TableDef t, InfoColonne c, int ord)
        {
            Table = t;
            nom = c.Nom; type = c.Type; taille = c.Taille; attributs = c.Attributs; requis = c.Requis;
            zeroLongueur = c.ZeroLongueur; defaut = c.Defaut; ordinal = (short)ord;
        }

        bool Enregistre { get { return Table != null && Table.Enregistree; } }

        public object Value
        {
            get { return Rs != null ? Rs.LireValeur(Ord) : valeur; }
            set { if (Rs != null) Rs.EcrireValeur(Ord, value); else valeur = value is Field ? ((Field)value).Value : value; }
        }

        public string Name
        {
            get { return nom; }
            set
            {
                if (Enregistre) Table.RenommerChamp(nom, value);
                nom = value;
            }
        }

        public short Type
        {
            get { return type; }
            set { if (Rs != null || Enregistre) throw Erreur.Nouvelle(Erreur.OperationInvalide, "Invalid operation."); type = value; if (taille == 0) { int t; JetSql.TypeDao(JetSql.Declaration(value, 0, 0), out t); taille = t; } }
        }

        public int Size
        {
            get { return taille; }
            set { if (Rs != null || Enregistre) throw Erreur.Nouvelle(Erreur.OperationInvalide, "Invalid operation."); taille = value; }
        }

        public int Attributes
        {
            get { return attributs; }
            set { if (Rs != null || Enregistre) throw Erreur.Nouvelle(Erreur.OperationInvalide, "Invalid operation."); attributs = value; }
        }

        public bool Required
        {
            get { return requis; }
            set { if (Enregistre) Table.ProprieteChamp(nom, "Required", value ? 1 : 0); requis = value; }
        }

        public bool AllowZeroLength
        {
            get { return zeroLongueur; }
            set { if (Enregistre) Table.ProprieteChamp(nom, "AllowZeroLength", value ? 1 : 0); zeroLongueur = value; }
        }

        public object DefaultValue
        {
            get { return defaut; }
            set { string s = value == null || value is DBNull ? "" : Convert.ToString(value, CultureInfo.InvariantCulture); if (Enregistre) Table.ProprieteChamp(nom, "DefaultValue", s); defaut = s; }
        }

        /// <summary>
        /// On a field of a saved table, a new position is kept only in this object, unlike Name or
        /// Required, which are written to the table. DAO stores the new position in the database.
        /// </summary>
        public short OrdinalPosition { get { return ordinal; } set { ordinal = value; } }

        // The length of a memo or binary value.
        public int FieldSize()
        {
            object v = Value;
            if (v is byte[]) return ((byte[])v).Length;
            if (v is string) return ((string)v).Length;
            return 0;
        }

        public object GetChunk(int Offset, int Bytes)
        {
            object v = Value;
            if (v is DBNull) return DBNull.Value;
            if (v is byte[])
            {
                var b = (byte[])v;
                int n = Math.Max(0, Math.Min(Bytes, b.Length - Offset));
                var r = new byte[n];
                if (n > 0) Buffer.BlockCopy(b, Offset, r, 0, n);
                return r;
            }
            string s = Convert.ToString(v);
            if (Offset >= s.Length) return "";
            return s.Substring(Offset, Math.Min(Bytes, s.Length - Offset));
        }

        public void AppendChunk(object Val)
        {
            if (Rs == null) throw Erreur.Nouvelle(Erreur.OperationInvalide, "Invalid operation.");
            Rs.AjouterMorceau(Ord, Val);
        }

        public override string ToString()
        {
            object v = Value;
            return v is DBNull ? "" : Convert.ToString(v, CultureInfo.CurrentCulture);
        }

        // ---- operators: those of the value, as Visual Basic applies them to it ----
        static object Val(object o) { var f = o as Field; return (object)f != null ? f.Value : o; }
        public static object operator ==(Field a, Field b) { return Operators.CompareObjectEqual(Val(a), Val(b), false); }
        public static object operator !=(Field a, Field b) { return Operators.CompareObjectNotEqual(Val(a), Val(b), false); }
        public static object operator ==(Field a, object b) { return Operators.CompareObjectEqual(Val(a), Val(b), false); }
        public static object operator !=(Field a, object b) { return Operators.CompareObjectNotEqual(Val(a), Val(b), false); }
        public static object operator ==(object a, Field b) { return Operators.CompareObjectEqual(Val(a), Val(b), false); }
        public static object operator !=(object a, Field b) { return Operators.CompareObjectNotEqual(Val(a), Val(b), false); }
        public static object operator <(Field a, Field b) { return Operators.CompareObjectLess(Val(a), Val(b), false); }
        public static object operator >(Field a, Field b) { return Operators.CompareObjectGreater(Val(a), Val(b), false); }
        public static object operator <(Field a, object b) { return Operators.CompareObjectLess(Val(a), Val(b), false); }
        public static object operator >(Field a, object b) { return Operators.CompareObjectGreater(Val(a), Val(b), false); }
        public static object operator <(object a, Field b) { return Operators.CompareObjectLess(Val(a), Val(b), false); }
        public static object operator >(object a, Field b) { return Operators.CompareObjectGreater(Val(a), Val(b), false); }
        public static object operator <=(Field a, Field b) { return Operators.CompareObjectLessEqual(Val(a), Val(b), false); }
        public static object operator >=(Field a, Field b) { return Operators.CompareObjectGreaterEqual(Val(a), Val(b), false); }
        public static object operator <=(Field a, object b) { return Operators.CompareObjectLessEqual(Val(a), Val(b), false); }
        public static object operator >=(Field a, object b) { return Operators.CompareObjectGreaterEqual(Val(a), Val(b), false); }
        public static object operator <=(object a, Field b) { return Operators.CompareObjectLessEqual(Val(a), Val(b), false); }
        public static object operator >=(object a, Field b) { return Operators.CompareObjectGreaterEqual(Val(a), Val(b), false); }
        public static object operator +(Field a, Field b) { return Operators.AddObject(Val(a), Val(b)); }
        public static object operator +(Field a, object b) { return Operators.AddObject(Val(a), Val(b)); }
        public static object operator +(object a, Field b) { return Operators.AddObject(Val(a), Val(b)); }
        public static object operator -(Field a, Field b) { return Operators.SubtractObject(Val(a), Val(b)); }
        public static object operator -(Field a, object b) { return Operators.SubtractObject(Val(a), Val(b)); }
        public static object operator -(object a, Field b) { return Operators.SubtractObject(Val(a), Val(b)); }
        public static object operator *(Field a, Field b) { return Operators.MultiplyObject(Val(a), Val(b)); }
        public static object operator *(Field a, object b) { return Operators.MultiplyObject(Val(a), Val(b)); }
        public static object operator *(object a, Field b) { return Operators.MultiplyObject(Val(a), Val(b)); }
        public static object operator /(Field a, Field b) { return Operators.DivideObject(Val(a), Val(b)); }
        public static object operator /(Field a, object b) { return Operators.DivideObject(Val(a), Val(b)); }
        public static object operator /(object a, Field b) { return Operators.DivideObject(Val(a), Val(b)); }
        public static object operator %(Field a, Field b) { return Operators.ModObject(Val(a), Val(b)); }
        public static object operator %(Field a, object b) { return Operators.ModObject(Val(a), Val(b)); }
        public static object operator %(object a, Field b) { return Operators.ModObject(Val(a), Val(b)); }
        public static object operator &(Field a, Field b) { return Operators.AndObject(Val(a), Val(b)); }
        public static object operator &(Field a, object b) { return Operators.AndObject(Val(a), Val(b)); }
        public static object operator &(object a, Field b) { return Operators.AndObject(Val(a), Val(b)); }
        public static object operator |(Field a, Field b) { return Operators.OrObject(Val(a), Val(b)); }
        public static object operator |(Field a, object b) { return Operators.OrObject(Val(a), Val(b)); }
        public static object operator |(object a, Field b) { return Operators.OrObject(Val(a), Val(b)); }
        public static object operator -(Field a) { return Operators.NegateObject(Val(a)); }
        public static object operator ~(Field a) { return Operators.NotObject(Val(a)); }
        [SpecialName] public static object op_Concatenate(Field a, Field b) { return Operators.ConcatenateObject(Val(a), Val(b)); }
        [SpecialName] public static object op_Concatenate(Field a, object b) { return Operators.ConcatenateObject(Val(a), Val(b)); }
        [SpecialName] public static object op_Concatenate(object a, Field b) { return Operators.ConcatenateObject(Val(a), Val(b)); }
        [SpecialName] public static object op_IntegerDivision(Field a, object b) { return Operators.IntDivideObject(Val(a), Val(b)); }
        [SpecialName] public static object op_IntegerDivision(object a, Field b) { return Operators.IntDivideObject(Val(a), Val(b)); }
        public override bool Equals(object o) { return ReferenceEquals(this, o); }
        public override int GetHashCode() { return base.GetHashCode(); }

        // ---- IConvertible: the value's ----
        TypeCode IConvertible.GetTypeCode()
        {
            object v = Value;
            return v is IConvertible ? ((IConvertible)v).GetTypeCode() : TypeCode.Object;
        }
        IConvertible V { get { object v = Value; if (v is DBNull) throw new InvalidCastException("Invalid use of Null"); return (IConvertible)v; } }
        bool IConvertible.ToBoolean(IFormatProvider p) { return V.ToBoolean(p); }
        byte IConvertible.ToByte(IFormatProvider p) { return V.ToByte(p); }
        char IConvertible.ToChar(IFormatProvider p) { return V.ToChar(p); }
        DateTime IConvertible.ToDateTime(IFormatProvider p) { return V.ToDateTime(p); }
        decimal IConvertible.ToDecimal(IFormatProvider p) { return V.ToDecimal(p); }
        double IConvertible.ToDouble(IFormatProvider p) { return V.ToDouble(p); }
        short IConvertible.ToInt16(IFormatProvider p) { return V.ToInt16(p); }
        int IConvertible.ToInt32(IFormatProvider p) { return V.ToInt32(p); }
        long IConvertible.ToInt64(IFormatProvider p) { return V.ToInt64(p); }
        sbyte IConvertible.ToSByte(IFormatProvider p) { return V.ToSByte(p); }
        float IConvertible.ToSingle(IFormatProvider p) { return V.ToSingle(p); }
        string IConvertible.ToString(IFormatProvider p) { object v = Value; return v is DBNull ? null : ((IConvertible)v).ToString(p); }
        object IConvertible.ToType(Type t, IFormatProvider p) { object v = Value; if (t.IsInstanceOfType(this)) return this; return v is IConvertible ? ((IConvertible)v).ToType(t, p) : v; }
        ushort IConvertible.ToUInt16(IFormatProvider p) { return V.ToUInt16(p); }
        uint IConvertible.ToUInt32(IFormatProvider p) { return V.ToUInt32(p); }
        ulong IConvertible.ToUInt64(IFormatProvider p) { return V.ToUInt64(p); }
    }

    public class FieldClass : Field
    {
        public FieldClass() { }
    }

    // The fields of a recordset, a table or an index. The default member takes a name or a
    // position; on a recordset, assigning to it sets the field's value (rs.Fields("x") = v).
    public class Fields : IEnumerable
    {
        internal readonly List<Field> Liste;
        readonly Recordset rs;
        internal TableDef Table;
        internal Index Index;

        internal Fields(List<Field> liste, Recordset rs) { Liste = liste; this.rs = rs; }

        public int Count { get { return Liste.Count; } }

        internal Field Trouver(object cle)
        {
            if (cle is Field) cle = ((Field)cle).Name;
            if (rs != null) return Liste[rs.Ordinal(cle is string ? cle : (object)Convert.ToInt32(cle))];
            if (cle is string)
            {
                foreach (var f in Liste) if (string.Equals(f.Name, (string)cle, StringComparison.OrdinalIgnoreCase)) return f;
                throw Erreur.Nouvelle(Erreur.ElementIntrouvable, "Item not found in this collection. (" + cle + ")");
            }
            int n = Convert.ToInt32(cle);
            if (n < 0 || n >= Liste.Count) throw Erreur.Nouvelle(Erreur.ElementIntrouvable, "Item not found in this collection.");
            return Liste[n];
        }

        internal bool Contient(string nom)
        {
            foreach (var f in Liste) if (string.Equals(f.Name, nom, StringComparison.OrdinalIgnoreCase)) return true;
            return false;
        }

        public object this[object Item]
        {
            get { return Trouver(Item); }
            set
            {
                if (rs == null) throw Erreur.Nouvelle(Erreur.OperationInvalide, "Invalid operation.");
                var f = Trouver(Item);
                // VB writes a field passed ByRef back into itself: nothing to change then.
                if (ReferenceEquals(value, f)) return;
                f.Value = value;
            }
        }

        public void Append(object Object)
        {
            var f = Object as Field;
            if ((object)f == null || rs != null) throw Erreur.Nouvelle(Erreur.OperationInvalide, "Invalid operation.");
            if (Contient(f.Name)) throw Erreur.Nouvelle(Erreur.ProprieteExiste, "Object is already in collection.");
            if (Table != null) Table.AjouterChamp(f);
            else if (Index != null) Index.AjouterChamp(f);
            f.OrdinalPosition = (short)Liste.Count;
            Liste.Add(f);
        }

        public void Delete(string Name)
        {
            var f = Trouver(Name);
            if (rs != null) throw Erreur.Nouvelle(Erreur.OperationInvalide, "Invalid operation.");
            if (Table != null) Table.SupprimerChamp(f.Name);
            else if (Index != null) Index.VerifierModifiable();
            Liste.Remove(f);
        }

        public void Refresh() { if (Table != null) Table.Relire(); }

        public IEnumerator GetEnumerator() { return Liste.GetEnumerator(); }
    }
}
