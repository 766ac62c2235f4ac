' A file and directory picker dialog that talks to its caller through the shared tampon array. At
' load, tampon(0) gives the mode ("ouvrir", "enregistrer", "fichier" or "repertoire"), and a
' non-empty tampon(1) preselects a drive, directory and file. Changes cascade from Drive to
' Dir_Renamed to the File list to nom_fichier, and every edit of nom_fichier re-runs
' maj_boutons_frm, which decides whether OK is enabled. OK sets tampon(0) to "ok" and tampon(1) to
' the chosen path, while Cancel leaves tampon(0) empty. Option Compare Text makes the mode tests
' and file-name matching case-insensitive.
Option Compare Text
Friend Class frmrepertoire
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mode copied from tampon(0) in Load and tested by maj_boutons_frm and ok_Click.
    ''' </summary>
    Dim f_repertoire As String
    ''' <summary>
    ''' Set by maj_boutons_frm in save mode when the target file has a non-zero length; ok_Click
    ''' then asks before overwriting.
    ''' </summary>
    Dim flg_existe As Boolean
    ''' <summary>
    ''' Appended to the typed name to build the list pattern, so "rap" with "*.txt" lists
    ''' "rap*.txt".
    ''' </summary>
    Dim Filtre As String

    Public KEcran As Double
    Public KEcranHorizontal As Double
    Private Sub maj_boutons_frm()

        Dim file_num As Short

        ' While flg_maj_ecran is set, the method returns without touching OK or flg_existe.
        If flg_maj_ecran Then
            Exit Sub
        End If

        ok.Enabled = True

        flg_existe = False

        ' A typed path is split, so "C:\data\x.txt" gives nom_dir "C:\data\" and nom_fichier
        ' "x.txt". Writing nom_fichier re-raises TextChanged, so this method runs again on the
        ' bare name. If the full path is a directory, the dialog navigates into it.
        If nom_fichier.Text.Contains("\") Or nom_fichier.Text.Contains("/") Then
            nom_dir.Text = IO.Path.GetDirectoryName(nom_fichier.Text) & "\"
            nom_fichier.Text = IO.Path.GetFileName(nom_fichier.Text)
            If (IO.Directory.Exists(nom_dir.Text & nom_fichier.Text)) Then
                nom_dir.Text = nom_dir.Text & nom_fichier.Text & "\"
                nom_fichier.Text = ""
                Dir_Renamed.Path = nom_dir.Text
            End If
        End If

        ' Directory mode keeps OK enabled with no file check.
        If f_repertoire = "repertoire" Then
            Exit Sub
        End If
        If f_repertoire = "enregistrer" Then

            File.Pattern = nom_fichier.Text & Filtre
            File.Refresh()
            file_num = FreeFile()

            If Len(nom_fichier.Text) = 0 Or Len(nom_dir.Text) = 0 Then
                ok.Enabled = False
                Exit Sub
            End If
            Try
                ' FileLen throws for a missing file, and the catch leaves flg_existe False, so new
                ' names stay accepted. An empty existing file gets no overwrite prompt.
                If FileLen(nom_dir.Text & nom_fichier.Text) > 0 Then
                    flg_existe = True
                End If
            Catch ex As Exception
                File.Pattern = nom_fichier.Text & Filtre
                File.Refresh()
            End Try
        Else
            File.Pattern = nom_fichier.Text & Filtre
            File.Refresh()
            file_num = FreeFile()

            If nom_fichier.Text = "" Then
                ok.Enabled = False
                Exit Sub
            End If
            Try
                ' In the other modes, OK stays enabled only if the file can be opened for reading.
                FileOpen(file_num, nom_dir.Text & nom_fichier.Text, OpenMode.Input)
                FileClose(file_num)
            Catch ex As Exception

                ok.Enabled = False
                Exit Sub
            End Try
        End If

    End Sub
    Private Sub annule_frm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule_frm.Click
        ' An empty tampon(0) tells the caller nothing was chosen.
        tampon(0) = ""
        Me.Close()
    End Sub

    Private Sub Dir_Renamed_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dir_Renamed.Change
        File.Path = Dir_Renamed.Path
        nom_dir.Text = Dir_Renamed.Path & "\"
        ' Clearing the name re-runs maj_boutons_frm through TextChanged.
        nom_fichier.Text = ""
        File.Refresh()
    End Sub

    Private Sub Drive_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Drive.SelectedIndexChanged
        Dim S As String
        S = Dir_Renamed.Path
        ' If the drive cannot be read, the error is shown and the previous drive and path are
        ' restored.
        On Error GoTo L0
        Dir_Renamed.Path = Drive.Drive
        Exit Sub
L0: 
        MsgBox(Err.Description, MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Teltarex")
        Drive.Drive = S
        Dir_Renamed.Path = S
    End Sub

    Private Sub fichier_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fichier.TextChanged
        On Error Resume Next
        ' fichier works as a filter box, and errors from a bad pattern are ignored.
        File.Pattern = fichier.Text & Filtre
        File_SelectedIndexChanged(File, New System.EventArgs())
    End Sub

    Private Sub File_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles File.SelectedIndexChanged

        If File.SelectedIndex > -1 Then
            nom_fichier.Text = File.Items(File.SelectedIndex)
        End If
    End Sub

    Private Sub File_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles File.DoubleClick
        If ok.Enabled Then
            ok_Click(ok, New System.EventArgs())
        End If
    End Sub

    Public Sub frmrepertoire_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        ' maj_boutons_frm runs on every activation, so OK reflects files changed while the dialog
        ' was in the background.
        DebutFormActivate(Me)
        FinFormActivate(Me, False)

        maj_boutons_frm()

        If nom_fichier.Visible Then
            nom_fichier.Focus()
        End If
        ' 9999 is past any realistic length and is clamped, which puts the caret at the end of the
        ' name.
        nom_fichier.SelectionStart = 9999

    End Sub

    Public Sub frmrepertoire_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        Dim tc As Short
        Dim deb As Short
        Dim sp(2) As String
        Dim c_finf As String
        Dim c_finn As String
        Dim n As Short

        DebutFormLoad(Me, False)

        f_repertoire = tampon(0)
        nom_fichier.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
        nom_fichier.ReadOnly = False

        ' Load falls back to "*.*" only when set_filtre has not supplied a filter.
        If Filtre = "" Then Filtre = "*.*"

        Select Case f_repertoire
            Case "ouvrir"
                Me.Text = "Ouvrir un fichier"
            Case "enregistrer"
                nom_fichier.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                nom_fichier.ReadOnly = False
                Me.Text = "Enregistrer sous"

            Case "fichier"
                Me.Text = "Recherche d'un fichier"

            Case "repertoire"
                Me.Text = "Recherche d'un répertoire"
                lfichier.Visible = False
                fichier.Visible = False
                nom_fichier.Visible = False
                File.Visible = False

            Case Else
                ' Any other mode is passed to sp_arret.
                sp_arret(id_arret, "Form_Load")

        End Select

        fichier.Text = ""


        ' Setting the index to -1 and back forces Drive_SelectedIndexChanged, which re-syncs
        ' Dir_Renamed with the drive.
        tc = Drive.SelectedIndex
        Drive.SelectedIndex = -1
        Drive.SelectedIndex = tc

        nom_dir.Text = Dir_Renamed.Path & "\"

        ' For "C:\data\sub\x.txt": deb is 3, so sp(0) is "C:" and c_finf is "data\sub\x.txt". The
        ' loop reduces c_finn to "x.txt", sp(1) becomes Mid(c_finf, 1, 14-5-1) = "data\sub", and
        ' sp(2) is "x.txt".
        If Not (tampon(1) = "") Then
            c_finf = tampon(1)
            deb = InStr(c_finf, "\")
            If deb > 0 Then
                sp(0) = Mid(c_finf, 1, deb - 1)
                c_finf = Mid(c_finf, deb + 1)
            End If
            c_finn = c_finf

            Do Until deb = 0
                deb = InStr(c_finn, "\")
                If deb > 0 Then c_finn = Mid(c_finn, deb + 1)
            Loop

            If Len(c_finf) - Len(c_finn) > 0 Then sp(1) = Mid(c_finf, 1, Len(c_finf) - Len(c_finn) - 1)
            sp(2) = c_finn

            ' An invalid preset path is ignored, leaving the current drive and directory.
            On Error Resume Next
            Drive.Drive = sp(0)
            Dir_Renamed.Path = "\" & sp(1)
            File.Refresh()

            If sp(2) <> "" Then
                For n = 0 To File.Items.Count - 1
                    ' The match ignores case because of Option Compare Text.
                    If File.Items(n) = sp(2) Then
                        File.SelectedIndex = n
                        Exit For
                    End If
                Next n
            End If
            On Error GoTo 0
        End If
    End Sub

    Public Sub frmrepertoire_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        FinFormUnload(Me)
    End Sub


    Private Sub nom_fichier_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles nom_fichier.TextChanged
        maj_boutons_frm()
    End Sub

    Private Sub nom_fichier_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles nom_fichier.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Typing clears the list selection so File_SelectedIndexChanged does not overwrite the
        ' typed name.
        File.SelectedIndex = -1
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
        tampon(0) = ""
        If ok.Enabled = True Then
            ' Declining the overwrite closes the dialog with tampon(0) empty, the same result as
            ' Cancel.
            If f_repertoire = "enregistrer" And flg_existe = True Then
                If MsgBox("Le fichier " & nom_dir.Text & nom_fichier.Text & " existe déjà" & CrLf & "Voulez vous le remplacer ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Enregistrer sous ....") <> MsgBoxResult.Yes Then
                    Me.Close()
                    Exit Sub
                End If
            End If
            tampon(0) = "ok"
            ' Directory mode returns nom_dir, which keeps its trailing backslash.
            If f_repertoire = "repertoire" Then
                tampon(1) = nom_dir.Text
            Else
                tampon(1) = nom_dir.Text & nom_fichier.Text
            End If
        End If
        Me.Close()
    End Sub


    Public Sub set_filtre(ByRef pFiltre As String)
        Filtre = pFiltre
    End Sub

    Public Sub frmrepertoire_Deactivate(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Deactivate
        FinFormDeactivate(Me, "")
    End Sub

End Class
