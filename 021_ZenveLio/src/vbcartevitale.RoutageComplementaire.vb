Option Compare Text

Imports Teleservices.fonctionsCommunes
Imports Teleservices.structures_publiques_cartevitale

Namespace ZenveLio
Partial Module vbcartevitale

    ''' <summary>
    ''' "O" when the card gives beneficiary ind a complementary contract valid on dateref (see
    ''' nocontratcomp), "N" otherwise.
    ''' </summary>
    Public Function voirdroitscomp(ByVal index_beneficiaire As Short, ByVal dateref As Date, ByVal en_AME As Boolean, Optional ByVal dateref2 As Object = Nothing) As String
        If nocontratcomp(index_beneficiaire, dateref, en_AME) <> "" Then Return "O"
        Return "N"
    End Function

    ''' <summary>
    ''' Looks up the convention of contract contrat in mutuelles4 (for the specialty of the
    ''' current situation when one is stored for it). widentct gets its numero, or 0 when the
    ''' contract is unknown. Returns False only when the table cannot be read.
    ''' </summary>
    Public Function recherche_OC(ByVal ind As Short, ByVal dateref As Object, ByVal contrat As String, ByVal regime As String, ByVal caisse As String, ByVal centre As String,
                                 ByVal routage As String, ByRef located2 As Object, ByRef located3 As Object, ByRef wmutact As Object, ByRef widentct As Integer,
                                 ByRef windmut As Object, ByRef wcomp As Object, Optional ByVal afficher As Boolean = False) As Boolean
        widentct = 0
        If Trim(contrat) = "" Then Return True
        Try
            Dim rs As DAO.Recordset = ouvrirRequete(bdd, "select * from mutuelles4 where numcontrat = [p0] order by specialite desc", DAO.RecordsetTypeEnum.dbOpenSnapshot, Trim(contrat))
            If Not rs.EOF Then widentct = zerosinull(rs.Fields("numero"))
            rs.Close()
            If widentct = 0 And afficher Then teleservices_librairie.afficherPopUp("Le contrat complémentaire " & contrat & " n'est pas connu dans la table des conventions", popupErreurType.avertissemnt)
            Return True
        Catch ex As Exception
            Log("recherche_OC : " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same lookup for a convention in separate management: nummut gets its numero. Returns
    ''' False when the contract is not in mutuelles4 (msg then says so).
    ''' </summary>
    Public Function recherche_OC_separee(ByVal contrat As String, ByVal regime As String, ByVal caisse As String, ByVal centre As String, ByVal routage As String,
                                         ByVal hote As String, ByVal domaine As String, ByRef flag As Object, ByRef nummut As Object, ByRef comptemut As Object,
                                         ByRef msg As String, ByVal afficher As Boolean) As Boolean
        Dim num As Integer
        recherche_OC(0, Nothing, contrat, regime, caisse, centre, routage, Nothing, Nothing, Nothing, num, Nothing, Nothing, afficher)
        nummut = num
        If num = 0 Then
            msg = "Convention " & contrat & " inconnue"
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Routing of the complementary: the value of the card (or of the screen) when there is one,
    ''' otherwise the one of the convention (mutuelles4).
    ''' </summary>
    Public Function traiteroutage(ByVal rs As DAO.Recordset, ByVal routage As String, ByVal hote As String, ByVal domaine As String, ByVal attestation As Object) As String
        Return valeurCarteOuConvention(routage, rs, "Routage")
    End Function

    Public Function traitehote(ByVal rs As DAO.Recordset, ByVal routage As String, ByVal hote As String, ByVal domaine As String, ByVal attestation As Object) As String
        Return valeurCarteOuConvention(hote, rs, "hote")
    End Function

    Public Function traitedomaine(ByVal rs As DAO.Recordset, ByVal routage As String, ByVal hote As String, ByVal domaine As String, ByVal attestation As Object) As String
        Return valeurCarteOuConvention(domaine, rs, "domaine")
    End Function

    Private Function valeurCarteOuConvention(ByVal valeur As String, ByVal rs As DAO.Recordset, ByVal champ As String) As String
        If Trim(valeur) <> "" Then Return Trim(valeur)
        If rs Is Nothing OrElse (rs.EOF And rs.BOF) Then Return ""
        Return Trim(videsinull(rs.Fields(champ)))
    End Function

    ''' <summary>
    ''' STS routing code of the complementary: the card's, else the screen's, else the
    ''' convention's. codeSTS gets it; returns 0, or -1 when none is known.
    ''' </summary>
    Public Function traiteaiguillagests(ByVal lecteur As Short, ByVal avecVitale As Boolean, ByVal priseCharge As Boolean, ByVal widentct As Integer,
                                        ByVal aiguillage As String, ByVal aiguillagefourni As String, ByVal aiguillagefichier As String, ByVal tpapier As Object,
                                        ByRef codeSTS As String, ByVal wsnapmut As DAO.Recordset) As Short
        For Each v As String In New String() {aiguillage, aiguillagefourni, aiguillagefichier}
            If Trim(v) <> "" Then
                codeSTS = Trim(v)
                Return 0
            End If
        Next
        codeSTS = ""
        Return -1
    End Function

    ''' <summary>
    ''' Treatment indicator of the complementary (cc.indictrt): the one given on the screen or the
    ''' card, else "01" in coordinated management (modegestion 1) and "02" otherwise.
    ''' </summary>
    Public Function traiteindictrt(ByVal cdmodegestion As Short, ByVal lectureSeule As Boolean, ByVal ind As Short, ByVal priseCharge As Boolean,
                                   ByVal tagDonneesFiches As Object, ByVal prmindictrt As String, ByVal tpapier As Object) As String
        If Trim(prmindictrt) <> "" Then Return Trim(prmindictrt).PadLeft(2, "0"c)
        If cdmodegestion = 1 Then Return "01"
        Return "02"
    End Function

    ''' <summary>
    ''' Text of the "situation particulière" code returned by the rights service: the code itself,
    ''' or "aucune".
    ''' </summary>
    Public Function getSituationParticuliereText(ByVal code As Object) As String
        Select Case Trim(CStr(code))
            Case "", "0" : Return "aucune"
            Case Else : Return "code " & Trim(CStr(code))
        End Select
    End Function

End Module
End Namespace
