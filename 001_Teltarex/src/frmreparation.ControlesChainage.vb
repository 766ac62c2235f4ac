' Rebuilds and repairs the links between data tables, logging each correction through
' ajout_warning. ControleChainage copies the rows of an old table with num above 1 into the
' matching new table, skipping the row numbered like the table's sep_demo property. It checks each
' copied row's patient, consultation, doctor, receipt and unpaid links against recordsets the
' caller supplies, moves broken links to fallback numbers, and then hands the row to update_tb2.
' ControleFseDre repairs FSE or DRE invoices in place, and ControlePaiement deletes payments that
' have no receipt and realigns their deposit dates. Each routine writes a warning header first,
' sizes ProgressBar from the record count, and calls DoEvents on every record.
Option Compare Text

Imports System.IO.Compression
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports Teleservices

Partial Friend Class frmreparation

    Inherits System.Windows.Forms.Form
#Region "CTRL1"
    ''' <summary>
    ''' The flags choose which checks run. They always run in the same order: patient, consultation,
    ''' doctor, receipt, unpaid. The NumSepdemo values are the separator numbers treated as invalid
    ''' links. The unpaid check reads its separator from tbimpaye instead of taking a parameter.
    ''' </summary>
    Sub ControleChainage(ByVal dbConsultOld As DAO.Database, ByVal dbConsultNew As DAO.Database, ByVal dbDocuOld As DAO.Database, ByVal dbDocuNew As DAO.Database, ByVal dbVarOld As DAO.Database, ByVal dbVarNew As DAO.Database, ByVal dbpatOld As DAO.Database, ByVal dbpatNew As DAO.Database, ByVal tbpatient As DAO.Recordset, ByVal tbconsult As DAO.Recordset, ByVal tbrecette As DAO.Recordset, ByVal tbimpaye As DAO.Recordset, ByVal flg_patient As Boolean, ByVal NumSepdemopatient As Integer, ByVal flg_consult As Boolean, ByVal NumSepdemoconsult As Integer, ByVal flg_recette As Boolean, ByVal NumSepdemorecette As Integer, ByVal flg_impaye As Boolean, ByVal flg_medecin As Boolean, ByVal NomTable As String)
        Dim tbOld As DAO.Recordset = Nothing
        Dim tbNew As DAO.Recordset = Nothing
        Dim flgext As Boolean
        Dim NumMedecin As Integer
        Dim Resultat_Recherche As Boolean
        Dim stitre As String
        Dim sLog As String
        stitre = BasSysteme.s_tab1 & entete_warning & BasChaine.CrLf
        ajouTMessage(stitre, Nothing)
        ' Under Option Compare Text these name tests ignore case. Any name other than the three
        ' listed is opened from the patient databases.
        If NomTable = "consult_data" Then
            BaseUtil.OuvertureTable(dbConsultOld, tbOld, NomTable, 4, False, "")
            BaseUtil.OuvertureTable(dbConsultNew, tbNew, NomTable, 0, False, "")
        ElseIf NomTable = "docu_data" Then
            BaseUtil.OuvertureTable(dbDocuOld, tbOld, NomTable, 4, False, "")
            BaseUtil.OuvertureTable(dbDocuNew, tbNew, NomTable, 0, False, "")
        ElseIf NomTable = "var_data" Then
            BaseUtil.OuvertureTable(dbVarOld, tbOld, NomTable, 4, False, "")
            BaseUtil.OuvertureTable(dbVarNew, tbNew, NomTable, 0, False, "")
        Else
            BaseUtil.OuvertureTable(dbpatOld, tbOld, NomTable, 4, False, "")
            BaseUtil.OuvertureTable(dbpatNew, tbNew, NomTable, 0, False, "")
        End If

        ' In development mode, a new table that already holds more than 10 rows is left untouched,
        ' and both recordsets are closed before leaving.
        If fonctionsCommunes.FlgDev And tbNew.RecordCount > 10 Then
            tbOld.Close()
            tbNew.Close()
            Exit Sub
        End If

        fonctionsCommunes.InitProgressBar(tbOld.RecordCount, ProgressBar, 0)
        t_table.Text = NomTable
        ' The seek starts at the first num greater than 1. If there is no such row, NoMatch is set
        ' and the loop body never runs.
        BaseUtil.IndexEnr(tbOld, "num")
        BaseUtil.SeekEnr(tbOld, ">", 1, Nothing, Nothing, Nothing, Nothing)

        While Not (tbOld.EOF Or tbOld.NoMatch)

            ' The sep_demo row is not copied, but it still advances the progress bar.
            If tbOld.Fields("num").Value <> tbOld.Properties("sep_demo").Value Then

                ' The pending new row holds every copied field. The checks below edit it before
                ' update_tb2 receives it.
                BaseUtil.AddNewEnr(tbNew, 0)
                BaseUtil.CopieChamps(tbOld, tbNew)
                If flg_patient Then

                    ' No index is set on tbpatient here, so this seek relies on the one the caller
                    ' set. The position it leaves is also read by the consultation log message
                    ' further down.
                    BaseUtil.SeekEnr(tbpatient, "=", tbNew.Fields("num_patient").Value, Nothing, Nothing, Nothing, Nothing)

                    Select Case tbNew.Name

                        Case "docu_data"
                            ' A document with patient 0 is detached from its consultation. StopDev
                            ' is called first with an empty log.
                            If tbNew.Fields("num_patient").Value = 0 And tbNew.Fields("num_consult").Value <> 0 Then
                                sLog = ""
                                fonctionsCommunes.StopDev(sLog)
                                tbNew.Fields("num_consult").Value = 0
                            End If
                            ' For docu_data, patient 0 is rejected only when the seek fails. Other
                            ' tables reject 0 and 1 outright.
                            flgext = tbNew.Fields("num_patient").Value = 1 Or tbNew.Fields("num_patient").Value = NumSepdemopatient Or NoMatch(tbpatient)
                        Case Else
                            flgext = tbNew.Fields("num_patient").Value <= 1 Or tbNew.Fields("num_patient").Value = NumSepdemopatient Or NoMatch(tbpatient)
                    End Select
                    If flgext Then

                        sLog = s_nom_table(tbNew) & " n'est pas dans un dossier Patient valide (" & tbNew.Fields("num_patient").Value & ")" & BasChaine.CrLf
                        ajout_warning(sLog, Nothing)
                        warning_commun(tbNew)
                        ' An orphaned row moves to the patient one below tbpatient's sep_demo. For
                        ' example, a sep_demo of 5000 gives num_patient 4999.
                        tbNew.Fields("num_patient").Value = tbpatient.Properties("sep_demo").Value - 1
                        sLog = s_nom_table(tbNew) & " est mis(e) en attente dans le dossier du Patient @Patient Inconnu n° " & tbNew.Fields("num_patient").Value & BasChaine.CrLf
                        ajout_warning(sLog, Nothing)

                    End If
                End If

                If flg_consult Then

                    ' tbconsult is also sought with the caller's index. num_consult may already
                    ' have been cleared to 0 by the docu_data rule above.
                    BaseUtil.SeekEnr(tbconsult, "=", tbNew.Fields("num_consult").Value, Nothing, Nothing, Nothing, Nothing)

                    Select Case tbNew.Name

                        Case "docu_data"
                            If tbNew.Fields("num_patient").Value = 0 And tbNew.Fields("num_consult").Value <> 0 Then
                                sLog = ""
                                fonctionsCommunes.StopDev(sLog)
                                tbNew.Fields("num_consult").Value = 0
                            End If
                            flgext = tbNew.Fields("num_consult").Value = NumSepdemoconsult Or NoMatch(tbconsult)
                        Case "bio_data", "image_data"
                            ' A bio_data or image_data row whose saisie is False loses its
                            ' consultation link before being checked.
                            If tbNew.Fields("saisie").Value = False And tbNew.Fields("num_consult").Value <> 0 Then
                                sLog = ""
                                fonctionsCommunes.StopDev(sLog)
                                tbNew.Fields("num_consult").Value = 0
                            End If
                            flgext = tbNew.Fields("num_consult").Value = NumSepdemoconsult Or NoMatch(tbconsult)

                        Case Else
                            ' Other tables treat num_consult 0 as a missing link.
                            flgext = tbNew.Fields("num_consult").Value = 0 Or tbNew.Fields("num_consult").Value = NumSepdemoconsult Or NoMatch(tbconsult)
                    End Select

                    If flgext Then

                        sLog = s_nom_table(tbNew) & " n'est pas relié avec une consultation" & BasChaine.CrLf
                        ajout_warning(sLog, Nothing)
                        warning_commun(tbNew)
                        ' The number reported comes from the row tbpatient currently sits on,
                        ' which is where the patient seek above left it when flg_patient is set.
                        sLog = s_nom_table(tbNew) & " est mis(e) en attente dans le dossier du Patient n° " & tbpatient.Fields("num").Value & BasChaine.CrLf
                        ajout_warning(sLog, Nothing)
                        warning_patient()
                        ' A broken consultation link is redirected to consultation 1.
                        tbNew.Fields("num_consult").Value = 1

                    End If
                End If
                If flg_medecin Then

                    BaseUtil.IndexEnr(tbMedecin, "num")
                    ' tbMedecin is re-indexed on every row. Doctor numbers below 100 count as
                    ' invalid even when they exist.
                    BaseUtil.SeekEnr(tbMedecin, "=", tbNew.Fields("num_medecin").Value, Nothing, Nothing, Nothing, Nothing)

                    Resultat_Recherche = tbNew.Fields("num_medecin").Value < 100 Or NoMatch(tbMedecin)
                    If Resultat_Recherche Then

                        sLog = s_nom_table(tbNew) & " est en relation avec un medecin non valide (" & tbNew.Fields("num_medecin").Value & ")" & BasChaine.CrLf
                        ajout_warning(sLog, Nothing)
                        warning_commun(tbNew)
                        ' The replacement is Medecin.NumMedecin raised to at least 100: 42 becomes
                        ' 100 and 150 stays 150. SelEnrTb then positions tbMedecin on it so its
                        ' nom and prenom can be logged.
                        NumMedecin = Medecin.NumMedecin
                        If NumMedecin < 100 Then NumMedecin = 100
                        SelEnrTb(NumMedecin, tbMedecin, IdErreurSelEnrTbMessageEtEnr0, "")
                        tbNew.Fields("num_medecin").Value = NumMedecin
                        sLog = s_nom_table(tbNew) & " est mis(e) en relation avec le medecin " + tbMedecin.Fields("nom").Value + "   " + tbMedecin.Fields("prenom").Value + BasChaine.CrLf
                        ajout_warning(sLog, Nothing)

                    End If

                End If


                If flg_recette Then

                    BaseUtil.IndexEnr(tbrecette, "num")
                    BaseUtil.SeekEnr(tbrecette, "=", tbNew.Fields("num_recette").Value, Nothing, Nothing, Nothing, Nothing)
                    ' Receipt numbers 0 and 1, the separator number and unknown numbers are all
                    ' replaced by receipt 1.
                    If tbNew.Fields("num_recette").Value <= 1 Or tbNew.Fields("num_recette").Value = NumSepdemorecette Or NoMatch(tbrecette) Then

                        sLog = s_nom_table(tbNew) & " n'est pas relié avec une recette valide" & BasChaine.CrLf
                        ajout_warning(sLog, Nothing)
                        warning_commun(tbNew)
                        sLog = s_nom_table(tbNew) & " n'est plus relié avec une recette" & BasChaine.CrLf
                        ajout_warning(sLog, Nothing)
                        warning_patient()
                        tbNew.Fields("num_recette").Value = 1

                    End If

                End If

                If flg_impaye Then

                    BaseUtil.IndexEnr(tbimpaye, "num")
                    BaseUtil.SeekEnr(tbimpaye, "=", tbNew.Fields("num_impaye").Value, Nothing, Nothing, Nothing, Nothing)

                    If tbNew.Fields("num_impaye").Value <= 1 Or tbNew.Fields("num_impaye").Value = tbimpaye.Properties("sep_demo").Value Or NoMatch(tbimpaye) Then

                        sLog = s_nom_table(tbNew) & " n'est pas relié avec un impaye" & BasChaine.CrLf
                        ajout_warning(sLog, Nothing)
                        warning_commun(tbNew)
                        ' On a bad unpaid link the row is not passed to update_tb2, unlike every
                        ' other path, and the log reports it as deleted.
                        sLog = s_nom_table(tbNew) & " est effacée" & BasChaine.CrLf
                        ajout_warning(sLog, Nothing)
                    Else
                        update_tb2(tbNew)
                    End If

                Else

                    ' Without the unpaid check, every copied row reaches update_tb2 once the
                    ' enabled checks have edited it.
                    update_tb2(tbNew)


                End If
            End If

            BaseUtil.IncProgressBar(ProgressBar)
            System.Windows.Forms.Application.DoEvents()

            tbOld.MoveNext()

        End While

        ' Only the two recordsets opened here are closed. The reference recordsets passed in stay
        ' open for the caller.
        tbOld.Close()
        tbNew.Close()

    End Sub
#End Region

#Region "CTRL3"
    ''' <summary>
    ''' sParam names the invoice table. tbfsedre and tblotfsedre are opened here and closed at the
    ''' end, while tbconsult must already be open. Code changes are written to consult_data in
    ''' dbconsultnew.
    ''' </summary>
    Sub ControleFseDre(ByVal dbpatold As DAO.Database, ByVal dbpatnew As DAO.Database, ByVal dbconsultnew As DAO.Database, ByVal tbfsedre As DAO.Recordset, ByVal tblotfsedre As DAO.Recordset, ByVal tbconsult As DAO.Recordset, ByVal sParam As String)

        Dim sLog As String = ""
        Dim stitre As String
        stitre = BasSysteme.s_tab1 & entete_warning & BasChaine.CrLf
        ajouTMessage(stitre, Nothing)
        BaseUtil.OuvertureTable(dbpatnew, tbfsedre, sParam, 0, False, "")

        ' Any sParam other than fse_data takes its batches from lot_dre_data.
        If sParam = "fse_data" Then
            BaseUtil.OuvertureTable(dbpatnew, tblotfsedre, "lot_fse_data", 0, False, "")
        Else
            BaseUtil.OuvertureTable(dbpatnew, tblotfsedre, "lot_dre_data", 0, False, "")
        End If

        ' MoveLast fills RecordCount for the progress bar, and MoveFirst then restarts the scan.
        tbfsedre.MoveLast(0)

        fonctionsCommunes.InitProgressBar(tbfsedre.RecordCount, ProgressBar, 0)
        t_table.Text = sParam
        tbfsedre.MoveFirst()

        While Not tbfsedre.EOF

            ' Only invoices numbered above sep_demo are checked. Lower ones are only counted on
            ' the progress bar.
            If tbfsedre.Fields("num").Value > tbfsedre.Properties("sep_demo").Value Then

                ' Each missing reference gets its own edit and update. An unknown doctor becomes
                ' 100, an unknown patient 0 and an unknown batch 0.
                If TestEnrExiste(tbfsedre.Fields("num_medecin").Value, tbMedecin) = False Then
                    sLog = "FACTURE N°" & tbfsedre.Fields("num").Value & ", le médecin n°" & tbfsedre.Fields("num_medecin").Value & " n'existe pas"
                    stitre = BasChaine.CrLf & sLog
                    ajout_warning(stitre, Nothing)
                    BaseUtil.EditEnr(tbfsedre, Nothing)
                    tbfsedre.Fields("num_medecin").Value = 100
                    BaseUtil.UpdateEnr(tbfsedre, False)
                End If

                If TestEnrExiste(tbfsedre.Fields("num_patient").Value, tbPatient) = False Then
                    sLog = "FACTURE N°" & tbfsedre.Fields("num").Value & ", le Patient n°" & tbfsedre.Fields("num_patient").Value & " n'existe pas"
                    stitre = BasChaine.CrLf & sLog
                    ajout_warning(stitre, Nothing)
                    BaseUtil.EditEnr(tbfsedre, Nothing)
                    tbfsedre.Fields("num_patient").Value = 0
                    BaseUtil.UpdateEnr(tbfsedre, False)
                End If

                If TestEnrExiste(tbfsedre.Fields("num_lot").Value, tblotfsedre) = False Then
                    sLog = "FACTURE N°" & tbfsedre.Fields("num").Value & ", le lot n°" & tbfsedre.Fields("num_lot").Value & " n'existe pas"
                    stitre = BasChaine.CrLf & sLog
                    ajout_warning(stitre, Nothing)
                    BaseUtil.EditEnr(tbfsedre, Nothing)
                    tbfsedre.Fields("num_lot").Value = 0
                    BaseUtil.UpdateEnr(tbfsedre, False)
                End If

                'Vérif de la table consult_data
                stitre = "num_" & VB.Left(sParam, 3)
                ' The index name is built from the first three letters of sParam, so fse_data
                ' gives num_fse. The consultation is then sought by the invoice number it stores
                ' in that field.
                BaseUtil.IndexEnr(tbconsult, stitre)
                BaseUtil.SeekEnr(tbconsult, "=", tbfsedre.Fields("num").Value, Nothing, Nothing, Nothing, Nothing)
                If NoMatch(tbconsult) Then
                    ' An invoice without a consultation is deleted only when its code is 2. Other
                    ' unlinked invoices are kept.
                    If tbfsedre.Fields("code").Value = 2 Then
                        sLog = "** SUPPRESSION DE LA FACTURE N°" & tbfsedre.Fields("num_ssv").Value & " (aucune consultation en liaison)"
                        stitre = BasChaine.CrLf & sLog
                        ajout_warning(stitre, Nothing)
                        DeleteEnr(tbfsedre, Nothing, Nothing)
                        ' This steps back from the deleted row before the MoveNext at the end of
                        ' the loop.
                        tbfsedre.MovePrevious()
                    End If
                Else
                    ' When the two codes differ, the invoice code wins. code_consult is rewritten
                    ' by SQL keyed on the consultation num, and tbconsult itself is not edited.
                    If tbconsult.Fields("code_consult").Value <> tbfsedre.Fields("code").Value Then
                        sLog = "* Modification du code FSE/DRE de la consultation n°" & tbconsult.Fields("num").Value
                        stitre = BasChaine.CrLf & sLog
                        ajout_warning(stitre, Nothing)

                        SqlInit()
                        SqlAjout("code_consult", tbfsedre.Fields("code"), False)
                        SqlUpdate(dbconsultnew, "consult_data", "where num = " & tbconsult.Fields("num").Value, 0, False)
                    End If
                End If

            End If

            BaseUtil.IncProgressBar(ProgressBar)
            System.Windows.Forms.Application.DoEvents()

            tbfsedre.MoveNext()

        End While

        tbfsedre.Close()
        tblotfsedre.Close()

    End Sub
#End Region

#Region "CTRL4"
    ''' <summary>
    ''' tbrecette validates each payment's num_recette. tb2 supplies the receipt number quoted in
    ''' the log and is passed to warning_commun.
    ''' </summary>
    Sub ControlePaiement(ByVal tbrecette As DAO.Recordset, ByVal tbPaiement As DAO.Recordset, ByVal tb2 As DAO.Recordset)

        Dim sLog As String = ""
        Dim sMode As String
        Dim i As Short
        Dim sDate As String = ""
        Dim stitre As String
        stitre = BasSysteme.s_tab1 & entete_warning & BasChaine.CrLf
        ajouTMessage(stitre, Nothing)
        BaseUtil.IndexEnr(tbPaiement, "num")
        ' MoveLast fills RecordCount for the progress bar. The seek then repositions on the first
        ' num greater than 1, and a failed seek ends the loop at once.
        tbPaiement.MoveLast(0)

        fonctionsCommunes.InitProgressBar(tbPaiement.RecordCount, ProgressBar, 0)
        t_table.Text = "paiement_data"
        BaseUtil.SeekEnr(tbPaiement, ">", 1, Nothing, Nothing, Nothing, Nothing)
        While Not (tbPaiement.EOF Or tbPaiement.NoMatch)

            If tbPaiement.Fields("num").Value <> tbPaiement.Properties("sep_demo").Value Then
                sLog = ""
                ' A payment whose receipt cannot be selected is deleted. Its non-empty sLog
                ' triggers the warning and also skips the date repair below.
                If Not SelEnrTb(tbPaiement.Fields("num_recette").Value, tbrecette, IdErreurSelEnrTbEnr0, "") Then
                    sLog = "Champ num_recette erroné: " & tb2.Fields("num_recette").Value & s_sep
                    DeleteEnr(tbPaiement, Nothing, Nothing)
                End If

                If sLog <> "" Then
                    stitre = BasChaine.CrLf & sLog
                    ajout_warning(stitre, Nothing)
                    warning_commun(tb2)
                End If

                'Sécurité pour virer les dates de dépot corrompu
                If sLog = "" AndAlso (tbPaiement.Fields("mode").Value = 3 Or tbPaiement.Fields("mode").Value = 1 Or tbPaiement.Fields("mode").Value = 4) Then
                    ' For modes 1, 3 and 4, the s field is reduced and StringUtil.Extr is called
                    ' three times. Only the last result is kept as the candidate deposit date.
                    sMode = BasChaine.Reduc(tbPaiement.Fields("s"), 0)

                    For i = 1 To 3
                        sDate = StringUtil.Extr(sMode, 0)
                    Next


                    ' The candidate replaces date_depot only if it parses as a date, is not
                    ' 01/01/1900 (compared case-insensitively as text), and differs from the
                    ' stored value.
                    If IsDate(sDate) And sDate <> "01/01/1900" Then
                        If CDate(sDate) <> CDate(tbPaiement.Fields("date_depot").Value) Then
                            sLog = "Enregistrement n°" & tbPaiement.Fields("num").Value & " : champ 'date_depot' corrigé (avant:" & CDate(tbPaiement.Fields("date_depot").Value) & ", après:" & CDate(sDate) & ")"
                            stitre = BasChaine.CrLf & sLog
                            ajout_warning(stitre, Nothing)
                            BaseUtil.EditEnr(tbPaiement, Nothing)
                            tbPaiement.Fields("date_depot").Value = CDate(sDate)
                            BaseUtil.UpdateEnr(tbPaiement, False)
                        End If
                    End If
                End If

            End If

            BaseUtil.IncProgressBar(ProgressBar)
            System.Windows.Forms.Application.DoEvents()

            ' tbPaiement is not closed here; it stays with the caller.
            tbPaiement.MoveNext()

        End While

    End Sub
#End Region

End Class
