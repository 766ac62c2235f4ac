' Validation, display and setup helpers for the billing screens, all working on shared module
' state rather than on their own objects. Some push per-prestation overrides into
' Strfse.facfse.prest, validate identifier check keys and colour text boxes to match, and turn
' codes into labelled text through DAO lookup tables, with TexteCps assembling those lookups into
' one report. Others fill combo boxes from the STS_Resultats blocks, where ChargerChoixFormules
' must run before chargerChoixFormulesPresta can select anything. The rest reset patient
' preferences and rebuild the VITALE structure from the tmp_ patient values. Option Compare Text
' makes every string comparison below case-insensitive.
Option Compare Text

Imports System.Collections.Generic
Imports System.Linq
Imports ZenveLio
Imports DMPLibrary.TDMP
Imports Teleservices
Imports TLSi_AssertionLibrary2.cps
Imports CTRLTeltarex.Ctrl
Imports Teltarex.FrmManager
Imports Microsoft.VisualBasic.Compatibility.VB6


Partial Module ssv_ecrans

    ''' <summary>
    ''' Prestations are 1-based. Each of the five optional overrides in Forcage(i) either replaces
    ''' its field and raises the matching donneeforcee flag (indices 0 to 4), or clears that flag
    ''' and leaves the field as it was.
    ''' </summary>
    Public Sub appliquerForcages()
        Dim nbPresta As Short, iLCPp As Short
        nbPresta = getNbPrestationsLigne(0)
        For iLCPp = 1 To nbPresta
            With Forcage(iLCPp)
                If Not .force_Code_Exo_TM Is Nothing Then
                    Strfse.facfse.prest(iLCPp).codjustifCCAM = .force_Code_Exo_TM
                    Strfse.facfse.prest(iLCPp).donneeforcee(0) = True
                Else
                    Strfse.facfse.prest(iLCPp).donneeforcee(0) = False
                End If
                If Not .force_montant Is Nothing Then
                    ' Overrides are held as strings in hundredths, so Val("2500") / 100 stores 25.
                    ' A value that does not start with digits gives 0, not an error.
                    Strfse.facfse.prest(iLCPp).montantpaye = Val(.force_montant) / 100
                    Strfse.facfse.prest(iLCPp).donneeforcee(1) = True
                Else
                    Strfse.facfse.prest(iLCPp).donneeforcee(1) = False
                End If
                If Not .force_BR(3) Is Nothing Then
                    Strfse.facfse.prest(iLCPp).baseremb = Val(.force_BR(3)) / 100
                    Strfse.facfse.prest(iLCPp).donneeforcee(2) = True
                Else
                    Strfse.facfse.prest(iLCPp).donneeforcee(2) = False
                End If
                If Not .force_PU Is Nothing Then
                    Strfse.facfse.prest(iLCPp).prixunitaire = Val(.force_PU) / 100
                    Strfse.facfse.prest(iLCPp).donneeforcee(3) = True
                Else
                    Strfse.facfse.prest(iLCPp).donneeforcee(3) = False
                End If
                If Not .force_remboursement_amo Is Nothing Then
                    Strfse.facfse.prest(iLCPp).rembamo = Val(.force_remboursement_amo) / 100
                    Strfse.facfse.prest(iLCPp).donneeforcee(4) = True
                Else
                    Strfse.facfse.prest(iLCPp).donneeforcee(4) = False
                End If
            End With
        Next iLCPp
    End Sub

    Public Function ControleNumIdPS(ByVal TNumIdPS As String) As Boolean
        Dim num_id_ps As String
        Dim cle_num_id_ps As Char
        ' Demo mode accepts any identifier, so no key check happens.
        If BasSysteme.flg_demo Then Return True

        ' An all-zero numeric value such as "000000000" is rejected before the key check, even
        ' though it has a valid length.
        If IsNumeric(TNumIdPS) Then
            If Convert.ToInt64(TNumIdPS) = 0 Then
                Return False
            End If
        End If
        ' Three lengths are accepted. A 9-character value checks 8 digits plus a key, and an
        ' 11-character value checks 10 digits plus a key. For 12 characters the key is still the
        ' 11th character and the 12th is not examined. Any other length is rejected.
        If Len(TNumIdPS) = 9 Then
            num_id_ps = Left$(TNumIdPS, 8)
            cle_num_id_ps = Mid$(TNumIdPS, 9, 1)
            ' Char and String are compared as text, so the key matches whatever CalculClexDigits
            ' returns, ignoring case.
            If CalculClexDigits(num_id_ps) <> cle_num_id_ps Then
                Return False
            End If
        ElseIf Len(TNumIdPS) = 11 Then
            num_id_ps = Left$(TNumIdPS, 10)
            cle_num_id_ps = Mid$(TNumIdPS, 11, 1)
            If CalculClexDigits(num_id_ps) <> cle_num_id_ps Then
                Return False
            End If
        ElseIf Len(TNumIdPS) = 12 Then
            num_id_ps = Left$(TNumIdPS, 10)
            cle_num_id_ps = Mid$(TNumIdPS, 11, 1)
            If CalculClexDigits(num_id_ps) <> cle_num_id_ps Then
                Return False
            End If
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Gives visual feedback only: OLE colour 0 is black for a valid number and 255 is red for an
    ''' invalid one. The text itself is never changed.
    ''' </summary>
    Public Sub CtrlNumIdPS(ByRef TNumIdPS As TextBox)
        If ControleNumIdPS(TNumIdPS.Text) Then
            TNumIdPS.ForeColor = ColorTranslator.FromOle(0)
        Else
            TNumIdPS.ForeColor = ColorTranslator.FromOle(255)
        End If
    End Sub

    Public Sub CtrlNumSiren(ByRef TNumSiren As TextBox)
        Dim num_id_ps As String
        Dim cle_num_id_ps As Char
        ' The colour is reset to black first, so a box that was red turns black again once it
        ' becomes valid, and it stays black in demo mode.
        TNumSiren.ForeColor = ColorTranslator.FromOle(0)
        If BasSysteme.flg_demo Then
            Exit Sub
        End If
        ' Only 9-character values are valid here. The first 8 characters go through the same key
        ' calculation as ControleNumIdPS.
        If Len(TNumSiren.Text) = 9 Then
            num_id_ps = Left$(TNumSiren.Text, 8)
            cle_num_id_ps = Mid$(TNumSiren.Text, 9, 1)
            If CalculClexDigits(num_id_ps) <> cle_num_id_ps Then
                TNumSiren.ForeColor = ColorTranslator.FromOle(255)
            End If
        Else
            TNumSiren.ForeColor = ColorTranslator.FromOle(255)
        End If
    End Sub


    Public Sub maj_nom_mode()
        ' In second-dossier mode the banner shows a fixed label in place of the billing mode.
        If flg_double Then
            FrmMdi.TNomMode.Text = "2°dossier"
        Else
            FrmMdi.TNomMode.Text = "Mode " & IntituleMode(mode_fse_patient)
        End If
    End Sub


    ''' <summary>
    ''' Only the secure, degraded and desynchronised modes take the feminine "e". bLongTexte matters
    ''' only for the desynchronised mode, so with both flags set that mode reads "Désynchronisée".
    ''' Any value outside the listed cases returns "???".
    ''' </summary>
    Public Function IntituleMode(mode_fse_patient As eMode_fse, Optional ByRef bFeminin As Boolean = False, Optional ByRef bLongTexte As Boolean = False) As String
        Dim intitule As String

        Select Case mode_fse_patient
            Case eMode_fse.avantdebut
                intitule = "en attente"
            Case eMode_fse.papier
                intitule = "Papier"
            Case eMode_fse.securise
                intitule = "Sécurisé"
                If bFeminin Then intitule = intitule & "e"
            Case eMode_fse.degrade
                intitule = "Dégradé"
                If bFeminin Then intitule = intitule & "e"
            Case eMode_fse.sans_vitale
                intitule = "Sans Vitale"
            Case eMode_fse.Desynchronise
                intitule = "Désynchro."
                If bLongTexte Then intitule = "Désynchronisé"
                If bFeminin Then intitule = intitule & "e"
            Case eMode_fse.destruction
                intitule = "Visite"
            Case Else
                intitule = "???"
        End Select
        IntituleMode = intitule
    End Function

    ''' <summary>
    ''' Echoes the raw code after the label, so "O" gives "Oui      (O)". Any unrecognised code
    ''' gives "????" followed by the code, and an empty string falls into that branch too.
    ''' </summary>
    Public Function code_oui_non(ByRef s As String) As String
        Dim texte As String
        Select Case s
            Case "0", "N", "n"
                texte = "Non"
            Case "1", "O", "o"
                texte = "Oui"
            Case Else
                texte = "????"
        End Select
        texte = texte & "      (" & s & ")"
        Return texte
    End Function
    ''' <summary>
    ''' Looks up the name by the compound index on convention and zone. The table is opened and
    ''' closed here, so callers need not manage it.
    ''' </summary>
    Public Function code_zone_tarif(ByRef s1 As String, ByRef s2 As String) As String
        Dim code_convention As Integer
        Dim zone_tarif As Integer
        Dim rs As DAO.Recordset = Nothing

        OuvertureTable(db_com, rs, "ssv_zone_tarif_base")

        ' The -1 defaults stay in place only if Val raises an error, which On Error Resume Next
        ' suppresses.
        code_convention = -1

        On Error Resume Next
        code_convention = Val(s1)
        On Error GoTo 0 ' rétablit la gestion d'erreur standard
        zone_tarif = -1
        On Error Resume Next
        zone_tarif = Val(s2)
        On Error GoTo 0 ' rétablit la gestion d'erreur standard

        IndexEnr(rs, "code_convention-code_zone")

        SeekEnr(rs, "=", code_convention, zone_tarif)
        ' When no record matches, the first record of the table is used, so a name is still
        ' returned and the raw codes in brackets show what was asked for.
        If NoMatch(rs) Then
            rs.MoveFirst()
        End If
        Dim nom As String = rs.Fields("nom").Value + "    (" + s1 + ")" + "    (" + s2 + ")"
        rs.Close()
        Return nom
    End Function


    ''' <summary>
    ''' Unlike code_civilite, the caller opens and closes tb, so one recordset can serve several
    ''' lookups. The bracket shows the converted number, so "07" appears as "(7)".
    ''' </summary>
    Public Function code_table(ByRef s As String, ByRef tb As DAO.Recordset) As String
        Dim code As Integer
        code = -1
        On Error Resume Next
        code = Val(s)
        On Error GoTo 0 ' rétablit la gestion d'erreur standard
        SelEnrTb(code, tb, IdErreurSelEnrTbEnr0)
        Return tb.Fields("nom").Value + " (" + CStr(code) + ")"
    End Function


    ''' <summary>
    ''' Opens and closes its own civility table, and shows the caller's raw string in brackets
    ''' instead of the converted code.
    ''' </summary>
    Public Function code_civilite(ByRef s As String) As String
        Dim code_table As DAO.Recordset = Nothing
        Dim code As Integer
        On Error Resume Next
        code = Val(s)
        On Error GoTo 0 ' rétablit la gestion d'erreur standard
        OuvertureTable(db_com, code_table, "ssv_civilite_base")

        SelEnrTb(code, code_table, IdErreurSelEnrTbEnr0)
        Dim nom As String = code_table.Fields("nom").Value + "    (" + s + ")"
        code_table.Close()
        Return nom
    End Function


    ''' <summary>
    ''' Builds a multi-line text report for one doctor record. The heading line says whether the
    ''' data came from the card (flg_cps) or from the stored doctor record.
    ''' </summary>
    Public Function TexteCps(ByRef Medecin As TypeMedecin) As String
        Dim Tindex As Short
        Dim texte As String
        Dim rs As DAO.Recordset = Nothing

        If Medecin.flg_cps Then
            texte = "   Informations lues sur la carte CPS" & CrLf & CrLf
        Else
            texte = "   Informations mémorisées dans la fiche médecin " & CrLf & CrLf
        End If

        texte = texte & " Type carte.............. " & CpsUtil.translateCardType(zerorsivide(Medecin.type_carte)) & CrLf
        ' rs is reused for each lookup table in turn. Each table is closed before the next one is
        ' opened into the same variable, and whichever table is open last is closed after the
        ' loop.
        OuvertureTable(db_com, rs, "ssv_identification_base")
        texte = texte & " Type Identification..... " & code_table(Medecin.type_identification_national, rs) & CrLf
        texte = texte & " Identification nationale " & Medecin.num_identification_national & "/" & Medecin.cle_num_identification_national & CrLf
        texte = texte & " Code civilite........... " & code_civilite(Medecin.code_civilite) & CrLf
        texte = texte & " Nom..................... " & Medecin.nom_titulaire & CrLf
        texte = texte & " Prénom.................. " & Medecin.prenom_titulaire & CrLf
        texte = texte & CrLf

        If Not Medecin.Situations Is Nothing Then
            With Medecin
                ' Situations are read from index 1, so any entry at index 0 is not shown.
                For Tindex = 1 To UBound(.Situations)
                    With .Situations(Tindex)
                        texte = texte & " Situation n°............ " & .num_situation_ps & CrLf
                        texte = texte & " Mode d'exercice......... " & .mode_exercice & CrLf
                        texte = texte & " Statut d'exercice....... " & .statut_exercice & CrLf
                        texte = texte & " Secteur activité........ " & .secteur_activite & CrLf
                        texte = texte & " Type Ident. structure... " & .type_identification_structure & CrLf
                        texte = texte & " N° Ident. structure..... " & .num_identification_structure & "/" & .cle_num_identification_structure & CrLf
                        texte = texte & " Raison sociale.......... " & .raison_sociale_structure & CrLf
                        texte = texte & " Num Ident. factur....... " & .num_identification_ps & "/" & .cle_num_identification_ps & CrLf
                        texte = texte & " Num Ident. factur. rempl " & .num_identification_ps_remplacant & "/" & .cle_num_identification_remplacant & CrLf
                        rs.Close()
                        OuvertureTable(db_com, rs, "ssv_convention_base")
                        texte = texte & " Code convention......... " & code_table(.code_convention, rs) & CrLf
                        rs.Close()
                        OuvertureTable(db_com, rs, "ssv_specialite_base")
                        texte = texte & " Code specialite......... " & code_table(.code_specialite, rs) & CrLf
                        ' code_zone_tarif opens its own table, so it does not disturb the
                        ' specialty table held in rs.
                        texte = texte & " Code zone tarif......... " & code_zone_tarif(.code_convention, .code_zone_tarif) & CrLf
                        rs.Close()
                        OuvertureTable(db_com, rs, "ssv_zone_ik_base")
                        texte = texte & " Code zone ik............ " & code_table(.code_zone_ik, rs) & CrLf
                        rs.Close()
                        OuvertureTable(db_com, rs, "ssv_agrement_base")

                        texte = texte & " Code agrement 1......... " & code_table(.code_agrement_1, rs) & CrLf
                        texte = texte & " Code agrement 2......... " & code_table(.code_agrement_2, rs) & CrLf
                        texte = texte & " Code agrement 3......... " & code_table(.code_agrement_3, rs) & CrLf

                        texte = texte & " Habilit. à signer fse... " & code_oui_non(.habilitation_signer_fse) & CrLf
                        texte = texte & " Habilit. à signer lot... " & code_oui_non(.habilitation_signer_lot) & CrLf
                        texte = texte & CrLf
                    End With
                Next
            End With
        Else
            texte = texte & "Pas de situation détectée"
        End If
        rs.Close()
        TexteCps = texte
    End Function


    ''' <summary>
    ''' Reports the error through MssgErreur and always returns False, so a caller can return its
    ''' result directly as a failure value. If NumErreur is omitted, it shows as 0.
    ''' </summary>
    Public Function Traite_Err_SRT(ByRef NomFunction As String, Optional ByRef NumErreur As Integer = Nothing, Optional ByRef err_description As String = "") As Boolean
        Call MssgErreur("SRT ERROR = " & NumErreur & " : " & err_description & " dans " & NomFunction)
        Return False
    End Function


    '''''''''''''''''''''''''''
    '  Name           - Affiche_Modificateurs
    '
    '  Indications    - Rempli la liste déroulante des modificateurs en tenant compte des choix et des dates
    '''''''''''''''''''''''''''
    Public Sub Affiche_Modificateurs(ByRef f1 As Object, Optional ByRef i_type As Short = Nothing,
                                     Optional ByRef s_code_acte As String = "", Optional ByRef s_activite As String = "")
        ' f1 is late-bound. It must expose a 1-based CModif collection of combo boxes, and each
        ' combo receives the same list.
        Dim TIndex As Short
        Dim END_START As Short

        Try
            ' b_flag is raised while the combos are refilled. It is lowered only when the fill
            ' finishes without an exception, because any exception is swallowed silently.
            b_flag = True
            Dim Ty As Boolean = IsNothing(i_type)
            If Ty Then
                i_type = 0
            End If
            END_START = f1.CModif.Count
            For TIndex = 1 To END_START
                With f1.CModif(TIndex)
                    .items.Clear()
                End With
            Next TIndex

            If i_type = 0 Then
                Dim listeModif As List(Of choixDetail)
                ' i_type 0 fills the combos from getListeChoix with the current date in yyyymmdd
                ' form. Any other i_type uses getModificateursCompatibles, which receives only the
                ' first character of the activity and produces entries shaped as "code-libelle".
                listeModif = getListeChoix(False, 4, sDateJour, Support.Format(sDateJour, "yyyymmdd"), s_code_acte, s_activite, s_code_acte, s_activite, "", "", "", "")
                For TIndex = 0 To listeModif.Count - 1
                    END_START = f1.CModif.Count
                    For x As Short = 1 To END_START
                        With f1.CModif(x)
                            .Items.add(listeModif(TIndex).libelle)
                        End With
                    Next
                Next
            Else
                Dim listeModif2 As List(Of tModificateurs)
                listeModif2 = getModificateursCompatibles(CDate(sDateJour), s_code_acte, Left(s_activite, 1))
                For TIndex = 0 To listeModif2.Count - 1
                    END_START = f1.CModif.Count
                    For x As Short = 1 To END_START
                        With f1.CModif(x)
                            .Items.add(listeModif2(TIndex).code_modificateur & "-" & listeModif2(TIndex).libelle_modificateur)
                        End With
                    Next
                Next
            End If
            b_flag = False
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scans the result blocks in order and returns the first match. A type 3710 block matches when
    ''' its first field equals a positive noPresta. A type 3720 block is used only when noPresta is
    ''' 0. An empty string means no formula was found.
    ''' </summary>
    Public Function getFormule(noPresta As Integer) As String
        Dim i As Integer
        For i = 1 To STS_NbResultats
            With STS_Resultats(i)
                Select Case .Type
                    Case 3710
                        ' And does not short-circuit, so Val(.Fields(0)) is still evaluated when
                        ' noPresta is 0 or negative. The result is the same either way.
                        If noPresta > 0 And Val(.Fields(0)) = noPresta Then
                            Return .Fields(1)
                        End If
                    Case 3720
                        If noPresta = 0 Then
                            Return .Fields(1)
                        End If
                End Select
            End With
        Next


        Return ""
    End Function
    Public Sub ChargerChoixFormules(ByRef combo As ComboBox)
        Dim i As Integer

        combo.Items.Clear()
        ' The current result set is kept in STS_Resultats_Formules alongside the combo entries
        ' built from it.
        STS_Resultats_Formules = STS_Resultats
        For i = 1 To STS_NbResultats
            Select Case STS_Resultats(i).Type
                Case 3760
                    Dim añout As Integer
                    añout = combo.Items.Add(STS_Resultats(i).Fields(1) & " - " & STS_Resultats(i).Fields(2))
                    ' The block index is stored as item data, so a selected entry can be traced
                    ' back to its STS_Resultats block even though the text shows only fields 1 and
                    ' 2.
                    SetItemData(combo, añout, i)
            End Select
        Next

    End Sub
    ''' <summary>
    ''' Relies on the combo already being filled by ChargerChoixFormules. It selects the first entry
    ''' whose first three characters equal the formula code. With no formula, or no matching entry,
    ''' the current selection is left unchanged.
    ''' </summary>
    Public Sub chargerChoixFormulesPresta(ByRef combo As ComboBox, nopresta As Integer)
        Dim s As String
        Dim i As Integer
        s = getFormule(nopresta)
        If s <> "" Then
            For i = 0 To combo.Items.Count - 1
                If Left(GetItemString(combo, i), 3) = s Then
                    combo.SelectedIndex = i
                    Exit For
                End If
            Next
        Else
            s = s
        End If
    End Sub

    Public Sub initialisationCommuneNouveauPatient()

        ' Default billing preferences for a new patient. nature_piece "4" and
        ' code_piece_justificative 4 are set together, so the preferences and the invoice identity
        ' start out consistent.
        preferencesPatient = New preferencesFacturation
        preferencesPatient.pieceAMC = 1
        preferencesPatient.code_situation = "0100"
        preferencesPatient.code_ald = "0"
        preferencesPatient.nature_piece = "4"
        Strfse.facfse.ident.code_piece_justificative = 4


        parametresComplementaire = New structures_publiques_cartevitale.infosComplementaireStr
        parametresComplementaire.parametres = New structures_publiques_cartevitale.parametresComplementaireStructure

        ' The base and card parameter sets are both derived from the same freshly created
        ' complementary parameters through dupliquerParametres.
        parametresComplementaireBase = Interface_entree_complementaire.dupliquerParametres(parametresComplementaire)
        parametresComplementaireCarte = Interface_entree_complementaire.dupliquerParametres(parametresComplementaire)
    End Sub

    ''' <summary>
    ''' Rebuilds the VITALE structure from the tmp_ patient values, which must be set before this
    ''' call. After the reset, only the insured block and the beneficiary at index benec are
    ''' recreated.
    ''' </summary>
    Public Sub remplirStructuresVitaleDeBase()
        '  RAZ structure VITALE
        structures_publiques_cartevitale.VITALE.Initialize()

        '  Definit quelques valeurs de remplissage de la structure VITALE
        ' ASSURE
        structures_publiques_cartevitale.VITALE.assure = New Structures_publiques_services.SSVBloc
        ' ReDim with an upper bound of 14 gives 15 slots (0 to 14), while FieldsCount is set to
        ' 14. The beneficiary block follows the same pattern with 18.
        ReDim structures_publiques_cartevitale.VITALE.assure.Fields(14)
        structures_publiques_cartevitale.VITALE.assure.FieldsCount = 14
        structures_publiques_cartevitale.VITALE.assure.Type = 101
        ' BENEFICIAIRE
        structures_publiques_cartevitale.VITALE.benef(structures_publiques_cartevitale.benec) = New Structures_publiques_services.SSVBloc
        ReDim structures_publiques_cartevitale.VITALE.benef(structures_publiques_cartevitale.benec).Fields(18)
        structures_publiques_cartevitale.VITALE.benef(structures_publiques_cartevitale.benec).FieldsCount = 18
        structures_publiques_cartevitale.VITALE.benef(structures_publiques_cartevitale.benec).Type = 104
        ' A 15-character social security number is split into 13 characters for the number and 2
        ' for the key. Any other length leaves both fields empty instead of storing a partial
        ' number.
        If tmp_numSSPatient.Length = 15 Then
            structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_NUMERO_IMMAT) = Left(tmp_numSSPatient, tmp_numSSPatient.Length - 2)
            structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CLE_MATRICULE) = Right(tmp_numSSPatient, 2)
        Else
            structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_NUMERO_IMMAT) = ""
            structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CLE_MATRICULE) = ""
        End If

        structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CODE_REGIME) = tmp_regimePatient
        structures_publiques_cartevitale.VITALE.benef(structures_publiques_cartevitale.benec).Fields(structures_publiques_cartevitale.VITALE_NOM_PATRO) = tmp_nomPatient
        structures_publiques_cartevitale.VITALE.benef(structures_publiques_cartevitale.benec).Fields(structures_publiques_cartevitale.VITALE_DATE_NAISSANCE) = tmp_dateNaissancePatient
        structures_publiques_cartevitale.VITALE.benef(structures_publiques_cartevitale.benec).Fields(structures_publiques_cartevitale.VITALE_RANG_GEMELLAIRE) = tmp_rangPatient
    End Sub



End Module
