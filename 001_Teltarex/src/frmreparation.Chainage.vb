' Rebuilds the patient, consultation, document and variable bases by copying each one's
' counterpart from RepertoireEtalon to a fixed temp file, then filling those copies table by table
' with the records from the live bases. The routines run in dependency order: patients,
' consultations, invoices, receipts, payments, FSE and DRE chains, then the generic
' ControleChainage tables. Each step reopens the table it just filled in the temp base and hands
' it to the next step, so reordering the steps changes what gets copied. The routines share
' entete_warning, ProgressBar and t_table as form-level state. At the end the live files are
' renamed to ".old" and the temp files take their names.
Option Compare Text

Imports Microsoft.VisualBasic.PowerPacks
Imports DAO
Imports Teleservices

Imports System.Data.OleDb


Imports System.Windows.Forms

Imports Microsoft.Web.WebView2.Core
Imports System.IO.Compression
Imports Microsoft.Web.WebView2.WinForms
Imports System.Random
Imports System.Security.AccessControl
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.CallType

Imports Vidal.PalKomen
Imports AxGRAPHLib
Imports System.Management

Imports QRCoder

Imports Teltarex.frmreparation
Imports System.Runtime.InteropServices.ComTypes
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Logging
Imports System.Net.WebRequestMethods
Imports System.Xml.Serialization
Imports System.Buffer
Imports System.Xml.Schema

Partial Friend Class frmreparation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imprimante is copied into ImprimanteConfig before frmconfig is shown. It is read back after
    ''' AffichageFrm returns, and InitPrinter then applies the result to printer.
    ''' </summary>
    Public Sub config_impri()
        ImprimanteConfig = Imprimante
        AffichageFrm(frmconfig, Nothing, False)
        Imprimante = ImprimanteConfig
        InitPrinter(printer, Imprimante)
    End Sub

    ''' <summary>
    ''' Each DupliqueBase result is checked before the next copy. The first nonzero result logs the
    ''' shared warning text and skips every later step, including the renames, so the live bases
    ''' keep their names. The cursor is reset on every path because the reset sits after all the
    ''' nested Ifs.
    ''' </summary>
    Private Function chainage() As Short
        Dim error_ As Short
        Dim Tbversion As Recordset = Nothing
        Dim Tbversionnew As Recordset = Nothing

        Dim nom_pat_new As String
        Dim nom_consult_new As String
        Dim nom_docu_new As String
        Dim nom_var_new As String
        Dim flgsending As Boolean
        Dim flgreception As Boolean
        Dim flgCreateEnr As Boolean
        Dim flgverifiné As Boolean
        Dim flgmoinsun As Boolean
        Dim path_histowork As String
        Dim NomCompletBasePat_old As String
        Dim NomCompletBaseConsult_old As String
        Dim NomCompletBaseDocu_old As String
        Dim NomCompletBaseVar_old As String

        Dim dbpatold As Database = Nothing
        Dim dbconsultold As Database = Nothing
        Dim dbdocuold As Database = Nothing
        Dim dbvarold As Database = Nothing

        Dim dbpatsuppr As Database = Nothing
        Dim dbconsultsuppr As Database = Nothing
        Dim dbdocusuppr As Database = Nothing
        Dim dbvarsuppr As Database = Nothing

        Dim dbpatnew As Database = Nothing

        Dim resp As Recordset = Nothing
        Dim SepDemoResp As Integer
        Dim bc As Recordset = Nothing
        Dim SepDemobc As Integer
        Dim dd As Recordset = Nothing
        Dim SepDemodd As Integer
        Dim df As Recordset = Nothing
        Dim tbimpaye As Recordset = Nothing
        Dim tblot As Recordset = Nothing
        Dim tbfichier As Recordset = Nothing
        Dim tbfichierfse As Recordset = Nothing
        Dim tbdre As Recordset = Nothing
        Dim tblotdre As Recordset = Nothing
        Dim tbfichierdre As Recordset = Nothing

        ' Shows the wait cursor for the whole rebuild. It is set back to the default after the
        ' outermost End If.
        Cursor.Current = Cursors.WaitCursor


        path_histowork = "Chainage: " & "  Base = " & NomCompletBasePat
        ' The temp names are fixed, not unique. With RepertoireTemp ending in a separator, the
        ' patient copy is always RepertoireTemp & "basepat_.tmp". The next four lines therefore
        ' delete whatever an earlier run left at these paths before DupliqueBase writes to them.
        NomCompletBasePat_old = RepertoireTemp & "basepat_" & ".tmp"
        NomCompletBaseConsult_old = RepertoireTemp & "baseconsult_" & ".tmp"
        NomcompletBaseDocu_old = RepertoireTemp & "basedocu_" & ".tmp"
        NomCompletBaseVar_old = RepertoireTemp & "basevar_" & ".tmp"

        EffaceFichier(NomCompletBasePat_old)
        EffaceFichier(NomCompletBaseConsult_old)
        EffaceFichier(NomcompletBaseDocu_old)
        EffaceFichier(NomCompletBaseVar_old)


        ' entete_warning is form-level state. The called routines read it for their heading;
        ' CopieRecetteImpaye below logs it on entry. It must therefore be set before each call.
        entete_warning = "Creation des nouvelles bases"
        Call ajouTMessage(s_tab1 & entete_warning & CrLf, Nothing)
        '/////////////////////////////////////////   Copie de la base pat
        error_ = DupliqueBase(RechercheNomCompletBaseDansEtalon(NomCompletBasePat, RepertoireEtalon), NomCompletBasePat_old, 1)
        ' Any nonzero code counts as a failure. Only the warning is logged, and none of the later
        ' bases are copied.
        If error_ <> 0 Then
            ajout_warning(warning, Nothing)
        Else

            '/////////////////////////////////////////   Copie de la base consult
            error_ = DupliqueBase(RechercheNomCompletBaseDansEtalon(NomCompletBaseConsult, RepertoireEtalon), NomCompletBaseConsult_old, 1)
            If error_ <> 0 Then
                ajout_warning(warning, Nothing)
            Else

                '/////////////////////////////////////////   Copie de la base Docu
                error_ = DupliqueBase(RechercheNomCompletBaseDansEtalon(NomCompletBaseDocu, RepertoireEtalon), NomcompletBaseDocu_old, 1)
                If error_ <> 0 Then
                    ajout_warning(warning, Nothing)
                Else

                    '/////////////////////////////////////////   Copie de la base Var
                    error_ = DupliqueBase(RechercheNomCompletBaseDansEtalon(NomCompletBaseVar, RepertoireEtalon), NomCompletBaseVar_old, 1)
                    If error_ <> 0 Then
                        ajout_warning(warning, Nothing)
                    Else

                        '##########################################
                        OuvertureBase(dbpatnew, NomCompletBaseCom, db_exclusif, False, False, "")
                        OuvertureBase(dbpatold, NomCompletBasePat, db_exclusif, False, False, "")
                        OuvertureBase(dbpatsuppr, NomCompletBasePat_old, db_exclusif, False, False, "")
                        OuvertureBase(dbconsultold, NomCompletBaseConsult, db_exclusif, False, False, "")
                        OuvertureBase(dbconsultsuppr, NomCompletBaseConsult_old, db_exclusif, False, False, "")
                        OuvertureBase(dbdocuold, NomcompletBaseDocu, db_exclusif, False, False, "")
                        OuvertureBase(dbdocusuppr, NomcompletBaseDocu_old, db_exclusif, False, False, "")
                        OuvertureBase(dbvarold, NomCompletBaseVar, db_exclusif, False, False, "")
                        OuvertureBase(dbvarsuppr, NomCompletBaseVar_old, db_exclusif, False, False, "")

                        OuvertureTable(dbpatnew, tbMedecin, "medecin_base", 4, False, "")
                        '##########################################

BasPatient:

                        ' Patients come first because later steps receive resp, the temp copy's
                        ' patient_data, and its sep_demo property. The live patient base is the
                        ' source and the temp copy is the target.
                        entete_warning = "Controle des patients"
                        CopiePatients(dbpatold, dbpatsuppr, dbconsultold, dbvarold)
                        OuvertureTable(dbpatsuppr, resp, "patient_data", 0, False, "")
                        SepDemoResp = resp.Properties("sep_demo").Value

                        '##########################################

BasConsult:
                        entete_warning = "Controle des consultations"
                        ' Consultations are filtered against resp, the already-copied patients.
                        ' The temp consult_data then becomes bc, which drives the invoice, FSE and
                        ' DRE steps.
                        CopieConsultations(dbconsultold, dbconsultsuppr, resp, dd, SepDemoResp)
                        OuvertureTable(dbconsultsuppr, bc, "consult_data", 0, False, "")
                        SepDemobc = bc.Properties("sep_demo").Value

                        '##########################################

BasImpaye:

                        entete_warning = "Controle des factures"
                        ' Invoices are copied for the consultations in bc. The temp impaye_data
                        ' opened next feeds the receipt step.
                        CopieImpayeConsult(dbpatold, dbpatsuppr, bc, SepDemobc)

                        OuvertureTable(dbpatsuppr, tbimpaye, "impaye_data", 0, False, "")

                        '##########################################

BasRecette:

                        entete_warning = "Controle des recettes"
                        ' flgCreateEnr is declared ByVal in CopieRecetteImpaye, so the flag that
                        ' routine sets inside its loop never comes back here.
                        CopieRecetteImpaye(dbpatold, dbpatsuppr, tbimpaye, flgCreateEnr)

                        ' dd is the temp rec_data table, filled by the receipt step just above. It
                        ' and its sep_demo value feed the payment step and the generic calls
                        ' below.
                        OuvertureTable(dbpatsuppr, dd, "rec_data", 0, False, "")
                        SepDemodd = dd.Properties("sep_demo").Value

                        '##########################################

BasPaiement:
                        entete_warning = "Controle des paiements"
                        CopiePaiements(dbpatold, dbpatsuppr, dd, SepDemodd)
                        OuvertureTable(dbpatsuppr, df, "paiement_data", 0, False, "")
                        '##########################################

ControleImpayeRecette:

                        entete_warning = "Controle des factures, des reliquats et des trop percu"
                        ' Invoices, remainders and overpayments are checked after both invoices
                        ' and receipts are in the temp base. The check runs on the temp base only.
                        ControleImpayeRecette(dbpatsuppr, dd)

                        '##########################################

Fse:

                        entete_warning = "Controle des Fse"
                        ' The FSE chain goes consultation to FSE, then FSE to lot, then lot to
                        ' file. Each step gets the temp table that the previous step filled.
                        ControleConsultFse(dbpatold, dbpatsuppr, bc)

                        OuvertureTable(dbpatsuppr, tbfichier, "fse_data", 0, False, "")

                        entete_warning = "Controle des Lots de Fse"
                        ControleLotFse(dbpatold, dbpatsuppr, tbfichier)

                        OuvertureTable(dbpatsuppr, tblot, "lot_fse_data", 0, False, "")

                        entete_warning = "Controle des Fichiers de Fse"
                        ControleFichierFse(dbpatold, dbpatsuppr, tblot)

                        OuvertureTable(dbpatsuppr, tbfichierfse, "fichier_fse_data", 0, False, "")

                        '##########################################

Dre:

                        entete_warning = "Controle des Dre"
                        ControleConsultDre(dbpatold, dbpatsuppr, bc)

                        OuvertureTable(dbpatsuppr, tbdre, "dre_data", 0, False, "")

                        '##########################################

LotDre:

                        ' From here on every step calls ControleChainage with the same bases and
                        ' tables; only the flags and the table name change. The flags stay as set
                        ' until the next group resets them. For the DRE lots and files they are:
                        ' verified off, reception off, moinsun on.
                        flgverifiné = False
                        flgreception = False
                        flgmoinsun = True
                        flgsending = False
                        flgCreateEnr = False
                        entete_warning = "Controle des lots de DRE"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "lot_dre_data")

                        OuvertureTable(dbpatsuppr, tblotdre, "lot_dre_data", 0, False, "")


                        '##########################################

FichierDre:

                        entete_warning = "Controle des Fichiers DRE"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "fichier_dre_data")

                        OuvertureTable(dbpatsuppr, tbfichierdre, "fichier_dre_data", 0, False, "")

                        '##########################################

Arl:
                        ' The ARL, RSP, invoice counter, mutuelle and Smtp tables all run with
                        ' every flag False. flgsending and flgCreateEnr are False in every group
                        ' of this method.
                        flgverifiné = False
                        flgreception = False
                        flgmoinsun = False

                        flgsending = False
                        flgCreateEnr = False

                        entete_warning = "Controle des Arl"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "arl_fse_data")

                        entete_warning = "Controle des Lot Arl"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "fichier_arl_fse_data")


                        '##########################################

Rsp:
                        entete_warning = "Controle des Rsp"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "rsp_fse_data")

                        entete_warning = "Controle des Lot Rrs"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "fichier_rsp_fse_data")

                        '##########################################

Compteur_ssv:

                        entete_warning = "Controle du compteur de facture"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "compteur_ssv")

                        '##########################################

Mutuelle:

                        entete_warning = "Controle des mutuelles/AMC"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "mutuelle_data")

                        '##########################################

UseSmtp:
                        entete_warning = "Controle des messages Smtp"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "smtp_data")

                        '##########################################

BasConsultLien:
                        ' Protocols and variables run with verified and moinsun on, reception off.
                        flgverifiné = True
                        flgreception = False
                        flgmoinsun = True
                        flgsending = False
                        flgCreateEnr = False
                        entete_warning = "Controle des protocoles"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "dossier_data")

                        entete_warning = "Controle des variables"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "var_data")

                        '##########################################

BasResultatBio:
                        ' Reception is turned on here as well. That setting holds for the biology,
                        ' document, protocol-sheet, imaging and documentary tables that follow.
                        flgverifiné = True
                        flgreception = True
                        flgmoinsun = True

                        flgsending = False
                        flgCreateEnr = False
                        entete_warning = "Controle des résultats de biologie"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "bio_data")

                        '##########################################

BasDocu:
                        entete_warning = "Controle des documents"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "docu_data")

                        entete_warning = "Controle des feuillets des protocoles"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "feuillet_data")

                        '##########################################

BasImage:
                        entete_warning = "Controle des résultats d'imagerie"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "image_data")

                        '##########################################

BasDessin:
                        entete_warning = "Controle des documentaires"
                        ControleChainage(dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr, dbpatold, dbpatsuppr, resp, bc, dd, tbimpaye, flgverifiné, SepDemoResp, flgreception, SepDemobc, flgsending, SepDemodd, flgCreateEnr, flgmoinsun, "dessin_data")

                        ' Clears the progress bar and the table label left by the last table step
                        ' before the version copy starts.
                        MajProgressBar(0, ProgressBar)
                        t_table.Text = ""

                        '////////////////////////////////////////////////////////////////////////////////////////////////

                        '#######################
                        entete_warning = "Controle version "
                        Call ajouTMessage(s_tab1 & entete_warning & CrLf, Nothing)
                        ' Each temp base's version table is emptied and refilled with the live
                        ' base's rows, read in "num" order. The rebuilt base thus keeps the live
                        ' base's version rows, not those of its template. The same pattern repeats
                        ' for the consult, docu and var bases.
                        OuvertureTable(dbpatold, Tbversionnew, "version", 4, False, "")
                        OuvertureTable(dbpatsuppr, Tbversion, "version", 0, False, "")
                        basSQL.SqlDelete(dbpatsuppr, "version", "", 0)
                        IndexEnr(Tbversionnew, "num")

                        While Tbversionnew.EOF = False
                            ' Each live row is copied field by field into a new temp row. The loop
                            ' stops at EOF, so an empty live table leaves the temp table empty.
                            AddNewEnr(Tbversion, 0)
                            CopieChamps(Tbversionnew, Tbversion)

                            UpdateEnr(Tbversion, False)
                            Tbversionnew.MoveNext()
                        End While
                        Tbversionnew.Close()
                        Tbversion.Close()

                        OuvertureTable(dbconsultold, Tbversionnew, "version", 4, False, "")
                        OuvertureTable(dbconsultsuppr, Tbversion, "version", 0, False, "")
                        basSQL.SqlDelete(dbconsultsuppr, "version", "", 0)
                        IndexEnr(Tbversionnew, "num")

                        While Tbversionnew.EOF = False
                            AddNewEnr(Tbversion, 0)
                            CopieChamps(Tbversionnew, Tbversion)
                            UpdateEnr(Tbversion, False)
                            Tbversionnew.MoveNext()
                        End While
                        Tbversionnew.Close()
                        Tbversion.Close()

                        OuvertureTable(dbdocuold, Tbversionnew, "version", 4, False, "")
                        OuvertureTable(dbdocusuppr, Tbversion, "version", 0, False, "")
                        basSQL.SqlDelete(dbdocusuppr, "version", "", 0)
                        IndexEnr(Tbversionnew, "num")

                        While Tbversionnew.EOF = False
                            AddNewEnr(Tbversion, 0)
                            CopieChamps(Tbversionnew, Tbversion)
                            UpdateEnr(Tbversion, False)
                            Tbversionnew.MoveNext()
                        End While
                        Tbversionnew.Close()
                        Tbversion.Close()

                        OuvertureTable(dbvarold, Tbversionnew, "version", 4, False, "")
                        OuvertureTable(dbvarsuppr, Tbversion, "version", 0, False, "")
                        basSQL.SqlDelete(dbvarsuppr, "version", "", 0)
                        IndexEnr(Tbversionnew, "num")

                        While Tbversionnew.EOF = False
                            AddNewEnr(Tbversion, 0)
                            CopieChamps(Tbversionnew, Tbversion)
                            UpdateEnr(Tbversion, False)
                            Tbversionnew.MoveNext()
                        End While
                        Tbversionnew.Close()
                        Tbversion.Close()

                        ' compare_num_enr receives each live base with its rebuilt copy. It runs
                        ' before the bases are closed and renamed.
                        InitWorkTeltarex()
                        compare_num_enr(NomCompletBasePat, NomCompletBasePat_old)
                        compare_num_enr(NomCompletBaseConsult, NomCompletBaseConsult_old)
                        compare_num_enr(NomCompletBaseDocu, NomcompletBaseDocu_old)
                        compare_num_enr(NomCompletBaseVar, NomCompletBaseVar_old)

                        ' The renames below run only after this call and the closing of the bases
                        ' opened here. A base file still open cannot be renamed.
                        For Each db As Database In {dbpatnew, dbpatold, dbpatsuppr, dbconsultold, dbconsultsuppr, dbdocuold, dbdocusuppr, dbvarold, dbvarsuppr}
                            db.Close()
                        Next
                        FermerBasesTeltarex()

                        ' The name is built by dropping the last three characters and adding
                        ' "old". For a live file "D:\Base\pat.xdb" this gives "D:\Base\pat.old".
                        ' The lock name then drops four characters from that, giving
                        ' "D:\Base\pat_.xdb". The derivation relies on a three-letter extension.
                        nom_pat_new = Strings.Left(NomCompletBasePat, Len(NomCompletBasePat) - 3) & "old"
                        EffaceFichier(nom_pat_new) 'suprim un fichier old qui existerait avant
                        EffaceFichier(Strings.Left(nom_pat_new, Len(nom_pat_new) - 4) & "_.xdb") 'efface verrou
                        ' The live file is renamed to ".old" before the temp file takes its name.
                        ' The reverse order would collide with the still-present live file. The
                        ' same three steps repeat for the consult, docu and var bases.
                        RenommeFichier(NomCompletBasePat, nom_pat_new)
                        RenommeFichier(NomCompletBasePat_old, NomCompletBasePat)

                        nom_consult_new = Strings.Left(NomCompletBaseConsult, Len(NomCompletBaseConsult) - 3) & "old"
                        EffaceFichier(nom_consult_new) 'suprim un fichier old qui existerait avant
                        EffaceFichier(Strings.Left(nom_consult_new, Len(nom_consult_new) - 4) & "_.xdb") 'efface verrou
                        RenommeFichier(NomCompletBaseConsult, nom_consult_new)
                        RenommeFichier(NomCompletBaseConsult_old, NomCompletBaseConsult)

                        nom_docu_new = Strings.Left(NomCompletBaseDocu, Len(NomCompletBaseDocu) - 3) & "old"
                        EffaceFichier(nom_docu_new) 'suprim un fichier old qui existerait avant
                        EffaceFichier(Strings.Left(nom_docu_new, Len(nom_docu_new) - 4) & "_.xdb") 'efface verrou
                        RenommeFichier(NomCompletBaseDocu, nom_docu_new)
                        RenommeFichier(NomcompletBaseDocu_old, NomCompletBaseDocu)

                        nom_var_new = Strings.Left(NomCompletBaseVar, Len(NomCompletBaseVar) - 3) & "old"
                        EffaceFichier(nom_var_new) 'suprim un fichier old qui existerait avant
                        EffaceFichier(Strings.Left(nom_var_new, Len(nom_var_new) - 4) & "_.xdb") 'efface verrou
                        RenommeFichier(NomCompletBaseVar, nom_var_new)
                        RenommeFichier(NomCompletBaseVar_old, NomCompletBaseVar)
                    End If
                End If
            End If
        End If
        Cursor.Current = Cursors.Default
    End Function

    ''' <summary>
    ''' Copies, from the live patient base into the rebuilt one, every receipt referenced by an
    ''' invoice in tbimpaye. It also copies the live invoice whose origin is that receipt (type 2,
    ''' else type 3). Invoices copied this way can reference further receipts, so whole passes over
    ''' tbimpaye repeat until one pass adds no invoice. A receipt number that cannot be resolved is
    ''' logged and set to zero on the invoice.
    ''' </summary>
    Public Sub CopieRecetteImpaye(ByVal dbpatold As Database, ByVal dbpatnew As Database, ByVal tbimpaye As Recordset, ByVal flgajoutimpaye As Boolean)

        Dim tbRecOld As Recordset = Nothing
        Dim tbRecNew As Recordset = Nothing
        Dim tbImpayeOld As Recordset = Nothing
        Dim tbImpayeNew As Recordset = Nothing
        Dim num_recette As Integer

        ' Logs the heading the caller put in entete_warning.
        Call ajouTMessage(s_tab1 & entete_warning & CrLf, Nothing)

        ' The live receipts are opened with mode 4, while the other three tables use mode 0, the
        ' mode this file uses for the temp tables it writes. Both live tables are only read by the
        ' code below.
        OuvertureTable(dbpatold, tbRecOld, "rec_data", 4, False, "")
        OuvertureTable(dbpatnew, tbRecNew, "rec_data", 0, False, "")
        OuvertureTable(dbpatold, tbImpayeOld, "impaye_data", 0, False, "")
        OuvertureTable(dbpatnew, tbImpayeNew, "impaye_data", 0, False, "")
        ' In dev mode, once the rebuilt rec_data already holds more than 10 records, the tables
        ' are closed and the whole copy is skipped.
        If FlgDev And tbRecNew.RecordCount > 10 Then
            tbRecOld.Close()
            tbRecNew.Close()
            tbImpayeOld.Close()
            tbImpayeNew.Close()
            Exit Sub
        End If

        ' The bar starts at the invoice count and is raised at the end of the loop whenever a
        ' copied invoice number is larger.
        InitProgressBar(tbimpaye.RecordCount, ProgressBar, 0)

        t_table.Text = "Recette_data"
        IndexEnr(tbRecOld, "num")
        IndexEnr(tbRecNew, "num")
        IndexEnr(tbImpayeNew, "num")
        ' The live invoices are indexed by origin so that the type 2 and type 3 seeks below can
        ' find the invoice that a receipt produced.
        IndexEnr(tbImpayeOld, "type_origine-num_origine")

        ' Each pass scans tbimpaye from the start. The loop can only end once a pass adds nothing.
        ' An invoice is added only when its num is missing from the rebuilt table, so each invoice
        ' is added at most once and the passes run out.
        Do

            ' The ByVal parameter is reused as the per-pass flag, so the caller's value is
            ' overwritten before any use.
            flgajoutimpaye = False
            MajProgressBar(0, ProgressBar)

            IndexEnr(tbimpaye, "num")
            ' Seeking num > 1 starts each pass after record 1. The loop also stops if that seek
            ' finds nothing, which covers an empty table.
            SeekEnr(tbimpaye, ">", 1, Nothing, Nothing, Nothing, Nothing)
            Do While tbimpaye.EOF = False And tbimpaye.NoMatch = False

                ' Skips the row whose num equals the table's sep_demo property.
                If tbimpaye.Fields("num").Value <> tbimpaye.Properties("sep_demo").Value Then
                    num_recette = tbimpaye.Fields("num_recette").Value
                    ' A zero receipt number is an unpaid invoice and is left as it is. Or does not
                    ' short-circuit, so the Seek runs for every other receipt number. When it matches, it
                    ' leaves tbRecOld on the receipt that the ElseIf branch copies. Receipt num 1
                    ' and the live table's sep_demo row are treated as missing, like a receipt
                    ' that cannot be found.
                    If num_recette = 0 Then
                    ElseIf num_recette = 1 Or num_recette = tbRecOld.Properties("sep_demo").Value Or Not SeekEnr(tbRecOld, "=", num_recette, Nothing, Nothing, Nothing, Nothing) Then
                        ' For example, invoice 57 with receipt 1 logs "La recette n° 1 de la
                        ' facture n° 57 n'existe pas". The invoice then gets num_recette 0, and
                        ' because the local is zeroed too, the invoice lookup below is skipped.
                        Call ajout_warning("La recette n° " & num_recette & " de la facture n° " & tbimpaye.Fields("num").Value & " n'existe pas" & CrLf, Nothing)
                        num_recette = 0
                        Call warning_impaye(tbimpaye)
                        EditEnr(tbimpaye, Nothing)
                        tbimpaye.Fields("num_recette").Value = 0
                        UpdateEnr(tbimpaye, False)
                    ElseIf Not SeekEnr(tbRecNew, "=", num_recette, Nothing, Nothing, Nothing, Nothing) Then 'test pour ne pas avoir de doublon dans la base
                        'déja copié a part = a 1 => ne pas le copier
                        AddNewEnr(tbRecNew, 0)
                        ' Copies the live receipt that the Seek above left current into the new
                        ' row. update_tb2 then takes the new row.
                        CopieChamps(tbRecOld, tbRecNew)
                        Call update_tb2(tbRecNew)
                    End If
                    ' Only a receipt that was found, whether copied now or earlier, reaches this
                    ' point. The live invoice produced by that receipt is looked up by origin type
                    ' 2 first, then type 3.
                    If num_recette > 0 Then
                        If tbRecNew.Fields("num_medecin").Value \ 100 <> tbimpaye.Fields("num_medecin").Value \ 100 Then
                        End If
                        If Not SeekEnr(tbImpayeOld, "=", 2S, num_recette, Nothing, Nothing, Nothing) Then
                            SeekEnr(tbImpayeOld, "=", 3S, num_recette, Nothing, Nothing, Nothing)
                        End If
                        ' NoMatch reflects the last seek run: the type 3 seek when type 2 failed,
                        ' otherwise the successful type 2 seek.
                        If Not NoMatch(tbImpayeOld) Then
                            ' The invoice is copied only when its num is absent from the rebuilt
                            ' table. Setting flgajoutimpaye then forces another pass, so that
                            ' invoice's own receipt is processed too.
                            If Not SeekEnr(tbImpayeNew, "=", tbImpayeOld.Fields("num").Value, Nothing, Nothing, Nothing, Nothing) Then
                                AddNewEnr(tbImpayeNew, 0)
                                CopieChamps(tbImpayeOld, tbImpayeNew)
                                UpdateEnr(tbImpayeNew, True)
                                flgajoutimpaye = True
                                If ProgressBar.Maximum < tbImpayeNew.Fields("num").Value Then
                                    ProgressBar.Maximum = tbImpayeNew.Fields("num").Value
                                End If
                            End If
                        End If
                    End If
                End If
                IncProgressBar(ProgressBar)
                ' Lets the form repaint the progress bar during long passes.
                Application.DoEvents()
                tbimpaye.MoveNext()
            Loop
            If flgajoutimpaye = False Then
                Exit Do
            End If
        Loop


        ' All four tables opened here are closed. tbimpaye belongs to the caller and stays open.
        tbRecOld.Close()
        tbRecNew.Close()
        tbImpayeOld.Close()
        tbImpayeNew.Close()

    End Sub

End Class
