Option Compare Text

Imports Teleservices

Namespace ZenveLio
Partial Module Tauremb




    '***************************************************************************
    'Fonction : traitement des tiers garant (fse) ; traitement des rigime 7
    '
    'Modif le : 21/01/2009
    '***************************************************************************
    Public Function traittgen(ByRef genregimpat As Object, ByRef gentyps As Object, ByRef gencc As String, ByRef genald As Object, ByRef genacc As Object, _
                               ByRef gendate As Date, ByRef genpresta As Object, ByRef genspecia As Object, _
                               ByRef tauxgen As Single, ByRef tauxcomgen As Object, ByRef justgen As Short) As Short
        'fonction qui met à jour les variables tauxgen et justgen et renvoi 1 si aucun CR
        'sinon renvoi un code erreur
        'ou renvoi à l'état de départ : dans ce cas vide selon procédure

        Dim tt As Short
        Dim cc As String
        Dim jj As Short

        'croisement regime/profession/date/cc/ald/acc/...
        '*****************************ON CHERCHE LE TX D'EXO POUR LE TYPE PRESTA**************************************
        '*******************************************************************************************************************************
        'les cc sont sous la forme 0xxxx
        If Left(gencc, 1) = "4" Or Left(gencc, 1) = "5" Or Left(gencc, 1) = "6" Then
            ' The table stores coverage codes as 0xxxx, so codes starting with 4, 5 or 6 keep only
            ' their last four characters. For example "41234" becomes "01234".
            cc = "0" & Right(gencc, 4)
        Else
            cc = gencc
        End If

        ' This test reads the coverage code as received, not the rewritten one. genregimpat is
        ' ByRef, so the caller also sees 99 afterwards.
        If genregimpat = 7 Then
            If Mid(gencc, 2, 2) = "01" Then
                genregimpat = 99
            End If
        End If

        ' Regime 99 does not filter on regime at all, only on practitioner type, coverage code and
        ' validity dates.
        If genregimpat = 99 Then
            'on ne traite que les thérapies pour un CC
            sqlstr = "select * from tauremb1 where typeps='" & Replace(Trim(gentyps), "'", "''") & "' AND codecouverture='" & _
                                                        Replace(Trim(cc), "'", "''") & "' AND debutvalid<=#" & Format(gendate, "MM/dd/yyyy") & _
                                                        "# AND finvalid>=#" & Format(gendate, "MM/dd/yyyy") & "#"
        Else

            ' Str puts a leading space before a positive number, so Trim removes it. Dates go out
            ' as MM/dd/yyyy because Access reads # literals month first.
            sqlstr = "select * from tauremb1 where regimepat=" & Trim(Str(genregimpat)) & _
                " AND typeps='" & Replace(Trim(gentyps), "'", "''") & "' AND codecouverture='" & _
                                                        Replace(Trim(cc), "'", "''") & "' AND debutvalid<=#" & Format(gendate, "MM/dd/yyyy") & _
                                                        "# AND finvalid>=#" & Format(gendate, "MM/dd/yyyy") & "#"

            ' This probe only decides which query to keep. If the regime gives no row, the query
            ' without regime replaces it.
            snapremb = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, [dbOptions])
            If snapremb.EOF And snapremb.BOF Then

                sqlstr = "select * from tauremb1 where typeps='" & Replace(Trim(gentyps), "'", "''") & "' AND codecouverture='" & _
                                       Replace(Trim(cc), "'", "''") & "' AND debutvalid<=#" & Format(gendate, "MM/dd/yyyy") & _
                                       "# AND finvalid>=#" & Format(gendate, "MM/dd/yyyy") & "#"
            End If
            ' The probe is closed here and the kept query is opened again below, so a matching
            ' regime query runs twice.
            snapremb.Close() : snapremb = Nothing

        End If

        snapremb = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, [dbOptions])
        ' EOF and BOF together mean no row at all. The rate and justification are reset to 0 and
        ' the code is -8.
        If snapremb.EOF And snapremb.BOF Then
            tauxgen = 0    'ici je reviens à l'état initial donc tauxexo donc vide
            justgen = 0
            traittgen = -8
            snapremb.Close() : snapremb = Nothing
            Exit Function
        Else
            snapremb.MoveFirst()
        End If

        ' Rows with no ald, accident or service only give a default held in tt/jj, and the scan
        ' goes on. A later default overwrites an earlier one. The first row whose service or
        ' accident matches ends the scan.
        While Not snapremb.EOF
            'on gère tous les cas intermédiaires d'abord
            'si tous les champs sont vides :
            '   ald vide, accident vide, et presta vide ou dbnull
            If IsDBNull(snapremb.Fields("ald").Value) Or (videsinull(snapremb.Fields("ald")) = "") Then
                If IsDBNull(snapremb.Fields("accident").Value) Or (videsinull(snapremb.Fields("accident")) = "") Then
                    If IsDBNull(snapremb.Fields("prest").Value) Or (videsinull(snapremb.Fields("prest")) = "") Then
                        traittgen = gettaux(snapremb.Fields("tauxremb").Value, snapremb.Fields("justifexo").Value, tauxgen, justgen)
                        tt = tauxgen : jj = justgen
                    Else
                        'presta
                        If snapremb.Fields("prest").Value = genpresta Then
                            'on va comparer la presta
                            traittgen = gettaux(snapremb.Fields("tauxremb").Value, snapremb.Fields("justifexo").Value, tauxgen, justgen)
                            snapremb.Close() : snapremb = Nothing
                            ' On an early match the result is whatever gettaux returned, not 1.
                            GoTo traite
                        End If
                    End If
                Else
                    'accident True
                    If snapremb.Fields("accident").Value = genacc Then
                        '** accident =  true ,ald null
                        If videsinull(snapremb.Fields("prest")) = "" Then
                            traittgen = gettaux(snapremb.Fields("tauxremb").Value, snapremb.Fields("justifexo").Value, tauxgen, justgen)
                            snapremb.Close() : snapremb = Nothing
                            GoTo traite
                        Else
                            'on a accident true, ald null , presta
                            'on va comparer la presta
                            If snapremb.Fields("prest").Value = genpresta Then
                                'on va comparer la presta
                                traittgen = gettaux(snapremb.Fields("tauxremb").Value, snapremb.Fields("justifexo").Value, tauxgen, justgen)
                                snapremb.Close() : snapremb = Nothing
                                GoTo traite
                            End If
                        End If
                    End If
                End If
            End If

            'ald True
            'on va comparer le champ ald, le champ accident et la prestation
            If videsinull(snapremb.Fields("ald")) = genald Then
                If IsDBNull(snapremb.Fields("accident").Value) Or _
                                                (videsinull(snapremb.Fields("accident")) = "") Then

                    If videsinull(snapremb.Fields("prest")) = "" Then
                        traittgen = gettaux(snapremb.Fields("tauxremb").Value, snapremb.Fields("justifexo").Value, tauxgen, justgen)
                        tt = tauxgen : jj = justgen
                    Else
                        'on a ald true, accident null et une presta
                        'on va vérifier la prestation
                        If snapremb.Fields("prest").Value = genpresta Then
                            'on va comparer la presta
                            traittgen = gettaux(snapremb.Fields("tauxremb").Value, snapremb.Fields("justifexo").Value, tauxgen, justgen)
                            snapremb.Close() : snapremb = Nothing
                            GoTo traite
                        End If
                    End If
                Else
                    If snapremb.Fields("accident").Value = genacc Then
                        'vérification du champ prestation
                        If IsDBNull(snapremb.Fields("prest").Value) OrElse (snapremb.Fields("prest").Value = "") Then
                            traittgen = gettaux(snapremb.Fields("tauxremb").Value, snapremb.Fields("justifexo").Value, tauxgen, justgen)
                            snapremb.Close() : snapremb = Nothing
                            GoTo traite
                        Else
                            'on a ald true , accident true et prestation = true
                            'on va verifier la prestation
                            If snapremb.Fields("prest").Value = genpresta Then
                                traittgen = gettaux(snapremb.Fields("tauxremb").Value, snapremb.Fields("justifexo").Value, tauxgen, justgen)
                                snapremb.Close() : snapremb = Nothing
                                GoTo traite
                            End If
                        End If
                    End If
                End If
            End If

            snapremb.MoveNext()
        End While

        snapremb.Close() : snapremb = Nothing
        ' tt and jj start at 0. If no default row was found, the result is still 1 with rate and
        ' justification 0. -8 comes only when the kept default is negative in both.
        If tt < 0 And jj < 0 Then
            tauxgen = 0    'ici je reviens à l'état initial donc tauxexo donc vide
            justgen = 0
            traittgen = -8
        Else
            tauxgen = tt   'on donne le terme trouvé jusque là
            justgen = jj
            traittgen = 1
        End If
' Every jump here has already closed the recordset.
traite:

    End Function

    '***************************************************************************
    'Fonction : traitement des fse "faisant fse" qui correspond à un cc
    '           une seule ligne pour groupe strategique avec code cc
    Public Function traitfsesansvitale(ByRef regime, ByRef typeprof, ByRef cc, ByRef ald, ByRef acc, _
            ByRef sdate, ByRef presta, ByRef specia, ByRef tauxi, ByRef tauxcomind, ByRef justind) As Short

        'on teste le cc pour en extraire le rimp
        'fse sans vitale donc  regime à blanc 
        ' profession à blanc

        Dim rimp As Short
        ' Characters 2 and 3 of the coverage code give the number, for example "50812" gives 8.
        ' Val returns 0 if they are not digits.
        rimp = Val(Mid(cc, 2, 2))
        traitfsesansvitale = rimp

    End Function

    '***************************************************************************
    'Fonction : teste l'existance de presta dans la TV X  avec n° table = X
    '
    'Entree   ; presta --> chaine de caractere attendue de 4
    '
    'Modif le : 20/01/2009
    '***************************************************************************
    Public Function prestaT21X(ByRef X As Short, ByRef presta As String) As Boolean

        Dim sqlp As String
        ' Quotes are doubled so a service containing ' still forms valid SQL.
        sqlp = "select * from T21X where notable=" & Trim(Str(X)) & " and presta='" & Replace(presta, "'", "''") & "'"
        Dim snapp As DAO.Recordset

        snapp = bdd.OpenRecordset(sqlp, DAO.RecordsetTypeEnum.dbOpenSnapshot, [dbOptions])
        ' EOF and BOF together mean no row, so the service is not in table X.
        If snapp.EOF And snapp.BOF Then
            prestaT21X = False
        Else
            prestaT21X = True
        End If

        snapp.Close() : snapp = Nothing

    End Function

    Public Function speciaT20X(ByRef X As Short, ByRef specia As Short) As Boolean

        Dim sqlp As String
        ' specia is numeric, so it is concatenated without quotes. Trim drops the leading space
        ' that Str adds.
        sqlp = "select * from T20X where notable=" & Trim(Str(X)) & " and specia=" & Trim(Str(specia)) & ""
        Dim snapp As DAO.Recordset

        snapp = bdd.OpenRecordset(sqlp, DAO.RecordsetTypeEnum.dbOpenSnapshot, [dbOptions])
        If snapp.EOF And snapp.BOF Then
            speciaT20X = False
        Else
            speciaT20X = True
        End If

        snapp.Close() : snapp = Nothing

    End Function

End Module
End Namespace
