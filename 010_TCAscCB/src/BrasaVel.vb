' Declares the shared numeric constants of the card-payment component: error return codes,
' currency and reader-type selectors, an amount ceiling, name-length limits, notification codes
' and answer codes. They are only declarations and hold no state.
Option Strict Off
Option Explicit On
Module BrasaVel
    ''' <summary>
    ''' Success is 0 and every error code is negative, running one step apart from -1 to -28, so a
    ''' single less-than-zero test separates failure from success.
    ''' </summary>
    Public Const ACBS_ERR_OK As Short = 0
    Public Const ACBS_ERR_CANCEL As Short = -1
    Public Const ACBS_ERR_PARAM1 As Short = -2
    Public Const ACBS_ERR_PARAM2 As Short = -3
    Public Const ACBS_ERR_PARAM3 As Short = -4
    Public Const ACBS_ERR_PARAM4 As Short = -5
    Public Const ACBS_ERR_PARAM5 As Short = -6
    Public Const ACBS_ERR_PARAM6 As Short = -7
    Public Const ACBS_ERR_NOTFOUND As Short = -8
    Public Const ACBS_ERR_CREATFILE As Short = -9
    Public Const ACBS_ERR_OPENFILE As Short = -10
    Public Const ACBS_ERR_CLOSEFILE As Short = -11
    Public Const ACBS_ERR_READFILE As Short = -12
    Public Const ACBS_ERR_MEMORY As Short = -13
    Public Const ACBS_ERR_LIAISON As Short = -14
    Public Const ACBS_ERR_PRINTER As Short = -15
    Public Const ACBS_ERR_MODEM As Short = -16
    Public Const ACBS_ERR_GALSS As Short = -17
    Public Const ACBS_ERR_LECTEURINIT As Short = -18
    Public Const ACBS_ERR_LECTEURNOTFREE As Short = -19
    Public Const ACBS_ERR_LECTEURNOTREADY As Short = -20
    Public Const ACBS_ERR_TAPI As Short = -21
    Public Const ACBS_ERR_TAPINOTFREE As Short = -22
    Public Const ACBS_ERR_SESSIONSTART As Short = -23
    Public Const ACBS_ERR_SESSIONSTOP As Short = -24
    Public Const ACBS_ERR_SUSPEND As Short = -25
    Public Const ACBS_ERR_NOACTION As Short = -26
    Public Const ACBS_ERR_TRANSACTION As Short = -27
    Public Const ACBS_ERR_LECTEUR As Short = -28 '(ZENLALIAConfig)

    ''' <summary>
    ''' Currency selector: 0 and 1 are the only values declared.
    ''' </summary>
    Public Const ACBS_DEV_FRF As Short = 0
    Public Const ACBS_DEV_EURO As Short = 1

    ''' <summary>
    ''' Reader-type values start at 0 for the default choice and count up to 3.
    ''' </summary>
    Public Const ACBS_LECTEUR_DEFAULT As Short = 0
    Public Const ACBS_LECTEUR_TWIN10 As Short = 1
    Public Const ACBS_LECTEUR_EFT10 As Short = 2
    Public Const ACBS_LECTEUR_EFT20 As Short = 3 '(ZENLALIAConfig)

    ''' <summary>
    ''' Amount ceiling is a Double, the same type as the amount handed to Transaction in
    ''' AscomCB_Payer.
    ''' </summary>
    Public Const ACBS_MAX_MONTANT As Double = 1000000.0# '(ZENLALIAConfig)
    ''' <summary>
    ''' Length limits are declared as Short counts; the liaison and alias limits are both 8.
    ''' </summary>
    Public Const ACBS_MAX_LIAISONNAME As Short = 8
    Public Const ACBS_MAX_ALIASNAME As Short = 8
    Public Const ACBS_MAX_MODEMNAME As Short = 80
    Public Const ACBS_MAX_TRANSLATENAME As Short = 80
    Public Const ACBS_MAX_DIALNUMBER As Short = 20
    Public Const ACBS_MAX_LECTEURNAME As Short = 30 '(ZENLALIAConfig)

    ''' <summary>
    ''' These codes run from 1 to 14, so none of them overlaps the success and error values, which
    ''' are 0 or below.
    ''' </summary>
    Public Const ACBS_STATUS As Short = 1
    Public Const ACBS_FUNCTIONS As Short = 2
    Public Const ACBS_TRANSACTION As Short = 3
    Public Const ACBS_CANCEL As Short = 4
    Public Const ACBS_DEAD As Short = 5
    Public Const ACBS_NOLECTEUR As Short = 6
    Public Const ACBS_END_PROCESSING As Short = 7
    Public Const ACBS_PRINT_START As Short = 8
    Public Const ACBS_PRINT_END As Short = 9
    Public Const ACBS_NUMBERING As Short = 10
    Public Const ACBS_DISCONNECTION As Short = 11
    Public Const ACBS_CONNECTION As Short = 12
    Public Const ACBS_TRANSFER As Short = 13
    Public Const ACBS_CARRIERLOST As Short = 14

    ''' <summary>
    ''' Answer codes run from 0 to 2, with 0 as the positive answer.
    ''' </summary>
    Public Const ACBS_ANSWER_OK As Short = 0
    Public Const ACBS_ANSWER_KO As Short = 1
    Public Const ACBS_ANSWER_NOTREADY As Short = 2
End Module
