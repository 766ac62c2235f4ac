Option Compare Text

Imports Teleservices.fonctionsCommunes

Namespace ZenveLio

''' <summary>
''' Shared SQL text and answer of the screens, and the import of the GIE convention files (one
''' record a line, fields separated by ";", first line titles) into mutuelles4 and mutregroup.
''' </summary>
Public Module majcsv

    Public sqlstr As String = ""
    Public rep As MsgBoxResult

    ''' <summary>
    ''' Asks for the conventions file and reads it into wrecord(1 to nblignesw), fields in the
    ''' order of frecord. Returns False when no file is chosen or it cannot be read.
    ''' </summary>
    Public Function importtablecomplementairesGIE(ByRef dlgCommonDialog As System.Windows.Forms.OpenFileDialog, ByRef bdd As DAO.Database, ByRef wfichier As String) As Boolean
        Dim lignes As List(Of String()) = lireFichierGIE(dlgCommonDialog, wfichier)
        If lignes Is Nothing Then Return False
        ReDim wrecord(lignes.Count)
        nblignesw = lignes.Count
        For i As Integer = 1 To lignes.Count
            Dim c As String() = lignes(i - 1)
            Dim r As New frecord
            Dim champs As String() = {"wnumcontrat", "widentsignataire", "wlibellesignataire", "wlibelleorganisme", "wtypeconvention", "wroutage", "wdomaine", "whote", "wcriteresecondaire", "woper", "waiguillageSTS", "wDREannul", "wDREmodif", "wconventiongroupee", "wdesactivationsts", "wattestationpapier", "wtypeaccord", "wtypecontrat"}
            For k As Integer = 0 To System.Math.Min(c.Length, champs.Length) - 1
                GetType(frecord).GetField(champs(k)).SetValue(r, c(k).Trim)
            Next
            wrecord(i) = r
        Next
        Return True
    End Function

    ''' <summary>
    ''' Same for the groupings file into wrecordc, fields in the order of frecordc; the action
    ''' column (the 8th) says what the line does ("A" add, "M" change, "S" remove).
    ''' </summary>
    Public Function importtableregroupementGIE(ByRef dlgCommonDialog As System.Windows.Forms.OpenFileDialog, ByRef bdd As DAO.Database, ByRef wfichier As String) As Boolean
        Dim lignes As List(Of String()) = lireFichierGIE(dlgCommonDialog, wfichier)
        If lignes Is Nothing Then Return False
        ReDim wrecordc(lignes.Count)
        nblignesw = lignes.Count
        For i As Integer = 1 To lignes.Count
            Dim c As String() = lignes(i - 1)
            Dim r As New frecordc
            Dim champs As String() = {"wcritsec", "wtypconv", "wAMC", "wlibelleOC", "wLibelletyp", "worgsignataire", "wlibelleOS", "waction"}
            For k As Integer = 0 To System.Math.Min(c.Length, champs.Length) - 1
                GetType(frecordc).GetField(champs(k)).SetValue(r, c(k).Trim)
            Next
            wrecordc(i) = r
        Next
        Return True
    End Function

    Private Function lireFichierGIE(ByVal dlg As System.Windows.Forms.OpenFileDialog, ByRef wfichier As String) As List(Of String())
        If wfichier = "" Then
            If dlg Is Nothing Then Return Nothing
            dlg.Filter = "Fichiers CSV (*.csv)|*.csv|Tous les fichiers (*.*)|*.*"
            If dlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return Nothing
            wfichier = dlg.FileName
        End If
        If Not System.IO.File.Exists(wfichier) Then Return Nothing
        Dim lignes As New List(Of String())
        Dim premiere As Boolean = True
        For Each l As String In System.IO.File.ReadAllLines(wfichier, System.Text.Encoding.Default)
            If premiere Then
                premiere = False
            ElseIf l.Trim <> "" Then
                lignes.Add(l.Split(";"c))
            End If
        Next
        Return lignes
    End Function

    ''' <summary>
    ''' Writes the kept conventions into mutuelles4 (majcomp adds or updates the line).
    ''' </summary>
    Public Sub traiteMAJconventionsGIE(ByVal listSelectionnes As List(Of ligneSelectionnesCSV))
        For Each l As ligneSelectionnesCSV In listSelectionnes
            If l.index >= 1 And l.index <= nblignesw Then
                Dim r As frecord = wrecord(l.index)
                Interface_entree_complementaire.majcomp(l.ajout, l.numMutuelle, r.wtypecontrat, r)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies the kept groupings to mutregroup, keyed by critsec, typconv, orgsignataire and AMC.
    ''' </summary>
    Public Sub traitemajregroupementsGIE(ByVal listSelectionnes As List(Of ligneSelectionnesCSV))
        For Each l As ligneSelectionnesCSV In listSelectionnes
            If l.index < 1 Or l.index > nblignesw Then Continue For
            Dim r As frecordc = wrecordc(l.index)
            Dim rs As DAO.Recordset = ouvrirRequete(bdd, "select * from mutregroup where critsec = [p0] and typconv = [p1] and orgsignataire = [p2] and amc = [p3]", DAO.RecordsetTypeEnum.dbOpenDynaset, r.wcritsec, r.wtypconv, r.worgsignataire, r.wAMC)
            If r.waction = "S" Then
                If Not rs.EOF Then rs.Delete()
            Else
                If rs.EOF Then
                    rs.AddNew()
                    rs.Fields("critsec").Value = r.wcritsec
                    rs.Fields("typconv").Value = r.wtypconv
                    rs.Fields("AMC").Value = r.wAMC
                Else
                    rs.Edit()
                End If
                rs.Fields("libelleOC").Value = r.wlibelleOC
                rs.Fields("Libelletyp").Value = r.wLibelletyp
                rs.Fields("orgsignataire").Value = r.worgsignataire
                rs.Fields("libelleOS").Value = r.wlibelleOS
                rs.Update()
            End If
            rs.Close()
        Next
    End Sub

End Module

End Namespace
