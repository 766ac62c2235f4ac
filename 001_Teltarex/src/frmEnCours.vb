' Shows a patient's treatment text in a fixed-pitch box, prints it, and lets the user change the
' start and end dates of dosing lines for medications that are neither current nor chronic.
' Modifier fills CNom with those lines, tagging each item with a numeric code that
' CalculIndexTraitement turns back into prescription, medication and dosing indexes. NumNom holds
' the code of the line open for editing. Each selection change, Save, Cancel and Terminer first
' passes NumNom to enregistre, which writes the dates into a copy of the prescription read from
' the base and rewrites its text in docu_data; only then is the next line's data loaded. The date
' boxes are checked together as they change, and the edit panel can be dragged within the form.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility
Imports DAO
Imports Teleservices
Imports Teleservices.BaseUtil
Imports Teleservices.ImprimanteUtil
Imports Teleservices.fonctionsCommunes
Imports Teleservices.StringUtil
Imports Teleservices.FolderUtil
Imports Teleservices.FileUtil
Imports Teleservices.DateTimeUtil
Imports Teleservices.VariablesGlb

Partial Friend Class frmEnCours
    Inherits System.Windows.Forms.Form
	''' <summary>
	''' Code of the dosing line open in the edit panel, built as 100 × prescription number + 10 ×
	''' medication number + dosing index; 0 means none, so enregistre saves nothing.
	''' </summary>
	Dim NumNom As Integer
	''' <summary>
	''' Printer description filled by InitImprimante at load and by InitPrinter_new before printing;
	''' ImprimBasic takes its font name from it.
	''' </summary>
	Dim Imprimante As ImprimanteUtil.TypeImprimante
	''' <summary>
	''' Pointer position inside SModifTraitement recorded at mouse-down and used as the grab offset
	''' while dragging.
	''' </summary>
	Dim MemX, MemY As Single
	Dim FlgMem As Boolean

	Public KEcran, KEcranHorizontal As Double

	''' <summary>
	''' Text handed from BImprime_Click to the PrintPage handler, which has no other way to receive
	''' it.
	''' </summary>
	Dim printerTmpText As String
	
    ''' <summary>
    ''' Returns True when a medication in OrdonnanceTraitement has the decoded prescription and
    ''' medication numbers, with iMed set to the first such position; NumOrdo and iPrise are
    ''' returned through their ByRef parameters.
    ''' </summary>
    Function CalculIndexTraitement(ByRef num As Integer, ByRef NumOrdo As Integer, ByRef iMed As Short, ByRef iPrise As Short) As Boolean
		
		Const NomProc As String = "frmTraitement_Formulaire/CalculIndexTraitement"
		
		CalculIndexTraitement = False
		
		' Example: code 1232 gives NumOrdo 12, medication number 3 and iPrise 2. The split holds
		' only while the medication number and dosing index are each below 10.
		NumOrdo = num \ 100
		
		Dim NumMed As Short = (num Mod 100) \ 10
		iPrise = num Mod 10
		
		With OrdonnanceTraitement
			For iMed = 0 To .NbMedicament - 1
				If .Medicament(iMed).NumOrdoTraitement = NumOrdo And .Medicament(iMed).NumMedicamentTraitement = NumMed Then
					Exit For
				End If
			Next iMed
		End With
		
		
		' When the loop finds no match it ends with iMed equal to NbMedicament, so this catches
		' the not-found case, calls StopDev and leaves the result False.
		If iMed >= OrdonnanceTraitement.NbMedicament Then
			StopDev("")
		Else
			CalculIndexTraitement = True
		End If
		
	End Function
	
    ''' <summary>
    ''' Cancels by clearing NumNom before the reload, so the selection handler saves nothing and
    ''' refills the date boxes from the in-memory line of the current selection, dropping the typed
    ''' dates.
    ''' </summary>
    Private Sub Bannuler_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAnnuler.Click
        Const NomProc As String = "frmTraitement_Formulaire/BAnnuler_Click"

        NumNom = 0

        CNom_SelectedIndexChanged(CNom, New System.EventArgs)

	End Sub
	
    ''' <summary>
    ''' Saves by reusing the selection handler: it writes the dates for NumNom, then reloads the
    ''' selected line's dates into the boxes.
    ''' </summary>
    Private Sub BEnregistrer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BEnregistrer.Click
        Const NomProc As String = "frmTraitement_Formulaire/BEnregistrer_Click"

        CNom_SelectedIndexChanged(CNom, New System.EventArgs)

    End Sub

    ''' <summary>
    ''' Writes the date boxes into dosing line NumNom of a fresh copy of its prescription read from
    ''' the base, recomposes the prescription text, stores it in docu_data under the prescription
    ''' number, then passes the copy to CompacteAvecOrdonnanceTraitement. Does nothing when NumNom
    ''' is 0 or below. The parameter shadows the field of the same name.
    ''' </summary>
    Sub enregistre(ByRef NumNom As Integer)

        Const NomProc As String = "frmTraitement_Formulaire/enregistre"

        ' enregistre les modifications effectuées

        Dim NumOrdo As Integer
        Dim iPrise, iMed As Short
        Dim CopieOrdonnance As TypeOrdonnance
        Dim rs As Recordset = Nothing
        Dim LngTexte As String

        ' pour l'instant seules les dates de debut et de fin de traitement
        ' sont envisageables de modifier

        If NumNom > 0 Then

            ' on se positionne sur le médicament

            Call CalculIndexTraitement(NumNom, NumOrdo, iMed, iPrise)

            ' on fait une copie de l'ordonnance
            CopieOrdonnance = TransfertOrdonnanceBaseMemoire(NumOrdo, patient)

            ' The copy is indexed directly by the medication number and dosing index taken from
            ' the code, not by the iMed position found in OrdonnanceTraitement.
            With CopieOrdonnance.Medicament((NumNom Mod 100) \ 10).Posologie.poso(NumNom Mod 10)

                ' mise à jour des dates de début et de fin
                On Error Resume Next
                ' Empty boxes store the bounds 01/01/2000 and 31/12/2099. Under Resume Next, text
                ' that CDate rejects skips its assignment and leaves the copy's existing value in
                ' place.
                If TDateDebut.Text = "" Then
                    .DateDebutModifie = "01/01/2000"
                Else
                    .DateDebutModifie = CDate(TDateDebut.Text)
                End If
                If TDateFin.Text = "" Then
                    .DateFinModifie = "31/12/2099"
                Else
                    .DateFinModifie = CDate(TDateFin.Text)
                End If
                On Error GoTo 0

            End With

            ' mise à jour du texte de l'ordonnance
            LngTexte = CompOrdo(CopieOrdonnance, sep0)
            ' Texts over 60000 characters are written through a seek on the docu_data table
            ' instead of an UPDATE statement built with the text; both paths store the same
            ' compressed string.
            If Len(LngTexte) > 60000 Then

                OuvertureTable(db_docu, rs, "docu_data", 0, False, "")
                ' Positions on the record whose key equals the prescription number; the edit and
                ' update that follow rewrite only its texte field.
                rs.Seek("=", NumOrdo)

                EditEnr(rs, Nothing)
                rs.Fields("texte").Value = CompresseChaine(LngTexte, BasCommun.FlgCompresseTexteDeDocuData)
                UpdateEnr(rs, False)

                rs.Close()

            Else

                ' ajoute le texte de l'ordonnance
                SqlInit()
                SqlAjout("texte", CompresseChaine(LngTexte, BasCommun.FlgCompresseTexteDeDocuData), False)
                SqlUpdate(db_docu, "docu_data", "where num = " & CStr(NumOrdo), 0, False)

            End If

            ' Called only after the text has been stored, with the modified copy.
            CompacteAvecOrdonnanceTraitement(CopieOrdonnance)

        End If

    End Sub

    ''' <summary>
    ''' PrintPage handler that draws the whole saved text from the page's top-left corner in the
    ''' printer's font at 10 points. HasMorePages is never set, so the job has a single page.
    ''' </summary>
    Sub ImprimBasic(ByVal pd As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim textToPrint As String
        Dim printFont = New Font(Imprimante.FontName, 10, FontStyle.Regular)
        textToPrint = printerTmpText
        ' The page at the scale Mono's printer needs, as clImpressionStandard sets it for the other prints.
        Dim echelle As New clImpressionStandard With {.ev = ev}
        ev.Graphics.DrawString(textToPrint, printFont, printerPen.Brush, 0, 0)
        printFont.Dispose()
    End Sub
	
    ''' <summary>
    ''' Prints only when InitPrinter_new returns True. A new PrintDocument is created for each
    ''' click, and the text is copied into printerTmpText first because ImprimBasic reads it from
    ''' there during Print.
    ''' </summary>
    Private Sub BImprime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BImprime.Click
        Const NomProc As String = "frmTraitement_Formulaire/BImprime_Click"

        Dim printerSettings = New System.Drawing.Printing.PrinterSettings

        If InitPrinter_new(printerSettings, Imprimante) Then

            printerTmpText = Texte.Text

            Dim lprint = New System.Drawing.Printing.PrintDocument
            lprint.PrinterSettings = printerSettings
            AddHandler lprint.PrintPage, AddressOf Me.ImprimBasic
            lprint.Print()

        End If
    End Sub
	
    ''' <summary>
    ''' Lists the dosing lines of medications that are neither current nor chronic and opens the
    ''' edit panel, disabling Modifier and OK until Terminer runs. Each item carries NumMed + iPoso
    ''' as its code.
    ''' </summary>
    Private Sub BModifier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BModifier.Click
        Const NomProc As String = "frmTraitement_Formulaire/BModifier_Click"

        Dim iMed As Short
        Dim iPoso As Short
        Dim iPosPosoValides As Short
        Dim NomPrise As String
        Dim NumMed As Integer

        ' NumNom is reset before the list is cleared, so a selection-change event raised while
        ' clearing saves nothing.
        NumNom = 0
        TDateDebut.Text = ""
        TDateFin.Text = ""
        CNom.Items.Clear()
        iPosPosoValides = 0
        With OrdonnanceTraitement

            For iMed = 0 To .NbMedicament - 1

                With .Medicament(iMed)

                    ' Example: prescription 12 and medication 3 give 1230, and dosing index 2 then
                    ' makes item code 1232.
                    NumMed = 100 * .NumOrdoTraitement + 10 * .NumMedicamentTraitement

                    If Not .FlgordoEnCours And Not .FlgOrdoChronique Then

                        For iPoso = 0 To .Posologie.NbPoso - 1

                            NomPrise = .LibelleTraitement & " - " & .Posologie.poso(iPoso).LibellePoso & "( Fin: " & .Posologie.poso(iPoso).DateFin & " )"

                            ' Valid lines are inserted at iPosPosoValides, so they keep their
                            ' original order above the inactive ones appended after them. Example:
                            ' valid A, inactive B, valid C gives A, C, then B indented by six
                            ' spaces.
                            If Not .Posologie.poso(iPoso).FlgValide Then
                                ' on ajoute des espaces pour designer les posos inactives
                                CNom.Items.Add(New Compatibility.VB6.ListBoxItem(New String(" "c, 6) & NomPrise, NumMed + iPoso))
                            Else
                                CNom.Items.Insert(iPosPosoValides, New Compatibility.VB6.ListBoxItem(NomPrise, NumMed + iPoso))
                                iPosPosoValides = iPosPosoValides + 1
                            End If

                        Next iPoso

                    End If

                End With

            Next iMed

        End With

        SModifTraitement.Visible = True

        BModifier.Enabled = False
        ok.Enabled = False

    End Sub

    ''' <summary>
    ''' Saves the line being edited, rebuilds the displayed text from the in-memory prescription,
    ''' hides the panel and re-enables Modifier and OK.
    ''' </summary>
    Private Sub BTerminer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTerminer.Click
        Const NomProc As String = "frmTraitement_Formulaire/BTerminer_Click"

        Call enregistre(NumNom)

        Texte.Text = LibelleTraitement(OrdonnanceTraitement, OrdonnanceEnCours, MedicamentEnCours)

        SModifTraitement.Visible = False
        BModifier.Enabled = True
        ok.Enabled = True

    End Sub
	
    ''' <summary>
    ''' Runs on each selection change and is also called by Save and Cancel. It first saves the line
    ''' held in NumNom, then stores the new item's code in NumNom and loads that line's dates and
    ''' base. With no selection only the save runs, and NumNom keeps its old value.
    ''' </summary>
    Private Sub CNom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CNom.SelectedIndexChanged
        Const NomProc As String = "frmTraitement_Formulaire/CNom_SelectedIndexChanged"

        Dim iPos As Short
        Dim iPoso As Short

        ' copie locale pour accélérer

        With OrdonnanceTraitement

            ' sauvegarde de ce qui a été fait sur l'ordonnance en cours
            ' et le nom qu'on désélectionne

            enregistre(NumNom)

            If CNom.SelectedIndex > -1 Then

                ' seules les dates peuvent être changés à part si changement
                ' de médicament qui entraine un nouveau calcul par le moteur

                NumNom = VB6.GetItemData(CNom, CNom.SelectedIndex)

                Dim NumOrdo As Integer
                CalculIndexTraitement(NumNom, NumOrdo, iPos, iPoso)

                With .Medicament(iPos).Posologie.poso(iPoso)

                    TDateDebut.Text = CStr(.DateDebut)
                    ' The 31/12/2099 value that enregistre writes for an empty end date is shown
                    ' back as an empty box; the start bound is shown as a date.
                    If .DateFin = CDate("31/12/2099") Then
                        TDateFin.Text = ""
                    Else
                        TDateFin.Text = CStr(.DateFin)
                    End If

                End With
                TBaseMed.Text = .Medicament(iPos).BaseMed

            End If

        End With

    End Sub
	
    Sub frmEnCours_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        Const NomProc As String = "frmTraitement_Formulaire/frmTraitement_Activated"

        Dim texteEcran As String

        bascommun_frm.DebutFormActivate(Me)

        texteEcran = ""

        ' Runs on every activation, so the text is rebuilt each time the form regains focus. The
        ' edit panel is hidden unless editing is in progress.
        texteEcran = texteEcran & LibelleTraitement(OrdonnanceTraitement, OrdonnanceEnCours, MedicamentEnCours)

        Texte.Font = VB6.FontChangeName(Texte.Font, Parametres.Ecran.NamePoliceChasseFixe)
        ' Size 10 is applied on every activation and replaces the size 8 set at load.
        Texte.Font = VB6.FontChangeSize(Texte.Font, 10)
        Texte.Font = VB6.FontChangeBold(Texte.Font, False)
        ' Ecris le texte de traitement à l'ecran
        Texte.Text = texteEcran
        ' On rend le cadre du nouveau Nom invisible
        If BModifier.Enabled Then SModifTraitement.Visible = False

        bascommun_frm.FinFormActivate(Me, False)


    End Sub
	
    Private Sub frmEnCours_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Const NomProc As String = "frmTraitement_Formulaire/frmTraitement_KeyDown"
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 turns its Shift, Control and Alt flags into 1, 2 and 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        gestion_clavier(KeyCode, Me)
    End Sub
	
    ''' <summary>
    ''' Sets up the form through the shared helper and fills Imprimante, passing the form's name,
    ''' before any print can run.
    ''' </summary>
    Sub frmEnCours_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Const NomProc As String = "frmTraitement_Formulaire/frmTraitement_Load"

        bascommun_frm.DebutFormLoad(Me, False)

        Texte.Font = VB6.FontChangeName(Texte.Font, Parametres.Ecran.NamePoliceChasseFixe)
        Texte.Font = VB6.FontChangeSize(Texte.Font, 8)
        Texte.Font = VB6.FontChangeBold(Texte.Font, False)

        Call InitImprimante(Imprimante, Me.Name)

    End Sub
	
    Sub frmEnCours_FormClosed(ByVal eventSender As Object, ByVal eventArgs As FormClosedEventArgs) Handles Me.FormClosed
        Const NomProc As String = "frmTraitement_Formulaire/frmTraitement_FormClosed"

        bascommun_frm.FinFormUnload(Me)

    End Sub
	
    Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
        ' Hides rather than closes, so the form instance and its state stay available and
        ' FormClosed is not raised.
        Me.Hide()
    End Sub
	
    Private Sub SModifTraitement_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SModifTraitement.MouseDown
        MemX = e.X
        MemY = e.Y
    End Sub
	
    ''' <summary>
    ''' Left-button drag moves the panel by the pointer's distance from its grab point. Example:
    ''' Left 50, grabbed at X 10, pointer now at X 25 gives Left 65. Each axis is clamped between 0
    ''' and the parent size minus the panel size, in twips. When the panel is larger than its parent
    ''' the upper bound is negative and wins.
    ''' </summary>
    Private Sub SModifTraitement_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles SModifTraitement.MouseMove
        Const NomProc As String = "frmTraitement_Formulaire/SModifTraitement_MouseMove"

        Dim MinParent, MaxParent As Double
        Dim x As Double
        Dim ctl As Control

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then

            ctl = SModifTraitement
            x = _PixelsToTwipsX(ctl.Left - CInt(MemX) + eventArgs.X)
            MinParent = 0
            MaxParent = _PixelsToTwipsX(SModifTraitement.Parent.Width) - _PixelsToTwipsX(SModifTraitement.Width)
            If x < MinParent Then x = MinParent
            If x > MaxParent Then x = MaxParent
            ctl.Left = _TwipsToPixelsX(x)

            x = _PixelsToTwipsY(ctl.Top - CInt(MemY) + eventArgs.Y)
            MinParent = 0
            MaxParent = _PixelsToTwipsY(SModifTraitement.Parent.Height) - _PixelsToTwipsY(SModifTraitement.Height)
            If x < MinParent Then x = MinParent
            If x > MaxParent Then x = MaxParent
            ctl.Top = _TwipsToPixelsY(x)

            ctl = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Checks both boxes together. A box turns red when its text is not a date or lies outside
    ''' 01/01/1900 to 01/01/2999. When both are in range, a start after the end turns both red and
    ''' shows LerrDate, except a start exactly one day after the end: start 11/03 with end 10/03
    ''' passes, start 12/03 fails. Black returns only in that last branch, so a red box stays red
    ''' until both dates are valid.
    ''' </summary>
    Private Sub TDateDebut_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TDateDebut.TextChanged
        Const NomProc As String = "frmdoccompose_Formulaire/TDateDebut_TextChanged"

        ' typage de la date
        On Error Resume Next
        If Not IsDate(TDateDebut.Text) Then
            ' si date saisie invalide : couleur = rouge
            TDateDebut.ForeColor = VB6.TranslateColor(&HFF)
        Else
            If CDate(TDateDebut.Text) < CDate("01/01/1900") Or CDate(TDateDebut.Text) > CDate("01/01/2999") Then
                TDateDebut.ForeColor = VB6.TranslateColor(&HFF)
            End If
        End If

        If Not IsDate(TDateFin.Text) Then
            ' si date saisie invalide : couleur = rouge
            TDateFin.ForeColor = VB6.TranslateColor(&HFF)
        Else
            If CDate(TDateFin.Text) < CDate("01/01/1900") Or CDate(TDateFin.Text) > CDate("01/01/2999") Then
                TDateFin.ForeColor = VB6.TranslateColor(&HFF)
            End If
        End If

        If (IsDate(TDateDebut.Text) And IsDate(TDateFin.Text)) Then
            If (CDate(TDateDebut.Text) >= CDate("01/01/1900")) And (CDate(TDateDebut.Text) <= CDate("01/01/2999")) And (CDate(TDateFin.Text) >= CDate("01/01/1900")) And (CDate(TDateFin.Text) <= CDate("01/01/2999")) Then
                If CDate(TDateDebut.Text) > CDate(TDateFin.Text) And CDate(TDateDebut.Text) <> CDate(TDateFin.Text).AddDays(1) Then
                    TDateDebut.ForeColor = VB6.TranslateColor(&HFF)
                    TDateFin.ForeColor = VB6.TranslateColor(&HFF)
                    LerrDate.Visible = True
                Else
                    TDateDebut.ForeColor = VB6.TranslateColor(&H0)
                    TDateFin.ForeColor = VB6.TranslateColor(&H0)
                    LerrDate.Visible = False
                End If
            End If
            On Error GoTo 0
        End If
        ' Fin saisie evenement

    End Sub

    ''' <summary>
    ''' Delegates so that editing either box re-runs the combined check.
    ''' </summary>
    Private Sub TDateFin_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TDateFin.TextChanged
        Const NomProc As String = "frmdoccompose_Formulaire/TDateFin_TextChanged"

        Call TDateDebut_TextChanged(TDateDebut, New System.EventArgs)

    End Sub

    Private Sub Texte_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Texte.KeyDown
        ' ------------------------------------------------------------------------------------
        ' Nom      : Texte_KeyDown
        ' Fonction : Dialogue entre une Texte et le module glossaire
        ' ------------------------------------------------------------------------------------

        Dim gTouche As Short
        gTouche = eventArgs.KeyCode
        Dim gShift As Short
        ' Same modifier encoding as in frmEnCours_KeyDown, passed on to the glossary.
        gShift = eventArgs.KeyData \ &H10000

        ' Transfére la touche vers le module glossaire
        frmglossaire.GestionGlossaire(Texte, gTouche, gShift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User)

        ' Verification si la touche n'a pas deja été traitée
        If gTouche = 0 Then
            ' A key code left at zero after the glossary call marks the key as handled, so the
            ' text box does not process it as well.
            eventArgs.Handled = True
        End If

    End Sub

    Sub frmEnCours_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        Const NomProc As String = "frmTraitement_Formulaire/frmTraitement_Deactivate"

        bascommun_frm.FinFormDeactivate(Me, "")
    End Sub

    Private Sub TNomBase_Change()
        Const NomProc As String = "frmdoccompose_Formulaire/TNomBase_Change"

    End Sub

End Class
