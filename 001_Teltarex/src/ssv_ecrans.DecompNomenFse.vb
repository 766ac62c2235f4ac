' Turns an encoded prestation string into the invoice's prestation lines (facfse.prest) and their
' zero-based detail entries (DecSP1), then reprices the invoice. DecompNomenFse is the entry
' point. For NGAP input it delegates to DecompNomenNGAP. For CCAM input it reads counts, acts,
' qualifiers, a fee complement and up to three indemnities, and passes each act to chargeActeCCAM
' or chargeActeNGAP. Prestation slot i always pairs with detail slot i - 1. After parsing, amounts
' are recalculated, and when a complementary contract applies, an ini-configured formula and
' per-line AMC forcings are applied before a second recalculation.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports DAO
Imports Microsoft.VisualBasic
Imports System.Globalization
Imports ZenveLio
Imports Teleservices
Imports System.Runtime.InteropServices

Partial Module ssv_ecrans

    ''' <summary>
    ''' Fills prestation slot indexPrestation and its detail slot indexPrestation - 1 from one NGAP
    ''' act. s_extr1 is passed ByRef so the fields read here are read from the caller's string.
    ''' </summary>
    Public Sub chargeActeNGAP(ByVal indexPrestation As Short, ByVal strPrestation As String, ByRef s_extr1 As String)
        Dim coef As String
        Dim m As String
        ' A non-numeric code is kept verbatim under the generic number 500. A numeric code is
        ' looked up in the PrestationNgap table, and its "nom" field becomes the act name.
        If IsNumeric(strPrestation) = False Then

            facfse.prest(indexPrestation).num_prestation = 500
            facfse.prest(indexPrestation).presta_Renamed = strPrestation
        Else

            facfse.prest(indexPrestation).num_prestation = CInt(strPrestation)
            SelEnrTb(facfse.prest(indexPrestation).num_prestation, PrestationNgap, IdErreurSelEnrTbMessageEtEnr0, "")
            facfse.prest(indexPrestation).presta_Renamed = LTrim(PrestationNgap.Fields("nom").Value)
        End If
        facfse.prest(indexPrestation).prestaCCAM = False

        ' Called before the coefficient and amount are set, so the values written after it are the
        ' ones that remain.
        chargePrestation(indexPrestation, indexPrestation - 1)
        ' Successive Extr calls on s_extr1 are read as consecutive fields: the coefficient first,
        ' then the amount in cents.
        coef = StringUtil.Extr(s_extr1, 0)
        coef = StringUtil.VerifSepDeci(coef)

        ' A blank or zero coefficient becomes 1, so the CSng conversion below never sees an empty
        ' string.
        If coef = "" Or coef = "0" Then
            coef = "1"
        End If

        facfse.prest(indexPrestation).coefficient = CSng(coef)

        ' For COX the charged amount is the unit price, and the AMO flag is set to "O". No amount
        ' field is read for this act.
        If strPrestation = "COX" Then
            facfse.prest(indexPrestation).montantpaye = facfse.prest(indexPrestation).prixunitaire
            If resultatQuestionCOXposee = eResultatQuestionCOX.actionDepassementOK Then
                depassementOk = True
            End If
            facfse.ident.tpamo = "O"
            facfse.ident.tpAmo_b = True
        Else
            m = StringUtil.Extr(s_extr1, 0)
            If m.Length = 0 Then
                m = "0"
            End If
            ' A forced amount replaces the entered one and raises flg_depassement. Both are in
            ' cents, so "2500" gives 25.00.
            If Forcage(indexPrestation).force_montant = "" Then
                facfse.prest(indexPrestation).montantpaye = CDbl(m) / 100.0#
            Else
                facfse.prest(indexPrestation).montantpaye = CDbl(Forcage(indexPrestation).force_montant) / 100.0#
                flg_depassement = True
            End If
        End If

        facfse.prest(indexPrestation).quantite = CSng("1")

        facfse.prest(indexPrestation).rembcomp = 0
        ' ALD is "O" when the first choice box on the consultation form is checked.
        facfse.prest(indexPrestation).ald = IIf(frmconsult._choix_0.Checked = True, "O", "N")

        DecSP1(indexPrestation - 1).pos = indexPrestation
        DecSP1(indexPrestation - 1).qte = facfse.prest(indexPrestation).quantite
        DecSP1(indexPrestation - 1).acte_equiv = facfse.prest(indexPrestation).presta_Renamed
        DecSP1(indexPrestation - 1).complement_prest = ""

        ' Forcings are applied after the detail slot is filled, so the act name written just below
        ' reflects any forced change.
        recupererforcagesActeNGAP(indexPrestation)
        If interface_entree_tarifs.estsoinsdentaires_lib(facfse.prest(indexPrestation).presta_Renamed) = True Then
            soinsdentaires = True
        End If
        DecSP1(indexPrestation - 1).acte = facfse.prest(indexPrestation).presta_Renamed
        DecSP1(indexPrestation - 1).coef = facfse.prest(indexPrestation).coefficient.ToString("G", CultureInfo.InvariantCulture)
    End Sub

    ''' <summary>
    ''' The flags are ByRef only because they are Optional. With bCCAM False, the whole string is
    ''' handed to DecompNomenNGAP. Any exception is logged and swallowed, so callers get no error
    ''' signal.
    ''' </summary>
    Public Sub DecompNomenFse(ByVal s As String, Optional ByRef bCCAM As Boolean = False, Optional ByRef NotNomNomen As Boolean = False, Optional ByRef NotExtractQualif As Boolean = False, Optional ByRef EraseAllPrestations As Boolean = False, Optional ByRef bNotCalculFSE As Boolean = False, Optional ByRef bNotCalculNomenGroupe As Boolean = False)
        Try
            Dim i As Short
            Dim j As Integer
            Dim s_extr1 As String
            Dim nom As String
            Dim k As Integer
            Dim s_prestation As String
            Dim s_extr As String
            Dim strCharacter As String
            Dim qualif As Integer
            Dim compldes As String
            Dim nb As Integer
            Dim coef As Single
            Dim strPrestation As String

            Dim va As Integer
            Dim s_travail As String
            Dim deplace As Boolean
            Dim nommodif As String
            Dim mt As Double

            ' Per-call state is reset here, even when existing prestations are kept.
            depassementOk = False

            nombre_prestation_ngap = 0

            listeDatesActes.Clear()

            ' A full erase clears forcings 0..100 and prestation slots 1..201, and zeroes the CCAM
            ' and detail counters.
            If EraseAllPrestations = True Then
                ReDim Forcage(100)

                For i = 0 To 100
                    Forcage(i).Initialize()
                Next

                NDecSP1 = 0
                nombre_prestation_ccam = 0
                forcagePanachageProtheseDentaire = False

                For i = 1 To 201
                    facfse.prest(i).Initialize()
                    facfse.prest(i).num_prestation = 0
                    facfse.prest(i).presta_Renamed = ""
                    facfse.prest(i).detaildent = ""
                    facfse.prest(i).forcagePlafondDesHonoraires = False
                Next
            End If

            va = 0

            saisiefse(0).datesaisie = sDateJour

            saisiefse(1).datesaisie = sDateJour
            If bCCAM = False Then
                j = 0
                nombre_prestation_ngap = DecompNomenNGAP(s, j, NotNomNomen, NotExtractQualif)
                ' va ends one past the last used slot. The j filled in by DecompNomenNGAP is added
                ' to the act count.
                va = nombre_prestation_ngap + j + 1
            Else

                nombre_prestation_ccam = 0
                s_extr = s
                s_prestation = s_extr

                ' CCAM layout: the nomenclature name, then a block with NGAP count, CCAM count,
                ' chosen NGAP nomenclature and the acts. Qualifier, complement and indemnity
                ' blocks follow.
                nom_nomenclature = StringUtil.Extr(s_prestation, 0)
                s_extr1 = StringUtil.Extr(s_prestation, 0)
                nombre_prestation_ngap = fonctionsCommunes.zerosivide(StringUtil.Extr(s_extr1, 0))
                nombre_prestation_ccam = fonctionsCommunes.zerosivide(StringUtil.Extr(s_extr1, 0))
                sNomenNgapSelect = StringUtil.Extr(s_extr1, 0)
                ' The detail count grows by the new acts. It is recomputed from va at the end.
                NDecSP1 = nombre_prestation_ngap + nombre_prestation_ccam + NDecSP1
                SP_NdecSais = NDecSP1
                ReDim Preserve DecSP1(NDecSP1)

                k = 0
                verif_forcage_ref(0)
                flg_depassement = False
                For va = 1 To nombre_prestation_ngap + nombre_prestation_ccam

                    saisiefse(0).prestfac(va - 1) = va
                    strPrestation = StringUtil.Extr(s_extr1, 0)
                    ' Reads the field after the code from a copy, so s_extr1 is not advanced. A
                    ' blank or numeric field marks an NGAP coefficient.
                    s_travail = s_extr1
                    nommodif = StringUtil.Extr(s_travail, 0)
                    deplace = False
                    If Trim(nommodif) = "" Or IsNumeric(nommodif) Then deplace = True

                    ' With k left at 0, the middle test holds only when no NGAP act is declared.
                    ' Otherwise, the code "500" or a non-numeric next field sends the act to CCAM.
                    If strPrestation = "500" Or k = nombre_prestation_ngap Or deplace = False Then
                        chargeActeCCAM(va, strPrestation, s_extr1)
                    Else
                        chargeActeNGAP(va, strPrestation, s_extr1)
                    End If

                Next
                SP_TdecSais = DecSP1
                s_extr1 = StringUtil.Extr(s_prestation, 0)
                ' The first qualifier block gives prest(1).complementp. Under AME the next
                ' top-level field goes to qualif; otherwise it gives prest(1).qualifdep.
                facfse.prest(1).complementp = Trim(getValeurQualificatif(CInt(StringUtil.ExtrNum(s_extr1, 0))))
                qualif = CInt(fonctionsCommunes.zerosivide(StringUtil.Extr(s_extr1, 0)))
                If facfse.ident.en_AME Then
                    qualif = CInt(StringUtil.ExtrNum(s_prestation, 0))
                Else
                    facfse.prest(1).qualifdep = Trim(getValeurQualificatif(CInt(StringUtil.ExtrNum(s_prestation, 0))))

                End If

                ' CCAM lines take their exoneration justification code from the forcing table, or
                ' "" when none is forced.
                For i = 1 To 100
                    If facfse.prest(i).prestaCCAM = True Then
                        If Forcage(i).force_Code_Exo_TM = "" Then
                            facfse.prest(i).codjustifCCAM = ""
                        Else
                            facfse.prest(i).codjustifCCAM = Forcage(i).force_Code_Exo_TM
                        End If
                    End If
                Next

                s_extr1 = StringUtil.Extr(s_prestation, 0)

                ' The next free slot follows the last act. For example, 2 NGAP and 1 CCAM acts
                ' give va = 4.
                va = nombre_prestation_ngap + nombre_prestation_ccam + 1

                ' compldes d'honoraire

                compldes = StringUtil.Extr(s_extr1, 0)
                ' An empty or "0" code means no fee complement, and va does not move.
                If compldes.Length > 0 Then
                    If compldes <> "0" Then

                        If IsNumeric(compldes) Then
                            facfse.prest(va).num_prestation = CInt(compldes)
                        Else
                            facfse.prest(va).num_prestation = 500
                            facfse.prest(va).presta_Renamed = compldes
                        End If

                        ' The amount is in cents. A forced id replaces both code and amount, and
                        ' the forced amount is used without division by 100.
                        facfse.prest(va).montantpaye = CDbl(fonctionsCommunes.zerosivide(StringUtil.Extr(s_extr1, 0))) / 100.0#

                        If Val(Forcage(va).force_num_presta_id) > 0 Then
                            facfse.prest(va).num_prestation = CInt(Forcage(va).force_num_presta_id)
                            facfse.prest(va).montantpaye = CDbl(Forcage(va).force_montant_id)
                        End If

                        ' Both detail arrays are grown to hold index va - 1 before
                        ' chargePrestation writes that slot.
                        NDecSP1 = va - 1
                        ReDim Preserve DecSP1(NDecSP1)
                        ReDim Preserve SP_TdecSais(NDecSP1)

                        saisiefse(0).prestfac(va - 1) = va
                        facfse.prest(va).rembcomp = 0
                        chargePrestation(va, va - 1)
                        SP_TdecSais(va - 1) = DecSP1(va - 1)
                        va = va + 1
                    End If
                End If
                ' The indemnity block holds up to three triples: code, coefficient, amount in
                ' cents. An empty or "0" code skips the triple without using a slot.
                s_extr1 = StringUtil.Extr(s_prestation, 0)
                For nb = 0 To 2

                    strCharacter = StringUtil.Extr(s_extr1, 0)
                    If strCharacter.Length > 0 Then
                        If strCharacter <> "0" Then
                            If IsNumeric(strCharacter) Then
                                facfse.prest(va).num_prestation = CInt(strCharacter)
                            Else
                                facfse.prest(va).num_prestation = 500
                                facfse.prest(va).presta_Renamed = strCharacter
                            End If
                            NDecSP1 = va - 1
                            ReDim Preserve DecSP1(NDecSP1)
                            ReDim Preserve SP_TdecSais(NDecSP1)
                            saisiefse(0).prestfac(va - 1) = va
                            chargePrestation(va, va - 1)
                            facfse.prest(va).rembcomp = 0
                            coef = fonctionsCommunes.zerosivide(StringUtil.Extr(s_extr1, 0))
                            If coef = 0 Then coef = 1


                            ' IK and IKM take their quantity from the patient's kilometre counts.
                            ' Other codes take the coefficient as their quantity.
                            Select Case facfse.prest(va).presta_Renamed
                                Case "IK"
                                    facfse.prest(va).quantite = nb_km_patient(0)
                                Case "IKM"
                                    facfse.prest(va).quantite = nb_km_patient(1)
                            End Select

                            If facfse.prest(va).quantite <= 0 Then facfse.prest(va).quantite = coef
                            DecSP1(va - 1).qte = facfse.prest(va).quantite

                            ' The amount is per coefficient unit times the quantity. IK at 10 km
                            ' with coefficient 3 and 1200 cents gives 12 / 3 * 10 = 40.00.
                            facfse.prest(va).montantpaye = CDbl(fonctionsCommunes.zerosivide(StringUtil.Extr(s_extr1, 0))) / 100.0# / coef * facfse.prest(va).quantite
                            SP_TdecSais(va - 1) = DecSP1(va - 1)
                            va = va + 1
                        End If
                    End If
                Next
            End If
            ' Both paths leave va one past the last slot, so this gives the final detail count.
            NDecSP1 = va - 1
            SP_NdecSais = NDecSP1
            saisiefse(0).prestasaisie = facfse.prest(1).presta_Renamed
            chg_det_fds(0)
            flgccam = bCCAM

            gereTopParcours()
            ' The first pass prices the lines and is needed before the complementary amounts
            ' below, which read baseremb and rembamo.
            recalculMontantsFse(True, True, facfse.ident.regime_accident_de_travail = "08")

            nom = ""
            DET_ChargementTravail(nom, -1, -1)

            'Les tarifs sont différents selon le type de complémentaire 

            If parametresComplementaire.possedeDesDroitsComplementairesADateRefAMCb = True Or
                   parametresComplementaire.typeComplementaire <> 0 Or
                    Trim(parametresComplementaire.parametres.contrat) <> "" Then

                Dim lus As Integer
                Dim formule As String
                Dim fichierstrz As New FixedLengthString(255)
                nom = "general"
                formule = ""
                ' Reads "formuleactedefaut" from section "general" of the ini file tcecini. lus is
                ' the number of characters read, and zero is treated as absent.
                lus = GetPrivateProfileString(nom, "formuleactedefaut", formule, fichierstrz.Value, 255, tcecini)
                If lus Then
                    ' Formatted to three digits, so "7" gives "007". A non-numeric value gives
                    ' "000".
                    formule = Support.Format(Val(Strings.Left(fichierstrz.Value, lus)), "000")
                Else
                    formule = ""
                End If
                If (formule.Length > 0) Then
                    'Contrat complémentaire---

                    'Déclaration des variables:
                    Dim typeAMO As String = facfse.ident.tpamo
                    ' Both flags are forced to "O" only for the complementary pricing below and
                    ' are restored when this branch ends, even after an error.
                    Dim typeAMC As String = facfse.ident.tpcomp

                    'au préalable forcer Ame et AMC à oui ?
                    facfse.ident.tpamo = "O"
                    facfse.ident.tpcomp = "O"
                    Try

                    recalculerTarificationAuto()

                    Interface_entree_complementaire.InsererStructuresManquantesEntree(Interface_entree_librairie.getNbPrestationsLigne(0) + 1)

                    For va = 1 To nombre_prestation_ngap + nombre_prestation_ccam
                        ' The same default formula is stored on every act line. lus is reused and
                        ' its value is not read afterwards.
                        lus = CInt(Interface_entree_complementaire.StockerOuRemplacerFormule(va, formule) > 0)
                    Next va
                    If situcps(situec).Fields IsNot Nothing Then
                        Interface_entree_complementaire.recalculerComplementaire(True)
                    End If

                    If utilisationSTS = False Then

                        If (nombre_prestation_ngap + nombre_prestation_ccam) > 0 Then
                            For va = 1 To nombre_prestation_ngap + nombre_prestation_ccam
                                mt = 0
                                ' Qualifier "N" forces the full paid amount as the AMC share.
                                ' Otherwise the share is base minus AMO, so 25.00 - 17.50 forces
                                ' 7.50.
                                If facfse.prest(va).qualifdep = "N" Then
                                    mt = facfse.prest(va).montantpaye
                                Else
                                    mt = facfse.prest(va).baseremb - facfse.prest(va).rembamo
                                End If
                                s_travail = "forcage amc presta = " & va & " valeur = " & mt
                                AjouteJournal(s_travail, True)
                                ' Forcings use the zero-based line index and are logged first. The
                                ' recalculation that follows applies them.
                                interface_entree_complementaire.ajouteForcageAMC(0, va - 1, mt)
                            Next
                        End If
                    End If
                    recalculMontantsFse(True, True, facfse.ident.regime_accident_de_travail = "08")

                    nom = ""
                    DET_ChargementTravail(nom, -1, -1)

                    Finally
                    facfse.ident.tpamo = typeAMO
                    facfse.ident.tpcomp = typeAMC
                    End Try
                Else
                    ' Without a formula, the same AMC forcing and recalculation run only when STS
                    ' is off and acts exist.
                    If utilisationSTS = False Then

                        If (nombre_prestation_ngap + nombre_prestation_ccam) > 0 Then
                            For va = 1 To nombre_prestation_ngap + nombre_prestation_ccam
                                mt = 0
                                If facfse.prest(va).qualifdep = "N" Then
                                    mt = facfse.prest(va).montantpaye
                                Else
                                    mt = facfse.prest(va).baseremb - facfse.prest(va).rembamo
                                End If
                                s_travail = "forcage amc presta = " & va & " valeur = " & mt
                                AjouteJournal(s_travail, True)
                                interface_entree_complementaire.ajouteForcageAMC(0, va - 1, mt)
                            Next

                            recalculMontantsFse(True, True, facfse.ident.regime_accident_de_travail = "08")

                            nom = ""
                            DET_ChargementTravail(nom, -1, -1)
                        End If
                    End If
                End If
            End If

            ' The care-pathway state is set last, after all recalculations.
            facfse.ident.parcours_de_soins = get_parcours_de_soins_teltarex(iEtatParcours)
        Catch ex As Exception
            AjouteJournal(ex.Message & vbCrLf & ex.StackTrace, False)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first slot after nb_presta(3), up to the line's prestation count, whose name
    ''' matches, or -1. An empty range also gives -1.
    ''' </summary>
    Public Function getIndexIndemnite(ByVal nomIndemnite As String) As Integer
        getIndexIndemnite = -1
        Dim nbN, nbNGAP, i As Integer
        nbN = nb_presta(3)
        nbNGAP = Interface_entree_librairie.getNbPrestationsLigne(0)
        For i = nbN + 1 To nbNGAP
            If facfse.prest(i).presta_Renamed = nomIndemnite Then
                getIndexIndemnite = i
                Exit For
            End If
        Next
    End Function
End Module
