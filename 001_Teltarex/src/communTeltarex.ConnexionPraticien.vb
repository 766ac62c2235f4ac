Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Web.HttpUtility
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices.fonctionsCommunes
Imports Teleservices.basMsg
Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_generales
Imports Teleservices.BaseUtil
Imports DAO


Partial Module communTeltarex

    ''' <summary>
    ''' Each field is edited and updated on its own, so a row with hyphens in both names is written
    ''' twice; every hyphen becomes a space.
    ''' </summary>
    Public Sub supprimerMedecinsTirets()
        Dim pRec As DAO.Recordset
        Dim sNom As String
        Dim sPrenom As String
        Dim pRecMedecin As DAO.Recordset

        pRecMedecin = SqlRecordset(db_com, "SELECT * FROM medecin_base")
        While Not pRecMedecin.EOF()
            sNom = videsinull(pRecMedecin.Fields("nom"))
            sPrenom = videsinull(pRecMedecin.Fields("prenom"))
            If sNom.Contains("-") Then
                pRecMedecin.Edit()
                pRecMedecin.Fields("nom").Value = sNom.Replace("-", " ")
                pRecMedecin.Update()
            End If
            If sPrenom.Contains("-") Then
                pRecMedecin.Edit()
                pRecMedecin.Fields("prenom").Value = sPrenom.Replace("-", " ")
                pRecMedecin.Update()
            End If
            pRecMedecin.MoveNext()
        End While
        pRecMedecin.Close()
    End Sub
    ''' <summary>
    ''' Returns -1 when the card and the settings disagree or the locum choice is cancelled, 0 when
    ''' no practitioner matches or an error is trapped, and otherwise the practitioner number, which
    ''' can also be 0 when no billing number matches outside demo mode.
    ''' </summary>
    Public Function Connexion_PS(ByRef Medecin As TypeMedecin, ByVal nbSitu As Integer) As Short
        Dim iNumMed As Integer
        Dim rec As DAO.Recordset

        Connexion_PS = 0
        On Error GoTo gestion_erreur

        ' A record can match on the names as read from the card or on the same names passed
        ' through modif_champ_ssv.
        rec = SqlSelect(db_com, "medecin_base", "where (( nom= '" & SqlStr(Medecin.nom_titulaire) & "' and prenom = '" & SqlStr(Medecin.prenom_titulaire) & "') OR (nom = '" & SqlStr(modif_champ_ssv(Medecin.nom_titulaire)) & "' and prenom = '" & SqlStr(modif_champ_ssv(Medecin.prenom_titulaire)) & "')) and (annule = false)")
        If rec.RecordCount > 0 Then
            rec.MoveFirst()
            iNumMed = rec.Fields("num").Value
            Call SelEnrTb(iNumMed, tbMedecin)
            '14/10/2016 Pour FDS remplacant, gestion des medecins remplacés ; si FDS remplacant
            ' et remplacants qui équivalent, on va ouvrir la fenetre de choix entre les selections pour une situation ; si FDS remplacant
            ' et remplacants qui ne sont a tous prix pas équivalent, il faut agir en consequence ; si FDS pas remplacant il faut identifier
            If FlgMedecinRemplacant(iNumMed) Then '08022019 : condition aussi sur remplacant (for voir si necessaire par exercice et/ou situation)
                If rec.RecordCount > 1 Then
                    If plusieurs_medecins_remplace(rec) Then
                        tampon(0) = "medecin_titulaire"
                        tampon(1) = CStr(iNumMed)
                        frmsituation.ShowDialog()
                        ' Resetting the default instance means the next display starts from a
                        ' fresh form; the choice comes back through tampon(1).
                        frmsituation = Nothing
                        '30/11/2016 : On peut avoir annulé la fenetre de choix
                        'Donc verifier par numeriques de tamp(1) qui pourrait etre cancel ou vide
                        If IsNumeric(tampon(1)) Then
                            iNumMed = CInt(tampon(1))
                            rec.Close()
                            ' The recordset is narrowed to the chosen practitioner, so sel_medecin
                            ' later scans only that record.
                            rec = SqlSelect(db_com, "medecin_base", "where num = " & iNumMed)
                        Else
                            MsgBox("Erreur d'identification du médecin remplacé", MsgBoxStyle.Critical)
                            rec.Close()
                            Return -1
                        End If
                    End If
                End If
            End If
            ' This is evaluated again because iNumMed may now point to the practitioner picked in
            ' the dialog.
            If FlgMedecinRemplacant(iNumMed) Then '01082022 : On utilise la situation paramétrée pour une FDS remplacant
                ' 15072022 : Le choix des CPS (différents de 1) n'a plus aucune influence. Ceci pourrait redevenir standard quand un remplaçant pourra avoir une situation2, 3, etc en exclusivité
                Medecin.NumSituation = decomp_situation(tbMedecin.Fields("situation").Value)
                If ZenveLio.Interface_entree_cps.chargerSituationCps(Medecin.NumSituation, False, False) Then
                    ecccps = 0
                    Call Teleservices.declare32.WritePrivateProfileString("general", "lastcps", bloc1cps.Fields(5), tcecini)
                    ZenveLio.Interface_entree_librairie.initialisationParametresFeuilleDeSoins()
                    ZenveLio.structures_publiques_librairie.interface_librairie.init_interface_parfds()
                End If
            Else
                '29/10/2015 : Pour les CPS2 et 3, il faut sélectionner une situation, spécial ambulanciere
                If nbSitu > 2 Then
                    Dim fenetreChoixSituCps As ZenveLio.choixsitucps
                    fenetreChoixSituCps = New ZenveLio.choixsitucps()
                    fenetreChoixSituCps.ShowDialog()
                    If fenetreChoixSituCps.erreurCritique Then
                        ' The library is closed before End stops the whole application.
                        ZenveLio.interface_entree_generale_librairie.fermerLibrairie()
                        End
                    End If
                End If
                ' With one or two situations no dialog is shown and situec is used as it stands.
                Medecin.NumSituation = situec
            End If
            AjouteJournal("Apres choix remplacant")
            ' The record is reloaded because iNumMed may have changed since the first load.
            Call SelEnrTb(iNumMed, tbMedecin)
            b_flag = True
            '13012016 : On verifie que les referenciels sont conformes (plusieurs CPS pour un seul numero de facturation)
            If Not FlgMedecinRemplacant(iNumMed) And tbMedecin.Fields("situation").Value <> "" Then
                ' The first character of "situation" is the situation index; its billing number
                ' plus key must equal NumIdFacture, otherwise b_flag stays False and the function
                ' returns -1 unless in demo mode.
                If Medecin.Situations(Val(Left(tbMedecin.Fields("situation").Value, 1))).num_identification_ps & Medecin.Situations(Val(Left(tbMedecin.Fields("situation").Value, 1))).cle_num_identification_ps <> tbMedecin.Fields("NumIdFacture").Value Then
                    '04122014 : PAS BIEN le CPS ne correspond pas logiquement a la situation, ne pas mettre a jour
                    b_flag = False
                Else
                    ' Val gives 0 for a non-numeric first character, so such a setting never
                    ' overrides the card's situation.
                    If Val(Left(tbMedecin.Fields("situation").Value, 1)) > 0 And Val(Left(tbMedecin.Fields("situation").Value, 1)) <> Medecin.NumSituation Then
                        '04122014 : OK Numero de situation different, PAS TRES BIEN, il faudra attendre la prochaine connexion pour avoir la bonne
                        If nbSitu < 3 Then '01122014 : car il est initialisé a 1 avant l'appel à cette fonction
                            Medecin.NumSituation = Val(Left(tbMedecin.Fields("situation").Value, 1))
                        End If
                        '04122014 : Pas possible de mettre a jour la base bobbase car la meme clé, nom2 est lié a la situation dans la base
                        '04122014 : Une transmission peut donc avoir plusieurs CPS distincts par situation (ceux 1 et 2 sont distincts)
                    End If
                End If
            End If
            If b_flag Or flg_demo Then
                AjouteJournal("transert_situation_medecin")
                Call transert_situation_medecin(Medecin.NumSituation, FlgMedecinRemplacant(iNumMed))
                If sel_medecin(rec) Then
                    iNumMed = rec.Fields("num").Value
                    Call SelEnrTb(iNumMed, tbMedecin)
                    Call EditEnr(tbMedecin)
                    tbMedecin.Fields("NumIdFacture").Value = Medecin.Situations(Medecin.NumSituation).num_identification_ps & Medecin.Situations(Medecin.NumSituation).cle_num_identification_ps
                    If identifie_exercice(Medecin.Situations(Medecin.NumSituation).mode_exercice) <> "" Then tbMedecin.Fields("exercice").Value = identifie_exercice(Medecin.Situations(Medecin.NumSituation).mode_exercice)
                    tbMedecin.Fields("NumIdentification").Value = Medecin.num_identification_national & Medecin.cle_num_identification_national
                    tbMedecin.Fields("flg_cpe").Value = (Medecin.type_carte = "02")
                    ' Only the first character is replaced; "2ABC" with situation 1 becomes
                    ' "1ABC".
                    tbMedecin.Fields("situation").Value = CInt(Medecin.NumSituation) & Mid(tbMedecin.Fields("situation").Value, 2)
                    Call UpdateEnr(tbMedecin)
                Else
                    ' In demo mode the number found by name is kept even when no billing number
                    ' matches.
                    If Not flg_demo Then iNumMed = 0
                End If
                ' For a number not ending in 0 the specialty comes from the record rounded down to
                ' the ten, e.g. 123 reads record 120.
                If iNumMed Mod 10 <> 0 Then
                    Call SelEnrTb(iNumMed \ 10 * 10, tbMedecin)
                    Medecin.code_specialite = VB6.Format(tbMedecin.Fields("num_specialite").Value, "00")
                End If
            Else
                ' The first character is compared as text against the numeric situation through
                ' implicit conversion.
                If Left(tbMedecin.Fields("situation").Value, 1) <> Medecin.NumSituation Then
                    MsgBox("Le numéro de situation de votre carte CPS (" & CInt(Medecin.NumSituation) & ") ne correspond pas à celui paramétré dans teltarex (" & Left(tbMedecin.Fields("situation").Value, 1) & ")", MsgBoxStyle.Critical)
                Else
                    MsgBox("Le numéro de facturation de votre carte CPS (" & Medecin.Situations(Medecin.NumSituation).num_identification_ps & Medecin.Situations(Medecin.NumSituation).cle_num_identification_ps & ") ne correspond pas à celui paramétré dans teltarex (" & tbMedecin.Fields("NumIdFacture").Value & ")", MsgBoxStyle.Critical)
                End If
                rec.Close()
                Return -1
            End If
            AjouteJournal("Pas de transfert_situation_medecin")
            If iNumMed > 0 Then
                Call SelEnrTb(iNumMed, tbMedecin)
            End If
            Medecin.NumMedecin = iNumMed
            rec.Close()
            Return iNumMed
        Else
            'le medecin n'est pas titulaire ou remplacant on met quand même la situation à 1 pour Teltarex
            '29/10/2015 : Pour les CPS 2 et 3, il faut choisir cette situation à 1'ouverture d'une FSE
            If nbSitu > 2 Then
                situec = 1
            End If
        End If

        ' Reached only when no practitioner matched; the result is still the 0 set at the start,
        ' as it is after the error handler.
        rec.Close()
        Exit Function
gestion_erreur:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "Connexion_PS")
        Call fermerRecordset(rec)

    End Function
    ''' <summary>
    ''' Copies every field of the chosen situation onto the top-level Medecin; the arguments are
    ''' only read.
    ''' </summary>
    Public Sub transert_situation_medecin(ByRef num_situation As Short, ByRef bMedRempla As Boolean)
        With Medecin.Situations(num_situation)
            Medecin.num_situation_ps = .num_situation_ps
            Medecin.mode_exercice = .mode_exercice
            Medecin.statut_exercice = .statut_exercice
            Medecin.secteur_activite = .secteur_activite
            Medecin.type_identification_structure = .type_identification_structure
            Medecin.num_identification_structure = .num_identification_structure
            Medecin.cle_num_identification_structure = .cle_num_identification_structure
            Medecin.raison_sociale_structure = .raison_sociale_structure
            Medecin.num_identification_ps = .num_identification_ps
            Medecin.cle_num_identification_ps = .cle_num_identification_ps
            Medecin.num_identification_ps_remplacant = .num_identification_ps_remplacant
            Medecin.cle_num_identification_remplacant = .cle_num_identification_remplacant
            Medecin.code_convention = .code_convention
            '20/11/2017 : Pas de changement de specialite pour un rempla (sauf mode velocity depuis 20171002)
            If bMedRempla = False Then Medecin.code_specialite = .code_specialite
            Medecin.code_zone_tarif = .code_zone_tarif
            Medecin.code_zone_ik = .code_zone_ik
            Medecin.code_agrement_1 = .code_agrement_1
            Medecin.code_agrement_2 = .code_agrement_2
            Medecin.code_agrement_3 = .code_agrement_3
            Medecin.habilitation_signer_fse = .habilitation_signer_fse
            Medecin.habilitation_signer_lot = .habilitation_signer_lot
        End With
    End Sub
    Private Sub fermerRecordset(ByVal r As DAO.Recordset)
        If r Is Nothing Then Exit Sub
        Try
            r.Close()
        Catch
        End Try
    End Sub
    Private Function sel_medecin(ByRef r1 As DAO.Recordset) As Boolean

        sel_medecin = False
        If r1.RecordCount > 0 Then
            ' RecordCount on a DAO recordset counts only visited rows until MoveLast, so it is
            ' checked again after moving.
            r1.MoveLast(0)
            If r1.RecordCount < 1 Then Exit Function
            r1.MoveFirst()
            While Not r1.EOF
                ' The first 9 characters of NumIdFacture must equal the card's number plus key; on
                ' a match r1 is left on that row for the caller to read.
                If Left(CStr(r1.Fields("NumIdFacture").Value), 9) = Medecin.num_identification_ps & Medecin.cle_num_identification_ps Then
                    sel_medecin = True
                    Exit Function
                End If
                r1.MoveNext()
            End While
        End If
    End Function
    '16022022 : Verification que le numero de facturation du medecin dans
    ' Teltarex et le FINESS peuvent etre identifiés dans la base des médecins pour thirdparty et TransCAM
    'Sinon on ajoute ce numero dans la base des options de prscribteur du logiciel
    Public Sub majOptionsPraticienTransCAM()
        Dim repenreg As Integer
        Dim infopat As infoPraticien
        Dim texte As String
        Dim dateParcours As String
        Dim indexPraticien As Integer
        Dim promPraticien As optionsPraticien
        Dim param As Boolean

        '02032022 : Renseignements ajoutés pour la récup du praticien dans la BD Medecin si besoin
        infopat = New infoPraticien()
        infopat.nomPs = tbMedecin.Fields("nom").Value
        infopat.prenomPs = tbMedecin.Fields("prenom").Value
        infopat.identifiantFacturationPs = tbMedecin.Fields("NumIdFacture").Value

        indexPraticien = ZenveLio.interface_entree_cps.getIndexPraticien(infopat)

        '20240126 - Ajout TryCatch car pat.ini non à jour sinon...
        Try
            promPraticien = interface_generale_TransCAM.getOptionsPraticienLoc(tbMedecin)

            texte = "0" & promPraticien.noIdentFact & promPraticien.cleIdentFact

            ' The default is 1, so this block runs only when the key exists and holds 0; it is set
            ' to 1 at the end, making the update a one-time step per billing number.
            If GetPrivateProfileInt(texte, "majTeltarexFaite", "1", fisisv32ini) = False Then
                Call BasTeltarex.RecupererDonneesTransmission()
                If tbMedecin.Fields("option_coord").Value Then
                    promPraticien.optionCoordination = etypeOptionCoordination.Activee
                Else
                    promPraticien.optionCoordination = etypeOptionCoordination.Inactive
                End If
                dateParcours = decomp_parcours(tbMedecin.Fields("parcours").Value)
                ' The parcours date goes to at most one of the two fields and the other is
                ' cleared.
                If iEtatParcours = iEtatNouvelleInstall Then
                    promPraticien.dateGeneralisteNouveau = dateParcours
                Else
                    promPraticien.dateGeneralisteNouveau = ""
                End If
                If iEtatParcours = iEtatZoneSousMedicalise Then
                    promPraticien.dateZoneSousMedicalisee = dateParcours
                Else
                    promPraticien.dateZoneSousMedicalisee = ""
                End If
                ZenveLio.Interface_entree_cps.maj_praticien_complete(indexPraticien, promPraticien)
                Dim pRecCompteur As DAO.Recordset
                Dim i As Integer
                ' param records that the base was opened here, so only that case closes it again.
                If db_pat Is Nothing Then
                    param = True
                    Call OuvertureBase(db_pat, NomCompletBasePat)
                End If
                pRecCompteur = SqlSelect(db_pat, "compteur_ssv", "where num = 101")
                If pRecCompteur.RecordCount > 0 Then
                    ' Values at or above 999999999 or 999999 are brought back down, e.g. 1000005
                    ' gives 6.
                    If pRecCompteur.Fields("num_ssv").Value >= 999999999 Then
                        i = pRecCompteur.Fields("num_ssv").Value - 999999999
                    ElseIf pRecCompteur.Fields("num_ssv").Value >= 999999 Then
                        i = pRecCompteur.Fields("num_ssv").Value - 999999
                    Else
                        i = pRecCompteur.Fields("num_ssv").Value
                    End If
                    Dim compteur As Int64
                    ' The raw counter is passed on, and only a positive result is written back to
                    ' record 101.
                    compteur = ZenveLio.interface_entree_Transmission.decalageFse(pRecCompteur.Fields("num_ssv").Value)
                    If compteur > 0 Then
                        Call SqlInit()
                        Call SqlAjout("num_ssv", CInt(compteur))
                        Call SqlUpdate(db_pat, "compteur_ssv", "where num = 101")
                    End If
                End If
                pRecCompteur.Close()
                ' The flag is written last, so an exception before this point leaves it at 0 and
                ' the update runs again next time.
                repenreg = Teleservices.declare32.WritePrivateProfileString(texte, "majTeltarexFaite", "1", fisisv32ini)
                If Not db_pat Is Nothing Then
                    If param Then
                        db_pat.Close()
                        db_pat = Nothing
                    End If
                End If
            End If
        Catch Ex As Exception
            MsgBox(Ex.Message & vbCrLf & Ex.StackTrace)
            If param And Not db_pat Is Nothing Then
                db_pat.Close()
                db_pat = Nothing
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Both branches return an empty string; only the CNDA branch also shows a message.
    ''' </summary>
    Public Function getNumeroAgrementLogiciel() As String
        If FlgAdrCnda Then
            MsgBox("Envoi vers le CNDA avec agrément en cours")
            Return ""
        Else
            Return "" ' Test encore pas obligatoire
        End If
    End Function

End Module
