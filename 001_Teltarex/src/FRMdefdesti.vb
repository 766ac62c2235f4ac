' Edits one recipient record of the repertoire_base table together with its links in
' cour_relation, where type 1 links point to cour_rubrique entries and type 2 links to cour_base
' entries, both shown as multi-select lists. Loading opens the four tables and fills cnom, and
' factivate then selects the record whose number sits in tampon(1). Changing the cnom selection
' runs maj_ecran, which copies the record into the fields and moves linked list items to the top,
' selected. maj_enr writes the fields back and makes the relation rows match the list selections.
' maj_boutons_frm recomputes the button states, but returns early while the shared flg_maj_ecran
' flag is set. Name and contact data can also come from the rechercheAnnuaire dialog or from an
' identifier lookup, merged by rafraichirDeInfosMedecin.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices

Friend Class frmdefdesti
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of the current repertoire_base record; factivate sets it to -1 before selecting, and
    ''' maj_enr and maj_boutons_frm treat values of 1 or less as a new entry.
    ''' </summary>
    Public n_data As Integer

    Dim flg_maj_courrier As Short
    ''' <summary>
    ''' Copy of the table's sep_demo property taken at load; maj_boutons_frm reads the delete and rw
    ''' properties above it, and the delete_demo and rw_demo properties at or below it.
    ''' </summary>
    Dim num_sep_demo As Integer

    ''' <summary>
    ''' mem_n(0) is read as a count and mem_n(1..count) as record numbers added through ajout_n;
    ''' maj_boutons_frm enables delete and add for any record found there.
    ''' </summary>
    Dim mem_n() As Integer

    Dim rubrique As DAO.Recordset
    Dim desti As DAO.Recordset
    Dim relation As DAO.Recordset
    Dim modele As DAO.Recordset

    Public KEcran As Double
    Public KEcranHorizontal As Double
    ''' <summary>
    ''' Saves the fields into desti, then adds or deletes relation rows so that each selected list
    ''' item has exactly one link row and each unselected item has none.
    ''' </summary>
    Sub maj_enr()
        Dim i, k As Short
        Dim j As Integer
        Dim adresse As String
        If n_data <= 1 Then
            BaseUtil.AddNewEnr(desti)
        Else
            BaseUtil.EditEnr(desti, n_data)
        End If
        CtrlChampText(desti, "nom", tnom.Text)
        desti.Fields("prenom").Value = tprenom.Text
        desti.Fields("adr2").Value = tadr2.Text
        desti.Fields("titre").Value = ctitre.Text
        ' Packs email and fax between three sep0 separators; maj_ecran reads the two parts back in
        ' this same order, so both places must change together.
        desti.Fields("divers").Value = StringUtil.sep0 & temail.Text & StringUtil.sep0 & tfax.Text & StringUtil.sep0
        desti.Fields("tel_buro").Value = tburo.Text
        desti.Fields("tel_pers").Value = tperso.Text
        desti.Fields("comm").Value = tcomm.Text
        ' The identifiant column may be missing from the table; the exception is swallowed so the
        ' rest of the save still goes ahead.
        Try
            desti.Fields("identifiant").Value = tbRPPS.Text
        Catch ex As Exception
            'Si le champ identifiant n'existe pas dans la base 
        End Try


        ' UpdateEnr gives the record number, which a new entry only receives here. The links below
        ' must be written with this number, not the old one. Only a new entry is recorded as
        ' created in this session.
        j = n_data
        n_data = BaseUtil.UpdateEnr(desti)
        SelEnrTb(n_data, desti)
        If j <= 1 Then ajout_n(n_data, mem_n)

        ' The composite index lets each seek test one exact (record, item, type) triple.
        BaseUtil.IndexEnr(relation, "num1-num2-type")
        ' Example: a model item with data 7 that is selected and has no (n_data, 7, 2) row gets
        ' one added; if it is unselected and the row exists, the row is deleted.
        For i = 0 To lmodele.Items.Count - 1
            j = VB6.GetItemData(lmodele, i)
            BaseUtil.SeekEnr(relation, "=", n_data, j, CType(2, Short))
            If lmodele.GetSelected(i) Then
                If NoMatch(relation) Then
                    BaseUtil.AddNewEnr(relation)
                    relation.Fields("num1").Value = n_data
                    relation.Fields("num2").Value = j
                    relation.Fields("type").Value = CType(2, Short)
                    BaseUtil.UpdateEnr(relation)
                End If
            Else
                If Not NoMatch(relation) Then
                    DeleteEnr(relation)
                End If
            End If
        Next i
        ' Same pass for the rubrique list, with link type 1.
        For i = 0 To lrubrique.Items.Count - 1
            j = VB6.GetItemData(lrubrique, i)
            BaseUtil.SeekEnr(relation, "=", n_data, j, CType(1, Short))
            If lrubrique.GetSelected(i) Then
                If NoMatch(relation) Then
                    BaseUtil.AddNewEnr(relation)
                    relation.Fields("num1").Value = n_data
                    relation.Fields("num2").Value = j
                    relation.Fields("type").Value = CType(1, Short)
                    BaseUtil.UpdateEnr(relation)
                End If
            Else
                If Not NoMatch(relation) Then
                    DeleteEnr(relation)
                End If
            End If
        Next i

        ' Second pass over every row for this record in num1 order; the loop leaves at the first
        ' row whose num1 differs, because matching rows are contiguous in this index.
        BaseUtil.IndexEnr(relation, "num1")
        BaseUtil.SeekEnr(relation, "=", n_data)
        Do Until relation.EOF Or relation.NoMatch
            If relation.Fields("num1").Value <> n_data Then Exit Do
            If relation.Fields("type").Value = 2 Then
                SelItem(relation.Fields("num2").Value, lmodele)
                ' A link whose num2 makes SelItem set err_selitem is deleted, leaving only rows
                ' that match items of the list.
                If err_selitem > 0 Then DeleteEnr(relation)
            ElseIf relation.Fields("type").Value = 1 Then
                SelItem(relation.Fields("num2").Value, lrubrique)
                If err_selitem > 0 Then DeleteEnr(relation)
            End If
            relation.MoveNext()
        Loop

    End Sub
    ''' <summary>
    ''' Builds the cnom label of the current desti record: a masked marker when annule is set, three
    ''' leading spaces when num is below sep_demo, otherwise no prefix. Example: num 5 with sep_demo
    ''' 100 and annule false gives three spaces followed by the reduced name.
    ''' </summary>
    Function item_combo(ByRef c As ComboBox) As String

        Dim str As String
        If desti.Fields("annule").Value Then
            str = " == masque ==> "
        ElseIf desti.Fields("num").Value < desti.Properties("sep_demo").Value Then
            str = "   "
        Else
            str = ""
        End If
        item_combo = str & Reduc(desti.Fields("nom").Value)
        ' In debug mode the record number is appended, so entries with equal names can be told
        ' apart.
        If flg_debug Then
            item_combo = item_combo & desti.Fields("num").Value
        End If

    End Function
    ''' <summary>
    ''' Both functions return False whatever n holds.
    ''' </summary>
    Function ctrl_eff_enr(ByRef n As Integer) As Boolean
        Return False
    End Function
    Function eff_enr(ByRef n As Integer) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Reloads the fields from the stored record, dropping any unsaved edits.
    ''' </summary>
    Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        maj_ecran()
    End Sub

    ''' <summary>
    ''' Shared by both mask buttons; Tag holds the Boolean as text, and maj_ecran passes it to
    ''' inicombo3 for lrubrique (_b_masque_0) or lmodele (_b_masque_1).
    ''' </summary>
    Private Sub b_masque_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = getindex(Sender)
        Sender.Tag = CStr(Not CBool(Sender.Tag))
        If CBool(Sender.Tag) Then
            Sender.Text = "Ne pas afficher les Var. Annulées"
        Else
            Sender.Text = "Afficher les Var. Annulées"
        End If
        maj_ecran()

    End Sub
    ''' <summary>
    ''' Navigation is reversed against the list order: the beginning is the last index and the end
    ''' is index 0, and maj_boutons_frm disables the buttons to match.
    ''' </summary>
    Private Sub bouton_doc_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_debut.Click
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
    ''' Each new selection reloads the screen for the record picked in cnom.
    ''' </summary>
    Public Sub CNom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnom.SelectedIndexChanged
        commun_cnom_click(Me)
        maj_ecran()
    End Sub

    Private Sub cnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
    End Sub
    Private Sub cnom_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnom.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
    End Sub

    Private Sub ctitre_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ctitre.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' The title combo passes its keys to boite_keydown, which works with the list loaded from
        ' med_b_titre.
        boite_keydown(KeyCode, Shift, ctitre)
    End Sub
    Public Sub frmdefdesti_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

    End Sub
    Public Sub frmdefdesti_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The mask buttons are wired here instead of with Handles, so both share one handler.
        AddHandler _b_masque_0.Click, AddressOf b_masque_Click
        AddHandler _b_masque_1.Click, AddressOf b_masque_Click

        DebutFormLoad(Me)

        ' Empties the list of records created in this session, because a new form instance starts
        ' with none.
        ReDim mem_n(0)

        BaseUtil.OuvertureTable(db_com, rubrique, "cour_rubrique")
        BaseUtil.OuvertureTable(db_com, modele, "cour_base")
        BaseUtil.OuvertureTable(db_com, desti, "repertoire_base")
        num_sep_demo = desti.Properties("sep_demo").Value

        BaseUtil.OuvertureTable(db_com, relation, "cour_relation")

        ' cnom shows nom and keeps num as each item's data, which the navigation and SelItem calls
        ' use.
        inicombo3(cnom, desti, "nom", "num", True, True)
        boite_load(ctitre, "med_b_titre")

        tnom.Text = ""
        tprenom.Text = ""
        tadr2.Text = ""
        tburo.Text = ""
        tfax.Text = ""
        temail.Text = ""
        tperso.Text = ""
        tcomm.Text = ""
        tbRPPS.Text = ""

        l_caption.Text = FrmMdi.Text & " - " & Me.Text
        ' Runs the activation step now so the first record is shown right after loading.
        factivate()

    End Sub
    Public Sub frmdefdesti_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        FinFormUnload(Me)

    End Sub

    ''' <summary>
    ''' Rebuilds both link lists, then fills the fields and selects the links of the current record.
    ''' flg_maj_ecran stays set until the end so that list events do not update the buttons halfway
    ''' through.
    ''' </summary>
    Sub maj_ecran()
        Dim i, j As Short
        Dim k As Integer
        Dim str1 As String
        flg_maj_ecran = True
        inicombo3(lrubrique, rubrique, "nom", "nom", CBool(_b_masque_0.Tag))
        inicombo3(lmodele, modele, "nom", "nom", CBool(_b_masque_1.Tag))
        ' With n_data at -1 only the lists are rebuilt and the text fields keep what they hold.
        If n_data >= 0 Then
            SelEnrTb(n_data, desti)
            tnom.Text = Reduc(desti.Fields("nom").Value)
            tprenom.Text = Reduc(desti.Fields("prenom").Value)
            tadr2.Text = Reduc(desti.Fields("adr2").Value)
            tburo.Text = Reduc(desti.Fields("tel_buro").Value)
            tperso.Text = Reduc(desti.Fields("tel_pers").Value)
            tcomm.Text = Reduc(desti.Fields("comm").Value)
            Try
                tbRPPS.Text = Reduc(desti.Fields("identifiant").Value)
            Catch ex As Exception
                'Si le champ n'existe pas dans la base
            End Try
            ctitre.Text = Reduc(desti.Fields("titre").Value)
            str1 = Reduc(desti.Fields("divers").Value)
            ' Reads email first and fax second, the order in which maj_enr wrote them.
            temail.Text = StringUtil.Extr(str1)
            tfax.Text = StringUtil.Extr(str1)

            BaseUtil.IndexEnr(relation, "num1")
            BaseUtil.SeekEnr(relation, "=", n_data)
            Do Until relation.EOF Or relation.NoMatch
                If relation.Fields("num1").Value <> n_data Then Exit Do
                If relation.Fields("type").Value = 1 Then
                    ' Linear search for the item whose data equals num2; when none matches, i ends
                    ' at Count and the link is ignored.
                    For i = 0 To lrubrique.Items.Count - 1
                        If VB6.GetItemData(lrubrique, i) = relation.Fields("num2").Value Then Exit For
                    Next i
                    If i < lrubrique.Items.Count Then
                        lrubrique.SetSelected(i, True)
                        str1 = VB6.GetItemString(lrubrique, i)
                        ' Example: a rubrique with data 12 at index 5 is removed, reinserted at
                        ' index 0, given data 12 again and selected, so linked items gather at the
                        ' top.
                        lrubrique.Items.RemoveAt(i)
                        lrubrique.Items.Insert(0, str1)
                        VB6.SetItemData(lrubrique, 0, relation.Fields("num2").Value)
                        lrubrique.SetSelected(0, True)
                    End If
                ElseIf relation.Fields("type").Value = 2 Then
                    For i = 0 To lmodele.Items.Count - 1
                        If VB6.GetItemData(lmodele, i) = relation.Fields("num2").Value Then Exit For
                    Next i
                    If i < lmodele.Items.Count Then
                        lmodele.SetSelected(i, True)
                        str1 = VB6.GetItemString(lmodele, i)
                        lmodele.Items.RemoveAt(i)
                        lmodele.Items.Insert(0, str1)
                        VB6.SetItemData(lmodele, 0, relation.Fields("num2").Value)
                        lmodele.SetSelected(0, True)
                    End If
                Else
                    ' A link row with a type other than 1 or 2 only raises a message, and the loop
                    ' goes on to the next row.
                    MsgBox("Relation à zéro")
                End If
                relation.MoveNext()
            Loop
            ' Refresh needs a 12-character numeric identifier, e.g. "123456789012"; anything
            ' shorter or with letters disables it.
            btRafraichir.Enabled = tbRPPS.Text.Length = 12 And IsNumeric(tbRPPS.Text)

        End If
        ' Applies the lock rules again, since the identifier may have changed.
        Call Protection_Click(Me, New System.EventArgs())
        flg_maj_ecran = False
        maj_boutons_frm()
    End Sub
    ''' <summary>
    ''' Fields taken from the dialog are copied as given, without the phone formatting that
    ''' rafraichirDeInfosMedecin applies.
    ''' </summary>
    Public Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
        commun_ajoute_click(Me)
        Dim f As New rechercheAnnuaire
        f.ShowDialog()
        If f.infosMedecin IsNot Nothing Then
            tnom.Text = f.infosMedecin.nom
            tprenom.Text = f.infosMedecin.prenom
            tadr2.Text = f.infosMedecin.adresse
            tburo.Text = f.infosMedecin.tel
            tperso.Text = f.infosMedecin.tel2
            temail.Text = f.infosMedecin.mail
            tfax.Text = f.infosMedecin.telecopie
            tbRPPS.Text = f.infosMedecin.IdentificationNationalePP
        End If

    End Sub
    Public Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
        commun_efface_click(Me)
    End Sub

    Private Sub lmodele_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lmodele.SelectedIndexChanged
        maj_boutons_frm()
    End Sub
    Private Sub lrubrique_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lrubrique.SelectedIndexChanged
        maj_boutons_frm()
    End Sub
    ''' <summary>
    ''' Ctrl+click does nothing; Alt+click on a demo record masks or unmasks every demo recipient
    ''' after confirmation; a plain click toggles annule on the current record only.
    ''' </summary>
    Private Sub masque_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles masque.MouseUp
        Dim k As Integer
        Dim annule As Boolean
        Dim i As Short
        Dim oldcurs As System.Windows.Forms.Cursor
        oldcurs = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        If My.Computer.Keyboard.CtrlKeyDown Then

        ElseIf My.Computer.Keyboard.AltKeyDown And n_data < desti.Properties("sep_demo").Value Then

            If MsgBox("Vous allez " & LCase(masque.Text) & " tous les destinataires livrés avec la démonstration" & CrLf & "Confirmez vous cette modification ?", MsgBoxStyle.Critical Or _
                MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Modification des destinataires") = vbYes Then

                ' Option Compare Text makes this comparison ignore case, so the lowered text still
                ' equals "Var. Annulée" and the batch then sets annule to True.
                If LCase(masque.Text) = "Var. Annulée" Then
                    annule = True
                Else
                    annule = False
                End If
                Dim dec As Integer
                For i = 0 To cnom.Items.Count - 1
                    dec = VB6.GetItemData(cnom, i)
                    ' Only records that SelEnrTb finds and whose number is below sep_demo are
                    ' changed; the other cnom entries are left alone.
                    If SelEnrTb(dec, desti) _
                        And VB6.GetItemData(cnom, i) < desti.Properties("sep_demo").Value Then
                        BaseUtil.EditEnr(desti)
                        desti.Fields("annule").Value = annule
                        BaseUtil.UpdateEnr(desti)
                    End If
                Next i

                ' The labels may have changed, so cnom is rebuilt and the previous record is
                ' selected again, with 0 used when it can no longer be found.
                inicombo3(cnom, desti, "nom", "num", True, True)
                k = n_data
                n_data = -1
                k = SelItemNew(k, cnom)
                If k > -1 Then
                    n_data = VB6.GetItemData(cnom, k)
                Else
                    n_data = 0
                End If
            End If
        Else
            ' Flips the masked state of the current record, then refreshes its cnom label.
            BaseUtil.EditEnr(desti, n_data)
            desti.Fields("annule").Value = Not desti.Fields("annule").Value
            BaseUtil.UpdateEnr(desti)
            commun_maj_combo_cnom(Me)
        End If
        maj_boutons_frm()

        ' Restores the cursor saved on entry, after all branches.
        System.Windows.Forms.Cursor.Current = oldcurs

    End Sub
    ''' <summary>
    ''' With protection at 0 and a valid identifier (12 numeric characters), the identifier, nom and
    ''' prenom fields are locked; any other case leaves them editable.
    ''' </summary>
    Sub Protection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles protection.Click
        If protection.value = 0 Then
            If tbRPPS.Text.Length = 12 And IsNumeric(tbRPPS.Text) Then
                tbRPPS.Enabled = False
                tnom.Enabled = False
                tprenom.Enabled = False
            Else
                tbRPPS.Enabled = True
                tnom.Enabled = True
                tprenom.Enabled = True
            End If
        Else
            tbRPPS.Enabled = True
            tnom.Enabled = True
            tprenom.Enabled = True
        End If
    End Sub
    Private Sub t_aide_LostFocus()
        t_aide.Visible = False
    End Sub
    Private Sub tadr2_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)

    End Sub
    Private Sub tadr2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tadr2.Enter
        tadr2.Tag = 4
    End Sub
    Private Sub tadr2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tadr2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000


    End Sub
    Private Sub tadr2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tadr2.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

    End Sub
    Private Sub tadr2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tadr2.Leave

    End Sub
    Private Sub tadr2_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles tadr2.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)

    End Sub
    Private Sub tadr2_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles tadr2.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)

    End Sub

    ''' <summary>
    ''' Saves pending edits first, then keeps n_data in tampon(1) so that the next activation
    ''' selects the same record; the form is hidden, not closed.
    ''' </summary>
    Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        If enregistre.Enabled Then enregistre_Click()
        tampon(1) = n_data
        Me.Hide()
    End Sub
    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        commun_aide_keydown(KeyCode)
    End Sub
    ''' <summary>
    ''' s1 holds the masked state, s2 enables add, s3 enables delete and k enables save; zero means
    ''' disabled.
    ''' </summary>
    Private Sub maj_boutons_frm()
        Dim k, s1, s2, s3 As Short
        If flg_maj_ecran Then Exit Sub
        If cnom.SelectedIndex >= cnom.Items.Count - 1 Then
            bouton_doc_debut.Enabled = False
            bouton_doc_precedent.Enabled = False
        Else
            bouton_doc_debut.Enabled = True
            bouton_doc_precedent.Enabled = True
        End If

        If cnom.SelectedIndex <= 0 Then
            bouton_doc_fin.Enabled = False
            bouton_doc_suivant.Enabled = False
        Else
            bouton_doc_fin.Enabled = True
            bouton_doc_suivant.Enabled = True
        End If

        ' A new entry can be saved but not added, deleted or masked; s1 = 1 marks this case.
        If n_data <= 1 Then
            s1 = 1 : s2 = 0 : s3 = 0 : k = -1
        Else
            ' Converting True to Short gives -1, so an existing record yields -1 or 0 and never 1.
            s1 = CType(desti.Fields("annule").Value, Short)
            s2 = -1

            ' Delete and save permissions come from table properties, with the demo variants used
            ' at or below num_sep_demo.
            If n_data > num_sep_demo Then
                s3 = Val(desti.Properties("delete").Value)
            Else
                s3 = Val(desti.Properties("delete_demo").Value)
            End If
            If n_data > num_sep_demo Then
                k = Val(desti.Properties("rw").Value)
            Else
                k = Val(desti.Properties("rw_demo").Value)
            End If

            Dim i As Short
            ' A record added in this session may always be deleted and added, whatever the
            ' properties say.
            For i = 1 To mem_n(0)
                If mem_n(i) = n_data Then
                    s3 = -1
                    s2 = -1
                    Exit For
                End If
            Next i
        End If
        ' With flg_sherpa set, delete, add and save are all enabled.
        If flg_sherpa Then
            s3 = -1
            s2 = -1
            k = -1
        End If

        ' An empty name always disables saving, even in the cases above.
        If tnom.Text = "" Then k = 0

        If s1 = 1 Then
            masque.Text = "Var. Annulée"
            masque.Enabled = False
        Else
            ' s1 = -1 (masked) shows "Var. Validée"; s1 = 0 shows "Var. Annulée".
            If s1 Then
                masque.Text = "Var. Validée"
            Else
                masque.Text = "Var. Annulée"
            End If
            masque.Enabled = True
        End If

        efface.Enabled = (s3 <> 0)
        enregistre.Enabled = (k <> 0)
        ajoute.Enabled = (s2 <> 0)


    End Sub
    Private Sub Tnom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tnom.TextChanged
        maj_boutons_frm()
    End Sub
    ''' <summary>
    ''' Parameterless entry point so that retour_Click can trigger the same save as the button.
    ''' </summary>
    Sub enregistre_Click()
        enregistre_Click1(enregistre, New System.EventArgs())
    End Sub
    Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
        commun_enregistre_click(Me)
    End Sub

    Public Sub frmdefdesti_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        FinFormDeactivate(Me)
    End Sub

    ''' <summary>
    ''' Clears n_data, then selects tampon(1) in cnom; when nothing gets selected, maj_ecran is
    ''' called directly so the lists are still built.
    ''' </summary>
    Public Sub factivate()

        DebutFormActivate(Me)
        n_data = -1

        SelItem(tampon(1), CNom)
        If cnom.SelectedIndex = -1 Then maj_ecran()

        FinFormActivate(Me, False)
        maj_boutons_frm()

    End Sub

    Private Sub cnom_SelectionChangeCommitted(sender As Object, e As EventArgs)
        commun_cnom_click(Me)
        maj_ecran()
    End Sub

    ''' <summary>
    ''' Merges lookup results: name, first name and address are replaced. A different non-empty
    ''' office number pushes the old one into the personal phone field, e.g. old "01 23 45 67 89"
    ''' against new "0123456780". Email is filled only when empty, while fax and identifier are
    ''' always overwritten.
    ''' </summary>
    Public Sub rafraichirDeInfosMedecin(infMedecin As CDAReader.annuaireSante)
        If infMedecin IsNot Nothing Then
            tnom.Text = infMedecin.nom
            tprenom.Text = infMedecin.prenom
            tadr2.Text = infMedecin.adresse

            If tburo.Text.Length > 0 And infMedecin.tel.Length() > 0 And tburo.Text.Replace(" ", "") <> infMedecin.tel.Replace(" ", "") Then
                tperso.Text = tburo.Text
            End If
            If infMedecin.tel.Length() > 0 And tburo.Text.Replace(" ", "") <> infMedecin.tel.Replace(" ", "") Then
                tburo.Text = StringUtil.formatel(infMedecin.tel)
            End If
            ' A non-empty second phone overrides the personal number just moved there.
            If infMedecin.tel2.Length() > 0 Then
                tperso.Text = StringUtil.formatel(infMedecin.tel2)
            End If
            If temail.Text.Length() = 0 Then
                temail.Text = infMedecin.mail
            End If
            tfax.Text = StringUtil.formatel(infMedecin.telecopie)
            tbRPPS.Text = infMedecin.IdentificationNationalePP
        End If

    End Sub
    ''' <summary>
    ''' Starts the search from the current name and first name; the dialog result goes to the merge.
    ''' </summary>
    Private Sub btRechercher_Click(sender As Object, e As EventArgs) Handles btRechercher.Click
        Dim f As New rechercheAnnuaire
        f.nomMedecin = tnom.Text
        f.prenomMedecin = tprenom.Text
        f.ShowDialog()
        rafraichirDeInfosMedecin(f.infosMedecin)


    End Sub

    ''' <summary>
    ''' Looks up the practitioner by the identifier in tbRPPS; btRafraichir is enabled only for
    ''' 12-digit numeric values.
    ''' </summary>
    Private Sub btRafraichir_Click(sender As Object, e As EventArgs) Handles btRafraichir.Click
        Dim infosFromFL = Teleservices.ePrescription.getInfosPSIdent(tbRPPS.Text)
        rafraichirDeInfosMedecin(infosFromFL)

    End Sub

    ''' <summary>
    ''' Each phone field is normalised by formatel when it loses focus, so typed numbers are stored
    ''' in the same format as looked-up ones.
    ''' </summary>
    Private Sub tburo_Leave(sender As Object, e As EventArgs) Handles tburo.Leave
        tburo.Text = StringUtil.formatel(tburo.Text)
    End Sub

    Private Sub tperso_Leave(sender As Object, e As EventArgs) Handles tperso.Leave
        tperso.Text = StringUtil.formatel(tperso.Text)
    End Sub

    Private Sub tfax_Leave(sender As Object, e As EventArgs) Handles tfax.Leave
        tfax.Text = StringUtil.formatel(tfax.Text)
    End Sub
End Class
