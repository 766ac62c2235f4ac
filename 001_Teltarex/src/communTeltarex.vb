' Helpers that turn a patient's coverage and notes into status codes and display colours, decide
' whether a consultation may be deleted, and build the main window caption. The ALD, AMO, AMC and
' notepad functions each compare a date with sDateJour and sort it against the 60-day limit
' nb_jour_limite. Each returns a state from -3 to 1 and also writes the matching colour into a
' module-level variable, so callers can use either result. They read the shared state tbPatient,
' VITALE, benec, parametresComplementaire and Strfse, and these must point at the current patient
' before any call.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.StringUtil
Imports Teleservices.fonctionsCommunes
Imports ZenveLio

Partial Module communTeltarex

    Public nouveauPatientAppelerINS As Boolean = False
    Public nouveauPatientAppelerVSM As Boolean = False

    ''ERS
    Public nom_medecinBD As String
    Public prenom_medecinBD As String
    Public ident_medecinBD As String
    ''FIN ers

    Private Const nb_jour_limite As Short = 60
    Public SauvegardeVITALE As structures_publiques_cartevitale.cartevitale
    Public SauvegardeBenec As Short
    Public notcps As Integer

    ''' <summary>
    ''' Couleurs pour l'ALD
    ''' </summary>
    Public Function maj_ald() As Short
        Dim nb_jours As Integer, ald_val As String, ald_date_outil As String, ald_date As String, ald_cpl As String
        Dim ald_etat As Short
        Dim ald As String
        Dim i As Short
        Dim indexCouverture As Integer
        Dim dateDebut As String
        Dim dateFin As String
        Dim dateFinModifie As DateTime


        ' The stored ALD string is used as it stands unless general differences are on, in which
        ' case it is rebuilt from the Vitale coverage in force at date_de_reference_AMO.
        ald = tbPatient.Fields("ald").Value

        If frmfpatient.differencesAdrFrm.useDifferencesGenerales Then
            indexCouverture = interface_entree_vitale.getIndexCouvertureADate(benec, date_de_reference_AMO, 0, date_de_reference_AMO)

            dateFin = ""

            ' A negative index means no coverage was found, so dateFin stays empty and the fixed
            ' 01/01/1900 branch below is taken.
            If indexCouverture >= 0 Then
                dateFin = VITALE.cbenef(benec).percc(indexCouverture).Fields(2)
            End If

            If dateFin = "" Or dateFin = "0" Then
                ald = sep0 + "01/01/1900" + sep0 + sep0 + sep0 + dateFin
            Else
                ' The second date field is the start date and it runs 60 days ahead. For example,
                ' a start of 01/03/2024 gives 30/04/2024.
                dateDebut = Vitale_function.cvdatejjmmaaaa(VITALE.cbenef(benec).percc(indexCouverture).Fields(1))
                'A voir si dans le futur le delta reste à 60
                If IsDate(dateDebut) Then
                    dateFinModifie = CDate(dateDebut)
                    dateFinModifie = dateFinModifie.AddDays(60)
                    ald = sep0 + dateFinModifie.ToString("dd/MM/yyyy") + sep0 + sep0 + sep0 + dateFin
                Else
                    ' A blank start date gives a far-future date, while an unreadable one only
                    ' shows a message and keeps the ALD string read from tbPatient.
                    If Trim(dateDebut).Length = 0 Then
                        ald = sep0 + "31/12/2999" + sep0 + sep0 + sep0 + dateFin
                    Else
                        MessageBox.Show("erreur conv date maj_ald date = " & dateDebut _
                                        & " benec=" & benec _
                                        & " date_de_reference_AMO=" & date_de_reference_AMO _
                                        & " indexCouverture=" & indexCouverture)
                    End If
                End If

            End If

            ' The trailing "0" and the two separators are appended in every case, including the
            ' error case above.
            ald = ald + "0"
            ald = ald + sep0 + sep0
        End If

        ald_etat = 0

        ald_cpl = ald
        i = 0
        ' The same string is read three times, with the index reset to 0 before each read, so the
        ' order of these calls decides which field lands in which variable.
        ald_date_outil = Extr(ald_cpl, i)
        i = 0
        ald_date = Extr(ald_cpl, i)
        i = 0
        ald_val = Extr(ald_cpl, i)

        If IsDate(ald_date) Then
            ald_etat = 1
        Else
            ' nb_jours counts days from today to the date. For example, today 01/03 and a date of
            ' 15/03 give 14, which is within the limit, so the state is -2. Zero or less gives 1,
            ' and more than 60 gives -1.
            If IsDate(ald_date_outil) And IsDate(sDateJour) Then
                nb_jours = DateDiff(DateInterval.Day, CDate(sDateJour), CDate(ald_date_outil))
                If nb_jours <= 0 Then
                    ald_etat = 1
                ElseIf nb_jours > nb_jour_limite Then
                    ald_etat = -1
                Else
                    ald_etat = -2
                End If
            Else
                ' With no usable date, ald_etat serves as the loop counter over up to three
                ' numeric fields. Leaving on the first positive field keeps it between 1 and 3,
                ' which then becomes 1. If all three are zero, the loop finishes with the counter
                ' at 4, which becomes 0.
                For ald_etat = 1 To 3
                    i = 0
                    nb_jours = ExtrNum(ald_cpl, i)
                    If nb_jours > 0 Then
                        Exit For
                    End If
                Next
                If ald_etat > 3 Then
                    ald_etat = 0
                Else
                    ald_etat = 1
                End If
            End If
        End If


        ' An ALD flag of "O" on the current FSE overrides every state computed above.
        If Strfse.facfse.ident.aldfse = "O" Then
            ald_etat = -1
        End If

        Select Case ald_etat
            Case -2
                IdCouleurAld = 16711935
            Case -1
                IdCouleurAld = 16711680
            Case 0
                IdCouleurAld = 0
            Case 1
                IdCouleurAld = 255
            Case Else
                If flg_debug Then Call sp_arret(id_arret, "")
        End Select

        Return ald_etat

    End Function

    ''' <summary>
    ''' The structure name is used when present, otherwise the given name. Either one goes through
    ''' modif_champ_ssv, and NumFacturation plays no part in the result.
    ''' </summary>
    Public Function CalculRaisonSociale(ByRef RaisonSocialeStructure As String, ByRef nom As String, ByRef NumFacturation As String) As String
        If RaisonSocialeStructure = "" Then
            Return modif_champ_ssv(nom)
        Else
            Return modif_champ_ssv(RaisonSocialeStructure)
        End If
    End Function

    ''' <summary>
    ''' Returns True only when consultation n exists, passes ctrl_medecin, is not protected, belongs
    ''' to this practitioner (or one with the same national identifier), and has no settled unpaid
    ''' record. Each check can only turn an earlier True into False, except for the identifier
    ''' match.
    ''' </summary>
    Public Function ctrl_efface_consult(ByRef n As Integer, Optional ByRef f As Object = Nothing) As Boolean
        Dim forcer As Boolean, medecinReconnu As Boolean, autorise As Boolean
        Dim num_impaye As Integer
        Dim libelle As String = ""
        Dim rsMedecin As DAO.Recordset = Nothing
        Dim rsConsult As DAO.Recordset = Nothing

        ' On error the message is shown and the function returns False.
        On Error GoTo gestion_erreur

        If FlgVersionAuxiliaire Then
            libelle = "facture"
        Else
            libelle = "consultation"
        End If

        ' f is optional, and when it is given, True lets the consultation currently open
        ' (num_consult) be deleted.
        If IsNothing(f) Then
            forcer = False
        Else
            forcer = CBool(f)
        End If

        OuvertureTableClone(rsConsult, consult)
        ctrl_efface_consult = SelEnrTb(n, rsConsult, IdErreurSelEnrTbMessageEtEnr0, "")
        If ctrl_efface_consult Then
            ctrl_efface_consult = ctrl_medecin(rsConsult, n, True)
        End If

        ' Record 1 and below, the record named by the table's sep_demo property, and the open
        ' consultation without forcing are never deletable.
        If n <= 1 Or n = rsConsult.Properties("sep_demo").Value Or (n = num_consult And Not forcer) Then
            ctrl_efface_consult = False
        End If

        ' For another practitioner's record, the verdict so far is held in autorise and cleared.
        ' It is restored only if that practitioner's NumIdentification equals this one's national
        ' number followed by its key.
        If Medecin.NumMedecin <> rsConsult.Fields("num_medecin").Value Then
            autorise = ctrl_efface_consult
            ctrl_efface_consult = False
            ' In network test mode or DRE rectification mode, no lookup is made and no message is
            ' shown, so a foreign record simply stays non-deletable.
            If Not FlgTestReseau And Not mode_rectifie_dre Then
                medecinReconnu = False
                rsMedecin = SqlSelect(db_com, "medecin_base", "where num = " & Val("" & rsConsult.Fields("num_medecin").Value), "", "", "", "", 0, False)
                If rsMedecin.RecordCount > 0 AndAlso rsMedecin.Fields("NumIdentification").Value = Medecin.num_identification_national & Medecin.cle_num_identification_national Then
                    medecinReconnu = True
                    ctrl_efface_consult = autorise
                End If
                rsMedecin.Close()
                rsMedecin = Nothing
                If Not medecinReconnu Then
                    MsgBox("Impossible de supprimer cette " & libelle & CrLf & "Elle a été créée par un autre PS", MsgBoxStyle.Exclamation, "Suppression d'une " & libelle)
                End If
            End If
        End If

        If ctrl_efface_consult Then
            num_impaye = CInt(rsConsult.Fields("num_impaye").Value)
            ' An unpaid link of 1 or less means there is no unpaid record to check.
            If num_impaye > 1 Then
                OuvertureTableClone(rsConsult, impaye)
                If SelEnrTb(num_impaye, impaye, IdErreurSelEnrTbMessageEtEnr0, "") Then
                    ' A non-zero num_recette means a receipt is attached to the unpaid record, so
                    ' the consultation is treated as already settled.
                    If impaye.Fields("num_recette").Value <> 0 Then
                        ctrl_efface_consult = False
                        If Not FlgTestReseau Then
                            MsgBox("Impossible de supprimer cette " & libelle & CrLf & "Elle est déja réglée", MsgBoxStyle.Exclamation, "Suppression d'une " & libelle)
                        End If
                    End If
                End If
            End If
        End If

        rsConsult.Close()
        rsConsult = Nothing
        Exit Function

' Both recordsets that may be open are closed here, because the normal exit path is skipped.
gestion_erreur:
        ctrl_efface_consult = False
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "ctrl_efface_consult")
        If rsMedecin IsNot Nothing Then rsMedecin.Close()
        If rsConsult IsNot Nothing Then rsConsult.Close()
    End Function

    ''' <summary>
    ''' Couleurs pour l'AMO
    ''' </summary>
    Public Function maj_amo(ByVal s As String) As Integer

        Dim amo_etat As Short
        Dim nb_jours As Integer
        Dim amo_cpl, amo_date, amo_val As String

        amo_etat = 0

        amo_cpl = s

        Dim i As Short
        i = 0
        ' The first field of s is the AMO end date and the second is its value.
        amo_date = Extr(amo_cpl, i)
        i = 0
        amo_val = Extr(amo_cpl, i)

        If Not IsDate(amo_date) Then
            ' With no date, a string of at most 4 characters and an empty social security number
            ' give 0, and anything else gives 1.
            If (Len(s) <= 4) And tbPatient.Fields("num_ss").Value = "" Then
                amo_etat = 0
            Else
                amo_etat = 1
            End If
        Else
            ' The limit check comes first here, but the outcome matches maj_ald: more than 60 days
            ' gives -1, 0 or fewer gives 1, and 1 to 60 gives -2.
            nb_jours = DateDiff(DateInterval.Day, CDate(sDateJour), CDate(amo_date))
            If nb_jours > nb_jour_limite Then
                amo_etat = -1
            ElseIf nb_jours <= 0 Then
                amo_etat = 1
            Else
                amo_etat = -2
            End If
        End If

        Select Case amo_etat
            Case -2
                color_amo = 16711935
            Case -1
                color_amo = 16711680
            Case 0
                color_amo = 0
            Case 1
                color_amo = 255
            Case Else
                If flg_debug Then Call sp_arret(id_arret, "")
        End Select

        maj_amo = amo_etat

    End Function

    ''' <summary>
    ''' Couleurs pour l'AMC
    ''' </summary>
    Public Function maj_amc(ByVal s As String) As Short

        Dim amc_etat As Short
        Dim nb_jours As Integer
        Dim amc_cpl, amc_date, amc_val As String

        amc_etat = 0

        amc_cpl = s

        Dim i As Short
        i = 0
        amc_date = Extr(amc_cpl, i)
        i = 0
        amc_val = Extr(amc_cpl, i)

        ' With no date, a value gives 1 and no value gives 0. Complementary rights at the
        ' reference date then force 0, which the block below turns into -1.
        If Not IsDate(amc_date) Then
            If amc_val = "" Then
                amc_etat = 0
            Else
                amc_etat = 1
            End If
            If parametresComplementaire.possedeDesDroitsComplementairesADateRefAMCb Then
                amc_etat = 0
            End If
        Else
            nb_jours = DateDiff(DateInterval.Day, CDate(sDateJour), CDate(amc_date))
            If nb_jours > nb_jour_limite Then
                amc_etat = -1
            ElseIf nb_jours <= 0 Then
                amc_etat = 1
            Else
                amc_etat = -2
            End If
        End If


        ' The rules below run in sequence and each later one wins. Without rights at the reference
        ' date the state becomes 1. With rights, the state is -1 unless a valid date gave -2 or 1
        ' and the complementary type is Aucune.
        If amc_etat = 0 And
           (parametresComplementaire.possedeDesDroitsComplementairesADateRefAMCb = True Or
            parametresComplementaire.typeComplementaire <> structures_publiques_cartevitale.typeComplementaireEnum.Aucune Or
            (parametresComplementaire.parametres IsNot Nothing AndAlso Trim(parametresComplementaire.parametres.contrat) <> "")) Then
            amc_etat = -1
        End If

        If Not parametresComplementaire.possedeDesDroitsComplementairesADateRefAMCb Then
            amc_etat = 1
        End If

        If parametresComplementaire.typeComplementaire <> structures_publiques_cartevitale.typeComplementaireEnum.Aucune And parametresComplementaire.possedeDesDroitsComplementairesADateRefAMCb Then
            amc_etat = -1
        End If

        ' parametres is created if missing, so that the contract test below can read contrat.
        If amc_etat = 1 Then
            If IsNothing(parametresComplementaire.parametres) Then
                parametresComplementaire.parametres = New parametresComplementaireStructure()
            End If

            ' A state of 1 becomes -1 when a contract is set and the beneficiary's AMO service
            ' field equals 3. The check is skipped when the beneficiary has no fields.
            If VITALE.benef(benec).FieldsCount > 0 Then
                If parametresComplementaire.parametres.contrat <> "" And
                    Val(VITALE.benef(benec).Fields(VITALE_SERVICE_AMO)) = 3 Then
                    amc_etat = -1
                End If
            End If
        End If

        ' A forced mutual insurer on the FSE overrides every rule above with 1.
        If Strfse.facfse.ident.mutuelleforcee Then
            amc_etat = 1
        End If

        Select Case amc_etat
            Case -2
                color_amc = 16711935
            Case -1
                color_amc = 16711680
            Case 0
                color_amc = 0
            Case 1
                color_amc = 255
            Case Else
                If flg_debug Then Call sp_arret(id_arret, "")
        End Select
        Return amc_etat

    End Function

    ''' <summary>
    ''' Couleurs pour les bloc-notes
    ''' </summary>
    Public Function maj_bloc_note(ByVal s As String) As Short
        ' txt_bloc_note is cleared on every call and refilled only when a date is found.
        txt_bloc_note = ""

        Dim maj_bloc_note_etat As Short
        Dim nb_jours As Integer
        Dim maj_bloc_note_cpl, maj_bloc_note_date As String

        Dim ligne, i, j As Short
        Dim k, suivant, maj_bloc_note_date_mem, date_err_format As Short
        Dim bn_date As String

        maj_bloc_note_etat = 0

        maj_bloc_note_cpl = s
        maj_bloc_note_date_mem = 0

        ' date_err_format starts at 0 and is set to -1 once a scanned field holds any text. It is
        ' never reset, so text without a usable date gives -3.
        date_err_format = Nothing
        maj_bloc_note_date = ""

        ' Eight fields are read in order, but only fields 0 and 4 are scanned for dates. The
        ' earliest date found in either field wins.
        For ligne = 0 To 7
            j = 0
            s = Extr(maj_bloc_note_cpl, j)

            If ligne = 0 Or ligne = 4 Then
                ' Trailing spaces and CrLf pairs are stripped, so that the windows below do not
                ' run into padding.
                While Len(s) <> 0
                    If Right(s, 1) = " " Then
                        s = Mid(s, 1, Len(s) - 1)
                    ElseIf Len(s) > 1 Then
                        If Right(s, 2) = CrLf Then
                            s = Mid(s, 1, Len(s) - 2)
                        Else
                            Exit While
                        End If
                    Else
                        Exit While
                    End If
                End While
                If Len(Reduc(s, 0)) > 0 Then
                    date_err_format = -1
                End If

                j = InStr(1, s, "/", vbTextCompare)
                While CBool(1)
                    k = InStr(j + 1, s, "/", vbTextCompare)
                    If k = 0 Then Exit While
                    ' A second "/" two or three characters after the first marks a date with a
                    ' one- or two-digit month. The window then runs from two characters before the
                    ' first slash to four after the second.
                    If k = j + 2 Or k = j + 3 Then
                        i = j - 2
                        j = k + 4
                        If i < 1 Then i = 1
                        If j > Len(s) Then j = Len(s)
                        bn_date = ""
                        ' Four sub-windows are tried, with or without the first character and with
                        ' or without the last two, to allow a one-digit day or a two-digit year.
                        ' For example, in "RDV 15/06/2025 ok" the slashes are at 7 and 10, giving
                        ' positions 5 to 14, "15/06/2025".
                        If IsDate(Mid(s, i, j - i + 1)) Then
                            bn_date = Mid(s, i, j - i + 1)
                        ElseIf IsDate(Mid(s, i + 1, j - i)) Then
                            bn_date = Mid(s, i + 1, j - i)
                        ElseIf IsDate(Mid(s, i, j - i - 1)) Then
                            bn_date = Mid(s, i, j - i - 1)
                        ElseIf IsDate(Mid(s, i + 1, j - i - 2)) Then
                            bn_date = Mid(s, i + 1, j - i - 2)
                        End If
                        If bn_date <> "" Then
                            If maj_bloc_note_date = "" Then
                                maj_bloc_note_date = bn_date
                            Else
                                If CDate(bn_date) < CDate(maj_bloc_note_date) Then maj_bloc_note_date = bn_date
                            End If
                        End If
                    End If
                    j = k
                End While
                ' A second pass splits the text on spaces and CrLf. It tests each word of two or
                ' more characters with IsDate, which catches dates the slash pass did not frame.
                k = 1
                While k + 1 <= Len(s)
                    j = InStr(k, s, " ", vbTextCompare)
                    maj_bloc_note_date_mem = InStr(k, s, CrLf, vbTextCompare)
                    ' maj_bloc_note_date_mem holds the CrLf position here. suivant skips one
                    ' character after a space and two after a CrLf, and the end of the text acts
                    ' as a final separator.
                    If j = 0 And maj_bloc_note_date_mem = 0 Then
                        i = Len(s) + 1
                        suivant = i + 1
                    ElseIf j = 0 Then
                        i = maj_bloc_note_date_mem
                        suivant = i + 2
                    ElseIf maj_bloc_note_date_mem = 0 Then
                        i = j
                        suivant = i + 1
                    ElseIf j < maj_bloc_note_date_mem Then
                        i = j
                        suivant = i + 1
                    Else
                        i = maj_bloc_note_date_mem
                        suivant = i + 2
                    End If
                    If i > k + 1 Then
                        If IsDate(Mid(s, k, i - k)) Then
                            If maj_bloc_note_date = "" Then
                                maj_bloc_note_date = Mid(s, k, i - k)
                            Else
                                If CDate(Mid(s, k, i - k)) < CDate(maj_bloc_note_date) Then maj_bloc_note_date = Mid(s, k, i - k)
                            End If
                        End If
                    End If
                    k = suivant
                End While
            End If
        Next

        If maj_bloc_note_date <> "" Then
            nb_jours = DateDiff(DateInterval.Day, CDate(sDateJour), CDate(maj_bloc_note_date))
            ' At this point s holds the field read on the last pass of the loop (index 7), and
            ' that field is what is appended.
            txt_bloc_note = txt_bloc_note & s & CrLf

            ' The state is still 0 when this is reached, so the limit gives -1, a past or current
            ' date gives 1, and 1 to 60 days ahead gives -2.
            If nb_jours > nb_jour_limite Then
                If maj_bloc_note_etat <> 1 And maj_bloc_note_etat <> -2 Then maj_bloc_note_etat = -1
            ElseIf nb_jours <= 0 Then
                maj_bloc_note_etat = 1
            Else
                If maj_bloc_note_etat <> 1 Then maj_bloc_note_etat = -2
            End If
        ElseIf date_err_format Then
            maj_bloc_note_etat = -3
        Else
            maj_bloc_note_etat = 0
        End If

        Select Case maj_bloc_note_etat
            Case -3
                color_bloc_note = 8388736
            Case -2
                color_bloc_note = 16711935
            Case -1
                color_bloc_note = 16711680
            Case 0
                color_bloc_note = 0
            Case 1
                color_bloc_note = 255
            Case Else
                If flg_debug Then Call sp_arret(id_arret, "")
        End Select

        maj_bloc_note = maj_bloc_note_etat

    End Function

    Public Sub maj_FrmMdi_caption()
        ' Any failing step is skipped and the caption is still built from whatever succeeded.
        On Error Resume Next
        Dim vitale_value As Object
        Dim nReKg As String
        Dim tabPhxHt(4) As String
        Dim dateDebut As Decimal

        ' Patient numbers of 1 or below get only the fixed software caption.
        If patient.NumPatient > 1 Then
            nReKg = ""
            nReKg = nReKg + tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value
            nReKg = nReKg + "   Age: " & age_calcul(Reduc(tbPatient.Fields("date_nais").Value, 0), 0, 3, Nothing)
            nReKg = nReKg + "   ( Né le " + tbPatient.Fields("date_nais").Value + " )"

            nReKg = nReKg & "   Sexe: " & LibelleSexe(CShort(tbPatient.Fields("sexe").Value))

            ' Without the variables database, the sub leaves before setting the caption, so the
            ' previous title stays shown.
            If db_var Is Nothing Then Exit Sub
            vitale_value = valeur_variable(calcul_num_var_ext(9, 5), False)
            ' The weight variable is added only when it holds a value. Its first field is
            ' extracted for both the weight and the date shown.
            If TestPasNull(vitale_value) Then
                tabPhxHt(0) = vitale_value
                nReKg = nReKg & "   ( " & Extr(tabPhxHt(0), 0) & " kg  le"
                nReKg = nReKg & " " & Extr(tabPhxHt(0), 0) & " )"
            End If

            nReKg = nReKg & " - N°: " & tbPatient.Fields("num").Value
            ' The scheme and care pathway appear only in an FSE mode (mode_fse_patient above 0).
            If mode_fse_patient > structures_publiques_fse.eMode_fse.mode_aucune_FSE Then
                nReKg = nReKg + " - Régime n°" + VITALE.assure.Fields(VITALE_CODE_REGIME)
            End If
            nReKg = nReKg & " "
            If mode_fse_patient > structures_publiques_fse.eMode_fse.mode_aucune_FSE Then
                nReKg = nReKg & " - " & maj_labParcours()
            End If
            nReKg = nReKg & " "
            ' The current counter minus the counter stored when the file was opened is turned into
            ' milliseconds, then integer-divided into whole minutes. For example, 150000 ms shows
            ' as 2 min.
            QueryPerformanceCounter(dateDebut)
            nReKg = nReKg + "   ( Ouverture du dossier depuis " & CalculTempsEnMs(dateDebut - patient.TempsOuvertureDossier) \ 60000 & " min. )  "

            frm_mdi_courante.Text = nReKg
        Else
            frm_mdi_courante.Text = "Logiciel Teltarex"
        End If

    End Sub

End Module
