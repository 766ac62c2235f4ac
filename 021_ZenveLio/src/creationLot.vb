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
    ''' Puts the sheets of rs (signed, not yet in a batch, in sending; one row a signed block) into
    ''' batches, one per grouping (SDES_REGROUP_LOT): the engine builds each batch from its signed
    ''' blocks and signs it with the CPS (FISISV_TerminerLot, the code typed in codepinFSE); the
    ''' batch is written to ENVOI_LOT "to send" with its identification and text, its file is left
    ''' in the practitioner's outbox folder, and its sheets get its number. A batch the engine
    ''' refuses is not made (its sheets stay out of any batch). Returns False when a batch could
    ''' not be made (the host then does not connect to the centre); with no sheet to put in a
    ''' batch, the batches already waiting go, True.
    ''' </summary>
    Public Function EnvoyerFSE(ByRef rs As DAO.Recordset) As Boolean
        If rs Is Nothing Then Return False
        Dim echec As Boolean = False
        Dim regroupement As String = Nothing
        Dim lot As DAO.Recordset = Nothing
        Dim nbFse As Integer
        Do While Not rs.EOF
            Dim r As String = videsinull(rs.Fields("SDES_REGROUP_LOT"))
            If lot Is Nothing OrElse r <> regroupement Then
                If lot IsNot Nothing AndAlso Not terminerLot(lot, regroupement, nbFse) Then echec = True
                regroupement = r
                nbFse = 0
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
                lot.Fields("ENV_CENTREINFO").Value = videsinull(rs.Fields("SDES_CENTREINFO"))
                lot.Fields("ENV_ARL_NO_LOT").Value = codeLot
                lot.Fields("ENV_DATE_LOT").Value = Today
                lot.Fields("NB_TRANS").Value = 0
                Teleservices.Fisisv32.FISISV_CommencerLot()
                Dim entete As String = "000100<#F>" & codeLot & "<#F>"
                Teleservices.Fisisv32.FISISV_CompleterLot(entete, Len(entete))
            End If
            Dim bloc As String = videsinull(rs.Fields("SFSE_SSVBLOC"))
            Teleservices.Fisisv32.FISISV_CompleterLot(bloc, Len(bloc))
            rs.Edit()
            rs.Fields("SDES_NO_LOT").Value = lot.Fields("ENV_CODE").Value
            rs.Fields("SDES_TRANS_EN_COURS").Value = False
            rs.Fields("SDES_TRANS_DEMANDEE").Value = True
            rs.Update()
            nbFse += 1
            rs.MoveNext()
        Loop
        If lot IsNot Nothing AndAlso Not terminerLot(lot, regroupement, nbFse) Then echec = True
        rs.Close()
        Return Not echec
    End Function

    ''' <summary>
    ''' Ends the batch being added (lot, nbFse sheets of grouping regroupement) through the engine:
    ''' on success the row is saved with the engine's identification (block 200) and text (block
    ''' 210), and the text is written to LOTnnnnnn.txt in the outbox folder; otherwise the engine's
    ''' error is shown, the row is dropped and its sheets leave it.
    ''' </summary>
    Private Function terminerLot(ByVal lot As DAO.Recordset, ByVal regroupement As String, ByVal nbFse As Integer) As Boolean
        Dim codeLot As Integer = lot.Fields("ENV_CODE").Value
        Dim ret As Integer = Teleservices.Fisisv32.FISISV_TerminerLot(Teleservices.structures_publiques_generales.G_resCPS, Teleservices.structures_publiques_generales.G_resVitale, codepinFSE)
        Dim ident As String = Space(32000), texte As String = Space(320000)
        If ret = 0 AndAlso Teleservices.Fisisv32.FISISV_RecupStruct(0, ident, Len(ident)) = 200 AndAlso Teleservices.Fisisv32.FISISV_RecupStruct(1, texte, Len(texte)) = 210 Then
            Dim b As Teleservices.Structures_publiques_services.SSVBloc = InterfaceSSV.SSVBuffer2Bloc(ident)
            lot.Fields("ENV_IDENT_LOT").Value = Trim(ident)
            lot.Fields("ENV_BLOC").Value = Trim(texte)
            lot.Fields("ENV_TYPE_EMETTEUR").Value = b.Fields(1)
            lot.Fields("ENV_ARL_TYPE_EMET").Value = CStr(Val(b.Fields(1)))
            lot.Fields("ENV_ARL_EMETTEUR").Value = b.Fields(2)
            lot.Fields("ENV_ARL_NO_DEST").Value = Mid(b.Fields(3), 7)
            lot.Fields("ENV_ARL_NO_DEST_2").Value = Mid(b.Fields(3), 7)
            lot.Fields("ENV_NBRE_FSE").Value = nbFse
            lot.Update()
            lot.Close()
            Dim dossier As String = TransGetBALPath(regroupement, 0)
            System.IO.Directory.CreateDirectory(dossier)
            System.IO.File.WriteAllText(dossier & "LOT" & codeLot.ToString("000000") & ".txt", InterfaceSSV.SSVBuffer2Bloc(texte).Fields(0), System.Text.Encoding.Default)
            Return True
        End If
        Teleservices.Fisisv32.TrapSSVError(If(ret = 0, -4, ret))
        lot.CancelUpdate()
        lot.Close()
        executerRequete(base_envoi, "update stockage_DES set SDES_NO_LOT = 0, SDES_TRANS_DEMANDEE = False where SDES_NO_LOT = [p0]", codeLot)
        Return False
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
