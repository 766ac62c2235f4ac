' Turns an ePrescription returned by the teleservice into a TypeOrdonnance, and fills the module
' lists lignesModifications and lignesExecution, which are indexed by prescription line. Drug
' lines and LPP device lines from the original prescription are loaded first into the slot given
' by their line number, and each one adds a placeholder to both lists. Modifications are read
' next: each modified line gets a TypeModificationMedicament stored at its Id minus one, and an Id
' past the current count appends a new line to the prescription. Executions are read last and
' stored the same way in lignesExecution, which depends on the lists having been padded by the
' earlier steps.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Proxys.Interfaces
Imports Proxys.FHFSI
Imports ModelKey.Models.Terminology
Imports Vidal
Imports TLSi_Settings
Imports TLSi_Settings.Settings
Imports ModelKey.Models.Settings
Imports ModelKey.Tools
Imports Proxys.Clients
Imports DMPLibrary
Imports ModelKey.Models
Imports System.Xml.Serialization
Imports PardoLaVieV2
Imports V2 = PardoLaVieV2
Imports Alize2Terminology.Models.Alize


Partial Module BBasFrmOrdonnance

    ''' <summary>
    ''' Construit une ordonnance à partir d'une ePrescription, avec ses modifications et ses exécutions.
    ''' L'ordonnance est seulement renvoyée : c'est à l'appelant de la reprendre.
    ''' </summary>
    Public Function chargerEPrescription(ByRef infoPrescription As Teleservices.ePrescriptionService.INFOPRESCRIPTION_SE_ARCONSEPRESCR,
                                         ByRef INFOMODIFICATION As Teleservices.ePrescriptionService.INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF(),
                                         ByRef INFOEXECUTION As Teleservices.ePrescriptionService.INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC()) As TypeOrdonnance
        ' Both lists are module-level state, and clearing them means each call starts from empty,
        ' so entries from a previously loaded prescription are dropped.
        lignesModifications.Clear()
        lignesExecution.Clear()

        Dim ordonnance As New TypeOrdonnance
        Dim i As Integer
        'données globales du document
        ordonnance.ePrescriptionChargee = True
        ' The doctor number comes from the current Medecin, not from the ePrescription data.
        ordonnance.NumMedecin = Medecin.NumMedecin
        ordonnance.DatePrescription = infoPrescription.PRESCRIPTION.Date
        ordonnance.NbMedicament = infoPrescription.PRESCRIPTION.NbLignes
        ' The array is sized from the declared line count. NbLignes 0 gives an empty array, and a
        ' NumLigne outside 1 to NbLignes raises an exception when it is indexed below, which this
        ' function does not catch.
        ReDim ordonnance.Medicament(infoPrescription.PRESCRIPTION.NbLignes - 1)
        Dim message As String
        'on charge les médicaments à partir de l'ePrescription
        If Not infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGMEDICAMENTEUX Is Nothing Then
            For i = 0 To infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGMEDICAMENTEUX.Length - 1
                ordonnance.Medicament(infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGMEDICAMENTEUX(i).NumLigne - 1).Initialize
                ' The third argument is False for lines from the original prescription and True
                ' for lines appended from modifications further down.
                chargerLigneMedicament(infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGMEDICAMENTEUX(i),
                                       infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGMEDICAMENTEUX(i).NumLigne - 1, False, ordonnance)
                ' One placeholder per loaded line keeps both lists as long as the number of lines
                ' loaded, so later records can be stored at Id - 1.
                lignesModifications.Add(Nothing)
                lignesExecution.Add(Nothing)
            Next
        End If
        'on charge les LPP à partir de l'ePrescription
        If Not infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL Is Nothing Then
            For i = 0 To infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL.Length - 1
                ordonnance.Medicament(infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL(i).NumLigne - 1).Initialize
                ordonnance.Medicament(infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL(i).NumLigne - 1).NumMed = vidal.interface_vidal.getNumProduitParLPP(infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL(i).CodeLPP)
                If ordonnance.Medicament(infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL(i).NumLigne - 1).NumMed = 0 Then
                    ' LPP code absent from the drug base: the line keeps only its label.
                ElseIf VidalLibrary Then
                    ' With VidalLibrary the product number is passed as it is, and no leading
                    ' digit is split off.
                    vidal.interface_vidal.MajUvDansMedicament(ordonnance.Medicament(infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL(i).NumLigne - 1))
                    vidal.interface_vidal.MajSpecialiteDansMedicament(ordonnance.Medicament(infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL(i).NumLigne - 1))
                Else
                    ' Without VidalLibrary, the first digit of NumMed is split off as
                    ' codeFormeGalenique and the rest is kept as NumMed: 412345 gives 4 and 12345,
                    ' and both are passed to the two lookups.
                    Dim codeFormeGalenique As Short
                    codeFormeGalenique = Left(ordonnance.Medicament(infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL(i).NumLigne - 1).NumMed, 1)
                    ordonnance.Medicament(infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL(i).NumLigne - 1).NumMed = Right(ordonnance.Medicament(infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL(i).NumLigne - 1).NumMed, CStr(ordonnance.Medicament(infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL(i).NumLigne - 1).NumMed).Length - 1)
                    vidal.interface_vidal.MajUvDansMedicament(ordonnance.Medicament(infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL(i).NumLigne - 1), codeFormeGalenique)
                    vidal.interface_vidal.MajSpecialiteDansMedicament(ordonnance.Medicament(infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL(i).NumLigne - 1), codeFormeGalenique)
                End If
                ' The free LPP label is written after the lookups, so it is the value kept for
                ' LibellePublicMed whether or not a product number was found.
                ordonnance.Medicament(infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL(i).NumLigne - 1).LibellePublicMed = infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGDISPOSITIFMEDICAL(i).LibelleLPPLibre
                lignesModifications.Add(Nothing)
                lignesExecution.Add(Nothing)
            Next
        End If
        'on charge les lignes médicamenteuses et dispositifs ajoutés et modifiés à partir des modifications dans l'ePrescription
        message = ""
        ' An empty array skips this part, but the arrays passed in must not be Nothing, because
        ' Length on Nothing raises an exception. The nested MODIFICATION and LIGMODIFICATION
        ' arrays are not checked either.
        If INFOMODIFICATION.Length > 0 Then
            Dim j, k, l As Integer
            ' Each entry holds one EXECUTANT and several dated MODIFICATION blocks, each with
            ' several modified lines. Every modified line yields its own record, which carries
            ' that executant and the block date.
            For j = 0 To INFOMODIFICATION.Length - 1
                For k = 0 To INFOMODIFICATION(j).MODIFICATION.Length - 1
                    For l = 0 To INFOMODIFICATION(j).MODIFICATION(k).LIGMODIFICATION.Length - 1
                        Dim nouvelleLigneModification As New Teleservices.ePrescription.TypeModificationMedicament
                        nouvelleLigneModification.dateModification = INFOMODIFICATION(j).MODIFICATION(k).Date
                        nouvelleLigneModification.motif = INFOMODIFICATION(j).MODIFICATION(k).LIGMODIFICATION(l).CodeMotif
                        nouvelleLigneModification.sousMotif = INFOMODIFICATION(j).MODIFICATION(k).LIGMODIFICATION(l).CodeSousMotif
                        nouvelleLigneModification.executant = New Teleservices.ePrescription.TypeExecutant
                        nouvelleLigneModification.executant.nomExecutant = INFOMODIFICATION(j).EXECUTANT.Nom
                        nouvelleLigneModification.executant.prenomExecutant = INFOMODIFICATION(j).EXECUTANT.Prenom
                        nouvelleLigneModification.executant.rppsExecutant = INFOMODIFICATION(j).EXECUTANT.IdentifiantRPPS
                        nouvelleLigneModification.executant.specialiteExecutant = INFOMODIFICATION(j).EXECUTANT.Specialite
                        ' Without a note, the record's note keeps its default value.
                        If Not INFOMODIFICATION(j).MODIFICATION(k).LIGMODIFICATION(l).Note Is Nothing Then
                            nouvelleLigneModification.note = INFOMODIFICATION(j).MODIFICATION(k).LIGMODIFICATION(l).Note
                        End If
                        If Not INFOMODIFICATION(j).MODIFICATION(k).LIGMODIFICATION(l).LIGMEDICAMENTEUX Is Nothing Then
                            With INFOMODIFICATION(j).MODIFICATION(k).LIGMODIFICATION(l).LIGMEDICAMENTEUX
                                ' The lists are padded up to Id entries so that index Id - 1
                                ' exists: with a Count of 3 and an Id of 5, two placeholders are
                                ' added to each list and the record lands in slot 4.
                                If .Id > (lignesModifications.Count - 1) Then
                                    Dim m As Integer
                                    For m = 1 To .Id - lignesModifications.Count
                                        lignesModifications.Add(Nothing)
                                        lignesExecution.Add(Nothing)
                                    Next
                                    ' The prescription only grows when Id passes NbMedicament. A
                                    ' modification of an existing line leaves
                                    ' ordonnance.Medicament untouched and only records the change.
                                    If .Id > ordonnance.NbMedicament Then
                                        ordonnance.NbMedicament = .Id
                                        ReDim Preserve ordonnance.Medicament(ordonnance.NbMedicament - 1)
                                        ' ReDim Preserve keeps the earlier lines, and only the
                                        ' last slot is initialized and loaded. If Id jumps more
                                        ' than one past the old count, the slots in between keep
                                        ' default values.
                                        ordonnance.Medicament(ordonnance.NbMedicament - 1).Initialize
                                        ordonnance.Medicament(ordonnance.NbMedicament - 1).ligneAjoutee = True
                                        chargerLigneMedicament(INFOMODIFICATION(j).MODIFICATION(k).LIGMODIFICATION(l).LIGMEDICAMENTEUX,
                                                               ordonnance.NbMedicament - 1, True, ordonnance)
                                    End If
                                End If
                                nouvelleLigneModification.medCip = .CIP
                                ' The label for a drug modification is looked up from the CIP
                                ' rather than taken from the modification data.
                                Dim libelle As String = vidal.interface_vidal.getLibelleMedicamentDeCIP(nouvelleLigneModification.medCip)
                                nouvelleLigneModification.libelle = libelle
                                ' Records are stored by line, so when several modifications touch
                                ' the same line, the one read last in array order replaces the
                                ' earlier ones.
                                lignesModifications(.Id - 1) = nouvelleLigneModification
                            End With
                        End If
                        ' A modified line may carry both a drug and a device. Both blocks fill the
                        ' same record, so the device label then replaces the CIP label, and the
                        ' same record object is stored under both Ids.
                        If Not INFOMODIFICATION(j).MODIFICATION(k).LIGMODIFICATION(l).LIGDISPOSITIFMEDICAL Is Nothing Then
                            If INFOMODIFICATION(j).MODIFICATION(k).LIGMODIFICATION(l).LIGDISPOSITIFMEDICAL.Id > (lignesModifications.Count - 1) Then
                                Dim m As Integer
                                For m = 1 To INFOMODIFICATION(j).MODIFICATION(k).LIGMODIFICATION(l).LIGDISPOSITIFMEDICAL.Id - lignesModifications.Count
                                    lignesModifications.Add(Nothing)
                                    lignesExecution.Add(Nothing)
                                Next
                            End If
                            With INFOMODIFICATION(j).MODIFICATION(k).LIGMODIFICATION(l).LIGDISPOSITIFMEDICAL
                                ' Unlike the drug block, this growth check runs whether or not the
                                ' lists had to be padded first.
                                If .Id > ordonnance.NbMedicament Then
                                    ordonnance.NbMedicament = .Id
                                    ReDim Preserve ordonnance.Medicament(ordonnance.NbMedicament - 1)
                                    ordonnance.Medicament(ordonnance.NbMedicament - 1).Initialize
                                    ordonnance.Medicament(ordonnance.NbMedicament - 1).ligneAjoutee = True
                                    ordonnance.Medicament(ordonnance.NbMedicament - 1).NumMed = vidal.interface_vidal.getNumProduitParLPP(.CodeLPP)
                                    If ordonnance.Medicament(ordonnance.NbMedicament - 1).NumMed = 0 Then
                                        ' As above, a code absent from the drug base leaves only the label.
                                    ElseIf VidalLibrary Then
                                        vidal.interface_vidal.MajUvDansMedicament(ordonnance.Medicament(ordonnance.NbMedicament - 1))
                                        vidal.interface_vidal.MajSpecialiteDansMedicament(ordonnance.Medicament(ordonnance.NbMedicament - 1))
                                    Else
                                        Dim codeFormeGalenique As Short = Left(ordonnance.Medicament(ordonnance.NbMedicament - 1).NumMed, 1)
                                        ordonnance.Medicament(ordonnance.NbMedicament - 1).NumMed = Right(ordonnance.Medicament(ordonnance.NbMedicament - 1).NumMed, CStr(ordonnance.Medicament(ordonnance.NbMedicament - 1).NumMed).Length - 1)
                                        vidal.interface_vidal.MajUvDansMedicament(ordonnance.Medicament(ordonnance.NbMedicament - 1), codeFormeGalenique)
                                        vidal.interface_vidal.MajSpecialiteDansMedicament(ordonnance.Medicament(ordonnance.NbMedicament - 1), codeFormeGalenique)
                                    End If
                                    ordonnance.Medicament(ordonnance.NbMedicament - 1).LibellePublicMed = .LibelleLPPLibre
                                End If
                                Dim libelle As String = ""
                                If Not .LibelleMarque Is Nothing Then
                                    libelle = .LibelleMarque
                                End If
                                ' The label is built from the optional brand, rental duration and
                                ' renewal count. Brand "X", DureeLocationLPP "3" and NbRenouv 3
                                ' give "X pendant 3 unités de temps renouvelée 2 fois". With no
                                ' brand, the text starts with the space before "pendant".
                                If Not .DureeLocationLPP Is Nothing Then
                                    libelle = libelle & " pendant " & .DureeLocationLPP & " unités de temps"
                                End If
                                If .NbRenouv > 1 Then
                                    ' Subtraction binds tighter than &, so NbRenouv - 1 is
                                    ' computed before joining. NbRenouv 1 or less adds no renewal
                                    ' text.
                                    libelle = libelle & " renouvelée " & .NbRenouv - 1 & " fois"
                                End If
                                nouvelleLigneModification.libelle = libelle
                            End With
                            lignesModifications(INFOMODIFICATION(j).MODIFICATION(k).LIGMODIFICATION(l).LIGDISPOSITIFMEDICAL.Id - 1) = nouvelleLigneModification
                        End If
                    Next
                Next
            Next
        End If
        If message.Length > 0 Then
            MsgBox(message)
        End If
        'on charge les exécutions des lignes médicamenteuses et dispositifs à partir des exécutions dans l'ePrescription
        If INFOEXECUTION.Length > 0 Then
            Dim j, k, l As Integer
            For j = 0 To INFOEXECUTION.Length - 1
                ' EXECUTION is checked for Nothing here, but LIGEXECUTION inside each block is
                ' not.
                If Not INFOEXECUTION(j).EXECUTION Is Nothing Then
                    For k = 0 To INFOEXECUTION(j).EXECUTION.Length - 1
                        For l = 0 To INFOEXECUTION(j).EXECUTION(k).LIGEXECUTION.Length - 1
                            Dim nouvelleLigneExecution As New Teleservices.ePrescription.TypeExecutionMedicament
                            nouvelleLigneExecution.dateExecution = INFOEXECUTION(j).EXECUTION(k).Date
                            ' The note is copied as it is, including Nothing, whereas modification
                            ' records only take a note when one is present.
                            nouvelleLigneExecution.note = INFOEXECUTION(j).EXECUTION(k).LIGEXECUTION(l).Note
                            nouvelleLigneExecution.executant = New Teleservices.ePrescription.TypeExecutant
                            nouvelleLigneExecution.executant.nomExecutant = INFOEXECUTION(j).EXECUTANT.Nom
                            nouvelleLigneExecution.executant.prenomExecutant = INFOEXECUTION(j).EXECUTANT.Prenom
                            nouvelleLigneExecution.executant.rppsExecutant = INFOEXECUTION(j).EXECUTANT.IdentifiantRPPS
                            nouvelleLigneExecution.executant.specialiteExecutant = INFOEXECUTION(j).EXECUTANT.Specialite
                            If Not INFOEXECUTION(j).EXECUTION(k).LIGEXECUTION(l).LIGMEDICAMENTEUX Is Nothing Then
                                nouvelleLigneExecution.libelleMed = getLibelleMedicament(INFOEXECUTION(j).EXECUTION(k).LIGEXECUTION(l).LIGMEDICAMENTEUX)
                                nouvelleLigneExecution.posologie = INFOEXECUTION(j).EXECUTION(k).LIGEXECUTION(l).LIGMEDICAMENTEUX.QteUnite
                                ' lignesExecution has the same length as lignesModifications,
                                ' since every padding step adds to both, and an Id greater than
                                ' that length raises an exception. A later execution of the same
                                ' line replaces an earlier one.
                                lignesExecution(INFOEXECUTION(j).EXECUTION(k).LIGEXECUTION(l).LIGMEDICAMENTEUX.Id - 1) = nouvelleLigneExecution
                            End If
                            If Not INFOEXECUTION(j).EXECUTION(k).LIGEXECUTION(l).LIGDISPOSITIFMEDICAL Is Nothing Then
                                ' If an executed line carries both a drug and a device, libelleMed
                                ' ends as the device brand, and the same record is stored under
                                ' both Ids.
                                nouvelleLigneExecution.libelleMed = INFOEXECUTION(j).EXECUTION(k).LIGEXECUTION(l).LIGDISPOSITIFMEDICAL.LibelleMarque
                                lignesExecution(INFOEXECUTION(j).EXECUTION(k).LIGEXECUTION(l).LIGDISPOSITIFMEDICAL.Id - 1) = nouvelleLigneExecution
                            End If
                        Next
                    Next
                End If
            Next
        End If
        ' After the return, both lists stay filled, and slot Id - 1 in each matches the line at
        ' the same index in ordonnance.Medicament.
        chargerEPrescription = ordonnance
    End Function

End Module
