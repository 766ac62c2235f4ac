' Handles the receipt entry form: it refreshes the screen for the current receipt and saves a
' receipt with its payments and the unpaid items it settles. It can also append a payment line to
' an AG2035 export file. maj_ecran loads receipt n_data from recette, where 1 stands for a new
' receipt, and fills either the paid or the unpaid list and the protection state. maj_enr writes
' rec_data, then updates, inserts or deletes paiement_data rows to match Tmontant, then links the
' selected impaye rows and recomputes the patient's unpaid total. When the lienag2035 setting is
' 1, each newly inserted payment goes through sauvegardeRecetteAg2035, which builds the export
' fields and hands them to sauvegarderVersAg2035. The methods share form state such as n_data, pt,
' n_paiement, Tmontant and the recette, impaye and paiement recordsets, so n_paiement must be set
' before the export runs.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices

Partial Friend Class frmrecette
    Inherits System.Windows.Forms.Form

#Region "membre et parametre de la classe"

#End Region


#Region "methode de la classe"

    ''' <summary>
    ''' Does nothing when n_data is 0. flg_maj_ecran stays True during the whole refresh and is
    ''' cleared before maj_combo and maj_bouton run.
    ''' </summary>
    Sub maj_ecran()
        Dim s As String
        If n_data = 0 Then Exit Sub
        flg_maj_ecran = True
        Call IndexEnr(recette, "num")
        Call SelEnrTb(n_data, recette)

        ' The stored date is used unless n_data is 1 or less (a new receipt) or the stored date is
        ' 1/1/1900; in both of those cases today's sDateJour is used instead.
        DateUnite = CStr(recette.Fields("date").Value)
        ' rajouter le deuxieme test pour les non compta attention a la SelEnrTb !!!
        If n_data <= 1 Or recette.Fields("date").Value = "1/1/1900" Then DateUnite = sDateJour

        ' --- controle de coherence des paiements et des montants
        Call CtrlRecetteImpayePaiement(n_data, db_pat)

        ' Index 0 is skipped. For any other selection, the list entry text is rewritten with
        ' item_combo's text when the two differ.
        If cnom.SelectedIndex > 0 Then
            s = item_combo(cnom)
            If GetItemString(cnom, cnom.SelectedIndex) <> s Then SetItemString(cnom, cnom.SelectedIndex, s)
        End If

        ' Both frames are hidden and both lists emptied first, so that only the frame matching new
        ' or existing receipt is shown again below.
        frame_paye.Visible = False
        frame_impaye.Visible = False
        lpaye.Items.Clear()
        limpaye.Items.Clear()
        flg_autre_recette = False
        If n_data = 1 Then     ' ajout d'une nouvelle recette
            frame_impaye.Visible = True
            maj_limpaye(limpaye)
            maj_tmontant()
            ' When the unpaid list holds exactly two items, the entry at index 1 is selected
            ' automatically.
            If limpaye.Items.Count = 2 Then limpaye.SetSelected(1, True)
        Else     ' consultation d'une recette deja entrée
            ' verifie si pas d'impaye
            Call IndexEnr(impaye, "type_origine-num_origine")
            ' Looks for the unpaid row with origin type 2 and origin number n_data. If that row
            ' already points to a non-zero num_recette, flg_autre_recette later locks the whole
            ' screen.
            Call SeekEnr(impaye, "=", 2S, n_data)
            If Not NoMatch(impaye) Then
                If impaye.Fields("num_recette").Value <> 0 Then
                    flg_autre_recette = True
                End If
            End If
            ' Re-indexes by num_recette and positions impaye on the row linked to this receipt
            ' before the paid list is filled.
            Call IndexEnr(impaye, "num_recette")
            Call SeekEnr(impaye, "=", n_data)
            ' fin verif.
            frame_paye.Visible = True

            maj_lpaye(lpaye)
            maj_tmontant()

        End If
        ' --------------------------- on initialise toujours le premier mode de paiement
        pt = -1
        ' pt is -1 at this point; maj_enr only transfers the screen amount into Tmontant when pt
        ' is above -1.
        Call maj_lpaiement()



        commun_maj_protection(recette, Me)
        '--------------------------- on ne peut supprimer la recette si elle est deja inclue dans une facture
        If recette.Fields("compta").Value And Not bpref(20) Then
            ' A receipt already marked compta is locked while bpref(20) is off: protection is
            ' forced on and can't be switched off.
            protection.Enabled = False
            protection.value = True
        End If

        '--------------------------- on ne peut modifier que ses propres factures sauf la facture courante
        If recette.Fields("num_medecin").Value <> Medecin.NumMedecin And n_data > 1 Then
            ' This only applies to an existing receipt owned by another doctor. A doctor number
            ' that isn't a multiple of 100 can't edit it. A multiple of 100 can edit receipts in
            ' its own hundred: with 300 logged in, owner 317 gives Int(3.17)=3=Int(3.00), so
            ' editing stays allowed, while owner 412 gives 4 and is locked.
            If Medecin.NumMedecin Mod 100 <> 0 Then
                protection.Enabled = False
            Else
                ' ------------- acces en modif pour les remplaceants jusqu'aux nombre 99
                If Int(recette.Fields("num_medecin").Value / 100) <> Int(Medecin.NumMedecin / 100) Then protection.Enabled = False
            End If
        End If

        lpaiement.Enabled = True
        ' A receipt whose unpaid item belongs to another receipt overrides every earlier choice:
        ' it is protected, and the payment list is disabled as well.
        If flg_autre_recette Then
            protection.value = True
            protection.Enabled = False
            lpaiement.Enabled = False
        End If

        flg_maj_ecran = False

        Call maj_combo()
        Call maj_bouton()

    End Sub

    ''' <summary>
    ''' Returns False when varag2035b is empty, when verifierAg2035Ag fails, or when the export file
    ''' can't be found after an attempt to create it. Returns True once one line is appended.
    ''' </summary>
    Public Function sauvegarderVersAg2035(params As parametresSauvegardeReglementAg2035, reglementSeul As Boolean) As Boolean
        AjouteJournal("sauvegarderVersAg2035")
        If ZenveLio.mag2035.varag2035b = "" Then
            Return False
        End If
        If ZenveLio.mag2035.verifierAg2035Ag = True Then
            AjouteJournal("verifierAg2035Ag OK")
            If System.IO.File.Exists(ZenveLio.mag2035.varag2035c) = False Then
                Try
                    ' A missing export file is created empty. Any error here is swallowed; the Dir
                    ' check below then skips the write.
                    Dim fichierCytoAg2035 As IO.FileStream = System.IO.File.Create(ZenveLio.mag2035.varag2035c)
                    fichierCytoAg2035.Close()
                Catch ex As Exception
                End Try
            End If
            ' Dir returns an empty string for a missing file, so a failed creation leads to Return
            ' False rather than an exception.
            If Dir(ZenveLio.mag2035.varag2035c) <> "" And ZenveLio.mag2035.varag2035c <> "" Then
                ' Each field is cut with Left to a fixed width, for example 36 characters for
                ' AG_LIB and 8 for AG_DAT. Text fields are quoted, while AG_MTEA, AG_PCT, AG_AUT
                ' and AG_COE are not. The written order is DAT, RUB, CTP, MTEA, PCT, LIB, REF,
                ' TYP, ACT, AUT, CPT, TIE, COE, FLA, BQE, GRP, PNT, an empty field, then FREU.
                FileOpen(1, ZenveLio.mag2035.varag2035c, OpenMode.Append)
                ' AG_DAT        date
                ' AG_RUB        rubrique de la recette
                ' AG_CTP        type de paiement 6 = banque 7  =carte bancaire 0 = especes
                ' AG_MTEA       montant entier +montant decimale /100
                ' AG_PCT        pourcentage
                ' AG_CPT        compte tiers
                ' AG_LIB        libellé
                ' AG_TIE        Paiement client
                ' AG_TYP        Type
                ' AG_ACT        Compte Actif
                ' AG_COE        1.0
                ' AG_FLA        blanc
                ' AG_BQE        Code Banque
                ' AG_AUT        0,00
                'mise ou format
                PrintLine(1, """" & Microsoft.VisualBasic.Left(params.AG_DAT, 8) & """,""" & Microsoft.VisualBasic.Left(params.AG_RUB, 2) & """,""" & Microsoft.VisualBasic.Left(params.AG_CTP, 1) & """," & Microsoft.VisualBasic.Left(params.AG_MTEA, 10) & "," & Microsoft.VisualBasic.Left(params.AG_PCT, 3) & _
                          ",""" & Microsoft.VisualBasic.Left(params.AG_LIB, 36) & """,""" & Microsoft.VisualBasic.Left(params.AG_REF, 8) & """,""" & Microsoft.VisualBasic.Left(params.AG_TYP, 1) & """,""" & Microsoft.VisualBasic.Left(params.AG_ACT, 8) & """," & Microsoft.VisualBasic.Left(params.AG_AUT, 10) & _
                          ",""" & Microsoft.VisualBasic.Left(params.AG_CPT, 4) & """,""" & Microsoft.VisualBasic.Left(Trim(params.AG_TIE), 8) & """," & Microsoft.VisualBasic.Left(params.AG_COE, 8) & ",""" & Microsoft.VisualBasic.Left(params.AG_FLA, 1) & """,""" & Microsoft.VisualBasic.Left(params.AG_BQE, 8) & """,""" & Microsoft.VisualBasic.Left(params.AG_GRP, 1) & """,""" & Microsoft.VisualBasic.Left(params.AG_PNT, 1) & """,,""" & Microsoft.VisualBasic.Left(params.AG_FREU, 1) & """")
                FileClose(1)
                Return True
            End If
        End If
        Return False
    End Function


    ''' <summary>
    ''' Exports the payment numbered n_paiement, so maj_enr must set n_paiement before calling this.
    ''' The unpaid row comes from the current selection in limpaye, or from the rows linked to the
    ''' current receipt when nothing is selected.
    ''' </summary>
    Public Sub sauvegardeRecetteAg2035(sDateRecette As String)
        Dim paramsSauvegardereglementAg2035 As New parametresSauvegardeReglementAg2035
        Dim s As String
        Dim rsPaie As DAO.Recordset
        Dim rsImpaye As DAO.Recordset
        Dim num_item As Integer
        Dim recette_seule As Boolean
        Dim s1 As String
        Dim montants As BasCommun.type_montant

        AjouteJournal("sauvegardeRecetteAg2035")
        If db_pat Is Nothing Then OuvertureBase(db_pat, NomCompletBasePat, False, False, False)

        s = ""
        rsPaie = Nothing
        rsImpaye = Nothing
        num_item = num_item_selected(limpaye)

        s = "select * from paiement_data where num=" & n_paiement
        rsPaie = db_pat.OpenRecordset(s, DAO.RecordsetTypeEnum.dbOpenDynaset)

        If num_item = -1 Then ' impossible
            s = "select * from impaye_data where num_recette=" & recette.Fields("num").Value
            rsImpaye = db_pat.OpenRecordset(s, DAO.RecordsetTypeEnum.dbOpenDynaset)
        Else
            OuvertureTableClone(rsImpaye, impaye)
            ' The item data of a list entry can be negative, so its absolute value is used as the
            ' impaye record number.
            Call SelEnrTb(Math.Abs(num_item_selected(limpaye)), rsImpaye, IdErreurSelEnrTbMessageEtEnr0)
        End If

        recette_seule = False
        ' A row whose origin type isn't 1 is swapped for the type 1 row whose num_recette equals
        ' its origin number. A line is exported only if such a row exists, or if the first row was
        ' already type 1; otherwise both recordsets are just closed.
        If Not rsImpaye.EOF Then
            If rsImpaye.Fields("type_origine").Value <> 1 Then
                s = "select * from impaye_data where type_origine=" & 1 & " AND num_recette=" & rsImpaye.Fields("num_origine").Value
                rsImpaye.Close()
                rsImpaye = db_pat.OpenRecordset(s, DAO.RecordsetTypeEnum.dbOpenDynaset)
                If Not rsImpaye.EOF Then
                    rsImpaye.MoveFirst()
                    recette_seule = True
                End If
            Else
                recette_seule = True
            End If
        End If

        ' The payment's s field is split in order: the first five Extr calls fill montants.s(1) to
        ' s(5) and the sixth gives num_cheque. Only s(1) is used below, as the label.
        s1 = Reduc(rsPaie.Fields("s").Value, 0)
        montants.Initialize()

        For k As Integer = 1 To 5
            montants.s(k) = StringUtil.Extr(s1, 0)
        Next
        montants.num_cheque = StringUtil.Extr(s1, 0)

        If recette_seule Then
            ' The "dd/mm/yy" result is 8 characters long, which matches the Left(...,8) cut
            ' applied when the line is written.
            paramsSauvegardereglementAg2035.AG_DAT = Support.Format(rsPaie.Fields("date_depot").Value, "dd/mm/yy")
            Dim montant As Single
            ' The amount is stored in cents, so 12345 becomes 123.45. The Replace turns a culture
            ' comma such as "123,45" into "123.45", so the file always uses a point.
            montant = CSng(rsPaie.Fields("montant").Value / 100)
            paramsSauvegardereglementAg2035.AG_MTEA = montant.ToString("0.00")
            paramsSauvegardereglementAg2035.AG_MTEA = paramsSauvegardereglementAg2035.AG_MTEA.Replace(",", ".")
            Dim rstCOnsult As DAO.Recordset = Nothing
            OuvertureTableClone(rstCOnsult, consult)
            set_consult(rsImpaye, rstCOnsult)
            rsImpaye.Close()

            ' rstCOnsult is read after set_consult for num_fse and nomenclature. The reference is
            ' FSE followed by that number.
            paramsSauvegardereglementAg2035.AG_REF = "FSE" & rstCOnsult.Fields("num_fse").Value
            paramsSauvegardereglementAg2035.AG_TYP = "A"

            paramsSauvegardereglementAg2035.AG_ACT = Trim(Microsoft.VisualBasic.Left(rstCOnsult.Fields("nomenclature").Value, 8))       ' nom de la convention
            paramsSauvegardereglementAg2035.AG_AUT = "0.00"   'Montant attendu
            paramsSauvegardereglementAg2035.AG_TIE = ""
            paramsSauvegardereglementAg2035.AG_COE = "1.0"
            paramsSauvegardereglementAg2035.AG_FLA = ""
            paramsSauvegardereglementAg2035.AG_BQE = ""
            paramsSauvegardereglementAg2035.AG_GRP = "F"
            paramsSauvegardereglementAg2035.AG_PNT = ""
            paramsSauvegardereglementAg2035.AG_FREU = "2"

            ' Modes 5 and 2 are booked under rubric 90 at 0 percent, with payment type 9, tiers
            ' CPAM and the ag_tiers2035 account. Both inner branches put montants.s(1) into the
            ' label.
            If rsPaie.Fields("mode").Value = 5 Or rsPaie.Fields("mode").Value = 2 Then
                paramsSauvegardereglementAg2035.AG_PCT = 0
                paramsSauvegardereglementAg2035.AG_RUB = "90"
                paramsSauvegardereglementAg2035.AG_CPT = ZenveLio.mag2035.ag_tiers2035 'Compte Tiers Regime Social

                paramsSauvegardereglementAg2035.AG_CTP = "9"    'Type de paiement


                paramsSauvegardereglementAg2035.AG_TIE = "CPAM"

                If rsPaie.Fields("mode").Value = 5 Then
                    paramsSauvegardereglementAg2035.AG_LIB = montants.s(1) ' nom de la banque
                Else
                    paramsSauvegardereglementAg2035.AG_LIB = montants.s(1)  'libellé du virement en compta
                End If
            Else
                ' Every other mode uses rubric 01 at 100 percent. Mode 1 gives type 0, mode 3
                ' gives type 6 with the bank from the banque text, and mode 4 gives type 7. Any
                ' other mode leaves AG_CTP as the new parameter object holds it.
                paramsSauvegardereglementAg2035.AG_PCT = 100
                paramsSauvegardereglementAg2035.AG_RUB = "01"
                If rsPaie.Fields("mode").Value = 1 Then paramsSauvegardereglementAg2035.AG_CTP = "0"
                If rsPaie.Fields("mode").Value = 3 Then
                    paramsSauvegardereglementAg2035.AG_CTP = "6"    'Type de paiement
                    paramsSauvegardereglementAg2035.AG_BQE = banque.Text
                End If
                If rsPaie.Fields("mode").Value = 4 Then paramsSauvegardereglementAg2035.AG_CTP = "7"    'Type de paiement
                paramsSauvegardereglementAg2035.AG_CPT = ZenveLio.mag2035.ag_comptee2035   'Compte Tiers Comptant
                paramsSauvegardereglementAg2035.AG_LIB = montants.s(1)  'libellé
            End If
            ' A failed export only shows a warning; the payment itself has already been saved by
            ' the caller.
            If sauvegarderVersAg2035(paramsSauvegardereglementAg2035, False) = False Then
                MsgBox("Le règlement n'a pas pu être enregistré dans le fichier AG2035.", MsgBoxStyle.Exclamation)
            End If
            rstCOnsult.Close()
            rstCOnsult = Nothing
        Else
            rsImpaye.Close()
        End If
        rsPaie.Close()


    End Sub

    ''' <summary>
    ''' Saves the current receipt. pt and the cursor are kept in i2 and curseur and restored at fin
    ''' on every path that gets past the patient check.
    ''' </summary>
    Public Sub maj_enr()
        Dim i As Short
        Dim i2 As Short
        Dim curseur As System.Windows.Forms.Cursor
        Dim flg_flag_fiche_recette_data_creee As Boolean
        Dim rs As DAO.Recordset
        Dim rs2 As DAO.Recordset
        Dim s As String
        Dim flag As String
        Dim date_unite As String
        Dim flg_10e As Boolean

        flag = ""
        date_unite = ""
        If n_data <= 0 Then Call sp_arret(id_arret)

        ' Patient number 1 is never saved, and the method leaves before the cursor is changed.
        If patient.NumPatient = 1 Then Exit Sub


        i2 = pt
        curseur = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        rs = Nothing
        rs2 = Nothing

        ' ------------------------------------------ si le montant est  en noir transfert sinon on ne peut pas modifier
        If pt > -1 Then
            ' Runs only while a payment line is open, meaning pt isn't the -1 that maj_ecran
            ' leaves.
            Call transfert_ecran_tmontant()
        End If


        OuvertureTableClone(rs, consult)
        OuvertureTableClone(rs2, impaye)


        '--- sauvegarde le flag de paiement de l'impaye

        If limpaye.SelectedItems.Count >= 1 Then
            ' Each selected unpaid item with non-zero item data whose consultation has
            ' code_consult 0, 1 or 5 goes through Creation_Fse_Dre. A True result jumps to fin and
            ' skips every database write below.
            For i = 0 To limpaye.Items.Count - 1
                If GetItemData(limpaye, i) <> 0 And limpaye.GetSelected(i) = True Then ' cela sert a eviter de prendre en compte le pompting
                    Call SelEnrTb(System.Math.Abs(GetItemData(limpaye, i)), impaye)
                    set_consult(impaye, rs)
                    If (rs.Fields("code_consult").Value > -1 And rs.Fields("code_consult").Value < 2) Or rs.Fields("code_consult").Value = 5 Then
                        If Creation_Fse_Dre(limpaye) Then GoTo fin

                    End If
                End If
            Next
        End If

        '----------------- maj de la table data
        SqlInit()

        ' Today's date, formatted dd/mm/yyyy, is the date of a new receipt and the value unpaid
        ' dates are compared against.
        date_unite = Support.Format(sDateJour, "dd/mm/yyyy")
        If n_data = 1 Then    ' nouvelle recette
            flg_flag_fiche_recette_data_creee = True
            SqlAjout("num_medecin", CShort(Medecin.NumMedecin))
            SqlAjout("date", CDate(date_unite))
            ' More than one selected unpaid item gives flag PM. A single selected item dated other
            ' than today gives PD. SqlInsert then returns the new number, which replaces n_data
            ' for every later write.
            If limpaye.SelectedItems.Count > 1 Then
                flag = "PM"
            ElseIf limpaye.SelectedItems.Count = 1 Then
                Call SelEnrTb(System.Math.Abs(num_item_selected(limpaye)), impaye)
                If impaye.Fields("date").Value <> CDate(date_unite) Then
                    flag = "PD"
                Else
                    flag = ""
                End If

            End If
            If flag <> "" Then SqlAjout("flag", flag)
            n_data = SqlInsert(db_pat, "rec_data")
        Else
            Call SelEnrTb(n_data, recette)
            ' ---------------verifie si on a besoin de mettre le flag PD ou PM 
            flg_flag_fiche_recette_data_creee = False

            ' For an existing receipt, PM depends on the paid list count, and PD compares the
            ' unpaid date with the receipt's own stored date. A flag is only ever written, never
            ' cleared.
            If lpaye.Items.Count > 1 Then
                flag = "PM"
            ElseIf limpaye.SelectedItems.Count = 1 Then
                Call SelEnrTb(Math.Abs(num_item_selected(limpaye)), impaye)
                If impaye.Fields("date").Value <> recette.Fields("date").Value Then
                    flag = "PD"
                Else
                    flag = ""
                End If

            End If

            ' ------------

            If flag <> "" Then
                SqlAjout("flag", flag)
                SqlUpdate(db_pat, "rec_data", "where num = " & n_data, 0)
            End If


        End If


        ' The totals are written in a separate update after the flag, each update starting with
        ' SqlInit.
        SqlInit()
        SqlAjout("num_patient", patient.NumPatient)
        SqlAjout("montant", montant_recette)
        SqlAjout("impaye", montant_attente)

        '---------- sauvegarde des montants totales :  recette et   impayé

        SqlUpdate(db_pat, "rec_data", "where num = " & n_data, 0)
        Call SelEnrTb(n_data, recette)

        ' flg_10e is True for receipts dated 2002 or later and is passed on to every enr_paiement
        ' call.
        flg_10e = (Microsoft.VisualBasic.Year(recette.Fields("date").Value) >= 2002)

        ' Stored payments for the receipt are paired in index order with the Tmontant entries
        ' whose mode is above 0 and not 6. For modes [1,0,3] and two stored rows, row one takes
        ' entry 0 and row two takes entry 2.
        pt = 0
        Call IndexEnr(paiement, "num_recette")
        Call SeekEnr(paiement, "=", n_data)

        Do Until paiement.EOF Or pt > UBound(Tmontant) Or paiement.NoMatch
            If paiement.Fields("num_recette").Value <> n_data Then
                Exit Do
            End If
            Do While pt <= UBound(Tmontant)
                If Tmontant(pt).mode > 0 And Tmontant(pt).mode <> 6 Then Exit Do
                pt = pt + 1
            Loop
            If pt > UBound(Tmontant) Then
                Exit Do
            End If

            SqlInit()
            Call enr_paiement((flg_10e))
            SqlUpdate(db_pat, "paiement_data", "where num = " & paiement.Fields("num").Value)
            paiement.MoveNext()


            pt = pt + 1
        Loop

        ' When Tmontant is used up, the stored payments left for this receipt are deleted.
        ' Otherwise the remaining valid entries are inserted as new rows.
        If pt > UBound(Tmontant) Then
            Do Until paiement.EOF
                If paiement.Fields("num_recette").Value <> n_data Then Exit Do
                Call DeleteEnr(paiement)
                paiement.MoveNext()
            Loop

        Else

            Do While pt <= UBound(Tmontant)
                If Tmontant(pt).mode > 0 And Tmontant(pt).mode <> 6 Then
                    SqlInit()
                    enr_paiement(flg_10e)
                    ' n_paiement must hold the new row's number before sauvegardeRecetteAg2035
                    ' runs. Only inserted payments are exported, and only when lienag2035 in
                    ' section general of tcecini is 1.
                    n_paiement = SqlInsert(db_pat, "paiement_data")
                    s = "general"
                    If GetPrivateProfileint(s, "lienag2035", 0, tcecini) = 1 Then
                        sauvegardeRecetteAg2035(date_unite)
                    End If
                End If
                pt = pt + 1
            Loop

        End If
        ' --------------- maj des impayés dans datal
        If flg_flag_fiche_recette_data_creee Then

            ' Runs only when a new receipt was created: each selected unpaid item is linked to it,
            ' and its consultation's code_consult moves from 1 to 2 in db_consult.
            For i = 0 To limpaye.Items.Count - 1
                If GetItemData(limpaye, i) <> 0 And limpaye.GetSelected(i) = True Then ' cela sert a eviter de prendre en compte le pompting
                    Call SelEnrTb(System.Math.Abs(GetItemData(limpaye, i)), impaye)
                    SqlInit()
                    SqlAjout("num_recette", n_data)
                    SqlUpdate(db_pat, "impaye_data", "where num = " & System.Math.Abs(GetItemData(limpaye, i)))
                    set_consult(impaye, rs)
                    If rs.Fields("code_consult").Value = 1 Then
                        SqlInit()
                        SqlAjout("code_consult", 2)
                        SqlUpdate(db_consult, "consult_data", "where num = " & rs.Fields("num").Value)

                    End If
                End If
            Next

        End If

        ' After the consistency check, the patient's unpaid total is recalculated with
        ' calcul_impaye_perso and stored in patient_data.
        Call CtrlRecetteImpayePaiement(n_data, db_pat)
        Call SelEnrTb(patient.NumPatient, tbPatient)
        SqlInit()
        SqlAjout("impaye", calcul_impaye_perso(patient.NumPatient))
        SqlUpdate(db_pat, "patient_data", "where num = " & patient.NumPatient)

' Reached both after a normal save and from the Creation_Fse_Dre jump, so the clones are always
' closed and the cursor restored.
fin:
        pt = i2

        rs.Close()
        rs = Nothing
        rs2.Close()
        rs2 = Nothing

        System.Windows.Forms.Cursor.Current = curseur

    End Sub


#End Region

End Class
