Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices
Imports Teleservices.BaseUtil

Partial Friend Class frmreparation
    Inherits System.Windows.Forms.Form

    ' Affichage de l'écran par l'aiguillage : menu de retour, bases choisies la dernière fois
    ' (enregistrées par Deactivate), état des boutons.
    Public Sub factivate()
        DebutFormActivate(Me)
        If Me.MdiParent IsNot Nothing Then NumFrmRetour = FrmMdi.maj_frm(Me, -1, FrmMdi.menu_vide.Name, True)
        lec_selection_base()
        maj_ecran()
        FinFormActivate(Me)
    End Sub

    Public Sub frmreparation_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FinFormUnload(Me)
    End Sub

    ' Le journal des traitements montre toujours sa dernière ligne.
    Private Sub TMessage_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TMessage.TextChanged
        TMessage.SelectionStart = Len(TMessage.Text)
        TMessage.ScrollToCaret()
    End Sub

    ' Case d'une base (r_base 0 à 7).
    Private Sub r_base_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles r_base.CheckedChanged
        Dim Index As Short = r_base.GetIndex(eventSender)
        r_base_Click(Index, r_base(Index).CheckState)
    End Sub

    ' Enregistre la ligne recopiée dans la table reconstruite ; une ligne que la base refuse
    ' (numéro déjà présent, valeur hors format) est abandonnée et notée dans les avertissements.
    Private Sub update_tb2(ByVal tb2 As DAO.Recordset)
        Try
            UpdateEnr(tb2, False)
        Catch ex As Exception
            tb2.CancelUpdate()
            ajout_warning(s_nom_table(tb2) & " n'est pas recopié(e) : " & ex.Message & CrLf, Nothing)
        End Try
    End Sub

    ' Réparation complète (r_complet) : la structuration enchaîne le chaînage (base patient
    ' cochée) puis le compactage, le chaînage enchaîne le compactage.
    Private Sub Automate_Reparation()
        If r_complet.CheckState = CheckState.Unchecked Then Exit Sub
        If Not BStructuration.Enabled AndAlso BChainage.Enabled Then
            bchainage_Click(BChainage, New System.EventArgs())
        ElseIf BCompactage.Enabled Then
            BCompactage_Click(BCompactage, New System.EventArgs())
        End If
    End Sub

    ' Listes personnelles (cache de la base locale) reconstruites depuis la base médicaments et
    ' la base commune.
    Private Sub maj_liste_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles maj_liste.Click
        maj_liste.Enabled = False
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ajouTMessage("Mise à jour des listes :" & CrLf, True)
        MajCacheBasemedEtBaseloc(True)
        ajouTMessage("Mise à jour des listes terminée" & CrLf & CrLf, Nothing)
        Cursor.Current = System.Windows.Forms.Cursors.Default
        maj_liste.Enabled = True
    End Sub

    ' Remet dans la base des consultations celles de l'ancienne base (le fichier .old laissé par
    ' le chaînage) qui n'y sont plus, quand leur patient existe.
    Private Sub btRecupConsult_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btRecupConsult.Click
        Dim nomOld As String = Strings.Left(NomCompletBaseConsult, Len(NomCompletBaseConsult) - 3) & "old"
        Dim dbOld As DAO.Database = Nothing, dbNew As DAO.Database = Nothing, dbPat As DAO.Database = Nothing, dbCom As DAO.Database = Nothing
        Dim tbOld As DAO.Recordset = Nothing, tbNew As DAO.Recordset = Nothing, tbPat As DAO.Recordset = Nothing
        Dim er As String = ""
        Dim nb As Integer

        If Not TestPresenceFichier(nomOld, "", Nothing) Then
            ajouTMessage("Pas d'ancienne base des consultations : " & nomOld & CrLf & CrLf, True)
            Exit Sub
        End If
        If r_complet.CheckState = CheckState.Unchecked Then
            If MsgBox(" Confirmez vous la récupération des consultations de " & nomOld & " ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Teltarex") <> MsgBoxResult.Yes Then Exit Sub
        End If

        btRecupConsult.Enabled = False
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        FermerBasesTeltarex()
        init_warning()
        entete_warning = "Récupération des consultations"
        ajouTMessage("Récupération des consultations de " & nomOld & " :" & CrLf, True)

        OuvertureBase(dbOld, nomOld, db_exclusif, False, False, "")
        OuvertureBase(dbNew, NomCompletBaseConsult, db_exclusif, False, False, "")
        OuvertureBase(dbPat, NomCompletBasePat, db_exclusif, False, False, "")
        ' ControleConsult checks the doctor of each consultation in tbMedecin, as the chaining does.
        OuvertureBase(dbCom, NomCompletBaseCom, db_exclusif, False, False, "")
        OuvertureTable(dbCom, tbMedecin, "medecin_base", 4, False, "")
        OuvertureTable(dbOld, tbOld, "consult_data", 4, False, "")
        OuvertureTable(dbNew, tbNew, "consult_data", 0, False, "")
        OuvertureTable(dbPat, tbPat, "patient_data", 0, False, "")
        IndexEnr(tbOld, "num")
        IndexEnr(tbNew, "num")
        IndexEnr(tbPat, "num")

        InitProgressBar(tbOld.RecordCount, ProgressBar, 0)
        t_table.Text = "consult_data"
        SeekEnr(tbOld, ">", 1, Nothing, Nothing, Nothing, Nothing)
        While Not (tbOld.EOF Or tbOld.NoMatch)
            If tbOld.Fields("num").Value <> tbOld.Properties("sep_demo").Value Then
                If Not SeekEnr(tbNew, "=", tbOld.Fields("num").Value, Nothing, Nothing, Nothing, Nothing) Then
                    If SeekEnr(tbPat, "=", tbOld.Fields("num_patient").Value, Nothing, Nothing, Nothing, Nothing) Then
                        AddNewEnr(tbNew, 0)
                        CopieChamps(tbOld, tbNew)
                        ' Elle garde son numéro, celui de ses documents (num_consult).
                        tbNew.Fields("num").Value = tbOld.Fields("num").Value
                        If Not ControleConsult(tbNew, er) Then
                            ajout_warning(s_nom_table(tbNew) & " est erroné :  " & er & CrLf, Nothing)
                        End If
                        update_tb2(tbNew)
                        nb = nb + 1
                    End If
                End If
            End If
            IncProgressBar(ProgressBar)
            System.Windows.Forms.Application.DoEvents()
            tbOld.MoveNext()
        End While

        tbOld.Close()
        tbNew.Close()
        tbPat.Close()
        dbOld.Close()
        dbNew.Close()
        dbPat.Close()
        dbCom.Close()

        ajouTMessage(s_tab1 & nb & " consultation(s) récupérée(s)" & CrLf & "Récupération terminée" & CrLf & CrLf, Nothing)
        Cursor.Current = System.Windows.Forms.Cursors.Default
        btRecupConsult.Enabled = True
    End Sub

End Class
