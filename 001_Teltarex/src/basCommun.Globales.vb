Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices.BaseUtil

''' <summary>
''' Globales communes : bases et tables ouvertes par InitBases / InitTableCommun, tampon
''' d'échange entre fenêtres, libellés, drapeaux d'état et petits calculs partagés.
''' </summary>
Partial Module BasCommun

    ' Cellules du dernier fichier CSV lu par clsCSVFile (colonne, ligne), à partir de 1.
    Public iFieldData(,) As String

    Public db_pat As DAO.Database
    Public db_consult As DAO.Database
    Public db_docu As DAO.Database
    Public db_med As DAO.Database
    Public db_med_abs As DAO.Database
    Public db_agenda As DAO.Database

    Public tbPatient As DAO.Recordset
    Public consult As DAO.Recordset
    Public tbcconsult As DAO.Recordset
    Public paiement As DAO.Recordset
    Public rFse As DAO.Recordset
    Public rDre As DAO.Recordset
    Public Variable As DAO.Recordset
    Public Dossier As DAO.Recordset
    Public Mutuelle As DAO.Recordset
    Public repertoire As DAO.Recordset
    Public TbGlossaireTitre As DAO.Recordset
    Public TbGlossaire As DAO.Recordset
    Public Aide As DAO.Recordset
    Public PrestationNgap As DAO.Recordset
    Public PrestationCcam As DAO.Recordset
    Public Entente As DAO.Recordset
    Public Nomen As DAO.Recordset

    ' Valeurs passées d'une fenêtre à l'autre (dialogues, retours de choix).
    Public tampon(20) As Object

    Public classe_doc(30) As String
    Public rec_mod(6) As String

    ' Classes des documents (docu_data.classe) et des variables (calcul_num_var_ext).
    Public Const Med As Short = 12
    Public Const para As Short = 14
    Public Enum extension
        Parametres = 2
        Imagerie = 3
        Biologie = 4
        Medicaments = 5
    End Enum

    ' Types de produit rendus par la base médicaments.
    Public Const DotnetTYPEMEDICAMENT As Short = 0
    Public Const DotnetTYPESERINGUE As Short = 1
    Public Const DotnetTYPEGENERALEANESTHESIE As Short = 2
    Public Const DotnetTYPEGENERALEANALGESIE As Short = 3

    ' Position au-delà de tout texte (curseur placé en fin de texte).
    Public Const RTF_MAXCHARS As Integer = Integer.MaxValue

    Public CodeVersion As Integer
    Public NbMedecinMax As Integer
    Public num_derniere_consult As Integer
    Public NumPatientPrecedent As Integer
    Public NumPatientSaisie As Integer
    Public session As Integer
    Public Button As Short

    Public date_prescription As String
    Public date_prescription_fse As String
    Public DateBaseSemp As String
    Public VersionBaseSemp As String
    Public txt_bloc_note As String

    Public IdCouleurAld As Integer
    Public color_amo As Integer
    Public color_amc As Integer
    Public color_bloc_note As Integer

    Public bBloc As Boolean
    Public flg_selitem_click As Boolean
    Public flg_retour_edit As Boolean
    Public FlgSesamVisite As Boolean
    Public base_med_obselete As Boolean
    Public FlgCompresseTexteDeDocuData As Boolean
    Public flg_structuration As Boolean
    Public FlgAccesDirectFrm As Boolean
    Public FlgAgendaActif As Boolean
    Public FlgLectureCarteCps As Boolean
    Public FlgPensebeteActif As Boolean
    Public FlgGlossaireActif As Boolean
    Public flginstal As Boolean
    Public FlgVisuApi As Boolean
    Public flg_double As Boolean
    Public flg_change_sauvegarde As Boolean
    Public flg_not_init_var_debut As Boolean
    Public flg_non_sauve As Boolean
    Public FlgCreationConsult As Boolean
    Public FlgTestReseau As Boolean
    Public FlgSimuTLAPDT As Boolean
    ' Jour férié (ctrl_jour_ferie du jour).
    Public date_ferie As Boolean
    Public FlgPensebeteMasque As Boolean
    ' Préparation des factures d'une tournée pour le TLA en cours.
    Public Modetournee As Boolean
    ' Protocole en cours de création (frmmaquette, frmseldossier).
    Public flg_creation_maquette As Boolean
    Public ModeCadreRbmt As Boolean
    Public b_flag As Boolean

    ' Glossaire et sous-glossaire choisis en dernier (frmglossaire, frminsertglossaire).
    Public NumGlossaireMem As Short
    Public NumSousGlossaireMem As Short
    ' Kilomètres du patient (indemnités kilométriques plaine, montagne, à pied-ski).
    Public nb_km_patient(2) As Integer
    ' Equivalents proposés par frmoptim : (0, i) médicament, (1, i) drapeaux, (2, i) ordre.
    Public n_equ(2, 0) As Integer
    Public NumFactureCourante As Integer
    Public num_serie_active As Integer
    Public num_agrement_logiciel As String
    Public tb_verrou_medecin As DAO.Recordset

    Public RepertoireTemp As String
    Public RepertoireNouveau As String
    Public RepertoireTalmera As String
    Public RepertoireLoocalSansSlash As String
    Public NomCompletAppExe As String

    ' Nom de la base de comptabilité sans son numéro de médecin (compt0100.mdb -> compt).
    Public ReadOnly Property NomTronqueBaseCompta As String
        Get
            Return RepertoireAltybaseServeur & "compt"
        End Get
    End Property

    Public ReadOnly Property RepertoireWindows As String
        Get
            Return Teleservices.declare32.GetWindowsDir()
        End Get
    End Property

    ' Ligne de commande : numéro de médecin pour un accès direct.
    Public ReadOnly Property Arguments As String
        Get
            Return Trim(Command())
        End Get
    End Property

    Public Function CalculNumMedecinTitulaire(ByVal NumMedecin As Integer) As Integer
        Return (NumMedecin \ 100) * 100
    End Function

    ' Code de la version installée : il dépend de la version, du numéro de série, de l'année de
    ' la date donnée et des options ; il est comparé à version.flg de basecom.
    Public Function CalculCode(ByVal VersionComplete As Integer, ByVal NumSerie As String, ByVal DateCode As Date, ByVal OptionTla As Boolean, ByVal FlgCompta As Boolean) As Integer
        Dim s As String = VersionComplete & "|" & UCase(Trim(NumSerie)) & "|" & Year(DateCode) & "|" & If(OptionTla, "T", "") & If(FlgCompta, "C", "")
        Dim h As Integer = 7
        For Each c As Char In s
            h = (h * 31 + AscW(c)) Mod 999983
        Next
        Return 100000 + h Mod 900000
    End Function

    ' Clé (97 - numéro modulo 97) d'un numéro de sécurité sociale de 13 chiffres ; 2A et 2B
    ' (Corse) comptent pour 19 et 18.
    Public Function calcul_cle_ss(ByVal NumSS As String) As String
        Dim s As String = Replace(Replace(UCase(Replace(NumSS, " ", "")), "2A", "19"), "2B", "18")
        s = Left(s, 13)
        If Len(s) < 13 OrElse Not IsNumeric(s) Then Return ""
        Return Format(97 - CLng(s) Mod 97, "00")
    End Function

    ' Montant saisi (en euros, virgule ou point) en centimes.
    Public Function centimes(ByVal Montant As Object) As Integer
        Dim s As String = Replace(Trim(CStr(RemplaceNull(Montant, ""))), ",", ".")
        Return CInt(Math.Round(Val(s) * 100))
    End Function

    ' Clé de Luhn d'un numéro d'identification (ADELI, RPPS, SIREN).
    Public Function CalculClexDigits(ByVal Numero As String) As String
        Dim somme As Integer = 0
        Dim double_chiffre As Boolean = True
        For i As Integer = Len(Numero) To 1 Step -1
            Dim d As Integer = Val(Mid(Numero, i, 1))
            If double_chiffre Then d *= 2 : If d > 9 Then d -= 9
            somme += d
            double_chiffre = Not double_chiffre
        Next
        Return CStr((10 - somme Mod 10) Mod 10)
    End Function

    ' Place tb_consult sur la consultation de la facture courante de tb_impaye.
    Public Function set_consult(ByRef tb_impaye As DAO.Recordset, ByRef tb_consult As DAO.Recordset) As Boolean
        If tb_impaye.EOF Or tb_impaye.BOF Then Return False
        If tb_consult.Type = DAO.RecordsetTypeEnum.dbOpenTable Then
            IndexEnr(tb_consult, "num_impaye")
            SeekEnr(tb_consult, "=", tb_impaye.Fields("num").Value, Nothing, Nothing, Nothing, Nothing)
        Else
            tb_consult.FindFirst("num_impaye = " & CStr(tb_impaye.Fields("num").Value))
        End If
        Return Not tb_consult.NoMatch
    End Function

    ' Vrai quand l'enregistrement courant appartient au médecin en cours ; FlgMessage prévient
    ' l'utilisateur du refus.
    Public Function ctrl_medecin(ByRef tb As DAO.Recordset, ByVal Num As Integer, Optional ByVal FlgMessage As Object = Nothing) As Boolean
        If tb.EOF Or tb.BOF Then Return False
        If RemplaceNull(tb.Fields("num_medecin").Value, 0) = Medecin.NumMedecin Then Return True
        If FlgMessage IsNot Nothing AndAlso CBool(FlgMessage) Then
            MsgBox("Cet enregistrement (n° " & Num & ") a été créé par un autre praticien", MsgBoxStyle.Exclamation, "Modification impossible")
        End If
        Return False
    End Function

    Public Function RazMedecin() As TypeMedecin
        Return New TypeMedecin()
    End Function

    Public Function RazPatient() As TypePatient
        Return New TypePatient()
    End Function

    ' Efface les données médicales attachées au numéro de patient (dossier réutilisé ou effacé) ;
    ' la facturation est gardée.
    Public Sub RazNumPatient(ByVal NumPatient As Integer)
        SqlDelete(db_consult, "consult_data", "num_patient = " & NumPatient)
        SqlDelete(db_docu, "docu_data", "num_patient = " & NumPatient)
        SqlDelete(db_var, "var_data", "num_patient = " & NumPatient)
        For Each nomTable As String In {"bio_data", "dessin_data", "image_data", "dossier_data", "feuillet_data", "vaccin_data"}
            If TestPresenceTable(db_pat, nomTable) Then SqlDelete(db_pat, nomTable, "num_patient = " & NumPatient)
        Next
    End Sub

    ' Retire les lignes en double d'une liste, la première étant gardée.
    Public Sub EffaceDoubleDansList(ByRef liste As Object)
        Dim vus As New List(Of String)
        Dim i As Integer = 0
        Do While i < liste.Items.Count
            Dim s As String = CStr(liste.Items(i).ToString())
            If vus.Contains(s) Then
                liste.Items.RemoveAt(i)
            Else
                vus.Add(s)
                i += 1
            End If
        Loop
    End Sub

    ' 80500 -> "8.05.00"
    Public Function edit_version(ByVal VersionComplete As Integer, Optional ByVal IdFormat As Short = 0) As String
        Dim reste As Integer = VersionComplete Mod 10000
        Return CStr(VersionComplete \ 10000) & "." & Format(reste \ 100, "00") & "." & Format(reste Mod 100, "00")
    End Function

    ' Date du dernier enregistrement de la table version d'une base, "" si elle ne se lit pas.
    Public Function lec_date_version(ByVal NomCompletBase As String) As String
        Dim db As DAO.Database = Nothing
        Dim tb As DAO.Recordset = Nothing
        lec_date_version = ""
        Try
            OuvertureBase(db, NomCompletBase)
            tb = db.OpenRecordset("SELECT [date] FROM version ORDER BY num", DAO.RecordsetTypeEnum.dbOpenSnapshot)
            If Not tb.EOF Then
                tb.MoveLast()
                lec_date_version = CStr(RemplaceNull(tb.Fields("date").Value, ""))
            End If
            tb.Close()
            db.Close()
        Catch ex As Exception
            AjouteJournal("lec_date_version " & NomCompletBase & " : " & ex.Message, True)
        End Try
    End Function

    Public Function zerosinothing(ByVal v As Object) As Double
        If v Is Nothing OrElse IsDBNull(v) OrElse CStr(v) = "" Then Return 0
        Return Val(v)
    End Function

    Public Function truesinull(ByVal v As Object) As Boolean
        If TypeOf v Is DAO.Field Then v = v.Value
        If v Is Nothing OrElse IsDBNull(v) Then Return True
        Return CBool(v)
    End Function

    Public Sub Inversion(ByRef a As Object, ByRef b As Object)
        Dim c As Object = a
        a = b
        b = c
    End Sub

    ' Vrai quand le médecin est déjà ouvert sur un poste (InitMedecin marque num_patient_double).
    Public Function cntl_medecin_double(ByVal NumMedecin As Integer) As Boolean
        Dim rs As DAO.Recordset = SelEnrNum(db_com, "medecin_base", NumMedecin)
        cntl_medecin_double = Not rs.EOF AndAlso Val(RemplaceNull(rs.Fields("num_patient_double").Value, 0)) <> 0
        rs.Close()
    End Function

    ' Relit dans Med la carte CPS enregistrée par CompCarteCpsMedecin (titulaire et situation, aussi en Situations(1)).
    Public Sub DecompCarteCpsMedecin(ByVal CarteCps As Object, ByRef Med As TypeMedecin)
        Dim s As String = CStr(RemplaceNull(CarteCps, ""))
        If s = "" Then Exit Sub
        Dim p As String = Teleservices.StringUtil.Extr(s)
        With Med
            .type_carte = Teleservices.StringUtil.Extr(p)
            .type_identification_national = Teleservices.StringUtil.Extr(p)
            .num_identification_national = Teleservices.StringUtil.Extr(p)
            .cle_num_identification_national = Teleservices.StringUtil.Extr(p)
            .code_civilite = Teleservices.StringUtil.Extr(p)
            .nom_titulaire = Teleservices.StringUtil.Extr(p)
            .prenom_titulaire = Teleservices.StringUtil.Extr(p)
            p = Teleservices.StringUtil.Extr(s)
            .num_situation_ps = Teleservices.StringUtil.Extr(p)
            .mode_exercice = Teleservices.StringUtil.Extr(p)
            .statut_exercice = Teleservices.StringUtil.Extr(p)
            .secteur_activite = Teleservices.StringUtil.Extr(p)
            .type_identification_structure = Teleservices.StringUtil.Extr(p)
            .num_identification_structure = Teleservices.StringUtil.Extr(p)
            .cle_num_identification_structure = Teleservices.StringUtil.Extr(p)
            .raison_sociale_structure = Teleservices.StringUtil.Extr(p)
            .num_identification_ps = Teleservices.StringUtil.Extr(p)
            .cle_num_identification_ps = Teleservices.StringUtil.Extr(p)
            .num_identification_ps_remplacant = Teleservices.StringUtil.Extr(p)
            .cle_num_identification_remplacant = Teleservices.StringUtil.Extr(p)
            .code_convention = Teleservices.StringUtil.Extr(p)
            .code_specialite = Teleservices.StringUtil.Extr(p)
            .code_zone_tarif = Teleservices.StringUtil.Extr(p)
            .code_zone_ik = Teleservices.StringUtil.Extr(p)
            .code_agrement_1 = Teleservices.StringUtil.Extr(p)
            .code_agrement_2 = Teleservices.StringUtil.Extr(p)
            .code_agrement_3 = Teleservices.StringUtil.Extr(p)
            .habilitation_signer_fse = Teleservices.StringUtil.Extr(p)
            .habilitation_signer_lot = Teleservices.StringUtil.Extr(p)
            ' The stored situation is also the file's situation 1, which TexteCps lists.
            ReDim .Situations(1)
            With .Situations(1)
                .num_situation_ps = Med.num_situation_ps
                .mode_exercice = Med.mode_exercice
                .statut_exercice = Med.statut_exercice
                .secteur_activite = Med.secteur_activite
                .type_identification_structure = Med.type_identification_structure
                .num_identification_structure = Med.num_identification_structure
                .cle_num_identification_structure = Med.cle_num_identification_structure
                .raison_sociale_structure = Med.raison_sociale_structure
                .num_identification_ps = Med.num_identification_ps
                .cle_num_identification_ps = Med.cle_num_identification_ps
                .num_identification_ps_remplacant = Med.num_identification_ps_remplacant
                .cle_num_identification_remplacant = Med.cle_num_identification_remplacant
                .code_convention = Med.code_convention
                .code_specialite = Med.code_specialite
                .code_zone_tarif = Med.code_zone_tarif
                .code_zone_ik = Med.code_zone_ik
                .code_agrement_1 = Med.code_agrement_1
                .code_agrement_2 = Med.code_agrement_2
                .code_agrement_3 = Med.code_agrement_3
                .habilitation_signer_fse = Med.habilitation_signer_fse
                .habilitation_signer_lot = Med.habilitation_signer_lot
            End With
        End With
    End Sub

    ' La croix de fermeture ne ferme plus la fenêtre : on quitte par le menu.
    Public Sub DesactiveCroixFermee(ByVal f As Form)
        AddHandler f.FormClosing, Sub(s As Object, e As FormClosingEventArgs)
                                      If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
                                  End Sub
    End Sub

    Public Function TestPasNull(ByVal v As Object) As Boolean
        If TypeOf v Is DAO.Field Then v = v.Value
        Return Not (v Is Nothing OrElse IsDBNull(v))
    End Function

    Public Function LibelleSexe(ByVal Sexe As Short) As String
        Select Case Sexe
            Case 1, 4 : Return "Masculin"
            Case 2, 3, 5 : Return "Féminin"
            Case Else : Return "Non précisé"
        End Select
    End Function

    ' Lance un programme ou ouvre un document ; Url s'ouvre à sa place quand le fichier manque.
    Public Sub ExecFichier(ByVal NomCompletFichier As String, Optional ByVal FlgAttente As Boolean = False, Optional ByVal Url As String = "")
        If Not IO.File.Exists(NomCompletFichier) AndAlso Url <> "" Then NomCompletFichier = Url
        If Not FlgAttente Then ShellExecute(0, "open", NomCompletFichier, 0, 0, SW_SHOWNORMAL) : Exit Sub
        Dim p As Process = Process.Start(NomCompletFichier)
        If FlgAttente AndAlso p IsNot Nothing Then p.WaitForExit()
    End Sub

    ' Ferme les fenêtres ouvertes sauf celles nommées.
    Public Sub FermerForms(ByVal ParamArray Gardees() As String)
        Dim aFermer As New List(Of Form)
        For Each f As Form In Application.OpenForms
            If Array.FindIndex(Gardees, Function(n) String.Compare(n, f.Name, True) = 0) < 0 Then aFermer.Add(f)
        Next
        For Each f As Form In aFermer
            f.Close()
        Next
    End Sub

    Public Function TestFormChargee(ByVal NomForm As String) As Boolean
        For Each f As Form In Application.OpenForms
            If String.Compare(f.Name, NomForm, True) = 0 Then Return True
        Next
        Return False
    End Function

    ' Message d'avancement dans la zone de texte d'une fenêtre d'attente.
    Public Sub MajTMessage(ByRef TMessage As Object, ByVal Message As String)
        ' init_generale_teltarex et maj_version se lancent aussi sans fenêtre d'attente.
        If TMessage Is Nothing Then Exit Sub
        TMessage.Text = Message
        TMessage.Refresh()
    End Sub

End Module
