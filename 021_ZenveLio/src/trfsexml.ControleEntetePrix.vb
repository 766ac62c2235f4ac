' Prepares and checks an electronic care sheet built from XML input, then copies XML-supplied
' values onto the prestations held in facfse. razfsexml clears the shared structures
' (patientnvxml, facxml.ident, the line count and the per-line arrays) so that nothing from a
' previous sheet carries over. controlefsexml checks the header and the lines, reporting each
' problem through erreurcontrolexml. For each entered line, chargeententexml, ajoutenuitxml and
' chargeprixxml update the facfse prestations indexed by saisiefse(indice).prestfac, reading the
' matching XML line at saisiexml(indice + 1) because XML lines are numbered from 1. Option Compare
' Text makes string comparisons such as tpcomp = "O" case-insensitive.
Option Compare Text
Imports Teleservices

Namespace ZenveLio
Partial Module trfsexml

    ''' <summary>
    ''' Returns every XML patient and header field to its empty or "N"/False default and empties the
    ''' line tables, ready for a new sheet to be loaded.
    ''' </summary>
    Public Sub razfsexml()

        ' structures des données patients provenant de la carte vitale
        With patientnvxml
            .assuresecu = ""
            .assureadherent = ""
            .assureadresse = ""
            .assurecaisse = ""
            .assurecentre = ""
            .assureclesecu = ""
            .assurecp = ""
            .assurefindroits = ""
            .assuregestion = ""
            .assuremutuelle = ""
            .assurenom = ""
            .assureprenom = ""
            .assureregime = ""
            .assureville = ""
            .beneficiaireadresse = ""
            .beneficiairecp = ""
            .beneficiairedatenaissance = ""
            .beneficiairelibellevitale = ""
            .beneficiairenom = ""
            .beneficiaireprenom = ""
            .beneficiairequalite = ""
            .beneficiaireranggem = ""
            .beneficiairetypeimmat = ""
            .beneficiaireville = ""
        End With
        With facxml.ident
            .DateFSE = Now
            ' Only an ini value of exactly 1 turns on actserie; a missing key reads as 0 and
            ' leaves it False.
            If GetPrivateProfileint("options", "che10", 0, tcecini) = 1 Then
                .actserie = True
            Else
                .actserie = False
            End If
            ' With the mode at 0, the checks that controlefsexml runs only in mode "2" are skipped
            ' until the loader sets the mode again.
            forcermodeXML = 0
            .aldfse = "N"
            .matfse = "N"
            .accfse = "N"
            .acctfse = "N"
            .dateaccmat = ""
            .cleacct = ""
            .tpamo = "N"
            .tpcomp = "N"
            .lieuexec = 0
            .carnetm = ""
            .atnbjours = ""
            .atdatefin = ""
            .datpres = ""
            .idprescripteur = ""
            .idprescription = ""
            .nomprescrip = ""
            .attcmu = False
            .datepj = ""
            .natpj = 0
            .origpj = ""
            .contratcomp = ""
            .codeentente = ""
            .dateentente = ""
            .topcomp = False
            .adhcomp = ""
            .routagecomp = ""
            .domainecomp = ""
            .traitementcomp = ""
            .assurecomp = ""
            .codests = ""
            .debvalidcomp = ""
            .finvalidcomp = ""
            .attestationcomp = False
            .pccomp = False
            .nopccomp = ""
            .entdefcomp = False
            .noacct = ""
            .cleacct = ""
            .regacct = ""
            .caiacct = ""
            .centacct = ""
            .prescsal = False
            .prescspecia = ""
            .desynchro = False
            .DRE = False
            .dressfse = False
            .actionprev = False
            .actenn = False
            .exohorsfact = False
            .stsformule = ""
        End With
        nblignesxml = 0
        ' Each array keeps only element 0, which the per-line code never reads, and with
        ' nblignesxml at 0 the date loop in controlefsexml runs zero times.
        ReDim saisiexml(0)
        ReDim inddetailxml(0)
        ReDim indprixxml(0)
        facfse.ident.stsFormuleXML = ""
        facfse.ident.attCmuXML = False
        facfse.ident.contratCompXML = ""

    End Sub

    ''' <summary>
    ''' Reports the problem but does not stop processing; callers carry on after it.
    ''' </summary>
    Public Sub erreurcontrolexml(ByRef message As String)

        Log(message)
        MsgBox(message)

    End Sub

    ''' <summary>
    ''' Reported problems other than a bad line date leave the result at 0; only an invalid date
    ''' returns -1, and the early exits through sortiecontrolexml also return 0.
    ''' </summary>
    Public Function controlefsexml() As Integer
        controlefsexml = 0
        If forcermodeXML = "2" Then
            If facxml.ident.tpcomp = "O" Then
                If Not IsDate(facxml.ident.debvalidcomp) Then erreurcontrolexml("Date début de validité complémentaire invalide " & facxml.ident.debvalidcomp)
                If Not IsDate(facxml.ident.finvalidcomp) Then erreurcontrolexml("Date fin de validité complémentaire invalide " & facxml.ident.finvalidcomp)
            End If
        End If

        ' Forcing the routing to "RO" for the two CMU contract numbers happens before the routing
        ' check below, so these contracts always pass it.
        If facxml.ident.contratcomp = NO_CONTRAT_CMU Or facxml.ident.contratcomp = NO_CONTRAT_CMU_BIS Then facxml.ident.routagecomp = "RO"
        If facxml.ident.DRE = True Or facxml.ident.tpcomp = "O" Then
            If facxml.ident.routagecomp = "" Then
                erreurcontrolexml("Routage complémentaire absent ")
            End If
        End If
        If forcermodeXML = "2" Then
            ' In mode "2" a missing or non-numeric situation ends the checks at once, so the
            ' care-pathway indicator and the line dates are then never checked.
            If Trim(patientxml.situationssvitale) = "" Then
                erreurcontrolexml("situation absente en sans vitale ")
                GoTo sortiecontrolexml
            End If
            If Not IsNumeric(patientxml.situationssvitale) Then
                erreurcontrolexml("situation invalide en sans vitale " & patientxml.situationssvitale)
                GoTo sortiecontrolexml
            End If
            ' For example, situation "01" together with aldfse "O" is reported, but checking
            ' continues.
            If Left(patientxml.situationssvitale, 1) = "0" Then
                If facxml.ident.aldfse = "O" Then
                    erreurcontrolexml("situation invalide si ALD en sans vitale " & patientxml.situationssvitale & " ")
                End If
            End If
        End If

        If Len(facxml.ident.IPS) > 1 Then
            erreurcontrolexml("Indicateur de parcours de soin invalide : " & facxml.ident.IPS)
        Else
            Select Case facxml.ident.IPS
                ' An empty indicator, or a single Chr(0) byte, is accepted as no indicator.
                Case "", Chr(0)
                Case "O", "D", "R"
                    ' O, D and R are accepted only when AUTMT is True; S and H are accepted
                    ' without conditions.
                    If facxml.ident.AUTMT = True Then

                    Else
                        erreurcontrolexml("Indicateur de parcours de soin invalide (pas de MT) : " & facxml.ident.IPS)
                    End If
                Case "S", "H"

                Case Else
                    erreurcontrolexml("Indicateur de parcours de soin invalide : " & facxml.ident.IPS)
            End Select
        End If

        Dim i As Integer
        ' Lines run from 1 to nblignesxml; the loop stops at the first unreadable date.
        For i = 1 To nblignesxml
            If Not IsDate(saisiexml(i).datesaisie) Then
                erreurcontrolexml("Date de soin non numérique ... abandon " & saisiexml(i).datesaisie)
                controlefsexml = -1
                Exit For
            End If
        Next i
sortiecontrolexml:
    End Function


    ''' <summary>
    ''' For each prestation of entered line indice that needs prior agreement, fills the agreement
    ''' code ep and its date datep from the XML data or from ini defaults.
    ''' </summary>
    Public Sub chargeententexml(ByRef indice)
        Dim indpresta As Short
        For indpresta = 0 To MAX_LIGNES
            ' prestfac holds indexes into facfse.prest; the first zero marks the end of the list.
            If saisiefse(indice).prestfac(indpresta) = 0 Then GoTo finchargeententexml
            Select Case controle_entente_prealable(facfse.prest(saisiefse(indice).prestfac(indpresta)).presta_Renamed, situcps(situec).Fields(13), facfse.prest(saisiefse(indice).prestfac(indpresta)).coefficient)
                ' A negative result from controle_entente_prealable is the only case handled;
                ' other prestations are left untouched.
                Case Is < 0
                    ' The code is taken first from the XML line, then from the XML header, and
                    ' only then worked out from the dates and the ini defaults.
                    If saisiexml(indice + 1).codeentente = "" Then
                        If facxml.ident.codeentente <> "" Then
                            facfse.prest(saisiefse(indice).prestfac(indpresta)).ep = facxml.ident.codeentente
                        Else
                            If IsDate(facfse.ident.datpres) And IsDate(saisiefse(indice).datesaisie) And GetPrivateProfileint("options", "ep5siurgent", 1, tcecini) = 1 Then
                                ' If the prescription date is two days after the care date,
                                ' DateDiff gives -2 and the code becomes "5"; the same day or a
                                ' later care date falls back to defautcodeep.
                                If DateDiff(DateInterval.Day, CDate(facfse.ident.datpres), CDate(saisiefse(indice).datesaisie)) < 0 Then
                                    facfse.prest(saisiefse(indice).prestfac(indpresta)).ep = "5"
                                Else
                                    facfse.prest(saisiefse(indice).prestfac(indpresta)).ep = GetPrivateProfileint("options", "defautcodeep", 0, tcecini)
                                End If
                            Else
                                facfse.prest(saisiefse(indice).prestfac(indpresta)).ep = GetPrivateProfileint("options", "defautcodeep", 0, tcecini)
                            End If
                        End If
                    Else
                        facfse.prest(saisiefse(indice).prestfac(indpresta)).ep = saisiexml(indice + 1).codeentente
                    End If

                    ' The date follows the same order, line before header; if neither is given,
                    ' datep keeps its current value.
                    If saisiexml(indice + 1).dateentente <> "" Then
                        facfse.prest(saisiefse(indice).prestfac(indpresta)).datep = saisiexml(indice + 1).dateentente
                    Else
                        If facxml.ident.dateentente <> "" Then
                            facfse.prest(saisiefse(indice).prestfac(indpresta)).datep = facxml.ident.dateentente
                        End If
                    End If
            End Select

        Next indpresta
finchargeententexml:
    End Sub
    ''' <summary>
    ''' Adds the night supplement to eligible prestations of entered line indice1.
    ''' </summary>
    Public Sub ajoutenuitxml(ByRef indice1)
        Dim indpresta As Short

        For indpresta = 0 To MAX_LIGNES
            If saisiefse(indice1).prestfac(indpresta) <> 0 Then
                Dim prestasaisie As String
                prestasaisie = saisiefse(indice1).prestasaisie
                ' Only the first prestation, or those with a divisor of 1, can receive the
                ' supplement.
                If facfse.prest(saisiefse(indice1).prestfac(indpresta)).diviseur = 1 Or indpresta = 0 Then
                    If autorisenuitferie(facfse.prest(saisiefse(indice1).prestfac(indpresta)).presta_Renamed) Then
                        ' A single space marks a prestation with no supplement yet; setting it to
                        ' "N" means a second call adds nothing more.
                        If facfse.prest(saisiefse(indice1).prestfac(indpresta)).complementp = " " Then
                            facfse.prest(saisiefse(indice1).prestfac(indpresta)).complementp = "N"
                            facfse.prest(saisiefse(indice1).prestfac(indpresta)).montantpaye = facfse.prest(saisiefse(indice1).prestfac(indpresta)).montantpaye + complementprestationnuit
                        End If
                    End If
                End If
            End If
        Next indpresta
    End Sub

    ''' <summary>
    ''' Replaces the paid amount of the line's prestations with the prices given in the XML line.
    ''' </summary>
    Public Sub chargeprixxml(ByRef indice)
        Dim myind As Short

        For myind = 0 To MAX_LIGNES
            If saisiefse(indice).prestfac(myind) = 0 Then Exit Sub
            ' indprixxml holds the number of XML prices for the line. With a count of 2, prix(1) =
            ' 12.5 and prix(2) = 0, the first prestation is paid 12.5, the second keeps its
            ' amount, and later ones are skipped.
            If indprixxml(indice + 1) > 0 Then
                If myind < indprixxml(indice + 1) Then
                    ' A zero or negative XML price keeps the amount already computed.
                    If saisiexml(indice + 1).prix(myind + 1) > 0 Then
                        facfse.prest(saisiefse(indice).prestfac(myind)).montantpaye = saisiexml(indice + 1).prix(myind + 1)
                    Else
                    End If
                End If
            End If
        Next myind

    End Sub

End Module
End Namespace
