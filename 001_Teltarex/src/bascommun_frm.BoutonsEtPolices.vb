Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility

''' <summary>
''' Parties communes des fenêtres : affichage, liste des enregistrements (cnom), boutons,
''' taille des polices et clés de Controles.ini.
''' </summary>
Partial Module bascommun_frm

    ' Affiche f : une fenêtre fille de FrmMdi s'ouvre dans la fenêtre principale, une autre en
    ' boîte de dialogue sauf si FlgNongModale. FrmTagLoad donne le numéro d'écran (Tag) lu par
    ' maj_frm ; le factivate de la fenêtre est appelé une fois affichée.
    Public Sub zzzAffichageFrm(ByRef f As Form, Optional ByRef FrmTagLoad As Object = Nothing, Optional ByRef FlgNongModale As Boolean = False)
        If f Is Nothing Then Exit Sub
        Dim fenetre As Form = f
        Dim code As String = ""
        If FrmTagLoad IsNot Nothing AndAlso Not IsDBNull(FrmTagLoad) Then code = CStr(FrmTagLoad)
        Cursor.Current = Cursors.WaitCursor
        FormTagLoad = code
        If code <> "" Then f.Tag = code
        Try
            If f.MdiParent IsNot Nothing Then
                ' Activate d'abord : Mono ne change de fenêtre active (Deactivate, Activated) que pour une
                ' fenêtre qui n'est pas déjà devant ; il la met alors en tête de liste sans la passer devant
                ' à l'écran, d'où SendToBack puis BringToFront.
                f.Show()
                f.Activate()
                f.SendToBack()
                f.BringToFront()
                AppelFactivate(f)
            ElseIf FlgNongModale Then
                f.Show()
                AppelFactivate(f)
            Else
                Dim h As EventHandler = Sub(s As Object, e As EventArgs) AppelFactivate(fenetre)
                ' Une fenêtre modale que son code cache (Hide) rend la main comme fermée par Annuler :
                ' Mono, sans cela, laisse désactivées les autres fenêtres.
                Dim cache As EventHandler = Sub(s As Object, e As EventArgs) If Not fenetre.Visible AndAlso fenetre.Modal AndAlso fenetre.DialogResult = DialogResult.None Then fenetre.DialogResult = DialogResult.Cancel
                AddHandler f.Shown, h
                AddHandler f.VisibleChanged, cache
                f.ShowDialog()
                RemoveHandler f.Shown, h
                RemoveHandler f.VisibleChanged, cache
            End If
        Finally
            FormTagLoad = ""
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub AppelFactivate(ByVal f As Form)
        Dim m As Reflection.MethodInfo = f.GetType().GetMethod("factivate", Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase, Nothing, Type.EmptyTypes, Nothing)
        If m IsNot Nothing Then m.Invoke(f, Nothing)
    End Sub

    ' Nouvel enregistrement choisi dans la liste cnom : n_data prend son numéro (1 sans choix : un
    ' nouvel enregistrement, comme le veut la seconde touche « - » de commun_cnom_keydown).
    Public Sub commun_cnom_click(ByRef f As Object)
        With f
            If .cnom.SelectedIndex < 0 Then
                .n_data = 1
            Else
                .n_data = VB6.GetItemData(.cnom, .cnom.SelectedIndex)
            End If
        End With
    End Sub

    ' Prépare la saisie d'un nouvel enregistrement : n_data 1, que maj_enr des fenêtres crée.
    Public Sub commun_ajoute_click(ByRef f As Object)
        With f
            If Not .ajoute.Enabled Then Exit Sub
            AjouteJournal("- - - - - Ajoute : " & .Name & " - - - - - - -" & CrLf, False)
            .cnom.SelectedIndex = -1
            .n_data = 1
            .maj_ecran()
        End With
    End Sub

    ' Une touche referme l'aide (t_aide) de la fenêtre active.
    Public Sub commun_aide_keydown(ByRef KeyCode As Short)
        Dim f As Object = My.Forms.FrmMdi.ActiveMdiChild
        If f Is Nothing Then Exit Sub
        On Error Resume Next
        f.t_aide.Visible = False
        KeyCode = 0
    End Sub

    ' Etat commun des boutons : navigation dans la liste, et ajout, effacement, enregistrement
    ' selon la protection et l'enregistrement courant. Chaque fenêtre le complète ensuite.
    Public Sub CommunMajBoutonsFrm(ByRef f As Object)
        Dim protege As Boolean
        On Error Resume Next
        With f
            protege = CBool(.protection.value)
            .bouton_doc_debut.Enabled = .cnom.SelectedIndex < .cnom.Items.Count - 1
            .bouton_doc_precedent.Enabled = .cnom.SelectedIndex < .cnom.Items.Count - 1
            .bouton_doc_fin.Enabled = .cnom.SelectedIndex > 0
            .bouton_doc_suivant.Enabled = .cnom.SelectedIndex > 0
            .enregistre.Enabled = Not protege And .ModeForm <> IdModeFormEdit
            .efface.Enabled = Not protege And .n_data > 1 And .ModeForm <> IdModeFormEdit
            .ajoute.Enabled = .n_data > 1 And .ModeForm <> IdModeFormEdit
        End With
    End Sub

    ' Boutons des fenêtres de la nouvelle présentation (FrmOrdonnance).
    Public Sub CommunMajNouveauBoutonsFrm(ByRef f As Object)
        On Error Resume Next
        With f
            .BEnregistrer.Enabled = .ModeForm <> IdModeFormEdit
            .BSupprimer.Enabled = .ModeForm <> IdModeFormEdit
        End With
    End Sub

    ' Facteur d'agrandissement de l'affichage (96 points par pouce pour 1).
    Public Function getScreenScale(ByVal Ecran As Screen, ByVal Handle As IntPtr) As Double
        Using g As Graphics = Graphics.FromHwnd(Handle)
            Return g.DpiX / 96
        End Using
    End Function

    ' Clé d'un contrôle dans Controles.ini : "fenêtre.contrôle".
    Public Function NomFrmControleIndex(ByVal Controle As Object) As String
        Dim f As Form = CType(Controle, Control).FindForm()
        Return If(f Is Nothing, "", f.Name & ".") & Controle.Name
    End Function

    ' + et - du pavé numérique changent la taille de la police du contrôle, gardée dans
    ' Controles.ini.
    Public Sub GestionFontSize(ByRef Controle As Object, ByRef KeyCode As Short, Optional ByVal Pas As Single = 1)
        Dim taille As Single = Controle.Font.SizeInPoints
        Select Case KeyCode
            Case Keys.Add : taille += Pas
            Case Keys.Subtract : taille -= Pas
            Case Else : Exit Sub
        End Select
        If taille < 6 Then Exit Sub
        Controle.Font = VB6.FontChangeSize(Controle.Font, taille)
        If NomCompletControleIni <> "" Then EcritureFichierIni(taille, "Font.size", NomFrmControleIndex(Controle), NomCompletControleIni)
        KeyCode = 0
    End Sub

    ' Garde le numéro d'un enregistrement créé pendant la session : mem_n(0) en tient le compte.
    Public Sub ajout_n(ByVal n As Integer, ByRef mem_n() As Integer)
        ReDim Preserve mem_n(mem_n(0) + 1)
        mem_n(0) += 1
        mem_n(mem_n(0)) = n
    End Sub

End Module
