' Drives a setup and update dialog that hands its choice back through shared variables rather than
' a return value. On load, Frame1 with its update, reinstall and quit actions is shown when
' vtypeinstall is 2; otherwise Frame4 is brought forward with the standalone or server install,
' workstation install and quit actions. The workstation action opens Frame2, where the user enters
' an Access database path or an SQL Server string and picks a workstation letter, and
' choix_bd_BTsuivant enables Command7 only once these pass its checks. Each accepted action sets
' values such as vtypeinstall, varmaj, vposte, netDestDir, SQL_Base or SQL_String, sets
' fermetureparcode and closes the form; any other close ends the program. Labels mirror the
' buttons, forwarding clicks and showing hover colours.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class Frmmaj
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to True just before each Me.Close in this form so that Frmmaj_FormClosing lets the close
    ''' through; while it is False, as it is after Frmmaj_Load, closing the window any other way
    ''' ends the whole program.
    ''' </summary>
    Dim fermetureparcode As Boolean
    ''' <summary>
    ''' Command7 is disabled first, so any failed check leaves it disabled. For Access, the path
    ''' must end in IXRANIX.MDB, the file must exist and a workstation letter must be chosen. For
    ''' SQL Server, the string must differ from the template kept in Text3.Tag, must not be empty,
    ''' and a letter must be chosen.
    ''' </summary>
    Public Sub choix_bd_BTsuivant()
        Command7.Enabled = False
        If _Option1_0.Checked Then
            Text1.Text = UCase(Text1.Text)
            ' 15 is the length of "\BD\IXRANIX.MDB". Because of UCase and Option Compare Text, the
            ' case of the typed path does not matter.
            If Strings.Right(Text1.Text, 15) = "\BD\IXRANIX.MDB" Then
                If Dir(Text1.Text) <> "" And Combo1.Text <> "" Then Command7.Enabled = True
            End If
        Else
            If Text3.Tag <> supp_saut(Text3.Text, "rien") And Text3.Text <> "" And Combo1.Text <> "" Then Command7.Enabled = True
        End If
    End Sub
    Private Sub BTinstal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTinstal.Click
        ' forcer le pointeur de souris a retrouver une forme normale
        Dim old_cursor As Cursor
        ' Saves whatever cursor is current and forces the normal pointer while the confirmation
        ' dialogs are shown; the saved cursor is put back after the second answer.
        old_cursor = Cursor.Current
        Cursor.Current = Cursors.Default

        Dim reponse As Integer
        Dim msg As String
        ' Two warnings must both be answered Yes before anything changes; the first also mentions
        ' patient data whenever vtypeinstall is non-zero, that is, for any mode other than the 0
        ' that Command3 sets.
        If vtypeinstall <> 0 Then
            msg = "Attention l'ancienne version de IXRANIX va être supprimée," & vbCrLf
            msg = msg & "ainsi que les données patient." & vbCrLf
        Else
            msg = "Attention l'ancienne version de IXRANIX va être supprimée," & vbCrLf
        End If
        msg = msg & vbCrLf & vbCrLf
        msg = msg & "Etes-vous sûr de vouloir continuer ?"
        ' vbDefaultButton2 makes No the default button, so pressing Enter cancels.
        reponse = MsgBox(msg, vbYesNo + vbCritical + vbDefaultButton2, gstrTitle)
        If reponse <> vbYes Then Exit Sub

        msg = "Suppression définitive de la version de IXRANIX" & vbCrLf
        msg = msg & "et des données présentent sur ce poste." & vbCrLf & vbCrLf
        msg = msg & "(Suppressions de tous les dossiers patients)" & vbCrLf
        msg = msg & vbCrLf & vbCrLf
        msg = msg & "Confirmer cette suppression ?"
        reponse = MsgBox(msg, vbYesNo + vbCritical + vbDefaultButton2, gstrTitle)
        Cursor.Current = old_cursor
        If reponse <> vbYes Then Exit Sub

        ' fermetureparcode must be set before Close, or FormClosing would end the program. varmaj
        ' is left at 0, unlike the -1 that Command2 sets when an update can go ahead.
        fermetureparcode = True
        Me.Close()
        varmaj = 0
    End Sub
    Private Sub BTquitter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTquitter.Click
        End
    End Sub
    Private Sub Combo1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.TextChanged
        choix_bd_BTsuivant()
    End Sub
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        choix_bd_BTsuivant()
    End Sub
    Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress
        'change la lettre saisie en majuscule, sinon retourne 0 pour ignorer la frappe.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' While Label3 still reads "   Avancé ...", the advanced panel is collapsed and every
        ' keystroke is dropped, so the letter can only be picked from the list.
        If Label3.Text = "   Avancé ..." Then
            KeyAscii = 0
        Else
            ' Backspace (8), digits, capitals and underscore (95) pass unchanged; a lowercase
            ' letter is shifted down by 32 to its capital, so 'd' (100) becomes 'D' (68); anything
            ' else becomes 0.
            Select Case KeyAscii
                Case 8
                Case 48 To 57
                Case 65 To 90
                Case 97 To 122
                    KeyAscii = KeyAscii - 32
                Case 95
                Case Else
                    KeyAscii = 0
            End Select
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A zeroed key is also marked Handled, so the control discards it.
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim MsgTitle As String
        Dim msg As Object

        ' The messages treat "A" as the standalone or server post, which is why Combo1 offers only
        ' B to Z; a different non-empty value means a workstation install is present, so switching
        ' needs confirmation.
        If UCase(gstrposte) <> "A" And UCase(gstrposte) <> "" Then
            msg = "Une version de IxraNix en 'Poste reseau'" & vbCrLf
            msg = msg & "à été installée sur ce poste." & vbCrLf
            msg = msg & vbCrLf
            msg = msg & "Confirmez-vous l'installation en" & vbCrLf
            msg = msg & "'Mono Poste ou Serveur de réseau'?"
            MsgTitle = "Installation DALNERIA"
            If MsgBox(msg, (vbYesNo + vbQuestion), MsgTitle) = vbNo Then Exit Sub
        End If
        fermetureparcode = True

        ' -1 marks the standalone or server choice; Command3 sets 0 and Frmmaj_Load tests for 2.
        vtypeinstall = -1
        Me.Close()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error GoTo Command2_Click_Error
        Dim msg As Object
        Dim MsgTitle As String
        ' An empty Text2 keeps the current filenameini; a non-empty one must name an existing
        ' file, or focus goes back to Text2 and nothing else happens.
        If Text2.Text <> "" Then
            If My.Computer.FileSystem.FileExists(Text2.Text) Then
                filenameini = Text2.Text
            Else
                msg = "Fichier d'initialisation incorrect, indiquer un fichier valide."
                MsgTitle = "Attention"
                msg = MsgBox(msg, MsgBoxStyle.OkOnly, MsgTitle)
                Text2.Focus()
                Exit Sub
            End If
        End If
        ' For any mode other than workstation, a network warning comes first; both it and the
        ' backup prompt must be answered Yes.
        If vtypeinstall <> 0 Then
            Cursor.Current = Cursors.Default
            msg = "Si vous êtes en réseau, assurez-vous que tous les postes "
            msg = msg & vbCrLf & "ont été mis à jour avant la mise à jour du poste serveur."
            msg = msg & vbCrLf & vbCrLf
            msg = msg & "Démarrer la mise à jour ?"
            msg = MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, "Attention très important")
            Cursor.Current = Cursors.Default
            If msg <> vbYes Then Exit Sub
        End If


        Cursor.Current = Cursors.Default
        msg = "Il est conseillé de faire une sauvegarde"
        msg = msg & vbCrLf & "de IxraNix avant de démarrer ce traitement."
        msg = msg & vbCrLf & vbCrLf
        msg = msg & "Démarrer la mise à jour ?"
        msg = MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, gstrTitle)
        Cursor.Current = Cursors.Default
        If msg <> vbYes Then Exit Sub

        ' Nothing happens after the prompts unless destpaths returns True. With SQL_Base and vfmaj
        ' both set, the stored SQL_String must pass testSQLserver, or the update stops with varmaj
        ' at 0.
        If destpaths Then
            If SQL_Base And vfmaj Then
                If testSQLserver(SQL_String) = False Then
                    varmaj = 0
                    msg = "Impossible d'acceder à la base :" + vbLf + vbCr + vbLf + vbCr + "'" + SQL_String + "'" + vbLf + vbCr + vbLf + vbCr + "Mise à jour impossible !"
                    msg = MsgBox(msg, MsgBoxStyle.Critical, gstrTitle)
                    Exit Sub
                Else
                    SQL_String = SQL_String 'Stocke les parametres de config de la chaine SQL
                End If
            End If
            ' The update is accepted only when both the executable under vardest and the database
            ' under varpathcdb exist; varmaj = -1 then signals an update. Otherwise the message
            ' gives both full paths and adds one line for each missing file.
            If System.IO.File.Exists(vardest & "ixranix.exe") And System.IO.File.Exists(varpathcdb & "ixranix.mdb") Then
                fermetureparcode = True
                varmaj = -1
                Me.Close()
            Else
                varmaj = 0
                msg = "Répertoire de IxraNix erroné, mise à jour impossible ! : (" & vardest & "ixranix.exe)" _
                    & " / (" & varpathcdb & "ixranix.mdb)"
                If Not System.IO.File.Exists(vardest & "ixranix.exe") Then msg = msg & vbCrLf & "Le fichier " & vardest & "ixranix.exe n'existe pas"
                If Not System.IO.File.Exists(varpathcdb & "ixranix.mdb") Then msg = msg & vbCrLf & "Le fichier " & varpathcdb & "ixranix.mdb n'existe pas"
                msg = MsgBox(msg, MsgBoxStyle.Critical, gstrTitle)
            End If
        End If
        Exit Sub

' Error 52 is reported with the same bad-init-file message and the form stays open; any other
' error shows its number and description, then ends the program.
Command2_Click_Error:
        Select Case Err.Number
            Case 52
                msg = "Fichier d'initialisation incorrect, indiquer un fichier valide."
                msg = MsgBox(msg, MsgBoxStyle.Critical, Err.Description)
                Exit Sub
            Case Else
                MsgBox(Err.Description, MsgBoxStyle.Critical, "Erreur : " & Err.Number)
        End Select
        End
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Dim msg As Object
        Dim MsgTitle As String
        If UCase(gstrposte) = "A" Then
            msg = "Une version de IxraNix 'Mono Poste ou Serveur de réseau'" & vbCrLf
            msg = msg & "est présente sur ce poste." & vbCrLf
            msg = msg & vbCrLf
            msg = msg & "Confirmez-vous l'installation en 'Poste reseau'?"
            MsgTitle = "Installation DALNERIA"
            If MsgBox(msg, (vbYesNo + vbQuestion), MsgTitle) = vbNo Then Exit Sub
        End If
        ' 0 marks the workstation choice; Frame2 is moved into Frame1's column and shown so that
        ' the database and letter can be entered.
        vtypeinstall = 0
        Frame2.Top = 52
        Frame2.Left = Frame1.Left
        Frame2.Visible = True
        Frame2.BringToFront()
        'Charger les info de configuration
        If gstrbdpath <> "" Then Text1.Text = gstrbdpath
        ' Selects the Combo1 entry equal to gstrposte, using the shared counter maj_mdb.i. For "D"
        ' the loop stops at index 2 (B, C, D). For a value not in the list, such as "A", the
        ' counter ends at Items.Count (25) and OrElse stops before GetItemString is called out of
        ' range, so index 0, "B", is selected. Each SelectedIndex change also reruns
        ' choix_bd_BTsuivant.
        If gstrposte <> "" Then
            For maj_mdb.i = 0 To Combo1.Items.Count - 1
                Combo1.SelectedIndex = maj_mdb.i
                If gstrposte = GetItemString(Combo1, maj_mdb.i) Then
                    Exit For
                End If
            Next
            If maj_mdb.i >= Combo1.Items.Count OrElse gstrposte <> GetItemString(Combo1, maj_mdb.i) Then Combo1.SelectedIndex = 0
        End If
        ' Checking _Option1_1 raises Option1_CheckedChanged, which enables Text3 before the stored
        ' string is put into it.
        If SQL_Base = True Then
            _Option1_1.Checked = True
            Text3.Text = SQL_String
        End If
    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        End
    End Sub
    Private Sub Command5_Click()
    End Sub

    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Frame2.Visible = False
    End Sub

    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        ' The SQL string is tested again on click; a failed test disables Command7 and keeps
        ' Frame2 open until an edit to Text3 reruns the checks.
        If _Option1_1.Checked Then
            If testSQLserver(Text3.Text) = False Then
                Command7.Enabled = False
                Exit Sub
            Else
                SQL_Base = True
                SQL_String = Text3.Text
            End If
        Else
            SQL_String = ""
            SQL_Base = False
            ' Drops the last 14 characters, the length of "BD\IXRANIX.MDB". For example,
            ' "P:\IXRANIX\BD\IXRANIX.MDB" (25 characters) becomes "P:\IXRANIX\" (11 characters).
            ' The last 15 characters, "\BD\IXRANIX.MDB", are checked before Command7 is enabled,
            ' so the cut always ends just after a backslash.
            netDestDir = Strings.Left(Text1.Text, Len(Text1.Text) - 14)
        End If
        ' The letter is stored for both database types before the form closes.
        vposte = Combo1.Text
        fermetureparcode = True
        Frame2.Visible = False
        Me.Close()

    End Sub
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        ' il s'agit ici d'ouvrir un fichier

        Cd1Open.Filter = "fisim32.ini|fisim32.ini"
        Cd1Open.FileName = Text2.Text
        Cd1Open.ShowDialog()
        ' Text2.Tag holds the dialog result so that Text2 is overwritten only when a non-empty
        ' name comes back.
        Text2.Tag = Cd1Open.FileName
        If Text2.Tag <> "" Then
            Text2.Text = CStr(Text2.Tag)
        End If
    End Sub

    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        ' il s'agit ici d'ouvrir un fichier

        Cd1Open.Filter = "ixranix.mdb|ixranix.mdb"
        Cd1Open.FileName = Text1.Text
        Cd1Open.ShowDialog()
        ' Unlike Command8, the result is copied without a check; the change raises
        ' Text1_TextChanged, which rechecks Command7 and refreshes Label7.
        Text1.Text = Cd1Open.FileName
    End Sub

    Private Sub Frmmaj_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Width = 615
        Me.Height = 335
        Call CenterForm(Me)
        'ixranix est deja present =vtypeinstall  vaut 2
        If vtypeinstall = 2 Then
            ' ixranix est déjà present, on force donc la mise a jour
            Frame1.Top = 0
            Frame1.Left = 95
            Frame1.Visible = True
            Frame1.BringToFront()
        Else
            Frame1.Visible = False
            Frame4.BringToFront()
        End If

        Me.Text = gstrTitle
        ' Text2 starts with the current filenameini, which Command2 keeps if Text2 is emptied.
        Text2.Text = Trim(filenameini)

        Dim i As Integer
        ' Fills Combo1 with the 25 letters B to Z; A is left out because Command1 and Command3
        ' treat it as the standalone or server post.
        For i = Asc("B") To Asc("Z")
            Combo1.Items.Add(Chr(i))
        Next i

        ' Reset so that closing the window before any action ends the program.
        fermetureparcode = False
    End Sub

    Private Sub Frmmaj_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' Any close not started by this form's own code, such as the title bar button, ends the
        ' program instead of returning.
        If fermetureparcode = False Then End
    End Sub

    Private Sub Picture10_Click()
    End Sub

    Private Sub Frame4_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Frame4.MouseMove
        ' Moving over the frame background restores the resting colours of the three captions, the
        ' same colours Label4_MouseLeave sets.
        _Label4_0.BackColor = Color.MediumSeaGreen
        _Label4_1.BackColor = Color.IndianRed
        _Label4_2.BackColor = Color.Transparent
    End Sub
    Private Sub Label12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label12.Click
        'corrige un bug d'affichage du combobox
        Combo1.Focus()
        envoi_touche(115)
    End Sub
    Private Sub Label12_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label12.MouseMove
        eventSender.BackColor = Color.PaleTurquoise
    End Sub
    Private Sub Label3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label3.Click
        'reduire et afficher avancé
        If Label3.Text = "   Avancé ..." Then
            Label12.Left = 65
            Picture9.Visible = False
            _Option1_0.Visible = True
            _Option1_1.Visible = True
            Label11.Visible = True
            Label14.Visible = True
            Text3.Visible = True
            Label3.Text = "  Réduire ^"
        Else
            Label12.Left = Label5.Left
            Picture9.Visible = True
            ' Collapsing keeps a single letter but clears longer text, since typing is blocked
            ' while collapsed; checking _Option1_0 then switches back to Access and disables Text3
            ' through Option1_CheckedChanged.
            If Len(Combo1.Text) > 1 Then Combo1.Text = ""
            Label3.Text = "   Avancé ..."
            Label11.Visible = False
            _Option1_0.Checked = True
            _Option1_0.Visible = False
            _Option1_1.Visible = False
            Label14.Visible = False
            Text3.Visible = False
        End If
    End Sub
    Private Sub Label3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        Label3.BackColor = ColorTranslator.FromOle(&H80000003)
    End Sub
    Private Sub Label4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label4.Click
        Dim Index As Short = Label4.GetIndex(eventSender)
        ' Indexes 0, 1 and 2 forward to Command2 (update), BTinstal (reinstall) and BTquitter
        ' (quit), so a label and its button run the same code.
        Select Case Index
            Case 0
                Command2.PerformClick()
            Case 1
                BTinstal.PerformClick()
            Case 2
                BTquitter.PerformClick()
        End Select
    End Sub
    Private Sub Label4_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseMove
        Dim Index As Short = Label4.GetIndex(eventSender)
        ' The hovered caption gets a brighter colour, and the other two return to their resting
        ' MediumSeaGreen, IndianRed or Transparent.
        Select Case Index
            Case 0
                Label4(0).BackColor = Color.LimeGreen
                Label4(1).BackColor = Color.IndianRed
                Label4(2).BackColor = Color.Transparent
            Case 1
                Label4(0).BackColor = Color.MediumSeaGreen
                Label4(1).BackColor = Color.Red
                Label4(2).BackColor = Color.Transparent
            Case 2
                Label4(0).BackColor = Color.MediumSeaGreen
                Label4(1).BackColor = Color.IndianRed
                Label4(2).BackColor = Color.PaleTurquoise
        End Select
    End Sub
    Private Sub Label5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label5.Click
        Command9_Click(Command9, New System.EventArgs())
    End Sub
    Private Sub Label5_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label5.MouseMove
        eventSender.BackColor = Color.PaleTurquoise
    End Sub

    Private Sub Label6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label6.Click
        Dim Index As Short = Label6.GetIndex(eventSender)
        ' Indexes 0, 1 and 2 forward to Command1, Command3 and Command4.
        Select Case Index
            Case 0
                Command1.PerformClick()
            Case 1
                Command3.PerformClick()
            Case 2
                Command4.PerformClick()
        End Select

    End Sub
    Private Sub Label6_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label6.MouseMove
        Label6(0).BackColor = Color.Transparent
        Label6(1).BackColor = Color.Transparent
        Label6(2).BackColor = Color.Transparent
        eventSender.BackColor = Color.PaleTurquoise
    End Sub

    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
        ' CheckedChanged also fires for the button losing its check; only the newly checked one
        ' acts. Access (0) disables Text3 and shows Label7's workstation list; SQL (1) enables
        ' Text3 and hides that list.
        If eventSender.Checked Then
            Dim Index As Short = Option1.GetIndex(eventSender)
            Select Case Index
                Case 0
                    Text3.Enabled = False
                    Label7.Visible = True
                Case 1
                    Text3.Enabled = True
                    Label7.Visible = False
            End Select
            choix_bd_BTsuivant()
        End If
    End Sub
    Private Sub Option1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Option1.MouseMove
        ' Highlights only while the advanced panel is open, since the options are hidden
        ' otherwise.
        If _Option1_1.Visible Then
            eventSender.BackColor = Color.PaleTurquoise
        End If

    End Sub

    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        choix_bd_BTsuivant()
        ' The tooltip holds the check_list_poste result for the typed path, and Label7 repeats it;
        ' this runs on every keystroke.
        ToolTip1.SetToolTip(Label7, check_list_poste(Text1.Text))
        Label7.Text = "Postes existants : " & ToolTip1.GetToolTip(Label7)
    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        Command7.Enabled = False
        Text1.Text = UCase(Text1.Text)
        ' Repeats the Access-path test of choix_bd_BTsuivant when the box gains focus.
        If Strings.Right(Text1.Text, 15) = "\BD\IXRANIX.MDB" And Dir(Text1.Text) <> "" And Combo1.Text <> "" Then Command7.Enabled = True
    End Sub
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        Command7.Enabled = False
        Text1.Text = UCase(Text1.Text)
        ' Trimming before the suffix test lets a path typed with trailing spaces still match.
        Text1.Text = Trim(Text1.Text)
        If Strings.Right(Text1.Text, 15) = "\BD\IXRANIX.MDB" Then
            If Dir(Text1.Text) <> "" And Combo1.Text <> "" Then Command7.Enabled = True
        End If
    End Sub
    Private Sub Text3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.TextChanged
        choix_bd_BTsuivant()
    End Sub

    Private Sub Label6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.MouseLeave
        Label6(0).BackColor = Color.Transparent
        Label6(1).BackColor = Color.Transparent
        Label6(2).BackColor = Color.Transparent
    End Sub

    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.MouseLeave
        Label4(0).BackColor = Color.MediumSeaGreen
        Label4(1).BackColor = Color.IndianRed
        Label4(2).BackColor = Color.Transparent
    End Sub

    Private Sub Command2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command2.MouseEnter
        ' Hovering a button lights its matching Label4 caption just as a hover on the label itself
        ' does.
        Label4(0).BackColor = Color.LimeGreen
    End Sub

    Private Sub BTinstal_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTinstal.MouseEnter
        Label4(1).BackColor = Color.Red
    End Sub

    Private Sub BTquitter_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTquitter.MouseEnter
        Label4(2).BackColor = Color.PaleTurquoise
    End Sub

    Private Sub Command1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command1.MouseEnter
        ' Hovering Command1 or Command3 lights its matching Label6 caption; Label6_MouseLeave
        ' clears all three.
        Label6(0).BackColor = Color.PaleTurquoise
    End Sub

    Private Sub Command3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command3.MouseEnter
        Label6(1).BackColor = Color.PaleTurquoise
    End Sub

    Private Sub Command4_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command4.MouseEnter
        sender.BackColor = Color.PaleTurquoise
    End Sub


    Private Sub Label12_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label12.MouseLeave
        sender.BackColor = Color.Transparent
    End Sub

    Private Sub Option1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Option1.MouseLeave
        sender.BackColor = Color.Transparent
    End Sub

    Private Sub Label5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.MouseLeave
        sender.BackColor = Color.Transparent
    End Sub
End Class
