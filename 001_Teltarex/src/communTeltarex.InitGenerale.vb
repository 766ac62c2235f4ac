' Performs Teltarex start-up and automatic recording of payments for a consultation billed by FSE.
' EnrAutomatiqueRecette works on the shared consult, impaye, recette, paiement and tbPatient
' recordsets and on strfse. It creates one recette per consultation, up to two paiement rows, and
' links the impaye row to the new recette. init_generale_teltarex runs once at start-up and fills
' the classe_doc, classe_base, rec_mod and COLOR8 tables that other code reads. initialiserAdr
' decides from card presence, an ini setting and a DLL's presence whether ADR is active and
' whether its launch should proceed.
Option Compare Text

Imports DAO
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports System.IO
Imports Teleservices
Imports ZenveLio
Imports ZenveLio.structures_publiques_fse

Partial Module communTeltarex
#Region "enr_automatique_Recette"
    ''' <summary>
    ''' Runs only when no recette is already linked to the consultation's impaye row and
    ''' flg_protection is off. tbPatient must already be on the consultation's patient, because its
    ''' nom and prenom are read without being loaded here.
    ''' </summary>
    Public Sub EnrAutomatiqueRecette(ByRef num As Integer, Optional ByRef bModeTLA As Boolean = False)
        Dim reste_du As Double
        Dim flg_enr_recette As Boolean
        Dim montant_dep(2) As Integer
        Dim montant_moyen(1) As String
        Dim num_recette As Integer
        Dim flg_enr_automatique_recette As Boolean
        reste_du = 0
        ' A failed lookup of the consultation or its impaye row ends the sub before anything is
        ' written.
        If Not SelEnrTb(num, consult, IdErreurSelEnrTbMessageEtEnr0) Then
            Exit Sub
        End If
        If Not SelEnrTb(consult.Fields("num_impaye").Value, impaye, IdErreurSelEnrTbMessageEtEnr0) Then
            Exit Sub
        End If

        ' The amount left after the two FSE parts are removed. Example: mttotal 25, globtotalao
        ' 17.5 and totalcompfac 7.5 give 0. Rounding to 2 decimals keeps float residue from making
        ' this differ from mttotal.
        reste_du = strfse.facfse.ident.mttotal - strfse.globtotalao - strfse.totalcompfac
        reste_du = Math.Round(reste_du, 2)
        flg_enr_recette = False
        ' A num_recette of 0 means no recette is linked. A non-zero number whose record is missing
        ' (EOF) still lets a new recette be created.
        If impaye.Fields("num_recette").Value <> 0 Then
            SelEnrTb(impaye.Fields("num_recette").Value, recette, IdErreurSelEnrTbMessageEtEnr0)
            If Not recette.EOF Then
                flg_enr_recette = True
            End If
        End If

        ' A recette is created when part of the total is covered or the total is 0. With
        ' globtotalao and totalcompfac both 0 and mttotal 25, reste_du equals 25 and nothing is
        ' recorded.
        If ((reste_du <> Val(strfse.facfse.ident.mttotal)) Or (Val(strfse.facfse.ident.mttotal) = 0)) And flg_enr_recette = False And flg_protection = False Then
            AddNewEnr(recette)
            recette.Fields("num_medecin").Value = consult.Fields("num_medecin").Value
            recette.Fields("num_patient").Value = consult.Fields("num_patient").Value
            recette.Fields("date").Value = consult.Fields("date").Value
            recette.Fields("montant").Value = consult.Fields("montant").Value
            ' The number returned by UpdateEnr links both paiement rows and the impaye row to this
            ' recette.
            num_recette = UpdateEnr(recette)
            montant_moyen(1) = CStr(impaye.Fields("montant_fse").Value)
            ' The same string is passed to every ExtrNum and Extr call. The labels on each line
            ' give the order in which its values are read. The fourth value overwrites
            ' montant_dep(0).
            montant_dep(0) = ExtrNum(montant_moyen(1)) 'totale
            montant_dep(1) = ExtrNum(montant_moyen(1)) 'part patient
            montant_dep(2) = ExtrNum(montant_moyen(1)) 'part mutuelle
            montant_dep(0) = ExtrNum(montant_moyen(1)) 'date de depot

            montant_moyen(0) = Extr(montant_moyen(1))
            montant_moyen(1) = Extr(montant_moyen(1))

            ' The patient part becomes a paiement of mode 5, which rec_mod labels "Tiers payant".
            ' A zero or negative amount writes no row.
            If montant_dep(1) > 0 Then
                AddNewEnr(paiement)
                paiement.Fields("num_recette").Value = num_recette
                paiement.Fields("num_medecin").Value = consult.Fields("num_medecin").Value
                paiement.Fields("num_patient").Value = consult.Fields("num_patient").Value
                paiement.Fields("date_depot").Value = consult.Fields("date").Value
                paiement.Fields("montant").Value = montant_dep(1)
                paiement.Fields("mode").Value = 5
                ' The s field is a sep0-delimited record: patient name, the recette date twice,
                ' the amount text twice, then an empty field.
                paiement.Fields("s").Value = sep0 + tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value + sep0 + CStr(recette.Fields("date").Value) + sep0 + CStr(recette.Fields("date").Value) + sep0 + montant_moyen(0) + sep0 + montant_moyen(0) + sep0 + "" + sep0
                UpdateEnr(paiement)
            End If
            ' The mutuelle part becomes a paiement of mode 2, also labelled "Tiers payant" in
            ' rec_mod.
            If montant_dep(2) > 0 Then
                AddNewEnr(paiement)
                paiement.Fields("num_recette").Value = num_recette
                paiement.Fields("num_medecin").Value = consult.Fields("num_medecin").Value
                paiement.Fields("num_patient").Value = consult.Fields("num_patient").Value
                paiement.Fields("date_depot").Value = consult.Fields("date").Value
                paiement.Fields("montant").Value = montant_dep(2)
                paiement.Fields("mode").Value = 2
                paiement.Fields("s").Value = sep0 + tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value + sep0 + CStr(recette.Fields("date").Value) + sep0 + CStr(recette.Fields("date").Value) + sep0 + montant_moyen(1) + sep0 + montant_moyen(1) + sep0 + "" + sep0
                UpdateEnr(paiement)
            End If

            ' Reopening impaye by number before the write makes sure the link lands on the
            ' consultation's own impaye row.
            EditEnr(impaye, consult.Fields("num_impaye").Value)
            impaye.Fields("num_recette").Value = num_recette
            UpdateEnr(impaye)
            flg_enr_automatique_recette = True
            ' In plain eSesamVitale mode without bModeTLA, the consultation's code_consult is left
            ' as it was.
            If getModeFseEnCours() = eMode_fse.eSesamVitale And bModeTLA = False Then
                'pas tiers payant
                flg_enr_automatique_recette = False
            End If
            If flg_enr_automatique_recette Then
                EditEnr(consult, consult.Fields("num").Value)
                ' code_consult is 5 for the MT_BlocNote mode, 6 for Securecard and 2 for any other
                ' mode that reaches here.
                If getModeFseEnCours() = eMode_fse.eSesamVitale_MT_BlocNote Then
                    consult.Fields("code_consult").Value = 5
                ElseIf getModeFseEnCours() = eMode_fse.eSesamVitale_Securecard Then
                    consult.Fields("code_consult").Value = 6
                Else
                    consult.Fields("code_consult").Value = 2
                End If
                UpdateEnr(consult)
            End If
            ' The recette, impaye and paiement rows are cross-checked before consult is edited
            ' again to store the updated FSE value.
            CtrlRecetteImpayePaiement(num_recette, db_pat)
            EditEnr(consult, Nothing)
            consult.Fields("fse").Value = maj_enr_fse()
            UpdateEnr(consult)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Reads the ini, checks serial numbers, the version code and sub-versions, then opens and
    ''' updates the bases in a fixed order. Progress text is appended to TMessage's original text.
    ''' The wait cursor is restored only when the sub reaches its end.
    ''' </summary>
    Public Sub init_generale_teltarex(Optional ByRef TMessage As Object = Nothing)
        Dim laPrinter As New Printer
        Dim baseacces As Database
        Dim recbase As Recordset
        Dim numbase As Short
        Dim nombase As String
        Dim Nmodule As Integer
        Dim mescurseurs As Cursor
        Dim Objet As String
        Dim Libelle As String
        Dim flg_ok As Boolean
        Dim flg_fintransaction As Boolean
        Dim rep As String
        Dim avertissement As String
        Dim message As String = ""
        ' The cursor is saved so the final line can put it back.
        mescurseurs = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Try
            ' TMessage is late-bound, and any object without a readable text property leaves
            ' message empty.
            If Not TMessage Is Nothing Then
                message = TMessage.text
            End If
        Catch ex As Exception

        End Try

        Try
            ' Dropping these references before lec_teltarex_ini lets the later steps set them
            ' again.
            If db_com IsNot Nothing Then db_com = Nothing
        Catch ex As Exception

        End Try
        Try
            If db_loc IsNot Nothing Then db_loc = Nothing
        Catch ex As Exception

        End Try
        MajTMessage(TMessage, message & " - Lecture Teltarex.ini")
        lec_teltarex_ini()
        NettoyageRepertoires()
        MajTMessage(TMessage, message & " - Mise à jour Date et Heure")
        MajDateEtHeureJour()
        MajTMessage(TMessage, message & " - Initialisation des constantes")
        classe_doc(11) = "Courrier envoyé"
        classe_doc(12) = "Ordonnance"
        classe_doc(13) = "Biologie"
        classe_doc(14) = "Paramédical"
        classe_doc(15) = "Courrier reçu"
        classe_doc(16) = "Imagerie"
        classe_doc(17) = "Modèle de courrier"
        classe_doc(18) = "Résultat bio"
        classe_doc(19) = "Protocole"
        classe_doc(21) = "Consultation"
        classe_doc(20) = "Feuillet"
        classe_doc(22) = "résultat imagerie"

        classe_base(1) = "maq_base"
        classe_base(2) = "para_base"
        classe_base(3) = "image_base"
        classe_base(4) = "bio_base"
        classe_base(5) = "med_base"
        classe_base(9) = "var_base"

        'définition tableau pour les recettes
        rec_mod(1) = "Espèces"
        ' Modes 5 and 2 share a label, matching the two paiement modes written by
        ' EnrAutomatiqueRecette.
        rec_mod(5) = "Tiers payant"
        rec_mod(2) = "Tiers payant"
        rec_mod(3) = "Chèque"
        rec_mod(4) = "Carte Bancaire"
        rec_mod(6) = "En attente"

        MajTMessage(TMessage, message & " - Controle des numéros de série")
        ' baseacces and recbase are passed along to each check. The same pair is reused by the
        ' version steps below.
        nombase = NomCompletBaseLoc : ctrl_num_serie(baseacces, nombase, recbase)
        nombase = NomCompletBaseMed : ctrl_num_serie(baseacces, nombase, recbase)
        nombase = NomCompletBaseCom : ctrl_num_serie(baseacces, nombase, recbase)
        nombase = NomCompletBasePat : ctrl_num_serie(baseacces, nombase, recbase)
        nombase = NomCompletBaseConsult : ctrl_num_serie(baseacces, nombase, recbase)
        nombase = NomCompletBaseDocu : ctrl_num_serie(baseacces, nombase, recbase)
        nombase = NomCompletBaseVar : ctrl_num_serie(baseacces, nombase, recbase)

        'maj version
        MajTMessage(TMessage, message)
        maj_version(TMessage)

        ' The stored CodeVersion must match the code computed from the version, serial number,
        ' current time, TLA option and accounting flag. flg_debug skips the whole check.
        If Not CalculCode(Version_soft_complet, num_serie, Now, option_tla, VersionCompta = 1) = CodeVersion And flg_debug = False Then
            If Not flg_sherpa And Not fonctionsCommunes.FlgDev And flg_demo = False Then
                Application.DoEvents()
                ' The code typed in frmcodecps comes back through tampon(0). A second mismatch
                ' ends the program through FinPgm.
                tampon(0) = False : tampon(1) = "Code" : frmcodecps.ShowDialog() : frmcodecps = Nothing
                CodeVersion = Val(tampon(0))
                Application.DoEvents()
                If Not CalculCode(Version_soft_complet, num_serie, Now, option_tla, VersionCompta = 1) = CodeVersion Then
                    MsgBox("Le code de la version logiciel est erroné" & CrLf & "Teltarex ne peut pas continuer" & CrLf & CrLf & "Contactez la Hot Line", MsgBoxStyle.Critical, "Controle du code de la version logiciel")
                    FinPgm()
                End If
                FlgPasTestVersion = True
            End If
            ' In this branch, including the sherpa, dev and demo cases that skip the prompt, a
            ' freshly computed code is written to the first "version" row and reloaded into
            ' CodeVersion.
            OuvertureBase(baseacces, NomCompletBaseCom, db_exclusif, False, False)
            OuvertureTable(baseacces, recbase, "version", 0)
            IndexEnr(recbase, "num")
            recbase.MoveFirst()
            EditEnr(recbase)
            recbase.Fields("flg").Value = CalculCode(Version_soft_complet, num_serie, Now, option_tla, VersionCompta = 1)
            UpdateEnr(recbase)
            CodeVersion = recbase.Fields("flg").Value
        Else

            OuvertureBase(baseacces, NomCompletBaseCom, db_exclusif)
            OuvertureTable(baseacces, recbase, "version", 0)
            recbase.MoveFirst()
            ' The first row holds the major part and the last row the minor part. Example: 3 and
            ' 12 give 30012, which must equal Version_soft_complet or version tests are switched
            ' off.
            Nmodule = Val(recbase.Fields("version").Value) * 10000
            recbase.MoveLast()
            Nmodule = Nmodule + Val(recbase.Fields("version").Value)
            If Not Nmodule = Version_soft_complet Then
                FlgPasTestVersion = True
            End If
        End If
        'conctrole des sous versions
        MajTMessage(TMessage, message & " - Controle des sous versions")
        nombase = NomCompletBasePat : ctrl_sous_Version_soft(baseacces, nombase, recbase)
        nombase = NomCompletBaseConsult : ctrl_sous_Version_soft(baseacces, nombase, recbase)
        nombase = NomCompletBaseDocu : ctrl_sous_Version_soft(baseacces, nombase, recbase)
        nombase = NomCompletBaseVar : ctrl_sous_Version_soft(baseacces, nombase, recbase)
        nombase = NomCompletBaseMed : ctrl_sous_Version_soft(baseacces, nombase, recbase)
        nombase = NomCompletBaseCom : ctrl_sous_Version_soft(baseacces, nombase, recbase)
        ' FlgPasTestVersion is forced on just before the local base is checked.
        nombase = NomCompletBaseLoc : FlgPasTestVersion = True : ctrl_sous_Version_soft(baseacces, nombase, recbase)

        MajTMessage(TMessage, message & " - Controle des imprimantes")
        Objet = "ordonnance" : Libelle = "les ordonnances" : controle_imprimante(Objet)
        Objet = "recette" : Libelle = "les recettes" : controle_imprimante(Objet)
        Objet = "courrier" : Libelle = "les courriers" : controle_imprimante(Objet)
        Objet = "feuille_de_soins" : Libelle = "les feuille de soins" : controle_imprimante(Objet)
        Objet = "etiquette" : Libelle = "les etiquettes" : controle_imprimante(Objet)

        'definition table graph
        COLOR8(0) = &H0 'Black
        ' Values use the Windows &HBBGGRR layout, so &HFF is red and &HFF0000 is blue.
        COLOR8(1) = &HFF 'Red
        COLOR8(2) = &HFF00 'Green
        COLOR8(3) = &HFFFF 'Yellow
        COLOR8(4) = &HFF0000 'Blue
        COLOR8(5) = &HFF00FF 'Purple
        COLOR8(6) = &HFFFF00 'Cyan
        COLOR8(7) = &HFFFFFF 'White
        COLOR8(8) = &H808080 'Gray
        COLOR8(9) = &HC0C0C0 'Light gray

        MajTMessage(TMessage, message & " - Initialisation des bases d'Teltarex")

        InitTablesEtMedecin(True)
        Try
            If Not FieldExist(db_docu, "docu_data", "ePrescription") Then
                ' The table is closed so the column can be added, then reopened on the num_consult
                ' index. A failure leaves the column missing; a closed table is then reopened.
                docu.Close() : docu = Nothing
                CreerChampBase(db_docu, "docu_data", "ePrescription", DataTypeEnum.dbText, 18)
                OuvertureTable(db_docu, docu, "docu_data", 0)
                IndexEnr(docu, "num_consult")
                docu.MoveFirst()
            End If
        Catch ex As Exception
            Try
                If docu Is Nothing Then
                    OuvertureTable(db_docu, docu, "docu_data", 0)
                    IndexEnr(docu, "num_consult")
                End If
            Catch
            End Try
        End Try

        MajTMessage(TMessage, message & " - Mise à jour des bases d'Teltarex (BaseDocu)")
        ' The size check only warns, and start-up continues. Example: a file of 2,000,000,000
        ' bytes is shown as "1.863 Go".
        If FileLen(NomCompletBaseDocu) > 1932735283 Then
            avertissement = "AVERTISSEMENT BASEDOCU.MDB : "
            avertissement = avertissement & "Taille: " & Microsoft.VisualBasic.Compatibility.VB6.Format(FileLen(NomCompletBaseDocu) / 1073741824, "0.000") & " Go" & CrLf
            avertissement = avertissement & CrLf
            avertissement = avertissement & "Veuillez contacter la Hotline d'Teltarex pour modifier le paramétrage de cette base"

            MsgBox(avertissement, MsgBoxStyle.Critical, "Controle BaseDocu")
        End If

        MajTMessage(TMessage, message & " - Mise à jour des bases d'Teltarex (Glossaire)")
        maj_marque_glossaire()

        MajTMessage(TMessage, message & " - Mise à jour des bases d'Teltarex (Médicaments")
        MajMedBis()
        CorrectionBugBaseMed()


        MajTMessage(TMessage, message & " - Mise à jour des bases d'Teltarex (Listes personnelles)")
        ' The flag key uses integer division. NumMedecin 1234 gives "FlgInitCacheBase12". The
        ' first run for a key writes the flag and does a full rebuild (True).
        If Not LecIniBool("init", "FlgInitCacheBase" & (Medecin.NumMedecin \ 100), 0) Then
            EcritureFichierIni(True, "init", "FlgInitCacheBase" & (Medecin.NumMedecin \ 100))
            MajCacheBasemedEtBaseloc(True)
        Else
            MajCacheBasemedEtBaseloc()
        End If


        FonctionsCommunesIxraNixTeltarex.initialiserDossierPatient(NomCompletAppIni)
        interface_entree_generale_librairie.charger_donnees_complementaires()

        ' The flag is read from the "init" section, with 0 as the default.
        FlgSimuTLAPDT = LecIniBool("init", "FlgSimuTLAPDT", 0)

        MajTMessage(TMessage, message & " - Teltarex controle les variables Physiologiques")
        ModificationBaseVariablesPhysio()
        Try
            ' Only the references are dropped here. Nothing closes the base or recordset
            ' explicitly.
            If recbase IsNot Nothing Then recbase = Nothing
        Catch E As Exception
        End Try
        Try
            If baseacces IsNot Nothing Then baseacces = Nothing
        Catch E As Exception
        End Try
        MajTMessage(TMessage, message)

        ' Restores the cursor saved when the sub started.
        Cursor.Current = mescurseurs

    End Sub

    ''' <summary>
    ''' Both ByRef outputs start False. adrActive needs a CPS card, activer_Adr equal to 1 (the
    ''' default) and TLSi_AssertionLibrary2.dll in the application folder. validerLancement is set
    ''' only when statutAdr is still pasInit.
    ''' </summary>
    Public Sub initialiserAdr(ByRef adrActive As Boolean, differencesAdrFrmVisible As Boolean, ByRef validerLancement As Boolean)
        adrActive = False
        validerLancement = False
        ' With no card present, the sub leaves both outputs False and does not read the ini.
        If cpspresente = 0 Then
            Exit Sub
        End If
        ' A missing key or file yields the default 1, so ADR is on unless the setting is
        ' explicitly something else.
        Dim resultatAdr As Integer = GetPrivateProfileint("general", "activer_Adr", 1, tcecini)

        If File.Exists(My.Application.Info.DirectoryPath & "\TLSi_AssertionLibrary2.dll") And resultatAdr = 1 Then
            adrActive = True

            If differencesAdrFrmVisible Then
                ' This runs before the status test, so the vitale interface is updated even when
                ' the launch is not validated.
                interface_entree_vitale.mettreAJourAvecAdr(False)
            End If

            ' Any status other than pasInit returns with adrActive True and validerLancement
            ' False.
            If Not Structures_publiques_services.statutAdr = Structures_publiques_services.statutAdrType.pasInit Then
                Exit Sub
            Else
                Structures_publiques_services.statutAdr = Structures_publiques_services.statutAdrType.pasInit
                validerLancement = True
            End If
        End If
    End Sub
End Module
