Option Compare Text

Imports Teleservices.fonctionsCommunes

Namespace ZenveLio

''' <summary>
''' Batches (ENVOI_LOT) of signed care sheets: their creation from the sheets chosen for sending,
''' and what the outbox does to them by hand (delete, accept, refuse, handled manually).
''' </summary>
Public Module creationLot

    ''' <summary>
    ''' Forcings of the billing identifier and of the situation for the next batch; cleared
    ''' before every send.
    ''' </summary>
    Public forcerIdentifiantFacturation As Boolean
    Public forcerCodeSituation As Boolean

    ''' <summary>
    ''' Puts the sheets of rs (signed, not yet in a batch, in sending) into batches, one per
    ''' grouping (SDES_REGROUP_LOT): each batch is written to ENVOI_LOT "to send" and its sheets
    ''' get its number. Returns False when nothing was put in a batch.
    ''' </summary>
    Public Function EnvoyerFSE(ByRef rs As DAO.Recordset) As Boolean
        If rs Is Nothing Then Return False
        Dim nbLots As Integer = 0
        Dim regroupement As String = Nothing
        Dim lot As DAO.Recordset = Nothing
        Dim nbFse As Integer
        Do While Not rs.EOF
            Dim r As String = videsinull(rs.Fields("SDES_REGROUP_LOT"))
            If lot Is Nothing OrElse r <> regroupement Then
                If lot IsNot Nothing Then
                    lot.Fields("ENV_NBRE_FSE").Value = nbFse
                    lot.Update()
                    lot.Close()
                End If
                regroupement = r
                nbFse = 0
                nbLots += 1
                Dim codeLot As Integer = prochainCodeLot()
                lot = ouvrirRequete(base_envoi, "select * from ENVOI_LOT where ENV_CODE = [p0]", DAO.RecordsetTypeEnum.dbOpenDynaset, codeLot)
                lot.AddNew()
                lot.Fields("ENV_CODE").Value = codeLot
                lot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_AENVOYER
                lot.Fields("ENV_REGROUP_FIC").Value = r
                lot.Fields("ENV_NO_EMETTEUR").Value = videsinull(rs.Fields("SDES_NO_EMETTEUR"))
                lot.Fields("ENV_NOM_PRAT").Value = videsinull(rs.Fields("SDES_NOM_PRAT"))
                lot.Fields("ENV_TYPE_FLUX").Value = videsinull(rs.Fields("SDES_TYPE_FLUX"))
                lot.Fields("ENV_TYPE_FACTURE").Value = videsinull(rs.Fields("SDES_TYPE_FACTURE"))
                lot.Fields("ENV_ARL_NO_LOT").Value = codeLot
                lot.Fields("ENV_DATE_LOT").Value = Today
                lot.Fields("NB_TRANS").Value = 0
            End If
            rs.Edit()
            rs.Fields("SDES_NO_LOT").Value = lot.Fields("ENV_CODE").Value
            rs.Fields("SDES_TRANS_EN_COURS").Value = False
            rs.Fields("SDES_TRANS_DEMANDEE").Value = True
            rs.Update()
            nbFse += 1
            rs.MoveNext()
        Loop
        If lot IsNot Nothing Then
            lot.Fields("ENV_NBRE_FSE").Value = nbFse
            lot.Update()
            lot.Close()
        End If
        rs.Close()
        Return nbLots > 0
    End Function

    Private Function prochainCodeLot() As Integer
        Dim rs As DAO.Recordset = base_envoi.OpenRecordset("select max(ENV_CODE) as m from ENVOI_LOT", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        prochainCodeLot = zerosinull(rs.Fields("m")) + 1
        rs.Close()
    End Function

    Private Function ouvrirLot(ByVal noLot As Integer) As DAO.Recordset
        Return ouvrirRequete(base_envoi, "select * from ENVOI_LOT where ENV_CODE = [p0]", DAO.RecordsetTypeEnum.dbOpenDynaset, noLot)
    End Function

    ''' <summary>
    ''' Deletes batch noLot. Its sheets leave the batch (SDES_NO_LOT = 0) so that they can be
    ''' sent again, unless suppressionFSEInterdite is False, in which case they are deleted too.
    ''' </summary>
    Public Function supprimerLot(ByVal noLot As Integer, ByRef rsListe As DAO.Recordset, ByVal suppressionFSEInterdite As Boolean) As Boolean
        Dim rs As DAO.Recordset = ouvrirLot(noLot)
        If rs.EOF Then
            rs.Close()
            Return False
        End If
        If suppressionFSEInterdite Then
            executerRequete(base_envoi, "update stockage_DES set SDES_NO_LOT = 0, SDES_TRANS_EN_COURS = False where SDES_NO_LOT = [p0]", noLot)
        Else
            Dim f As DAO.Recordset = ouvrirRequete(base_envoi, "select SDES_CODE from stockage_DES where SDES_NO_LOT = [p0]", DAO.RecordsetTypeEnum.dbOpenSnapshot, noLot)
            Do While Not f.EOF
                mGestionFse.supprimerFSE(f.Fields("SDES_CODE").Value)
                f.MoveNext()
            Loop
            f.Close()
        End If
        rs.Delete()
        rs.Close()
        Return True
    End Function

    ''' <summary>
    ''' Marks batch noLot as having received a positive ARL, and its sheets as accepted.
    ''' </summary>
    Public Function accepter_manuellementLot(ByVal noLot As Integer, ByRef rsListe As DAO.Recordset) As Boolean
        Return arlManuel(noLot, True)
    End Function

    ''' <summary>
    ''' Marks batch noLot as refused by its ARL; its sheets are refused (TransRefuserFSELot).
    ''' </summary>
    Public Function refuser_manuellementLot(ByVal noLot As Integer, ByRef rsListe As DAO.Recordset) As Boolean
        If Not arlManuel(noLot, False) Then Return False
        TransRefuserFSELot(noLot)
        Return True
    End Function

    Private Function arlManuel(ByVal noLot As Integer, ByVal accepte As Boolean) As Boolean
        Dim rs As DAO.Recordset = ouvrirLot(noLot)
        If rs.EOF Then
            rs.Close()
            Return False
        End If
        rs.Edit()
        rs.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ARLRECU
        rs.Fields("ENV_ACCEPTE").Value = accepte
        rs.Fields("ENV_DATE_ARL").Value = Now
        rs.Fields("ENV_DATE_RECEPT_ARL").Value = Now
        rs.Update()
        rs.Close()
        If accepte Then executerRequete(base_envoi, "update stockage_DES set SDES_ARL = True, SDES_ACCEPTEE = True, SDES_DATE_ARL = [p0] where SDES_NO_LOT = [p1]", Now, noLot)
        Return True
    End Function

    ''' <summary>
    ''' Marks batch noLot as handled by hand (kept until the purge of handled batches).
    ''' </summary>
    Public Function traitementManuelLot(ByVal noLot As Integer, ByRef rsListe As DAO.Recordset) As Boolean
        Dim rs As DAO.Recordset = ouvrirLot(noLot)
        If rs.EOF Then
            rs.Close()
            Return False
        End If
        rs.Edit()
        rs.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_TRAITEMANUELLEMENT
        rs.Fields("ENV_DATE_T_MANUEL").Value = Now
        rs.Update()
        rs.Close()
        Return True
    End Function

    ''' <summary>
    ''' True when sheet noFse is cancelled (SDES_ANNULEE).
    ''' </summary>
    Public Function fseAnnulee(ByVal noFse As Integer) As Boolean
        fseAnnulee = False
        Dim rs As DAO.Recordset = ouvrirRequete(bdd, "select SDES_ANNULEE from stockage_DES where SDES_CODE = [p0]", DAO.RecordsetTypeEnum.dbOpenSnapshot, noFse)
        If Not rs.EOF Then fseAnnulee = CBool(zerosinull(rs.Fields("SDES_ANNULEE")) <> 0)
        rs.Close()
    End Function

    ''' <summary>
    ''' Leaving the sheets screens: the cards may be read again.
    ''' </summary>
    Public Sub fermer_gestion_fse()
        oklirevitale = -1
        oklirecps = -1
    End Sub

    ''' <summary>
    ''' Date typing in a text box: "+" and "-" move the date one day, "t" gives today; other keys
    ''' are left to the box. Returns the box's new text.
    ''' </summary>
    Public Function trtpmdate(ByVal sender As Object, ByVal e As KeyPressEventArgs) As String
        Dim texte As String = CStr(sender.Text)
        Dim d As Date = Today
        If IsDate(texte) Then d = CDate(texte)
        Select Case e.KeyChar
            Case "+"c
                e.Handled = True
                Return DateAdd(DateInterval.Day, 1, d).ToString("dd/MM/yyyy")
            Case "-"c
                e.Handled = True
                Return DateAdd(DateInterval.Day, -1, d).ToString("dd/MM/yyyy")
            Case "t"c, "T"c
                e.Handled = True
                Return Today.ToString("dd/MM/yyyy")
        End Select
        Return texte
    End Function

End Module

End Namespace
