' Checks and repairs the links between a consultation, its patient and its unpaid-invoice row,
' checks a list of unpaid invoices before the FSE screen, and checks one record for integrity. The
' functions read rows through the DAO helpers (OuvertureTable, SelEnrTb, IndexEnr, SeekEnr). They
' write through an SqlInit, SqlAjout, SqlInsert/SqlUpdate sequence, where each SqlInit starts a
' new field list for the next statement. Problems are not raised as exceptions; they are gathered
' as French text lines. With Option Compare Text, string tests such as the "Consultation en
' attente" check ignore case.
Option Compare Text

Imports ZenveLio.BasCrypt.TCrypt128
Imports ZenveLio.Strfse
Imports System.IO.Compression
Imports Teleservices.BaseUtil


Partial Module communTeltarex

    ''' <summary>
    ''' Returns True only when no problem was found. serr receives one line per problem, and repairs
    ''' are written to the tables as they are found. tbpatient is left positioned on the
    ''' consultation's patient, because the invoice label below reads its nom and prenom.
    ''' </summary>
    Function CtrlConsultImpaye(Numconsult As Integer, ByRef dbPatient As DAO.Database, ByRef dbConsult As DAO.Database, tbpatient As DAO.Recordset, Optional ByRef serr As String = "") As Boolean
        ' Rôle: Controle que l'enregistement consultation n° "Numconsult" n'est pas anormal
        ' et en font la Mise à Jour si nécéssaire
        Dim tbc As DAO.Recordset = Nothing
        Dim tbi As DAO.Recordset = Nothing
        Dim numImp As Integer
        Dim ptf As Boolean

        serr = ""
        ' Pointeurs Ouverture
        OuvertureTable(dbConsult, tbc, "consult_data")

        ' Consultation number 1 or lower, or the value in the table's sep_demo property, exits
        ' with True and an empty serr. For example, Numconsult = 1 returns True with nothing
        ' checked.
        If Numconsult <= 1 Or Numconsult = tbc.Properties("sep_demo").Value Then GoTo Fin
        If Not SelEnrTb(Numconsult, tbc) Then
            serr = serr & "La consultation n° " & Numconsult & " n'existe pas" & vbCrLf
            GoTo Fin
        End If

        OuvertureTable(dbPatient, tbpatient, "patient_data")
        ' Verif présence du patient numpat
        If Not SelEnrTb(tbc("num_patient").Value, tbpatient) Then
            serr = serr & "Le patient n° " & tbc("num_patient").Value & " de la consultation n° " & Numconsult & " n'existe pas" & vbCrLf
            EditEnr(tbc)
            ' A missing patient is replaced by the number one below the patient table's sep_demo
            ' property. If that row does not exist yet, it is created below as a placeholder.
            tbc("num_patient").Value = tbpatient.Properties("sep_demo").Value - 1
            UpdateEnr(tbc)
            ' remplacer le patient par le patient inconnu
            If Not SelEnrTb(tbc("num_patient").Value, tbpatient) Then
                AddNewEnr(tbpatient)
                tbpatient("num").Value = tbc!num_patient.Value
                tbpatient("nom").Value = "@Patient Inconnu"
                tbpatient("prenom").Value = CStr(tbpatient("num").Value)
                tbpatient("sexe").Value = 0
                tbpatient("annule").Value = False
                tbpatient("num_medecin").Value = 100
                tbpatient("Date_Creation").Value = CDate(sDateJour)
                tbpatient("Date_Modif").Value = CDate(sDateJour)
                UpdateEnr(tbpatient)
            End If
        End If

        ' Codes 6 and 7 skip every invoice check, but any patient repair above has already been
        ' saved.
        If tbc.Fields("code_consult").Value = 6 Or tbc.Fields("code_consult").Value = 7 Then GoTo Fin

        'Vérification de l'état d'impayé et de la facture associée
        Dim tbif As DAO.Recordset = Nothing
        OuvertureTable(dbPatient, tbif, "impaye_data")
        numImp = tbc("num_impaye").Value
        ' num_impaye = 1 is treated as "no invoice": it is written back as 0 so that a new
        ' impaye_data row is created below.
        If numImp = 1 Then
            numImp = 0
            EditEnr(tbc)
            tbc("num_impaye").Value = 0
            UpdateEnr(tbc)
        End If
        ' A zero or unknown invoice number is reported and reset to 0. numImp = 0 is then the
        ' signal to insert rather than update.
        If Not SelEnrTb(numImp, tbif, IdErreurSelEnrTbEnr0) Or numImp = 0 Then
            serr = serr & "la facture n° " & numImp & " de la consultation n° " & Numconsult & " n'existe pas" & vbCrLf
            numImp = 0
        End If
        ' ptf is True when the invoice row is about to be created. In that case the receipt check
        ' further down is skipped.
        ptf = numImp = 0
        SqlInit()
        ' The invoice label is "date - nom prenom - nomenclature". In the auxiliary version, the
        ' nomenclature is left out when it is "Consultation en attente".
        If FlgVersionAuxiliaire = False Then
            SqlAjout("nom", CStr(tbc!date.Value) & " - " + tbpatient.Fields("nom").Value + " " + tbpatient.Fields("prenom").Value + " - " + tbc("nomenclature").Value)
        ElseIf tbc("nomenclature").Value <> "Consultation en attente" Then
            SqlAjout("nom", CStr(tbc!date.Value) & " - " + tbpatient.Fields("nom").Value + " " + tbpatient.Fields("prenom").Value + " - " + tbc("nomenclature").Value)
        Else
            SqlAjout("nom", CStr(tbc!date.Value) & " - " + tbpatient.Fields("nom").Value + " " + tbpatient.Fields("prenom").Value)
        End If
        SqlAjout("num_medecin", tbc("num_medecin").Value)
        SqlAjout("num_patient", tbc("num_patient").Value)
        SqlAjout("date", CDate(tbc!date.Value))
        SqlAjout("type_origine", CByte(1)) 'TYPE_ORIGINE
        SqlAjout("num_origine", tbc("num").Value)
        SqlAjout("montant", CInt(tbc("montant").Value))
        If numImp = 0 Then
            ' SqlInsert returns the new row's number. That number becomes the invoice linked to
            ' this consultation from here on.
            numImp = SqlInsert(dbPatient, "impaye_data")
        Else
            SqlUpdate(dbPatient, "impaye_data", "where num = " & numImp)
        End If
        ' Repositions tbif on the inserted or updated row so that its num_recette can be read
        ' below.
        SelEnrTb(numImp, tbif)

        ' Lien entre consult_data et impaye_data
        IndexEnr(tbc, "num_impaye")
        ' Walks every consultation indexed on this invoice number. A consultation other than
        ' Numconsult has its num_impaye cleared by SQL. The seek then restarts from the first
        ' match, so each other consultation is cleared in turn until only Numconsult remains.
        SeekEnr(tbc, "=", numImp)
        Do While Not tbc.NoMatch And Not tbc.EOF
            If tbc.Fields("num_impaye").Value <> numImp Then Exit Do
            If tbc!Num.Value <> Numconsult Then

                serr = serr & "la facture n° " & numImp & " de la consultaton n° " & Numconsult & " est utilisée dans une autre consultation n°" & tbc!Num.Value & vbCrLf
                SqlInit()
                SqlAjout("num_impaye", 0)
                SqlUpdate(dbConsult, "consult_data", "where num = " & tbc!Num.Value)
                ' On relance pour parcourir tous les enregistements
                SeekEnr(tbc, "=", numImp)
            Else
                tbc.MoveNext()
            End If
        Loop
        If ptf = False Then
            'verification sur la recette associée via impaye.num_recette
            If tbif.Fields("num_recette").Value > 0 Then
                set_consult(tbif, tbc)
                ' Code 1 is an unpaid care sheet, so a receipt link on its invoice is cleared.
                If tbc.Fields("code_consult").Value = 1 Then
                    serr = serr & "la fse" & numImp & " n'est pas payée , mais est reliée avec la recette n°" & tbif.Fields("num_recette").Value & vbCrLf
                    SqlInit()
                    SqlAjout("num_recette", 0)
                    SqlUpdate(dbPatient, "impaye_data", "where num = " & tbif!Num.Value)
                End If
            End If
        End If

        'verification sur la facture associée via impaye.num_origine
        IndexEnr(tbif, "num_origine")
        SeekEnr(tbif, "=", Numconsult)
        While Not tbif.NoMatch And Not tbif.EOF
            If tbif.Fields("num_origine").Value <> Numconsult Then Exit While
            If tbif.Fields("num").Value <> numImp And tbif.Fields("type_origine").Value = 1 Then
                serr = serr & "la consultation n°" & Numconsult & " est reliée avec une autre facture n°" & tbif.Fields("num").Value & vbCrLf
                DeleteEnr(tbif)
            End If
            tbif.MoveNext()
        End While
        tbif.Close()
        tbif = Nothing
        tbc.Close()
        tbc = Nothing

        ' Mise à jour du num_impaye et du numéro de facturation dans consult_data
        SqlInit()
        SqlAjout("num_impaye", numImp)
        If ssv_ecrans.Medecin_desynchro.num_identification_ps_remplacant <> "" Then
            SqlAjout("num_id_facture", ssv_ecrans.Medecin_desynchro.num_identification_ps_remplacant & ssv_ecrans.Medecin_desynchro.cle_num_identification_remplacant)
        ElseIf ssv_ecrans.Medecin_desynchro.num_identification_ps <> "" Then
            SqlAjout("num_id_facture", ssv_ecrans.Medecin_desynchro.num_identification_ps & ssv_ecrans.Medecin_desynchro.cle_num_identification_ps)
        ElseIf Medecin.num_identification_ps_remplacant <> "" Then
            SqlAjout("num_id_facture", Medecin.num_identification_ps_remplacant & Medecin.cle_num_identification_remplacant)
        Else
            SqlAjout("num_id_facture", Medecin.num_identification_ps & Medecin.cle_num_identification_ps)

        End If

        SqlUpdate(dbConsult, "consult_data", "where num = " & Numconsult)

Fin:
        If tbc IsNot Nothing Then tbc.Close()
        tbc = Nothing
        ' The result is computed before the "CtrlConsultImpaye: " prefix is added, so it reflects
        ' only whether any problem text was collected.
        CtrlConsultImpaye = serr = ""
        If serr <> "" Then serr = "CtrlConsultImpaye: " & serr
    End Function


    ''' <summary>
    ''' Checks each invoice in limpaye and its origin consultation, refreshing the FSE screen for
    ''' each. It then checks the FSE and DRE of the consultation of the last entry. It returns an
    ''' empty string when all are found, a list of missing-document lines otherwise, or a fixed
    ''' parameter-error message.
    ''' </summary>
    Function ctrl_impaye_fse_dre(ByRef limpaye() As Integer, ByRef f1 As Windows.Forms.Form) As String
        Dim vpat, vfac As String
        Dim hFse As Integer
        Dim i, j, j2 As Short
        Dim nfse2, ndre As Integer
        Dim spres As String
        Dim rImpaye As DAO.Recordset = Nothing
        Dim rFse2 As DAO.Recordset = Nothing
        Dim rDRE2 As DAO.Recordset = Nothing
        Dim rDreLocal As DAO.Recordset = Nothing
        Dim rConsult As DAO.Recordset = Nothing

        ctrl_impaye_fse_dre = ""

        '01/09/09 recherche de la date de prescription
        OuvertureTableClone(rImpaye, impaye)
        OuvertureTableClone(rFse2, rFse)
        OuvertureTableClone(rDRE2, rFse)
        OuvertureTableClone(rDreLocal, rDre)
        OuvertureTableClone(rConsult, consult)

        '01/09/09 supression lFactureCrit et mis dans ctrl_impaye_Fse comme cela on peut faire plusieurs facture différentes
        vpat = ""
        j2 = UBound(limpaye)
        j = j2

        For i = 0 To j2
            ' The first invalid entry aborts the whole list: a bad invoice number, a missing
            ' invoice, or an invalid or missing origin consultation.
            If limpaye(i) <= 1 Or limpaye(i) = rImpaye.Properties("sep_demo").Value Then GoTo ErrParam
            If Not SelEnrTb(limpaye(i), rImpaye) Then GoTo ErrParam
            hFse = rImpaye("num_origine").Value
            If hFse <= 1 Or hFse = rConsult.Properties("sep_demo").Value Then GoTo ErrParam
            If Not SelEnrTb(hFse, rConsult) Then GoTo ErrParam
            vpat = vpat & " - " & rConsult.Fields("nomenclature").Value
            If j = j2 Then
                ssv_ecrans.maj_ecran_fse(rConsult.Fields("num_impaye").Value, rConsult!Fse.Value)
            Else
                ssv_ecrans.maj_ecran_fse(rConsult("num_impaye").Value, rConsult!Fse.Value)
            End If
            j = j - 1
        Next i
        ' The prescription date is copied into both date_prescription and facfse.ident.datpres, so
        ' later readers of either see the same value.
        spres = date_prescription_fse
        date_prescription = spres
        facfse.ident.datpres = spres
        vfac = ""
        ' After the loop, rConsult still sits on the consultation of limpaye(j2). The FSE and DRE
        ' numbers below are therefore taken from the last entry only.
        SelEnrTb(limpaye(j2), rImpaye)
        nfse2 = rConsult.Fields("num_fse").Value
        ndre = rConsult.Fields("num_dre").Value
        ' The value 1 means "none", as for num_impaye. Only numbers above 1 are looked up, and a
        ' missing one is reported and reset to 0.
        If nfse2 = 1 Then nfse2 = 0
        If ndre = 1 Then ndre = 0
        SelEnrTb(rImpaye.Fields("num_patient").Value, tbPatient)
        If nfse2 > 1 Then
            If Not SelEnrTb(nfse2, rFse2, IdErreurSelEnrTbEnr0) Then
                vfac = vfac & "la FSE n° " & nfse2 & " de la consultation " & hFse & " n'existe pas" & vbCrLf
                nfse2 = 0
            End If
        End If
        If ndre > 1 Then
            If Not SelEnrTb(ndre, rDreLocal, IdErreurSelEnrTbEnr0) Then
                vfac = vfac & "la DRE n° " & ndre & " de la consultation " & hFse & " n'existe pas" & vbCrLf
                ndre = 0
            End If
        End If
        vpat = Microsoft.VisualBasic.Compatibility.VB6.Support.Format(rImpaye!date.Value) & " - " & tbPatient.Fields("nom").Value & " " & tbPatient.Fields("prenom").Value & vpat

        ctrl_impaye_fse_dre = vfac
        GoTo FinCtrl

ErrParam:
        ctrl_impaye_fse_dre = "Erreur dans les paramètres d'entrées"
FinCtrl:
        ' Reached from both the normal path and ErrParam, so the five clones are closed in either
        ' case.
        rImpaye.Close()
        rFse2.Close()
        rDRE2.Close()
        rDreLocal.Close()
        rConsult.Close()
    End Function


    ''' <summary>
    ''' Numbers up to 1000000 are not checked. For example, lNumEnr = 1000001 whose row has
    ''' num_medecin = 0 triggers the message box, then the row is deleted from sTableName in db_pat,
    ''' then FinPgm is called.
    ''' </summary>
    Private Sub ctrl_integrite_enr(ByRef lNumEnr As Integer, ByRef sTableName As String)
        ' Rôle: Controle d'intégrité d'un enregistrement
        '       il est dupliqué à gauche dans les tables de gestion
        '       et à droite dans consult_data
        Dim lNum As Integer
        Dim tbEnr As DAO.Recordset

        If lNumEnr <= 1000000 Then Exit Sub

        tbEnr = SqlSelect(db_pat, sTableName, "where num = " & lNumEnr)
        If tbEnr.RecordCount > 0 Then
            If tbEnr("num_medecin").Value = 0 Then
                MsgBox("Teltarex a détecté un problème dans votre base patients, si le problème se reproduit veuillez contacter la Hotline" & vbCrLf & "Fermeture d'Teltarex", MsgBoxStyle.Critical)
                lNum = tbEnr.Fields("num").Value
                SqlDelete(db_pat, sTableName, "where num = " & lNum)

                FinPgm()

            End If
        End If
        tbEnr.Close()
        tbEnr = Nothing

    End Sub


End Module
