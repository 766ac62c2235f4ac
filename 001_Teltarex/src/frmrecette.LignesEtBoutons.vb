' Builds the display text for the receipt form's lists and sets which of its controls are enabled.
' add_ligne_impaye reads the current row of impaye with its doctor, patient and consultation, and
' builds one line from them: date, name, amount, initials and a status text. Each part is cut with
' Left, and add_space pads the growing string with spaces up to pt characters. item_combo builds
' the line for the current recette row in the same way, looking up the impaye row tied to that
' receipt. maj_bouton reads the Tmontant arrays and the entry fields to enable or disable save,
' delete, print, DRE and mode controls. Both line builders read whatever record impaye or recette
' currently stands on, so the caller must position that recordset first.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility
Imports CtrlTeltarex.ctrlDate
Imports Teleservices.BaseUtil
Imports ZenveLio.accesbd32

Partial Friend Class frmrecette
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the text of one unpaid item. The three recordsets opened below are closed before it
    ''' returns.
    ''' </summary>
    Private Function add_ligne_impaye() As String
        Dim n As String
        Dim n_parties As String = ""

        Dim tb_lnk_medecin As DAO.Recordset = Nothing
        Dim tb_lnk_patient As DAO.Recordset = Nothing
        Dim tb_lnk_consultation As DAO.Recordset = Nothing
        Dim rs As DAO.Recordset = Nothing
        Dim code_acte As Short
        Dim num_fse As Integer

        ' Ouverture des tables DBO
        OuvertureTableClone(tb_lnk_medecin, tbMedecin)
        OuvertureTableClone(tb_lnk_patient, tbPatient)
        OuvertureTableClone(tb_lnk_consultation, consult)

        SelEnrTb(CInt(impaye.Fields("num_medecin").Value), tb_lnk_medecin)
        SelEnrTb(CInt(impaye.Fields("num_patient").Value), tb_lnk_patient)
        SelEnrTb(CInt(impaye.Fields("num_origine").Value), tb_lnk_consultation, IdErreurSelEnrTbEnr0)
        ' code_acte of -1 selects the FSP branch further down; any other value selects the FSE/DRE
        ' branch.
        code_acte = tb_lnk_consultation.Fields("code_consult").Value

        n = Microsoft.VisualBasic.Left(impaye.Fields("date").Value, 15)
        add_space(n)

        n = n & Microsoft.VisualBasic.Left(tb_lnk_patient.Fields("nom").Value & " " & tb_lnk_patient.Fields("prenom").Value, 34)
        add_space(n)

        n = n & Microsoft.VisualBasic.Left(PrixCadreDroite(impaye.Fields("montant").Value, 8, 0, 0, impaye.Fields("date").Value), 10)
        add_space(n)

        n = n & Microsoft.VisualBasic.Left(Reduc(tb_lnk_medecin.Fields("initiale").Value, 0), 2)
        add_space(n)

        add_space(n)

        ' type_origine 2 shows "remaining" or "paid" depending on whether a paying receipt is
        ' recorded, and 3 shows an overpayment. Any other type gets a status built from the
        ' consultation: the kind of sheet, then "dégradée", then its transmission state or " en
        ' papier".
        If impaye.Fields("type_origine").Value = 2 Then
            If impaye.Fields("num_recette").Value = 0 Then
                n_parties = "** Reste à régler **"
            Else
                n_parties = "** Réglé **"
            End If
        ElseIf impaye.Fields("type_origine").Value = 3 Then
            n_parties = "** Trop perçu **"
        Else
            If code_acte = -1 Then
                If FlgVersionAuxiliaire Then
                    ' In the auxiliary version, FSP is shown only when seance_data holds at least
                    ' one row for this consultation; otherwise n_parties stays empty.
                    rs = SqlSelect(db_pat, "seance_data", "where num_consult = " & tb_lnk_consultation.Fields("num").Value, "", "", "", "", 0, False)
                    If rs.RecordCount > 0 Then
                        n_parties = "FSP"
                    End If
                    rs.Close()
                    rs = Nothing
                Else
                    n_parties = " FSP"
                End If
            Else
                ' Signature fields are tested for non-empty text. Both signed gives " FSE + DRE";
                ' if neither is signed, nothing is added.
                If tb_lnk_consultation.Fields("fse_signe").Value <> "" And tb_lnk_consultation.Fields("dre_signe").Value <> "" Then
                    n_parties = " FSE + DRE"
                ElseIf tb_lnk_consultation.Fields("fse_signe").Value <> "" Then
                    n_parties = " FSE"
                ElseIf tb_lnk_consultation.Fields("dre_signe").Value <> "" Then
                    n_parties = " DRE"
                End If
            End If
            ' The 19th character of critere_lot marks a degraded sheet when it is "0". Shorter
            ' values are skipped so that Mid is never read past the end.
            If Len(tb_lnk_consultation.Fields("critere_lot").Value) >= 19 Then
                If Mid(tb_lnk_consultation.Fields("critere_lot").Value, 19, 1) = "0" Then
                    n_parties = n_parties & " dégradée"
                End If
            End If

            num_fse = tb_lnk_consultation.Fields("num_fse").Value

            ' When num_fse is above zero, the state comes from the stockage_DES row with that
            ' code. Example: fse_signe set, dre_signe empty, 19th character "0", and a row with
            ' SDES_ARL and SDES_ACCEPTEE true gives " FSE dégradée acceptée".
            If num_fse > 0 Then
                Dim rs_des As DAO.Recordset

                rs_des = bdd.OpenRecordset("select * from stockage_DES where SDES_CODE = " & num_fse)

                ' The tests run from the latest stage (ARL received) back to the earliest (not
                ' signed), so only the most advanced stage reached is reported.
                If Not rs_des.EOF Then
                    If CBool(rs_des.Fields("SDES_ARL").Value) Then
                        If CBool(rs_des.Fields("SDES_ACCEPTEE").Value) Then
                            n_parties = n_parties & " acceptée"
                        Else
                            n_parties = n_parties & " refusée (à refaire)"
                        End If
                    ElseIf CBool(rs_des.Fields("SDES_TRANSMISE").Value) Then
                        n_parties = n_parties & " en attente du retour de l'ARL"
                    ElseIf CBool(rs_des.Fields("SDES_TRANS_DEMANDEE").Value) Then
                        n_parties = n_parties & " en attente d'emission de lot"
                    ElseIf CBool(rs_des.Fields("SDES_FSE_SIGNEE").Value) Then
                        ' A signed sheet of type "D" still has to be secured; any other signed
                        ' sheet is waiting for its batch to be sent.
                        If rs_des.Fields("SDES_TYPE_FSE").Value = "D" Then
                            n_parties = n_parties & " en attente de sécurisation"
                        Else
                            n_parties = n_parties & " en attente d'emission de lot"
                        End If
                    Else
                        n_parties = n_parties & " non signée"
                    End If
                Else
                    ' No row for a positive num_fse is reported as archived or absent.
                    n_parties = n_parties & " archivée ou non présente"
                End If
                rs_des.Close()
                rs_des = Nothing
            Else
                n_parties = n_parties & " en papier"
            End If
        End If

        ' The status is cut to 33 characters before it is added.
        n = n & Microsoft.VisualBasic.Left(n_parties, 33)
        add_space(n)

        ' In debug mode, the line is cut to 88 characters and the impaye ids and the
        ' consultation's nomenclature are appended.
        If flg_debug Then
            SelEnrTb(CInt(impaye.Fields("num_origine").Value), tb_lnk_consultation, IdErreurSelEnrTbEnr0)
            n = Microsoft.VisualBasic.Left(n, 88) & " (" & impaye.Fields("num").Value & " " & impaye.Fields("type_origine").Value & " " & impaye.Fields("num_origine").Value & ")" & tb_lnk_consultation.Fields("nomenclature").Value
        End If

        ' Only type 1 items show the coding, either through auxi_libelle_cotation or as the first
        ' 30 characters of nomenclature.
        If impaye.Fields("type_origine").Value = 1 Then
            If FlgVersionAuxiliaire Then
                n = n & "  (" & auxi_libelle_cotation(tb_lnk_consultation.Fields("num").Value, tb_lnk_consultation.Fields("nomenclature").Value, True) & ")"
            Else
                n = n & "  (" & Microsoft.VisualBasic.Left(tb_lnk_consultation.Fields("nomenclature").Value, 30) & ")"
            End If
        End If

        add_space(n)

        add_ligne_impaye = n

        tb_lnk_consultation.Close()
        tb_lnk_consultation = Nothing

        tb_lnk_medecin.Close()
        tb_lnk_medecin = Nothing

        tb_lnk_patient.Close()
        tb_lnk_patient = Nothing

        If Not rs Is Nothing Then
            rs.Close()
            rs = Nothing
        End If

    End Function

    ''' <summary>
    ''' Pads t in place with spaces up to pt characters. A string already pt long or longer is left
    ''' as it is and is never shortened. Example: pt 20 and a 15-character t gives 5 added spaces.
    ''' </summary>
    Sub add_space(ByRef t As String)
        '   Modifie : ajoute des caractères espaces à une chaine
        '   Entrée : t
        '   Sortie : t
        If Len(t) < pt Then
            t = t & New String(" ", (pt - Len(t)))
        End If

    End Sub

    ''' <summary>
    ''' Returns the padding instead of changing t; the pt parameter hides the form-level pt.
    ''' Example: pt 10 and t "abc" returns 7 spaces.
    ''' </summary>
    Private Function add_space1(ByRef pt As Short, ByRef t As String) As String

        '   Modifie : ajoute des caractères espaces à une chaine
        '   Entrée : t
        '   Sortie : t

        If Len(t) < pt Then
            add_space1 = New String(" ", (pt - Len(t)))
        Else
            add_space1 = ""
        End If

    End Function

    ''' <summary>
    ''' Passes the check straight to ctrl_efface_recette and returns its answer.
    ''' </summary>
    Function ctrl_eff_enr(ByRef n As Integer) As Boolean

        ctrl_eff_enr = ctrl_efface_recette(n)

    End Function

    ''' <summary>
    ''' Passes the deletion straight to efface_recette and returns its result.
    ''' </summary>
    Function eff_enr(ByRef n As Integer) As Boolean

        eff_enr = efface_recette(n)

    End Function

    ''' <summary>
    ''' Builds the combo text for the current recette row. Amounts are stored in hundredths and
    ''' divided by 100 before formatting, so a montant of 2500 is passed as 25.
    ''' </summary>
    Function item_combo(ByRef c As ComboBox) As String

        Dim rs As DAO.Recordset

        item_combo = recette.Fields("date").Value & "   " & _
                     PrixCadre(recette.Fields("montant").Value / 100, Nothing, Nothing, _
                     recette.Fields("date").Value, Nothing, "")

        ' This moves tbMedecin's current record to the receipt's doctor.
        SelEnrTb(CInt(recette.Fields("num_medecin").Value), tbMedecin)

        item_combo = item_combo & "   " & tbMedecin.Fields("initiale").Value

        ' A positive impaye is an amount still due. A negative one is an overpayment, negated for
        ' display, so -500 shows as 5.
        If recette.Fields("impaye").Value <> 0 Then

            ' modif si paiement total d'un parti dû , on n'affiche plus 'en attente'

            If recette.Fields("impaye").Value > 0 Then
                item_combo = item_combo & " (en attente: " & PrixCadre(recette.Fields("impaye").Value / 100, Nothing, Nothing, recette.Fields("date").Value, Nothing, "")
            Else
                item_combo = item_combo & " (trop perçu: " & PrixCadre(-recette.Fields("impaye").Value / 100, Nothing, Nothing, Nothing, Nothing, "")
            End If

            ' This changes impaye's active index and current record, which add_ligne_impaye relies
            ' on. The seek looks for the type-2 item whose origin is this receipt.
            IndexEnr(impaye, "type_origine-num_origine")

            SeekEnr(impaye, "=", 2S, recette.Fields("num").Value, Nothing, Nothing, Nothing)

            If Not NoMatch(impaye) Then
                ' The paying receipt is read through a clone so that recette keeps its current row
                ' while item_combo is still reading from it.
                If impaye.Fields("num_recette").Value > 0 Then
                    rs = recette.Clone()
                    SelEnrTb(CInt(impaye.Fields("num_recette").Value), rs)
                    item_combo = item_combo & " payé le: " & rs.Fields("date").Value
                    rs.Close()
                    rs = tbPatient.Clone()
                    SelEnrTb(CInt(recette.Fields("num_patient").Value), rs)
                    item_combo = item_combo & " par " & rs.Fields("nom").Value & " " & rs.Fields("prenom").Value
                    rs.Close()
                    rs = Nothing
                End If

            End If

            item_combo = item_combo & ")"
        End If

        ' The flags PM and PD add a note for multiple or deferred payment.
        If Reduc(recette.Fields("flag").Value, 0) = "PM" Then
            item_combo = item_combo & "  Paiement multiple"
        End If

        If Reduc(recette.Fields("flag").Value, 0) = "PD" Then
            item_combo = item_combo & "  Paiement différé"
        End If

        If recette.Fields("compta").Value Then
            item_combo = item_combo & "  => Compta"
        End If

        If flg_debug Then item_combo = item_combo & "  (" & recette.Fields("num").Value & ")"

    End Function

    ''' <summary>
    ''' Sets the state of the form's buttons; it does nothing while flg_maj_ecran is set.
    ''' </summary>
    Private Sub maj_bouton()

        If flg_maj_ecran Then Exit Sub

        Dim dre As Boolean

        CommunMajBoutonsFrm(Me)

        ' This test can only enable efface; it never disables it.
        If Tmontant(0).montant <= 0 And n_data = 1 Then
            efface.Enabled = True
        End If

        enregistre.Enabled = True

        ' Saving is blocked for a total of zero or less, or when a first line in mode 6 covers the
        ' whole amount.
        If montant_recette <= 0 Then
            enregistre.Enabled = False
        End If

        If Tmontant(0).mode = 6 And Tmontant(0).montant = montant_recette Then
            enregistre.Enabled = False
        End If

        ' A pt of -1 checks the mode of Tmontant_1(0); otherwise the mode of the line at index pt
        ' is checked.
        If pt = -1 Then
            Select Case Tmontant_1(0).mode

                ' Each mode needs its own fields: 5 needs caisse_amo, 2 needs caisse_amc, 3 needs
                ' payeur and date_depot, 4 needs banque and payeur. Modes 0, 1 and 6 need none,
                ' and any other value calls sp_arret.
                Case 5
                    If caisse_amo.Text = "" Then enregistre.Enabled = False

                Case 2
                    If caisse_amc.Text = "" Then enregistre.Enabled = False

                Case 3
                    If payeur.Text = "" Or date_depot.Text = "" Then enregistre.Enabled = False

                Case 4
                    If banque.Text = "" Or payeur.Text = "" Then enregistre.Enabled = False

                Case 1

                Case 0, 6

                Case Else
                    sp_arret(id_arret, "maj_bouton")

            End Select

        Else

            Select Case Tmontant(pt).mode

                Case 5
                    If caisse_amo.Text = "" Then enregistre.Enabled = False

                Case 2
                    If caisse_amc.Text = "" Then enregistre.Enabled = False

                Case 3
                    If payeur.Text = "" Or date_depot.Text = "" Then enregistre.Enabled = False

                Case 4
                    If banque.Text = "" Or payeur.Text = "" Then enregistre.Enabled = False

                Case 1

                Case 0, 6

                Case Else
                    sp_arret(id_arret, "maj_bouton")

            End Select

        End If
        ' Print and Administration are offered only on a saved receipt (row 1 is the new one's).
        imprime.Enabled = n_data > 1
        administration.Enabled = n_data > 1
        _mode_1.Enabled = True
        _mode_2.Enabled = True
        _mode_3.Enabled = True
        _mode_4.Enabled = True
        _mode_5.Enabled = True
        _mode_6.Enabled = True
        ssModeReglement.Enabled = True

        ' Both DRE buttons follow the single result of ctrl_post_dre.
        dre = ctrl_post_dre()
        _bcreateDRE_0.Enabled = dre
        _bcreateDRE_1.Enabled = dre
        BEdit.Enabled = FlgVersionAuxiliaire
        If BEdit.Enabled Then
            BEdit.Text = "Editions"
        End If

        ' In mode 6 the amount cannot be typed and is shown grey; in other modes it is editable on
        ' white.
        If _mode_6.Checked Then

            montant.Enabled = False
            montant.BackColor = System.Drawing.ColorTranslator.FromOle(&H808080)
        Else
            montant.Enabled = True
            montant.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
        End If

    End Sub

End Class
