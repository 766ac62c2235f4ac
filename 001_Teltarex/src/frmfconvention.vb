Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmfconvention
    Inherits System.Windows.Forms.Form

    '--- Fenetre de gestion des accords ---

    ' --- Variables Ecran ---
    Public KEcran As Double
    Public KEcranHorizontal As Double
    Private bEcranInitialise As Boolean

    Private Sub cSTS_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cSTS.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        '--- Annulation de la liste déroulante avec backspace ---
        If KeyCode = System.Windows.Forms.Keys.Back Then 'Touche backspace
            ' A DropDownList cannot be emptied by typing, so backspace clears the selection
            ' instead.
            cSTS.SelectedIndex = -1
        End If

    End Sub
    ' --- Evenements ---
    Public Sub frmfconvention_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        ' maj_ecran runs on the first activation of each opening only, so fields entered in
        ' creation mode are kept when the form regains focus.
        DebutFormActivate(Me)

        '--- Traitement de l'activation de fenetre ---
        If Not bEcranInitialise Then
            bEcranInitialise = True
            maj_ecran((Me.Tag))
        End If

        FinFormActivate(Me, False)

    End Sub
    Public Sub frmfconvention_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim CreationVersion62 As Boolean

        DebutFormLoad(Me, False)

        ' Non-empty Tag-independent switch: "regroupe" in tampon(0) marks a tree-based agreement.
        ' Option Compare Text makes this test case-insensitive.
        CreationVersion62 = (tampon(0) <> "regroupe") 'Non formulaire arbre

        '--- Champs inutiles en accord formulaire arbre ---
        FrLibConv.Visible = CreationVersion62
        LabTypeA.Visible = CreationVersion62
        TTypeAccord.Visible = CreationVersion62
        LabIndicP.Visible = CreationVersion62
        TIndicpapier.Visible = CreationVersion62
        TOpeReglement.Visible = CreationVersion62
        LabOp.Visible = CreationVersion62
        Troutage.Visible = CreationVersion62
        LabRoutage.Visible = CreationVersion62
        TIdHote.Visible = CreationVersion62
        LabIdhote.Visible = CreationVersion62
        TDomaine.Visible = CreationVersion62
        LabDomaine.Visible = CreationVersion62
        cSTS.Visible = CreationVersion62
        LabCodeSTS.Visible = CreationVersion62
        TIndicNotSTS.Visible = CreationVersion62
        LabIndicSTS.Visible = CreationVersion62
        cDREAnnule.Visible = CreationVersion62
        LabDREA.Visible = CreationVersion62
        cDRERectifie.Visible = CreationVersion62
        LabDRER.Visible = CreationVersion62

        '--- Champs utiles en création formulaire arbre ---
        TLibTypeConv.Visible = Not (CreationVersion62)

    End Sub
    Private Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click

        '--- Annulation ---
        maj_ecran((Me.Tag)) ' Retour au mode Consultation

    End Sub
    Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click

        '--- Sortie ---
        If maj_enr() Then
            Me.Close()
        End If

    End Sub
    Private Sub maj_ecran(ByVal sNumConvReg As String)

        '--- Mise à jour de l'écran ---

        ' Alimentation des listes déroulantes (DRE)
        Call init_comboDRE()

        ' Affichage des valeurs
        If sNumConvReg <> "" Then
        End If

        '--- Affichage des informations ---
        If sNumConvReg = "" Then	'--- Création
            TNumAMC.Text = ""
            TLibAMC.Text = ""
            TTypeconv.Text = ""
            TTypeAccord.Text = ""
            TCritere_2.Text = ""
            TIndicpapier.Text = ""
            TIdSignataire.Text = ""
            TLibSignataire.Text = ""
            TOpeReglement.Text = ""
            Troutage.Text = ""
            TIdHote.Text = ""
            TDomaine.Text = ""
            cSTS.SelectedIndex = -1
            TIndicNotSTS.Text = ""
            ' The combos are sorted, so "N" lands at index 0 and "O" at index 1; index 0 therefore
            ' defaults new agreements to "N".
            cDREAnnule.SelectedIndex = 0
            cDRERectifie.SelectedIndex = 0
            TlibConv.Text = ""
        End If

        '--- Positionnement et focus ---
        If TlibConv.Visible = True Then 'Accord géré en v6.2
            ' A control inside a hidden group box reads as not visible, so this branch is taken
            ' only when FrLibConv is shown, i.e. for non-tree agreements.
            TlibConv.Focus()
        Else	'Forcément saisie manuelle de l'accord (pas version avec clef)
            ' TNumAMC is disabled for existing agreements (see maj_boutons), so no field gets
            ' focus then.
            If TNumAMC.Enabled = True Then TNumAMC.Focus()
        End If

        '--- Boutons de controle ---
        maj_boutons()

    End Sub
    Private Function maj_enr() As Boolean

        '--- Sauvegarde des modifications ---
        Dim bReussite As Boolean
        Dim i As Integer

        ' The result is set to True before any check, so each early Exit Function below returns
        ' True.
        bReussite = True
        maj_enr = bReussite
        i = 1

        Select Case Me.Tag

            Case ""
                '--- conditions de sauvegardes ---
                If TNumAMC.Text = "" And TIdSignataire.Text = "" Then ' -- Données saisies ?
                    MsgBox("Aucune saisie effectuée !", MsgBoxStyle.Exclamation)
                    Exit Function
                End If

            Case Is <> ""
                i = Val(Me.Tag)

            Case Else
                MsgBox("Modification impossible !", MsgBoxStyle.Critical)
                Exit Function

        End Select

        ' After saving, the Tag holds the record number (1 for a new agreement), which switches
        ' the form to read-only on the next maj_boutons.
        Me.Tag = i
        maj_enr = bReussite

    End Function
    Private Sub TIndicpapier_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TIndicpapier.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        '--- Recherche chiffre ---
        If KeyAscii <> 48 And KeyAscii <> 49 And KeyAscii <> 8 Then 'Si pas un chiffre 0 ou 1
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub
    Private Sub Troutage_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Troutage.TextChanged

        '--- formatage de la saisie du code routage ---
        Troutage.Text = UCase(Troutage.Text)
        ' Assigning Text moves the caret to the start; this puts it back at the end so typing
        ' continues normally. The assignment re-raises TextChanged once, which then finds the text
        ' already uppercase.
        Troutage.SelectionStart = Len(Troutage.Text)

    End Sub
    Private Sub TTypeAccord_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TTypeAccord.TextChanged

        '--- formatage de la saisie du type d'accord ---
        TTypeAccord.Text = UCase(TTypeAccord.Text)
        TTypeAccord.SelectionStart = Len(TTypeAccord.Text)

    End Sub
    Private Sub init_comboDRE()
        Dim i As Integer

        '--- Initialisation des combos DRE ---
        ' combo DRE d'annul
        cDREAnnule.Items.Clear()

        cDREAnnule.Items.Add(New Compatibility.VB6.ListBoxItem("O", 1))
        i = cDREAnnule.Items.Add(New Compatibility.VB6.ListBoxItem("N", 0))

        ' combo DRE de rectif
        cDRERectifie.Items.Clear()

        ' With Sorted set, Add returns the item's sorted position, so the ItemData must be
        ' attached through the returned index, not an insertion counter.
        i = cDRERectifie.Items.Add("O")
        Compatibility.VB6.SetItemData(cDRERectifie, i, 1)

        i = cDRERectifie.Items.Add("N")
        Compatibility.VB6.SetItemData(cDRERectifie, i, 0)

    End Sub
    Private Sub TTypeconv_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TTypeconv.TextChanged

        '--- formatage de la saisie du type de convention ---
        TTypeconv.Text = UCase(TTypeconv.Text)
        TTypeconv.SelectionStart = Len(TTypeconv.Text)

    End Sub
    Private Sub maj_boutons()
        Dim fEnabled As Boolean

        ' An empty Tag means a new agreement; any other Tag locks the identifying fields, while
        ' routing, host and DRE fields stay editable.
        fEnabled = (Me.Tag = "")

        '---  Champs de saisie ---
        TIdSignataire.Enabled = fEnabled	'Identifiant Signataire
        TLibSignataire.Enabled = fEnabled	'Libéllé Signataire
        TTypeconv.Enabled = fEnabled	'Type de convention
        TLibTypeConv.Enabled = fEnabled	'Libellé type de convention
        TCritere_2.Enabled = fEnabled	'Critére secondaire
        TNumAMC.Enabled = fEnabled	'Numéro AMC
        TLibAMC.Enabled = fEnabled	'Libellé AMC
        TTypeAccord.Enabled = fEnabled	'Type d'accord

    End Sub
    Public Sub frmfconvention_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        FinFormDeactivate(Me, "") 'Traitement de desactivation de fenetre
    End Sub
    Public Sub frmfconvention_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        bEcranInitialise = False
        FinFormUnload(Me) 'Traitement de déchargement de fenetre
    End Sub
End Class
