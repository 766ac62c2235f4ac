Option Compare Text

Imports Teleservices
Imports CTRLTeltarex
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmcompta
    Inherits System.Windows.Forms.Form

#Disable Warning BC40026 ' Le champ 'frmcompta.Imprimante' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
#Enable Warning BC40026 ' Le champ 'frmcompta.Imprimante' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
#Disable Warning BC40026 ' Le champ 'frmcompta.n_recette' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
#Enable Warning BC40026 ' Le champ 'frmcompta.n_recette' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule

    Public Sub fActivate()

        Dim i As Integer
        Dim stampon As String
        DebutFormActivate(Me)
        tdate(0).Text = sDateJour
        tdate(1).Text = sDateJour

        RTF.initrtfsansK(Me, TexteRTF, Imprimante.FontName, Imprimante.FontSize, False, 0, 0, 0, Imprimante.LargeurPapier, Nothing, Imprimante.HauteurPapier, False)
        ' Tiers payant pointage starts as not pending each time the form is activated.
        Flg_tiers = False

        BaseUtil.IndexEnr(consult, "num")

        'index tbpatient sur le num comme consult. sert pour récupérer l'adresse du patient
        BaseUtil.IndexEnr(tbPatient, "num")
        lmedecin.Items.Clear()
        ' The titulaire sees himself plus active records numbered up to 99 after his own; any
        ' other doctor sees only his own name.
        If Medecin.NumMedecinTitulaire = Medecin.NumMedecin Then
            'lecture de la table médecin, passage de NumMedecin+99
            For i = Medecin.NumMedecinTitulaire To Medecin.NumMedecinTitulaire + 99
                If SelEnrTb(i, tbMedecin, IdErreurSelEnrTbEnr0, "") Then  'toujours genre_medecin
                    ' la requete récupère la totalité des médecins  et on ne retient que celui qui sont actifs et qui sont de genre médecin
                    If tbMedecin.Fields("annule").Value = False Then

                        stampon = ""
                        ' Doctors after the titulaire are indented by three spaces under him.
                        If i > Medecin.NumMedecinTitulaire Then stampon = stampon & "   "

                        'Lecture du nom prénom
                        stampon = stampon + tbMedecin.Fields("nom").Value + " " + tbMedecin.Fields("prenom").Value

                        'ajout du nom dans la liste
                        lmedecin.Items.Add(New ListBoxItem(stampon, tbMedecin.Fields("num").Value))
                    End If
                End If
            Next i
        Else
            SelEnrTb(Medecin.NumMedecin, tbMedecin, IdErreurSelEnrTbMessageEtEnr0, "")
            lmedecin.Items.Add(New ListBoxItem(tbMedecin.Fields("nom").Value + " " + tbMedecin.Fields("prenom").Value, tbMedecin.Fields("num").Value))
        End If

        ' "modif" and "edit" take the receipt number from tampon(1), "init" starts at 1; "edit"
        ' alone sets ModeForm 2, and an empty mode leaves both values unchanged.
        Select Case tampon(0)
            Case ""
            Case "init"
                n_recette = 1
                ModeForm = 1
            Case "modif"
                n_recette = tampon(1)
                ModeForm = 1
            Case "edit"
                n_recette = tampon(1)
                ModeForm = 2
        End Select

        NumFrmRetour = FrmMdi.maj_frm(Me, -1, FrmMdi.menu_vide.Name, True)

        FrmMdi.menu_export.Visible = True
        FrmMdi.menu_fichier.Visible = True
        FrmMdi.menu_fichier.Enabled = True

        FinFormActivate(Me, False)

        ' With a single doctor he is selected at once; maj_boutons runs afterwards so the buttons
        ' match the selection.
        If lmedecin.Items.Count = 1 Then
            lmedecin.SetSelected(0, True)
        End If
        maj_boutons()
    End Sub

    Public Sub frmcompta_Deactivate(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Deactivate

        ' Losing activation closes the form, after its export menu is hidden and the tables and
        ' doctor are reset.
        FrmMdi.menu_export.Visible = False
        FinFormDeactivate(Me, FrmMdi.menu_vide.Name)
        InitTablesEtMedecin(False)
        ' The close is posted: Mono also raises Deactivate while this form is being closed (Retour à
        ' l'accueil closes it), and a second Close inside that one breaks its MDI window and the
        ' whole program.
        Try
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmcompta_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        gestion_clavier(KeyCode, Me)
    End Sub

    Public Sub config_impri()
        ImprimanteConfig = Imprimante
        AffichageFrm(frmconfig, Nothing, False)
        ' Imprimante is read back from ImprimanteConfig after frmconfig, so changes made there
        ' apply to this form.
        Imprimante = ImprimanteConfig

        Dim printerSettings = New System.Drawing.Printing.PrinterSettings()
        ' PrintDocument1 keeps its previous settings when InitPrinter_new fails.
        If InitPrinter_new(printerSettings, Imprimante) Then
            PrintDocument1.PrinterSettings = printerSettings
        End If
        With TexteRTF
            .SelectionStart = 0
            .SelectionLength = 30000
            .Font = Microsoft.VisualBasic.Compatibility.VB6.FontChangeName(.Font, Imprimante.FontName)
            ' A zero or negative size keeps the current font size.
            If Imprimante.FontSize > 0 Then
                .Font = Microsoft.VisualBasic.Compatibility.VB6.FontChangeSize(.Font, Imprimante.FontSize)

            End If
            ' Clearing the selection leaves no text highlighted after the font change.
            .SelectionLength = 0
        End With

    End Sub

    Public Sub frmcompta_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load

        ' The tables are opened here when no other form has done it yet.
        If tbMedecin Is Nothing Then InitTablesEtMedecin(False)
        DebutFormLoad(Me, False)
        InitImprimante(Imprimante, Me.Name)
        ' Set after InitImprimante so this font name replaces the one it loaded.
        Imprimante.FontName = Parametres.Imprimante.NamePoliceChasseFixe
    End Sub

    Public Sub imprime_Click(eventSender As Object, eventArgs As EventArgs) Handles imprime.Click
        ' Margins are kept in twips and converted to pixels; the right and bottom margins get 850
        ' and 930 twips added.
        PrintDocument1.DefaultPageSettings.Margins.Left = ImprimanteUtil._TwipsToPixelsX(CDbl(Imprimante.MargeGauche))
        PrintDocument1.DefaultPageSettings.Margins.Right = ImprimanteUtil._TwipsToPixelsX(CDbl(Imprimante.MargeDroite + 850))
        ' The top margin is reduced by 475 twips and held at 0 at least, so MargeHaut 300 gives 0
        ' and 1000 gives 525.
        Dim margeTopTemp As Integer = Imprimante.MargeHaut - 475
        If margeTopTemp < 0 Then margeTopTemp = 0
        PrintDocument1.DefaultPageSettings.Margins.Top = ImprimanteUtil._TwipsToPixelsY(margeTopTemp)
        PrintDocument1.DefaultPageSettings.Margins.Bottom = ImprimanteUtil._TwipsToPixelsY(CDbl(Imprimante.MargeBas + 930)) ' "remet " les marges du bas

        'exemple précis pour 'TEST 2' : IL FAUT DES MARGES ELEVEES DIFFERENTES EN HAUT POUR QU'ON COINCIDE , EN BAS, IL FAUT + 850   ???????????????????????????????????? attention pour autres formulaires

        ImprimanteUtil.printerFont = New Font(Imprimante.FontName, Imprimante.FontSize)
        ImprimanteUtil.printerBrush = printerPen.Brush
        ' Reset to 0 so each print job starts the text at its first character instead of where the
        ' last job stopped.
        checkPrint = 0

        PrintDocument1.Print()
    End Sub

#Disable Warning BC40026 ' Le champ 'frmcompta.Liste' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
#Enable Warning BC40026 ' Le champ 'frmcompta.Liste' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
#Disable Warning BC40026 ' Le champ 'frmcompta.lmedecin' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
#Enable Warning BC40026 ' Le champ 'frmcompta.lmedecin' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
    Private Sub lmedecin_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles lmedecin.SelectedIndexChanged
        maj_boutons()
    End Sub

#Disable Warning BC40026 ' Le champ 'frmcompta.pointage' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
#Enable Warning BC40026 ' Le champ 'frmcompta.pointage' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
#Disable Warning BC40026 ' Le champ 'frmcompta.t_aide' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
#Enable Warning BC40026 ' Le champ 'frmcompta.t_aide' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
    Private Sub t_aide_LostFocus()
        t_aide.Visible = False
    End Sub

#Disable Warning BC40026 ' Le champ 'frmcompta.TexteRTF' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
#Enable Warning BC40026 ' Le champ 'frmcompta.TexteRTF' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
#Disable Warning BC40026 ' Le champ 'frmcompta.tdate' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
#Enable Warning BC40026 ' Le champ 'frmcompta.tdate' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
    Private Sub tdate_Enter(eventSender As Object, eventArgs As EventArgs) Handles tdate.Enter
        Dim Index As Short = tdate.GetIndex(eventSender)
        ' The text on entry is kept in Tag so the previous date stays available while the field is
        ' edited.
        tdate(Index).Tag = tdate(Index).Text
    End Sub

    Private Sub tdate_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles tdate.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = tdate.GetIndex(eventSender)
        date_keypress(tdate(Index), KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        ' date_keypress sets KeyAscii to 0 for a rejected key, and Handled keeps that key out of
        ' the field.
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub tdate_KeyUp(eventSender As Object, eventArgs As KeyEventArgs) Handles tdate.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = tdate.GetIndex(eventSender)
        date_keyup(tdate(Index))
    End Sub

    Private Sub tdate_Leave(eventSender As Object, eventArgs As EventArgs) Handles tdate.Leave
        Dim Index As Short = tdate.GetIndex(eventSender)
        bascontrole.date_lostfocus(tdate(Index), False, Nothing, Nothing)
        ' The range may not mix francs and euros: when the start falls in 2001 or earlier and the
        ' end after 2001, the end is forced to 31/12/2001 (start 15/06/2001, end 10/01/2002 gives
        ' end 31/12/2001).
        If Year(CDate(tdate(0).Text)) <= 2001 And Year(CDate(tdate(1).Text)) > 2001 Then
            MsgBox("Il n'est pas possible d'afficher des Francs et des Euros" & CrLf & "Teltarex va modifier automatiquement la date de fin de la requète ", MsgBoxStyle.Exclamation, "Dates ")
            tdate(1).Text = "31/12/2001"
        End If
    End Sub

    Public Sub retour_Click(eventSender As Object, eventArgs As EventArgs) Handles retour.Click
        ' When Flg_tiers is set, leaving needs an explicit Yes; the default button is No.
        If Flg_tiers = True Then
            If MsgBox("Vous n'avez pas validé le pointage des tiers payants" & CrLf & "Confirmez vous la sortie sans pointage ?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Pointage des tiers payants") <> MsgBoxResult.Yes Then Exit Sub
        End If
        If NumFrmRetour = 1003 Then NumFrmRetour = 299
        appel_frm_menu(NumFrmRetour, False)
    End Sub

    Public Sub frmcompta_FormClosed(eventSender As Object, eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FinFormUnload(Me)
    End Sub

#Disable Warning BC40026 ' Le champ 'frmcompta.PrintDocument1' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
#Enable Warning BC40026 ' Le champ 'frmcompta.PrintDocument1' étant marqué comme 'ReadOnly', il est recommandé de le convertir en propriété de Lecture seule
    Public Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' The page at the scale Mono's printer needs, as clImpressionStandard sets it for the other prints.
        Dim echelle As New clImpressionStandard With {.ev = e}
        ' The text list is drawn on one page only, each line moved down by its measured height
        ' from a start of 50,50.
        If Liste.Visible Then
            ImprimanteUtil.printerX = 50
            ImprimanteUtil.printerY = 50
            For i As Integer = 0 To Liste.Items.Count - 1

                e.Graphics.DrawString(GetItemString(Liste, i) + CrLf, ImprimanteUtil.printerFont, ImprimanteUtil.printerBrush, New System.Drawing.Point(ImprimanteUtil.printerX, ImprimanteUtil.printerY))
                ImprimanteUtil.printerY = ImprimanteUtil.printerY + e.Graphics.MeasureString(GetItemString(Liste, i) + CrLf, ImprimanteUtil.printerFont).Height
            Next i
            checkPrint = -1
            e.HasMorePages = False
        Else
            ' TexteRTF.Print returns the index of the next character to print, and each page
            ' resumes from it; pages continue while that index is below TextLength.
            checkPrint = TexteRTF.Print(checkPrint, TexteRTF.TextLength, e)
            If checkPrint < TexteRTF.TextLength Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If
        End If
    End Sub

End Class
