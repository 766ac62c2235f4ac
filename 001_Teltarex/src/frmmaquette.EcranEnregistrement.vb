' Loads protocol templates (maquette), dossiers and sheets (feuillet) onto the form and saves
' edits back, working on the shared slot array ts and the record sets maquette, Dossier and
' Feuillet. maj_ecran selects records by n_data or n_feuillet, decomposes them and refreshes the
' masks and entry fields. maj_enr writes them back: through BaseUtil while flg_creation_maquette
' is set, otherwise through the Sql helpers in the order dossier, feuillet, variables. In template
' creation, libelle_MouseUp places chosen variables, and groups of variables, into slots.
' saisie_TextChanged checks typed values against each slot's bounds, colours them and marks the
' slot modified so that maj_enr("variable") stores it.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmmaquette
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With no argument the part depends on flg_creation_maquette: only "maquette" in template
    ''' creation, otherwise "dossier" then "feuillet". Each nested call sets and clears
    ''' flg_maj_ecran and runs maj_bouton itself, so in the dossier-then-feuillet case the flag is
    ''' briefly False between the two parts, and maj_bouton runs three times in all.
    ''' </summary>
    Sub maj_ecran(Optional ByRef s1 As Object = Nothing)
        ' ---> déclaration des variables locales
        Dim n_clef As Short
        Dim c1 As String
        Dim ancien_pointeur As System.Windows.Forms.Cursor
        Dim r As String
        ' ---> traitement
        flg_maj_ecran = True
        ancien_pointeur = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Clears the current slot choice; saisie_Enter sets it again to the slot of whichever
        ' entry box gets focus.
        id_courbe = -1

        ' Nothing is mapped to "" so that the Select below has a string to match, including the
        ' no-argument case.
        If IsNothing(s1) Then
            r = ""
        Else
            r = s1
        End If

        Select Case r
            Case ""
                If flg_creation_maquette Then
                    maj_ecran("maquette")
                Else
                    maj_ecran("dossier")
                    maj_ecran("feuillet")
                End If
            Case "maquette"
                ' A record number of 0 is read as record 1, which is the value maj_enr treats as a
                ' new, not yet stored record; n_data itself stays 0.
                If n_data = 0 Then
                    SelEnrTb(1, maquette, 0, "")
                Else
                    SelEnrTb(n_data, maquette, 0, "")
                End If
                ' maj_enr asks for a name only when nom_maquette is empty, so a loaded template
                ' keeps its stored name.
                nom_maquette = maquette.Fields("nom").Value

                decomp_maq(n_data, Nothing)
                maj_masque()
                maj_saisie(Nothing)

                num_maq_dossier_precedent = 0
                num_maq_feuillet_precedent = 0
                ' The caption matches maj_enr: below num_sep_demo a save adds a new template
                ' record instead of editing the shown one.
                If n_data < num_sep_demo Then
                    enregistre.Text = "Duplication"
                Else
                    enregistre.Text = "Enregistrer"
                End If

            ' The dossier is selected by n_data as well; only the sheet has its own number,
            ' n_feuillet.
            Case "dossier"
                If n_data = 0 Then
                    SelEnrTb(1, Dossier, 0, "")
                Else
                    SelEnrTb(n_data, Dossier, 0, "")
                End If
                decomp("dossier")
                maj_saisie("dossier")

            Case "feuillet"

                If n_feuillet = 0 Then
                    SelEnrTb(1, Feuillet, 0, "")
                Else
                    SelEnrTb(n_feuillet, Feuillet, 0, "")
                End If
                decomp("feuillet")
                maj_saisie("feuillet")
            ' Any other part name reaches sp_arret, with the routine name as text.
            Case Else
                sp_arret(1, "maj_ecran")
        End Select

        ' Cleared before maj_bouton runs, so the button update sees the refresh as finished.
        flg_maj_ecran = False
        maj_bouton()
        System.Windows.Forms.Cursor.Current = ancien_pointeur
    End Sub
    ''' <summary>
    ''' Returns at once, before the cursor changes, when n_data is 0 or negative. In template
    ''' creation the argument is ignored and only the maquette record is written. Otherwise no
    ''' argument saves dossier, feuillet and variables in that order, which matters: the sheet reads
    ''' Dossier.Fields("num") left by the dossier step, and the variable step uses n_feuillet and
    ''' the sheet's date.
    ''' </summary>
    Sub maj_enr(Optional ByRef s1 As Object = Nothing)
        ' ---> déclaration des variables locales
        Dim i As Short
        Dim r As String
        Dim n_num As Integer
        Dim ancien_pointeur As System.Windows.Forms.Cursor

        ' ---> traitement
        If n_data <= 0 Then
            Exit Sub
        End If

        ancien_pointeur = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If IsNothing(s1) Then
            r = ""
        Else
            r = s1
        End If


        If flg_creation_maquette Then

            If n_data <= 0 Then
                sp_arret(1, "maj_enr : creation_maquette")
            End If

            ' InputBox returns "" when cancelled, so the name can still be empty after this.
            If nom_maquette = "" Then
                nom_maquette = InputBox("Nom du nouveau protocole", "Nouveau protocole")
            End If

            ' A new template (n_data = 1) is written only when Reduc leaves a non-empty name; an
            ' existing one is always written. Example: n_data = 1 with the prompt cancelled gives
            ' a beep and no record.
            If (n_data = 1 And Reduc(nom_maquette, 0) <> "") Or n_data > 1 Then
                ' Records below num_sep_demo are never edited in place: saving one adds a copy,
                ' dated today and not cancelled.
                If n_data = 1 Or n_data < num_sep_demo Then
                    ' Nouvel enregistrement 
                    BaseUtil.AddNewEnr(maquette, 0)
                    maquette.Fields("date").Value = CDate(sDateJour)
                    maquette.Fields("annule").Value = False
                Else
                    BaseUtil.EditEnr(maquette, n_data)
                End If

                CtrlChampText(maquette, "nom", nom_maquette)
                maquette.Fields("composition_dossier").Value = comp_maq("dossier")
                maquette.Fields("composition_feuillet").Value = comp_maq("feuillet")

                ' n_data takes the value returned by UpdateEnr, so a later save edits that record
                ' rather than adding another.
                n_data = BaseUtil.UpdateEnr(maquette, False)
            Else
                sp_beep()
            End If
        Else
            Select Case r
                Case ""
                    maj_enr("dossier")
                    maj_enr("feuillet")
                    maj_enr("variable")
                Case "dossier"

                    If n_data <= 0 Then
                        sp_arret(1, "maj_enr : dossier")
                    End If

                    ' The original value is kept because the insert below overwrites n_data; it is
                    ' what tells whether the dossier was new.
                    n_num = n_data
                    SqlInit()
                    ' Patient, doctor, date, name from tampon(1) and template number from
                    ' tampon(2) are sent only for a new dossier; an update changes the composition
                    ' alone.
                    If n_data = 1 Then
                        SqlAjout("num_patient", patient.NumPatient, False)
                        SqlAjout("num_medecin", CShort(Medecin.NumMedecin), False)
                        SqlAjout("date", CDate(sDateJour), False)
                        SqlAjout("nom", CStr(tampon(1)), False)
                        SqlAjout("num_maquette", CShort(Val(tampon(2))), False)
                    End If
                    SqlAjout("composition", comp("dossier"), False)

                    If n_data = 1 Then
                        ' The inserted row's number becomes n_data, and later updates select it
                        ' with "where num = n_data".
                        n_data = SqlInsert(db_pat, "dossier_data", 0)
                    Else
                        SqlUpdate(db_pat, "dossier_data", "where num = " & n_data, 0, False)
                    End If
                    ' Reselecting puts the stored row into Dossier, whose num the sheet step reads
                    ' as num_dossier.
                    SelEnrTb(n_data, Dossier, 0, "")

                    ' A new dossier gets a new sheet at once. In the no-argument path
                    ' maj_enr("feuillet") then runs again with the inserted n_feuillet, so that
                    ' sheet is inserted and then updated.
                    If n_num = 1 Then
                        n_feuillet = 1
                        maj_enr("feuillet")
                    End If


                Case "feuillet"

                    If n_feuillet <= 0 Then
                        sp_arret(1, "maj_enr : feuillet")
                    End If

                    SqlInit()
                    ' For a new sheet, maj_table and maj_variables_feuillet run before any column
                    ' is added; composition, examen and name are sent for every save.
                    If n_feuillet = 1 Then
                        maj_table("feuillet")
                        maj_variables_feuillet()
                        SqlAjout("num_patient", patient.NumPatient, False)
                        SqlAjout("num_medecin", CShort(Medecin.NumMedecin), False)
                        SqlAjout("num_consult", num_consult, False)
                        SqlAjout("date", CDate(sDateJour), False)
                        SqlAjout("num_dossier", CShort(Dossier.Fields("num").Value), False)
                    End If
                    SqlAjout("composition", comp("feuillet"), False)
                    SqlAjout("examen", comp("examen"), False)
                    SqlAjout("nom", nom_feuillet, False)

                    If n_feuillet = 1 Then
                        n_feuillet = SqlInsert(db_pat, "feuillet_data", 0)
                    Else
                        SqlUpdate(db_pat, "feuillet_data", "where num = " & n_feuillet, 0, False)
                    End If
                    SelEnrTb(n_feuillet, Feuillet, 0, "")

                Case "variable"
                    ' Slots 0 to 89 are scanned; only those with an external variable number and
                    ' the modif mark set by saisie_TextChanged are stored, and this loop leaves
                    ' modif as it is.
                    For i = 0 To 89
                        If ts(i).num_var_ext > 0 And ts(i).modif Then
                            selenr_var_ext(ts(i).num_var_ext, var_base)
                            ' Values are recorded only for base variables whose suivie field is
                            ' true, under the number from calcul_num_doc_ext(20, n_feuillet) and
                            ' the sheet's date.
                            If var_base.Fields("suivie").Value Then
                                ' "unique" in parentheses: passed by value, the ByRef copy-back does not write
                                ' the field of var_base, which is not being edited.
                                enr_variable(ts(i).num_var_ext, calcul_num_doc_ext(20, n_feuillet), (var_base.Fields("unique").Value), CDate(Feuillet.Fields("date").Value), ts(i).Texte)
                            End If
                        End If
                    Next i

                Case Else
                    sp_arret(1, "maj_enr")
            End Select
        End If

        System.Windows.Forms.Cursor.Current = ancien_pointeur
    End Sub

    ''' <summary>
    ''' Sets flag to 1 on every slot that a calculated slot refers to. Items at odd positions 1, 3,
    ''' 5… are taken as references, parsed by num_item and made zero-based. Example: Item(1) = "[3]"
    ''' gives 3, so ts(2).flag = 1.
    ''' </summary>
    Private Sub maj_flag()

        ' ---> déclaration des variables locales
        Dim i, n As Short
        Dim j As Short

        For i = 0 To nb_var_total - 1
            ts(i).flag = 0
            If ts(i).calcul Then
                For n = 1 To ts(i).nbitem Step 2
                    j = num_item(ts(i).Item(n)) - 1
                    ' num_item returns -1 or -2 for anything that is not a positive reference,
                    ' giving j below 0, so those items mark nothing; positions past nb_var_total
                    ' are skipped too.
                    If j >= 0 And j < nb_var_total Then
                        ts(j).flag = 1
                    End If
                Next n
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Control indexes 0 to 8 belong to the dossier mask and 9 to 35 to the sheet mask; no argument
    ''' redraws both.
    ''' </summary>
    Private Sub maj_masque(Optional ByRef s1 As Object = Nothing)
        ' ---> déclaration des variables locales
        Dim i As Short
        Dim c1 As String
        Dim ancien_pointeur As System.Windows.Forms.Cursor

        ' ---> traitement
        ancien_pointeur = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If IsNothing(s1) Then
            c1 = ""
        Else
            c1 = s1
        End If

        Select Case c1
            Case ""
                maj_masque("dossier")
                maj_masque("feuillet")
            Case "dossier"
                For i = 0 To 8
                    maj_masque_champ(i)
                Next i

            Case "feuillet"
                For i = 9 To 35
                    maj_masque_champ(i)
                Next i

                ' n_page is clamped first so that the button visibility and the label below agree
                ' even when num_page_max has dropped.
                If n_page > num_page_max Then
                    n_page = num_page_max
                End If

                If n_page = 0 Then
                    page_precedente.Visible = False
                Else
                    page_precedente.Visible = True
                End If
                page_debut.Visible = page_precedente.Visible

                If n_page >= num_page_max Then
                    page_suivante.Visible = False
                Else
                    page_suivante.Visible = True
                End If
                page_fin.Visible = page_suivante.Visible

                ' Pages are shown one-based: n_page 0 with num_page_max 2 gives "Page : 1/ 3".
                label_page.Text = "Page : " + VB6.Format(n_page + 1, "#") & "/ " & VB6.Format(num_page_max + 1, "#")
            Case Else
                sp_arret(1, "maj_masque")
        End Select
        System.Windows.Forms.Cursor.Current = ancien_pointeur
    End Sub


    ''' <summary>
    ''' Returns a positive reference number for "[n]", -2 for text starting with "jour", and -1 for
    ''' anything else. Example: "[12]" gives Mid = "12]", and Val stops at "]" to give 12; "[]" is
    ''' too short and stays -1; "[0]" and "[-5]" become -1.
    ''' </summary>
    Private Function num_item(ByRef t As String) As Object
        ' ---> déclaration des variables locales
        Dim n As Short

        ' ---> traitement
        n = -1

        If Strings.Left(t, 1) = "[" And Strings.Right(t, 1) = "]" Then
            If Len(t) > 2 Then
                n = Val(Mid(t, 2, Len(t) - 1))
            End If
        Else
            If Mid(t, 1, 4) = "jour" Then
                n = -2
            End If
        End If

        If n < -2 Or n = 0 Then
            n = -1
        End If

        num_item = n
    End Function
    ''' <summary>
    ''' Division by zero gives 0 instead of an error; an operator other than the four listed leaves
    ''' the default result 0. Example: 7 / 0 gives 0.
    ''' </summary>
    Private Function operation(ByRef n1 As Double, ByRef n2 As Double, ByRef t As String) As Double
        ' ---> traitement
        Select Case t
            Case "+"
                operation = n1 + n2
            Case "-"
                operation = n1 - n2
            Case "*"
                operation = n1 * n2
            Case "/"
                If n2 Then
                    operation = n1 / n2
                Else
                    operation = 0
                End If
        End Select
    End Function

    ''' <summary>
    ''' Acts only in template creation. A right click empties the slot under the label. A left click
    ''' opens frmdefvar1 through the shared tampon array; on "ok" a returned 1 empties the slot and
    ''' a larger value is the number of the variable to place.
    ''' </summary>
    Private Sub libelle_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles libelle.MouseUp

        ' ---> déclaration des variables locales
        Dim bouton As Short
        Dim etat As Short
        Dim cx, cy As Single
        Dim index, i, m, j, n As Short

        Dim num_remplissage, n_item, n1, num_champ As Short
        Dim champ As DAO.Recordset
        Dim l, l_item As String
        Dim k As Integer

        ' ---> traitement
        bouton = eventArgs.Button \ &H100000
        etat = System.Windows.Forms.Control.ModifierKeys \ &H10000
        cx = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        cy = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        index = libelle.GetIndex(eventSender)

        If flg_creation_maquette Then
            If bouton = 2 Then
                i = calcul_index(index)
                ts(i).num = 0
                ts(i).num_var_ext = 0
                maj_var_ext(i)
                maj_masque_champ(index)
            ElseIf bouton = 1 Then
                num_champ = 14
                j = calcul_index(index)

                tampon(0) = "def_maquette"
                tampon(1) = ts(j).num_var_ext
                tampon(2) = ""
                AffichageFrm(frmdefvar1, Nothing, False)
                If tampon(0) = "ok" And tampon(1) = 1 Then
                    ts(j).num = 0
                    ts(j).num_var_ext = 0
                    maj_var_ext(j)
                    maj_masque_champ(index)
                    maj_flag()
                    init_saisie(index)
                End If
                If tampon(0) = "ok" And tampon(1) > 1 Then

                    k = tampon(1)
                    ' selvar loads the chosen variable into champ; k still holds its number for
                    ' the single-slot case further down.
                    selvar(k, champ)

                    ' For num_forme 1, param1 starts with the member count, which becomes k; each
                    ' later read of l at the member loop gives the next member's number.
                    If champ.Fields("num_forme").Value = 1 Then
                        l = champ.Fields("param1").Value
                        k = StringUtil.ExtrNum(l, 0)

                        ' Every slot from the clicked one to k slots after it must be empty (num
                        ' 0), else a beep and nothing changes; the check stops at slot 89.
                        For m = calcul_index(index) To calcul_index(index) + k
                            If m > 89 Then
                                Exit For
                            End If
                            If ts(m).num > 0 Then
                                sp_beep()
                                Exit Sub
                            End If
                        Next m

                        i = calcul_index(index)
                        ts(i).num_var_ext = tampon(1)
                        maj_var_ext(i)
                        maj_masque_champ(index)
                        maj_flag()
                        init_saisie(index)

                        ' Each member's external number is derived from the group variable's
                        ' class, num_remplissage, and the member's own number.
                        num_remplissage = calcul_classe_var(ts(i).num_var_ext)
                        m = 1
                        ' A member that is itself a group takes n1 more slots for its own members,
                        ' so m and k both move on by n1. Example: k = 2 and member 1 is a group of
                        ' 3: its members fill offsets 2 to 4, m becomes 5 and k 5. An early exit
                        ' leaves slots filled in earlier turns as they are.
                        Do Until m > k
                            i = calcul_index(index + m)
                            If i > 89 Then
                                Exit Do
                            End If
                            ts(i).num = StringUtil.ExtrNum(l, 0)
                            ts(i).num_var_ext = calcul_num_var_ext(num_remplissage, ts(i).num)
                            maj_var_ext(i)
                            maj_masque_champ(index + m)
                            maj_flag()
                            init_saisie(index + m)

                            SelEnrTb(ts(i).num, champ, 0, "")

                            If champ.Fields("num_forme").Value = 1 Then
                                l_item = champ.Fields("param1").Value
                                n1 = StringUtil.ExtrNum(l_item, 0)
                                For n = calcul_index(index + m + 1) To calcul_index(index + m + n1)
                                    If n > 89 Then
                                        Exit For
                                    End If
                                    If ts(n).num > 1 Then
                                        sp_beep()
                                        Exit Sub
                                    End If
                                Next n
                                n_item = calcul_index(index + m)
                                ts(n_item).num = champ.Fields("num").Value
                                ts(n_item).num_var_ext = calcul_num_var_ext(num_remplissage, ts(n_item).num)
                                maj_var_ext(n_item)
                                maj_masque_champ(index + m)
                                maj_flag()
                                init_saisie(index + m)
                                calcul_ecran()
                                For n = 1 To n1
                                    n_item = calcul_index(index + m + n)
                                    If n_item > 89 Then
                                        Exit For
                                    End If
                                    ts(n_item).num = StringUtil.ExtrNum(l_item, 0)
                                    ts(n_item).num_var_ext = calcul_num_var_ext(num_remplissage, ts(n_item).num)
                                    maj_var_ext(n_item)
                                    maj_masque_champ(index + m + n)
                                    maj_flag()
                                    init_saisie(index + m + n)
                                    calcul_ecran()
                                Next n
                                m = m + n1
                                k = k + n1
                            End If
                            m = m + 1
                        Loop

                    Else
                        ' A plain variable takes only the clicked slot, refused with a beep when
                        ' that slot's num is above 1.
                        i = calcul_index(index)
                        If ts(i).num > 1 Then
                            sp_beep()
                            Exit Sub
                        End If
                        ts(i).num = champ.Fields("num").Value
                        ts(i).num_var_ext = k
                        maj_var_ext(i)
                        maj_masque_champ(index)
                        maj_flag()
                        init_saisie(index)
                        calcul_ecran()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sends an Insert key to cnom, then empties nom_maquette; an empty name is what makes maj_enr
    ''' ask for one.
    ''' </summary>
    Public Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
        cnom_KeyDown(cnom, New System.Windows.Forms.KeyEventArgs(Keys.Insert))
        nom_maquette = ""
        enregistre_Click()
    End Sub

    ''' <summary>
    ''' No bound check is needed here or in page_fin_Click, as maj_masque clamps n_page to
    ''' num_page_max.
    ''' </summary>
    Private Sub page_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles page_debut.Click
        n_page = 0
        maj_masque("feuillet")
    End Sub

    Private Sub page_fin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles page_fin.Click
        n_page = num_page_max
        maj_masque("feuillet")
    End Sub

    Private Sub page_precedente_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles page_precedente.Click
        If n_page > 0 Then
            n_page = n_page - 1
            maj_masque("feuillet")
        End If
    End Sub

    Private Sub page_suivante_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles page_suivante.Click
        If n_page < num_page_max Then
            n_page = n_page + 1
            maj_masque("feuillet")
        End If
    End Sub

    ''' <summary>
    ''' Ignored in template creation for templates below num_sep_demo. Changing saisie's own text
    ''' here raises this event again, which is why the leading-separator case exits at once and
    ''' leaves the rest to that second call.
    ''' </summary>
    Private Sub saisie_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles saisie.TextChanged
        ' ---> déclaration des variables locales
        Dim index As Short
        Dim t As String
        Dim j As Short
        Dim r As Double

        ' ---> traitement
        index = saisie.GetIndex(eventSender)

        If flg_creation_maquette And n_data < num_sep_demo Then
            Exit Sub
        End If
        j = calcul_index(index)

        Select Case ts(j).Type
            Case code_Date, code_numerique
                If Len(saisie.Item(index).Text) > 0 Then
                    t = StringUtil.VerifSepDeci(saisie.Item(index).Text)
                    If Len(t) > 0 Then
                        ' A value typed as ",5" becomes "0,5" with the caret at the end.
                        If Strings.Left(t, 1) = StringUtil.SepDeci Then
                            saisie.Item(index).Text = "0" & t
                            saisie.Item(index).SelectionStart = 9999
                            Exit Sub
                        End If
                    Else
                        saisie.Item(index).Text = t
                    End If
                    ' When t does not convert, r stays at its start value 0 and is compared with
                    ' the bounds as such.
                    On Error Resume Next
                    r = CDbl(t)
                    On Error GoTo 0
                End If
                ' Item(1) and Item(2) hold a colour digit followed by the low and high bound.
                ' Example: "210" and "3100": r = 5 gives colour "2", r = 150 gives "3", anything
                ' between gives "0". When both items read as 0, the colour is left unchanged.
                If Val(ts(j).Item(1)) = 0 And Val(ts(j).Item(2)) = 0 Then
                Else
                    If r < Val(Mid(ts(j).Item(1), 2)) Then
                        ts(j).couleur = Strings.Left(ts(j).Item(1), 1)
                    Else
                        If r > Val(Mid(ts(j).Item(2), 2)) Then
                            ts(j).couleur = Strings.Left(ts(j).Item(2), 1)
                        Else
                            ts(j).couleur = "0"
                        End If
                    End If
                End If

                r = Val(saisie.Item(index).Text)

            ' These types take the text as typed, with no check or colour change.
            Case code_duree, code_heure
            Case code_instruction
            Case code_manuel, code_variable
            Case code_mesure
            Case Else
                gestion_arret(ActiveForm.Name, "change", CStr(2))
        End Select

        ts(j).Texte = saisie.Item(index).Text
        ' The colour code digit indexes color8, whose OLE value is turned into the box's
        ' ForeColor.
        saisie.Item(index).ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(New String(ts(j).couleur))))

        ' This mark is what maj_enr("variable") looks for when it stores values.
        ts(j).modif = True

    End Sub

    Private Sub saisie_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles saisie.Enter
        ' ---> déclaration des variables locales
        Dim index As Short

        ' ---> traitement
        index = saisie.GetIndex(eventSender)

        ' maj_ecran resets id_courbe to -1; here it becomes the slot of the box that took focus.
        id_courbe = calcul_index(index)

        courbe.Enabled = True
    End Sub
End Class
