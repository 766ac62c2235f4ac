// Stand-in for DAO (Data Access Objects, Jet/Access through COM): the enumerations the code names.
// UpdateCriteriaEnum, UpdateCriteria and FieldTypeEnum are names the code uses that the COM
// library lacks; they carry the values the calls expect (dbUpdateRegular is 1 as in UpdateTypeEnum,
// FieldTypeEnum repeats DataTypeEnum).
namespace DAO
{
    public enum DataTypeEnum
    {
        dbBoolean = 1, dbByte = 2, dbInteger = 3, dbLong = 4, dbCurrency = 5, dbSingle = 6,
        dbDouble = 7, dbDate = 8, dbBinary = 9, dbText = 10, dbLongBinary = 11, dbMemo = 12,
        dbGUID = 15, dbDecimal = 20
    }

    public enum FieldTypeEnum
    {
        dbBoolean = 1, dbByte = 2, dbInteger = 3, dbLong = 4, dbCurrency = 5, dbSingle = 6,
        dbDouble = 7, dbDate = 8, dbBinary = 9, dbText = 10, dbLongBinary = 11, dbMemo = 12
    }

    public enum FieldAttributeEnum
    {
        dbFixedField = 1, dbVariableField = 2, dbAutoIncrField = 16, dbUpdatableField = 32, dbDescending = 1
    }

    public enum TableDefAttributeEnum
    {
        dbSystemObject = -2147483646
    }

    public enum DatabaseTypeEnum
    {
        dbVersion40 = 64
    }

    public enum IdleEnum
    {
        dbFreeLocks = 1, dbRefreshCache = 8
    }

    public enum RecordsetTypeEnum
    {
        dbOpenTable = 1, dbOpenDynaset = 2, dbOpenSnapshot = 4, dbOpenForwardOnly = 8
    }

    public enum RecordsetOptionEnum
    {
        dbReadOnly = 4, dbAppendOnly = 8, dbFailOnError = 128, dbSeeChanges = 512
    }

    public enum UpdateTypeEnum
    {
        dbUpdateRegular = 1
    }

    public enum UpdateCriteriaEnum
    {
        dbUpdateRegular = 1, dbCriteriaAny = 1
    }

    public enum UpdateCriteria
    {
        dbUpdateRegular = 1
    }

    // The collation argument of CreateDatabase (ignored: text compares without regard to case).
    public static class LanguageConstants
    {
        public const string dbLangGeneral = ";LANGID=0x0409;CP=1252;COUNTRY=0";
    }

    public enum EditModeEnum
    {
        dbEditNone = 0, dbEditInProgress = 1, dbEditAdd = 2
    }
}
