' Provides the maintenance actions of the repair form: compacting, restructuring and chaining the
' database files, printing the message log, and a per-record check that repairs a patient row in
' place. Compaction and restructuring walk the same set of bases: indices 0, 2, 5, 6 and 7 of
' r_base use their t_base path, index 3 uses its own path or the baseloc1 to baseloc100 files, and
' index 4 uses the compt files in the block of 100 around the current doctor's number. Each run
' closes the bases, resets the warnings and asks for confirmation unless r_complet is checked. The
' tst_annule flag is tested between files so a run can be cancelled. Restructuring and chaining
' both finish by calling Automate_Reparation.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices.BaseUtil
Imports Teleservices.ImprimanteUtil
Imports DAO
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmreparation
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------------------
    Private Function ControlePatient(ByRef tb As Recordset, Optional ByRef serr As String = "") As Boolean
        ' Writes to tb fields need the recordset already in Edit or AddNew mode, and saving the
        ' row is left to the caller. Each problem found appends one line to serr, and the function
        ' returns True only when serr stays empty.
        serr = ""
        ' On error, execution jumps to L0, which records the error and resumes at the next
        ' statement, so one bad field does not stop the remaining checks.
        On Error GoTo L0

        ' The name is trimmed before the empty test, so a name made only of spaces becomes "" and
        ' is also reported as empty.
        If tb.Fields("nom").Value <> Trim(CStr(tb.Fields("nom").Value)) Then
            serr = serr & "Champ nom avec des blancs" & CrLf
            tb.Fields("nom").Value = Trim(CStr(tb.Fields("nom").Value))
        End If
        If tb.Fields("nom").Value = "" Then
            serr = serr & "Champ nom vide" & CrLf
            ' An empty name gets a placeholder surname and the record number as first name, so the
            ' first-name check below then passes.
            tb.Fields("nom").Value = "@Patient Récupéré"
            tb.Fields("prenom").Value = CStr(tb.Fields("num").Value)
        End If
        If tb.Fields("prenom").Value <> Trim(CStr(tb.Fields("prenom").Value)) Then
            serr = serr & "Champ prenom avec des blancs" & CrLf
            tb.Fields("prenom").Value = Trim(CStr(tb.Fields("prenom").Value))
        End If
        If tb.Fields("prenom").Value = "" Then
            serr = serr & "Champ prenom vide" & CrLf
            tb.Fields("prenom").Value = CStr(tb.Fields("num").Value)
        End If
        ' Both doctor references must match a row of tbMedecin through SelEnrTb; if not, they are
        ' pointed at the current doctor Medecin.NumMedecin.
        If Not SelEnrTb(CInt(tb.Fields("num_medecin").Value), tbMedecin, IdErreurSelEnrTbEnr0, "") Then
            serr = serr & "Champ nummedecin erroné: " & CStr(tb.Fields("num_medecin").Value) & CrLf
            tb.Fields("num_medecin").Value = Medecin.NumMedecin
        End If
        If Not SelEnrTb(CInt(tb.Fields("n_medecin").Value), tbMedecin, IdErreurSelEnrTbEnr0, "") Then
            serr = serr & "Champ n_medecin erroné: " & CStr(tb.Fields("n_medecin").Value) & CrLf
            tb.Fields("n_medecin").Value = Medecin.NumMedecin
        End If
        ' Out-of-range sexe (outside 1 to 5) and situation (outside 0 to 6) are only reported and
        ' left unchanged, yet they still make the result False.
        If (tb.Fields("sexe").Value < 1) Or (tb.Fields("sexe").Value > 5) Then
            serr = serr & "Champ sexe erroné: " & CStr(tb.Fields("sexe").Value) & CrLf
        End If
        ' An empty birth date is replaced by 01/01/1900 before the validity test, which runs on
        ' the value returned by complete_date_nais rather than on the raw text.
        If tb.Fields("date_nais").Value = "" Then
            serr = serr & "Champ date naissance vide" & CrLf
            tb.Fields("date_nais").Value = "01/01/1900"
        End If
        If Not IsDate(complete_date_nais(CStr(tb.Fields("date_nais").Value))) Then
            serr = serr & "Champ date naissance n'est pas une date valide " & CStr(tb.Fields("date_nais").Value) & CrLf
            tb.Fields("date_nais").Value = "01/01/1900"
        End If
        If (tb.Fields("situation").Value < 0) Or (tb.Fields("situation").Value > 6) Then
            serr = serr & "Champ situation erronée: " & CStr(tb.Fields("situation").Value) & CrLf
        End If
        ' Whatever ctrl_memo returns is appended to serr, so any non-empty return counts as a
        ' problem; the two numeric arguments vary per field (0, 3 or 5, and 50, 100 or 64000).
        serr = serr & ctrl_memo(tb, "adr1", 0, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "adr2", 0, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "adr_rue", 0, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "tel_pers", 0, 50, Nothing)
        serr = serr & ctrl_memo(tb, "tel_buro", 0, 50, Nothing)
        serr = serr & ctrl_memo(tb, "profession", 0, 100, Nothing)
        serr = serr & ctrl_memo(tb, "lieu_nais", 0, 50, Nothing)
        serr = serr & ctrl_memo(tb, "pays_nais", 0, 50, Nothing)
        ' enfant may stay blank; only a non-blank value that is not numeric is reported and
        ' cleared.
        If (tb.Fields("enfant").Value <> "") And Not IsNumeric(tb.Fields("enfant").Value) Then
            serr = serr & "Champ enfant n'est pas numérique " & CStr(tb.Fields("enfant").Value) & CrLf
            tb.Fields("enfant").Value = ""
        End If
        serr = serr & ctrl_memo(tb, "num_ss", 0, 50, Nothing)
        ' Creation and modification dates follow the same empty-then-invalid rule as the birth
        ' date, but are tested with IsDate directly, without complete_date_nais.
        If tb.Fields("date_creation").Value = "" Then
            serr = serr & "Champ date creation vide" & CrLf
            tb.Fields("date_creation").Value = "01/01/1900"
        End If
        If Not IsDate(tb.Fields("date_creation").Value) Then
            serr = serr & "Champ date creation n'est pas une date valide " & CStr(tb.Fields("date_creation").Value) & CrLf
            tb.Fields("date_creation").Value = "01/01/1900"
        End If
        If tb.Fields("date_modif").Value = "" Then
            serr = serr & "Champ date modif vide" & CrLf
            tb.Fields("date_modif").Value = "01/01/1900"
        End If
        If Not IsDate(tb.Fields("date_modif").Value) Then
            serr = serr & "Champ date modif n'est pas une date valide " & CStr(tb.Fields("date_modif").Value) & CrLf
            tb.Fields("date_modif").Value = "01/01/1900"
        End If
        serr = serr & ctrl_memo(tb, "interdit", 0, 100, Nothing)
        serr = serr & ctrl_memo(tb, "ant_med", 0, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "ant_chir", 0, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "ant_obs", 0, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "ant_allergie", 0, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "ant_famil", 0, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "amo", 3, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "ald", 5, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "amc", 3, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "carnet", 5, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "bloc_note", 0, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "post_it", 0, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "select_dossier", 0, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "commentaire", 0, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "ssv", 0, 64000, Nothing)
        serr = serr & ctrl_memo(tb, "carte_vitale", 0, 64000, Nothing)
        ' The death date is optional: only a non-empty value that fails the date test is reported
        ' and cleared.
        If (tb.Fields("date_deces").Value <> "") And Not IsDate(complete_date_nais(CStr(tb.Fields("date_deces").Value))) Then
            serr = serr & "Champ date deces n'est pas une date valide " & CStr(tb.Fields("date_deces").Value) & CrLf
            tb.Fields("date_deces").Value = ""
        End If
        ControlePatient = (serr = "")
        Exit Function
L0:
        ' When ErrDao returns True, the failing statement is retried with Resume; otherwise the
        ' error text is logged in serr and checking continues.
        If ErrDao(Err.Number, Err.Description, "ControlePatient", True, "", "", False) Then Resume
        serr = serr & "Erreur: " & Err.Number & "  " & Err.Description & CrLf
        Resume Next

    End Function
    '------------------------------------------------------------------------------------------
    Public Sub frmreparation_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate

        ' When the form loses focus, enr_selection_base runs first, then the tables are
        ' reinitialised with InitTablesEtMedecin(False), and flg_structuration is reset last.
        enr_selection_base()
        Call InitTablesEtMedecin(False)
        FinFormDeactivate(Me, "")
        flg_structuration = False
    End Sub


    Private Sub frmreparation_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Shift is taken from the modifier bits in the upper 16 bits of KeyData, but only KeyCode
        ' is passed on to gestion_clavier.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call gestion_clavier(KeyCode, Me)
    End Sub

    Public Sub frmreparation_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        DebutFormLoad(Me, False)
        InitImprimante(Imprimante, Me.Name)
        mem_session = 0
        ModeForm = 0
        s_tab1 = "      "
        s_sep = "   -   "
        ' The list-update button is disabled when running as the standalone repair program; under
        ' Option Compare Text this name test ignores case.
        maj_liste.Enabled = NomExe <> "Réparation Base"
    End Sub

    Private Sub imprime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imprime.Click
        Dim impr As New Printer
        ' Printing errors are ignored. The page holds the message text, then a dashed separator,
        ' then the warnings.
        On Error Resume Next

        impr.Font = VB6.FontChangeName(impr.Font, Parametres.Imprimante.NamePolice)
        impr.Font = VB6.FontChangeSize(impr.Font, 8)
        impr.Font = VB6.FontChangeBold(impr.Font, False)
        impr.Font = VB6.FontChangeItalic(impr.Font, False)
        impr.Print("  ")
        impr.Print(TMessage.Text)
        impr.Print(CrLf & "- - - - - - - - - - - - - - - - - - - - - - - - -" & CrLf)
        impr.Print(T_warning.Text)
        impr.EndDoc()
    End Sub

    Private Sub lcompteur_Click()
        ' Each call toggles the counter label between grey (&H808080) and black.
        If System.Drawing.ColorTranslator.ToOle(lcompteur.ForeColor) = &H808080 Then
            lcompteur.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
        Else
            lcompteur.ForeColor = System.Drawing.ColorTranslator.FromOle(&H808080)
        End If
    End Sub


    ''' <summary>
    ''' Both arguments are ignored; any change to a base checkbox only refreshes the buttons through
    ''' maj_bouton.
    ''' </summary>
    Private Sub r_base_Click(ByRef Index As Short, ByRef Value As Short)
        maj_bouton()
    End Sub

    Private Sub BCompactage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BCompactage.Click
        Dim base As String
        Dim i, u0, u1 As Short
        Dim i_deb, i_fin As Integer

        ' The button is disabled for the whole run and re-enabled at Sortie, which every path
        ' reaches, including a refused confirmation or a cancel.
        BCompactage.Enabled = False
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        FermerBasesTeltarex()
        init_warning()
        entete_warning = ""

        ajouTMessage("Compactage des bases :" & CrLf, True)
        ' With r_complet checked, no confirmation is asked, so a full run can proceed without user
        ' input.
        If (r_complet.CheckState = System.Windows.Forms.CheckState.Unchecked) Then
            If MsgBox(" Confirmez vous le compactage des bases ?", MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Teltarex") <> MsgBoxResult.Yes Then GoTo Sortie
        End If

        ' Only indices 0, 2, 5, 6 and 7 are compacted in this loop; 3 and 4 are handled below with
        ' their own file lookup, and index 1 is never compacted. CheckState is combined with a
        ' Boolean through a bitwise And, where True is -1.
        For i = 0 To r_base.Count() - 1
            If (tst_annule <> 0) Then GoTo Sortie
            If (r_base(i).CheckState And (i = 0 Or i = 2 Or i = 5 Or i = 6 Or i = 7)) Then
                base = MajCheminAvec(t_base(i))
                Compacte(base)
            End If
        Next i

        ' An explicit path in t_base(3) is compacted alone; when it is empty, each baseloc1.mdb to
        ' baseloc100.mdb found in RepertoireAltybaseServeur is compacted instead.
        i = 3
        If (r_base(i).CheckState) Then
            If t_base(i) <> "" Then
                base = MajCheminAvec(t_base(i))
                Compacte(base)
            Else
                For u0 = 1 To 100
                    If (tst_annule <> 0) Then GoTo Sortie

                    base = MajCheminAvec(RepertoireAltybaseServeur & "baseloc" & VB6.Format(u0) & ".mdb")
                    If TestPresenceFichier(base, "", Nothing) Then
                        Compacte(base)
                    End If
                Next u0
            End If
        End If
        i = 4
        If (r_base(i).CheckState) Then

            ' The compt files covered are the block of 100 holding the doctor's number. For
            ' example, 237 gives Int(2.37)*100 = 200, so files 200 to 299; a number of 0 widens
            ' the range to 0 to 9999.
            i_deb = CInt(Int(Medecin.NumMedecin / 100) * 100)
            i_fin = i_deb + 99
            If Medecin.NumMedecin = 0 Then i_fin = 9999
            For u1 = CShort(i_deb) To CShort(i_fin)
                ' A cancel here uses Exit For, which still ends at Sortie, since that label
                ' follows straight after.
                If (tst_annule <> 0) Then Exit For
                base = MajCheminAvec(RepertoireAltybaseServeur & "compt" & VB6.Format(u1) & ".mdb")
                If TestPresenceFichier(base, "", Nothing) Then
                    Compacte(base)
                End If
            Next u1
        End If
Sortie:
        ' The completion message is written on every path, including after a cancel or a refused
        ' confirmation.
        ajouTMessage("Compactage terminé" & CrLf & CrLf, Nothing)

        Cursor.Current = System.Windows.Forms.Cursors.Default
        BCompactage.Enabled = True
    End Sub


    Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        ' As the standalone repair program, this button ends the whole application; otherwise it
        ' returns to the menu form NumFrmRetour.
        If NomExe = "Réparation Base" Then
            End
        Else
            appel_frm_menu(NumFrmRetour, False)

        End If
    End Sub
    Public Sub bstructuration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BStructuration.Click
        Dim base As String
        Dim i, u0, u1 As Short
        Dim i_deb, i_fin As Integer

        ' Same base walk as compaction, but each base is passed to Structure_Renamed instead of
        ' Compacte.
        BStructuration.Enabled = False
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        FermerBasesTeltarex()
        init_warning()
        entete_warning = ""

        ajouTMessage("Structuration des bases :" & CrLf, True)
        If (r_complet.CheckState = System.Windows.Forms.CheckState.Unchecked) Then
            If MsgBox(" Confirmez vous la structuration des bases ?", MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Teltarex") <> MsgBoxResult.Yes Then GoTo Sortie
        End If

        For i = 0 To r_base.Count() - 1
            If (tst_annule <> 0) Then GoTo Sortie
            If r_base(i).CheckState Then
                If i = 0 Or i = 2 Or i = 5 Or i = 6 Or i = 7 Then
                    base = MajCheminAvec(t_base(i))
                    Structure_Renamed(base)
                End If
            End If
        Next i

        i = 3
        If (r_base(i).CheckState) Then
            If t_base(i) <> "" Then
                base = MajCheminAvec(t_base(i))
                Structure_Renamed(base)
            Else
                For u0 = 1 To 100
                    If (tst_annule <> 0) Then GoTo Sortie

                    base = MajCheminAvec(RepertoireAltybaseServeur & "baseloc" & VB6.Format(u0) & ".mdb")
                    If TestPresenceFichier(base, "", Nothing) Then
                        Structure_Renamed(base)
                    End If
                Next u0
            End If
        End If
        i = 4
        If (r_base(i).CheckState) Then

            i_deb = CInt(Int(Medecin.NumMedecin / 100) * 100)
            i_fin = i_deb + 99
            If Medecin.NumMedecin = 0 Then i_fin = 9999
            For u1 = CShort(i_deb) To CShort(i_fin)
                ' Unlike compaction, a cancel here jumps straight to Sortie, skipping the
                ' completion message and Automate_Reparation.
                If (tst_annule <> 0) Then GoTo Sortie
                base = MajCheminAvec(RepertoireAltybaseServeur & "compt" & VB6.Format(u1) & ".mdb")
                If TestPresenceFichier(base, "", Nothing) Then
                    Structure_Renamed(base)
                End If
            Next u1
        End If

        ' The completion message and Automate_Reparation run only when the walk ends normally; a
        ' cancel or a refused confirmation skips both.
        ajouTMessage("Structuration terminée" & CrLf & CrLf, Nothing)
        Automate_Reparation()

Sortie:

        Cursor.Current = System.Windows.Forms.Cursors.Default
        BStructuration.Enabled = True
    End Sub
    Private Sub bchainage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BChainage.Click
        ' Chaining asks for no confirmation and tests no cancel flag here; chainage does the work,
        ' and Automate_Reparation then runs, as after restructuring.
        BChainage.Enabled = False
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        FermerBasesTeltarex()
        init_warning()
        entete_warning = ""

        ajouTMessage("Chainage des bases :" & CrLf, True)
        chainage()
        ajouTMessage("Chainage terminée" & CrLf & CrLf, Nothing)
        Automate_Reparation()
        Cursor.Current = System.Windows.Forms.Cursors.Default
        BChainage.Enabled = True
    End Sub

End Class
