' Copies unpaid, FSE and DRE rows from an old DAO database into a new one, and writes indented
' warning lines that describe patient, consultation and receipt records. The copy routines log a
' header, open the source and target tables, then walk the source while advancing the form's
' ProgressBar and calling DoEvents. The warning routines send each line to ajout_warning with
' flg_warning_complet and share the form-level tbPatient and tbMedecin recordsets, whose current
' record they move. Option Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices

Partial Friend Class frmreparation
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the impaye_data rows with type_origine 2 or 3 that point back to a receipt, for each
    ''' receipt after number 1 except numSepDemoRecette. The caller supplies tbrecette and it stays
    ''' open; only the two impaye_data recordsets are opened and closed here.
    ''' </summary>
    Public Sub CopieImpayeRecette(ByVal dbpatold As DAO.Database, ByVal dbpatnew As DAO.Database, ByVal tbrecette As DAO.Recordset, ByVal numSepDemoRecette As Integer)

        Dim tbimpaye_old As DAO.Recordset = Nothing
        Dim tbimpaye_new As DAO.Recordset = Nothing
        Dim s_req As String

        s_req = BasSysteme.s_tab1 & entete_warning & CrLf
        ajouTMessage(s_req, Nothing)

        OuvertureTable(dbpatold, tbimpaye_old, "impaye_data", 4)
        OuvertureTable(dbpatnew, tbimpaye_new, "impaye_data", Nothing)

        IndexEnr(tbrecette, "num")
        ' Moving to the last record before reading RecordCount lets DAO count every row, so the
        ' progress bar gets the full total; the seek below repositions the cursor.
        tbrecette.MoveLast()
        InitProgressBar(tbrecette.RecordCount, ProgressBar, 0)
        t_table.Text = "impaye_data"
        ' The num_origine index keeps all unpaid rows of one receipt next to each other, and the
        ' inner loop depends on that order: it seeks the first match and stops at the first row
        ' whose num_origine differs. For example, for receipt 7 it reads the rows numbered 7, 7
        ' and 7, then exits at 8.
        IndexEnr(tbimpaye_old, "num_origine")

        ' Starts at the first receipt whose num is greater than 1.
        SeekEnr(tbrecette, ">", 1)
        Do Until (tbrecette.EOF Or tbrecette.NoMatch)
            If tbrecette("num").Value <> numSepDemoRecette Then
                SeekEnr(tbimpaye_old, "=", tbrecette("num").Value)
                Do Until (tbimpaye_old.EOF Or tbimpaye_old.NoMatch)
                    If tbimpaye_old("num_origine").Value <> tbrecette("num").Value Then Exit Do

                    ' Rows with any other type_origine linked to the same receipt are not copied.
                    If tbimpaye_old("type_origine").Value = 2S Or tbimpaye_old("type_origine").Value = 3S Then

                        AddNewEnr(tbimpaye_new)
                        CopieChamps(tbimpaye_old, tbimpaye_new)
                        update_tb2(tbimpaye_new)

                    End If
                    tbimpaye_old.MoveNext()
                Loop
            End If

            IncProgressBar(ProgressBar)
            ' Lets the form repaint the progress bar during a long copy, and also lets other
            ' window events run partway through it.
            System.Windows.Forms.Application.DoEvents()
            tbrecette.MoveNext()

        Loop

        tbimpaye_old.Close()
        tbimpaye_new.Close()

    End Sub
    ''' <summary>
    ''' Copies fse_data and then dre_data row by row. Each pass skips rows whose num is 1 or lower
    ''' and the row whose num equals the source recordset's sep_demo property.
    ''' </summary>
    Public Sub CopieFseDre(ByVal dbpatold As DAO.Database, ByVal dbpatnew As DAO.Database)

        Dim tbfse_old As DAO.Recordset = Nothing
        Dim tbfse_new As DAO.Recordset = Nothing
        Dim s_req As String

        s_req = BasSysteme.s_tab1 & entete_warning & CrLf
        ajouTMessage(s_req, Nothing)

        OuvertureTable(dbpatold, tbfse_old, "fse_data", 4)
        OuvertureTable(dbpatnew, tbfse_new, "fse_data", Nothing)

        ' In development mode, if the target fse_data already holds more than 10 rows, the whole
        ' routine stops here, so dre_data is not copied either; both recordsets are closed before
        ' leaving.
        If FlgDev And tbfse_new.RecordCount > 10 Then
            tbfse_old.Close()
            tbfse_new.Close()
            Exit Sub
        End If

        InitProgressBar(tbfse_old.RecordCount, ProgressBar, 0)
        t_table.Text = "fse_data"

        Do Until (tbfse_old.EOF)

            ' sep_demo is read from the recordset's Properties collection on every row, and
            ' because And does not short-circuit, both tests always run.
            If tbfse_old("num").Value > 1 And tbfse_old("num").Value <> tbfse_old.Properties.Item("sep_demo").Value Then
                AddNewEnr(tbfse_new)
                CopieChamps(tbfse_old, tbfse_new)
                UpdateEnr(tbfse_new)
            End If

            IncProgressBar(ProgressBar)
            System.Windows.Forms.Application.DoEvents()
            tbfse_old.MoveNext()

        Loop

        ' The fse_data recordsets are closed and the same variables are reused for dre_data, so
        ' the Close calls at the end act on the dre_data recordsets.
        tbfse_old.Close()
        tbfse_new.Close()
        OuvertureTable(dbpatold, tbfse_old, "dre_data", 4)
        OuvertureTable(dbpatnew, tbfse_new, "dre_data", Nothing)

        InitProgressBar(tbfse_old.RecordCount, ProgressBar, 0)
        t_table.Text = "dre_data"

        Do Until (tbfse_old.EOF)

            If tbfse_old("num").Value > 1 And tbfse_old("num").Value <> tbfse_old.Properties.Item("sep_demo").Value Then
                AddNewEnr(tbfse_new)
                CopieChamps(tbfse_old, tbfse_new)
                ' The dre pass saves with update_tb2, while the fse pass above uses UpdateEnr.
                update_tb2(tbfse_new)
            End If

            IncProgressBar(ProgressBar)
            System.Windows.Forms.Application.DoEvents()
            tbfse_old.MoveNext()

        Loop

        tbfse_old.Close()
        tbfse_new.Close()

    End Sub

    ''' <summary>
    ''' Writes the current tbPatient record as warning lines: the table name, then indented
    ''' identity, doctor and date fields. The caller must position tbPatient first.
    ''' </summary>
    Public Sub warning_patient()

        Dim s_req As String

        s_req = BasSysteme.s_tab1 & s_nom_table(tbPatient) & CrLf
        ajout_warning(s_req, flg_warning_complet)

        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Nom: " & Reduc(tbPatient("nom").Value) & CrLf
        ajout_warning(s_req, flg_warning_complet)

        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Prénom: " & Reduc(tbPatient("prenom").Value) & CrLf
        ajout_warning(s_req, flg_warning_complet)

        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Date de naissance: " & Reduc(tbPatient("date_nais").Value) & CrLf
        ajout_warning(s_req, flg_warning_complet)

        ' Moves the shared tbMedecin to the patient's doctor. The doctor fields are written
        ' without Reduc, unlike the patient fields.
        SelEnrTb(tbPatient("num_medecin").Value, tbMedecin, IdErreurSelEnrTbEnr0)
        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Medecin: " & tbMedecin("nom").Value & "   " & tbMedecin("prenom").Value & "   " & tbMedecin("Initiale").Value & CrLf
        ajout_warning(s_req, flg_warning_complet)

        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Date de creation: " & Reduc(tbPatient("date_creation").Value) & CrLf
        ajout_warning(s_req, flg_warning_complet)

        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Date de la derniere modification: " & Reduc(tbPatient("date_modif").Value) & CrLf
        ajout_warning(s_req, flg_warning_complet)

    End Sub

    Public Sub warning_consult(ByVal tbconsult As DAO.Recordset)

        Dim s_req As String

        s_req = BasSysteme.s_tab1 & s_nom_table(tbconsult) & CrLf
        ajout_warning(s_req, flg_warning_complet)

        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Titre consultation: " & Reduc(tbconsult("nom").Value) & CrLf
        ajout_warning(s_req, flg_warning_complet)

        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Date consultation: " & Reduc(tbconsult("date").Value) & CrLf
        ajout_warning(s_req, flg_warning_complet)

        ' Moves the shared tbPatient onto the consultation's patient, so that patient stays
        ' current for the caller afterwards.
        SelEnrTb(tbconsult("num_patient").Value, tbPatient)
        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Patient: " & Reduc(tbPatient("nom").Value) & "   " & Reduc(tbPatient("prenom").Value) & CrLf
        ajout_warning(s_req, flg_warning_complet)

        SelEnrTb(tbconsult("num_medecin").Value, tbMedecin, IdErreurSelEnrTbEnr0)
        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Medecin: " & tbMedecin("nom").Value & "   " & tbMedecin("prenom").Value & "   " & tbMedecin("Initiale").Value & CrLf
        ajout_warning(s_req, flg_warning_complet)

        ' Amounts are stored in hundredths: a montant of 1250 reaches PrixCadre as 12.5, along
        ' with the consultation date.
        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Montant: " & PrixCadre(Reduc(tbconsult("montant").Value) / 100, , , tbconsult("date").Value) & CrLf
        ajout_warning(s_req, flg_warning_complet)

        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Nomenclature: " & Reduc(tbconsult("nomenclature").Value) & CrLf
        ajout_warning(s_req, flg_warning_complet)

        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Num impayé: " & Reduc(tbconsult("num_impaye").Value) & CrLf
        ajout_warning(s_req, flg_warning_complet)

    End Sub

    ''' <summary>
    ''' Uses the same layout as warning_consult, for a receipt, and lists both the total amount and
    ''' its unpaid part.
    ''' </summary>
    Public Sub warning_recette(ByVal tbrecette As DAO.Recordset)

        Dim s_req As String

        s_req = BasSysteme.s_tab1 & s_nom_table(tbrecette) & CrLf
        ajout_warning(s_req, flg_warning_complet)

        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Date recette: " & Reduc(tbrecette("date").Value) & CrLf
        ajout_warning(s_req, flg_warning_complet)

        SelEnrTb(tbrecette("num_patient").Value, tbPatient)
        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Patient: " & Reduc(tbPatient("nom").Value) & "   " & Reduc(tbPatient("prenom").Value) & CrLf
        ajout_warning(s_req, flg_warning_complet)

        SelEnrTb(tbrecette("num_medecin").Value, tbMedecin, IdErreurSelEnrTbEnr0)
        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Medecin: " & tbMedecin("nom").Value & "   " & tbMedecin("prenom").Value & "   " & tbMedecin("Initiale").Value & CrLf
        ajout_warning(s_req, flg_warning_complet)

        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Montant total: " & PrixCadre(Reduc(tbrecette("montant").Value) / 100, , , tbrecette("date").Value) & CrLf
        ajout_warning(s_req, flg_warning_complet)

        ' The unpaid amount uses the same hundredths scale, so an impaye of 300 is shown from 3.
        s_req = BasSysteme.s_tab1 & BasSysteme.s_tab1 & "Montant impaye: " & PrixCadre(Reduc(tbrecette("impaye").Value) / 100, , , tbrecette("date").Value) & CrLf
        ajout_warning(s_req, flg_warning_complet)

    End Sub

End Class
