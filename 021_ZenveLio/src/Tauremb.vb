' Computes the reimbursement rates for a billing line and the justification code that goes with
' each rate, choosing a scheme-specific traitt routine from the patient's regime code, the
' prestation type and flags in facfse.ident. Each function fills ByRef rate and justification
' outputs and returns a Short status: 1 on success, the routine's code otherwise, and negative
' codes for errors. rech_date_AMO picks which of the execution, prescription or last-prestation
' dates is the reference date for the lookup. For regime 3, tauxauxphar compares the shared
' date_de_reference_AMO with datealignementampi, so both must be set before it is called. Option
' Compare Text makes every string comparison and Select Case here case-insensitive.
Option Compare Text
Imports Fisigrille
Imports Teleservices.structures_publiques_cartevitale
Imports Strfse
Imports Teleservices
Imports ZenveLio.ModuleBulletinSante
Imports ZenveLio.ModuleCPS
Imports ZenveLio.ModuleEBIS
Imports ZenveLio.ModuleFSE
Imports ZenveLio.ModulePaiementTiersPayant
Imports System.Data.Odbc
Imports ADODB
Imports System.Web
Imports System.xml
Imports System.Xml.XPath
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Security.Cryptography
Imports System.Security.Cryptography.RandomNumberGenerator
Imports System.Security.Cryptography.X509Certificates
Imports Microsoft.Win32
Imports System.Math
Imports System.Windows.Forms


Namespace ZenveLio
Partial Module Tauremb
#Region "Variables m?moire TIP remboursables"
    'Variables de classe recordset TAUXREG
    Public snapcouv As DAO.Recordset
    Public snapremb As DAO.Recordset
    Public snapbase7 As DAO.Recordset
    Public snapbase37 As DAO.Recordset
    Public snapspe As DAO.Recordset
    Public snapspec As DAO.Recordset
    Public snapRATP As DAO.Recordset
    Public wregimpat As Short
    Public wcodcouv As String
    ''' <summary>
    ''' Cutoff for regime 3 in tauxauxphar: a reference date before it selects traitt35, traitt36
    ''' and traitt37, and a date on or after it selects traitt5, traitt6 and traitt7.
    ''' </summary>
    Public datealignementampi As Date
    Public tauxmanuelreg7 As Single
#End Region

    ''' <summary>
    ''' The first argument to traittgen is always 99 and t32bregimepat is ignored; tauxindiv reaches
    ''' this for regime 3 with both "H" and "A" prestations.
    ''' </summary>
    Function traitt32bis(ByRef t32bregimpat, ByRef t32btyps, ByRef t32bcc, ByRef t32bald, ByRef t32bacc, ByRef t32bdate, ByRef t32bpresta, ByRef t32bspecia, ByRef tauxt32bis, ByRef tauxcomt32bis, ByRef justt32bis) As Short
        Return traittgen(99, t32btyps, t32bcc, t32bald, t32bacc, t32bdate, t32bpresta, t32bspecia, tauxt32bis, tauxcomt32bis, justt32bis)
    End Function
    'Fonction GETTAUX
    ' Paramètres	tabtaux (taux de base EBIS) Entrée
    '    tabjust (Justif taux base EBIS) Entrée
    '    sortaux (taux de sortie) sortie
    '    sorjust (Justification taux)		sortie
    ' RETOURNE:  1 si recherche OK
    ' -10 si recherche Echec
    Public Function gettaux(ByVal tabtaux As Single, ByVal tabjust As Short, ByRef sortaux As Single, ByRef sorjust As Short) As Short

        Dim ret As Short

        ' When the check passes, both inputs are copied unchanged to the outputs and the function
        ' returns 1; the else branch sets both outputs to 0 and returns -10.
        If Not IsDBNull(tabtaux) And Not IsDBNull(tabjust) Then
            'Taux et justif valides
            sortaux = tabtaux
            sorjust = tabjust
            ret = 1
        Else
            sortaux = 0
            sorjust = 0
            ret = -10
        End If
        gettaux = ret
    End Function

    'description : Retourne la date ? prendre en compte pour la recherche des taux/assurance-base
    '            d?pend du r?gime, de la sp?cialit? et du type de remboursement
    'param?tre en entr?e(type de variables)
    '                        rdregimepat   (string)
    '                        actisole      (boolean)
    '                        datderprest   (string)
    'param?tres en sortie (types variables)
    '       dateref           (string)retoure un code erreur:
    '                                       1: pas de pb
    '                                       -3: Date invalide
    Public Function rech_date_AMO(ByVal date_execution As String, ByVal date_de_prescription As String, ByVal date_de_facturation As String, ByVal typpresd As String, ByVal specia As String, ByVal actisole As Boolean, ByVal datderprest As String, ByRef dateref As String, ByVal rdregimepat As String) As Short
        Dim Rc As Short
        Dim CASE1 = typpresd
        ' Under Option Compare Text, "r" and "a" match like "R" and "A". Any code other than R, A
        ' or H, "B" included, leaves dateref as passed in and still returns 1.
        Select Case CASE1
            Case "R", "A"          'R/A
                ' And binds tighter than Or, so the dental branch below runs only when specia is
                ' 19 or 36 and declare32.soinsdentaires is also true. specia is a string compared
                ' with numbers, so VB converts it to a number first.
                If specia <> 19 And specia <> 36 Or Not declare32.soinsdentaires Then
                    ' The execution date must be valid even when the prescription date ends up as
                    ' the reference, so a bad execution date returns -3 before the other checks
                    ' run.
                    If Not IsDate(date_execution) Then
                        rech_date_AMO = -3
                        Exit Function
                    ElseIf actisole = True Then
                        dateref = date_execution
                    ElseIf rdregimepat = 3 Then
                        dateref = date_execution
                    Else
                        If Not IsDate(date_de_prescription) Then
                            rech_date_AMO = -3
                            Exit Function
                        End If
                        dateref = date_de_prescription
                    End If
                Else
                    ' Both dates must be valid or the function returns -3, but only datderprest
                    ' becomes the reference; date_de_facturation is only checked.
                    If Not IsDate(date_de_facturation) Or Not IsDate(datderprest) Then
                        rech_date_AMO = -3
                        Exit Function
                    End If
                    dateref = datderprest
                End If
            Case "H"          'Honoraires
                ' Unlike the R/A path, regime 3 copies date_execution here without an IsDate
                ' check.
                If rdregimepat = 3 Then
                    dateref = date_execution
                ElseIf Not IsDate(date_de_prescription) Then
                    rech_date_AMO = -3
                    Exit Function
                Else
                    dateref = date_de_prescription
                End If
            Case "B"            'Bio
        End Select
        ' Reached only when no -3 exit happened, so a return of 1 means dateref holds the selected
        ' date, or is unchanged for unlisted types.
        rech_date_AMO = 1
    End Function

    ''' <summary>
    ''' Only tauxassurp, justassurp and the return value are written. The other rate outputs and the
    ''' remaining inputs are not used here.
    ''' </summary>
    Public Function tauxassurance(ByRef preregimepat As Short, ByRef pretypeprofs As Object, ByRef precc As Object, ByRef preALD As Object, ByRef preacc As Object, ByRef predate As Object, ByRef predatnai As Object, ByRef pretrentej As Object, ByRef prepresta As Object, ByRef precoeffk As Object, ByRef prebudget As Object, ByRef preactexo As Object, ByRef pretraitexo As Object, ByRef tauxassurp As Object, ByRef tauxprestap As Object, ByRef tauxbasep As Object, ByRef justassurp As Object, ByRef justprestap As Object, ByRef justbasep As Object) As Short
        Dim rc As Short
        tauxassurp = 0
        tauxassurance = 0
        ' Either flag is enough here. Regime 4 uses traitt43 and every other regime uses traitt3.
        If facfse.ident.matfse = "O" Or facfse.ident.acctfse = "O" Then
            If preregimepat <> 4 Then
                rc = traitt3(preregimepat, pretypeprofs, precc, predate, prepresta, tauxassurp, justassurp)
            Else
                rc = traitt43(preregimepat, pretypeprofs, precc, predate, prepresta, tauxassurp, justassurp)
            End If
            ' A result of zero or below is passed back to the caller. If the routine still
            ' produced a 100 rate, the return becomes 1 and the function stops there. A positive
            ' rc leaves the return at 0 unless the SMGfse override below applies.
            If rc <= 0 Then
                tauxassurance = rc
                If tauxassurp = 100 Then
                    tauxassurance = 1
                    Exit Function
                End If
            End If
        End If
        ' Overrides any earlier outcome: the rate becomes 100, the justification 0 and the return
        ' 1. Example: rc = -4 with tauxassurp = 40 returns 1 with rate 100 when SMGfse is "O".
        If facfse.ident.SMGfse = "O" Then
            tauxassurp = 100
            justassurp = 0
            tauxassurance = 1
        End If
    End Function

    ''' <summary>
    ''' Fills three rates in sequence: the insurance rate (tauxassurx), the exemption or age-based
    ''' prestation rate (tauxprestax) and the theoretical rate (tauxtheorx). All outputs start at 0,
    ''' and any step that yields 100 returns 1 at once.
    ''' </summary>
    Public Function tauxauxphar(ByRef codregim As Short, ByRef txpps As Object, ByRef txpcc As Object, ByRef txpacc As Object, ByRef txpdater As Object, ByRef txpdatnais As Object, ByRef txppresta As Object, ByRef txpbudget As Object, ByRef txpactexo As Object, ByRef txptraitexo As Object, ByRef txptrentej As Object, ByRef tauxassurx As Object, ByRef tauxprestax As Object, ByRef tauxtheorx As Object, ByRef justassurx As Object, ByRef justprestax As Object, ByRef justtheorx As Object) As Short
        Dim rc As Short
        tauxassurx = 0
        tauxprestax = 0
        tauxtheorx = 0
        justassurx = 0
        justprestax = 0
        justtheorx = 0
        tauxauxphar = 0
        ' And binds tighter than Or, so acctfse counts only for regime 4. tauxassurance accepts
        ' acctfse for every regime.
        If facfse.ident.matfse = "O" Or codregim = 4 And facfse.ident.acctfse = "O" Then
            If codregim <> 4 Then
                rc = traitt3(codregim, txpps, txpcc, txpdater, txppresta, tauxassurx, justassurx)
            Else
                rc = traitt43(codregim, txpps, txpcc, txpdater, txppresta, tauxassurx, justassurx)
            End If
            If rc <= 0 Then
                tauxauxphar = rc
                If tauxassurx = 100 Then
                    tauxauxphar = 1
                    Exit Function
                End If
            End If
        End If
        ' Runs when the act or the treatment is flagged as exempt. Regimes 5 and 7 share traitt55,
        ' regime 4 uses traitt45, regime 3 depends on the alignment date, and all others use
        ' traitt5.
        If txpactexo = "O" Or txptraitexo = "O" Then
            Select Case codregim
                Case 3
                    If date_de_reference_AMO >= datealignementampi Then
                        rc = traitt5(codregim, txpps, txpcc, txpdater, txppresta, txpactexo, txptraitexo, tauxprestax, justprestax)
                    Else
                        rc = traitt35(codregim, txpps, txpcc, txpdater, txppresta, txpactexo, txptraitexo, tauxprestax, justprestax)
                    End If
                Case 4
                    rc = traitt45(codregim, txpps, txpcc, txpdater, txppresta, txpactexo, txptraitexo, tauxprestax, justprestax)
                Case 5
                    rc = traitt55(codregim, txpps, txpcc, txpdater, txppresta, txpactexo, txptraitexo, tauxprestax, justprestax)
                Case 7
                    rc = traitt55(codregim, txpps, txpcc, txpdater, txppresta, txpactexo, txptraitexo, tauxprestax, justprestax)
                Case Else
                    rc = traitt5(codregim, txpps, txpcc, txpdater, txppresta, txpactexo, txptraitexo, tauxprestax, justprestax)
            End Select
            ' The exemption result is checked below, before the trentej and theoretical rates.
        End If
        ' The test is strictly below zero here, unlike the <= 0 tests elsewhere. When no exemption
        ' applies, rc still holds the insurance-step result, or 0 if that step was skipped.
        If rc < 0 Then
            tauxauxphar = rc
            If tauxprestax = 100 Then
                tauxauxphar = 1
                Exit Function
            End If
        End If
        ' Writes to the same tauxprestax and justprestax as the exemption step, so a trentej
        ' result replaces an exemption rate. The birth date is passed to these routines only.
        If txptrentej = "O" Then
            Select Case codregim
                Case 3
                    If date_de_reference_AMO >= datealignementampi Then
                        rc = traitt6(codregim, txpps, txpcc, txpdater, txpdatnais, txppresta, txptrentej, tauxprestax, justprestax)
                    Else
                        rc = traitt36(codregim, txpps, txpcc, txpdater, txpdatnais, txppresta, txptrentej, tauxprestax, justprestax)
                    End If
                Case 4
                    rc = traitt46(codregim, txpps, txpcc, txpdater, txpdatnais, txppresta, txptrentej, tauxprestax, justprestax)
                Case Else
                    rc = traitt6(codregim, txpps, txpcc, txpdater, txpdatnais, txppresta, txptrentej, tauxprestax, justprestax)
            End Select
            If rc <= 0 Then
                tauxauxphar = rc
                If tauxprestax = 100 Then
                    tauxauxphar = 1
                    Exit Function
                End If
            End If
        End If
        ' Regimes 4, 7 and 9 return 1 without a theoretical rate, so tauxtheorx stays 0 for them.
        If codregim = 4 Or codregim = 7 Or codregim = 9 Then
            tauxauxphar = 1
        Else
            ' Only the pre-alignment regime-3 routine takes the budget and cc; traitt7 uses
            ' neither.
            If codregim = 3 And date_de_reference_AMO < datealignementampi Then
                rc = traitt37(codregim, txpps, txpcc, txpdater, txppresta, txpbudget, tauxtheorx, justtheorx)
            Else
                rc = traitt7(codregim, txpps, txpdater, txppresta, tauxtheorx, justtheorx)
            End If
            If rc < 0 Then
                tauxauxphar = rc
            Else
                tauxauxphar = 1
            End If
        End If
    End Function

    ''' <summary>
    ''' Regime and cc are ByRef and can be rewritten here for the caller. The result comes from the
    ''' routine picked by indtypeprofs and the regime, from the library result, or from early exits.
    ''' </summary>
    Public Function tauxindiv(ByRef indregimepat As Short, ByRef indtypeprofs As String, ByRef indcc As String, ByRef indALD As Object, ByRef indacc As Object, ByRef inddate As Date, ByRef indpresta As Object, ByRef indspecia As Object, ByRef tauxindividus As Single, ByRef tauxcomindividus As Object, ByRef justindividus As Short) As Short
        ' Regime 7 without ALD is settled at once: rate 100, justification 6, return 1.
        If Val(indregimepat) = 7 And indALD <> "O" Then
            tauxindividus = 100
            justindividus = 6
            Return 1
        Else
            ' Sets a default rate for a non-validated card-based invoice in degraded mode with
            ' address: 90 when alsacemoselle is "O", otherwise 0. The test below is then false, so
            ' this case still goes on to the full computation.
            If facfse.ident.fsevalid <> "O" And Not facfse.ident.fsesansvitale And Not facfse.ident.fseTLA And facfse.ident.mode_degrade And facfse.ident.avecAdr Then
                If facfse.ident.alsacemoselle = "O" Then
                    tauxindividus = 90
                Else
                    tauxindividus = 0
                End If
                justindividus = 0
            End If
            ' Same default rate, but here the function skips the computation and returns
            ' structures_publiques_librairie.res.
            If facfse.ident.fsevalid <> "O" And Not facfse.ident.fsesansvitale And Not facfse.ident.fseTLA And Not (facfse.ident.mode_degrade And facfse.ident.avecAdr) Then
                If facfse.ident.alsacemoselle = "O" Then
                    tauxindividus = 90
                Else
                    tauxindividus = 0
                End If
                justindividus = 0
            Else
                Dim rc As Short
                Dim infospatient As donnpatass
                ' Without a card or in degraded mode, patient data comes from the local base. A
                ' libellecv of 28 presets rate 100 and justification 5, which the routine chosen
                ' below may overwrite.
                If facfse.ident.fsesansvitale Or facfse.ident.mode_degrade Then
                    infospatient = structures_publiques_librairie.interface_librairie.getInfosPatientBase()
                    If structures_publiques_librairie.interface_librairie.okPatientBase() Then
                        If infospatient.libellecv = 28 Then
                            tauxindividus = 100
                            justindividus = 5
                        End If
                    Else
                        Select Case indregimepat
                            Case 16
                                ' For regime 16, cc is rebuilt as regime*100 + last two digits +
                                ' 10000 * first digit of the zero-padded 5-character code.
                                ' Example: "123" becomes "00123", giving 1600 + 23 + 0 = 1623,
                                ' stored back as text into the caller's cc.
                                indcc = indregimepat * 100 + Val(Right(indcc.PadLeft(5, "0"c), 2)) + 10000 * Val(Left(indcc.PadLeft(5, "0"c), 1))
                            Case Else
                                ' The regime variable is replaced by this routine's return value,
                                ' and that value then drives the dispatch below.
                                rc = traitfsesansvitale(indregimepat, indtypeprofs, indcc, indALD, indacc, inddate, indpresta, indspecia, tauxindividus, tauxcomindividus, justindividus)
                                indregimepat = rc
                        End Select
                    End If
                End If
                ' Under Option Compare Text, "h", "a" and "r" match as well. Each branch returns
                ' the chosen routine's status directly.
                Select Case indtypeprofs
                    Case "H"
                        ' "H" prestations accept only specialty 50; any other value returns -6
                        ' before the regime is looked at.
                        If indspecia <> 50 Then Return -6
                        Select Case indregimepat
                            Case 3
                                Return traitt32bis(indregimepat, indtypeprofs, indcc, indALD, indacc, inddate, indpresta, indspecia, tauxindividus, tauxcomindividus, justindividus)
                            Case 4
                                Return traitt42ter(indregimepat, indtypeprofs, indcc, indALD, indacc, inddate, indpresta, indspecia, tauxindividus, tauxcomindividus, justindividus)
                            Case 5
                                Return traitt52ter(indregimepat, indtypeprofs, indcc, indALD, indacc, inddate, indpresta, indspecia, tauxindividus, tauxcomindividus, justindividus)
                            Case Else
                                Return traitt2ter(indregimepat, indtypeprofs, indcc, indALD, indacc, inddate, indpresta, indspecia, tauxindividus, tauxcomindividus, justindividus)
                        End Select
                    Case "A"
                        Select Case indregimepat
                            Case 3
                                Return traitt32bis(indregimepat, indtypeprofs, indcc, indALD, indacc, inddate, indpresta, indspecia, tauxindividus, tauxcomindividus, justindividus)
                            Case 4
                                Return traitt42bis(indregimepat, indtypeprofs, indcc, indALD, indacc, inddate, indpresta, indspecia, tauxindividus, tauxcomindividus, justindividus)
                            Case 9
                                Return traitt92bis(indregimepat, indtypeprofs, indcc, indALD, indacc, inddate, indpresta, indspecia, tauxindividus, tauxcomindividus, justindividus)
                            Case Else
                                Return traitt2bis(indregimepat, indtypeprofs, indcc, indALD, indacc, inddate, indpresta, indspecia, tauxindividus, tauxcomindividus, justindividus)
                        End Select
                    Case "R"
                        Select Case indregimepat
                            Case 3
                                Return traitt32(indregimepat, indtypeprofs, indcc, indALD, indacc, inddate, indpresta, indspecia, tauxindividus, tauxcomindividus, justindividus)
                            Case 4
                                Return traitt42(indregimepat, indtypeprofs, indcc, indALD, indacc, inddate, indpresta, indspecia, tauxindividus, tauxcomindividus, justindividus)
                            Case 9
                                Return traitt92(indregimepat, indtypeprofs, indcc, indALD, indacc, inddate, indpresta, indspecia, tauxindividus, tauxcomindividus, justindividus)
                            Case Else
                                Return traitt2(indregimepat, indtypeprofs, indcc, indALD, indacc, inddate, indpresta, indspecia, tauxindividus, tauxcomindividus, justindividus)
                        End Select
                End Select
                ' Reached only when indtypeprofs is none of H, A or R.
                Return -2
            End If
            ' Reached only from the non-degraded default-rate case above, which returns the
            ' library's stored result.
            Return structures_publiques_librairie.res
        End If
    End Function
End Module
End Namespace
