' Copies the tables of a patient database, one pass per table, from an old DAO database into a new
' one. Each pass checks and repairs links as it goes and logs problems through ajout_warning under
' a header written with ajouTMessage. CopiePatients copies patient_data, then uses
' CopiePatientsTable to add a placeholder patient for every num_patient that consult_data,
' var_data or rec_data uses without a matching patient row. CopieConsultations, CopiePaiements and
' CopieImpayeConsult each walk a parent recordset passed in by the caller, in key order, and copy
' or rebuild the child rows of each parent. CopieImpayeConsult also edits the consultation
' recordset it is given, so that num_impaye points at the invoice it wrote. Every pass drives the
' form's ProgressBar and t_table label and calls DoEvents once per record.
Option Compare Text

Imports DAO
Imports Teleservices.BaseUtil
Imports Teleservices.fonctionsCommunes

Partial Friend Class frmreparation
    Inherits System.Windows.Forms.Form

    Public Sub CopiePatients(ByVal dbpatold As dao.Database, ByVal dbpatnew As dao.Database, ByVal dbConsultOld As dao.Database, ByVal dbVarOld As dao.Database)
        Dim tbpatientOld As dao.Recordset = Nothing
        Dim tbpatNew As dao.Recordset = Nothing
        Dim numPrec As Integer
        Dim er As String = ""
        Dim e As String

        e = s_tab1 & entete_warning & CrLf
        ajouTMessage(e, Nothing)
        ' The old patient_data is opened twice. tbpatientOld is the cursor being copied, while
        ' BasCommun.tbPatient is moved by SelEnrTb to the faulty patient so that the warnings can
        ' name it.
        OuvertureTable(dbpatold, tbpatientOld, "patient_data", 4, False, "")
        OuvertureTable(dbpatold, BasCommun.tbPatient, "patient_data", 4, False, "")
        OuvertureTable(dbpatnew, tbpatNew, "patient_data", 0, False, "")
        ' In development mode, a target that already holds more than 10 records makes the whole
        ' pass be skipped, including the placeholder passes below.
        If FlgDev And tbpatNew.RecordCount > 10 Then
            Exit Sub
        End If
        InitProgressBar(tbpatientOld.RecordCount, ProgressBar, 0)
        t_table.Text = "patient_data"
        numPrec = 1
        IndexEnr(tbpatientOld, "num")
        ' Patients are read in num order from 2 upward, so num 1 and lower are never copied.
        SeekEnr(tbpatientOld, ">=", 2, Nothing, Nothing, Nothing, Nothing)
        While Not (tbpatientOld.EOF = True Or tbpatientOld.NoMatch)
            ' The record whose num equals the source table's sep_demo property is left out of the
            ' copy.
            If tbpatientOld.Fields("num").Value <> tbpatientOld.Properties("sep_demo").Value Then
                AddNewEnr(tbpatNew, 0)
                CopieChamps(tbpatientOld, tbpatNew)
                ' A patient that fails ControlePatient is still written by update_tb2. The check
                ' only decides whether a warning is logged, and cancelled patients (annule True)
                ' are never reported.
                If Not ControlePatient(tbpatNew, er) And tbpatientOld.Fields("annule").Value = False Then
                    SelEnrTb(tbpatientOld.Fields("num").Value, BasCommun.tbPatient, IdErreurSelEnrTbEnr0, "")
                    e = BasCommun.s_nom_table(BasCommun.tbPatient) & " est erroné :  "
                    ajout_warning(e, Nothing)
                    e = er & CrLf
                    ajout_warning(e, Nothing)
                    warning_patient()
                End If
                update_tb2(tbpatNew)
            End If
            numPrec = tbpatientOld.Fields("num").Value

            IncProgressBar(ProgressBar)
            System.Windows.Forms.Application.DoEvents()
            tbpatientOld.MoveNext()
        End While

        ' These three scans run after the main copy, so a placeholder is made only for numbers
        ' that still have no patient row once every real patient has been written. The
        ' tbpatientOld variable is reopened on each source table in turn.
        OuvertureTable(dbConsultOld, tbpatientOld, "consult_data", 4, False, "")
        CopiePatientsTable(tbpatientOld, tbpatNew)

        OuvertureTable(dbVarOld, tbpatientOld, "var_data", 4, False, "")
        CopiePatientsTable(tbpatientOld, tbpatNew)

        OuvertureTable(dbpatold, tbpatientOld, "rec_data", 4, False, "")
        CopiePatientsTable(tbpatientOld, tbpatNew)


        tbpatientOld.Close()
        tbpatientOld = Nothing

        ' tbPatient stays open on the old base: the later passes name their patients from it.

        tbpatNew.Close()
        tbpatNew = Nothing
    End Sub

    ''' <summary>
    ''' Consultations are copied patient by patient. A consultation is skipped if its num_patient is
    ''' missing from tbpatient or equals numSepDemoPatient. The progress bar counts patients, not
    ''' consultations.
    ''' </summary>
    Public Sub CopieConsultations(ByVal dbConsultOld As dao.Database, ByVal dbConsultNew As dao.Database, ByVal tbpatient As dao.Recordset, ByVal tbrecette As dao.Recordset, ByVal numSepDemoPatient As Integer)
        Dim tbConsultOld As dao.Recordset = Nothing
        Dim tbConsultNew As dao.Recordset = Nothing
        Dim er As String = ""
        Dim e As String

        e = s_tab1 & entete_warning & CrLf
        ajouTMessage(e, Nothing)
        OuvertureTable(dbConsultOld, tbConsultOld, "consult_data", 4, False, "")
        OuvertureTable(dbConsultNew, tbConsultNew, "consult_data", 0, False, "")
        If FlgDev And tbConsultNew.RecordCount > 10 Then
            Exit Sub
        End If
        InitProgressBar(tbpatient.RecordCount, ProgressBar, 0)
        t_table.Text = "Consult_Data"

        ' The num_patient index keeps one patient's consultations next to each other. The inner
        ' loop can therefore seek to the first one and read forward.
        IndexEnr(tbConsultOld, "num_patient")
        IndexEnr(tbpatient, "num")

        SeekEnr(tbpatient, ">", 1, Nothing, Nothing, Nothing, Nothing)
        While Not (tbpatient.EOF = True Or tbpatient.NoMatch)
            If tbpatient.Fields("num").Value <> numSepDemoPatient Then
                SeekEnr(tbConsultOld, "=", tbpatient.Fields("num").Value, Nothing, Nothing, Nothing, Nothing)
                While Not (tbConsultOld.EOF = True Or tbConsultOld.NoMatch)
                    ' The first row belonging to another patient ends that patient's run. The end
                    ' of the table or a failed seek ends it as well.
                    If tbConsultOld.Fields("num_patient").Value <> tbpatient.Fields("num").Value Then
                        Exit While
                    End If

                    AddNewEnr(tbConsultNew, 0)
                    CopieChamps(tbConsultOld, tbConsultNew)
                    ' As with patients, a consultation that fails ControleConsult is still copied.
                    ' Only a warning is added.
                    If Not ControleConsult(tbConsultNew, er) Then
                        e = BasCommun.s_nom_table(tbConsultNew) & " est erroné :  "
                        ajout_warning(e, Nothing)
                        e = er & CrLf
                        ajout_warning(e, Nothing)
                    End If

                    update_tb2(tbConsultNew)

                    tbConsultOld.MoveNext()
                End While
            End If
            IncProgressBar(ProgressBar)
            System.Windows.Forms.Application.DoEvents()
            tbpatient.MoveNext()
        End While

        tbConsultOld.Close()
        tbConsultNew.Close()
    End Sub

    ''' <summary>
    ''' tb1 is an old table that carries num_patient and num_medecin, and tb2 is the new patient
    ''' table. Because tb1 is walked in num_patient order, numPrec changes only when a new number
    ''' starts, so each distinct number is looked up once: rows 3, 3, 5 give seeks for 3 and 5 only.
    ''' Numbers of 1 or less are never checked, because the seek starts above 1 and numPrec starts
    ''' at 1.
    ''' </summary>
    Public Sub CopiePatientsTable(ByVal tb1 As dao.Recordset, ByVal tb2 As dao.Recordset)
        Dim numPrec As Integer
        Dim mess As String

        InitProgressBar(tb1.RecordCount, ProgressBar, 0)
        t_table.Text = "patient_data    (" & tb1.Name & ")"
        numPrec = 1

        IndexEnr(tb2, "num")
        IndexEnr(tb1, "num_patient")
        SeekEnr(tb1, ">", 1, Nothing, Nothing, Nothing, Nothing)
        While Not (tb1.EOF = True Or tb1.NoMatch)
            If tb1.Fields("num_patient").Value <> numPrec Then
                numPrec = tb1.Fields("num_patient").Value
                If Not SeekEnr(tb2, "=", numPrec, Nothing, Nothing, Nothing, Nothing) Then
                    ' The placeholder keeps the missing number as its num and repeats it as text
                    ' in prenom, so patient 42 becomes "@Patient récupéré" / "42". Its doctor
                    ' comes from the first row that referenced it, and both dates are set to
                    ' sDateJour.
                    AddNewEnr(tb2, 0)
                    tb2.Fields("num").Value = numPrec
                    tb2.Fields("nom").Value = "@Patient récupéré"
                    tb2.Fields("prenom").Value = CStr(tb2.Fields("num").Value)
                    tb2.Fields("sexe").Value = 0
                    tb2.Fields("annule").Value = False
                    tb2.Fields("num_medecin").Value = tb1.Fields("num_medecin").Value
                    tb2.Fields("Date_Creation").Value = CDate(sDateJour)
                    tb2.Fields("Date_Modif").Value = CDate(sDateJour)
                    UpdateEnr(tb2, False)
                    mess = "Le patients n° " & numPrec & " de la table '" & tb1.Name & "' est manquant   -   il est ajouté avec le nom: '@Patient récupéré' et le prénom: '" & CStr(tb2.Fields("num").Value) & "'" & CrLf
                    ajout_warning(mess, Nothing)
                End If
            End If

            IncProgressBar(ProgressBar)
            System.Windows.Forms.Application.DoEvents()
            tb1.MoveNext()
        End While


    End Sub

    ''' <summary>
    ''' Payments are copied receipt by receipt through the num_recette index. A payment is dropped
    ''' if its receipt is missing from tbrecette or is numSepDemoRecette.
    ''' </summary>
    Public Sub CopiePaiements(ByVal dbpatold As dao.Database, ByVal dbpatnew As dao.Database, ByVal tbrecette As dao.Recordset, ByVal numSepDemoRecette As Integer)
        Dim tbpaiementOld As dao.Recordset = Nothing
        Dim tbpaiementNew As dao.Recordset = Nothing
        Dim newdate As String
        Dim e As String
        Dim numPrec As Integer

        e = s_tab1 & entete_warning & CrLf
        ajouTMessage(e, Nothing)
        OuvertureTable(dbpatold, tbpaiementOld, "paiement_data", 4, False, "")
        OuvertureTable(dbpatnew, tbpaiementNew, "paiement_data", 0, False, "")
        If FlgDev And tbpaiementNew.RecordCount > 10 Then
            Exit Sub
        End If
        InitProgressBar(tbrecette.RecordCount, ProgressBar, 0)
        t_table.Text = "paiement_data"

        IndexEnr(tbpaiementOld, "num_recette")
        IndexEnr(tbrecette, "num")

        SeekEnr(tbrecette, ">", 1, Nothing, Nothing, Nothing, Nothing)
        While Not (tbrecette.EOF = True Or tbrecette.NoMatch)
            If tbrecette.Fields("num").Value <> numSepDemoRecette Then
                numPrec = tbrecette.Fields("num").Value
                SeekEnr(tbpaiementOld, "=", numPrec, Nothing, Nothing, Nothing, Nothing)

                While Not (tbpaiementOld.NoMatch Or tbpaiementOld.EOF = True)
                    If tbpaiementOld.Fields("num_recette").Value <> numPrec Then
                        Exit While
                    End If
                    AddNewEnr(tbpaiementNew, 0)
                    CopieChamps(tbpaiementOld, tbpaiementNew)

                    ' This repairs 2014 deposit dates whose day and month look swapped. The date
                    ' is rebuilt as a month/day/year string and converted with CDate, which reads
                    ' it in the current culture. Under a day-first culture the result is the date
                    ' with day and month exchanged. The swapped date is kept only if it is a valid
                    ' date, not earlier than the receipt date, and closer to it. Example: receipt
                    ' 10 June 2014 and deposit 6 October 2014 give "10/6/2014", read as 10 June
                    ' 2014. That is 0 days from the receipt against 118 days, so the date is
                    ' replaced. When day exceeds 12, IsDate fails and nothing changes.
                    If tbpaiementNew.Fields("date_depot").Value <> tbrecette.Fields("date").Value And (Year(tbpaiementNew.Fields("date_depot").Value) = 2014) Then
                        newdate = Month(tbpaiementNew.Fields("date_depot").Value) & "/" & DateAndTime.Day(tbpaiementNew.Fields("date_depot").Value) & "/" & Year(tbpaiementNew.Fields("date_depot").Value)
                        If IsDate(newdate) Then
                            If (tbrecette.Fields("date").Value <= CDate(newdate)) Then
                                If Math.Abs(DateDiff(DateInterval.Day, tbrecette.Fields("date").Value, tbpaiementNew.Fields("date_depot").Value, vbSunday, FirstWeekOfYear.Jan1)) > DateDiff(DateInterval.Day, tbrecette.Fields("date").Value, CDate(newdate), vbSunday, FirstWeekOfYear.Jan1) Then
                                    tbpaiementNew.Fields("date_depot").Value = CDate(newdate)
                                End If

                            End If
                        End If
                    End If

                    UpdateEnr(tbpaiementNew, False)

                    tbpaiementOld.MoveNext()
                End While
            End If
            IncProgressBar(ProgressBar)
            System.Windows.Forms.Application.DoEvents()
            tbrecette.MoveNext()
        End While

        tbpaiementOld.Close()
        tbpaiementNew.Close()
    End Sub

    ''' <summary>
    ''' Each consultation that is kept produces exactly one new invoice. The invoice is copied from
    ''' the old impaye_data when it matches the consultation; otherwise a new one is built from the
    ''' consultation. The consultation's num_impaye is then pointed at whichever invoice was
    ''' written.
    ''' </summary>
    Public Sub CopieImpayeConsult(ByVal dbpatOld As dao.Database, ByVal dbpatNew As dao.Database, ByVal tbconsult As dao.Recordset, ByVal numSepDemoConsult As Integer)
        Dim tbImpayeOld As dao.Recordset = Nothing
        Dim tbImpayeNew As dao.Recordset = Nothing
        Dim avecSommes As Boolean
        Dim numPrec As Integer
        Dim mess As String = ""
        Dim numimpaye As Integer
        Dim e As String

        e = s_tab1 & entete_warning & CrLf
        ajouTMessage(e, Nothing)
        OuvertureTable(dbpatOld, tbImpayeOld, "impaye_data", 4, False, "")
        ' Invoices created here are numbered from the value AutoNumTb returns for the old table,
        ' plus one for each invoice created.
        numimpaye = AutoNumTb(tbImpayeOld)
        OuvertureTable(dbpatNew, tbImpayeNew, "impaye_data", 0, False, "")
        If FlgDev And tbImpayeNew.RecordCount > 10 Then
            Exit Sub
        End If
        InitProgressBar(tbconsult.RecordCount, ProgressBar, 0)
        t_table.Text = "impaye_data"
        IndexEnr(tbconsult, "num")
        SeekEnr(tbconsult, ">", 1, Nothing, Nothing, Nothing, Nothing)
        While Not (tbconsult.EOF = True Or tbconsult.NoMatch)
            ' Consultations with code_consult 6 or 7 get no invoice, and neither does the
            ' numSepDemoConsult record.
            If tbconsult.Fields("num").Value <> numSepDemoConsult And tbconsult.Fields("code_consult").Value <> 6S And tbconsult.Fields("code_consult").Value <> 7S Then
                avecSommes = False
                numPrec = tbconsult.Fields("num_impaye").Value

                ' Both indexes are reset on every consultation, because the fallback below
                ' switches tbImpayeOld to the type_origine-num_origine index.
                IndexEnr(tbImpayeOld, "num")
                IndexEnr(tbImpayeNew, "num")


                ' The checks run in order: an unusable number, then a number already in the new
                ' table, then a number missing from the old table. The second check stops two
                ' consultations that name the same invoice from copying it twice. Only when all
                ' three pass is the old invoice compared with the consultation.
                If numPrec <= 1 Or numPrec = tbImpayeOld.Properties("sep_demo").Value Then
                    mess = "La facture n° " & numPrec & " de la consultation n° " & CStr(tbconsult.Fields("num").Value) & " n'existe pas dans les factures"
                ElseIf SeekEnr(tbImpayeNew, "=", numPrec, Nothing, Nothing, Nothing, Nothing) Then
                    mess = "La facture n° " & numPrec & " de la consultation n° " & CStr(tbconsult.Fields("num").Value) & " existe déja dans les factures"
                ElseIf Not SeekEnr(tbImpayeOld, "=", numPrec, Nothing, Nothing, Nothing, Nothing) Then
                    mess = "La facture n° " & numPrec & " de la consultation n° " & CStr(tbconsult.Fields("num").Value) & " n'existe pas dans les factures"
                Else
                    ' The linked invoice is accepted only if it has type_origine 1, points back to
                    ' this consultation, and has the same doctor, patient and amount. Its date is
                    ' not compared here.
                    avecSommes = True
                    If tbImpayeOld.Fields("type_origine").Value <> 1S Then
                        avecSommes = False
                    End If
                    If tbImpayeOld.Fields("num_origine").Value <> tbconsult.Fields("num").Value Then
                        avecSommes = False
                    End If

                    If tbImpayeOld.Fields("num_medecin").Value <> tbconsult.Fields("num_medecin").Value Then
                        avecSommes = False
                    End If
                    If tbImpayeOld.Fields("num_patient").Value <> tbconsult.Fields("num_patient").Value Then
                        avecSommes = False
                    End If
                    If tbImpayeOld.Fields("montant").Value <> tbconsult.Fields("montant").Value Then
                        avecSommes = False
                    End If
                    ' This message is set even when every field matched. It is used only when
                    ' avecSommes ends up False.
                    mess = "La facture n° " & numPrec & " ne correspond pas à la consultation n° " & CStr(tbconsult.Fields("num").Value)
                End If

                ' Fallback: look for an old invoice whose type_origine is 1 and whose num_origine
                ' is this consultation. It is accepted when doctor, patient, amount and date all
                ' match the consultation.
                If Not avecSommes Then
                    numPrec = tbconsult.Fields("num").Value
                    IndexEnr(tbImpayeOld, "type_origine-num_origine")
                    If SeekEnr(tbImpayeOld, "=", 1S, numPrec, Nothing, Nothing, Nothing) Then
                        avecSommes = True
                        If tbImpayeOld.Fields("num_medecin").Value <> tbconsult.Fields("num_medecin").Value Then
                            avecSommes = False
                        End If
                        If tbImpayeOld.Fields("num_patient").Value <> tbconsult.Fields("num_patient").Value Then
                            avecSommes = False
                        End If
                        If tbImpayeOld.Fields("montant").Value <> tbconsult.Fields("montant").Value Then
                            avecSommes = False
                        End If
                        If tbImpayeOld.Fields("date").Value <> tbconsult.Fields("date").Value Then
                            avecSommes = False
                        End If
                    End If
                End If

                AddNewEnr(tbImpayeNew, 0)

                If avecSommes Then
                    CopieChamps(tbImpayeOld, tbImpayeNew)
                Else
                    ' A new invoice is built from the consultation. Its name is made of date,
                    ' patient name, first name and nomenclature, read from BasCommun.tbPatient
                    ' after SelEnrTb positions it on the patient. For example, consultation 57
                    ' with num_impaye 0 and no fallback match gets invoice numimpaye, which is
                    ' then written back into the consultation.
                    SelEnrTb(tbconsult.Fields("num_patient").Value, BasCommun.tbPatient, IdErreurSelEnrTbEnr0, "")
                    tbImpayeNew.Fields("num").Value = numimpaye
                    numimpaye += 1
                    tbImpayeNew.Fields("nom").Value = CStr(tbconsult.Fields("date").Value) & " - " + BasCommun.tbPatient.Fields("nom").Value + " " + BasCommun.tbPatient.Fields("prenom").Value + " - " + tbconsult.Fields("nomenclature").Value
                    tbImpayeNew.Fields("num_medecin").Value = tbconsult.Fields("num_medecin").Value
                    tbImpayeNew.Fields("num_patient").Value = tbconsult.Fields("num_patient").Value
                    tbImpayeNew.Fields("type_origine").Value = 1S
                    tbImpayeNew.Fields("num_origine").Value = tbconsult.Fields("num").Value
                    tbImpayeNew.Fields("montant").Value = tbconsult.Fields("montant").Value
                    e = mess & "   -   Création de la facture n° " & CStr(tbImpayeNew.Fields("num").Value) & CrLf
                    ajout_warning(e, Nothing)
                    warning_patient()
                    warning_consult(tbconsult)
                End If
                ' The invoice date always comes from the consultation, even on a copied invoice.
                tbImpayeNew.Fields("date").Value = tbconsult.Fields("date").Value
                update_tb2(tbImpayeNew)
                ' The consultation is edited only when its num_impaye differs from the invoice
                ' just written. This happens for created invoices and for invoices found by the
                ' fallback.
                If tbconsult.Fields("num_impaye").Value <> tbImpayeNew.Fields("num").Value Then
                    EditEnr(tbconsult, Nothing)
                    tbconsult.Fields("num_impaye").Value = tbImpayeNew.Fields("num").Value
                    UpdateEnr(tbconsult, False)
                End If

            End If
            IncProgressBar(ProgressBar)
            System.Windows.Forms.Application.DoEvents()
            tbconsult.MoveNext()
        End While

        tbImpayeOld.Close()
        tbImpayeNew.Close()
    End Sub

    ''' <summary>
    ''' This pass only checks and copies nothing. Each receipt except the one whose num equals its
    ''' table's sep_demo property is given to CtrlRecetteImpayePaiement with the new database. When
    ''' that returns False, the returned message and the receipt's details are logged.
    ''' </summary>
    Public Sub ControleImpayeRecette(ByVal dbpatnew As dao.Database, ByVal tbrecette As dao.Recordset)
        Dim mess As String = ""
        Dim e As String

        e = s_tab1 & entete_warning & CrLf
        ajouTMessage(e, Nothing)

        InitProgressBar(tbrecette.RecordCount, ProgressBar, 0)
        t_table.Text = "rec_data"
        IndexEnr(tbrecette, "num")
        SeekEnr(tbrecette, ">", 1, Nothing, Nothing, Nothing, Nothing)
        While Not (tbrecette.EOF = True Or tbrecette.NoMatch)
            If tbrecette.Fields("num").Value <> tbrecette.Properties("sep_demo").Value Then
                If Not CtrlRecetteImpayePaiement(tbrecette.Fields("num").Value, dbpatnew, mess) Then
                    ajout_warning(mess, Nothing)
                    warning_recette(tbrecette)
                End If
            End If
            IncProgressBar(ProgressBar)
            System.Windows.Forms.Application.DoEvents()
            tbrecette.MoveNext()
        End While
    End Sub

End Class
