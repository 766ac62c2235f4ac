' Lets the user create, edit, browse and delete glossary entries within one glossary and
' sub-glossary group, working on a cloned recordset of the glossary table. Load takes the group
' from NumGlossaireMem and NumSousGlossaireMem, and the starting entry from tampon(1) and
' tampon(2). Each activation calls maj_ecran, which fills the fields from entry n_item (0 meaning
' a blank new entry) and leaves the clone on the group index so the four navigation buttons step
' within the group. Saving goes through maj_enr, and the form hides itself with tampon(0) set to
' "ok" or empty for the caller.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports Teleservices.BaseUtil
Friend Class frminsertglossaire
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Declared size of the "nom" field, read at load; nom_TextChanged cuts longer names to this
    ''' length.
    ''' </summary>
    Dim max_nom As Short
    ''' <summary>
    ''' Glossary and sub-glossary numbers of the group being shown. They also key the title lookups
    ''' and are stored on each saved entry.
    ''' </summary>
    Dim num_insert_sous_glossaire, num_insert_glossaire As Short
    ''' <summary>
    ''' Record number of the entry on screen, taken from the "num" field; 0 means a new, unsaved
    ''' entry.
    ''' </summary>
    Dim n_item As Integer
    ''' <summary>
    ''' Text placed in the text box when a new entry is shown; ignored when n_item points to a
    ''' record.
    ''' </summary>
    Dim texte_item As String
    Dim tb_glossaire As DAO.Recordset
    Public KEcran As Double
    Public KEcranHorizontal As Double
    ''' <summary>
    ''' Recomputes button states from n_item and the two text boxes; it does nothing while the
    ''' shared flg_maj_ecran flag is set.
    ''' </summary>
    Private Sub maj_boutons_frm()

        If flg_maj_ecran Then
            Exit Sub
        End If

        ' Previous and next simply follow the first and last buttons, which the navigation
        ' handlers set as the group's boundaries are reached.
        bouton_doc_precedent.Enabled = bouton_doc_debut.Enabled
        bouton_doc_suivant.Enabled = bouton_doc_fin.Enabled

        If n_item = 0 Then
            Nouveau.Enabled = False
            efface_frm.Enabled = True
        Else
            Nouveau.Enabled = True
            efface_frm.Enabled = True
        End If

        ' Saving needs both a name and a text.
        If texte.Text = "" Or nom.Text = "" Then
            enregistre_frm.Enabled = False
        Else
            enregistre_frm.Enabled = True
        End If

        ' Delete is only offered for an entry that exists in the table, which overrides the
        ' earlier True for a new entry.
        If n_item > 0 Then

            efface_frm.Enabled = True

        Else

            efface_frm.Enabled = False

        End If

    End Sub
    ''' <summary>
    ''' Titles are keyed as 11 * (glossary - 1) + 1 for a glossary and that plus the sub-glossary
    ''' number for a sub-glossary; for glossary 2 and sub-glossary 3 the titles are records 12 and
    ''' 15.
    ''' </summary>
    Private Sub maj_ecran()


        IndexEnr(TbGlossaireTitre, "num")
        SeekEnr(TbGlossaireTitre, "=", (11 * (num_insert_glossaire - 1)) + 1, Nothing, Nothing, Nothing, Nothing)
        lglossaire.Text = "Glossaire: " + TbGlossaireTitre.Fields("texte").Value

        If num_insert_sous_glossaire > 0 Then
            SeekEnr(TbGlossaireTitre, "=", (11 * (num_insert_glossaire - 1)) + num_insert_sous_glossaire + 1, Nothing, Nothing, Nothing, Nothing)
            lsous_glossaire.Text = "Sous glossaire: " + TbGlossaireTitre.Fields("texte").Value
        Else
            lsous_glossaire.Visible = False
        End If
        If n_item = 0 Then
            nom.Text = ""
            texte.Text = texte_item
            flg_enr.Checked = False
        Else
            SelEnrTb(n_item, tb_glossaire, 0, "")
            nom.Text = Reduc(tb_glossaire.Fields("nom").Value, 1)
            texte.Text = CStr(tb_glossaire.Fields("texte").Value)
            ' A checked flg_enr means the entry is filed at sub-glossary 0, the glossary level,
            ' instead of under the current sub-glossary.
            If tb_glossaire.Fields("num_sous_glossaire").Value = 0 Then
                flg_enr.Checked = True
            Else
                flg_enr.Checked = False
            End If
            ' SelEnrTb leaves the table on its "num" index; the navigation buttons walk the group
            ' index, set back here on this entry.
            Dim cle() As Object = {tb_glossaire.Fields("num_glossaire").Value, tb_glossaire.Fields("num_sous_glossaire").Value, tb_glossaire.Fields("nom").Value}
            IndexEnr(tb_glossaire, "num_glossaire-num_sous_glossaire-nom")
            SeekEnr(tb_glossaire, "=", cle(0), cle(1), cle(2))

        End If

        maj_boutons_frm()

    End Sub
    ''' <summary>
    ''' Writes the screen into a new record (n_item 0) or the current one, then stores the returned
    ''' record number in n_item so a second save edits the same record instead of adding another.
    ''' </summary>
    Private Sub maj_enr()


        If n_item = 0 Then
            AddNewEnr(tb_glossaire, 0)
        Else
            EditEnr(tb_glossaire, n_item)
        End If
        CtrlChampText(tb_glossaire, "nom", nom.Text)
        tb_glossaire.Fields("texte").Value = texte.Text
        tb_glossaire.Fields("num_glossaire").Value = num_insert_glossaire
        ' A checked box files the entry at glossary level, so it may leave the group being
        ' browsed.
        If flg_enr.Checked = True Then
            tb_glossaire.Fields("num_sous_glossaire").Value = 0
        Else
            tb_glossaire.Fields("num_sous_glossaire").Value = num_insert_sous_glossaire
        End If
        n_item = UpdateEnr(tb_glossaire, False)
        ' Both ends disabled means the group had nothing to walk; once something is saved all four
        ' navigation buttons are turned back on.
        If Not bouton_doc_debut.Enabled And Not bouton_doc_fin.Enabled Then
            bouton_doc_debut.Enabled = True
            bouton_doc_fin.Enabled = True
            bouton_doc_suivant.Enabled = True
            bouton_doc_precedent.Enabled = True

        End If
    End Sub
    Private Sub masque_bouton_doc()

        bouton_doc_debut.Enabled = False

    End Sub
    ''' <summary>
    ''' An empty tampon(0) tells the caller the dialog was cancelled; the form is hidden, not
    ''' closed.
    ''' </summary>
    Private Sub annule_frm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule_frm.Click

        tampon(0) = ""
        Me.Hide()

    End Sub
    Private Sub bouton_doc_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_debut.Click

        bouton_doc_debut.Enabled = False
        bouton_doc_fin.Enabled = True
        ' An empty name is the lowest key in the group, so the seek lands on its first entry. The
        ' group numbers are read back from the found record, so if the seek lands outside the
        ' group the form switches to that record's group.
        SeekEnr(tb_glossaire, ">=", num_insert_glossaire, num_insert_sous_glossaire, "")

        n_item = tb_glossaire.Fields("num").Value
        num_insert_glossaire = tb_glossaire.Fields("num_glossaire").Value
        num_insert_sous_glossaire = tb_glossaire.Fields("num_sous_glossaire").Value

        maj_ecran()
    End Sub
    Private Sub bouton_doc_fin_Clickt(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_fin.Click

        bouton_doc_debut.Enabled = True
        bouton_doc_fin.Enabled = False
        ' "zzzzzz" serves as a high name bound so the seek lands on the last entry of the group.
        SeekEnr(tb_glossaire, "<=", num_insert_glossaire, num_insert_sous_glossaire, "zzzzzz")

        n_item = tb_glossaire.Fields("num").Value
        num_insert_glossaire = tb_glossaire.Fields("num_glossaire").Value
        num_insert_sous_glossaire = tb_glossaire.Fields("num_sous_glossaire").Value

        maj_ecran()
    End Sub
    ''' <summary>
    ''' Steps back one record. Leaving the group or hitting BOF disables first, and the cursor then
    ''' steps forward again to recover the entry it started from: at the first of entries A and B,
    ''' it moves off the group, returns to A, and A stays shown with first disabled.
    ''' </summary>
    Private Sub bouton_doc_precedent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_precedent.Click


        If tb_glossaire.BOF = False Then
            tb_glossaire.MovePrevious()
            If tb_glossaire.BOF OrElse tb_glossaire.Fields("num_glossaire").Value <> num_insert_glossaire OrElse tb_glossaire.Fields("num_sous_glossaire").Value <> num_insert_sous_glossaire Then
                bouton_doc_debut.Enabled = False
            Else
                n_item = tb_glossaire.Fields("num").Value
                bouton_doc_fin.Enabled = True
            End If
        Else
            bouton_doc_debut.Enabled = False
        End If
        If Not bouton_doc_debut.Enabled Then
            If tb_glossaire.EOF = False Then
                tb_glossaire.MoveNext()
                If NoMatch(tb_glossaire) OrElse tb_glossaire.Fields("num_glossaire").Value <> num_insert_glossaire OrElse tb_glossaire.Fields("num_sous_glossaire").Value <> num_insert_sous_glossaire Then
                    bouton_doc_fin.Enabled = False
                Else
                    n_item = tb_glossaire.Fields("num").Value
                    bouton_doc_fin.Enabled = True
                End If
            Else
                bouton_doc_fin.Enabled = False
            End If
        End If
        ' Neither neighbour in the group means there is nothing to show, so a blank new entry is
        ' displayed.
        If Not bouton_doc_fin.Enabled And Not bouton_doc_debut.Enabled Then
            n_item = 0
        End If
        maj_ecran()

    End Sub
    ''' <summary>
    ''' Mirror of the previous handler: steps forward, and on leaving the group or hitting EOF
    ''' disables last and steps back to recover the entry it started from.
    ''' </summary>
    Private Sub bouton_doc_suivant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_suivant.Click

        bouton_doc_fin.Enabled = True

        If tb_glossaire.EOF = False Then
            tb_glossaire.MoveNext()
            If tb_glossaire.EOF OrElse tb_glossaire.Fields("num_glossaire").Value <> num_insert_glossaire OrElse tb_glossaire.Fields("num_sous_glossaire").Value <> num_insert_sous_glossaire Then
                bouton_doc_fin.Enabled = False
            Else
                n_item = tb_glossaire.Fields("num").Value
                bouton_doc_debut.Enabled = True
            End If
        Else
            bouton_doc_fin.Enabled = False
        End If
        If Not bouton_doc_fin.Enabled Then
            If tb_glossaire.BOF = False Then
                tb_glossaire.MovePrevious()
                If NoMatch(tb_glossaire) OrElse tb_glossaire.Fields("num_glossaire").Value <> num_insert_glossaire OrElse tb_glossaire.Fields("num_sous_glossaire").Value <> num_insert_sous_glossaire Then
                    bouton_doc_debut.Enabled = False
                Else
                    n_item = tb_glossaire.Fields("num").Value
                    bouton_doc_debut.Enabled = True
                End If
            Else
                bouton_doc_debut.Enabled = False
            End If

        End If
        If Not bouton_doc_fin.Enabled And Not bouton_doc_debut.Enabled Then
            n_item = 0
        End If
        maj_ecran()

    End Sub
    ''' <summary>
    ''' Deletes the current record when it exists, then falls back to a blank new entry through
    ''' nouveau_Click.
    ''' </summary>
    Private Sub efface_frm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface_frm.Click

        If Not efface_frm.Enabled Then
            Exit Sub
        End If

        If n_item > 0 Then
            DeleteEnr(tb_glossaire)
        End If
        nouveau_Click(Nouveau, New System.EventArgs())
        nom.Text = ""
        maj_boutons_frm()

    End Sub
    Public Sub frminsertglossaire_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        DebutFormActivate(Me)
        maj_ecran()
        maj_boutons_frm()
        nom.Focus()
        ' A start past the end of the text puts the caret after the last character of the name.
        nom.SelectionStart = 9999
        FinFormActivate(Me, False)
    End Sub
    Public Sub frminsertglossaire_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' This local field shadows the nom text box inside Load only.
        Dim nom As DAO.Field

        DebutFormLoad(Me, False)
        OuvertureTableClone(tb_glossaire, TbGlossaire)

        IndexEnr(tb_glossaire, "num_glossaire-num_sous_glossaire-nom")
        nom = tb_glossaire.Fields("nom")
        max_nom = nom.Size

        frmglossaire.maj_glossaire(-5, 0)
        frmpensebete.maj_pensebete(-5)
        num_insert_glossaire = NumGlossaireMem
        num_insert_sous_glossaire = NumSousGlossaireMem
        ' Positions on the first entry of the group; when the group has none, record 1 is selected
        ' and all navigation is disabled.
        SeekEnr(tb_glossaire, ">=", num_insert_glossaire, num_insert_sous_glossaire, "")
        If NoMatch(tb_glossaire) OrElse tb_glossaire.Fields("num_glossaire").Value <> num_insert_glossaire OrElse tb_glossaire.Fields("num_sous_glossaire").Value <> num_insert_sous_glossaire Then
            SelEnrTb(1, tb_glossaire, 0, "")
            bouton_doc_debut.Enabled = False
            bouton_doc_fin.Enabled = False
            bouton_doc_suivant.Enabled = False
            bouton_doc_precedent.Enabled = False
        End If
        ' A zero or non-numeric tampon(1) opens a new entry; otherwise tampon(1) is the record
        ' number and tampon(2) the text kept for new entries.
        If Val(tampon(1)) = 0 Then
            n_item = 0
            texte_item = ""
        Else
            If CStr(tampon(1)).Length = 0 Then
                n_item = 0
                texte_item = ""
            Else
                n_item = tampon(1)
                texte_item = tampon(2)
            End If

        End If

    End Sub
    Public Sub frminsertglossaire_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        FinFormUnload(Me)

    End Sub
    Private Sub nom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles nom.TextChanged

        ' Truncates input to the field size so a save never exceeds it.
        If Len(Me.nom.Text) > max_nom Then
            Me.nom.Text = Mid(Me.nom.Text, 1, max_nom)
        End If

        maj_boutons_frm()
        ' Any edit disables OK until Save or New runs again.
        ok.Enabled = False

    End Sub
    Private Sub nouveau_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Nouveau.Click

        n_item = 0
        texte_item = ""
        maj_ecran()
        ok.Enabled = True

    End Sub
    ''' <summary>
    ''' Saves through the Save handler, which writes only when both name and text are filled in,
    ''' then returns "ok" to the caller through tampon(0).
    ''' </summary>
    Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click

        enregistre_frm_Click(enregistre_frm, New System.EventArgs())
        tampon(0) = "ok"
        Me.Hide()

    End Sub
    Private Sub texte_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles texte.TextChanged

        maj_boutons_frm()
        ok.Enabled = False

    End Sub
    Private Sub enregistre_frm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre_frm.Click

        ' The handler is also called from ok_Click, so this guard keeps an incomplete entry from
        ' being written.
        If enregistre_frm.Enabled Then
            maj_enr()
        End If
        maj_boutons_frm()
        ok.Enabled = True

    End Sub
    Public Sub frminsertglossaire_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate

        FinFormDeactivate(Me, "")

    End Sub
End Class
