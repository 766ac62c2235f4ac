' Parses pipe-delimited HPRIM segments and moves lab results from one DAO database into another.
' BioStockerSegmentHPRIM stores raw segments against a history number. BioIntegerDansIxraNix later
' reads that history's RES segments and splits each with BioAnalyserSegment. It writes one
' bioexamen record and bioligneexamen rows into the second database, getting the lab's id from
' BioRecupererIdentLabo, which creates the lab when it is unknown.
Imports DMPLibrary

Public Module biologie

    ''' <summary>
    ''' champs is 1-based: index 0 is never filled, and nbChamps is the highest used index.
    ''' </summary>
    Public Structure Segment
        Dim nbChamps As Short
        Dim Type As String
        Dim champs() As String
    End Structure

    ''' <summary>
    ''' Example: "RES|Glucose|a|b|5.2|g/L" gives Type "RES", champs(1)="Glucose" through
    ''' champs(5)="g/L", nbChamps 5. Empty fields between pipes are kept, but an empty field after a
    ''' final pipe is not added.
    ''' </summary>
    Public Function BioAnalyserSegment(ByVal p As String) As Segment

        On Error Resume Next
        Dim ctr As Short, Ctr2 As Short
        ' Fields start at character 5, which skips the three-letter type and its separator; input
        ' shorter than that yields nbChamps 0.
        Dim wp As String = Mid(p, 5)
        Dim Seg As Segment

        Seg.Type = UCase(Left(p, 3))
        Seg.nbChamps = 0
        ReDim Seg.champs(0)

        ' Ctr2 starts at 0, so each field found takes the next index, starting at 1.
        Do
            ctr = InStr(wp, "|")
            If ctr Then
                Ctr2 = Ctr2 + 1
                ReDim Preserve Seg.champs(Ctr2)
                Seg.champs(Ctr2) = Left(wp, ctr - 1)
                wp = Mid(wp, ctr + 1)
            Else
                ' The text after the last pipe becomes the final field only when it is not empty.
                If (Len(wp) > 0) Then
                    Ctr2 = Ctr2 + 1
                    ReDim Preserve Seg.champs(Ctr2)
                    Seg.champs(Ctr2) = wp
                End If
            End If
        Loop While ctr > 0

        Seg.nbChamps = Ctr2

        Debug.Print("--------------------------------------------------------------")
        Debug.Print("Type=" & Seg.Type)
        Debug.Print("nbChamps=" & Seg.nbChamps)
        For i As Short = 1 To Seg.nbChamps
            Debug.Print("Champs" & i & "=" & Seg.champs(i))
        Next i
        Debug.Print("--------------------------------------------------------------")

        BioAnalyserSegment = Seg
    End Function

    Public Sub BioStockerSegmentHPRIM(ByVal d As DAO.Database, ByVal histo As Integer, ByVal seg As Object)
        Dim r As DAO.Recordset
        ' The query is only used to get an updatable recordset for AddNew.
        r = d.OpenRecordset("select * from segmentsHPRIM where ident = 0")
        r.AddNew()
        r.Fields("identHistorique").Value = histo
        ' The stored type is the first three characters upper-cased, the same rule
        ' BioAnalyserSegment uses, so the 'RES' filter in BioIntegerDansIxraNix matches.
        r.Fields("typesegment").Value = UCase(Left(CStr(seg), 3))
        ' Only the first 255 characters of the segment are kept.
        r.Fields("segment").Value = Left(CStr(seg), 255)
        r.Update()
        r.Close()
        r = Nothing
    End Sub

    Public Function BioRecupererIdentLabo(ByVal bdfm As DAO.Database, ByVal labo As String) As Integer
        Dim l As DAO.Recordset

        ' Single quotes in the name are doubled so it can sit inside the SQL string literal.
        l = bdfm.OpenRecordset("select * from BioLabo where nom_labo = '" & Replace(labo, "'", "''") & "'")
        Try
        If l.EOF Then
            l.AddNew()
            l.Fields("nom_labo").Value = labo
            l.Fields("creation_labo").Value = Today
            ' id_labo is read after AddNew but before Update, so the new row's value at that point
            ' is returned.
            BioRecupererIdentLabo = l.Fields("id_labo").Value
            l.Update()
        Else
            BioRecupererIdentLabo = l.Fields("id_labo").Value
        End If
        Finally
        ' The recordset is closed even if reading or adding throws.
        l.Close()
        End Try
        l = Nothing
    End Function

    ''' <summary>
    ''' Returns False when the history row or its RES segments are missing, or on any error; True
    ''' only after every line and the exam are written.
    ''' </summary>
    Public Function BioIntegerDansIxraNix(ByRef bkermed As DAO.Database, ByRef bfm As DAO.Database, ByVal code_histo As Integer, ByVal code_corresp As Integer, prescripteur As String) As Boolean
        On Error GoTo Erreur
        Dim histo As DAO.Recordset
        Dim bio As DAO.Recordset
        Dim bexamen As DAO.Recordset
        Dim bligneexamen As DAO.Recordset
        Dim Segm As Segment

        histo = bkermed.OpenRecordset("select * from historique where numero = " & code_histo)
        If histo.EOF Then
            BioIntegerDansIxraNix = False
            histo.Close()
            histo = Nothing
            Exit Function
        End If

        bio = bkermed.OpenRecordset("select * from segmentshprim where identHistorique = " & code_histo & " and typesegment = 'RES'")
        If bio.EOF Then
            BioIntegerDansIxraNix = False
            histo.Close()
            histo = Nothing
            bio.Close()
            bio = Nothing
            Exit Function
        End If


        bexamen = bfm.OpenRecordset("select * from bioexamen where id_ex = 0")
        bligneexamen = bfm.OpenRecordset("select * from bioligneexamen where id_lign_ex = 0")

        ' The exam row stays pending until every segment is processed; each line takes id_ex from
        ' this pending row.
        bexamen.AddNew()
        bexamen.Fields("id_patient").Value = histo.Fields("patient").Value
        Dim l As String = ""
        If Not IsDBNull(histo.Fields("emetteur").Value) Then l = Trim(histo.Fields("emetteur").Value)
        ' A null or blank emetteur is filed under the lab "[Non défini]".
        If Len(l) = 0 Then l = "[Non défini]"
        bexamen.Fields("id_labo").Value = BioRecupererIdentLabo(bfm, l)
        bexamen.Fields("libelle_ex").Value = "Résultat d'examen reçu le " & Today
        bexamen.Fields("date_presc").Value = Today
        bexamen.Fields("date_result").Value = Today
        bexamen.Fields("commentaire").Value = ""


        Do While (Not bio.EOF)
            Segm = BioAnalyserSegment(bio.Fields("segment").Value)
            ' A segment needs at least five fields for a first result line: label in field 1,
            ' value in 4, unit in 5, and optional min and max in 6 and 7.
            If Segm.nbChamps >= 5 Then
                bligneexamen.AddNew()
                bligneexamen.Fields("id_exam").Value = bexamen.Fields("id_ex").Value
                bligneexamen.Fields("presc_lign_ex").Value = Today
                bligneexamen.Fields("result_lign_ex").Value = Today
                bligneexamen.Fields("libelle_lign_ex").Value = Segm.champs(1)

                ' Values over 50 characters are cut to 50 in valeur_lign_ex, and the full text
                ' goes to comment_lign_ex; e.g. 60 characters give 50 in the value and all 60 in
                ' the comment.
                If Len(Segm.champs(4)) > 50 Then
                    bligneexamen.Fields("valeur_lign_ex").Value = Mid(Segm.champs(4), 1, 50)
                    bligneexamen.Fields("comment_lign_ex").Value = Segm.champs(4)
                Else
                    bligneexamen.Fields("valeur_lign_ex").Value = Segm.champs(4)
                End If

                bligneexamen.Fields("unite_lign_ex").Value = Segm.champs(5)
                If Segm.nbChamps >= 6 Then bligneexamen.Fields("min_lign_ex").Value = Segm.champs(6)
                If Segm.nbChamps >= 7 Then bligneexamen.Fields("max_lign_ex").Value = Segm.champs(7)

                bligneexamen.Update()
            End If

            ' Eleven or more fields give a second line from fields 10 to 13 under the same label
            ' from field 1.
            If Segm.nbChamps >= 11 Then
                bligneexamen.AddNew()
                bligneexamen.Fields("id_exam").Value = bexamen.Fields("id_ex").Value
                bligneexamen.Fields("presc_lign_ex").Value = Today
                bligneexamen.Fields("result_lign_ex").Value = Today
                bligneexamen.Fields("libelle_lign_ex").Value = Segm.champs(1)

                If Len(Segm.champs(10)) > 50 Then
                    bligneexamen.Fields("valeur_lign_ex").Value = Mid(Segm.champs(10), 1, 50)
                    bligneexamen.Fields("comment_lign_ex").Value = Segm.champs(10)
                Else
                    bligneexamen.Fields("valeur_lign_ex").Value = Segm.champs(10)
                End If

                bligneexamen.Fields("unite_lign_ex").Value = Segm.champs(11)
                If Segm.nbChamps >= 12 Then bligneexamen.Fields("min_lign_ex").Value = Segm.champs(12)
                If Segm.nbChamps >= 13 Then bligneexamen.Fields("max_lign_ex").Value = Segm.champs(13)

                bligneexamen.Update()
            End If

            bio.MoveNext()
        Loop

        bexamen.Update()

        histo.Close()
        histo = Nothing
        bio.Close()
        bio = Nothing
        bexamen.Close()
        bexamen = Nothing
        bligneexamen.Close()
        bligneexamen = Nothing

        BioIntegerDansIxraNix = True
        Exit Function
' Closes whatever recordsets were opened; the function result stays False.
Erreur:
        Outils.Log("ERREUR " & Err.Number & " (" & ErrorToString() & ") pendant l'intégration dans l'écran Biologie")
        If histo IsNot Nothing Then histo.Close()
        If bio IsNot Nothing Then bio.Close()
        If bexamen IsNot Nothing Then bexamen.Close()
        If bligneexamen IsNot Nothing Then bligneexamen.Close()
    End Function
End Module
