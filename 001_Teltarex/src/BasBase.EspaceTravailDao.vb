Option Compare Text

Imports Teleservices.BaseUtil
Imports Teleservices.UpgradeSupport

''' <summary>
''' Espace de travail DAO (Teltarex.mda), positionnement par numéro, fermeture des bases et
''' reprise des erreurs DAO.
''' </summary>
Partial Module BasBase

    Public CptErrDao As Integer

    Public Sub InitConst()
        With BasSysteme.Parametres.Ecran
            .k = 1
            .K1 = 1
            .K2 = 1
            .Rapport = Screen.PrimaryScreen.Bounds.Width / Screen.PrimaryScreen.Bounds.Height
            .MdiHeight = Screen.PrimaryScreen.WorkingArea.Height
            .MdiWidth = Screen.PrimaryScreen.WorkingArea.Width
            .NamePolice = "Arial"
            .NamePoliceChasseFixe = "Courier new"
        End With
        BasChaine.CrLf = vbCrLf
        BasChaine.Lf = vbLf
        BasChaine.Tabul = vbTab
        BasChaine.FlgPhaseEuro = BasChaine.CalculIdPhase(Today) = BasChaine.IdPhaseEuro
        BasSysteme.Parametres.Imprimante.NamePolice = "Arial"
        BasSysteme.Parametres.Imprimante.NamePoliceChasseFixe = "Courier new"
        BasSysteme.Parametres.KLoupe = 1
        MajDateEtHeureJour()
    End Sub

    ' Ouvre l'espace de travail sur le fichier système Teltarex.mda.
    Public Sub InitWorkTeltarex()
        zzzFermeWork(zzzWork)
        DAODBEngine_definst.SystemDB = NomCompletTeltarexMda
        zzzWork = DAODBEngine_definst.CreateWorkspace("Teltarex", "admin", "")
    End Sub

    Public Sub zzzFermeWork(ByRef ws As DAO.Workspace)
        If ws Is Nothing Then Exit Sub
        Try
            ws.Close()
        Catch ex As Exception
        End Try
        ws = Nothing
    End Sub

    Public Sub zzzFermeBase(ByRef db As DAO.Database)
        If db Is Nothing Then Exit Sub
        Try
            db.Close()
        Catch ex As Exception
        End Try
        db = Nothing
    End Sub

    Public Sub zzzOuvertureBase(ByRef db As DAO.Database, ByVal NomCompletBase As String, Optional ByVal FlgExclusif As Boolean = False, Optional ByVal FlgLectureSeule As Boolean = False)
        Try
            db = DAODBEngine_definst.OpenDatabase(NomCompletBase, FlgExclusif, FlgLectureSeule)
        Catch ex As Exception
            MssgErreur("Ouverture de la base " & NomCompletBase & " impossible :" & CrLf & ex.Message)
        End Try
    End Sub

    Public Function TestPresenceTable(ByRef db As DAO.Database, ByVal NomTable As String) As Boolean
        For Each tdef As DAO.TableDef In db.TableDefs
            If tdef.Name = NomTable Then Return True
        Next
        Return False
    End Function

    ' Numéro suivant le plus grand num de la table.
    Public Function zzzAutoNum(ByRef tb As DAO.Recordset) As Integer
        Dim c As DAO.Recordset = tb.Clone
        Dim n As Integer = 0
        If c.Type = DAO.RecordsetTypeEnum.dbOpenTable Then IndexEnr(c, "num")
        Do While Not c.EOF
            If c.Fields("num").Value > n Then n = c.Fields("num").Value
            c.MoveNext()
        Loop
        c.Close()
        Return n + 1
    End Function

    ''' <summary>
    ''' Place tb sur l'enregistrement de numéro NumEnr (index "num" d'une table, recherche sinon).
    ''' Quand il manque : IdErreurSelEnrTbMessageEtEnr0 prévient et se place sur l'enregistrement
    ''' 0, IdErreurSelEnrTbMessage prévient seulement, IdErreurSelEnrTbEnr0 se place sur
    ''' l'enregistrement 0 sans rien dire, IdErreurSelEnrTb ne fait rien.
    ''' </summary>
    Public Function SelEnrTb(ByVal NumEnr As Integer, ByRef tb As DAO.Recordset, Optional ByVal IdErreur As Short = IdErreurSelEnrTbMessageEtEnr0, Optional ByVal msg As String = "") As Boolean
        If tb.Type = DAO.RecordsetTypeEnum.dbOpenTable Then
            IndexEnr(tb, "num")
            tb.Seek("=", NumEnr)
        Else
            tb.FindFirst("num = " & NumEnr)
        End If
        SelEnrTb = Not tb.NoMatch
        If SelEnrTb Then Exit Function

        If IdErreur = IdErreurSelEnrTbMessageEtEnr0 Or IdErreur = IdErreurSelEnrTbMessage Then
            MssgErreur("Enregistrement n° " & NumEnr & " introuvable dans " & tb.Name & CrLf & msg)
        End If
        If IdErreur = IdErreurSelEnrTbMessageEtEnr0 Or IdErreur = IdErreurSelEnrTbEnr0 Then
            If tb.Type = DAO.RecordsetTypeEnum.dbOpenTable Then
                tb.Seek("=", 0)
            Else
                tb.FindFirst("num = 0")
            End If
        End If
    End Function

    ''' <summary>
    ''' Recopie dans tbDest les enregistrements de tbSource dont le num va de NumDebut à NumFin.
    ''' Mode 1 : met à jour ou ajoute, sauf les num 0, 1 et sep_demo ; mode 2 : ajoute ceux que
    ''' tbDest n'a pas ; mode 3 : reprend seulement le champ annule de ceux que tbDest a déjà.
    ''' </summary>
    Private Sub zzzCopieTable(ByRef tbSource As DAO.Recordset, ByRef tbDest As DAO.Recordset, ByVal Mode As Short, ByVal NumDebut As Integer, ByVal NumFin As Integer, Optional ByRef AfficheNomTable As TextBox = Nothing, Optional ByRef ProgressBar As ProgressBar = Nothing)
        Dim SepDemo As Integer = 0
        Try
            SepDemo = tbSource.Properties("sep_demo").Value
        Catch ex As Exception
        End Try
        If AfficheNomTable IsNot Nothing Then AfficheNomTable.Text = tbDest.Name : AfficheNomTable.Refresh()
        If Not tbSource.EOF Then tbSource.MoveLast() : tbSource.MoveFirst()
        If ProgressBar IsNot Nothing Then ProgressBar.Maximum = Math.Max(1, tbSource.RecordCount) : ProgressBar.Value = 0
        Do While Not tbSource.EOF
            Dim num As Integer = tbSource.Fields("num").Value
            If num >= NumDebut And num <= NumFin And Not (Mode = 1 And (num <= 1 Or num = SepDemo)) Then
                Dim present As Boolean = SelEnrTb(num, tbDest, IdErreurSelEnrTb, "")
                Select Case Mode
                    Case 1, 2
                        If Not present Then
                            tbDest.AddNew()
                        ElseIf Mode = 1 Then
                            tbDest.Edit()
                        End If
                        If Not present Or Mode = 1 Then
                            CopieChamps(tbSource, tbDest)
                            tbDest.Update()
                        End If
                    Case 3
                        If present Then
                            tbDest.Edit()
                            tbDest.Fields("annule").Value = tbSource.Fields("annule").Value
                            tbDest.Update()
                        End If
                End Select
            End If
            If ProgressBar IsNot Nothing Then ProgressBar.Value = Math.Min(ProgressBar.Maximum, ProgressBar.Value + 1)
            tbSource.MoveNext()
        Loop
    End Sub

    Public Function LibelleErr() As String
        Return "   - Erreur " & Err.Number & " : " & Err.Description & CrLf
    End Function

    ' Erreur DAO en cours : vrai quand l'opération doit être refaite (voir ErrDao).
    Public Function ErrDaoNew(ByRef msg As String, ByRef ok_msgDeja As Boolean) As Boolean
        Dim NumErr As Integer = Err.Number
        Dim Libelle As String = Err.Description
        ErrDaoNew = ErrDao(NumErr, Libelle, msg, True, msg)
        ok_msgDeja = ErrDaoNew
    End Function

    ' Attente avant de refaire un accès refusé par un autre poste.
    Public Sub AttenteReseauErrDao(ByVal ms As Integer)
        If FlgBeepAttenteReseau Then Beep()
        Tempo(ms)
    End Sub

End Module
