' Lists, reads, creates, updates and deletes rows of the appareils table through DAO recordsets on
' the shared bdd connection. getListeAppareils fills the shared listeIdentifiantsAppareils in step
' with the labels it returns. getAppareil, majappareil and supprimerAppareil then take a position
' in that list and turn it into an ident, so getListeAppareils must run first. Text comparisons in
' this module are case-insensitive because of Option Compare Text.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices

Namespace ZenveLio
Module mAppareils
	'----------------------------------------------------------------------
	'ce module gère les appareils lourds sélectionnés
	'information partagée entre les appareils : la médecine nucléaire ou la radiothérapie
	'Cet appareil détermine principalement la gratuité ou non de certains actes
	'----------------------------------------------------------------------
	'contient la précision de libellé
	Public Function getListeAppareils(ByRef libelleAppareilCourant As String) As List(Of String)
        ' Cleared first so the caller gets an empty label when no row matches the current entry's
        ' ident.
        libelleAppareilCourant = ""
        getListeAppareils = New List(Of String)
        ' Rows with an empty libelle are skipped for both lists, which keeps positions aligned.
        ' For example, rows A (ident 5), empty (7) and B (9) give labels [A, B] and idents [5, 9],
        ' so index 1 maps to ident 9.
        listeIdentifiantsAppareils.Clear()
        sqlstr = "select * from appareils order by libelle"
        Dim adotest As DAO.Recordset = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        ' Both EOF and BOF true means the query returned no rows.
        If adotest.EOF And adotest.BOF Then
        Else
            adotest.MoveFirst()
            Do While Not adotest.EOF
                If videsinull(adotest.Fields("libelle")) <> "" Then
                    getListeAppareils.Add(CStr(adotest.Fields("libelle").Value))
                    listeIdentifiantsAppareils.Add(CShort(adotest.Fields("ident").Value))
                    ' The ident matching saisiefse(indc).appasaisi marks the device already chosen
                    ' for the current entry.
                    If adotest.Fields("ident").Value = saisiefse(indc).appasaisi Then
                        libelleAppareilCourant = adotest.Fields("libelle").Value
                    End If
                End If
                adotest.MoveNext()
            Loop
        End If
        adotest.Close()
        adotest = Nothing
    End Function
    Public Function getAppareil(index As Integer) As tAppareil

        ' index must be a valid position in the list from the last getListeAppareils call, or Item
        ' throws.
        sqlstr = "select * from appareils where ident=" & Trim(listeIdentifiantsAppareils.Item(index)) & ""
        Dim adotest As DAO.Recordset = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        If adotest.EOF And adotest.BOF Then
            adotest.Close()
            adotest = Nothing
            ' Returns Nothing when the ident no longer exists, for instance after a deletion since
            ' the list was built.
            Return Nothing
        Else
            adotest.MoveFirst()
            Dim appareil = New tAppareil
            appareil.libelle = adotest.Fields("libelle").Value
            appareil.discipline = videsinull(adotest.Fields("discipline"))
            appareil.modeTraitement = videsinull(adotest.Fields("modetraitement"))
            appareil.identification = videsinull(adotest.Fields("identification"))
            appareil.dateInstallation = videsinull(adotest.Fields("Dateinstallation"))
            appareil.puissance = videsinull(adotest.Fields("Puissance"))
            appareil.zoneImplantation = videsinull(adotest.Fields("zoneimplantation"))
            ' numeroOrdre is read with zerosinull, while the other optional fields use videsinull.
            appareil.numeroOrdre = zerosinull(adotest.Fields("numeroordre"))
            adotest.Close()
            adotest = Nothing
            Return appareil
        End If
    End Function
    Public Function appareilExiste(libelle As String) As Boolean

        ' Single quotes are doubled so a label containing an apostrophe stays inside the SQL
        ' string literal.
        sqlstr = "select * from appareils where libelle='" & Replace(UCase(libelle), "'", "''") & "'"
        Dim appareil As Object = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        If appareil.EOF And appareil.BOF Then
            appareil.Close()
            Return False
        Else
            appareil.Close()
            Return True
        End If
    End Function

    Public Sub majappareil(index As Integer, parametresAppareil As tAppareil)
        Dim adotest As Object
        ' A negative index adds a new row. Otherwise the row at that list position is edited, and
        ' the method returns without writing if that row is gone.
        If index < 0 Then
            'création
            sqlstr = "select * from appareils"
            adotest = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            adotest.AddNew()
        Else
            sqlstr = "select * from appareils where ident=" & Trim(listeIdentifiantsAppareils.Item(index)) & ""
            adotest = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

            If adotest.EOF And adotest.BOF Then
                adotest.Close()
                Return
            Else
                adotest.MoveFirst()
                adotest.Edit()
            End If
        End If
        adotest.fields("libelle").value = StringUtil.ucasejc(parametresAppareil.libelle)
        adotest.fields("discipline").value = parametresAppareil.discipline
        adotest.fields("modetraitement").value = parametresAppareil.modeTraitement
        adotest.fields("identification").value = StringUtil.ucasejc(parametresAppareil.identification)
        ' Text that is not a valid date is stored as null rather than passed to CDate.
        If IsDate(parametresAppareil.dateInstallation) Then
            adotest.fields("Dateinstallation").value = CDate(parametresAppareil.dateInstallation)
        Else
            adotest.fields("Dateinstallation").value = DBNull.Value
        End If
        adotest.fields("Puissance").value = parametresAppareil.puissance
        adotest.fields("zoneimplantation").value = parametresAppareil.zoneImplantation
        ' Val keeps only the leading number, so "12a" gives 12 and an empty string gives 0.
        adotest.fields("numeroordre").value = Val(parametresAppareil.numeroOrdre)
        adotest.Update()
        adotest.close()
        adotest = Nothing
    End Sub
    Public Sub supprimerAppareil(index As Integer)

        ' The list still holds the deleted ident afterwards, so call getListeAppareils again
        ' before using indices.
        sqlstr = "delete from appareils where ident=" & Trim(listeIdentifiantsAppareils.Item(index)) & ""
        bdd.Execute(sqlstr)
    End Sub
End Module
End Namespace
