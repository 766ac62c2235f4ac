' Runs the patient side of the ADR rights service and prepares the current patient for billing.
' appel_adr_preparation starts the ADR call and passes retour_adr as its callback; retour_adr
' reads the resulting status, may switch the billing mode between FSE and degrade, and passes the
' outcome to the patient form. initialisationPatientCourant loads the stored patient record. When
' neither a Vitale card nor ADR is in use, it builds an in-memory card for degraded billing, then
' calls initialisationPatientDMP. All these routines share module-level state held in Strfse,
' ssv_ecrans and structures_publiques_cartevitale.
Option Compare Text
Imports ZenveLio

Imports vbnet = Microsoft.VisualBasic
Imports Teleservices
Imports Teleservices.TeleserviceInterface
Imports System.Windows.Forms
Imports ZenveLio.interface_entree_Transmission

Imports Teleservices.Structures_publiques_services
Imports Teleservices.ApiClient
Imports ZenveLio.Structures_publiques_fse
Imports Teleservices.accesAdr
Imports Teleservices.BaseUtil
Imports Teltarex.BasSysteme
Imports Teltarex.DlgImpression
Imports DAO
Imports System.Collections.Generic
Imports Teleservices.Structures_publiques_services.webService
Imports ZenveLio.interface_entree_vitale

Partial Module communTeltarex

#Region "Gestion FSE : Remplacement de la lecture de carte vitale"
    ''' <summary>
    ''' Runs as the callback given to appel_adr. A forcerfse status forces FSE mode and
    ''' AttenteUtilisateur does nothing. Any other status makes gererLeRetourAdr handle the result
    ''' with card data requested, and Erreur may also drop the mode to degrade.
    ''' </summary>
    Public Sub retour_adr()
        Try
            Dim temp_degrade As Boolean = False
            ' If synchronizingObject is Nothing, the form step at the end is skipped; an object of
            ' another type makes CType throw, which is only logged by the Catch.
            Dim j_form_patient As frmfpatient = CType(Teleservices.accesAdr.synchronizingObject, frmfpatient)
            If Teleservices.Structures_publiques_services.statutAdr = Teleservices.Structures_publiques_services.statutAdrType.forcerfse Then
                ssv_ecrans.mode_fse_patient = structures_publiques_fse.eMode_fse.FSE
                ' The screen mode and the running mode are both set, so they stay in step.
                setModeFseEnCours(structures_publiques_fse.eMode_fse.FSE)

            ElseIf Teleservices.Structures_publiques_services.statutAdr = Teleservices.Structures_publiques_services.statutAdrType.AttenteUtilisateur Then
            Else
                Dim parametresDifference As Teleservices.structures_publiques_cartevitale.parametresDifferencesADRStructure = New Teleservices.structures_publiques_cartevitale.parametresDifferencesADRStructure()
                parametresDifference.recupereDonnnesDeCarteVitale = True
                ' A False return only sets the flag passed to the form; the billing mode itself
                ' changes only in the Erreur branch below.
                If interface_entree_vitale.gererLeRetourAdr(parametresDifference) = False Then
                    temp_degrade = True
                End If
                If Teleservices.Structures_publiques_services.statutAdr = Teleservices.Structures_publiques_services.statutAdrType.Erreur Then
                    ' And does not short-circuit, so the ini value is read even outside FSE.
                    ' Example: status Erreur, mode FSE, degradeDefaut 0 leaves the mode at FSE;
                    ' degradeDefaut 1 switches it to degrade.
                    If ssv_ecrans.mode_fse_patient = structures_publiques_fse.eMode_fse.FSE And BasSysteme.LectureFichierIni("logiciel", "degradeDefaut", Nothing, Nothing) = 1 Then
                        setModeFseEnCours(structures_publiques_fse.eMode_fse.degrade)
                        ssv_ecrans.mode_fse_patient = structures_publiques_fse.eMode_fse.degrade
                    End If
                End If
            End If
            If j_form_patient IsNot Nothing Then
                ' temp_degrade stays False on the forcerfse and AttenteUtilisateur paths, so only
                ' the gererLeRetourAdr failure reports degraded.
                j_form_patient.retour_adr_form(temp_degrade)
            End If
        Catch ex As Exception
            interface_entree_generale_librairie.Log("Exception dans retour_adr : " & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the cached doctor name, first name and identifier together.
    ''' </summary>
    Public Sub resetTempMed()
        nom_medecinBD = Nothing
        prenom_medecinBD = Nothing
        ident_medecinBD = Nothing
    End Sub
    Public Sub appel_adr_preparation(ByRef parentForm As frmfpatient, ByVal benec As Integer)
        ' Both entry dates are set to today before the CPS check, so they change even when no ADR
        ' call follows.
        Strfse.saisiefse(0).datesaisie = sDateJour
        Strfse.saisiefse(1).datesaisie = sDateJour

        Dim date_lecture_vitale As String = ""

        ' Without fields in the current CPS situation, no ADR call is made and the form is left
        ' untouched.
        If structures_publiques_cps.situcps(structures_publiques_cps.situec).Fields Is Nothing Then
            Exit Sub
        End If

        Dim date_lecture As DateTime = interface_entree_vitale.getDateLectureVitale(date_lecture_vitale)

        ' The last argument is True only when a card is present and avecAPCV is False. The label
        ' is hidden and the progress bar shown only when appel_adr returns True.
        If appel_adr(parentForm, AddressOf retour_adr, benec, date_lecture, structures_publiques_cartevitale.vitale_presente And Strfse.facfse.ident.avecAPCV = False) Then
            parentForm.adrErreurToolTip.SetToolTip(parentForm.Label_ADR, "Attente du service ADR")

            parentForm.Label_ADR.Visible = False
            parentForm.ProgressADR.Visible = True
            parentForm.ProgressADR.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when voirald holds for the beneficiary at the AMO reference date, passed as
    ''' both dates, or when the complementary type is one of the types tested below; any other type
    ''' gives False.
    ''' </summary>
    Public Function TiersPayantReglementaire() As Boolean
        If voirald(structures_publiques_cartevitale.benec, structures_publiques_cartevitale.date_de_reference_AMO, structures_publiques_cartevitale.date_de_reference_AMO) Then
            Return True
        End If

        If ssv_ecrans.parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.interruptionTravail Then
            Return True
        End If

        If ssv_ecrans.parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU Then
            Return True
        End If

        If ssv_ecrans.parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.ALD Then
            Return True
        End If

        If ssv_ecrans.parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.ACS Then
            Return True
        End If

        If ssv_ecrans.parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.AT Then
            Return True
        End If

        If ssv_ecrans.parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.SousMarinsPauvres Or
            ssv_ecrans.parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.LPP Or
            ssv_ecrans.parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.RegimeLocalAlasace Or
            ssv_ecrans.parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.QuatrSpedidale Then

            ' Both branches return True, so each of the four types in this test gives True.
            If ssv_ecrans.parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.LPP Then
                Return True
            Else
                Return True
            End If
        End If

        Return False
    End Function

#End Region

    Public Sub initialisationPatientCourant()
        ' The patient table is opened only on first use, then the current patient's record is
        ' selected in it.
        If tbPatient Is Nothing Then OuvertureTable(db_pat, tbPatient, "patient_data", 0, False, "")
        SelEnrTb(patient.NumPatient, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")

        ' A present card or an active ADR leaves the record as is; only the remaining case builds
        ' degraded data.
        If (structures_publiques_cartevitale.vitale_presente = True) Then
        ElseIf strfse.facfse.ident.avecAdr = True Then
        Else
            'Traiter mode degradé !
            structures_publiques_cartevitale.benec = 1
            ' The beneficiary index is fixed at 1, so the blocks below fill benef(1).
            strfse.facfse.ident.mode_degrade = True

            Dim temp_deg As Teleservices.structures_publiques_cartevitale.parametresDegradeStructure = New Teleservices.structures_publiques_cartevitale.parametresDegradeStructure()
            temp_deg.etat_accident = Teleservices.structures_publiques_cartevitale.etatAccident.Non_accident
            temp_deg.AME = strfse.facfse.ident.en_AME

            ' ReDim with 14 gives 15 slots, indices 0 to 14, with FieldsCount 14 and type 101 for
            ' the insured block; the beneficiary block gets 19 slots, FieldsCount 18 and type 104.
            structures_publiques_cartevitale.VITALE = New structures_publiques_cartevitale.cartevitale
            structures_publiques_cartevitale.VITALE.Initialize
            structures_publiques_cartevitale.VITALE.assure = New Structures_publiques_services.SSVBloc
            ReDim structures_publiques_cartevitale.VITALE.assure.Fields(14)
            structures_publiques_cartevitale.VITALE.assure.FieldsCount = 14
            structures_publiques_cartevitale.VITALE.assure.Type = 101
            structures_publiques_cartevitale.VITALE.benef(structures_publiques_cartevitale.benec) = New Structures_publiques_services.SSVBloc
            ReDim structures_publiques_cartevitale.VITALE.benef(structures_publiques_cartevitale.benec).Fields(18)
            structures_publiques_cartevitale.VITALE.benef(structures_publiques_cartevitale.benec).FieldsCount = 18
            structures_publiques_cartevitale.VITALE.benef(structures_publiques_cartevitale.benec).Type = 104

            ' The stored ssv value goes to decomp_patient with VITALE and preferencesPatient only
            ' when it is not empty, and this happens before pieceAMC is tested.
            If tbPatient.Fields("ssv").Value <> "" Then interface_generale_TransCAM.decomp_patient(tbPatient.Fields("ssv").Value, structures_publiques_cartevitale.VITALE, preferencesPatient)

            ' pieceAMC 1 copies the card's complementary parameters, 0 starts from new empty
            ' structures, and any other value copies the base parameters.
            If preferencesPatient.pieceAMC = 1 Then
                ssv_ecrans.parametresComplementaire = interface_entree_complementaire.dupliquerParametres(ssv_ecrans.parametresComplementaireCarte)
            ElseIf preferencesPatient.pieceAMC = 0 Then
                ssv_ecrans.parametresComplementaire = New structures_publiques_cartevitale.infosComplementaireStr
                ssv_ecrans.parametresComplementaire.parametres = New structures_publiques_cartevitale.parametresComplementaireStructure
            Else
                ssv_ecrans.parametresComplementaire = interface_entree_complementaire.dupliquerParametres(ssv_ecrans.parametresComplementaireBase)
            End If

            interface_entree_vitale.valider_parametres_degrade(temp_deg)

            ' The same decoding is repeated after valider_parametres_degrade, with the same stored
            ' value.
            If tbPatient.Fields("ssv").Value <> "" Then interface_generale_TransCAM.decomp_patient(tbPatient.Fields("ssv").Value, structures_publiques_cartevitale.VITALE, preferencesPatient)
        End If
        ' Runs in every case, whether or not degraded data was built.
        initialisationPatientDMP()
    End Sub

    ''' <summary>
    ''' The current patient chosen for the DMP and the tele-services, once the CPS is read.
    ''' </summary>
    Public Sub initialisationPatientDMP()
        ' And does not short-circuit, so every condition is evaluated. All must hold: no
        ' desynchro, a CPS situation index above 0, a reader present, no CPS read in progress and
        ' the doctor's CPS flag set.
        If (Strfse.facfse.ident.mode_desynchro = False And structures_publiques_cps.situec > 0) And Not Vitale_declaration.pasdelecteur And Not structures_publiques_cps.enlecturecps And Medecin.flg_cps Then

            ' DMP setup runs only when activationDMP is 1; its errors are logged, and the
            ' teleservice setup below still runs.
            If BasSysteme.LectureFichierIni("logiciel", "activationDMP", Nothing, Nothing) = 1 Then
                Try
                    'initialisation avec la derniere cps lue
                    DMP.dmpInterface.setCps(structures_publiques_cps.situcps, structures_publiques_cps.situec)
                    DMP.Mobjet.mydb1 = db_pat
                    ' The date delegate and an empty document list are set before the patient is
                    ' selected, so any search starts from an empty list.
                    DMP.RechercheDocumentsDMP.dateDerniereModif = New DMP.RechercheDocumentsDMP.getDateDerniereModifMethod(AddressOf mCommunication.getDateDerniereModif)
                    DMP.RechercheDocumentsDMP.listeDocs = New List(Of DMPLibrary.ServicesDMP.XDSDocumentBaseService.tDocumentInfos)
                    If DMP.dmpInterface.selectionnerPatientDMP(tbPatient.Fields("num").Value, False) Then
                        ' The automatic search of recent documents is started only for a selected
                        ' patient and when activationRechercheAutoDMP is 1; the key defaults to 0.
                        If BasSysteme.LectureFichierIni("logiciel", "activationRechercheAutoDMP", 0, Nothing) = 1 Then
                            DMP.RechercheDocumentsDMP.rechercheDerniersDocumentsDMPAsynchrone()
                        End If
                    End If
                Catch ex As Exception
                    interface_entree_generale_librairie.Log(ex.Message & vbCrLf & ex.StackTrace)
                End Try
            End If
            Try
                Dim infoStruct As Structures_publiques_services.appelTeleserviceStructure
                ' With a card, the structure comes from the card beneficiary. Without one, it uses
                ' the DMP patient's NIR, birth date and twin rank, with an empty beneficiary NIR.
                If structures_publiques_cartevitale.vitale_presente Then
                    infoStruct = ServiceCommon.initialiserStructureTeleservice(structures_publiques_cartevitale.benec, False)
                Else
                    infoStruct = New appelTeleserviceStructure()
                    infoStruct.nirAssure = DMP.structures_publiques_dmp.nir
                    infoStruct.nir_beneficiaire = ""
                    infoStruct.dateNaissance = DMP.structures_publiques_dmp.date_naissance
                    infoStruct.rang = DMP.structures_publiques_dmp.rang_gemellaire
                End If
                ' A failure here is logged and not rethrown, so the caller continues with the
                ' previous service structure.
                ServiceCommon.initialiserServiceDeStructure(infoStruct)
            Catch ex As Exception
                interface_entree_generale_librairie.Log(ex.Message & vbCrLf & ex.StackTrace)
            End Try

        End If

    End Sub

End Module
