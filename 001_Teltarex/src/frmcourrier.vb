' Manages a patient's letters in an MDI child window. Three cascading lists (rubrique,
' destinataire, modèle) filter each other and the letter list, and buttons create sent (classe 11)
' or received (classe 15) records in docu_data before opening the editor child through the shared
' tampon buffer. factivate runs on each activation: it opens the DAO recordsets, reads the mode
' from tampon(0) and selects the current document, after which maj_ecran reselects every list from
' record n_data. The handlers share n_rub, n_dest and n_mod, while flg_maj_ecran and flg_cnom hold
' back button refreshes and list clearing during programmatic updates. Shared methods collect a
' letter's recipients from the directory table and send it as PDF plus CDA attachment through
' MSSanté, beside DMP upload and status buttons.
Option Compare Text
#Region "Imports"
Imports DMPLibrary.ServicesDMP
Imports DMPLibrary.Tools
Imports Teleservices
Imports System.IO
Imports System.Xml
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

#End Region
#Region "Classe frmcourrier"
Friend Class frmcourrier
#Region "Déclarations"
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Record number of the letter on screen. 0 means none, and numbers up to 1 are treated as no
    ''' real document elsewhere. factivate sets it to -2 while loading, and maj_ecran stops through
    ''' sp_arret if it finds it negative.
    ''' </summary>
    Public n_data As Integer
    ''' <summary>
    ''' Mode read from tampon(0) in factivate. administration_Click writes nothing back when it
    ''' equals IdModeFormEdit.
    ''' </summary>
    Public ModeForm As Short
    Private Const frm_efface As Boolean = True
    ''' <summary>
    ''' Form number returned by FrmMdi.maj_frm during activation, kept unless flg_retour_edit is
    ''' set, and reopened by retour_Click.
    ''' </summary>
    Private NumFrmRetour As Short
    ''' <summary>
    ''' Session number seen at the last activation. While it still equals session, factivate
    ''' restores the previous rubrique, destinataire and modèle selections; otherwise it switches to
    ''' init mode.
    ''' </summary>
    Private mem_session As Short
    Public KEcran, KEcranHorizontal As Double
    'impression d'une lettre:
    Dim Imprimante As ImprimanteUtil.TypeImprimante
    Dim flg_maj_lcourrier As Short
    ''' <summary>
    ''' Record numbers behind the current rubrique, destinataire and modèle selections, 0 when
    ''' nothing is selected. In maj_lcourrier, n_rub up to 2 and n_dest up to 1 mean that no filter
    ''' is applied on that column.
    ''' </summary>
    Dim n_rub, n_dest, n_mod As Integer
    ''' <summary>
    ''' List index of the last real selection in whichever list changed last. The double-click
    ''' handlers reselect it because the first click of a double click can toggle the item off.
    ''' </summary>
    Dim dernier_click As Short
    ''' <summary>
    ''' Recordsets opened in factivate. item_combo, add_item_combo and the selection handlers
    ''' reposition them as a side effect, so their current record is only meaningful right after the
    ''' call that moved them.
    ''' </summary>
    Private rubrique As DAO.Recordset
    Private destinataire As DAO.Recordset
    Private modele As DAO.Recordset
    Private relation As DAO.Recordset
    Private repertoire As DAO.Recordset
    ''' <summary>
    ''' Recordset opened from docu by OuvertureTableClone and indexed by num_question, used to find
    ''' the answers listed under each letter.
    ''' </summary>
    Private tb_reponse As DAO.Recordset

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = My.Forms.FrmMdi
        My.Forms.FrmMdi.Show()
    End Sub
#End Region
#Region "Fonctions"
    ''' <summary>
    ''' Builds the display line for one letter: date, then "Reçu de" when classe is 15 and "Envoyé
    ''' à" otherwise. Next come the first recipient's name (or " inconnu"), the rubrique name in
    ''' parentheses and the shortened letter name; debug mode appends the record number. With ttb
    ''' omitted it reads BasCommun.docu. It leaves the repertoire and rubrique recordsets positioned
    ''' on the records it looked up.
    ''' </summary>
    Public Function item_combo(ByRef c As Control, Optional ByRef ttb As Object = Nothing) As String
        Dim itx As String
        Dim tbx As DAO.Recordset
        If IsNothing(ttb) Then
            tbx = BasCommun.docu
        Else
            tbx = ttb
        End If
        'mode edition:
        itx = CType(tbx.Fields.Item("num_destinataire").Value, String)
        ' num_destinataire holds a comma-separated list such as "12,34". Only the first number, 12
        ' here, is named in the line.
        Dim tabDest As String() = itx.Split(",")
        Dim numRepertoire As Integer
        numRepertoire = CInt(tabDest(0))

        SelEnrTb(numRepertoire, repertoire, IdErreurSelEnrTbEnr0)
        Dim numRubrique As Integer = tbx.Fields.Item("num_rubrique").Value
        SelEnrTb(numRubrique, rubrique, IdErreurSelEnrTbEnr0)

        Dim tpx As String
        tpx = CType(tbx.Fields.Item("date").Value, String) & "  "
        If tbx.Fields.Item("classe").Value = 15 Then
            tpx = tpx & " Reçu de "
        Else
            tpx = tpx & " Envoyé à "
        End If
        Dim lienDestinataire As String = " inconnu"
        ' When no directory record matches the first recipient, the line shows " inconnu" instead
        ' of failing.
        If Not repertoire.EOF Then
            lienDestinataire = repertoire.Fields.Item("nom").Value
        End If
        item_combo = tpx & Reduc(lienDestinataire) & " ( " + rubrique.Fields.Item("nom").Value + " )    " + Reduc(tbx.Fields.Item("nom").Value)
        If flg_debug Then
            item_combo = item_combo & (tbx.Fields.Item("num").Value)
        End If
    End Function

    ''' <summary>
    ''' Opens the modèle editor through the same Alt+Insert path as the keyboard. Because that path
    ''' ends in maj_ecran, which reselects lists from the current document, the destinataire and the
    ''' modèle that were selected before are reselected afterwards by item data rather than by
    ''' index.
    ''' </summary>
    Private Sub lmodele_modif()
        Dim n As Integer
        If lmodele.SelectedIndex > -1 Then
            n = VB6.GetItemData(lmodele, lmodele.SelectedIndex)
        End If
        lmodele_KeyUp(lmodele, New KeyEventArgs(Keys.Insert Or Keys.Alt))
        ' SelItemNew returns the matching index or -1. The item data at that index becomes the
        ' state value, so a record missing from the list resets it to 0.
        Dim i As Integer = bascombo.SelItemNew(n_dest, ldestinataire, -1)
        If i > -1 Then
            n_dest = VB6.GetItemData(ldestinataire, i)
        Else
            n_dest = 0
        End If
        i = bascombo.SelItemNew(n, lmodele, -1)
        If i > -1 Then
            n_mod = VB6.GetItemData(lmodele, i)
        Else
            n_mod = 0
        End If
    End Sub
#End Region
#Region "Evenements Entree Donnees"
    ''' <summary>
    ''' Brings every list in line with document n_data. Its rubrique, first destinataire, modèle and
    ''' the letter itself are reselected by record number, and each state variable is taken back
    ''' from the matched item or set to 0. flg_maj_ecran keeps maj_bouton from running on each
    ''' intermediate change. Clearing flg_cnom stops the selection handlers from resetting cnom and
    ''' lcourrier while the lists are rebuilt. The buttons are refreshed once at the end.
    ''' </summary>
    Public Sub maj_ecran()
        ' **** Mise à jour de l'écran
        Const taille_max As Short = 15
        Dim c As VB6.FixedLengthString = New VB6.FixedLengthString(taille_max)  ' c est de type chaine longueur fixe 15 
        Dim n, i As Integer
        Dim iPos As Integer

        If n_data < 0 Then
            sp_arret(id_arret, "maj_ecran")
        End If
        flg_maj_ecran = True
        ' Only real records are looked up. With n_data 0 the lists keep their selection, and only
        ' protection, the search boxes and the buttons are refreshed.
        If n_data > 0 Then

            SelEnrTb(n_data, docu)
            flg_cnom = False
            '** Effacement contenu
            n_rub = 0
            n = CInt(docu.Fields.Item("num_rubrique").Value)
            i = bascombo.SelItemNew(n, lrubrique, -1)
            If i > -1 Then
                n_rub = VB6.GetItemData(lrubrique, i)
            Else
                n_rub = 0
            End If

            Dim itx As String
            'mode edition:
            itx = CType(BasCommun.docu.Fields.Item("num_destinataire").Value, String)
            Dim tabDest As String() = itx.Split(",")
            ' Val reads the leading number of the first list entry, so "12,34" yields 12 for the
            ' destinataire lookup.
            n = Val(tabDest(0))

            i = bascombo.SelItemNew(n, ldestinataire, -1)
            If i > -1 Then
                n_dest = VB6.GetItemData(ldestinataire, i)
            Else
                n_dest = 0
            End If

            n = CInt(docu.Fields.Item("num_modele").Value)
            ' The modèle list stores calcul_num_doc_ext(17, n) as item data, not the raw record
            ' number, so the lookup converts n the same way.
            i = bascombo.SelItemNew(calcul_num_doc_ext(17, n), lmodele, -1)
            If i > -1 Then
                n_mod = VB6.GetItemData(lmodele, i)
            Else
                n_mod = 0
            End If

            ' The letter is reselected in the filtered lcourrier list. If the filters hide it,
            ' n_data drops to 0.
            i = bascombo.SelItemNew(n_data, lcourrier, -1)
            If i > -1 Then
                n_data = VB6.GetItemData(lcourrier, i)
            Else
                n_data = 0
            End If

            flg_cnom = True
        End If
        ' Protection is applied from docu whether or not a record was loaded above.
        commun_maj_protection(docu, Me)
        Trubrique.Text = ""
        Tdestinataire.Text = ""
        Tmodele.Text = ""

        flg_maj_ecran = False
        maj_bouton()
    End Sub

    ''' <summary>
    ''' Opens the administrative dialog prefilled from the current docu record. When it returns "ok"
    ''' outside edit mode, the edited date, doctor and consultation are written by SQL to the
    ''' docu_data row n_data, and the screen is reloaded from the database.
    ''' </summary>
    Public Sub administration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles administration.Click
        If Not administration.Enabled Then Exit Sub
        With frmadmin
            .action = ""
            .Sdate = CType(docu.Fields("date").Value, String)
            .NumMedecin = CInt(docu.Fields("num_medecin").Value)
            .commentaire = ""
            .Detail = 0
            .Numconsult = CInt(docu.Fields("num_consult").Value)
            AffichageFrm(frmadmin)
            If .retour = "ok" And ModeForm <> IdModeFormEdit Then
                SqlInit()
                SqlAjout("date", CDate(.Sdate))
                SqlAjout("num_medecin", CShort(.NumMedecin))
                SqlAjout("num_consult", .Numconsult)
                SqlUpdate(db_docu, "docu_data", "where num =" & n_data)
                maj_ecran()

            End If
        End With
    End Sub
    ''' <summary>
    ''' Prepares a new entry from the current filters. When a real letter is shown, it keeps the
    ''' rubrique, destinataire and modèle item data, clears the rubrique selection and reselects the
    ''' three in that order. Rubrique 2 is used when none was chosen. For example, with a=5, b=0 and
    ''' x=0 only rubrique 5 is reselected, and the dependent lists are left as its handler rebuilds
    ''' them.
    ''' </summary>
    Private Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
        Dim a, b, x As Integer
        If n_data > 1 Then
            If lrubrique.SelectedIndex > -1 Then
                a = VB6.GetItemData(lrubrique, lrubrique.SelectedIndex)
            End If
            If ldestinataire.SelectedIndex > -1 Then
                b = VB6.GetItemData(ldestinataire, ldestinataire.SelectedIndex)
            End If

            If lmodele.SelectedIndex > -1 Then
                x = VB6.GetItemData(lmodele, lmodele.SelectedIndex)
            End If
        End If
        ' n_rub must be 0 before reselecting. Otherwise the rubrique handler would see the same
        ' number and deselect the item instead of reloading its destinataires.
        n_rub = 0
        lrubrique.SelectedIndex = -1
        If a = 0 Then
            bascombo.SelItem(2, lrubrique)
        Else
            bascombo.SelItem(a, lrubrique)
        End If
        If b > 0 Then
            bascombo.SelItem(b, ldestinataire)
        End If
        If x > 0 Then
            bascombo.SelItem(x, lmodele)
        End If

    End Sub
    ''' <summary>
    ''' The button reaches the destinataire editor by simulating Alt+Insert, the only key
    ''' combination the KeyUp handler acts on for insertion.
    ''' </summary>
    Private Sub b_correspondant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_correspondant.Click
        ldestinataire_KeyUp(Me.ldestinataire, New KeyEventArgs(Keys.Insert Or Keys.Alt))
    End Sub
    Private Sub b_modele_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_modele.Click
        lmodele_modif()
    End Sub
    Private Sub b_doc_Click()
    End Sub
    ''' <summary>
    ''' Same simulated Alt+Insert route, here into the rubrique editor.
    ''' </summary>
    Private Sub b_specialite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_specialite.Click
        lrubrique_KeyUp(Me.lrubrique, New KeyEventArgs(Keys.Insert Or Keys.Alt))
    End Sub
    Private Sub cnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData \ &H10000 turns the Shift, Control and Alt flags into 1, 2 and 4. Only the key
        ' code is passed on.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        commun_cnom_keydown(Me, KeyCode)
    End Sub

    Private Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
        ' Deletion goes through the list's Delete-key handler, so the same permission check and
        ' confirmation apply to the button.
        lcourrier_KeyDown(Me.lcourrier, New KeyEventArgs(Keys.Delete))
    End Sub

    Private Sub lcourrier_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lcourrier.DragDrop
        Dim Source As System.Windows.Forms.Control
        Dim x, y As Single
        Dim i As Integer = 0
    End Sub
    Private Sub lcourrier_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lcourrier.SelectedIndexChanged
        maj_bouton()
    End Sub
    Private Sub ldestinataire_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ldestinataire.MouseUp
        ' eventArgs.Button \ &H100000 gives 1 for the left button and 2 for the right one, so a
        ' right click opens the destinataire editor.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X, Y As Single
        X = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Y = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        If Button = 2 Then
            Call ldestinataire_KeyUp(ldestinataire, New KeyEventArgs(Keys.Insert Or Keys.Alt))
        End If
    End Sub

    Private Sub lmodele_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lmodele.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X, Y As Single
        X = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Y = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        ' A right click on the modèle list runs lmodele_modif, which also restores the selections
        ' afterwards.
        If Button = 2 Then
            Call lmodele_modif()
        End If
    End Sub
    Private Sub lrubrique_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lrubrique.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X, Y As Single
        X = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Y = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        ' A right click on the rubrique list opens the rubrique editor through the simulated
        ' Alt+Insert key.
        If Button = 2 Then
            Call lrubrique_KeyUp(lrubrique, New KeyEventArgs(Keys.Insert Or Keys.Alt))
        End If
    End Sub
    Public Sub Protection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles protection.Click
        maj_bouton()
    End Sub
    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        commun_aide_keydown(KeyCode)
    End Sub
    Public Sub enregistre_Click()

    End Sub
#End Region
#Region "Procedures Navigation"
    ''' <summary>
    ''' Adds one letter to list c at position pos, or at the end when pos is omitted, with its
    ''' record number as item data. It then appends one indented "Réponse :" line for each following
    ''' record whose num_question equals that number, each carrying its own record number. Answers
    ''' are found by seeking tb_reponse on num_question, and the scan stops at the first record with
    ''' another value.
    ''' </summary>
    Private Sub add_item_combo(ByRef c As Object, Optional ByRef ttb As Object = Nothing, Optional ByRef pos As Object = Nothing)

        Dim n As Integer
        Dim idx As Integer
        Dim tx As String
        Dim ipos As Short
        If IsNothing(pos) Then
            ipos = -1
        Else
            ipos = CShort(pos)
        End If
        Dim tbx As DAO.Recordset
        If IsNothing(ttb) Then
            tbx = BasCommun.docu
        Else
            tbx = ttb
        End If
        n = CInt(tbx.Fields.Item("num").Value)

        If ipos = -1 Then
            idx = c.Items.Add(item_combo(c, tbx))
        Else
            idx = ipos
            c.Items.Insert(ipos, item_combo(c, tbx))
        End If

        ' After an insertion idx is the insert position, so the item data goes on the new line and
        ' not on the line it pushed down.
        VB6.SetItemData(c, idx, n)
        ' Only positive record numbers are searched for answers.
        If n > 0 Then
            ' Ajout des réponses :
            ' on recupere les enregistrements qui lui sont subordonnes
            BaseUtil.IndexEnr(tb_reponse, "num_question")
            BaseUtil.SeekEnr(tb_reponse, "=", n)

            Do While Not (tb_reponse.NoMatch Or tb_reponse.EOF)
                If tb_reponse.Fields("num_question").Value <> n Then Exit Do

                ' Answers also store recipients as a comma list. Only the first one is selected in
                ' repertoire.
                Dim tabDest As String() = CType(tb_reponse.Fields("num_destinataire").Value, String).Split(",")
                Dim numRepertoire As Integer = CInt(tabDest(0))

                SelEnrTb(numRepertoire, repertoire)

                tx = "     " & CType(tb_reponse.Fields("date").Value, String) & "  "
                tx = tx & " Réponse :"
                tx = tx & Reduc(tb_reponse.Fields("nom").Value)
                ' Answer lines are appended with Items.Add whatever pos was given for the letter
                ' itself.
                idx = c.Items.Add(tx)

                VB6.SetItemData(c, idx, CInt(tb_reponse.Fields("num").Value))

                tb_reponse.MoveNext()
            Loop

        End If

    End Sub

#End Region
#Region "Procedure Entree Donnees"
    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        ' Reloads the screen from record 1, the lowest number, which ctrl_eff_enr never allows to
        ' be deleted.
        n_data = 1
        maj_ecran()
    End Sub

    ''' <summary>
    ''' Creates an outgoing letter (classe 11) by SQL insert for the current doctor, patient and
    ''' consultation, named after the modèle record that modele points to. It then selects the new
    ''' row in docu and opens the editor child with "nouveau", its number and its name in tampon.
    ''' maj_bouton enables this button only when all three lists have a selection and no letter is
    ''' selected.
    ''' </summary>
    Private Sub b_courrier_envoye_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_courrier_envoye.Click
        ' ** CREATION D'UN COURRIER EMIS
        SqlInit()
        SqlAjout("num_medecin", CShort(Medecin.NumMedecin))
        SqlAjout("num_patient", patient.NumPatient)
        SqlAjout("num_consult", num_consult)
        SqlAjout("date", CDate(sDateJour))
        SqlAjout("nom", modele.Fields.Item("nom").Value)
        '** Recupération des destinataires choisis
        Dim tx_dest As String = ""
        ' Each selected destinataire is joined in selection order. Items with data 12 and 34 give
        ' "12,34", and n_dest ends holding 34. With none selected, the current n_dest alone is
        ' stored.
        If ldestinataire.SelectedIndices.Count > 0 Then
            For i As Integer = 0 To ldestinataire.SelectedIndices.Count - 1
                n_dest = VB6.GetItemData(ldestinataire, ldestinataire.SelectedIndices(i))

                If tx_dest.Length > 0 Then
                    tx_dest = tx_dest & ","
                End If
                tx_dest = tx_dest & n_dest
            Next i
        Else
            tx_dest = n_dest
        End If
        SqlAjout("num_destinataire", tx_dest)
        SqlAjout("num_modele", CShort(n_mod))
        SqlAjout("num_rubrique", CShort(n_rub))
        SqlAjout("texte", "")
        SqlAjout("chronique", False)
        SqlAjout("classe", CShort(11))
        SqlAjout("num_question", 0)
        ' SqlInsert returns the new record number, which becomes n_data before the editor opens.
        n_data = SqlInsert(db_docu, "docu_data")

        SelEnrTb(n_data, docu)
        tampon(0) = "nouveau" 'mode ajout
        tampon(1) = n_data
        tampon(2) = docu.Fields.Item("nom").Value
        AffichageFrmChild(calcul_num_frmedit)
    End Sub

    Private Sub b_courrier_envoye_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_courrier_envoye.Enter
        ' Entering either creation button refreshes the letter list so it matches the current
        ' filters before the click is handled.
        maj_lcourrier()
    End Sub

    ''' <summary>
    ''' Creates an incoming letter (classe 15) directly through the docu recordset, with modèle 2,
    ''' the current rubrique and n_dest as the only recipient. Its name is built from the
    ''' destinataire's name and the rubrique name, for example "name (rubrique) ". The destinataire
    ''' name is read inside Try, so a failed read leaves it empty. UpdateEnr returns the new number,
    ''' and the editor opens in "nouveau" mode with an empty model name.
    ''' </summary>
    Private Sub b_courrier_recu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_courrier_recu.Click
        Dim num_dep, num_rep As Integer
        Dim nom_dest As String = ""
        '== CREATION D'UN COURRIER RECU
        ' DESTINATAIRE : celui de l'enregistrement
        ' DECALEUR : 2 - car pas de modèle prédéfini
        If lrubrique.SelectedIndex > -1 Then
            Try
                nom_dest = destinataire.Fields.Item("nom").Value
            Catch ex As Exception
            End Try
        End If

        ' MEDECIN
        BaseUtil.AddNewEnr(docu, 0)
        docu.Fields.Item("num_medecin").Value = Medecin.NumMedecin
        docu.Fields.Item("num_patient").Value = patient.NumPatient
        docu.Fields.Item("num_consult").Value = num_consult
        docu.Fields.Item("date").Value = CDate(sDateJour)
        docu.Fields.Item("nom").Value = nom_dest & " (" & rubrique.Fields.Item("nom").Value & ") "
        docu.Fields.Item("num_destinataire").Value = n_dest
        docu.Fields.Item("num_modele").Value = 2
        docu.Fields.Item("num_rubrique").Value = n_rub
        docu.Fields.Item("texte").Value = ""
        docu.Fields.Item("chronique").Value = False
        docu.Fields.Item("classe").Value = 15
        docu.Fields.Item("num_question").Value = 0
        n_data = BaseUtil.UpdateEnr(docu)

        SelEnrTb(n_data, docu)
        tampon(0) = "nouveau" 'mode ajout
        tampon(1) = n_data
        tampon(2) = "" ' pas de modele de planification
        AffichageFrmChild(calcul_num_frmedit)
    End Sub

    Private Sub b_courrier_recu_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_courrier_recu.Enter
        maj_lcourrier()
    End Sub

    ''' <summary>
    ''' Builds a new docu record from the selected letter's recipient, rubrique and num_question,
    ''' dated today for the current doctor, patient and consultation, and opens it in the editor in
    ''' "modif" mode.
    ''' </summary>
    Private Sub b_reponse_Click()
        '== CREATION D'UN COURRIER RECU EN REPONSE
        ' DESTINATAIRE : celui de l'enregistrement du courrier recu, classe  15
        ' DECALEUR : en mode edition
        ' pas de creation directe d'un courrier emis
        Dim n, n_dep_ex, num_dep, num_rub, num_question, n_arr As Integer

        ' calcul_num_doc turns the list's item data into the docu record number used for the
        ' lookup.
        n_arr = VB6.GetItemData(lcourrier, lcourrier.SelectedIndex)
        n = calcul_num_doc(n_arr) ' courrier en cours
        SelEnrTb(n, docu)
        num_dep = CInt(docu.Fields.Item("num_destinataire").Value)
        num_rub = CInt(docu.Fields.Item("num_rubrique").Value)
        num_question = CInt(docu.Fields.Item("num_question").Value)
        ' creation d'un enr projet
        BaseUtil.AddNewEnr(docu, 0)
        docu.Fields.Item("num_medecin").Value = Medecin.NumMedecin
        docu.Fields.Item("num_patient").Value = patient.NumPatient
        docu.Fields.Item("num_consult").Value = num_consult
        docu.Fields.Item("date").Value = CDate(sDateJour)
        docu.Fields.Item("nom").Value = ""
        docu.Fields.Item("num_destinataire").Value = num_dep
        docu.Fields.Item("num_modele").Value = 0
        docu.Fields.Item("num_rubrique").Value = num_rub
        Dim messageAffichage As String = "Courrier recu le" & sDateJour & "   origine: " & destinataire.Fields.Item("nom").Value _
        & " en réponse du courrier " & n_arr

        CompresseChaine(messageAffichage, FlgCompresseTexteDeDocuData)
        docu.Fields.Item("chronique").Value = False
        If calcul_classe_doc(n_arr) = 15 Then
            docu.Fields.Item("classe").Value = 11
        Else
            docu.Fields.Item("classe").Value = 15
        End If
        docu.Fields.Item("classe").Value = 15
        docu.Fields.Item("num_question").Value = num_question
        n_data = BaseUtil.UpdateEnr(docu)

        tampon(0) = "modif"
        tampon(1) = n_data
        AffichageFrmChild(calcul_num_frmedit)

    End Sub
    Private Sub bouton_doc_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_debut.Click
        ' init_combo inserts each record at position 0, so the last record read sits at index 0.
        ' "Début" therefore selects the last index and "fin" selects index 0.
        cnom.SelectedIndex = cnom.Items.Count - 1
    End Sub
    Private Sub bouton_doc_fin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_fin.Click
        cnom.SelectedIndex = 0
    End Sub
    Private Sub bouton_doc_precedent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_precedent.Click
        ' Précédent moves toward higher indices, the records read earlier, and stops at the end of
        ' the list.
        If cnom.SelectedIndex >= cnom.Items.Count - 1 Then Exit Sub
        cnom.SelectedIndex = cnom.SelectedIndex + 1
    End Sub
    Private Sub bouton_doc_suivant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_suivant.Click
        ' Suivant moves toward index 0. From index 0 it goes to -1, which leaves nothing selected.
        If cnom.SelectedIndex = -1 Then Exit Sub
        cnom.SelectedIndex = cnom.SelectedIndex - 1
    End Sub
    Public Sub CNom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnom.SelectedIndexChanged
    End Sub
#End Region
#Region "Procedures Standard"
    ''' <summary>
    ''' Returns True only when record n exists in a recordset opened from docu and ctrl_medecin
    ''' allows its deletion, and n is above 1 and differs from the table's sep_demo property.
    ''' </summary>
    Public Function ctrl_eff_enr(ByRef n As Integer) As Boolean
        ctrl_eff_enr = False
        Dim old_docu As DAO.Recordset = Nothing
        OuvertureTableClone(old_docu, docu)
        If SelEnrTb(n, old_docu) Then ctrl_eff_enr = ctrl_medecin(old_docu, n, True)
        ' This check runs after ctrl_medecin, so it overrides a positive answer for the protected
        ' numbers.
        If n <= 1 Or n = old_docu.Properties.Item("sep_demo").Value Then ctrl_eff_enr = False
        old_docu.Close()
        old_docu = Nothing

    End Function
    ''' <summary>
    ''' Deletes letter n after ctrl_eff_enr approves it. Each answer pointing to it first has
    ''' num_question reset to 0, so answers survive as standalone letters. Returns False without
    ''' deleting when n does not exist.
    ''' </summary>
    Public Function eff_enr(ByRef n As Integer) As Boolean
        Dim old_docu As DAO.Recordset = Nothing
        OuvertureTableClone(old_docu, docu)
        If SelEnrTb(n, old_docu) Then ' L'enregistrement n existe
            eff_enr = ctrl_eff_enr(n)
        End If
        ' eff_enr starts False and is set only when the record was found, so a missing record
        ' skips the deletion.
        If eff_enr Then ' on peut effacer l'enr
            ' ** on efface les reponses liée à une question
            BaseUtil.IndexEnr(old_docu, "num_question")
            BaseUtil.SeekEnr(old_docu, "=", n)
            Do While Not (old_docu.EOF Or old_docu.NoMatch)
                If old_docu.Fields("num_question").Value <> n Then Exit Do
                BaseUtil.EditEnr(old_docu)
                old_docu.Fields("num_question").Value = 0
                BaseUtil.UpdateEnr(old_docu)
                ' Setting num_question to 0 moves the record out of the seek range, so the cursor
                ' no longer points at the next answer. Seeking n again finds the next remaining
                ' one, and the loop ends on NoMatch.
                BaseUtil.SeekEnr(old_docu, "=", n)
            Loop

            ' The seek loop moved the recordset, so it is repositioned on n before the delete.
            SelEnrTb(n, old_docu)
            DeleteEnr(old_docu, n)
        End If
        old_docu.Close()
        old_docu = Nothing
    End Function

    Public Sub frmcourrier_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Activated
    End Sub


    Public Sub frmcourrier_Deactivate(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Deactivate
        ' Passes the enabled state of the courrier menu entry to the common deactivation routine.
        FinFormDeactivate(Me, FrmMdi.menu_document_courrier.Enabled)
    End Sub
    Private Sub Form_DragDrop(ByRef Source As Control, ByRef x As Single, ByRef y As Single)
        ' frmpensebete is refreshed with the same argument factivate uses, unless
        ' FlgPensebeteActif is set.
        If Not FlgPensebeteActif Then frmpensebete.maj_pensebete(-5)
    End Sub
    Private Sub frmcourrier_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Every key pressed on the form goes to the shared keyboard dispatcher gestion_clavier.
        gestion_clavier(KeyCode, Me)
    End Sub
    ''' <summary>
    ''' Initialises the printer settings and sets mem_session to 0, so the first factivate treats
    ''' the session as new. ModeForm stays undefined and n_data stays 0 until factivate reads
    ''' tampon.
    ''' </summary>
    Public Sub frmcourrier_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        DebutFormLoad(Me)
        InitImprimante(Imprimante, Me.Name)
        '* longueur des champs modifiables
        flg_maj_lcourrier = True
        mem_session = 0
        ' ** absence de mise à jour de l'ecran
        ModeForm = IdModeFormNonDefini
        ' ** pas de doc cour projet
        n_data = 0
    End Sub
    ''' <summary>
    ''' Opens the selected letter in "edit" mode. In that mode administration_Click no longer writes
    ''' changes.
    ''' </summary>
    Private Sub lcourrier_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lcourrier.DoubleClick
        If lcourrier.SelectedIndex = -1 Then Exit Sub
        tampon(0) = "edit"
        tampon(1) = VB6.GetItemData(lcourrier, lcourrier.SelectedIndex)
        AffichageFrmChild(calcul_num_frmedit)
    End Sub
    ''' <summary>
    ''' The Delete key asks for confirmation only when ctrl_eff_enr allows deletion; the default
    ''' answer is No. eff_enr checks again before deleting. After a deletion, the letter list, the
    ''' buttons and the cnom combo are rebuilt.
    ''' </summary>
    Private Sub lcourrier_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lcourrier.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim m As MsgBoxResult
        Dim n As Integer
        If KeyCode = System.Windows.Forms.Keys.Delete Then
            If Me.lcourrier.SelectedIndex > -1 Then
                n = VB6.GetItemData(lcourrier, lcourrier.SelectedIndex)
                If ctrl_eff_enr(n) Then
                    m = MsgBox("Confirmez-vous la suppression de ce courrier ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Suppression de courrier")
                    If (m = MsgBoxResult.Yes) Then
                        If eff_enr(n) Then
                            maj_lcourrier()
                            maj_bouton()
                            init_combo()
                        End If
                    End If
                End If
            End If
            KeyCode = 0
        End If
    End Sub
    Private Sub lcourrier_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lcourrier.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X, Y As Single
        X = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Y = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        ' frmglossaire handles the press first. Afterwards any selected letter is loaded into the
        ' screen through maj_ecran.
        frmglossaire.gestion_list(Me.lcourrier, KeyCode, Button, 4)
        If lcourrier.SelectedIndex >= 0 Then
            n_data = VB6.GetItemData(lcourrier, lcourrier.SelectedIndex)
            maj_ecran()
        End If
    End Sub
    Private Sub lcourrier_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lcourrier.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X, Y As Single
        X = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Y = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        If lcourrier.SelectedIndex > -1 Then
            ' On release, the cnom combo is moved to the record number of the selected letter, so
            ' both controls show the same document.
            bascombo.SelItem(VB6.GetItemData(lcourrier, lcourrier.SelectedIndex), cnom)
        End If
        maj_bouton()
    End Sub
    ''' <summary>
    ''' Rebuilds everything below the destinataire. It clears the modèles and letters and, for a
    ''' newly chosen destinataire, lists the modèles linked to it in cour_relation (type 2, num1
    ''' destinataire, num2 modèle). When none is linked, it lists every active modèle by name, then
    ''' refilters the letters. Finally destinataire is positioned on n_dest for the creation,
    ''' deletion and MSSanté actions.
    ''' </summary>
    Public Sub ldestinataire_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ldestinataire.SelectedIndexChanged

        Dim i As Integer
        Dim tx As String


        ' Selections made while flg_selitem_click is set are ignored here.
        If BasCommun.flg_selitem_click Then Exit Sub

        ' flg_cnom is False while maj_ecran runs, so only user changes clear the current letter.
        If flg_cnom Then
            cnom.SelectedIndex = -1
            lcourrier.SelectedIndex = -1
        End If

        list_to_text(ldestinataire, Tdestinataire)
        lmodele.Items.Clear()    ' efface contenu du modele 
        n_mod = 0
        lcourrier.Items.Clear() ' efface la liste des courriers

        If ldestinataire.SelectedIndex > -1 Then

            ' Choosing the destinataire already held in n_dest deselects it instead of reloading,
            ' so a second click toggles it off.
            If VB6.GetItemData(ldestinataire, ldestinataire.SelectedIndex) <> n_dest Then ' verifie que pas de double clic
                n_dest = VB6.GetItemData(ldestinataire, ldestinataire.SelectedIndex)
                ' recherche dans relation les modeles liés à la rubrique
                BaseUtil.IndexEnr(relation, "num1")
                BaseUtil.SeekEnr(relation, "=", n_dest)
                Do While Not (relation.EOF Or relation.NoMatch)
                    If relation.Fields("num1").Value <> n_dest Then Exit Do
                    If relation.Fields("type").Value = 2 Then ' type modèle de courrier
                        If SelEnrTb(relation.Fields("num2").Value, modele, IdErreurSelEnrTbEnr0) Then
                            tx = modele.Fields("nom").Value
                            If Not modele.Fields.Item("annule").Value Then
                                lmodele.Items.Add(New VB6.ListBoxItem(tx, calcul_num_doc_ext(17, modele.Fields("num").Value)))
                            End If
                        End If
                    End If
                    relation.MoveNext()
                Loop
                If lmodele.Items.Count = 0 Then
                    BaseUtil.IndexEnr(modele, "nom")
                    Do While Not modele.EOF
                        ' The fallback list skips cancelled modèles, numbers 1 and below, and the
                        ' record equal to the table's sep_demo property.
                        If (Not modele.Fields("annule").Value) And (modele.Fields("num").Value > 1) And (modele.Fields("num").Value <> modele.Properties("sep_demo").Value) Then
                            tx = modele.Fields("nom").Value
                            lmodele.Items.Add(New VB6.ListBoxItem(tx, calcul_num_doc_ext(17, modele.Fields("num").Value)))
                        End If
                        modele.MoveNext()
                    Loop
                End If
                maj_lcourrier()

            Else ' double clic
                ldestinataire.SelectedIndex = -1
            End If
        Else
            n_dest = 0
        End If
        ' Only real destinataires, numbered above 1, are remembered for the double-click handler.
        If n_dest > 1 Then
            dernier_click = ldestinataire.SelectedIndex
        End If
        BaseUtil.IndexEnr(destinataire, "num")
        SelEnrTb(n_dest, destinataire)

        maj_bouton()

    End Sub
    Private Sub ldestinataire_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ldestinataire.DoubleClick
        ' The first click of a double click can toggle the selection off, so dernier_click is
        ' reselected before an incoming letter is created for it.
        If dernier_click < ldestinataire.Items.Count Then
            ldestinataire.SelectedIndex = dernier_click
            b_courrier_recu_Click(b_courrier_recu, New System.EventArgs())
        End If
    End Sub
    Private Sub ldestinataire_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ldestinataire.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim m As MsgBoxResult
        Dim n, nM As Integer
        ' The handler acts only when the Alt flag, worth 4 after the division, is set. Callers
        ' reach it with Keys.Insert Or Keys.Alt.
        If (Shift And 4) = 0 Then Exit Sub

        Select Case KeyCode
            Case Keys.Insert   ' ctrl + ins ajout
                ' frmdefdesti receives n_dest in tampon(1) and may return another number there.
                ' That destinataire is then selected, and if the change altered n_mod, the earlier
                ' modèle is reselected by its converted number. maj_ecran then realigns everything
                ' with the current letter.
                tampon(1) = n_dest
                AffichageFrm(frmdefdesti)
                If Val(tampon(1)) <> n_dest Then
                    nM = n_mod
                    bascombo.SelItem((tampon(1)), ldestinataire)
                    If nM <> n_mod Then
                        bascombo.SelItem(calcul_num_doc_ext(17, nM), lmodele)
                    End If
                End If
                maj_ecran()
                KeyCode = 0
            Case Keys.Delete   ' ctrl + del effacement
                ' Deletion needs a selected destinataire, no demo mode and a Yes to the prompt,
                ' whose default answer is No.
                If n_dest > 0 And Not flg_demo Then
                    m = MsgBox("Confirmez-vous la suppression du destinataire :" & destinataire.Fields.Item("nom").Value & " ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                    If (m = MsgBoxResult.Yes) Then
                        n = n_dest
                        If SelEnrTb(n, destinataire) Then
                            DeleteEnr(destinataire, n_dest, 1)
                            'effacement des relations 
                            n_dest = 1
                            BaseUtil.IndexEnr(relation, "num1")
                            BaseUtil.SeekEnr(relation, "=", n_dest)
                            Do While Not (relation.EOF Or relation.NoMatch)
                                If relation.Fields("num1").Value <> n_dest Then Exit Do
                                DeleteEnr(relation)
                                relation.MoveNext()
                            Loop
                        End If
                    End If
                End If
                KeyCode = 0
        End Select

    End Sub
    ''' <summary>
    ''' Sets n_mod from the selected modèle, turning its item data back into a record number with
    ''' calcul_num_doc, and positions modele on it. b_courrier_envoye_Click reads that record for
    ''' the letter name. Unlike the other two lists, it neither toggles nor reloads dependent lists.
    ''' </summary>
    Private Sub lmodele_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lmodele.SelectedIndexChanged

        Dim tx As String

        If BasCommun.flg_selitem_click Then Exit Sub

        If flg_cnom Then
            cnom.SelectedIndex = -1
            lcourrier.SelectedIndex = -1
        End If
        n_mod = 0
        If lmodele.SelectedIndex > -1 Then
            If lmodele.GetSelected(lmodele.SelectedIndex) Then
                n_mod = calcul_num_doc(VB6.GetItemData(lmodele, lmodele.SelectedIndex))
            End If
        End If
        If n_mod > 1 Then
            dernier_click = lmodele.SelectedIndex
        End If
        list_to_text(lmodele, Tmodele)
        SelEnrTb(n_mod, modele)

        maj_bouton()

    End Sub
    Private Sub lmodele_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lmodele.DoubleClick
        Dim eventArgs1 As New System.EventArgs()
        ' dernier_click is reselected first, because the double click may have toggled the
        ' selection. With nothing selected no letter is created.
        If dernier_click < lmodele.Items.Count Then lmodele.SelectedIndex = dernier_click
        If lmodele.SelectedIndex = -1 Then Exit Sub

        b_courrier_envoye_Click(b_courrier_envoye, eventArgs1)

    End Sub
    ''' <summary>
    ''' Alt+Insert opens frmdefmod with n_mod in tampon(1). n_data is saved and restored around the
    ''' dialog, so maj_ecran reloads the same letter afterwards.
    ''' </summary>
    Private Sub lmodele_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lmodele.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim m As MsgBoxResult
        Dim n, x As Integer
        If (Shift And 4) = 0 Then Exit Sub

        Select Case KeyCode
            Case Keys.Insert   ' ctrl + ins ajout
                tampon(1) = n_mod
                x = n_data
                AffichageFrm(frmdefmod, , True)
                n_data = x
                maj_ecran()
                KeyCode = 0
            Case Keys.Delete   ' ctrl + del effacement
                ' Deletion needs a selected modèle, no demo mode and a confirmed prompt whose
                ' default answer is No.
                If n_mod > 0 And Not flg_demo Then
                    m = MsgBox("Confirmez-vous la suppression du modèle :" & modele.Fields.Item("nom").Value & " ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                    If (m = MsgBoxResult.Yes) Then
                        n = n_mod
                        If SelEnrTb(n, modele) Then
                            DeleteEnr(modele, n_mod, 1)
                            'effacement des relations 
                            n_mod = 1
                            BaseUtil.IndexEnr(relation, "num2")
                            BaseUtil.SeekEnr(relation, "=", n_mod)
                            Do While Not (relation.EOF Or relation.NoMatch)
                                If relation.Fields("num2").Value <> n_mod Then Exit Do
                                If relation.Fields("type").Value = 2 Then
                                    DeleteEnr(relation)
                                End If
                                relation.MoveNext()
                            Loop
                        End If
                    End If
                End If
                KeyCode = 0
        End Select

    End Sub
    ''' <summary>
    ''' Rubrique change handler. It clears the destinataire, modèle and letter lists. For a newly
    ''' chosen rubrique numbered 2 or less it lists every active destinataire by name. Otherwise it
    ''' lists the destinataires linked in cour_relation with type 1, num2 rubrique and num1
    ''' destinataire. Choosing the current rubrique again deselects it.
    ''' </summary>
    Public Sub lrubrique_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lrubrique.SelectedIndexChanged
        Dim i As Integer
        Dim tx As String
        If flg_selitem_click Then Exit Sub

        If flg_cnom Then
            cnom.SelectedIndex = -1
            lcourrier.SelectedIndex = -1
        End If

        list_to_text(lrubrique, Trubrique)

        'efface contenu du destinataire
        ldestinataire.Items.Clear()
        n_dest = 0
        lmodele.Items.Clear()    ' efface contenu du modele 
        n_mod = 0
        lcourrier.Items.Clear()
        If lrubrique.SelectedIndex > -1 Then
            If VB6.GetItemData(lrubrique, lrubrique.SelectedIndex) <> n_rub Then
                n_rub = VB6.GetItemData(lrubrique, lrubrique.SelectedIndex)
                ' The index is kept across bascombo.deselected_item and set back afterwards, so
                ' this item ends up selected.
                i = lrubrique.SelectedIndex
                bascombo.deselected_item(lrubrique, i)
                lrubrique.SelectedIndex = i
                SelEnrTb(n_rub, rubrique)

                If n_rub <= 2 Then
                    BaseUtil.IndexEnr(destinataire, "nom")
                    Do While Not destinataire.EOF
                        If (Not destinataire.Fields("annule").Value) And (destinataire.Fields("num").Value > 1) And (destinataire.Fields("num").Value <> destinataire.Properties("sep_demo").Value) Then
                            ' Each entry shows name, first name and title, with the directory
                            ' number as item data.
                            ldestinataire.Items.Add(New VB6.ListBoxItem(destinataire.Fields("nom").Value & " " & destinataire.Fields("prenom").Value & " (" & destinataire.Fields("titre").Value & ")", destinataire.Fields("num").Value))
                        End If
                        destinataire.MoveNext()
                    Loop
                Else
                    ' recherche dans relation les destinataires liés à la rubrique
                    BaseUtil.IndexEnr(relation, "num2")
                    ' The seek puts the cursor on the first relation at or after n_rub. The loop
                    ' then stops at the first num2 that differs.
                    BaseUtil.SeekEnr(relation, ">=", n_rub)
                    Do While Not (relation.EOF Or relation.NoMatch)
                        If (relation.Fields("num2").Value <> n_rub Or n_rub = 1) Then Exit Do
                        If relation.Fields("type").Value = 1 Then ' type destinataire de courrier
                            If SelEnrTb(relation.Fields("num1").Value, destinataire, IdErreurSelEnrTbEnr0) Then ' L'enregistrement relation existe
                                If Not destinataire.Fields.Item("annule").Value Then
                                    ldestinataire.Items.Add(New VB6.ListBoxItem(destinataire.Fields("nom").Value & " " & destinataire.Fields("prenom").Value & " (" & destinataire.Fields("titre").Value & ")", destinataire.Fields("num").Value))
                                End If
                            End If
                        End If
                        relation.MoveNext()
                    Loop
                End If
                maj_lcourrier()
            Else
                lrubrique.SelectedIndex = -1
            End If
        Else
            n_rub = 0
        End If
        ' rubrique is positioned on n_rub on every path, including 0, so the delete prompt and
        ' b_courrier_recu_Click read the matching name.
        If n_rub > 1 Then dernier_click = lrubrique.SelectedIndex
        SelEnrTb(n_rub, rubrique)
        maj_bouton()
    End Sub
    ''' <summary>
    ''' Alt+Insert hides the tout container while frmdefrub is open. It then selects any rubrique
    ''' number returned in tampon(1), reloads the rubrique list from the table by name, realigns
    ''' with maj_ecran and shows the container again.
    ''' </summary>
    Private Sub lrubrique_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lrubrique.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim m As MsgBoxResult
        Dim n As Integer
        If (Shift And 4) = 0 Then Exit Sub

        Select Case KeyCode
            Case Keys.Insert   ' ctrl + ins ajout
                tampon(1) = n_rub
                ' pour simplifier si creation rubrique on masque tout
                tout.Visible = False
                AffichageFrm(frmdefrub)
                If Val(tampon(1)) <> n_rub Then
                    bascombo.SelItem(tampon(1), lrubrique)
                End If
                bascombo.inicombo2(lrubrique, rubrique, "nom", "nom")
                maj_ecran()
                tout.Visible = True
                KeyCode = 0
            Case Keys.Delete   ' ctrl + del effacement
                ' Deletion needs a selected rubrique, no demo mode and a confirmed prompt whose
                ' default answer is No.
                If n_rub > 0 And Not flg_demo Then
                    m = MsgBox("Confirmez-vous la suppression de la rubrique :" & rubrique.Fields.Item("nom").Value & " ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                    If (m = MsgBoxResult.Yes) Then
                        n = n_rub
                        If SelEnrTb(n, rubrique) Then
                            DeleteEnr(rubrique, n_rub, 1)
                            'effacement des relations 
                            n_rub = 1
                            BaseUtil.IndexEnr(relation, "num2")
                            BaseUtil.SeekEnr(relation, "=", n_rub)
                            Do While Not (relation.EOF Or relation.NoMatch)
                                If relation.Fields("num2").Value <> n_rub Then Exit Do
                                If relation.Fields("type").Value = 1 Then 'type relation destinataire-rubrique
                                    DeleteEnr(relation)
                                End If
                                relation.MoveNext()
                            Loop
                        End If
                    End If
                End If
                KeyCode = 0
        End Select
    End Sub
    ''' <summary>
    ''' Recomputes button states unless maj_ecran is running. Modify and delete need protection on
    ''' and a selected letter or document. Creating a sent letter needs rubrique, destinataire and
    ''' modèle selected and no letter. Creating a received letter needs rubrique and destinataire
    ''' with no modèle and no letter. Printing is disabled here.
    ''' </summary>
    Private Sub maj_bouton()

        If flg_maj_ecran Then Exit Sub
        CommunMajBoutonsFrm(Me)

        If protection.value = 0 Or (lcourrier.SelectedIndex = -1 And cnom.SelectedIndex = -1) Then
            modifie.Enabled = False
        Else
            modifie.Enabled = True
        End If
        efface.Enabled = modifie.Enabled
        If lcourrier.SelectedIndex > -1 Then
            b_courrier_envoye.Enabled = False
            b_courrier_recu.Enabled = False
        Else
            If ldestinataire.SelectedIndex > -1 And lrubrique.SelectedIndex > -1 And lmodele.SelectedIndex > -1 Then
                b_courrier_envoye.Enabled = True
            Else
                b_courrier_envoye.Enabled = False

            End If

            If ldestinataire.SelectedIndex > -1 And lrubrique.SelectedIndex > -1 And lmodele.SelectedIndex = -1 And lcourrier.SelectedIndex = -1 Then
                b_courrier_recu.Enabled = True
            Else
                b_courrier_recu.Enabled = False
            End If
        End If
        imprime.Enabled = False
    End Sub
    ''' <summary>
    ''' Refills lcourrier with the current patient's top-level letters and answers from a recordset
    ''' opened from docu. It scans in num_patient-date order from the patient's first record and
    ''' stops when the patient number changes.
    ''' </summary>
    Private Sub maj_lcourrier()
        Dim old_docu As DAO.Recordset = Nothing
        OuvertureTableClone(old_docu, docu)

        lcourrier.Items.Clear()
        BaseUtil.IndexEnr(old_docu, "num_patient-date")
        BaseUtil.SeekEnr(old_docu, ">=", patient.NumPatient, "1/1/1900")
        Do While Not (old_docu.EOF Or old_docu.NoMatch)
            If old_docu.Fields("num_patient").Value <> patient.NumPatient Then Exit Do

            Dim itx As String = old_docu.Fields("num_destinataire").Value
            Dim tabDest As String() = itx.Split(",")

            Select Case old_docu.Fields("classe").Value
                Case 11, 15
                    ' Only letters with num_question 0 are listed, and their answers come through
                    ' add_item_combo. With n_rub 5 and n_dest 12, a letter in rubrique 5 addressed
                    ' to "12,34" is shown, but one addressed to "34,12" is not. n_rub 2 lets every
                    ' rubrique through.
                    If (old_docu.Fields("num_question").Value = 0) And
                      ((old_docu.Fields("num_rubrique").Value = n_rub) Or (n_rub <= 2)) And ((CInt(tabDest(0)) = n_dest) Or (n_dest <= 1)) Then
                        ' Each match is inserted at position 0, so the last record read in date
                        ' order appears at the top.
                        add_item_combo(lcourrier, old_docu, 0)
                    End If
            End Select
            old_docu.MoveNext()
        Loop
        old_docu.Close()
        old_docu = Nothing
    End Sub
    ''' <summary>
    ''' Refills the cnom combo with every sent or received letter of the patient from docu,
    ''' inserting each at position 0.
    ''' </summary>
    Private Sub init_combo()
        cnom.Items.Clear()
        ' When docu.Type is 1, the num_patient-date index is seeked with >= from the patient's
        ' first date. Otherwise the num_patient index is seeked for an exact match.
        If docu.Type = 1 Then ' si unetable: patient non indexe, si 4: patient indexe
            ' cas ou la table n'est pas indexée par patient
            BaseUtil.IndexEnr(docu, "num_patient-date")
            BaseUtil.SeekEnr(docu, ">=", patient.NumPatient, "1/1/1900")
        Else
            BaseUtil.IndexEnr(docu, "num_patient")
            BaseUtil.SeekEnr(docu, "=", patient.NumPatient)
        End If
        Do While Not (docu.EOF Or docu.NoMatch)

            If docu.Fields("num_patient").Value <> patient.NumPatient Then Exit Do

            ' When bpref(30) is set, letters whose doctor's titular differs from the current
            ' titular doctor are skipped.
            If bpref(30) And (CalculNumMedecinTitulaire(CInt(docu.Fields("num_medecin").Value)) <> Medecin.NumMedecinTitulaire) Then
                ' Continue Do jumps past the MoveNext at the loop end, so advancing here keeps
                ' each record read exactly once.
                docu.MoveNext()
                Continue Do
            End If

            Select Case docu.Fields("classe").Value
                Case 11, 15
                    add_item_combo(cnom, docu, 0)
            End Select
            docu.MoveNext()
        Loop

    End Sub

    ''' <summary>
    ''' Opens the selected letter in "modif" mode and makes it the current document n_data.
    ''' </summary>
    Private Sub modifie_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles modifie.Click

        If lcourrier.SelectedIndex >= 0 Then
            tampon(0) = "modif"
            tampon(1) = VB6.GetItemData(lcourrier, lcourrier.SelectedIndex)
            n_data = tampon(1)
            AffichageFrmChild(calcul_num_frmedit)
        End If

    End Sub
    Private Sub t_aide_LostFocus()

        t_aide.Visible = False
    End Sub
    Public Sub retour_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles retour.Click
        ' Returns to the form number kept in NumFrmRetour.
        appel_frm_menu(NumFrmRetour)
    End Sub
    Private Sub Trubrique_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Trubrique.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Enter applies the rubrique chosen through the search box, clears the destinataire box
        ' and moves focus there when a rubrique is selected.
        If KeyCode = Keys.Return Then
            lrubrique_SelectedIndexChanged(Me.lrubrique, New System.EventArgs())
            Tdestinataire.Text = ""
            If lrubrique.SelectedIndex > -1 Then Tdestinataire.Focus()
            Exit Sub
        End If
        ' Other keys are passed with the matching list to commun_textbox_keyup.
        commun_textbox_keyup(Trubrique, lrubrique, KeyCode)
    End Sub

    Private Sub Tdestinataire_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Tdestinataire.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Enter applies the destinataire, clears the modèle box and moves focus there when one is
        ' selected.
        If KeyCode = Keys.Return Then
            ldestinataire_SelectedIndexChanged(Me.ldestinataire, New System.EventArgs())
            Tmodele.Text = ""
            If ldestinataire.SelectedIndex > -1 Then Tmodele.Focus()
            Exit Sub
        End If
        commun_textbox_keyup(Tdestinataire, ldestinataire, KeyCode)
    End Sub
    Private Sub Tmodele_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Tmodele.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Enter applies the modèle and then creates the sent letter at once through the
        ' double-click path.
        If KeyCode = Keys.Return Then
            lmodele_SelectedIndexChanged(Me.lmodele, New System.EventArgs())
            lmodele_DoubleClick(Me.lmodele, New System.EventArgs())
            Exit Sub
        End If
        commun_textbox_keyup(Tmodele, lmodele, KeyCode)
    End Sub

#End Region
    ''' <summary>
    ''' Closing the form hands it to the common unload routine.
    ''' </summary>
    Public Sub frmcourrier_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FinFormUnload(Me)
    End Sub

    ''' <summary>
    ''' Runs each time the form is shown. It opens the DAO tables, rebuilds cnom and the rubrique
    ''' list, and reads the mode from tampon(0). It then either selects the requested document or
    ''' restores the previous filters. Exceptions are written to the log instead of being raised.
    ''' </summary>
    Public Sub factivate()
        Dim n, result, mode_ex As Integer
        Dim i As Integer
        Dim num_dest_ex As Integer
        Dim num_rub_ex As Integer
        Dim num_doc_ex As Integer
        Dim num_mod_ex As Integer
        ' While the MDI parent is minimized, the form name is stored in childToShow and activation
        ' stops.
        If MdiParent.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
            FrmMdi.childToShow = Name
            Exit Sub
        End If
        FrmMdi.childToShow = ""

        btLireDocumentsDMP.Visible = True
        btMssante.Visible = True
        Try
            ' destinataire and repertoire are opened separately on repertoire_base, so item_combo
            ' can move repertoire without moving the record that destinataire points to.
            BaseUtil.OuvertureTable(db_com, rubrique, "cour_rubrique", 0, False, "")
            BaseUtil.OuvertureTable(db_com, destinataire, "repertoire_base", 4, False, "")
            BaseUtil.OuvertureTable(db_com, modele, "cour_base", 4, False, "")
            BaseUtil.OuvertureTable(db_com, relation, "cour_relation", 0, False, "")

            BaseUtil.OuvertureTable(db_com, repertoire, "repertoire_base", 4, False, "")
            Me.WindowState = FormWindowState.Maximized
            DebutFormActivate(Me)

            OuvertureTableClone(tb_reponse, docu)

            n = n_data
            ' Selections are kept only within the same session, before init_combo and the rubrique
            ' reload change the lists.
            If mem_session = session Then
                If lrubrique.SelectedIndex > -1 Then num_rub_ex = VB6.GetItemData(lrubrique, lrubrique.SelectedIndex)
                If ldestinataire.SelectedIndex > -1 Then num_dest_ex = VB6.GetItemData(ldestinataire, ldestinataire.SelectedIndex)
                If lmodele.SelectedIndex > -1 Then num_mod_ex = VB6.GetItemData(lmodele, lmodele.SelectedIndex)
            End If
            ' -2 marks the loading phase, during which maj_ecran must not run.
            n_data = -2
            ' A new session with an empty tampon(0) is switched to "init", which opens on record
            ' 1.
            If mem_session <> session Then
                mem_session = session
                If (tampon(0) = "") Then
                    tampon(0) = "init"
                End If
            End If
            init_combo()

            bascombo.inicombo2(lrubrique, rubrique, "nom", "nom")
            ' redefinition du menu
            frmglossaire.maj_glossaire(-5, 0)
            frmpensebete.maj_pensebete(-5)
            ' detection du mode
            Select Case tampon(0)
                Case "" ' mode 0
                Case "init" ' mode 1
                    n = 1
                    ModeForm = IdModeFormInit
                Case "modif" ' mode 2
                    n = CInt(tampon(1))
                    ModeForm = IdModeFormModif
                Case "edit" ' mode 3
                    n = CInt(tampon(1))
                    ModeForm = IdModeFormEdit
                Case Else
            End Select
            result = FrmMdi.maj_frm(Me, -1, FrmMdi.menu_document_courrier.Enabled, True)
            ' The return target is updated only when flg_retour_edit is not set.
            If Not flg_retour_edit Then NumFrmRetour = result
            BaseUtil.IndexEnr(docu, "num")
            ' A number that is not found in docu falls back to record 1.
            If Not SelEnrTb(n, docu, IdErreurSelEnrTbEnr0) Then
                n = 1
            End If
            n_data = n
            ' ** Si donnees inexistantes, effacement contenus
            If n > 1 Then
                n_data = -1
                i = bascombo.SelItemNew(n, Me.cnom, 0)
                If i > -1 Then
                    n_data = VB6.GetItemData(cnom, i)
                Else
                    n_data = 0
                End If
            Else
                ' With no document, the previous rubrique (2 by default), destinataire and modèle
                ' are reselected. n_rub is cleared so the rubrique handler reloads its lists.
                n_rub = 0
                If num_rub_ex = 0 Then
                    bascombo.SelItem(2, lrubrique)
                Else
                    bascombo.SelItem(num_rub_ex, lrubrique)
                End If
                If num_dest_ex > 0 Then bascombo.SelItem(num_dest_ex, ldestinataire)
                If num_mod_ex > 0 Then bascombo.SelItem(num_mod_ex, lmodele)
            End If

            Trubrique.Text = ""
            Tdestinataire.Text = ""
            Tmodele.Text = ""
            FinFormActivate(Me, True)
            Trubrique.Focus()
        Catch ex As Exception
            BasSysteme.AjouteJournal("Erreur fActivate courrier " & ex.Message() & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

    Private Sub btEnvoyerDMP_Click(sender As Object, e As EventArgs) Handles btEnvoyerDMP.Click
        ' Available only when the activationDMP entry of the ini file's logiciel section is 1.
        If LectureFichierIni("logiciel", "activationDMP") = 1 Then
            If lcourrier.SelectedIndex < 0 Then Exit Sub

            Dim itx As String = CStr(VB6.GetItemData(lcourrier, lcourrier.SelectedIndex))
            Dim n As Integer = CInt(itx)

            SelEnrTb(n, docu)

            '** impression courrier dans un fichier pdf
            texteLoc_imprimante = New RichTextBox()
            ' The stored text is decompressed, loaded as RTF into texteLoc_imprimante and printed
            ' to test.pdf in the local folder. That file is replaced on each send.
            EDITRTF.lec_texteRTF(BasChaine.DeCompresseChaine(docu.Fields.Item("texte").Value), texteLoc_imprimante)
            Dim nomcourrier As String = RepertoireLoocal & "test.pdf"
            imprCourrier_Pdf(nomcourrier, False, Imprimante)
            ' The letter's record number goes as the document id, along with its name, the PDF
            ' path and its ePrescription value.
            DMP.dmpInterface.envoyerDocumentDMP(docu.Fields("nom").Value, nomcourrier, "10", itx, fonctionsCommunes.videsinull(docu.Fields("ePrescription")))
        End If
    End Sub

    Private Sub btMajStatutDocumentDMP_Click(sender As Object, e As EventArgs) Handles btMajStatutDocumentDMP.Click
        If LectureFichierIni("logiciel", "activationDMP") = 1 Then
            If lcourrier.SelectedIndex < 0 Then Exit Sub
            Dim itx As String = CStr(VB6.GetItemData(lcourrier, lcourrier.SelectedIndex))
            Dim n As Integer = CInt(itx)
            SelEnrTb(n, docu)
            Dim te As RichTextBox = New RichTextBox()
            ' The letter's RTF is written to tempDmp.rtf in the local folder, and that file is
            ' passed with the record number to the DMP status update.
            EDITRTF.lec_texteRTF(DeCompresseChaine(docu.Fields.Item("texte").Value), te)
            Dim cheminTemp As String = RepertoireLoocal & "tempDmp.rtf"
            te.SaveFile(cheminTemp)
            DMP.dmpInterface.majStatutDocumentDmp(cheminTemp, "10", itx)
        End If
    End Sub

    Private Sub cnom_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cnom.SelectionChangeCommitted
        ' A committed choice in cnom goes through the common handler, and then the lists are
        ' realigned with maj_ecran.
        commun_cnom_click(Me)
        maj_ecran()
    End Sub


    Private Sub btLireDocumentsDMP_Click(sender As Object, e As EventArgs) Handles btLireDocumentsDMP.Click
        mCommunication.RechercherDocumentsDMP()
    End Sub

    ''' <summary>
    ''' Returns the first run of five consecutive digits in adr, or "" when there is none. Digits
    ''' accumulate and any other character resets the run. For "3 rue A 69003 Lyon", "3" is dropped
    ''' at the space and "69003" is returned. A longer run such as "123456" returns its first five
    ''' digits.
    ''' </summary>
    Private Function findCodePostal(ByVal adr As String) As String
        For i As Integer = 0 To adr.Length - 1
            If Char.IsDigit(adr(i)) Then
                findCodePostal += adr(i)
                If findCodePostal.Length = 5 Then Return findCodePostal
            Else
                findCodePostal = ""
            End If
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Builds one directory entry for each recipient number listed in the letter's num_destinataire
    ''' field, skipping numbers with no repertoire_base row. Name, first name, address, phone and
    ''' national identifier are copied. Returns an empty list when the field is empty.
    ''' </summary>
    Public Shared Function getDestinatairesFromCourrier(ByVal idDoc As Integer) As List(Of CDAReader.annuaireSante)
        Dim destinatairesCourrier As New List(Of CDAReader.annuaireSante)
        Dim tb As DAO.Recordset = db_docu.OpenRecordset("Select num_destinataire FROM docu_data WHERE num=" & idDoc)
        tb.MoveFirst()
        If Not tb.EOF Then
            Dim numDestinataire As String = fonctionsCommunes.videsinull(tb.Fields("num_destinataire"))
            If numDestinataire.Length > 0 Then
                Dim liste As String() = numDestinataire.Split(",")
                For Each num As String In liste
                    Dim tbRep As DAO.Recordset
                    Dim destinataire As New CDAReader.annuaireSante()
                    tbRep = db_com.OpenRecordset("Select * FROM repertoire_base WHERE num=" & CInt(num))
                    If Not tbRep.EOF Then
                        destinataire.nom = fonctionsCommunes.videsinull(tbRep.Fields("nom"))
                        destinataire.prenom = fonctionsCommunes.videsinull(tbRep.Fields("prenom"))
                        destinataire.adresse = fonctionsCommunes.videsinull(tbRep.Fields("adr2"))

                        ' The postal code splits adr2. For "3 rue A 69003 Lyon", posCP is 8, the
                        ' address becomes the first 7 characters "3 rue A", and the town starts at
                        ' index 14, "Lyon". One separator character is dropped on each side.
                        Dim cp As String = frmcourrier.findCodePostal(destinataire.adresse)
                        If cp.Length > 0 Then
                            Dim adr As String = destinataire.adresse
                            Dim posCP As Integer = adr.IndexOf(cp)
                            destinataire.adresse = adr.Substring(0, Math.Max(posCP - 1, 0))
                            destinataire.cp = cp
                            ' When the code ends the text, no town follows and ville stays empty.
                            If posCP + cp.Length + 1 <= adr.Length Then
                                destinataire.ville = adr.Substring(posCP + cp.Length + 1)
                            Else
                                destinataire.ville = ""
                            End If
                        Else
                            destinataire.ville = ""
                            destinataire.cp = ""
                        End If

                        destinataire.tel = fonctionsCommunes.videsinull(tbRep.Fields("tel_buro"))

                        destinataire.IdentificationNationalePP = fonctionsCommunes.videsinull(tbRep.Fields("identifiant"))

                        destinatairesCourrier.Add(destinataire)
                    End If
                    tbRep.Close()
                Next
            End If

        End If
        tb.Close()
        Return destinatairesCourrier
    End Function

    ''' <summary>
    ''' Sends letter idDoc through MSSanté. The destinataire argument is a comma list that is
    ''' extended with each recipient's MSSanté address, found by national identifier when missing.
    ''' The user confirms or edits the list and the document type in a dialog. The letter is then
    ''' printed to PDF, wrapped in a CDA document, and both files are sent. A successful send is
    ''' recorded. docu must already be positioned on idDoc, because the PDF is made from its current
    ''' text.
    ''' </summary>
    Public Shared Sub envoyerCourrierVersMssante(ByVal idDoc As String, ByVal typeDoc As String, ByVal destinataire As String, ByRef imprimante As ImprimanteUtil.TypeImprimante)
        Dim destinatairesCourrier As List(Of CDAReader.annuaireSante) = getDestinatairesFromCourrier(CInt(idDoc))
        For Each rep As CDAReader.annuaireSante In destinatairesCourrier
            Dim destMssante = ""
            ' The first search result supplies the address. It is also stored on the entry only
            ' when that result has a name.
            If rep.mailMsSante.Length = 0 And rep.IdentificationNationalePP.Length > 0 Then
                Dim ListeRepMssante As List(Of CDAReader.annuaireSante) = accesMSSante.rechercherMailsMedecinParId(rep.IdentificationNationalePP)
                If ListeRepMssante.Count > 0 Then
                    destMssante = ListeRepMssante(0).mailMsSante
                    If ListeRepMssante(0).nom.Length > 0 Then
                        rep.mailMsSante = ListeRepMssante(0).mailMsSante
                    End If
                End If
            Else
                destMssante = rep.mailMsSante
            End If
            ' The new address is compared with each address in the list built so far, and is
            ' skipped when it is already there.
            If destMssante.Length > 0 And Array.IndexOf(destinataire.Split(","c), destMssante) < 0 Then
                If destinataire.Length > 0 Then destinataire = destinataire & ","
                destinataire = destinataire & destMssante
            End If
        Next
        Dim dlgDoc As New destinataireMsSante()
        dlgDoc.destinataire = destinataire
        dlgDoc.forcerTypeDocument(typeDoc, False)
        dlgDoc.ShowDialog()
        ' An empty list after the dialog means cancellation, and nothing is sent.
        If dlgDoc.destinataire = "" Then
            MsgBox("envoi annulé")
            Exit Sub
        End If

        destinataire = dlgDoc.destinataire
        typeDocImpression = dlgDoc.typeDocRole.code
        Dim nomDoc As String = dlgDoc.typeDocRole.displayName

        ' Accuse reception
        Dim accuseReception As Boolean = dlgDoc.accuseReception

        ' The UTC time stamps the document, while the attachment name uses its local date.
        Dim dateDoc As DateTime = DateTime.UtcNow
        Dim alim As Alimentation = mCommunication.creerAlim(dateDoc, typeDocImpression)
        If alim Is Nothing Then
            Exit Sub
        End If
        Dim infosDocDmp As DMP.infosDocumentMssante = DMP.dmpInterface.getInfosDocumentMssante("10", idDoc)
        ' A document already sent with version v goes out as version v+1, and the previous
        ' instance id comes from the earlier document date formatted as ddMMyyHHmmss. A version of
        ' 0 or less starts at 1 with no previous instance.
        Dim numVersion As Integer = infosDocDmp.version
        alim.numeroVersion = 1
        If numVersion > 0 Then
            alim.numeroVersion = numVersion + 1
            DMP.dmp.ancienneInstanceDocument = infosDocDmp.dateDocument.ToString("ddMMyyHHmmss")
            ' A leading "0" is stripped from that formatted instance id.
            If Strings.Left(DMP.dmp.ancienneInstanceDocument, 1) = "0" Then
                DMP.dmp.ancienneInstanceDocument = DMP.dmp.ancienneInstanceDocument.Substring(1)
            End If
            alim.ancienneInstanceDocumentId = DMP.dmp.ancienneInstanceDocument
        Else
            DMP.dmp.ancienneInstanceDocument = ""
            alim.ancienneInstanceDocumentId = ""
        End If
        '** impression courrier dans un fichier pdf
        texteLoc_imprimante = New RichTextBox()
        EDITRTF.lec_texteRTF(BasChaine.DeCompresseChaine(docu.Fields.Item("texte").Value), texteLoc_imprimante)

        ' The name is made of the local date, the first 40 characters of the type name and the
        ' patient's upper-cased surname and first name.
        Dim nomFichierPJ As String = dateDoc.ToLocalTime().ToString("yyyyMMdd") & "_" & Strings.Left(nomDoc, 40) & "_" & DMP.structures_publiques_dmp.nom.ToUpper() & "_" & DMP.structures_publiques_dmp.prenom & ".pdf"
        Dim nomfic = RepertoireLoocal & nomFichierPJ

        imprCourrier_Pdf(nomfic, numVersion > 0, imprimante)
        ' The CDA document is built around the PDF and the recipients found above, and a second
        ' attachment is made from it. A failed build stops the send.
        Dim cda As XmlDocument = alim.loadCDADocument(nomfic, dateDoc, destinatairesCourrier, True)
        alim.xdsTypeDocumentForce = alim.getXDSTypeFromExtension(".pdf")
        Dim pjCda As accesMSSante.pieceJointe = accesMSSante.creerPjDeCDA(cda, alim, dateDoc)
        If pjCda Is Nothing Then Exit Sub
        Dim dateNaissance As String = ""
        If IsDate(DMP.structures_publiques_dmp.date_naissance) Then
            dateNaissance = CDate(DMP.structures_publiques_dmp.date_naissance).ToString("yyyyMMdd")
        End If
        ' Subject parameter for the send: fixed prefix, type name, patient name and birth date as
        ' yyyyMMdd when one is known.
        Dim prm As String = "XDM/1.0/DDM+" & Strings.Left(nomDoc, 40) & " " & DMP.structures_publiques_dmp.nom.ToUpper() & " " & DMP.structures_publiques_dmp.prenom & " " & dateNaissance
        ' The PDF is read back as bytes to become the first attachment, ahead of the CDA one.
        Dim fst As FileStream = File.Open(nomfic, FileMode.Open)
        Dim pj As New accesMSSante.pieceJointe()
        pj.nomPiece = nomFichierPJ
        pj.type = "application/pdf"
        pj.contenu = StreamUtil.getBytesFromStream(fst)
        fst.Close()
        Dim listePJ As New List(Of accesMSSante.pieceJointe)()
        listePJ.Add(pj)
        listePJ.Add(pjCda)
        Structures_publiques_services.destinataireDocument = destinataire
        Structures_publiques_services.typeDocument = typeDocImpression
        ' The document is recorded as sent only when envoyerPJVersMsSante reports success.
        If accesMSSante.envoyerPJVersMsSante(NumMedecinSaisie, typeDocImpression, destinataire, prm, listePJ, accuseReception, "", "", False) Then
            Structures_publiques_services.teleservices_lib_dmp.ajouterDocumentMsSante(dateDoc, "10", idDoc, destinataire, prm)
            MsgBox("Message Envoyé")
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Positions docu on the selected letter, as envoyerCourrierVersMssante requires. When a
    ''' destinataire is selected, it looks up that destinataire's MSSanté address from its national
    ''' identifier and passes it as the starting recipient, together with the letter's ePrescription
    ''' value as document type.
    ''' </summary>
    Private Sub btMssante_Click(sender As Object, e As EventArgs) Handles btMssante.Click
        If lcourrier.SelectedIndex < 0 Then Exit Sub

        Dim itx As String = CStr(VB6.GetItemData(lcourrier, lcourrier.SelectedIndex))
        Dim n As Integer = CInt(itx)
        SelEnrTb(n, docu)
        Dim MsSanteDestinataire As String = ""
        If n_dest > 0 Then
            BaseUtil.IndexEnr(destinataire, "num")
            SelEnrTb(n_dest, destinataire)
            If Not destinataire.EOF Then
                Dim idActeurMssante As String = fonctionsCommunes.videsinull(destinataire.Fields("identifiant"))
                Dim destMssante = accesMSSante.rechercherMailsMedecinParId(idActeurMssante)
                If destMssante.Count > 0 Then
                    MsSanteDestinataire = destMssante(0).mailMsSante
                End If
            End If


        End If
        If lcourrier.SelectedIndex < 0 Then Exit Sub
        envoyerCourrierVersMssante(itx, fonctionsCommunes.videsinull(docu.Fields("ePrescription")), MsSanteDestinataire, Imprimante)
    End Sub

    Private Sub Tdestinataire_TextChanged(sender As Object, e As EventArgs) Handles Tdestinataire.TextChanged

    End Sub
End Class
#End Region
