Option Compare Text

Imports Teleservices.structures_publiques_generales

Namespace ZenveLio

''' <summary>
''' Tools of the host's menus on the stored invoices: the shift of the invoice numbering, the
''' export of an invoice's groups into the log folder, and the cancellation of a DRE.
''' </summary>
Partial Public Module interface_entree_Transmission

    ''' <summary>
    ''' Moves the numbering of the stored invoices (the AutoNumber SDES_CODE of stockage_DES) on by
    ''' nbFse numbers and returns the next invoice number, or 0 when it could not be done.
    ''' </summary>
    Public Function decalageFse(ByVal nbFse As Long) As Long
        Try
            Dim rs As DAO.Recordset = bdd.OpenRecordset("select * from stockage_DES where SDES_CODE = 0", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            ' The AutoNumber is given as soon as the record is begun (as DupliquerStockage uses).
            rs.AddNew()
            Dim prochain As Long = CLng(rs.Fields("SDES_CODE").Value) + nbFse
            rs.CancelUpdate()
            rs.Close()
            ' A number written by an append query moves the counter past it; the row is removed.
            Dim qd As DAO.QueryDef = bdd.CreateQueryDef("", "PARAMETERS pCode Long; INSERT INTO stockage_DES (SDES_CODE) VALUES (pCode)")
            qd.Parameters("pCode").Value = prochain - 1
            qd.Execute()
            qd = bdd.CreateQueryDef("", "PARAMETERS pCode Long; DELETE FROM stockage_DES WHERE SDES_CODE = pCode")
            qd.Parameters("pCode").Value = prochain - 1
            qd.Execute()
            Log("Décalage des numéros de facture de " & nbFse & ", prochain numéro : " & prochain)
            Return prochain
        Catch ex As Exception
            erreur("Erreur dans la fonction decalageFse : " & ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Writes the groups of stored invoice noFacture as entered (its unsigned blocks) to
    ''' TC_FACT_&lt;n&gt;.txt in the log folder.
    ''' </summary>
    Public Sub ExporterBlocsFacture(ByVal noFacture As Integer)
        exporterBlocs(noFacture, False, GetTCLogDir() & "TC_FACT_" & noFacture & ".txt")
    End Sub

    ''' <summary>
    ''' Writes the invoice as formatted and signed for the B2 transmission (its signed blocks) to
    ''' TC_FACT_B2_&lt;n&gt;.txt in the log folder.
    ''' </summary>
    Public Sub ExporterB2Facture(ByVal noFacture As Integer)
        exporterBlocs(noFacture, True, GetTCLogDir() & "TC_FACT_B2_" & noFacture & ".txt")
    End Sub

    ''' <summary>
    ''' One group after another in SFSE_CODE order, its fields numbered across the whole invoice
    ''' (GroupeSV.ExporterPourDebug). The file is written anew each time.
    ''' </summary>
    Private Sub exporterBlocs(ByVal noFacture As Integer, ByVal signes As Boolean, ByVal fichier As String)
        Dim qd As DAO.QueryDef = bdd.CreateQueryDef("", "PARAMETERS pFacture Long; SELECT SFSE_SSVBLOC FROM stockage_FSE WHERE SFSE_CODE_STOCK = pFacture AND SFSE_SIGNEE = " & If(signes, "True", "False") & " ORDER BY SFSE_CODE")
        qd.Parameters("pFacture").Value = noFacture
        Dim rs As DAO.Recordset = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenSnapshot)
        If Dir(fichier) <> "" Then Kill(fichier)
        Dim numero As Integer = 1
        Do Until rs.EOF
            Dim groupe As New GroupeSV
            groupe.Buffer = rs.Fields("SFSE_SSVBLOC").Value
            groupe.ExporterPourDebug("Groupe ", fichier, numero)
            rs.MoveNext()
        Loop
        rs.Close()
    End Sub

    ''' <summary>
    ''' Builds the cancellation of DRE noDre (its stockage_DES code) and signs it, as the RSP
    ''' returns do for the DRE in error (EV79DRE_Annul).
    ''' </summary>
    Public Sub genererDREannulation(ByVal noDre As Integer)
        EV79DRE_Annul(noDre)
    End Sub

End Module
End Namespace
