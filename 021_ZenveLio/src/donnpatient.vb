Option Compare Text

Imports Teleservices.fonctionsCommunes
Imports Teleservices.structures_publiques_cartevitale

Namespace ZenveLio

''' <summary>
''' Labels of the paying bodies (table orgadest) and the export of the beneficiary of the card to
''' an ini file read by another software ([vivarais] of tcsoin.ini).
''' </summary>
Public Module donnpatient

    Private Function ligneOrgadest(ByVal regime As String, ByVal caisse As String, ByVal centre As String) As DAO.Recordset
        Return ouvrirRequete(bdd, "select * from orgadest where regime=[p0] and caisse=[p1] and centreinfo=[p2]", DAO.RecordsetTypeEnum.dbOpenSnapshot, Val(regime), Val(caisse), Val(centre))
    End Function

    ''' <summary>
    ''' Label of the scheme and of the fund ("" when orgadest does not list them), on one line or
    ''' two.
    ''' </summary>
    Public Function libelleregime(ByVal regime As String, ByVal caisse As String, ByVal centre As String, ByVal aveccrlf As Boolean) As String
        Dim rs As DAO.Recordset = ligneOrgadest(regime, caisse, centre)
        libelleregime = ""
        If Not rs.EOF Then libelleregime = Trim(videsinull(rs.Fields("libelleregime"))) & If(aveccrlf, vbCrLf, " ") & Trim(videsinull(rs.Fields("libelle")))
        rs.Close()
    End Function

    ''' <summary>
    ''' Addressee of the fund: its label, address, postcode and town.
    ''' </summary>
    Public Function libelledestinataire(ByVal regime As String, ByVal caisse As String, ByVal centre As String, ByVal aveccrlf As Boolean) As String
        Dim rs As DAO.Recordset = ligneOrgadest(regime, caisse, centre)
        libelledestinataire = ""
        If Not rs.EOF Then
            Dim sep As String = If(aveccrlf, vbCrLf, " ")
            libelledestinataire = Trim(videsinull(rs.Fields("libelle"))) & sep & Trim(videsinull(rs.Fields("adresse1"))) & sep & Trim(videsinull(rs.Fields("codpost"))) & " " & Trim(videsinull(rs.Fields("ville")))
        End If
        rs.Close()
    End Function

    ''' <summary>
    ''' Writes the beneficiary ind of the card (names, birth date, quality, NIR of the insured) to
    ''' pathtravail\fichier, then copies it to pathdossier.
    ''' </summary>
    Public Sub exportdossiervitale(ByVal pathtravail As String, ByVal pathdossier As String, ByVal fichier As String, ByVal ind As Short)
        Dim b As Teleservices.Structures_publiques_services.SSVBloc = VITALE.benef(ind)
        If b.Fields Is Nothing Then Exit Sub
        Dim f As String = pathtravail & fichier
        WritePrivateProfileString("beneficiaire", "nom", b.Fields(VITALE_NOM_USUEL), f)
        WritePrivateProfileString("beneficiaire", "prenom", b.Fields(VITALE_PRENOM), f)
        WritePrivateProfileString("beneficiaire", "datenaissance", b.Fields(VITALE_DATE_NAISSANCE), f)
        WritePrivateProfileString("beneficiaire", "qualite", b.Fields(VITALE_QUALITE), f)
        WritePrivateProfileString("assure", "immatriculation", VITALE.assure.Fields(VITALE_NUMERO_IMMAT), f)
        If pathdossier <> pathtravail Then System.IO.File.Copy(f, pathdossier & fichier, True)
    End Sub

End Module

End Namespace
