' Reads the program's startup settings from the ini file into module-wide fields and builds the
' local and server folder trees and the full names of the databases inside them. It also fills the
' preference arrays of bascommun_frm, and writes some corrected or first-run values back with
' EcritureFichierIni. The local root is worked out first and everything under it is built from it;
' then the same is done for the server root. The preference arrays are loaded before any value
' copied from them or decision made on them. maj_marque_glossaire keeps category 6 of the
' glossaire table in db_loc in step with the cour_marque table in db_com, in two passes. Option
' Compare Text makes the = and <> string comparisons here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.VisualBasic

Imports Teleservices.PrintDocument
Imports Teleservices.HprimPmsi2
Imports Teleservices.BasePMSI3
Imports Teleservices.Documents_teltarex
Imports Teleservices.RefCorporel
Imports Teleservices.RefPelvienne
Imports Teleservices.PrintDocument2015
Imports Teleservices
Imports Teleservices.PrintDialog
Imports Teleservices.DocumentsDMP
Imports Teleservices.accesMSSante
Imports Teleservices.Specifications_Techniques
Imports Teleservices.ModuleLaboratoireOD
Imports Teleservices.ModuleLaboratoireOC
Imports Teleservices.OCT2
Imports Teleservices.ModuleLaboratoireBacPrelev
Imports Teleservices.Table_CCAM_SESAM
Imports System.Data.OleDb
Imports Teleservices.ModuleCourrierMedical
Imports DAO

Partial Module BasCommun

    Public pref_time_out As Integer
    ''' <summary>
    ''' Database that holds the glossaire table read and rewritten by maj_marque_glossaire; it must
    ''' be open before that sub runs.
    ''' </summary>
    Public db_loc As DAO.Database
    ''' <summary>
    ''' Folder fields set by lec_teltarex_ini; each is a slash-terminated root joined to a name
    ''' ending in a backslash, so file names can be appended directly.
    ''' </summary>
    Public RepertoireBoutons As String
    Public RepertoireDocumentation As String
    Public RepertoireImport As String
    Public RepertoireModeles As String
    Public RepertoireSesamServeur As String
    Public RepertoireAltySauve As String
    Public RepertoireRecherche As String
    Public RepertoireAgenda As String
    ''' <summary>
    ''' Full file names set by lec_teltarex_ini from the local or server root; the agenda and
    ''' kermyse bases are resolved through their own ini files when present.
    ''' </summary>
    Public NomCompletComptaExe As String
    Public NomCompletComptaExeDotnet As String
    Public NomCompletBasePoso As String
    Public NomCompletBaseMedAbstract As String
    Public NomCompletRepertoireBaseSempDocs As String
    Public NomCompletBaseComEtalon As String
    Public NomCompletBaseDMP As String
    Public NomcompletBaseAgenda As String
    Public NomcompletBaseKermyse As String
    Public NomCompletBaseStock As String

    ''' <summary>
    ''' Order matters inside this sub: the local root, then the server root, then the preference
    ''' arrays, then the first-run defaults, because each later step reads fields set by an earlier
    ''' one.
    ''' </summary>
    Public Sub lec_teltarex_ini()
        '=== lecture du fichier ini dans la section ===
        '=== "teltarex" pour toutes les inf. accesibles par ===
        '=== l'utilisateur                                          ===

        Dim i As Short
        Dim ch_local, ch_serveur As String
        Dim lg As Short
        Dim ValRetour As String = ""
        Dim vMess As String

        NumMedecinSaisie = LecIniVal("init", "num_medecin")
        FlgAccesDirectFrm = LecIniBool("test", "FlgAccesDirectFrm", False)

        pref_time_out = LecIniVal("reseau", "time_out")
        pref_time_out = 8

        f_consult = LecIniVal("init", "f_consult")
        f_loupe_texte = LecIniBool("init", "f_loupe_texte")
        bascommun_frm.mem_min_init = LecIniVal("init", "mem_min")
        ' Sets a floor of 20: an ini value of 5 becomes 20, and 35 is kept.
        If bascommun_frm.mem_min_init < 20 Then bascommun_frm.mem_min_init = 20
        FlgJournal = LecIniBool("init", "journal")
        ' Read here, but only checked and clamped to the range 1–10 further down.
        BaseUtil.MaxCptErrDao = LecIniVal("init", "nb_cpt_err dao")
        flg_debug = LecIniBool("init", "debug")

        flgtexte = LecIniBool("init", "flgtexte")

        FlgPasTestVersion = LecIniBool("test", "PasTestVersion")
        AjouteJournal("lec_teltarex_ini FlgPasTestVersion", True)

        '=== contient les bases loocal: ===
        ch_local = AjouteSlashRepertoire(LecIniString("base", "chemin_local"))
        ' When the stored path contains the ¤ marker, the value returned by MajCheminAvec is
        ' written back to the same key. This happens before altybase\ is stripped, so the written
        ' value keeps that suffix.
        If ch_local.Contains("¤") Then
            EcritureFichierIni(MajCheminAvec(ch_local), "base", "chemin_local")
        End If

        ' Case-insensitive search that cuts the path at altybase\ and drops everything after it.
        ' For example, "D:\Tel\altybase\" gives lg = 8 and Left(…, 7) = "D:\Tel\", so a path saved
        ' with or without the suffix yields the same root.
        lg = InStr(ch_local, "altybase\", CompareMethod.Text)
        If lg > 0 Then
            '=== enleve altybase\ ===
            ch_local = Left(ch_local, lg - 1)
        End If
        ' Root for every local folder and file name built below.
        RepertoireLoocal = AjouteSlashRepertoire(MajCheminAvec(ch_local))


        '=== controle presence rep ===
        If TestPresenceRepertoire(RepertoireLoocal) = False Then
            ' A missing local root stops startup here with a critical message followed by FinPgm.
            MsgBox("IMPOSSIBLE DE DEMARRER TELTAREX" & CrLf & CrLf & "Le répertoire " & RepertoireLoocal & " n'existe pas", MsgBoxStyle.Critical, "Demarrage Teltarex")
            FinPgm()
        End If

        '=== ajoute altybase\ ===
        RepertoireAltybaseLoocal = RepertoireLoocal & "altybase\"
        CreeRepertoire(RepertoireAltybaseLoocal)

        RepertoireAltySauve = RepertoireLoocal & "AltySauve\"
        CreeRepertoire(RepertoireAltySauve)
        '=== cree  le repertoire temp local ===
        RepertoireTemp = RepertoireLoocal & "temp\"
        CreeRepertoire(RepertoireTemp)
        ' These three folders are only named here, not passed to CreeRepertoire.
        RepertoireNouveau = RepertoireLoocal & "nouveau\"
        RepertoireSesamLocal = RepertoireLoocal & "sesam\"
        RepertoireRecherche = RepertoireLoocal & "Recherche\"

        '=== recup nom de la basesemp ===
        NomCompletBaseMed = RepertoireAltybaseLoocal & "basesemp.mdb"

        '=== recup nom de la baseSempAbtract ===
        NomCompletBaseMedAbstract = RepertoireAltybaseLoocal & "BaseSempAbstract.mdb"

        '=== recup nom du repertoire BaseSempDocs ===
        NomCompletRepertoireBaseSempDocs = RepertoireAltybaseLoocal & "BaseSempDocs\"

        '=== recup nom de la basePoso ===
        NomCompletBasePoso = RepertoireAltybaseLoocal & "BasePoso.mdb"

        '=== recup nom du compta.exe ===
        NomCompletComptaExe = RepertoireLoocal & "Compta.exe"

        '=== recup nom du compta.exe3 ===
        NomCompletComptaExeDotnet = RepertoireLoocal & "Comptabilite.exe"

        '=== recup nom du fichier des controles CTRLTeltarex ===
        NomCompletControleIni = RepertoireLoocal & "Controles.ini"
        ' When Controles.ini is absent, a file holding one line with a single space is created.
        ' File number 1 is used, so that number must not already be open at this point.
        If BaseUtil.TestPresenceFichier(NomCompletControleIni) = False Then
            AjouteJournal("lec_teltarex_ini TestPresenceFichier=false", True)
            FileOpen(1, NomCompletControleIni, OpenMode.Output)
            PrintLine(1, " ")
            FileClose(1)
        End If
        AjouteJournal("lec_teltarex_ini NomCompletControleIni", True)

        '=== fin loocal===

        '=== contient les bases serveur: ===
        ch_serveur = AjouteSlashRepertoire(LecIniString("base", "chemin_serveur"))

        ' Same marker handling and altybase\ stripping as for the local path, applied to
        ' chemin_serveur.
        If ch_serveur.Contains("¤") Then
            EcritureFichierIni(MajCheminAvec(ch_serveur), "base", "chemin_serveur")
        End If

        lg = InStr(ch_serveur, "altybase\", CompareMethod.Text)
        If lg > 0 Then
            '=== enleve altybase\ ===
            ch_serveur = Left(ch_serveur, lg - 1)
        End If
        RepertoireServeur = AjouteSlashRepertoire(MajCheminAvec(ch_serveur))

        '=== controle presence rep ===
        If TestPresenceRepertoire(RepertoireServeur, ValRetour) = False Then
            MsgBox("IMPOSSIBLE DE DEMARRER TELTAREX" & CrLf & CrLf & "Le répertoire " & RepertoireServeur & " n'existe pas", MsgBoxStyle.Critical, "Demarrage Teltarex")
            FinPgm()
        End If
        RepertoireAltybaseServeur = RepertoireServeur & "altybase\"
        CreeRepertoire(RepertoireAltybaseServeur)

        '=== recup nom de la basedoc ===
        RepertoireBaseDoc = RepertoireAltybaseServeur & "basedoc\"
        CreeRepertoire(RepertoireBaseDoc)

        RepertoireBaseCour = RepertoireAltybaseServeur & "basecour\"
        CreeRepertoire(RepertoireBaseCour)

        '=== recup nom de la boutons ===
        RepertoireBoutons = RepertoireServeur & "boutons\"
        CreeRepertoire(RepertoireBoutons)

        '=== recup chemin documentation projetbd ===
        RepertoireDocumentation = RepertoireServeur & "Documentation\"
        CreeRepertoire(RepertoireDocumentation)

        '=== recup nom de la etalon ===
        RepertoireEtalon = RepertoireServeur & "etalon\"
        CreeRepertoire(RepertoireEtalon)

        '=== recup nom de la etalon ===
        RepertoireImport = RepertoireEtalon & "import\"
        CreeRepertoire(RepertoireImport)

        '=== recup nom du repertoire reseau des modeles serveur ===
        RepertoireModeles = RepertoireServeur & "Modeles\"
        CreeRepertoire(RepertoireModeles)

        RepertoireSesamServeur = RepertoireServeur & "sesam\"
        CreeRepertoire(RepertoireSesamServeur)

        '=== MAJ BASES DE DONNEES ===
        '=== recup nom de la basepat ===
        NomCompletBasePat = RepertoireAltybaseServeur & "basepat.mdb"

        '=== recup nom de la baseconsult ===
        NomCompletBaseConsult = RepertoireAltybaseServeur & "baseconsult.mdb"

        '=== recup nom de la basedocu ===
        NomCompletBaseDocu = RepertoireAltybaseServeur & "basedocu.mdb"

        '=== recup nom de la basevar ===
        NomCompletBaseVar = RepertoireAltybaseServeur & "basevar.mdb"

        '=== recup nom de la basecom ===
        NomCompletBaseCom = RepertoireAltybaseServeur & "basecom.mdb"

        '=== recup nom de la basecomëetalon ===
        NomCompletBaseComEtalon = RepertoireServeur & "etalon\basecom.mdb"



        '=== recup nom de la basestock ===
        NomCompletBaseStock = RepertoireAltybaseServeur & "basestock.mdb"

        '=== recup nom de la baseLoinc ===
        structures_publiques_generales.NomCompletBaseLoinc = RepertoireAltybaseServeur & "loincFR.mdb"


        '=== recup nom de la base DMP ===
        NomCompletBaseDMP = RepertoireAltybaseServeur & "DMP.mdb"

        '=== ici un peu de ménage sur les pc des medecins ===
        If InStr(RepertoireLoocal, "teltarex preparation base semp", CompareMethod.Text) = 0 Then
            Call EffaceFichier(RepertoireAltybaseServeur & "medecin.mdb")
            Call EffaceFichier(RepertoireAltybaseLoocal & "medecin.mdb")
            Call CopieFichier(RepertoireEtalon & "medecin.mdb", RepertoireAltybaseServeur & "medecin.mdb", True)
            '=== test pour forcer les preferences pour les misesa jour===
            FlgMachineClient = Not BaseUtil.TestPresenceFichier(RepertoireAltybaseLoocal & "medecin.mdb")
            Call EffaceFichier(RepertoireAltybaseServeur & "medecin.mdb")
        End If
        AjouteJournal("lec_teltarex_ini medecin.mdb", True)

        ' Agenda folder read from "chemin_logiciel n°10", falling back to agenda\ under the local
        ' root when empty.
        RepertoireAgenda = MajCheminAvec(LecIniString("logiciel", "chemin_logiciel n°10"))
        If RepertoireAgenda = "" Then
            RepertoireAgenda = RepertoireLoocal & "agenda\"
        End If
        RepertoireAgenda = AjouteSlashRepertoire(RepertoireAgenda)

        Dim Ch_ini = RepertoireAgenda
        ' When agenda.ini exists in that folder, its Serveur/CheminServeur value locates
        ' agenda.mdb; otherwise agenda.mdb is taken from the agenda folder itself.
        If BaseUtil.TestPresenceFichier(RepertoireAgenda & "agenda.ini") <> False Then
            Ch_ini = AjouteSlashRepertoire(LecIniString("Serveur", "CheminServeur", , RepertoireAgenda & "agenda.ini"))
        End If

        NomcompletBaseAgenda = Ch_ini & "agenda.mdb"

        AjouteJournal("TestPresenceFichier kermyse.ini", True)
        AjouteJournal("TestPresenceFichier encore kermyse.ini", True)
        AjouteJournal("TestPresenceFichier encore kermyse.ini " & RepertoireLoocal, True)

        RepertoireKermyse = RepertoireLoocal & "kermyse\"
        AjouteJournal("TestPresenceFichier kermyse.ini11", True)
        Ch_ini = RepertoireKermyse
        If System.IO.File.Exists(RepertoireKermyse & "kermyse.ini") = True Then
            AjouteJournal("TestPresenceFichier kermyse.ini2", True)
            ' A backslash is appended unconditionally here. An empty chemin therefore gives "\"
            ' (length 1), which fails the length test and falls back to the kermyse folder.
            Ch_ini = LecIniString("HPRIM", "chemin", , RepertoireKermyse & "kermyse.ini") & "\"
            If Ch_ini.Length < 2 Then
                Ch_ini = RepertoireKermyse
            End If
        End If

        NomcompletBaseKermyse = Ch_ini & "hprim.mdb"


        '=== lecture au niveau priorité de windows ===

        AjouteJournal("TestPresenceFichier LecIniBool pref avant", True)
        ' Indices 77 and 78 are read with -1, which VB treats as True, as third argument; every
        ' other index is read with two arguments.
        For i = 0 To UBound(bascommun_frm.bpref)
            If i <> 77 And i <> 78 Then
                bascommun_frm.bpref(i) = LecIniBool("preference", "pref " & CStr(i))
            Else
                bascommun_frm.bpref(i) = LecIniBool("preference", "pref " & CStr(i), -1)
            End If
        Next
        AjouteJournal("lec_teltarex_ini LecIniBool pref", True)
        ' These entries are forced True after the loop, so whatever the ini holds for 42, 43, 44
        ' and 46 is overridden in memory.
        bascommun_frm.bpref(44) = True 'dossier multiple
        bascommun_frm.bpref(42) = True 'dossier multiple
        bascommun_frm.bpref(43) = True 'dossier multiple

        bascommun_frm.bpref(46) = True 'mise en page multiple
        For i = 0 To UBound(bascommun_frm.vpref)
            bascommun_frm.vpref(i) = LecIniVal("preference", "prefcc " & CStr(i))
        Next
        ' A zero for index 1 is replaced by 200 in memory only. A zero for index 3 (below) becomes
        ' 1 and is also written back to the ini.
        If bascommun_frm.vpref(1) = 0 Then
            bascommun_frm.vpref(1) = 200
        End If

        If bascommun_frm.vpref(3) = 0 Then
            bascommun_frm.vpref(3) = 1
            EcritureFichierIni(1, "preference", "prefcc " & CStr(3))
        End If

        ' Must follow the bpref loop, since it copies the value just read for index 5.
        BaseUtil.FlgBeepAttenteReseau = bascommun_frm.bpref(5)
        '=== nb  err dao
        If BaseUtil.MaxCptErrDao > 10 Or BaseUtil.MaxCptErrDao < 1 Then
            BaseUtil.MaxCptErrDao = 10
            EcritureFichierIni(BaseUtil.MaxCptErrDao, "init", "nb_cpt_err dao")
        End If
        AjouteJournal("lec_teltarex_ini nb_cpt_err", True)
        bascommun_frm.flg_word_externe = LecIniBool("word", "active")
        bascommun_frm.extension_word = LecIniString("word", "extension")

        Parametres.KLoupe = LecIniVal("affichage", "KLoupe", 100) / 100
        Parametres.KLoupe = 1.2


        ' True selects Ms Sans Serif for the screen, False selects Arial; the printer always uses
        ' Arial.
        If bascommun_frm.bpref(iPref_Police) = True Then
            Parametres.Ecran.NamePolice = "Ms Sans Serif"
        Else
            Parametres.Ecran.NamePolice = "Arial"
        End If
        '___________________________________________________________________________________________________
        If bascommun_frm.bpref(iPref_Police) = True Then
            Parametres.Ecran.NamePoliceChasseFixe = "Courier new"
        Else
            Parametres.Ecran.NamePoliceChasseFixe = "Courier new"
        End If

        Parametres.Imprimante.NamePolice = "Arial"
        Parametres.Imprimante.NamePoliceChasseFixe = Parametres.Ecran.NamePoliceChasseFixe

        MajDateEtHeureJour()
        ' The date saved as date_der is sDateJourHeure, refreshed by the call just above, so that
        ' call has to come first.
        lg = EcritureFichierIni(sDateJourHeure, "init", "date_der")

        ' This runs once, until FlgInitNamePolice is saved. A screen wider than 4/3 (16/9 ≈ 1.78)
        ' gets bpref(9) False; 4/3 or narrower gets True and a message. Ecran.NamePolice is then
        ' set again to match the new value.
        If LecIniBool("init", "FlgInitNamePolice", 0) = 0 Then ' instance de Teltarex rapport de l'ecran
            If Parametres.Ecran.Rapport > 4 / 3 Then
                bascommun_frm.bpref(iPref_Police) = False 'Police de charactère vectorielle
            Else
                bascommun_frm.bpref(iPref_Police) = True 'Police de charactère vectorielle
            End If
            ' Both the ini and the in-memory array are updated, and NamePolice is set again, so
            ' this run already uses the new choice.
            EcritureFichierIni(bascommun_frm.bpref(iPref_Police), "preference", "pref " & 9)
            Parametres.Ecran.NamePolice = If(bascommun_frm.bpref(iPref_Police), "Ms Sans Serif", "Arial")
            EcritureFichierIni(True, "init", "FlgInitNamePolice")
            If bascommun_frm.bpref(iPref_Police) = True Then
                vMess = "Par défaut, TELTAREX a sélectionné une Police de Caractères NON Vectorielle" & CrLf & CrLf
                vMess = vMess & "Si vous souhaitez modifier ce choix:" & CrLf
                vMess = vMess & "   - dans l'écran ""Paramètres""" & CrLf
                vMess = vMess & "   - dans l 'onglet ""Affichage-Divers""" & CrLf
                vMess = vMess & "   - DECOCHER le paramètre :  ""Police de caractères NON vectorielle"""
                MsgBox(vMess, , "Paramètres de la Police de Caractères par Défaut")
            End If
        End If

        ' Runs once, like the block above. It only writes pref 70, 71 and 72 to the ini; bpref was
        ' loaded earlier in this sub, so the in-memory values for those indices stay as read until
        ' the ini is read again.
        If LecIniBool("init", "FlgInitAlerte", 0) = 0 Then
            EcritureFichierIni(True, "preference", "pref " & 70)
            EcritureFichierIni(True, "preference", "pref " & 71)
            EcritureFichierIni(True, "preference", "pref " & 72)
            EcritureFichierIni(True, "init", "FlgInitAlerte")
        End If

    End Sub
    ''' <summary>
    ''' Set from init/flgtexte in lec_teltarex_ini.
    ''' </summary>
    Public flgtexte As Boolean

    ''' <summary>
    ''' Reconciles category 6 of glossaire (db_loc) with cour_marque (db_com). A first pass deletes
    ''' or rewrites existing "&lt;&lt;name&gt;&gt;" entries, two marque records then get fixed
    ''' values, and a second pass adds missing entries and removes duplicates. Both databases must
    ''' be open before the call.
    ''' </summary>
    Sub maj_marque_glossaire()
        Dim le_texte As String
        Dim l_rs_glossaire As Recordset = Nothing
        Dim l_rs_marque As Recordset = Nothing
        Dim fld As Field
        OuvertureTable(db_com, l_rs_marque, "cour_marque")
        OuvertureTable(db_loc, l_rs_glossaire, "glossaire")

        IndexEnr(l_rs_marque, "nom")
        ' With this index, Seek on 6 lands on the first category-6 record, and all category-6
        ' records follow one another.
        IndexEnr(l_rs_glossaire, "num_glossaire")

        '=== suppression des ref en auto qui n'existent plus dans la table marque ===

        SeekEnr(l_rs_glossaire, "=", 6)
        Do While Not (l_rs_glossaire.EOF Or l_rs_glossaire.NoMatch)
            ' Leaves the loop at the first record of another category, which the index places
            ' after the last category-6 one.
            If l_rs_glossaire.Fields("num_glossaire").Value <> 6 Then Exit Do
            le_texte = l_rs_glossaire.Fields("texte").Value
            ' Only texts of the form <<name>> longer than 4 characters are checked. For "<<Patient
            ' nom>>" (15 characters), the last two characters are ">>" and Mid(le_texte, 3, 11)
            ' gives "Patient nom". Other texts are left untouched.
            If Len(le_texte) > 4 Then
                If Mid(le_texte, 1, 2) = "<<" And Mid(le_texte, Len(le_texte) - 1, 2) = ">>" Then
                    SeekEnr(l_rs_marque, "=", Mid(le_texte, 3, Len(le_texte) - 4))
                    ' An entry whose marque no longer exists or is flagged interne is deleted.
                    ' MoveNext below then carries on from the deleted record.
                    If NoMatch(l_rs_marque) Then
                        DeleteEnr(l_rs_glossaire, Nothing, Nothing)
                    ElseIf l_rs_marque.Fields("interne").Value = True Then
                        DeleteEnr(l_rs_glossaire, Nothing, Nothing)
                    Else
                        ' Rewrites nom and texte with the name as stored in cour_marque, so the
                        ' entry takes that exact spelling, and resets the category to 6 and
                        ' sub-glossary to 1.
                        EditEnr(l_rs_glossaire)
                        le_texte = l_rs_marque.Fields("nom").Value
                        CtrlChampText(l_rs_glossaire, "nom", "<<" & le_texte & ">>")
                        l_rs_glossaire.Fields("texte").Value = "<<" & le_texte & ">>"
                        l_rs_glossaire.Fields("num_glossaire").Value = 6
                        l_rs_glossaire.Fields("num_sous_glossaire").Value = 1

                        UpdateEnr(l_rs_glossaire)
                    End If
                End If
            End If
            l_rs_glossaire.MoveNext()
        Loop
        '=== NOM DE JEUNE FILLE ===
        SeekEnr(l_rs_marque, "=", "Patient nom jeune fille")
        If Not NoMatch(l_rs_marque) Then
            EditEnr(l_rs_marque)
            l_rs_marque.Fields("t_1_deb").Value = "_¤Nom de naissance :_"
            UpdateEnr(l_rs_marque)
        End If

        '=== ETAT CIVIL ====

        SeekEnr(l_rs_marque, "=", "Patient etat civil")
        If Not NoMatch(l_rs_marque) Then
            EditEnr(l_rs_marque)
            l_rs_marque.Fields("param1").Value = "<<Patient titre>><<Patient prenom>><<Patient nom>>(<<Patient nom jeune fille>>)<<Naissance date>>"
            UpdateEnr(l_rs_marque)
        End If

        IndexEnr(l_rs_glossaire, "num")
        ' An empty index name lets MoveFirst and MoveNext walk every marque record, while the
        ' glossary switches to a two-field index for the seek on category plus nom.
        IndexEnr(l_rs_marque, "")
        ' On an empty recordset EOF and BOF are both True, so MoveFirst is skipped and the loop
        ' below does not run.
        If Not (l_rs_marque.EOF And l_rs_marque.BOF) Then l_rs_marque.MoveFirst()
        IndexEnr(l_rs_glossaire, "num_glossaire-nom")
        Do While Not l_rs_marque.EOF
            ' The nom field's Size is used to cut the search key to the stored width. With a size
            ' of 50, a 60-character name gives a 64-character key cut to 50, matching what was
            ' saved.
            fld = l_rs_glossaire.Fields("nom")
            '=== on ajoute pas les marques INTERNE et on efface les glossaire auto sans marque
            If Not l_rs_marque.Fields("interne").Value Then
                le_texte = l_rs_marque.Fields("nom").Value
                SeekEnr(l_rs_glossaire, "=", 6, Left("<<" & le_texte & ">>", fld.Size))
                If NoMatch(l_rs_glossaire) Then
                    ' No entry for this marque yet: one is added with category 6, sub-glossary 1,
                    ' and <<name>> as nom and texte.
                    AddNewEnr(l_rs_glossaire, 0)
                    CtrlChampText(l_rs_glossaire, "nom", "<<" & le_texte & ">>")
                    l_rs_glossaire.Fields("texte").Value = "<<" & le_texte & ">>"
                    l_rs_glossaire.Fields("num_glossaire").Value = 6
                    l_rs_glossaire.Fields("num_sous_glossaire").Value = 1

                    UpdateEnr(l_rs_glossaire)
                Else
                    ' The seek leaves the cursor on one matching entry, which is kept. Each
                    ' following record with category 6 and the same cut key (compared
                    ' case-insensitively) is deleted, so one entry per marque remains. The loop
                    ' stops at the first differing record or at EOF.
                    l_rs_glossaire.MoveNext()
                    While Not l_rs_glossaire.EOF
                        If l_rs_glossaire.Fields("num_glossaire").Value <> 6 _
                        Or l_rs_glossaire.Fields("nom").Value <> Left("<<" & le_texte & ">>", fld.Size) Then Exit While
                        DeleteEnr(l_rs_glossaire, Nothing, Nothing)
                        l_rs_glossaire.MoveNext()
                    End While
                End If
            End If
            l_rs_marque.MoveNext()
        Loop

        ' Both recordsets are closed and released here, once both passes are complete.
        l_rs_marque.Close()
        l_rs_marque = Nothing

        l_rs_glossaire.Close()
        l_rs_glossaire = Nothing
    End Sub


End Module
