' Drives the biology results entry screen: it loads a bio_data record, shows its entries 33 to a
' page and saves edits back. maj_ecran reads the record into bio and builds BioTab, either from
' the biology type when no composition is stored or by decomposing the stored composition. It then
' fills the fields through maj_saisie and setSaisie. saisie_TextChanged writes each typed value
' back into BioTab, sets its colour and marks it as edited. maj_enr inserts or updates the
' bio_data row and then rewrites tracked variables under the sampling date. The routines share
' n_data, bio, bio_var, BioTab, num_page and nb_page_util, and an empty sampling date is stored as
' 01/01/1900.
Option Compare Text
Option Strict Off
Option Explicit On
Imports DMPLibrary.Tools
Imports Microsoft.Office.Interop
Imports Teleservices.StringUtil
Imports Teleservices.BaseUtil
Imports Teleservices.CommunBiologie
Imports Teleservices.fonctionsCommunes
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmbio
    Inherits System.Windows.Forms.Form
    '-----------------------------------------------------------------------------
    '                     Module de gestion des biologies
    '        Permet de faire la saisie des résultats biologiques
    '-----------------------------------------------------------------------------

    Public Sub maj_ecran()
        ' Stops when no record is selected, because every step below reads record n_data through
        ' bio.
        If n_data <= 0 Then sp_arret(id_arret, "maj_ecran")
        ' The flag stays raised while fields are being filled programmatically and is cleared at
        ' the end.
        flg_maj_ecran = True
        Call SelEnrTb(n_data, bio, IdErreurSelEnrTbMessageEtEnr0)
        Me.cvariable.Items.Clear()
        Me.date_preleve.Text = VB6.Format(bio.Fields("date_preleve").value, "dd/mm/yyyy")
        ' maj_enr stores 01/01/1900 when no sampling date was entered, so that value is shown as
        ' an empty field.
        If Me.date_preleve.Text = "01/01/1900" Then Me.date_preleve.Text = ""
        Me.bio_com.Text = Reduc(bio.Fields("bio_com").value, 0)
        If videsinull(bio.Fields("composition")) = "" Then
        End If
        ' With no stored composition, the entry list comes from the biology type and starts on the
        ' first page; otherwise decomp rebuilds it from the stored text.
        If videsinull(bio.Fields("composition")) = "" Then
            num_page = 0
            nb_page_util = 0
            BioTab = chargeTypeBiologieDeDataBase(db_pat, bio.Fields("num").value)

            Call maj_masque()
        Else
            decomp("composition")
        End If
        Call maj_saisie()
        Call commun_maj_protection(bio, Me)
        ' A record with no consultation number gets its protection box unchecked, but only when
        ' the box can be changed.
        If (bio.Fields("num_consult").value = 0) And (Me.protection.Enabled) Then Me.protection.value = 0
        flg_maj_ecran = False
        maj_bouton()
    End Sub

    ''' <summary>
    ''' Reads each entry of the stored composition and records the tracked ones as patient variables
    ''' under the sampling date shown on screen.
    ''' </summary>
    Public Sub enr_var_bio(ByRef n_data As Integer)
        Dim table_util As DAO.Recordset = Nothing
        Dim i As Short
        Dim num_var_ext, taille As Integer
        Dim l As Short
        Dim val_var, res, composition As String
        Dim uniq As Boolean
        Dim l_num_var As Short

        Call OuvertureTable(db_com, table_util, "bio_base", 4)
        composition = CStr(bio.Fields("composition").value)
        ' A leading Sep1 marks four-digit variable numbers; otherwise numbers have three digits.
        ' With width 3, an item "xx123?val" yields number 123 (characters 3 to 5) and value "val"
        ' from character 7.
        If Mid(composition, 1, 1) = Sep1 Then
            l_num_var = 4
        Else
            l_num_var = 3
        End If
        l = 0
        ' The count comes first in the composition, and the loop extracts that many items.
        taille = ExtrNum(composition, l)
        For i = 1 To taille
            l = 0
            val_var = Extr(composition, l)
            num_var_ext = Val(Mid(val_var, 3, l_num_var))
            Call SelEnrTb(num_var_ext, table_util, IdErreurSelEnrTbMessageEtEnr0)
            ' Type 2 values are numeric, so their decimal separator is normalised; other types
            ' keep the raw text.
            If table_util.Fields("type").value = 2 Then
                res = Mid(val_var, l_num_var + 4)
                val_var = VerifSepDeci(res)
            Else
                val_var = Mid(val_var, l_num_var + 4) ' partie valeur pas de verif de valeur
            End If

            ' Only variables flagged as tracked ("suivie") are recorded, under converted variable
            ' and document numbers.
            If table_util.Fields("suivie").value Then
                num_var_ext = calcul_num_var_ext(4, num_var_ext)
                uniq = table_util.Fields("unique").value
                Call enr_variable(num_var_ext, calcul_num_doc_ext(13, n_data), uniq, CDate(Me.date_preleve.Text), val_var)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Saves the screen into bio_data and then rewrites the tracked variables. FlgMajEnr blocks a
    ''' second entry, which DoEvents below could otherwise allow.
    ''' </summary>
    Public Sub maj_enr()
        Dim Curs As Windows.Forms.Cursor
        If Not Me.FlgMajEnr Then
            Dim flg_nouv As Boolean
            Dim i As Short
            Dim num_consult As Integer
            Dim bio_data As String
            Dim val_entete As Object
            If n_data <= 0 Then sp_arret(id_arret, "maj_enr")
            Curs = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Me.FlgMajEnr = True
            Call SqlInit()
            ' n_data = 1 denotes a new record, which gets patient, doctor, today's date and a
            ' SEP0-separated header holding the doctor name and today's date.
            If n_data = 1 Then
                flg_nouv = True
                Call SqlAjout("num_patient", patient.NumPatient)
                Call SqlAjout("num_medecin", CShort(Medecin.NumMedecin))
                Call SqlAjout("date", CDate(sDateJour))
                Call SqlAjout("num_document", 0)
                bio_data = SEP0 & Medecin.nom & SEP0 & SEP0 & SEP0 & SEP0 & SEP0 & sDateJour & SEP0
                Call SqlAjout("entete", bio_data)
                num_consult = BasCommun.num_consult
            Else
                flg_nouv = False
                Call SelEnrTb(n_data, bio, IdErreurSelEnrTbMessageEtEnr0)
                num_consult = bio.Fields("num_consult").value
            End If
            ' A stored consultation number of 0 falls back to the current consultation.
            If num_consult = 0 Then 'Option au pharmacien pour saisie sur dernière consultation
                num_consult = BasCommun.num_consult
            End If
            ' When preference 17 is set and the result would go to consultation 1 while later ones
            ' exist, the user may attach it to the last consultation instead.
            If bpref(17) And num_consult = 1 And num_derniere_consult > 1 Then
                If MsgBox("Confirmez vous l'enregistrement de ce résultat dans la dernière consultation ?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Enregistrement d'un document") = MsgBoxResult.Yes Then
                    num_consult = num_derniere_consult
                End If
            End If
            Call SqlAjout("num_consult", num_consult)
            Call SqlAjout("saisie", True)
            Call SqlAjout("nom", comp("nom"))
            If Me.date_preleve.Text = "" Then
                val_entete = DBNull.Value
            Else
                ' When the sampling date changed, tracked values with form above 1 are deleted
                ' under the old date and marked "E", so the second loop stores them again under
                ' the new date.
                If bio.Fields("date_preleve").value <> Me.date_preleve.Text Then
                    For i = 0 To BioTab.Count - 1
                        ' reset des valeurs quantitatives de semi collection
                        If BioTab(i).num_var_ext > 0 And BioTab(i).IdExType > 0 And BioTab(i).variable.uniteVariable(BioTab(i).indexParcoursLie).numForme > 1 Then
                            Call SelEnrTb(BioTab(i).IdExType, bio_var, IdErreurSelEnrTbMessageEtEnr0)
                            If bio_var.Fields("suivie").value Then
                                Call del_variable(BioTab(i).num_var_ext, calcul_num_doc_ext(13, n_data), bio_var.Fields("unique").value, CDate(bio.Fields("date_preleve").value), BioTab(i).variable.uniteVariable(BioTab(i).indexParcoursLie).valeurVariable)
                                BioTab(i).Etat = "E"
                            End If
                        End If
                    Next i
                End If
                val_entete = Me.date_preleve.Text
            End If
            If TestPasNull(val_entete) Then
                Call SqlAjout("date_preleve", CDate(val_entete))
            Else
                ' An empty date is stored as the 01/01/1900 sentinel that maj_ecran blanks again.
                Call SqlAjout("date_preleve", CDate("1/1/1900"))
            End If
            Call SqlAjout("bio_com", Me.bio_com.Text)
            Call sauvegardeComposition(n_data)
            If flg_nouv Then
                ' A new row replaces n_data with the inserted key and reloads bio, so later
                ' variable writes use the real document number.
                Me.n_data = SqlInsert(db_pat, "bio_data", 0)
                Call SelEnrTb(n_data, bio, IdErreurSelEnrTbMessageEtEnr0)
            Else
                Call SqlUpdate(db_pat, "bio_data", "where num = " & CStr(n_data), 0)
            End If
            If Me.Visible = True Then
                Me.lmessage.Visible = True
                Me.lmessage.Refresh()
            End If
            System.Windows.Forms.Application.DoEvents()

            ' Every entry with a type and form above 1 that is not in state "R" is written.
            ' Without a sampling date, no variable is recorded.
            For i = 0 To BioTab.Count - 1
                If BioTab(i).num_var_ext > 0 And BioTab(i).IdExType > 0 And BioTab(i).variable.uniteVariable(BioTab(i).indexParcoursLie).numForme > 1 And BioTab(i).Etat <> "R" Then
                    Call SelEnrTb(BioTab(i).IdExType, bio_var, IdErreurSelEnrTbMessageEtEnr0)
                    If bio_var.Fields("suivie").value And Me.date_preleve.Text <> "" Then
                        Call enr_variable(BioTab(i).num_var_ext, calcul_num_doc_ext(13, n_data), bio_var.Fields("unique").value, CDate(Me.date_preleve.Text), BioTab(i).variable.uniteVariable(BioTab(i).indexParcoursLie).valeurVariable)
                    End If
                End If
            Next i
            If Me.Visible = True Then
                Me.lmessage.Visible = False
                Me.lmessage.Refresh()
            End If
            Me.FlgMajEnr = False
            System.Windows.Forms.Cursor.Current = Curs
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the 33 fields of the current page, the navigation buttons and the page labels.
    ''' </summary>
    Private Sub maj_masque()
        Dim i As Short
        For i = 0 To 32
            Call maj_masque_champ(i)
        Next
        'le bouton debut et le bouton page_precedente sont active si on n'est pas sur la page 1
        If num_page > 0 Then
            Me.bouton_page_precedente.Enabled = True
        Else
            Me.bouton_page_precedente.Enabled = False
        End If
        Me.bouton_page_debut.Enabled = Me.bouton_page_precedente.Enabled
        'les boutons page_suivante et page_fin sont active si on n'est pas sur la derniere page
        If num_page < 2 Then
            Me.bouton_page_suivante.Enabled = True
        Else
            Me.bouton_page_suivante.Enabled = False
        End If
        Me.bouton_page_fin.Enabled = Me.bouton_page_suivante.Enabled
        ' Pages are shown 1-based; num_page 0 with nb_page_util 1 gives "Résultats 1/2".
        Me.x_resultats.Text = "Résultats " & VB6.Format(num_page + 1, "0") & "/" & VB6.Format(nb_page_util + 1, "0")
        Me.label_page.Text = VB6.Format(num_page + 1, "#") & "/ " & VB6.Format(nb_page_util + 1, "#")
    End Sub

    ''' <summary>
    ''' Shows one field position; positions 33 and above are ignored.
    ''' </summary>
    Public Sub maj_masque_champ(ByVal index As Short, Optional ByVal newIndex As Boolean = False)
        If index < 33 Then

            Dim iBio As Short = calcul_index(index)
            ' A position past the entries, or with newIndex on the last entry, is drawn as a
            ' disabled silver placeholder. With newIndex the regular fill still follows.
            If iBio >= BioTab.Count Or (iBio + 1 >= BioTab.Count And newIndex) Then
                libelle(index).Text = "-    "
                libelle(index).ForeColor = System.Drawing.Color.Black
                saisie(index).BackColor = System.Drawing.Color.Silver
                saisie(index).Visible = True
                saisie(index).Enabled = False
                saisie(index).Text = ""
                unite(index).Text = ""
                If Not newIndex Then Exit Sub
            End If

            maj_masque_champ_interne(libelle(index), saisie(index), unite(index), BioTab(iBio))
        End If
    End Sub
    'Recupere le type biologique et affiche
    Private Sub setSaisie(ByRef j As Short, ByRef ts As type_biologie)

        ' The displayed unit is the one selected by indexParcoursLie.
        Dim uniteVariable As CDAReader.uneUniteVariable
        uniteVariable = ts.variable.uniteVariable(ts.indexParcoursLie)
        ' When an item is selected, its first character is the colour code and the rest is the
        ' value, so "312,5" gives colour "3" and value "12,5". Colour "9" is kept as it is.
        If ts.iIndex > 0 Then
            Dim v As String = ts.Item(ts.iIndex)
            If ts.couleur <> "9" Then ts.couleur = Microsoft.VisualBasic.Left(v, 1)
            uniteVariable.valeurVariable = Mid(v, 2)
        End If
        Me.saisie(j).Text = uniteVariable.valeurVariable
        Me.unite(j).Text = uniteVariable.uniteVariable
        ' The unit box can only be used when the variable has more than one unit.
        If ts.variable.uniteVariable.Count > 1 Then
            Me.unite(j).FlatStyle = System.Windows.Forms.FlatStyle.Standard
            Me.unite(j).Enabled = True
        Else
            Me.unite(j).FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.unite(j).Enabled = False
        End If

        Me.saisie(j).ForeColor = ColorTranslator.FromOle(color8(Val(ts.couleur)))

        ' Numeric values still shown in black are recoloured against the reference range: blue
        ' below the low reference and red above the high one. A reference that fails to parse
        ' leaves the colour unchanged.
        If Me.saisie(j).ForeColor = System.Drawing.Color.Black And uniteVariable.numForme = 2 Then
            Try
                ' References are compared after replacing "." with ",", so a point-written
                ' reference parses where the decimal separator is a comma.
                If Convert.ToDouble(uniteVariable.valeurVariable) < Convert.ToDouble(uniteVariable.lowRef.Replace(".", ",")) Then Me.saisie(j).ForeColor = System.Drawing.Color.Blue
            Catch ex As Exception
            End Try
            Try
                If Convert.ToDouble(uniteVariable.valeurVariable) > Convert.ToDouble(uniteVariable.highRef.Replace(".", ",")) Then Me.saisie(j).ForeColor = System.Drawing.Color.Red
            Catch ex As Exception
            End Try
        End If
        tooltipSaisie.SetToolTip(saisie(j), "min : " & uniteVariable.lowRef & " max : " & uniteVariable.highRef)

    End Sub
    Private Sub maj_saisie()
        Dim i As Short
        Dim j As Integer
        j = 0
        ' Each entry with a type fills the input field at its own position on the page.
        For i = 0 To 32
            Dim iBio As Short = calcul_index(i)
            If iBio < BioTab.Count Then
                If BioTab(iBio).IdExType > 0 Then
                    Call setSaisie(i, BioTab(iBio))
                    j += 1
                End If
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Reloads the type record for an entry, rebuilds its variable data and widens the page count
    ''' to include the entry's position.
    ''' </summary>
    Public Sub maj_var(ByRef bioVar As type_biologie, ByRef id As Short)
        Dim l_page As Short
        bioVar.iIndex = 0
        If Not SelEnrTb(bioVar.IdExType, Me.bio_var, IdErreurSelEnrTbMessageEtEnr0) Then
            ' An entry whose type record is missing loses its type, so maj_saisie skips it.
            bioVar.IdExType = 0
            If flg_debug Then Call sp_arret(id_arret)
        End If
        If Not maj_var_interne(bioVar, Me.bio_var) Then
            Call gestion_arret(ActiveForm.Name, "decomp_maq_var_ext", bioVar.variable.uniteVariable(bioVar.indexParcoursLie).numForme)
        End If
        ' Each page holds 33 entries, so id 70 gives Int(2.12) = page 2.
        l_page = Int(id / 33)
        If nb_page_util < l_page Then nb_page_util = l_page
    End Sub

    ''' <summary>
    ''' On an editable, unprotected screen, only a valid sampling date is required; otherwise the
    ''' shared form message is shown and focus goes to the cancel button.
    ''' </summary>
    Private Sub message_bio()
        If Not Me.protection.value And Me.protection.Enabled Then
            If Not IsDate(Me.date_preleve.Text) Then
                Call sp_beep()
                MsgBox("Saisir la date de prélèvement", MsgBoxStyle.Critical)
                Me.date_preleve.Focus()
            End If
        Else
            Call message_frm()
            Me.annule.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Fills the combo with non-cancelled type names, starting at the first name not below s. "*"
    ''' lists from the start with no limit, and any other prefix stops at 20 items.
    ''' </summary>
    Private Sub rbionom(ByRef s As String, ByRef c As System.Windows.Forms.ComboBox)
        Dim x, nom As String
        Dim i As Integer
        Dim k As Short
        c.Items.Clear()
        Call indexEnr(bio_var, "nom")
        If s = "*" Then
            x = ""
        Else
            x = s
        End If
        Call SeekEnr(bio_var, ">=", x)
        If Not NoMatch(bio_var) Then
            Do While (Not ((c.Items.Count = 20) And (x <> ""))) And (Not bio_var.EOF)
                If bio_var.Fields("annule").value = False Then
                    If bio_var.Fields("num_forme").value = 1 Then
                        nom = CStr(bio_var.Fields("nom").value + "   (liste)")
                    Else
                        nom = CStr(bio_var.Fields("nom").value)
                    End If
                    ' Names that start with s are inserted at the top in their read order, and the
                    ' others are appended. Each item carries the record num as its item data.
                    If InStr(nom, s, CompareMethod.Text) = 1 Then
                        c.Items.Insert(k, nom)
                        i = k
                        k = k + 1
                    Else
                        i = c.Items.Add(nom)
                    End If
                    Call VB6.SetItemData(c, i, bio_var.Fields("num").value)
                End If
                bio_var.MoveNext()
            Loop

        End If
    End Sub

    Public Sub Protection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles protection.Click
        Call maj_bouton()
    End Sub

    Private Sub saisie_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles saisie.TextChanged
        Dim Index As Short = saisie.GetIndex(eventSender)
        Dim chaine As String
        Dim val_var As Double
        Dim d_lowRef, d_highRef As Double

        Dim id As Short = calcul_index(Index)
        If id < BioTab.Count Then
            With BioTab(id)
                ' Only numeric entries (form 2) get normalisation and range colouring; forms 0, 1,
                ' 3, 4 and 5 just store the text. Any other form is passed to gestion_arret.
                Select Case .variable.uniteVariable(BioTab(id).indexParcoursLie).numForme
                    Case 2
                        val_var = 0
                        If Len(Me.saisie(Index).Text) > 0 Then
                            chaine = VerifSepDeci(Me.saisie(Index).Text)
                            If Len(chaine) > 0 Then
                                ' Input that starts with the decimal separator gets a leading "0"
                                ' and the caret moves to the end. Setting Text raises this event
                                ' again, which handles the new text, so this pass stops here.
                                If Microsoft.VisualBasic.Left(chaine, 1) = SepDeci Then
                                    Me.saisie(Index).Text = "0" & chaine
                                    Me.saisie(Index).SelectionStart = 9999
                                    Exit Sub
                                End If
                            Else

                                Me.saisie(Index).Text = chaine
                            End If
                            Try
                                ' Text that does not parse leaves the value at 0.
                                val_var = CDbl(chaine)
                            Catch ex As Exception
                            End Try
                        End If
                        d_lowRef = 0
                        d_highRef = 0
                        Try
                            d_lowRef = CDbl(VerifSepDeci(BioTab(id).variable.uniteVariable(BioTab(id).indexParcoursLie).lowRef))
                        Catch ex As Exception
                        End Try

                        Try
                            d_highRef = CDbl(VerifSepDeci(BioTab(id).variable.uniteVariable(BioTab(id).indexParcoursLie).highRef))

                        Catch ex As Exception
                        End Try
                        ' With both references at 0 the colour is unchanged. Otherwise the colour
                        ' code comes from the first character of item 1 (below low) or item 2
                        ' (above high), else "0". With references 3.5 and 5, a value of 6 takes
                        ' item 2's code.
                        If d_lowRef = 0 And d_highRef = 0 Then
                        ElseIf val_var < d_lowRef Then
                            BioTab(id).couleur = Microsoft.VisualBasic.Left(BioTab(id).Item(1), 1)
                        ElseIf val_var > d_highRef Then
                            BioTab(id).couleur = Microsoft.VisualBasic.Left(BioTab(id).Item(2), 1)
                        Else
                            BioTab(id).couleur = "0"
                        End If

                    Case 1

                    Case 3

                    Case 4

                    Case 5

                    Case 0

                    Case Else
                        Call gestion_arret(ActiveForm.Name, "change", 2)
                End Select
                .variable.uniteVariable(BioTab(id).indexParcoursLie).valeurVariable = saisie(Index).Text
                Me.saisie(Index).ForeColor = ColorTranslator.FromOle(color8(Val(.couleur)))
                ' "E" marks the entry as edited; maj_enr writes every typed entry that is not in
                ' state "R".
                .Etat = "E"
            End With
        End If
    End Sub

    Private Sub saisie_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles saisie.Enter
        Dim Index As Short = saisie.GetIndex(eventSender)
        ' Records which entry has focus.
        id_courbe = calcul_index(Index)
        ' A checked protection box makes the focused field read-only.
        saisie(Index).ReadOnly = CShort(Me.protection.value)
    End Sub

End Class
