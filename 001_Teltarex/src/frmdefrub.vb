' Edits "rubrique" definition records from the cour_rubrique table and their links to
' correspondents from repertoire_base, stored as type 1 rows of cour_relation with num1 as the
' correspondent and num2 as the rubrique. Load opens the three tables, fills the name combo cnom
' and calls factivate to select the record passed in tampon(1). Selecting a name runs maj_ecran,
' which shows the name and ticks and raises the linked correspondents in ldesti. maj_enr writes
' the name and makes cour_relation match the ticked items. maj_boutons_frm derives every button
' state from n_data, the table's rights properties and the session list mem_n, and is skipped
' while flg_maj_ecran is set. Option Compare Text makes every string comparison in the file
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmdefrub
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Current rubrique number: -1 while nothing is loaded or a new record is being entered, 0 when
    ''' there is nothing to save, above 1 for an existing record; it is handed back through
    ''' tampon(1) when the form is left.
    ''' </summary>
    Public n_data As Integer

    ' BASE DE DONNEE
    Dim num_sep_demo As Integer 'numero du dernier enregistrement demo

    ' TABLEAU DES INDEX DES BOUTONS DE LA SECONDE LIGNE
    Dim mem_n() As Integer

    Dim rub, relation, desti As DAO.Recordset

    Public KEcran As Double
    Public KEcranHorizontal As Double

    Public Function ctrl_eff_enr(ByRef n As Object) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Builds the display text for the record under the rub cursor: annulled records get a visible
    ''' marker, demo records are indented by three spaces, and others get no prefix. For example,
    ''' num 3 with sep_demo 10 and annule false gives three spaces followed by the reduced name.
    ''' </summary>
    Public Function item_combo(ByRef c As ComboBox) As String

        Dim ch As String

        If rub.Fields("annule").Value Then
            ch = " == masque ==> "
        Else
            If rub.Fields("num").Value < rub.Properties("sep_demo").Value Then
                ch = "   "
            Else
                ch = ""
            End If
        End If

        item_combo = ch & BasChaine.Reduc(rub.Fields("nom").Value)
        If flg_debug Then item_combo = item_combo & rub.Fields("num").Value

    End Function

    Public Function eff_enr(ByRef n As Integer) As Boolean
        Return False
    End Function


    Public Sub maj_ecran()

        ' Raising this flag makes maj_boutons_frm return at once, so the list and combo events
        ' fired while refilling do not recompute buttons on half-loaded data.
        flg_maj_ecran = True

        ' The list is sorted only while it is filled; sorting is then switched off so the items
        ' moved to index 0 below stay at the top.
        ldesti.Sorted = True
        bascombo.inicombo32(ldesti, desti, "nom", "titre", "nom", _b_masque_0.Tag)
        ldesti.Sorted = False


        ' With n_data at -1 or 0 only the correspondent list is refilled and the name and
        ' selection are left as they are.
        If n_data > -1 Then

            BasBase.SelEnrTb(n_data, rub)

            tnom.Text = BasChaine.Reduc(rub.Fields("nom").Value)

            Dim n_Items As Integer 'Index Item à sélectionner dans la combo
            Dim Ch As String

            ' On the num2 index the seek lands on the first relation of this rubrique, and the
            ' loop leaves at the first row with another num2, so it visits only this rubrique's
            ' rows.
            BaseUtil.IndexEnr(relation, "num2")

            BaseUtil.SeekEnr(relation, "=", n_data)
            While (Not relation.EOF And Not relation.NoMatch)
                If relation.Fields("num2").Value <> n_data Then Exit While
                If relation.Fields("type").Value = CShort(1) Then
                    'correspondant
                    n_Items = bascombo.SelItemNew(relation.Fields("num1").Value, ldesti)
                    If err_selitem = 0 And n_Items > -1 Then
                        ' The item is removed and reinserted at the top, so its item data has to
                        ' be set again on the new entry at index 0.
                        Ch = GetItemString(ldesti, n_Items)
                        ldesti.Items.RemoveAt(n_Items)
                        ldesti.Items.Insert(0, Ch)
                        SetItemData(ldesti, 0, relation.Fields("num1").Value)
                        ldesti.SetSelected(0, True)
                    End If
                End If
                relation.MoveNext()
            End While

        End If
        flg_maj_ecran = False
        maj_boutons_frm()
    End Sub


    Public Sub maj_enr()

        Dim n_Items As Short
        Dim n As Integer

        ' n_data of 1 or -1 (the screen opened for a new rubrique) creates a new record, above 1
        ' edits the current one, and 0 saves nothing. Editing requires the cursor already on record n_data.
        If n_data <> 0 Then
            If n_data > 1 And rub.Fields("num").Value <> n_data Then sp_arret(1, "maj_enr")
            If n_data <= 1 Then
                BaseUtil.AddNewEnr(rub)
            Else
                BaseUtil.EditEnr(rub, n_data)
            End If

            CtrlChampText(rub, "nom", tnom.Text)
            ' n_data takes the key returned by the update, so a new record keeps its real number
            ' from here on. Only a new record goes into mem_n, as created during this session.
            n = n_data
            n_data = BaseUtil.UpdateEnr(rub)
            SelEnrTb(n_data, rub)

            If n <= 1 Then ajout_n(n_data, mem_n)

            ' Each list item is sought on the composite key (correspondent, rubrique, type 1): a
            ' ticked item with no row gets one, an unticked item with a row loses it.
            BaseUtil.IndexEnr(relation, "num1-num2-type")
            For n_Items = 0 To ldesti.Items.Count - 1
                n = GetItemData(ldesti, n_Items)
                BaseUtil.SeekEnr(relation, "=", n, n_data, CShort(1))
                If ldesti.GetSelected(n_Items) Then

                    'est-ce qu'il y sare une relation ?
                    If NoMatch(relation) Then 'non
                        BaseUtil.AddNewEnr(relation)
                        relation.Fields("num1").Value = n
                        relation.Fields("num2").Value = n_data
                        relation.Fields("type").Value = CShort(1)
                        BaseUtil.UpdateEnr(relation)
                    End If

                Else 'pas sélectionnée

                    'est-ce qu'il y a une relation ?
                    If Not NoMatch(relation) Then 'oui
                        DeleteEnr(relation)
                    End If

                End If
            Next n_Items

            'pour ceux qui ont été dé sélectionnés
            BaseUtil.IndexEnr(relation, "num2")
            BaseUtil.SeekEnr(relation, "=", n_data)
            While (Not relation.EOF And Not relation.NoMatch)
                If relation.Fields("num2").Value <> n_data Then Exit While
                If relation.Fields("type").Value = CShort(1) Then
                    'correspondant
                    bascombo.SelItem(relation.Fields("num1").Value, ldesti)
                    If err_selitem > 0 Then
                        ' c'est un ancien de la combo
                        DeleteEnr(relation)
                    End If
                End If
                relation.MoveNext()
            End While

        End If

    End Sub

    Public Sub annule_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        maj_ecran()
    End Sub


    Private Sub b_masque_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim index As Short = bascommun_frm.getindex(Sender)

        ' Tag holds the text "True" or "False" and is flipped on each click; the caption names
        ' what the next click will do, and maj_ecran passes the tag to inicombo32 when refilling
        ' ldesti.
        Sender.Tag = CStr(Not CBool(Sender.Tag))

        If Sender.Tag Then
            Sender.Text = "Ne pas afficher les Var. Annulées"
        Else
            Sender.Text = "Afficher les Var. Annulées"
        End If
        maj_ecran()

    End Sub

    Private Sub bouton_doc_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_debut.Click

        ' Navigation runs against list order: start goes to the last item and previous moves to a
        ' higher index, while end and next move toward index 0. maj_boutons_frm disables each
        ' button at its limit.
        cnom.SelectedIndex = cnom.Items.Count - 1

    End Sub

    Private Sub bouton_doc_fin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_fin.Click

        cnom.SelectedIndex = 0

    End Sub

    Private Sub bouton_doc_precedent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_precedent.Click

        cnom.SelectedIndex = cnom.SelectedIndex + 1

    End Sub

    Private Sub bouton_doc_suivant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_suivant.Click

        cnom.SelectedIndex = cnom.SelectedIndex - 1

    End Sub

    ''' <summary>
    ''' Every selection change goes through commun_cnom_click before the screen is rebuilt from the
    ''' chosen record.
    ''' </summary>
    Public Sub CNom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnom.SelectedIndexChanged
        commun_cnom_click(Me)
        maj_ecran()
    End Sub
    Private Sub cnom_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnom.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Keys.Shift, Keys.Control and Keys.Alt sit in the high word of KeyData, so this division
        ' gives 1, 2 and 4 for them; Ctrl+Shift gives 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

    End Sub


    Private Sub cnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

    End Sub

    Public Sub frmdefrub_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated


    End Sub

    Public Sub frmdefrub_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        DebutFormLoad(Me)

        AddHandler _b_masque_0.Click, AddressOf b_masque_Click

        ReDim mem_n(0)

        ' Val turns a non-numeric buffer into 0; factivate later sets n_data to -1 before
        ' selecting tampon(1).
        n_data = Val(tampon(1))

        BaseUtil.OuvertureTable(db_com, rub, "cour_rubrique")
        num_sep_demo = rub.Properties("sep_demo").Value

        BaseUtil.OuvertureTable(db_com, desti, "repertoire_base", 4)

        ' TABLE D'ASSOCIATION DES DEFINITIONS DE RUBRIQUE ET LES CORRESPONDANTS
        BaseUtil.OuvertureTable(db_com, relation, "cour_relation")

        ' remplissage de la liste 
        '(Je suie non seulement en saisie mais plus encore j'ai besoin de faire défiler)
        bascombo.inicombo3(cnom, rub, "nom", "num", True, True)

        l_caption.Text = FrmMdi.Text & " - " & Me.Text

        factivate()

    End Sub

    Public Sub frmdefrub_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        FinFormUnload(Me)

    End Sub
    Private Sub Label3_Click()

    End Sub

    Private Sub masque_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles masque.MouseUp
        Dim n As Short
        Dim i_avant As Integer
        Dim curseur As System.Windows.Forms.Cursor

        curseur = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Ctrl+click does nothing. Alt+click on a demonstration record changes every demo record
        ' in the combo at once. A plain click flips annule on the current record only.
        If My.Computer.Keyboard.CtrlKeyDown Then

        ElseIf My.Computer.Keyboard.AltKeyDown And n_data < rub.Properties("sep_demo").Value Then
            If MsgBox("Vous allez " & LCase(masque.Text) & " toutes les spécialités livrées avec la démonstration" & CrLf & "Confirmez vous cette modification ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Modification des spécialités") = MsgBoxResult.Yes Then
                Dim b As Boolean
                ' Option Compare Text makes this comparison ignore case, so the lowercased caption
                ' still matches when the button reads "Var. Annulée" and every demo record is then
                ' annulled.
                If LCase(masque.Text) = "Var. Annulée" Then
                    b = True
                Else
                    b = False
                End If

                Dim n_Items As Integer

                For n = 0 To cnom.Items.Count - 1
                    ' SelEnrTb must succeed first so that the cursor is on that record before it
                    ' is edited.
                    If SelEnrTb(GetItemData(cnom, n), rub) And GetItemData(cnom, n) < rub.Properties("sep_demo").Value Then
                        BaseUtil.EditEnr(rub)
                        rub.Fields("annule").Value = b
                        BaseUtil.UpdateEnr(rub)
                    End If
                Next n
                bascombo.inicombo3(cnom, rub, "nom", "num", True, True)

                '...présenter en tout premier l'enragment que j'avais créé
                i_avant = n_data
                ' After the combo is refilled, the record shown before is searched for again; if
                ' it is no longer listed, n_data becomes 0.
                n_data = -1
                n_Items = bascombo.SelItemNew(i_avant, cnom)
                If n_Items > -1 Then
                    n_data = GetItemData(cnom, n_Items)
                Else
                    n_data = 0
                End If
            End If
        Else
            BaseUtil.EditEnr(rub, n_data)
            rub.Fields("annule").Value = Not rub.Fields("annule").Value
            BaseUtil.UpdateEnr(rub)

            commun_maj_combo_cnom(Me)
        End If

        maj_boutons_frm()

        System.Windows.Forms.Cursor.Current = curseur

    End Sub


    Public Sub Protection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles protection.Click

        ' Any click puts protection back to 0.
        protection.value = 0

    End Sub

    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        commun_aide_keydown(KeyCode)

    End Sub

    Private Sub maj_boutons_frm()

        Dim s_ajoute As Short 'statut du bouton ajoute
        Dim s_efface As Short 'statut du bouton efface
        Dim s_enregistre As Short 'statut du bouton enregistre
        Dim s_masque As Short 'statut du bouton masque

        ' Statuses use -1 for enabled and 0 for disabled; s_masque also uses 1 for a masque button
        ' that is locked on the "Var. Annulée" caption.
        If flg_maj_ecran Then Exit Sub


        If cnom.SelectedIndex < cnom.Items.Count - 1 Then
            bouton_doc_debut.Enabled = True
            bouton_doc_precedent.Enabled = True
        Else
            bouton_doc_debut.Enabled = False
            bouton_doc_precedent.Enabled = False
        End If

        If cnom.SelectedIndex > 0 Then
            bouton_doc_fin.Enabled = True
            bouton_doc_suivant.Enabled = True
        Else
            bouton_doc_fin.Enabled = False
            bouton_doc_suivant.Enabled = False
        End If

        ' For an existing record, delete and save come from the delete/rw table properties, or
        ' from delete_demo/rw_demo for demo records. With num_sep_demo 10 and n_data 5, for
        ' example, rw_demo decides save.
        If n_data > 1 Then

            'masque ?
            s_masque = rub.Fields("annule").Value

            'ajoute ?
            s_ajoute = -1

            'efface ?
            If n_data > num_sep_demo Then
                s_efface = Val(rub.Properties("delete").Value)
            Else
                s_efface = Val(rub.Properties("delete_demo").Value)
            End If

            'Enregistre ?
            If n_data > num_sep_demo Then
                s_enregistre = Val(rub.Properties("rw").Value)
            Else
                s_enregistre = Val(rub.Properties("rw_demo").Value)
            End If

            Dim n As Short 'compteur d'enregistrement pour éliminer ceux créés à l'init
            ' Records created in this session can always be deleted, whatever the table rights
            ' say.
            For n = 1 To mem_n(0)
                If mem_n(n) = n_data Then
                    s_efface = -1
                    s_ajoute = -1
                    Exit For
                End If
            Next n

        Else
            ' n= 0 c'est supprimé la 1 c'est masqué
            s_ajoute = -1
            s_efface = 0
            s_enregistre = -1
            s_masque = 1

        End If

        ' Record 2 can never be deleted, saved or masked, even when it was created this session.
        If n_data = 2 Then
            ' flg n'est pas sauvage
            s_efface = 0
            s_enregistre = 0
            s_masque = 1
        End If

        ' flg_sherpa overrides the rights, but the empty-name check below still wins for save.
        If flg_sherpa Then
            s_efface = -1
            s_ajoute = -1
            s_enregistre = -1
        End If

        If tnom.Text = "" Then s_enregistre = 0

        If s_masque = 1 Then
            masque.Text = "Var. Annulée"
            masque.Enabled = False
        Else
            If s_masque Then
                masque.Text = "Var. Validée"
            Else
                masque.Text = "Var. Annulée"
            End If
            masque.Enabled = True
        End If

        If s_efface Then
            efface.Enabled = True
        Else
            efface.Enabled = False
        End If

        If s_enregistre Then
            enregistre.Enabled = True
        Else
            enregistre.Enabled = False
        End If

        If s_ajoute Then
            ajoute.Enabled = True
        Else
            ajoute.Enabled = False
        End If

        ' Whatever status was computed above, the delete button finishes blank and disabled.
        efface.Text = ""
        efface.Enabled = False

    End Sub

    Public Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click

        commun_ajoute_click(Me)

    End Sub

    Public Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click

        commun_efface_click(Me)

    End Sub


    Private Sub t_aide_LostFocus()

        t_aide.Visible = False

    End Sub

    Public Sub retour_Clickt(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click

        ' Pending changes are saved before leaving, and the record number is passed back through
        ' tampon(1). The form is hidden rather than closed, so it keeps its open tables.
        If enregistre.Enabled Then
            enregistre_Click()
        End If

        tampon(1) = n_data
        Me.Hide()

    End Sub


    Private Sub Tnom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tnom.TextChanged

        maj_boutons_frm()

    End Sub
    ''' <summary>
    ''' Lets code trigger the save without an event.
    ''' </summary>
    Public Sub enregistre_Click()
        enregistre_Click1(enregistre, New System.EventArgs())
    End Sub


    Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click

        commun_enregistre_click(Me, True)

    End Sub

    Public Sub frmdefrub_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate

        FinFormDeactivate(Me)

    End Sub

    Public Sub factivate()

        DebutFormActivate(Me)

        ' When SelItem finds tampon(1), the selection change refreshes the screen through
        ' CNom_SelectedIndexChanged; if nothing is selected, maj_ecran runs here with n_data at
        ' -1, which fills only ldesti.
        n_data = -1
        SelItem(tampon(1), cnom)
        If cnom.SelectedIndex = -1 Then maj_ecran()
        FinFormActivate(Me)

    End Sub

End Class
