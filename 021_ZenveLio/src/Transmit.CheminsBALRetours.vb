Option Compare Text

Imports Teleservices.fonctionsCommunes

Namespace ZenveLio

''' <summary>
''' Helpers of the transmission: kind of a batch, mailbox (BAL) names and files, the recipient
''' type of a scheme, and the returns (retourpaiements rows) being reconciled.
''' </summary>
Partial Module Transmit

    ''' <summary>
    ''' When set, the inbox is read per AMC sub-folder (every file under the folder).
    ''' </summary>
    Public gestion_repertoireamc_enbal As Boolean

    ''' <summary>
    ''' Kind (SDES_TYPE_FSE) of the first sheet of batch envCode: "E" when the batch has none.
    ''' </summary>
    Public Function TransRecupTypeLot(ByVal envCode As Object) As String
        Dim rs As DAO.Recordset = ouvrirRequete(base_envoi, "select SDES_TYPE_FSE from stockage_DES where SDES_NO_LOT = [p0]", DAO.RecordsetTypeEnum.dbOpenSnapshot, CInt(Val(CStr(envCode))))
        TransRecupTypeLot = "E"
        If Not rs.EOF Then
            If videsinull(rs.Fields("SDES_TYPE_FSE")) <> "" Then TransRecupTypeLot = videsinull(rs.Fields("SDES_TYPE_FSE"))
        End If
        rs.Close()
    End Function

    ''' <summary>
    ''' Folder of the practitioner's mailbox under [general] balpath: the first 8 characters of
    ''' his billing number (as TransRecupererCheminBAL names it).
    ''' </summary>
    Public Function TransGetRacineBAL(ByVal nocps As String, ByVal niveau As Integer) As String
        Return Left(Trim(nocps), 8)
    End Function

    ''' <summary>
    ''' Name of a new file in the outbox folder balPath: the flow code, the index and a number
    ''' not yet used in that folder.
    ''' </summary>
    Public Function GetBALFile(ByVal balPath As String, ByVal index As Integer, ByVal code As String) As String
        Dim n As Integer = 1
        Dim nom As String
        Do
            nom = Trim(code) & Format(index, "00") & Format(n, "0000") & ".txt"
            n += 1
        Loop While System.IO.File.Exists(balPath & nom)
        Return nom
    End Function

    ''' <summary>
    ''' Mailbox of the practitioner idps on the SESAM-Vitale network: his billing number and key.
    ''' </summary>
    Public Function GetBALSesamVitale(ByVal idps As Object) As String
        GetBALSesamVitale = ""
        Dim rs As DAO.Recordset = ouvrirRequete(bdd, "select noidentfac, cleidentfac from praticien where idps = [p0]", DAO.RecordsetTypeEnum.dbOpenSnapshot, CInt(Val(CStr(idps))))
        If Not rs.EOF Then GetBALSesamVitale = videsinull(rs.Fields("noidentfac")) & videsinull(rs.Fields("cleidentfac"))
        rs.Close()
    End Function

    ''' <summary>
    ''' Sheet (SDES_NO_FSE_ASSOCIEE) the DRE numéro noDre goes with; 0 when none.
    ''' </summary>
    Public Function DREassociee(ByVal noDre As Integer) As Integer
        DREassociee = 0
        Dim rs As DAO.Recordset = ouvrirRequete(base_envoi, "select SDES_NO_FSE_ASSOCIEE from stockage_DES where SDES_CODE = [p0]", DAO.RecordsetTypeEnum.dbOpenSnapshot, noDre)
        If Not rs.EOF Then DREassociee = zerosinull(rs.Fields("SDES_NO_FSE_ASSOCIEE"))
        rs.Close()
    End Function

    ''' <summary>
    ''' Type of recipient of scheme regime (table typedest); "ERREUR" when the scheme is not
    ''' listed (with a message when avecMessage).
    ''' </summary>
    Public Function GetTypeDestinataire(ByVal regime As String, ByVal avecMessage As Boolean) As String
        GetTypeDestinataire = "ERREUR"
        Dim rs As DAO.Recordset = ouvrirRequete(bdd, "select typedestinataire from typedest where regime = [p0]", DAO.RecordsetTypeEnum.dbOpenSnapshot, Trim(regime))
        If Not rs.EOF Then
            GetTypeDestinataire = videsinull(rs.Fields("typedestinataire"))
        ElseIf avecMessage Then
            teleservices_librairie.afficherPopUp("Type de destinataire inconnu pour le régime " & regime, popupErreurType.erreur)
        End If
        rs.Close()
    End Function

    ''' <summary>
    ''' Lists every file under folder chemin and its sub-folders into fichiers(1 to n); returns n.
    ''' </summary>
    Public Function DictFileDirPath(ByVal chemin As String, ByRef fichiers() As String) As Integer
        Dim liste As New List(Of String)
        If System.IO.Directory.Exists(chemin) Then liste.AddRange(System.IO.Directory.GetFiles(chemin, "*", System.IO.SearchOption.AllDirectories))
        ReDim fichiers(liste.Count)
        For i As Integer = 1 To liste.Count
            fichiers(i) = liste(i - 1)
        Next
        Return liste.Count
    End Function

    ''' <summary>
    ''' State (ENV_ETAT) of batch noLot in base db; ETATLOT_ENCOURS when the batch is unknown.
    ''' </summary>
    Public Function RecupEtatLot(ByVal db As DAO.Database, ByVal noLot As Integer) As EtatLot
        RecupEtatLot = EtatLot.ETATLOT_ENCOURS
        Dim rs As DAO.Recordset = ouvrirRequete(db, "select ENV_ETAT from ENVOI_LOT where ENV_CODE = [p0]", DAO.RecordsetTypeEnum.dbOpenSnapshot, noLot)
        If Not rs.EOF Then RecupEtatLot = CType(zerosinull(rs.Fields("ENV_ETAT")), EtatLot)
        rs.Close()
    End Function

    ''' <summary>
    ''' Prints the duplicate of sheet noFse for its manual handling (modimp's reprint pages).
    ''' </summary>
    Public Sub TransImpressionTraitementManuel(ByVal noFse As Integer, ByVal option_ As Integer)
        modimp.impnofse = noFse
        modimp.impnfimp_i = 0
        Dim pd As New System.Drawing.Printing.PrintDocument
        AddHandler pd.PrintPage, AddressOf modimp.reimpressionfse_new
        pd.Print()
    End Sub

    Private rsRetourCourant As DAO.Recordset

    ''' <summary>
    ''' Selects the return rows of sheet fse, or when fse is empty the rows of RSP norsp that name
    ''' no sheet, for setRetourCourantTraite.
    ''' </summary>
    Public Sub selectionRetourPaiement(ByVal fse As Object, ByVal norsp As Object, ByVal pourModification As Boolean)
        Dim type As DAO.RecordsetTypeEnum = If(pourModification, DAO.RecordsetTypeEnum.dbOpenDynaset, DAO.RecordsetTypeEnum.dbOpenSnapshot)
        If CStr(fse) <> "" Then
            rsRetourCourant = ouvrirRequete(bdd, "select * from retourpaiements where fsecreation = [p0]", type, CInt(Val(CStr(fse))))
        Else
            rsRetourCourant = ouvrirRequete(bdd, "select * from retourpaiements where identrsp = [p0] and (fsecreation = 0 or fsecreation is null)", type, CInt(Val(CStr(norsp))))
        End If
    End Sub

    ''' <summary>
    ''' Marks the selected return rows (retourtraite = etat: "P" reconciled, "N" not, "T"
    ''' handled); only the first one when premierSeulement.
    ''' </summary>
    Public Sub setRetourCourantTraite(ByVal etat As String, ByVal premierSeulement As Boolean)
        If rsRetourCourant Is Nothing Then Exit Sub
        Do While Not rsRetourCourant.EOF
            rsRetourCourant.Edit()
            rsRetourCourant.Fields("retourtraite").Value = etat
            rsRetourCourant.Update()
            If premierSeulement Then Exit Do
            rsRetourCourant.MoveNext()
        Loop
    End Sub

    Public Sub fermerRetourPaiement()
        If rsRetourCourant IsNot Nothing Then rsRetourCourant.Close()
        rsRetourCourant = Nothing
    End Sub

    ''' <summary>
    ''' Marks the rows of RSP norsp for sheet fse with etat.
    ''' </summary>
    Public Sub updateretoursunrspunefse(ByVal fse As Object, ByVal norsp As Object, ByVal etat As String)
        Dim rs As DAO.Recordset = ouvrirRequete(bdd, "select * from retourpaiements where identrsp = [p0] and fsecreation = [p1]", DAO.RecordsetTypeEnum.dbOpenDynaset, CInt(Val(CStr(norsp))), CInt(Val(CStr(fse))))
        Do While Not rs.EOF
            rs.Edit()
            rs.Fields("retourtraite").Value = etat
            rs.Update()
            rs.MoveNext()
        Loop
        rs.Close()
    End Sub

End Module

''' <summary>
''' States of a claim report (ENVOI_RR.ENV_ETAT), on the batch states' scale.
''' </summary>
Public Class RapportDeReclamation
    Public Enum EtatRR
        ETATRR_ENVOYE = 3
        ETATRR_ACCEPTE = 4
        ETATRR_REFUSE = 6
    End Enum
End Class

End Namespace
