Option Compare Text

Namespace ZenveLio

''' <summary>
''' State shared by the library's modules: settings read at start (mmain), card and reader state,
''' the practitioner's options and the flags the screens and the checks exchange.
''' </summary>
Public Module globales_librairie

    ''' <summary>
    ''' transcam.ini ([general] fisisoinini of tcsoin.ini): print and screen settings.
    ''' </summary>
    Public fisisoinini As String = "transcam.ini"

    ''' <summary>
    ''' Table prefix of the drafts (brouillon_DES...).
    ''' </summary>
    Public ractable As String = "brouillon"
    Public rsbr As DAO.Recordset

    ''' <summary>
    ''' ODBC mode of the bases (UseSQL): on, connection string, workspace.
    ''' </summary>
    Public g_SQL As Boolean
    Public g_SQL_path As String = ""
    Public g_WS As DAO.Workspace

    ''' <summary>
    ''' Card reading: 0 allowed, -1 blocked while a screen works on the bases.
    ''' </summary>
    Public oklirevitale As Integer
    Public oklirecps As Integer
    Public forcagelecture As Boolean
    Public lecteurperime As Boolean
    Public codepinlecteur As Integer
    Public datelecturesiperime1 As Date
    Public datelecturesiperime2 As Date
    Public loginec As Boolean

    ''' <summary>
    ''' Second PIN (the one typed for the TLA and the signature) and whether it was accepted.
    ''' </summary>
    Public codepin2 As String = ""
    Public codepin2OK As Boolean

    ''' <summary>
    ''' Settings of tcsoin.ini [general] read by mmain.
    ''' </summary>
    Public gestionCMU As Integer
    Public gestiontopm As Boolean
    Public testCNDA As Boolean
    Public iModeCB As Short
    Public modeTLA As Boolean

    ''' <summary>
    ''' Seconds still to wait for the dial-up connection (RASconnexion); the forms' connection
    ''' timers count it down.
    ''' </summary>
    Public attenteconnexion As Integer

    ''' <summary>
    ''' Practitioner: specialty code and label, care-pathway rules apply to him.
    ''' </summary>
    Public wspecia As String = ""
    Public libspe As String = ""
    Public psconcerneparcours As Boolean

    ''' <summary>
    ''' Amounts and flags of the sheet being computed.
    ''' </summary>
    Public plafondmtm As Double
    Public tpforceparparcours As Boolean
    Public messagedadm As Boolean
    Public fsesansvitale As Boolean
    Public pMontantEnregistreCB As Double
    Public sigleeuro As String = "E"

    ''' <summary>
    ''' Entry of the acts: the field lost the focus, the excess-fee question is open.
    ''' </summary>
    Public lostFocus As Boolean
    Public mutexQuestionCOXb As Boolean
    Public listeActesTelemedecine As List(Of String)

    ''' <summary>
    ''' Index of the payment being recorded (pai).
    ''' </summary>
    Public PAI_INDP As Integer

    ''' <summary>
    ''' Screens: numbers typed may be negative, choice of the table print window, kind of
    ''' reference update.
    ''' </summary>
    Public moinsnumerique As Boolean
    Public resultat_frmimptab As Integer
    Public typemajbaseref As Integer

    ''' <summary>
    ''' Download of the updates: bytes received and total (progress bar).
    ''' </summary>
    Public etatMajTot As Long
    Public tailleMajTot As Long

    ''' <summary>
    ''' An empty date of the card as the comparisons read it.
    ''' </summary>
    Public Const vbnulldate As String = "01/01/1900"

    ''' <summary>
    ''' Where the Vitale data come from (VITALE_TYPE_LECTURE).
    ''' </summary>
    Public Enum typevitale
        vitale_null
        vitale_fabriquant
        vitale_lecteur
        vitale_lecteur2
    End Enum

    ''' <summary>
    ''' Third-party payment of the ACS beneficiaries (TPACS.optionTPACS, [options] ...optionTPACS).
    ''' </summary>
    Public Enum TierPayantACS
        TPCoordonne = 0
        TPConventionnel = 1
    End Enum

    ''' <summary>
    ''' Justification codes of an act (facfse.prest().codjustif).
    ''' </summary>
    Public Enum enumAnnotationPraticien
        AUCUNE = 0
        ENTENTE_PREALABLE = 1
    End Enum

    ''' <summary>
    ''' How the card was read and where the acts were done.
    ''' </summary>
    Public Class InventaireTiersPayantLibrairie
        Public Enum enumTypeSaisieVitale
            Vitale = 0
            SansLecteur = -1
        End Enum
        Public Enum enumCarteVitaleLieuExecution
            Cabinet = 0
            Domicile = 1
        End Enum
    End Class

    ''' <summary>
    ''' Adds a condition to a WHERE clause being built: the condition alone on an empty clause,
    ''' otherwise the clause, the operator ("AND", "OR") and the condition. Called with a null
    ''' operator it closes a group: a non-empty clause comes back between parentheses.
    ''' </summary>
    Public Function AddWhereClause(ByVal clause As Object, ByVal operateur As Object, ByVal condition As Object) As String
        Dim c As String = If(clause Is Nothing OrElse IsDBNull(clause), "", CStr(clause))
        If operateur Is Nothing OrElse IsDBNull(operateur) Then
            If Trim(c) = "" Then Return ""
            Return "(" & c & ")"
        End If
        If Trim(c) = "" Then Return CStr(condition)
        Return c & " " & CStr(operateur) & " " & CStr(condition)
    End Function

End Module

End Namespace
