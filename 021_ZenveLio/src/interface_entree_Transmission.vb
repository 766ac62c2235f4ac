Option Compare Text

Imports Teleservices.fonctionsCommunes

Namespace ZenveLio

''' <summary>
''' Entry points of the transmission for the host and the screens: signing and sending the
''' sheets, the TLA, the returns (RSP) and the processing errors (ERREURS_RSP).
''' </summary>
Public Module interface_entree_Transmission

    ''' <summary>
    ''' One processing error as the errors screen lists it.
    ''' </summary>
    Public Class erreursFseStr
        Public identifiant As Integer
        Public libelleType As String = ""
        Public dateErreur As String = ""
        Public libelle As String = ""
        Public corrigee As Boolean
        Public dateCorrection As String = ""
        Public remarques As String = ""
        Public dateSignature As String = ""
    End Class

    Private modeFseEnCours As Integer
    Private erreursChargees As New List(Of Integer)

    Public Function SignerFSEUnique(ByVal idFse As Integer, ByVal proposerSignerToutes As Boolean) As Short
        Return mGestionFse.SignerFSEUnique(idFse, proposerSignerToutes)
    End Function

    Public Function supprimerFSE(ByVal numFse As Integer) As Boolean
        Return mGestionFse.supprimerFSE(numFse)
    End Function

    Public Sub miseAJourTransEnCours()
        mGestionFse.miseAJourTransEnCours()
    End Sub

    Public Sub Transmission(ByVal bJeCause As Boolean)
        Transmit.Transmission(bJeCause)
    End Sub

    Public Function EnvoyerFSE(ByRef rs As DAO.Recordset) As Boolean
        Return creationLot.EnvoyerFSE(rs)
    End Function

    Public Function TLA_RecupererNoSerie() As String
        Return TLAmod.TLA_RecupererNoSerie()
    End Function

    Public Sub chargerLesFacturesTLA(ByRef rsfse As DAO.Recordset, ByVal idPraticien As Integer, ByVal listeSelected As List(Of Boolean))
        TLAmod.chargerLesFacturesTLA(rsfse, idPraticien, listeSelected)
    End Sub

    ''' <summary>
    ''' Kind of sheet the host is making (its eMode_fse value), kept for the screens; the secured
    ''' mode (teletransmission) makes the sheets secured by the cards.
    ''' </summary>
    Public Function getModeFseEnCours() As Integer
        Return modeFseEnCours
    End Function

    Public Sub setModeFseEnCours(ByVal mode As Integer)
        modeFseEnCours = mode
        Strfse.facfse.ident.mode_securisee = (mode = structures_publiques_fse.eMode_fse.securise)
    End Sub

    Private reglagesImpression As System.Drawing.Printing.PrinterSettings

    ''' <summary>
    ''' The printer the user chose in the host's print dialog (001 choix_imprimante), for the
    ''' sheets printed afterwards.
    ''' </summary>
    Public Sub setPrinterSettings(ByVal reglages As System.Drawing.Printing.PrinterSettings)
        reglagesImpression = reglages
    End Sub

    ''' <summary>
    ''' Prints stored sheet noFse (modimp's reprint pages) on the chosen printer, or into
    ''' cheminFichier when one is given. The host passes option 0 and True (001
    ''' Interface_pour_library_transCAM_entree.vb:889); they are kept for its call.
    ''' </summary>
    Public Sub imprimerFse(ByVal noFse As Integer, ByVal option_ As Integer, ByVal duplicata As Boolean, Optional ByVal cheminFichier As String = "")
        modimp.impnofse = noFse
        modimp.impnfimp_i = 0
        Using pd As New System.Drawing.Printing.PrintDocument
            If reglagesImpression IsNot Nothing Then pd.PrinterSettings = CType(reglagesImpression.Clone(), System.Drawing.Printing.PrinterSettings)
            If cheminFichier <> "" Then
                pd.PrinterSettings.PrintToFile = True
                pd.PrinterSettings.PrintFileName = cheminFichier
            End If
            AddHandler pd.PrintPage, AddressOf modimp.reimpressionfse_new
            pd.Print()
        End Using
    End Sub

    ''' <summary>
    ''' Marks every return row of RSP identRsp as handled ("T"), once the host has reconciled the
    ''' notice (001 Interface_pour_library_transCAM_entree.vb:884).
    ''' </summary>
    Public Sub setRetourTraite(ByVal identRsp As Integer)
        Dim rs As DAO.Recordset = ouvrirRequete(bdd, "select * from retourpaiements where identrsp = [p0]", DAO.RecordsetTypeEnum.dbOpenDynaset, identRsp)
        Do While Not rs.EOF
            rs.Edit()
            rs.Fields("retourtraite").Value = "T"
            rs.Update()
            rs.MoveNext()
        Loop
        rs.Close()
    End Sub

    ''' <summary>
    ''' Reads again the sending settings of tcsoin.ini [ParamEnv] (at start and after the settings
    ''' screen).
    ''' </summary>
    Public Sub majParamsEnvoi()
        iNbMaxTransLot = CShort(GetPrivateProfileint("ParamEnv", "nbmaxtranslot", 2, tcecini))
        If iNbMaxTransLot < 2 Then iNbMaxTransLot = CShort(2)
    End Sub

    Public Sub chargeNewParams()
        majParamsEnvoi()
    End Sub

    ''' <summary>
    ''' Label of the paying body regime+caisse(+centre) from orgadest; the code itself when it is
    ''' not listed.
    ''' </summary>
    Public Function getNomLisibleOrganisme(ByVal code As String) As String
        Dim c As String = Replace(Trim(code), "/", "")
        Dim l As String = donnpatient.libelleregime(Left(c, 2), Mid(c, 3, 3), Mid(c, 6, 4), False)
        If Trim(l) = "" Then Return code
        Return l
    End Function

    ''' <summary>
    ''' Returns of the RSP received between the two dates: the reconciled ones ("P"), the
    ''' others, the handled ones ("T"), as asked.
    ''' </summary>
    Public Function selectionRetour(ByVal seulementNonTraites As Boolean, ByVal seulementRapproches As Boolean, ByVal avecRapproches As Boolean,
                                    ByVal avecNonRapproches As Boolean, ByVal avecTraites As Boolean, ByVal avecNonTraites As Boolean,
                                    ByVal dateDebut As String, ByVal dateFin As String) As List(Of structures_publiques_fse.infosRetour)
        Dim liste As New List(Of structures_publiques_fse.infosRetour)
        Dim rs As DAO.Recordset = ouvrirRequete(bdd, "select * from retourpaiements where datecreation >= [p0] and datecreation <= [p1] order by ident", DAO.RecordsetTypeEnum.dbOpenSnapshot, CDate(dateDebut), CDate(dateFin))
        Do While Not rs.EOF
            Dim etat As String = videsinull(rs.Fields("retourtraite"))
            Dim prendre As Boolean = True
            If seulementNonTraites And etat = "T" Then prendre = False
            If seulementRapproches And etat <> "P" Then prendre = False
            If Not avecRapproches And etat = "P" Then prendre = False
            If Not avecNonRapproches And etat = "N" Then prendre = False
            If Not avecTraites And etat = "T" Then prendre = False
            If Not avecNonTraites And etat <> "T" Then prendre = False
            If prendre Then
                Dim r As New structures_publiques_fse.infosRetour
                r.identRetour = zerosinull(rs.Fields("ident"))
                r.dateRetour = videsinull(rs.Fields("datecreation"))
                r.numFse = videsinull(rs.Fields("fsecreation"))
                r.nomPatient = videsinull(rs.Fields("nompatient"))
                r.prenomPatient = videsinull(rs.Fields("prenompatient"))
                r.remarques = etat
                liste.Add(r)
            End If
            rs.MoveNext()
        Loop
        rs.Close()
        Return liste
    End Function

    ''' <summary>
    ''' Processing errors (ERREURS_RSP): only the uncorrected ones when nonCorrigees, between the
    ''' two dates when given, of one sheet or one batch when given (the batch of the sender,
    ''' ENV_CODE, when noLotInterne, else its number in the ARL).
    ''' </summary>
    Public Function charger_liste_erreurs(ByVal nonCorrigees As Boolean, ByVal dateDebut As String, ByVal dateFin As String,
                                          ByVal noFse As String, ByVal noLot As String, ByVal noLotInterne As Boolean) As List(Of erreursFseStr)
        Dim where As String = ""
        Dim valeurs As New List(Of Object)
        If nonCorrigees Then where = AddWhereClause(where, "AND", "(ERSP_CORRIGEE = False or ERSP_CORRIGEE is null)")
        If IsDate(dateDebut) Then where = AddWhereClause(where, "AND", "ERSP_DATE_RSP >= [p" & valeurs.Count & "]") : valeurs.Add(CDate(dateDebut))
        If IsDate(dateFin) Then where = AddWhereClause(where, "AND", "ERSP_DATE_RSP < [p" & valeurs.Count & "]") : valeurs.Add(CDate(dateFin).AddDays(1))
        If Val(noFse) > 0 Then where = AddWhereClause(where, "AND", "ERSP_NO_FSE = [p" & valeurs.Count & "]") : valeurs.Add(CInt(Val(noFse)))
        If Val(noLot) > 0 Then where = AddWhereClause(where, "AND", If(noLotInterne, "ERSP_NO_LOT = ", "ERSP_NO_LOT_TRANS = ") & "[p" & valeurs.Count & "]") : valeurs.Add(CInt(Val(noLot)))
        Dim sql As String = "select * from ERREURS_RSP" & If(where <> "", " where " & where, "") & " order by ERSP_IDENT desc"
        Dim rs As DAO.Recordset = ouvrirRequete(base_envoi, sql, DAO.RecordsetTypeEnum.dbOpenSnapshot, valeurs.ToArray())
        Dim liste As New List(Of erreursFseStr)
        erreursChargees.Clear()
        Do While Not rs.EOF
            Dim e As New erreursFseStr
            e.identifiant = zerosinull(rs.Fields("ERSP_IDENT"))
            e.libelleType = If(zerosinull(rs.Fields("ERSP_NO_FSE")) <> 0, "Facture " & rs.Fields("ERSP_NO_FSE").Value, "Lot " & videsinull(rs.Fields("ERSP_NO_LOT")))
            e.dateErreur = videsinull(rs.Fields("ERSP_DATE_RSP"))
            e.libelle = videsinull(rs.Fields("ERSP_LIBELLE"))
            e.corrigee = CBool(zerosinull(rs.Fields("ERSP_CORRIGEE")) <> 0)
            e.dateCorrection = videsinull(rs.Fields("ERSP_DATE_CORR"))
            e.remarques = videsinull(rs.Fields("ERSP_REMARQUES"))
            e.dateSignature = videsinull(rs.Fields("ERSP_DATE_SIGN"))
            liste.Add(e)
            erreursChargees.Add(e.identifiant)
            rs.MoveNext()
        Loop
        rs.Close()
        Return liste
    End Function

    Private Function ouvrirErreur(ByVal ident As Object) As DAO.Recordset
        Return ouvrirRequete(base_envoi, "select * from ERREURS_RSP where ERSP_IDENT = [p0]", DAO.RecordsetTypeEnum.dbOpenDynaset, CInt(Val(CStr(ident))))
    End Function

    ''' <summary>
    ''' True when error ident exists (the screen then enables its buttons).
    ''' </summary>
    Public Function selectionnerErreur(ByVal ident As Object) As Boolean
        Dim rs As DAO.Recordset = ouvrirErreur(ident)
        selectionnerErreur = Not rs.EOF
        rs.Close()
    End Function

    ''' <summary>
    ''' Shows error ident: its label, remarks and the file it came from.
    ''' </summary>
    Public Sub visualiserDetail_Erreur(ByVal ident As Object)
        Dim rs As DAO.Recordset = ouvrirErreur(ident)
        If Not rs.EOF Then
            MsgBox(videsinull(rs.Fields("ERSP_LIBELLE")) & vbCrLf & vbCrLf & videsinull(rs.Fields("ERSP_REMARQUES")) & vbCrLf & vbCrLf & videsinull(rs.Fields("ERSP_CHEMIN_FICHIER")), MsgBoxStyle.Information, "Erreur de traitement")
        End If
        rs.Close()
    End Sub

    ''' <summary>
    ''' Marks every error of the last list loaded as corrected, today.
    ''' </summary>
    Public Sub considererErreursCommeTraitees()
        For Each ident As Integer In erreursChargees
            executerRequete(base_envoi, "update ERREURS_RSP set ERSP_CORRIGEE = True, ERSP_DATE_CORR = [p0] where ERSP_IDENT = [p1]", Now, CInt(ident))
        Next
    End Sub

    Public Sub fermer_liste_erreurs()
        erreursChargees.Clear()
    End Sub

End Module

End Namespace
