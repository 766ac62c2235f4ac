' Form for entering a serial number and a five-segment key, checking the key and printing the list
' of active doctor records. maj_ecran loads the global serial and key into the boxes and stores
' the expected key. The keystroke and text-change handlers keep each segment uppercase and at most
' four characters, and call maj_bouton after each edit. maj_bouton enables the return button only
' when the entry matches or is entirely blank. brETOUR_Click saves through maj_enr, while the
' cancel handler hides the form without saving, and both set action and retour for the caller.
Option Compare Text

Imports Teleservices
Imports vb = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.PowerPacks

Friend Class frmkey

	''' <summary>
	''' Expected key, built by calcul_code_key. The return button is enabled when the five boxes,
	''' joined using this string's first character as separator, equal it. Because And binds tighter
	''' than Or, it is also enabled when the serial and all five boxes are empty, that is, six
	''' separators in a row.
	''' </summary>
	Dim num_code_key_calcule As String

	Private Imprimante As ImprimanteUtil.TypeImprimante

	Public KEcran As Double
	Public KEcranHorizontal As Double

	''' <summary>
	''' action and retour are set just before Hide, so the code that showed the form can read how it
	''' was closed.
	''' </summary>
	Public action As String
	Public retour As String

    ''' <summary>
    ''' True while maj_ecran fills the boxes, so Key_TextChanged skips its trimming and focus moves.
    ''' </summary>
    Public enChargement As Boolean = False

    ''' <summary>
    ''' Puts sep before, between and after the five boxes. With "|" and boxes
    ''' "AB12","CD34","EF56","GH78","IJ90" the result is "|AB12|CD34|EF56|GH78|IJ90|".
    ''' </summary>
    Public Function comp_code_key(ByRef sep As String) As String
        Dim Resultat As String
        Resultat = sep
        Resultat = Resultat & _key_0.Text & sep
        Resultat = Resultat & _key_1.Text & sep
        Resultat = Resultat & _key_2.Text & sep
        Resultat = Resultat & _key_3.Text & sep
        Resultat = Resultat & _key_4.Text & sep

        comp_code_key = Resultat
    End Function

    '----------------------------------------------------------------------------
    Sub imprime_key()
        '----------------------------------------------------------------------------

        Dim prt As Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
        Dim i As Short
        Dim TabPos As Short
        Dim Adresse As String
        Dim j As Short
        Dim code_med As String

        prt = New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
        ' tabulation pour les libellés
        TabPos = 10
        '
        prt.Font = VB6.FontChangeSize(prt.Font, 12)
        prt.Font = VB6.FontChangeItalic(prt.Font, False)
        prt.Font = VB6.FontChangeBold(prt.Font, True)
        prt.Print("   LISTE DES MEDECINS PERSONNALISES    Editée le: " & BasSysteme.sDateJour & BasChaine.CrLf)

        ' Record keys are multiples of 100, so doctor n is read with key n*100, and n is recovered
        ' as i / 100.
        For i = 100 To CShort(NbMedecinMax * 100) Step 100
            SelEnrTb(i, tbMedecin, 0, "")

            If tbMedecin.Fields("annule").Value = False Then
                prt.Font = VB6.FontChangeBold(prt.Font, True)
                prt.Print("MEDECIN N° " & CStr(i / 100) & BasChaine.CrLf)
                prt.Font = VB6.FontChangeBold(prt.Font, True)
                prt.Print(TAB(TabPos), "Nom : ", tbMedecin.Fields("nom"))
                prt.Print(TAB(TabPos), "Prénom :", tbMedecin.Fields("prenom"))
                prt.Print(TAB(TabPos), "Adresse: ")
                ' The trailing CrLf ensures the last address line is printed too.
                Adresse = tbMedecin.Fields("adr").Value + BasChaine.CrLf
                j = 1
                ' Each CrLf found prints the text before it, then drops that text and the CrLf and
                ' restarts at position 1. For example "1 rue\r\nParis\r\n" prints "1 rue", then
                ' "Paris".
                Do While j <= Len(Adresse)
                    If Mid(Adresse, j, 2) = BasChaine.CrLf Then
                        prt.Print(TAB(TabPos), Mid(Adresse, 1, j - 1))
                        Adresse = Mid(Adresse, j + 2)

                        j = 1
                    Else
                        j = j + 1
                    End If
                Loop
                prt.Print()
                code_med = tbMedecin.Fields("num_radiation").Value
                prt.Write(TAB(TabPos), "VERSION D'TELTAREX: ")
                ' The first numeric field of num_radiation selects the label, with -1 shown as the
                ' demonstration version.
                Select Case StringUtil.ExtrNum(code_med, 0)
                    Case -1
                        prt.Print("Version de démonstration")
                    Case 4
                        prt.Print("Version Micro")

                    Case 3
                        prt.Print("Version Express")

                    Case 0
                        prt.Print("Version Secrétaire")

                    Case 1
                        prt.Print("Version Standard")
                    Case 2
                        prt.Print("Version Major")


                    Case Else
                        prt.Print("Version inconnue")

                End Select
                prt.Write(TAB(TabPos), "VERSION COMPTA 2035: ")
                ' Same field and same mapping as the block above, printed under the accounting
                ' heading.
                Select Case StringUtil.ExtrNum(code_med, 0)
                    Case -1
                        prt.Print("Version de démonstration")

                    Case 4
                        prt.Print("Version Micro")

                    Case 3
                        prt.Print("Version Express")

                    Case 0
                        prt.Print("Version Secrétaire")

                    Case 1
                        prt.Print("Version Standard")
                    Case 2
                        prt.Print("Version Major")

                    Case Else
                        prt.Print("Version inconnue")

                End Select
                prt.Print()
            End If


        Next i

        ' The serial and key are printed only while the entry is accepted. The five segments each
        ' come from one StringUtil.Extr call on code_med.
        If BRetour.Enabled Then
            prt.Print("NUMERO DE SERIE: ", num_serie)
            prt.Write("CODE: ")
            code_med = num_code_key
            For i = 1 To 5
                prt.Write(StringUtil.Extr(code_med, 0) & " - ")
            Next i
            prt.Print()
        End If

        ' Only NewPage and EndDoc fall under this handler. On failure a message is shown and
        ' Resume Next continues after the failing line.
        On Error GoTo L0
        prt.NewPage()
        prt.EndDoc()
        On Error Resume Next
        Exit Sub
L0:
        MsgBox("Impression impossible" & BasChaine.CrLf & "Vérifier votre imprimante", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Imprimantes")
        Resume Next

    End Sub
    '----------------------------------------------------------------------------
    Sub maj_bouton()
        '----------------------------------------------------------------------------

        BRetour.Enabled = (num_code_key_calcule = comp_code_key(Strings.Left(num_code_key_calcule, 1))) Or (numero_serie.Text = "") And (comp_code_key(StringUtil.sep0) = StringUtil.sep0 & StringUtil.sep0 & StringUtil.sep0 & StringUtil.sep0 & StringUtil.sep0 & StringUtil.sep0)

        ' Shows the code returned by CalculCode for the current version, the typed serial, the
        ' current time, option_tla and whether VersionCompta is 1. The box is visible only in the
        ' flg_sherpa mode, as set in frmkey_Load.
        TCodeVersion.Text = CStr(BasCommun.CalculCode(BasCommun.Version_soft_complet, numero_serie.Text, Now, BasCommun.option_tla, (BasCommun.VersionCompta = 1)))

    End Sub
    '----------------------------------------------------------------------------
    Sub maj_ecran()
        '----------------------------------------------------------------------------
        Dim i As Short
        Dim num_code_med As String
        '---

        enChargement = True

        ' Setting the serial raises numero_serie_TextChanged even while loading, so
        ' num_code_key_calcule is assigned again afterwards.
        numero_serie.Text = BasCommun.num_serie

        ' In this mode the global key is replaced by a freshly computed one before display.
        If BasSysteme.flg_sherpa Then
            num_code_key = calcul_code_key(StringUtil.sep0)
        End If

        num_code_med = num_code_key
        ' Each segment comes from one StringUtil.Extr call on the same local string.
        For i = 0 To 4
            key(i).Text = StringUtil.Extr(num_code_med, 0)
        Next i
        num_code_key_calcule = calcul_code_key(StringUtil.sep0)

        numero_serie.Focus()
        ' A value past the end of the text places the caret after the last character.
        numero_serie.SelectionStart = 9999
        ' Brings the button state into line with the values just loaded.
        maj_bouton()

        enChargement = False

    End Sub
    '----------------------------------------------------------------------------
    Sub maj_enr()
        '----------------------------------------------------------------------------

        num_serie = numero_serie.Text
        ' Stored with sep0 separators, the format maj_ecran reads back on the next activation.
        num_code_key = comp_code_key(StringUtil.sep0)

    End Sub
    '----------------------------------------------------------------------------
    Private Sub annule_frm_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles annule_frm.Click
        '----------------------------------------------------------------------------
        If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()

        ' Cancelling skips maj_enr, so the globals keep their earlier serial and key.
        action = "Termine"
        retour = "annule"
        Me.Hide()


    End Sub



    '----------------------------------------------------------------------------
    Sub frmkey_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Activated
        '----------------------------------------------------------------------------

        DebutFormActivate(Me)

        ' Runs on every activation, so the boxes are reloaded from the globals each time the form
        ' regains focus.
        maj_ecran()

        FinFormActivate(Me, False)

    End Sub

    '----------------------------------------------------------------------------
    Sub frmkey_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Load
        '----------------------------------------------------------------------------

        DebutFormLoad(Me, False)

        InitImprimante(Imprimante, Me.Name)

        If flg_sherpa Then
            TCodeVersion.Visible = True
        End If

    End Sub


    Private Sub imprime_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles imprime.Click
        imprime_key()
    End Sub

    Private Sub Key_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles key.TextChanged
        '-------------------------------------------------------------------------------
        'Lorsque le programme est en chargement, on ne fait pas le controle
        '     [on change par code la valeur tapé par l'utilisateur]
        If enChargement Then Exit Sub

        Dim Index As Short = key.GetIndex(eventSender)

        ' Keeps only the last four characters, so typing a fifth character into "ABCD" gives
        ' "BCDE". Focus then moves to the next box with its text selected, unless this is the last
        ' box or l_key is disabled.
        If Len(key(Index).Text) >= 4 Then

            key(Index).Text = Microsoft.VisualBasic.Right(key(Index).Text, 4)

            key(Index).SelectionStart = 4

            If Index < 4 And l_key.Enabled Then
                key(Index + 1).Focus()
                key(Index + 1).SelectionStart = 0
                key(Index + 1).SelectionLength = 4
            End If
        End If

        maj_bouton()


    End Sub
    Private Sub Key_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles key.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = key.GetIndex(eventSender)
        ' Digits, uppercase letters and backspace pass unchanged. Lowercase letters are shifted by
        ' Asc("A") - Asc("a"), so 97 becomes 65.
        If KeyAscii >= 48 And KeyAscii <= 57 Or KeyAscii >= 65 And KeyAscii <= 90 Or KeyAscii = 8 Then

        ElseIf KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = KeyAscii + Asc("A") - Asc("a")
        Else
            ' Code 0 marks the key as rejected, and Handled then stops it from reaching the box.
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub numero_serie_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles numero_serie.TextChanged

        ' In this mode the expected key is taken from the boxes' current content, so it equals
        ' what is typed.
        If flg_sherpa Then
            num_code_key_calcule = comp_code_key(StringUtil.sep0)
        End If

        maj_bouton()

    End Sub


    Private Sub brETOUR_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BRetour.Click


        ' Copies the serial and the joined key into the globals before the caller reads retour.
        maj_enr()

        action = "Termine"
        retour = "ok"
        Me.Hide()

    End Sub

    '--------------------------------------------------------------------------------------------
    Sub frmkey_Deactivate(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Deactivate
        '--------------------------------------------------------------------------------------------

        FinFormDeactivate(Me, "")

    End Sub

    '--------------------------------------------------------------------------------------------
    Sub frmkey_FormClosed(ByVal eventSender As Object, ByVal eventArgs As FormClosedEventArgs) Handles Me.FormClosed
        '--------------------------------------------------------------------------------------------


        FinFormUnload(Me)

    End Sub

End Class
