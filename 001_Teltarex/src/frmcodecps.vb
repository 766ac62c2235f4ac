' Asks for a four-digit code, either a CPS card PIN or a software version code, chosen from
' BasCommun.tampon(1) at load. tampon(0) carries data both ways: at load it says whether the
' countdown timer runs and is then cleared, OK stores the typed code in it, and cancel or timeout
' empties it. After the form closes, callers can read annule and cps for the outcome. In CPS mode
' the PIN is checked through Teleservices before the form accepts it.
Option Compare Text

Imports Teleservices

Friend Class frmcodecps
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Cursor saved at load and restored on cancel, OK and close.
  ''' </summary>
  Private mem_mouse As Cursor
  ''' <summary>
  ''' Countdown in timer ticks, reset to 300 at load; cancel runs when it reaches zero.
  ''' </summary>
  Private TTimer As Short
  '
    Public annule As Boolean = False
    ''' <summary>
    ''' Set True only when OK is accepted, including a passed PIN check in CPS mode.
    ''' </summary>
    Public cps As Boolean = False
    Public KEcran As Double
  Public KEcranHorizontal As Double
    Private Sub annule_frm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule_frm.Click
        '
        BasCommun.tampon(0) = ""
        Cursor.Current = mem_mouse
        Me.Refresh() ' rafraichit la page
        annule = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' Enter submits only once at least four characters are typed, and Backspace always passes. Any
    ''' other key is refused with a beep if it is not a digit or four characters are already
    ''' present: after "1234", typing "5" gives Len 4 &gt; 3 and is rejected. A refused key becomes
    ''' Chr(0) and is marked Handled.
    ''' </summary>
    Private Sub code_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles code.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then 'entrée=suite
            If Len(code.Text) < 4 Then Exit Sub
            ok_Click(ok, New System.EventArgs())
        ElseIf KeyAscii <> 8 Then 'Sauf si l'utilisateur appuie sur effacement
            If Len(code.Text) > 3 Or (KeyAscii < Asc("0")) Or (KeyAscii > Asc("9")) Then KeyAscii = 0 : sp_beep()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub code_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles code.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Checked after every key, Backspace included, so OK tracks the current length.
        ok.Enabled = Len(Me.code.Text) >= 4
    End Sub

    Sub frmcodecps_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        btCGU_PSC.Visible = LecIniBool("logiciel", "PSC", False, Nothing)
        btPSC.Visible = LecIniBool("logiciel", "PSC", False, Nothing)

        DebutFormLoad(Me, False)
        mem_mouse = Cursor.Current
        Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Any other value keeps the designer labels and only stops in debug mode.
        Select Case BasCommun.tampon(1)
            Case "cps"  'Le logiciel test si c'est un cps
                Libelle.Text = "Code de la carte CPS"  'AJOUT DE LA LIGNE
                Me.Text = "Saisie du code de la carte CPS"
                libelle1.Text = ""
            Case "code"
                Me.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC080)
                Libelle.Text = "Code de la Version Logiciel" + BasCommun.tampon(2)
                Libelle.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Me.Text = "Saisie du Code de la Version Logiciel"
                libelle1.Text = "( voir sur le courrier reçu avec le CDROM )"
            Case Else
                If flg_debug Then
                    sp_arret(id_arret, "")
                End If
        End Select
        'si tampon(0)=false (time-out) alors le timer n'est pas engagé
        If TypeOf (tampon(0)) Is Boolean Then
            Timer_Renamed.Enabled = tampon(0)
        Else
            Timer_Renamed.Enabled = IIf(tampon(0) = "" Or tampon(0) = "False", False, True)
        End If
        '
        BasCommun.tampon(0) = ""
        '
        TTimer = 300
        '
        ok.Enabled = False
    End Sub

    Sub frmcodecps_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Cursor.Current = mem_mouse ' sablier
        Application.DoEvents()

        'Fermeture des formulaires
        FinFormUnload(Me)

    End Sub

    Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
        BasCommun.tampon(0) = code.Text
        Cursor.Current = mem_mouse ' sablier

        ' Only CPS mode checks the PIN. A failed check empties the field and keeps the form open
        ' with cps still False.
        If UCase(BasCommun.tampon(1)) = "CPS" Then
            If Not Teleservices.ServiceCommon.lireCartePS_CodePin(code.Text, Nothing) Then
                code.Text = ""
                Cursor.Current = declare32.vbnormal
                Exit Sub
            End If
        End If

        cps = True
        Me.Refresh()    'tri les evenements en souffrance
        Me.Close()
    End Sub
    Private Sub Timer_Renamed_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer_Renamed.Tick
        TTimer = TTimer - 1
        ' The beep sounds on every tick while the preference is on.
        If bascommun_frm.bpref(iPref_beep_CPS) Then sp_beep() 'Si le bip est validé on valide le bip sonore
        If TTimer <= 0 Then
            ' A timeout therefore ends exactly like a cancel: tampon(0) is emptied and annule is
            ' set.
            annule_frm_Click(annule_frm, New System.EventArgs())
        End If
    End Sub
    Private Sub btCGU_PSC_Click(sender As Object, e As EventArgs) Handles btCGU_PSC.Click
        Try
            ShellExecute(Me.Handle.ToInt32, "open", "https://editeur.example/PSC/CGU_teltarex.pdf", 0, 0, 1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Signing in this way counts as cancelling code entry, so tampon(0) stays empty from load.
    ''' </summary>
    Private Sub btPSC_Click(sender As Object, e As EventArgs) Handles btPSC.Click
        Teleservices.accesPSC.authentifierProSanteConnect_teltarex()
        annule = True
        Me.Close()
    End Sub
End Class
