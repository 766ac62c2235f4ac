// Stand-in for DAO: the trappable Jet errors. DAO raised them through COM with the number in the
// low word of a FACILITY_CONTROL HRESULT, which is where Visual Basic's Err.Number reads it.
using System.Runtime.InteropServices;

namespace DAO
{
    internal static class Erreur
    {
        internal const int PasEnregistrementCourant = 3021;   // no current record
        internal const int DoublonIndex = 3022;               // duplicate value in a unique index
        internal const int FichierIntrouvable = 3024;          // could not find file
        internal const int LectureSeule = 3027;                // database or object is read-only
        internal const int CheminInvalide = 3044;              // not a valid path
        internal const int FichierVerrouille = 3051;           // file already opened exclusively
        internal const int TropPeuParametres = 3061;           // too few parameters
        internal const int SyntaxeSql = 3075;                  // syntax error in query expression
        internal const int TableIntrouvable = 3078;            // input table or query not found
        internal const int ObjetExiste = 3012;                 // object already exists
        internal const int TableExiste = 3010;                 // table already exists
        internal const int ChampExiste = 3191;                 // field defined more than once
        internal const int SansEdit = 3020;                    // Update without AddNew or Edit
        internal const int OperationInvalide = 3219;           // invalid operation
        internal const int ElementIntrouvable = 3265;          // item not found in this collection
        internal const int ProprieteIntrouvable = 3270;        // property not found
        internal const int ProprieteExiste = 3367;             // object already in collection
        internal const int ChampRequis = 3314;                 // field cannot contain a Null value
        internal const int ValeurInvalide = 3421;              // data type conversion error
        internal const int PasDeTransaction = 3034;            // commit or rollback without BeginTrans
        internal const int SqlInvalide = 3129;                 // invalid SQL statement
        internal const int ChampIntrouvable = 3265;

        internal static COMException Nouvelle(int numero, string message)
        {
            return new COMException(message, unchecked((int)0x800A0000) | numero);
        }
    }
}
