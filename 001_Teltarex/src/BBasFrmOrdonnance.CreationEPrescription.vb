' Builds the electronic prescription creation request from an ordonnance, and maps prescription
' lines between the remote format and the local ordonnance structure. creerEPrescription takes the
' common request from creerCommunEPrescription, fills in the prescription header flags and
' sub-type, and splits the lines into medicine and medical-device arrays, which
' creerLigneMedicament and creerLigneDispositifMedical then fill. getLibelleMedicament picks a
' display label for a received line from several sources in priority order. chargerLigneMedicament
' copies one received line into a slot of an ordonnance, and a modification keeps some of the
' values already there.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic

Imports ZenveLio.Documents

Partial Module BBasFrmOrdonnance
    Public Function creerEPrescription(ByRef Ordonnance As TypeOrdonnance) As Teleservices.ePrescriptionService.SE_CREEREPRESCR_SE_CREEREPRESCR
        ' The request, request-sent and response dates all start at this one instant.
        Teleservices.ePrescription.dateDemandeEPresc = Date.Now
        Teleservices.ePrescription.dateRequeteEPresc = Teleservices.ePrescription.dateDemandeEPresc
        Teleservices.ePrescription.dateReponseEPresc = Teleservices.ePrescription.dateDemandeEPresc
        Dim maRequete As Teleservices.ePrescriptionService.SE_CREEREPRESCR_SE_CREEREPRESCR
        maRequete = creerCommunEPrescription()
        ' If the common part cannot be built, no request is produced and nothing is logged here.
        If maRequete Is Nothing Then
            Return Nothing
        End If

        If pharmacieHabilitee.Length > 0 Then
            maRequete.EXECUTANT = New Teleservices.ePrescriptionService.EXECUTANT_SE_CREEREPRESCR()
            maRequete.EXECUTANT.Nom = pharmacieHabilitee
        End If

        maRequete.PRESCRIPTION(0).Consentement = consentementConsultationEPrescription
        maRequete.PRESCRIPTION(0).ConsentementSpecified = True
        ' Domicile is true only when lieuexecfse equals 1. Urgence is true only when the care
        ' pathway is Urgence.
        maRequete.PRESCRIPTION(0).Domicile = IIf(ZenveLio.Strfse.facfse.ident.lieuexecfse = 1, True, False)
        maRequete.PRESCRIPTION(0).DomicileSpecified = True
        maRequete.PRESCRIPTION(0).Urgence = IIf(ZenveLio.Strfse.facfse.ident.parcours_de_soins = ZenveLio.Strfse.ParcoursDeSoin.Urgence, True, False)
        maRequete.PRESCRIPTION(0).UrgenceSpecified = True
        maRequete.PRESCRIPTION(0).Type = "PRODUITS_SANTE"
        ' The sub-type is OSC when a pharmacy is named. Otherwise it is MEX if any line is MEX,
        ' else BZN if the ordonnance has ALD entries, else it stays unset. The MEX scan reads
        ' OrdonnanceEnCours, not the Ordonnance parameter.
        If pharmacieHabilitee.Length > 0 Then
            maRequete.PRESCRIPTION(0).SousType = "OSC"

        Else
            Dim possede_special As Boolean = False
            For lign As Integer = 0 To OrdonnanceEnCours.NbMedicament - 1
                If (OrdonnanceEnCours.Medicament(lign).TypeMedicamentSpecial = eTypeMedicamentSpecial.MEX) Then
                    possede_special = True
                    Exit For
                End If
            Next
            If (possede_special) Then
                maRequete.PRESCRIPTION(0).SousType = "MEX"
            ElseIf (Ordonnance.NbAld > 0) Then
                maRequete.PRESCRIPTION(0).SousType = "BZN"
            End If
        End If
        maRequete.PRESCRIPTION(0).NbLignes = Ordonnance.NbMedicament
        maRequete.PRESCRIPTION(0).CONTENUPRESCRIPTION = New Teleservices.ePrescriptionService.CONTENUEPRESCRIPTION()
        'comptage des médicaments et dm
        Dim nbMed As Integer = 0
        Dim nbDm As Integer = 0
        ' The first pass only counts lines so that both line arrays can be sized. For SEMP lines
        ' it also calls getInfosSemp, which fills CodeSempUv for the second pass.
        For lign As Integer = 0 To Ordonnance.NbMedicament - 1
            Dim estDM As Boolean = False
            'On recupere l'info pour Semp/Vidal
            If Ordonnance.Medicament(lign).TypeBase = TypeBaseMedicament.SEMP Then
                'En SEMP on ne sait pas s'il s'agit d'un méadicament ou d'un DM 
                If Not vidal.interface_vidal.getInfosSemp(Ordonnance.Medicament(lign)) Then
                    'log d'un problème d'interrogation de la base medicament
                    Teleservices.ePrescription.logEPrescription("Médicament inconnu dans l'ordonnance", maRequete.PRESCRIPTION(0).Type, "creer", "PR_AUT")
                    ' One unknown SEMP line abandons the whole request after a PR_AUT log entry.
                    Return Nothing
                Else
                    ' A SEMP line counts as a device if its UV code starts with "5" or its NumMed
                    ' ends in 5. For example, NumMed 1235 gives 1235 Mod 10 = 5, so the line is a
                    ' device. Non-SEMP lines are always medicines.
                    If (Left(Ordonnance.Medicament(lign).CodeSempUv, 1) = "5" Or Ordonnance.Medicament(lign).NumMed Mod 10 = 5) Then
                        estDM = True
                    End If
                End If
            End If
            If (estDM) Then
                nbDm = nbDm + 1
            Else
                nbMed = nbMed + 1
            End If
        Next

        maRequete.PRESCRIPTION(0).CONTENUPRESCRIPTION.LIGMEDICAMENTEUX = New Teleservices.ePrescriptionService.LIGMEDICAMENTEUX_SE_CREEREPRESCR(nbMed) {}
        maRequete.PRESCRIPTION(0).CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL = New Teleservices.ePrescriptionService.LIGDISPOSITIFMEDICAL_SE_CREEREPRESCR(nbDm) {}


        Dim estPrevAccordPreal As Boolean = False
        nbMed = 0
        nbDm = 0
        For lign As Integer = 0 To Ordonnance.NbMedicament - 1
            Dim estDM As Boolean = False
            ' This test must classify each line exactly as the first pass did, or the nbDm and
            ' nbMed indexes would not match the sized arrays. getInfosSemp is not called again, so
            ' the test relies on the CodeSempUv loaded earlier.
            If Ordonnance.Medicament(lign).TypeBase = TypeBaseMedicament.SEMP AndAlso (Left(Ordonnance.Medicament(lign).CodeSempUv, 1) = "5" Or Ordonnance.Medicament(lign).NumMed Mod 10 = 5) Then
                estDM = True
            End If
            If (estDM) Then
                ' The same estPrevAccordPreal variable is passed to each line builder, in line
                ' order.
                maRequete.PRESCRIPTION(0).CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL(nbDm) = creerLigneDispositifMedical(lign, Ordonnance, estPrevAccordPreal)
                nbDm = nbDm + 1
            Else
                maRequete.PRESCRIPTION(0).CONTENUPRESCRIPTION.LIGMEDICAMENTEUX(nbMed) = creerLigneMedicament(lign, Ordonnance, estPrevAccordPreal)
                nbMed = nbMed + 1
            End If
        Next
        ' A nonzero length converts to True. This sets OSC again after the lines are built.
        If pharmacieHabilitee.Length Then
            maRequete.PRESCRIPTION(0).SousType = "OSC"
        End If
        ' A PR_OK entry is logged only when every line has been built.
        Teleservices.ePrescription.logEPrescription("", maRequete.PRESCRIPTION(0).Type, "creer", "PR_OK")

        Return maRequete
    End Function

    ''' <summary>
    ''' The label is chosen in priority order. The Vidal label for the CIP comes first, if it is
    ''' non-empty. Element type "04" replaces it with the comment. The specialite lookup is used
    ''' only if there is still no label, and the molecules text is the last resort.
    ''' </summary>
    Public Function getLibelleMedicament(lign) As String
        Dim libelleMedicament As String = Nothing
        If lign.CIP IsNot Nothing Then
            If lign.CIP.Length > 0 Then
                Dim libelleVidalDeCIP As String = vidal.interface_vidal.getLibelleMedicamentDeCIP(lign.CIP)
                If libelleVidalDeCIP.Length > 0 Then
                    libelleMedicament = libelleVidalDeCIP
                End If
            End If
        End If
        ' PadLeft turns "4" into "04", so one-digit and two-digit types compare the same.
        If lign.TypeEltPrescrit.PadLeft(2, "0") = "04" Then
            libelleMedicament = lign.CommentairePM
        End If
        Try
            ' Any exception from the specialite lookup is swallowed, and the label stays Nothing
            ' so that the molecules fallback can apply.
            If libelleMedicament Is Nothing And lign.Specialite IsNot Nothing Then
                libelleMedicament = vidal.interface_vidal.getLibelleMedicamentDeCodeSpecialite(lign.Specialite)
            End If
        Catch ex As Exception
        End Try
        If lign.molecules IsNot Nothing And libelleMedicament Is Nothing Then
            libelleMedicament = lign.molecules
        End If
        If libelleMedicament IsNot Nothing Then
            ' In VB "\r" is a literal backslash and r, not an escape. Each such two-character
            ' sequence becomes a real CRLF.
            libelleMedicament = libelleMedicament.Replace("\r", vbCrLf)
            libelleMedicament = libelleMedicament.Replace(" d¿", " d'")
            libelleMedicament = libelleMedicament.Replace(" l¿", " l'")
            libelleMedicament = libelleMedicament.Replace("qu¿", "qu'")
        End If
        Return libelleMedicament
    End Function
    Public Sub chargerLigneMedicament(lign As Object, ByVal numLigne As Integer, ByVal estModif As Boolean, ByRef ordo As TypeOrdonnance)
        ordo.Medicament(numLigne).CIP = lign.CIP
        ' Product data is refreshed only when the CIP resolves to a positive product number.
        Dim numProduit As Integer = vidal.interface_vidal.getNumProduitParCIP(lign.CIP)
        If numProduit > 0 Then
            ordo.Medicament(numLigne).NumMed = numProduit
            If vidal.VidalLibrary Then
                vidal.interface_vidal.MajUvDansMedicament(ordo.Medicament(numLigne))
                vidal.interface_vidal.MajSpecialiteDansMedicament(ordo.Medicament(numLigne))
            Else
                ' Without the Vidal library, the first digit of NumMed is read as a base selector
                ' and removed. For example, 31234 gives base 3 and NumMed 1234, and both are then
                ' passed to the UV and specialite updates.
                Dim baseMedicament As Short = Left(ordo.Medicament(numLigne).NumMed, 1)
                ordo.Medicament(numLigne).NumMed = Right(ordo.Medicament(numLigne).NumMed, ordo.Medicament(numLigne).NumMed.ToString.Length - 1)
                vidal.interface_vidal.MajUvDansMedicament(ordo.Medicament(numLigne), baseMedicament)
                vidal.interface_vidal.MajSpecialiteDansMedicament(ordo.Medicament(numLigne), baseMedicament)
            End If
        End If
        ' For DCI lines (type "02"), the molecules text is stored as the unit-of-intake label.
        If lign.TypeEltPrescrit.PadLeft(2, "0") = "02" Then 'DCI
            ordo.Medicament(numLigne).UnitePrise.libelle = lign.Molecules
            If Not estModif Then
                ordo.Medicament(numLigne).CodeSpecialiteGlobal = lign.Specialite
            End If
        End If
        ' When estModif is true, the existing specialite code, duration and NR/NS flags are kept.
        ' A duration of 0 or less also leaves the stored value unchanged.
        If Not estModif Then
            If lign.TypeEltPrescrit.PadLeft(2, "0") = "01" Then
                ordo.Medicament(numLigne).CodeSpecialiteGlobal = lign.Specialite
            End If
            If lign.Duree > 0 Then
                ordo.Medicament(numLigne).Posologie.DureeEnJours = lign.Duree
            End If
        End If
        ordo.Medicament(numLigne).Posologie.LibellePosologie = lign.Posologie
        ' Any existing detailed posology is replaced by a single entry holding the line's posology
        ' text.
        ordo.Medicament(numLigne).Posologie.NbPoso = 1
        ordo.Medicament(numLigne).Posologie.poso = New TypePoso(0) {}
        ordo.Medicament(numLigne).Posologie.poso(0).LibellePoso = lign.Posologie
        ordo.Medicament(numLigne).Posologie.NbRenouvellement = lign.NbRenouv
        If Not estModif Then
            ordo.Medicament(numLigne).Posologie.FlgNr = lign.EstNonRemb
            ordo.Medicament(numLigne).Posologie.FlgNs = lign.EstNonSub
        End If

        ' For comment lines (type "04", checked through zerosivide), both the label and the public
        ' label become the comment text.
        If Teleservices.fonctionsCommunes.zerosivide(lign.TypeEltPrescrit) = "04" Then
            ordo.Medicament(numLigne).LibelleMed = lign.commentairePM
            ordo.Medicament(numLigne).LibellePublicMed = lign.commentairePM
        End If
    End Sub
End Module
