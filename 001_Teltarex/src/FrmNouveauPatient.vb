' Collects identity data for a new patient in a dialog that is hidden rather than closed, so the
' caller reads its public fields after it returns. Before showing it, the caller sets
' avecCarteVitale and ParentRect. Load then centres the form on ParentRect and, with a card, fills
' the insured number, key and birth date from the VITALE structures and disables GroupBox1.
' TextChanged handlers reformat the NIR and date fields and colour each field with &HFF when its
' content fails a check and &H80000008 otherwise. The buttons end the dialog by setting useAdr,
' and OK with a card also copies two checkbox states into communTeltarex.
Imports Teleservices


Imports ZenveLio.structures_publiques_librairie

Imports CTRLTeltarexDotnet

Imports Teleservices.Vitale_function
Imports Teleservices.declare32
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.Vitale_declaration
Imports Teleservices.interface_generale

Public Class FrmNouveauPatient

    ''' <summary>
    ''' Read in Load and in OK_bt_Click, so it must be set before the form is shown; True requires
    ''' VITALE.assure and VITALE.benef(benec) to already hold card data.
    ''' </summary>
    Public avecCarteVitale As Boolean = False
    ''' <summary>
    ''' Result of the dialog: True only after Adr_Button_Click, which OK without a card also goes
    ''' through.
    ''' </summary>
    Public useAdr As Boolean = False

    Private Sub Sans_Adr_Button_Click(sender As System.Object, e As System.EventArgs) Handles Sans_Adr_Button.Click
        useAdr = False
        Me.Hide()
    End Sub

    ' Branché par New (AddHandler) ; OK sans carte y passe aussi : l'appelant interroge l'ADR.
    Private Sub Adr_Button_Click(sender As System.Object, e As System.EventArgs)
        useAdr = True
        Me.Hide()
    End Sub

    Private Sub DateNaissanceTextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles DateNaissanceTextBox.TextChanged
        ' The text is normalised by trtdatechange first, so IsDate judges the reformatted value
        ' rather than the raw keystrokes.
        DateNaissanceTextBox.Text = trtdatechange(DateNaissanceTextBox)
        If (IsDate(DateNaissanceTextBox.Text) = False) Then
            DateNaissanceTextBox.ForeColor = ColorTranslator.FromOle(&HFF)
        Else
            DateNaissanceTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
        End If
    End Sub

    Private Sub rangGemTextBox_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles rangGemTextBox.KeyPress
        ' A digit key replaces the whole field with that digit; other keys are left to normal
        ' handling and show as invalid through rangGemTextBox_TextChanged.
        If IsNumeric(e.KeyChar) Then
            rangGemTextBox.Text = e.KeyChar
        End If
    End Sub

    Private Sub NumAssureTextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles NumAssureTextBox.TextChanged
        NumAssureTextBox.Text = trtNIRChange(NumAssureTextBox.Text)
        ' Setting Text puts the caret back at the start, so it is moved to the end to let typing
        ' continue after trtNIRChange reformats the number.
        NumAssureTextBox.SelectionStart = NumAssureTextBox.Text.Length

        ' The pair is checked only once a key exists, so typing the NIR alone leaves both fields
        ' in the normal colour; cleTextBox_TextChanged checks the pair without this guard.
        If cleTextBox.Text.Length > 0 Then
            If (accesAdr.isNirEtCleValide(NumAssureTextBox.Text, cleTextBox.Text)) Then
                NumAssureTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
                cleTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
            Else
                NumAssureTextBox.ForeColor = ColorTranslator.FromOle(&HFF)
                cleTextBox.ForeColor = ColorTranslator.FromOle(&HFF)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Screen bounds of the window to centre on; if left as the default empty rectangle, the centre
    ''' falls at 0,0 and the clamps in Load put the form in the top-left corner.
    ''' </summary>
    Public ParentRect As Rectangle

    Private Sub FrmNouveauPatientAdr_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim val As String = Space(255)
        Dim retval As Integer = GetPrivateProfileString("specia" + wspecia, "couleurpp", "", val, 250, fisisoinini)

        ' Cleared here so that a dialog ending without any button click reports no ADR request.
        useAdr = False

        NumAssureTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
        cleTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)

        DateNaissanceTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)


        Dim parent As Rectangle = ParentRect
        Dim child As Rectangle = Me.Bounds

        ' The "/" operator yields a Double, which is rounded when stored in Y: parent Top 100,
        ' Height 600 and child Height 301 give 100 + 300 - 150.5 = 249.5, stored as 250.
        child.Y = parent.Top + (parent.Height / 2) - (child.Height / 2)
        ' Only the top and left edges are clamped; a form larger than its parent is moved to 0
        ' instead of getting a negative coordinate.
        If (child.Y < 0) Then child.Y = 0

        child.X = parent.Left + (parent.Width / 2) - (child.Width / 2)
        If (child.X < 0) Then child.X = 0

        Me.SetBounds(child.X, child.Y, child.Width, child.Height)

        ' With card data the manual group is disabled, so its fields can't be edited.
        GroupBox1.Enabled = Not avecCarteVitale

        CodeCaisseTextBox.Text = "000"
        CodeCentreTextBox.Text = "0000"
        If avecCarteVitale Then
            ' The NIR is set before the key: while cleTextBox is empty,
            ' NumAssureTextBox_TextChanged only reformats it, and setting the key then validates
            ' the formatted pair.
            NumAssureTextBox.Text = VITALE.assure.Fields(VITALE_NUMERO_IMMAT)
            cleTextBox.Text = VITALE.assure.Fields(VITALE_CLE_MATRICULE)
            DateNaissanceTextBox.Text = cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE))
        End If

    End Sub

    Public Sub New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        ' Ajoutez votre code d'initialisation après l'appel à InitializeComponent().

        AddHandler Adr_Button.Click, AddressOf Adr_Button_Click
    End Sub

    Private Sub cleTextBox_Enter(sender As System.Object, e As System.EventArgs) Handles cleTextBox.Enter
        cleTextBox.SelectAll()
    End Sub

    Private Sub NumAssureTextBox_Enter(sender As System.Object, e As System.EventArgs) Handles NumAssureTextBox.Enter
        NumAssureTextBox.SelectAll()
    End Sub

    Private Sub DateNaissanceTextBox_Enter(sender As System.Object, e As System.EventArgs) Handles DateNaissanceTextBox.Enter
        DateNaissanceTextBox.SelectAll()
    End Sub

    Private Sub RegimeTextBox_Enter(sender As System.Object, e As System.EventArgs) Handles RegimeTextBox.Enter
        RegimeTextBox.SelectAll()
    End Sub

    Private Sub RegimeTextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles RegimeTextBox.TextChanged
        ' Flagged only when exactly 2 characters are present and they aren't numeric: "0A" turns
        ' red, while "A" or a third character keeps the normal colour.
        If (Not IsNumeric(RegimeTextBox.Text)) And (RegimeTextBox.Text.Length = 2) Then
            RegimeTextBox.ForeColor = ColorTranslator.FromOle(&HFF)
        Else
            RegimeTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
        End If

    End Sub

    Private Sub rangGemTextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles rangGemTextBox.TextChanged
        ' Unlike the code fields, an empty field is flagged here too, since IsNumeric("") is
        ' False.
        If (Not IsNumeric(rangGemTextBox.Text)) Then
            rangGemTextBox.ForeColor = ColorTranslator.FromOle(&HFF)
        Else
            rangGemTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
        End If
    End Sub


    Private Sub cleTextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles cleTextBox.TextChanged

        ' Checked on every change, even when the key is empty, and both fields are recoloured
        ' together because the key is validated against the NIR.
        If (accesAdr.isNirEtCleValide(NumAssureTextBox.Text, cleTextBox.Text)) Then
            cleTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
            NumAssureTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)

        Else
            cleTextBox.ForeColor = ColorTranslator.FromOle(&HFF)
            NumAssureTextBox.ForeColor = ColorTranslator.FromOle(&HFF)
        End If

    End Sub

    Private Sub FenetreEtendueBt_Click(sender As System.Object, e As System.EventArgs) Handles FenetreEtendueBt.Click

        ' Toggles between a narrow and a wide layout: width 300 becomes 480, and 480, being at
        ' least 350, goes back to 300. GroupBox1 grows and shrinks with the form.
        If Me.Width < 350 Then
            Me.Width = Me.Width + 180
            GroupBox1.Width += 180
        Else
            Me.Width = Me.Width - 180
            GroupBox1.Width -= 180
        End If
    End Sub

    Private Sub NirCertifieTextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles NirCertifieTextBox.TextChanged
        ' Same reformat, caret and deferred-check steps as NumAssureTextBox_TextChanged, applied
        ' to the certified NIR and its key.
        NirCertifieTextBox.Text = trtNIRChange(NirCertifieTextBox.Text)
        NirCertifieTextBox.SelectionStart = NirCertifieTextBox.Text.Length

        If CleNirCertifieTextBox.Text.Length > 0 Then
            If (accesAdr.isNirEtCleValide(NirCertifieTextBox.Text, CleNirCertifieTextBox.Text)) Then
                NirCertifieTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
                CleNirCertifieTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
            Else
                NirCertifieTextBox.ForeColor = ColorTranslator.FromOle(&HFF)
                CleNirCertifieTextBox.ForeColor = ColorTranslator.FromOle(&HFF)
            End If
        End If

    End Sub

    Private Sub CleNirCertifieTextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles CleNirCertifieTextBox.TextChanged
        If (accesAdr.isNirEtCleValide(NirCertifieTextBox.Text, CleNirCertifieTextBox.Text)) Then
            CleNirCertifieTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
            NirCertifieTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
        Else
            CleNirCertifieTextBox.ForeColor = ColorTranslator.FromOle(&HFF)
            NirCertifieTextBox.ForeColor = ColorTranslator.FromOle(&HFF)
        End If
    End Sub


    Private Sub CodeCaisseTextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles CodeCaisseTextBox.TextChanged
        ' Same rule as RegimeTextBox with 3 characters: "12A" is flagged, "12" is not.
        If (Not IsNumeric(CodeCaisseTextBox.Text)) And (CodeCaisseTextBox.Text.Length = 3) Then
            CodeCaisseTextBox.ForeColor = ColorTranslator.FromOle(&HFF)
        Else
            CodeCaisseTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
        End If
    End Sub

    Private Sub CodeCentreTextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles CodeCentreTextBox.TextChanged
        ' Same rule with 4 characters, matching the "0000" default set in Load.
        If (Not IsNumeric(CodeCentreTextBox.Text)) And (CodeCentreTextBox.Text.Length = 4) Then
            CodeCentreTextBox.ForeColor = ColorTranslator.FromOle(&HFF)
        Else
            CodeCentreTextBox.ForeColor = ColorTranslator.FromOle(&H80000008)
        End If
    End Sub

    Private Sub CleNirCertifieTextBox_Enter(sender As System.Object, e As System.EventArgs) Handles CleNirCertifieTextBox.Enter
        CleNirCertifieTextBox.SelectAll()
    End Sub

    Public nomFamille As String = ""
    Public prenom As String = ""
    Public intituleAdresse As String = ""
    Public rue As String = ""
    Public codePostal As String = ""
    Public qualite As String = ""
    Public ville As String = ""

    Public regime As String = ""
    Public caisse As String = ""
    Public centre As String = ""
    Public code_gestion As String = ""
    Public codeAld As String = ""
    Public codeSituation As String = ""

    Private Sub OK_bt_Click(sender As System.Object, e As System.EventArgs) Handles OK_bt.Click
        ' With a card, the choices from CheckBox1 and cbRecupererVSM go to the shared
        ' communTeltarex fields before hiding; without a card those fields are left untouched.
        If (avecCarteVitale) Then
            communTeltarex.nouveauPatientAppelerINS = Me.CheckBox1.Checked
            communTeltarex.nouveauPatientAppelerVSM = Me.cbRecupererVSM.Checked
            useAdr = False
            Me.Hide()
        Else
            Me.Adr_Button_Click(sender, e)
        End If

    End Sub


End Class
