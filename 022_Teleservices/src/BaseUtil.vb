Option Compare Text
Imports System.IO

''' <summary>
''' Opening of the bases and tables of the programs, and the record operations they all go
''' through (index, seek, edit, add, update), with the schema helpers and the progress bars.
''' </summary>
Public Module BaseUtil

    ''' <summary>
    ''' Number of retries of a DAO operation refused by a lock of another station.
    ''' </summary>
    Public MaxCptErrDao As Integer = 10
    Public FlgBeepAttenteReseau As Boolean = False

    ''' <summary>
    ''' The program's DAO workspace (Teltarex's InitWorkTeltarex creates it, FermeWork closes it):
    ''' OuvertureBase opens the bases in it, so that closing it closes them; in the engine's
    ''' default workspace while there is none.
    ''' </summary>
    Public zzzWork As DAO.Workspace

    Public Enum checkChampEnum
        exist
        differentType
        notExist
        ''' <summary>
        ''' The field was missing and has been created (the same as notExist).
        ''' </summary>
        changé = notExist
    End Enum

    ''' <summary>
    ''' Opens a base (exclusively when FlgOuvExclusive is set); sNumPassword is the password of
    ''' the base. Returns False when it cannot be opened, with a message unless FlgSansMessage.
    ''' </summary>
    Public Function OuvertureBase(ByRef db As DAO.Database, ByVal NomBase As String, Optional ByVal FlgOuvExclusive As Boolean = False, Optional ByVal FlgCorrectionAuto As Boolean = False, Optional ByVal FlgSansMessage As Boolean = False, Optional ByVal sNumPassword As String = "") As Boolean
        Try
            Dim connect As String = ""
            If sNumPassword <> "" Then connect = ";pwd=" & sNumPassword
            If Not File.Exists(NomBase) Then
                If Not FlgSansMessage Then MssgErreur("Base introuvable : " & NomBase)
                Return False
            End If
            If zzzWork Is Nothing Then
                db = UpgradeSupport.DAODBEngine_definst.OpenDatabase(NomBase, FlgOuvExclusive, False, connect)
            Else
                db = zzzWork.OpenDatabase(NomBase, FlgOuvExclusive, False, connect)
            End If
            Return True
        Catch ex As Exception
            If Not FlgSansMessage Then MssgErreur("Ouverture de la base " & NomBase & " impossible : " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens a table of db: as a table (type 0 or dbOpenTable, which Seek needs), or as a dynaset
    ''' or snapshot of the whole table; NomIndex sets the current index of a table.
    ''' </summary>
    Public Function OuvertureTable(ByRef db As DAO.Database, ByRef tb As DAO.Recordset, ByVal NomTable As String, Optional ByVal TypeOuverture As Integer = 0, Optional ByVal FlgLectureSeule As Boolean = False, Optional ByVal NomIndex As String = "") As Boolean
        Try
            ' Type 4, the callers' reading mode, is a table too: they set its index and Seek on it.
            Dim type As DAO.RecordsetTypeEnum = If(TypeOuverture = 0 Or TypeOuverture = 4, DAO.RecordsetTypeEnum.dbOpenTable, CType(TypeOuverture, DAO.RecordsetTypeEnum))
            If FlgLectureSeule Then
                tb = db.OpenRecordset(NomTable, type, DAO.RecordsetOptionEnum.dbReadOnly)
            Else
                tb = db.OpenRecordset(NomTable, type)
            End If
            If NomIndex <> "" Then tb.Index = NomIndex
            Return True
        Catch ex As Exception
            MssgErreur("Ouverture de la table " & NomTable & " impossible : " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets the index Seek uses; its name lists its fields ("num_patient-num_var").
    ''' </summary>
    Public Sub IndexEnr(ByRef tb As DAO.Recordset, ByVal NomIndex As String)
        tb.Index = NomIndex
    End Sub

    ''' <summary>
    ''' Seeks on the current index with the comparison ("=", "&gt;=", "&lt;="...) and as many key
    ''' values as the index has fields; True when a record was found.
    ''' </summary>
    Public Function SeekEnr(ByRef tb As DAO.Recordset, ByVal Comparaison As String, ByVal Cle1 As Object, Optional ByVal Cle2 As Object = Nothing, Optional ByVal Cle3 As Object = Nothing, Optional ByVal Cle4 As Object = Nothing, Optional ByVal Cle5 As Object = Nothing) As Boolean
        Dim cles As New List(Of Object)
        For Each c As Object In {Cle2, Cle3, Cle4, Cle5}
            If c Is Nothing Then Exit For
            cles.Add(c)
        Next
        tb.Seek(Comparaison, Cle1, cles.ToArray())
        Return Not tb.NoMatch
    End Function

    ''' <summary>
    ''' Edits record NumEnr (field num) when given, the current record otherwise: after AddNew and
    ''' Update the current record is still the one before, so the number is sought first.
    ''' </summary>
    Public Sub EditEnr(ByRef tb As DAO.Recordset, Optional ByVal NumEnr As Object = Nothing)
        If NumEnr IsNot Nothing AndAlso (tb.EOF OrElse tb.BOF OrElse CInt(tb.Fields("num").Value) <> CInt(NumEnr)) Then
            If tb.Type = DAO.RecordsetTypeEnum.dbOpenTable Then
                tb.Index = "num"
                tb.Seek("=", NumEnr)
            Else
                tb.FindFirst("num = " & CInt(NumEnr))
            End If
        End If
        tb.Edit()
    End Sub

    Public Sub AddNewEnr(ByRef tb As DAO.Recordset, Optional ByVal NumEnr As Object = Nothing)
        tb.AddNew()
    End Sub

    ''' <summary>
    ''' Writes the record and gives its number (field num): a new record has it from AddNew, as Jet
    ''' gives its counter; 0 for a table without num.
    ''' </summary>
    Public Function UpdateEnr(ByRef tb As DAO.Recordset, Optional ByVal FlgMessage As Boolean = True) As Integer
        Dim num As Integer = 0
        For Each champ As DAO.Field In tb.Fields
            If String.Compare(champ.Name, "num", True) = 0 Then num = CInt(zerosinull(champ.Value)) : Exit For
        Next
        tb.Update()
        Return num
    End Function

    ''' <summary>
    ''' Copies into tbDestination the values of the fields both records have.
    ''' </summary>
    Public Sub CopieChamps(ByRef tbSource As DAO.Recordset, ByRef tbDestination As DAO.Recordset)
        For Each champ As DAO.Field In tbSource.Fields
            For Each dest As DAO.Field In tbDestination.Fields
                If dest.Name = champ.Name Then
                    If (dest.Attributes And DAO.FieldAttributeEnum.dbAutoIncrField) = 0 Then dest.Value = champ.Value
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Copies the rows of a table of one base into a table of another (which is created with the
    ''' fields of the first when it is missing).
    ''' </summary>
    Public Sub CopieTable(ByVal NomBaseSource As String, ByVal NomTableSource As String, ByVal NomBaseDestination As String, ByVal NomTableDestination As String, Optional ByVal IdDuplique As Integer = 0, Optional ByVal NumDebut As Integer = 0, Optional ByVal NumFin As Integer = Integer.MaxValue, Optional ByVal ProgressBar1 As ProgressBar = Nothing, Optional ByVal ProgressBar2 As ProgressBar = Nothing)
        Dim dbSource As DAO.Database = Nothing
        Dim dbDest As DAO.Database = Nothing
        If Not OuvertureBase(dbSource, NomBaseSource) Then Exit Sub
        If Not OuvertureBase(dbDest, NomBaseDestination) Then dbSource.Close() : Exit Sub
        Try
            If Not checkExistTable(dbDest, NomTableDestination, False) Then
                Dim tdf As DAO.TableDef = dbDest.CreateTableDef(NomTableDestination)
                For Each f As DAO.Field In dbSource.TableDefs(NomTableSource).Fields
                    tdf.Fields.Append(tdf.CreateField(f.Name, f.Type, f.Size))
                Next
                dbDest.TableDefs.Append(tdf)
            End If
            Dim src As DAO.Recordset = dbSource.OpenRecordset(NomTableSource, DAO.RecordsetTypeEnum.dbOpenDynaset)
            Dim dst As DAO.Recordset = dbDest.OpenRecordset(NomTableDestination, DAO.RecordsetTypeEnum.dbOpenDynaset)
            Do While Not src.EOF
                dst.AddNew()
                CopieChamps(src, dst)
                dst.Update()
                IncProgressBar(ProgressBar2)
                src.MoveNext()
            Loop
            src.Close()
            dst.Close()
        Finally
            dbSource.Close()
            dbDest.Close()
        End Try
    End Sub

    Public Function checkExistTable(ByRef db As DAO.Database, ByVal NomTable As String, Optional ByVal FlgRefresh As Boolean = False) As Boolean
        If FlgRefresh Then db.TableDefs.Refresh()
        For Each tdf As DAO.TableDef In db.TableDefs
            If tdf.Name = NomTable Then Return True
        Next
        Return False
    End Function

    Public Function TableExist(ByRef db1 As DAO.Database, ByRef s_tablename As String) As Boolean
        Return checkExistTable(db1, s_tablename)
    End Function

    ''' <summary>
    ''' True when the base file holds the table.
    ''' </summary>
    Public Function TableExistByName(ByVal NomBase As String, ByVal NomTable As String) As Boolean
        Dim db As DAO.Database = Nothing
        If Not OuvertureBase(db, NomBase) Then Return False
        Try
            Return checkExistTable(db, NomTable)
        Finally
            db.Close()
        End Try
    End Function

    Public Function FieldExist(ByVal database As DAO.Database, ByVal table As String, ByVal field_name As String) As Boolean
        For Each fld As DAO.Field In database.TableDefs(table).Fields
            If fld.Name = field_name Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Checks that the table has the field; a missing field is created with typeChamp and taille.
    ''' </summary>
    Public Function CheckChamp(ByRef database As DAO.Database, ByVal table As String, ByVal champ As String, Optional ByVal typeChamp As DAO.DataTypeEnum = DAO.DataTypeEnum.dbText, Optional ByVal taille As Integer = 255) As checkChampEnum
        For Each fld As DAO.Field In database.TableDefs(table).Fields
            If fld.Name = champ Then
                If fld.Type = typeChamp Then Return checkChampEnum.exist
                Return checkChampEnum.differentType
            End If
        Next
        CreerChampBase(database, table, champ, typeChamp, taille)
        Return checkChampEnum.notExist
    End Function

    Public Sub CreerChampBase(ByRef database As DAO.Database, ByVal table As String, ByVal champ As String, ByVal typeChamp As DAO.DataTypeEnum, ByVal taille As Integer)
        Dim tdf As DAO.TableDef = database.TableDefs(table)
        Dim fld As DAO.Field
        If typeChamp = DAO.DataTypeEnum.dbText Then
            fld = tdf.CreateField(champ, typeChamp, taille)
            fld.AllowZeroLength = True
        Else
            fld = tdf.CreateField(champ, typeChamp)
        End If
        tdf.Fields.Append(fld)
    End Sub

    ''' <summary>
    ''' True when the file exists; otherwise LibelleErreur tells which is missing. TailleFichier
    ''' receives the size of the file.
    ''' </summary>
    Public Function TestPresenceFichier(ByVal NomCompletFichier As String, Optional ByRef LibelleErreur As String = "", Optional ByRef TailleFichier As Object = Nothing) As Boolean
        If NomCompletFichier <> "" AndAlso File.Exists(NomCompletFichier) Then
            TailleFichier = New FileInfo(NomCompletFichier).Length
            Return True
        End If
        LibelleErreur = "Fichier introuvable : " & NomCompletFichier
        Return False
    End Function

    ''' <summary>
    ''' Shows an error message (and writes it to the log of the tele-services).
    ''' </summary>
    Public Sub MssgErreur(ByVal Message As String, Optional ByVal FlgAffiche As Boolean = True, Optional ByVal FlgJournal As Boolean = True, Optional ByVal FlgBeep As Boolean = False)
        If FlgJournal Then interneTeleservice.Log(Message)
        If FlgBeep Then Beep()
        If FlgAffiche Then MsgBox(Message, MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>
    ''' The text followed by a line break, "" when empty.
    ''' </summary>
    Public Function AjouteCrLf(ByVal s As String) As String
        If s Is Nothing OrElse s = "" Then Return ""
        Return s & vbCrLf
    End Function

    Public Function IsNothing_Renamed(ByVal o As Object) As Boolean
        Return o Is Nothing
    End Function

    Public Sub IncProgressBar(ByRef bar As ProgressBar)
        If bar Is Nothing Then Exit Sub
        If bar.Value < bar.Maximum Then bar.Value += 1
        Application.DoEvents()
    End Sub

    Public Sub MajProgressBar(ByVal valeur As Integer, ByRef bar As ProgressBar)
        If bar Is Nothing Then Exit Sub
        bar.Value = Math.Min(Math.Max(valeur, bar.Minimum), bar.Maximum)
        Application.DoEvents()
    End Sub

End Module
