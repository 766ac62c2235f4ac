Option Compare Text

Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.fonctionsCommunes

Namespace ZenveLio

''' <summary>
''' The complementary insurer (AMC) of the sheet: its contract (enrmut, read from mutuelles4),
''' the CMU and ACS choices made on the screens, and the complementary share of the amounts when
''' no STS service computes it.
''' </summary>
Public Module Mutuelles

    ''' <summary>
    ''' A contract of mutuelles4. nocontrat is the key (numcontrat); the other fields are read by
    ''' liremutuelle.
    ''' </summary>
    Public Structure enregistrementmutuelle
        Public nocontrat As String
        Public numero As Integer
        Public libelleorganisme As String
        Public libellesignataire As String
        Public identsignataire As String
        Public typeconvention As String
        Public typecontrat As Integer
        Public trouve As Boolean
    End Structure

    Public enrmut As enregistrementmutuelle

    ''' <summary>
    ''' CMU and ACS choices of the beneficiary (complementary screens and XML import).
    ''' </summary>
    Public choixcmucaisse As Boolean
    Public choixcmureferencee As Boolean
    Public choixcmuautre As Boolean
    Public choixcmusortant As Boolean
    Public choixACS As Boolean
    Public cmuenvoidirect As Boolean
    Public nocmuautre As String = ""
    Public contrat_cmu_forcee As String = ""

    ''' <summary>
    ''' Reads the contract e.nocontrat from mutuelles4. An unknown or empty contract leaves the
    ''' other fields empty and trouve False.
    ''' </summary>
    Public Sub liremutuelle(ByRef e As enregistrementmutuelle)
        Dim nocontrat As String = e.nocontrat
        e = New enregistrementmutuelle
        e.nocontrat = nocontrat
        e.libelleorganisme = ""
        e.libellesignataire = ""
        e.identsignataire = ""
        e.typeconvention = ""
        If nocontrat Is Nothing OrElse nocontrat.Trim = "" OrElse bdd Is Nothing Then Exit Sub
        Dim rs As DAO.Recordset = ouvrirRequete(bdd, "select * from mutuelles4 where numcontrat=[p0]", DAO.RecordsetTypeEnum.dbOpenSnapshot, nocontrat.Trim)
        If Not rs.EOF Then
            e.trouve = True
            e.numero = zerosinull(rs.Fields("numero"))
            e.libelleorganisme = videsinull(rs.Fields("libelleorganisme"))
            e.libellesignataire = videsinull(rs.Fields("libellesignataire"))
            e.identsignataire = videsinull(rs.Fields("identsignataire"))
            e.typeconvention = videsinull(rs.Fields("typeconvention"))
            e.typecontrat = zerosinull(rs.Fields("typecontrat"))
        End If
        rs.Close()
    End Sub

    ''' <summary>
    ''' Complementary share of one act without STS: the ticket modérateur, that is the lower of the
    ''' amount paid and the base, less the AMO share (base × rate). A contract that is not in
    ''' mutuelles4 pays nothing. Returns 0; the share is written to montantcomp.
    ''' </summary>
    Public Function rembcomp(ByRef e As enregistrementmutuelle, ByVal montantpaye As Double, ByVal baseremb As Double, ByVal tauxremb As Double,
                             ByVal presta As String, ByVal coefficient As Double, ByVal quantite As Double, ByRef montantcomp As Double) As Short
        If Not e.trouve Then
            montantcomp = 0
            Return 0
        End If
        Dim partamo As Double = System.Math.Round(baseremb * tauxremb) / 100
        montantcomp = System.Math.Min(montantpaye, baseremb) - partamo
        If montantcomp < 0 Then montantcomp = 0
        Return 0
    End Function

    ''' <summary>
    ''' Complementary total of the sheet without STS: the sum of the per-act shares, never more
    ''' than what is left of the total once the AMO has paid. A contract that is not in
    ''' mutuelles4 pays nothing.
    ''' </summary>
    Public Function totalrembcomp(ByRef e As enregistrementmutuelle, ByVal montantcompfac As Double, ByVal mttotal As Double, ByVal montantremb As Double) As Double
        If Not e.trouve Then Return 0
        Dim reste As Double = mttotal - montantremb
        If reste < 0 Then reste = 0
        Return System.Math.Min(montantcompfac, reste)
    End Function

    ''' <summary>
    ''' True when the contract of enrmut may be used with the scheme, fund and centre of the
    ''' beneficiary: a contract with no row in mutcorresp accepts every fund, otherwise one row
    ''' must name reg+cai+cen or the raw code.
    ''' </summary>
    Public Function okcorreg(ByVal reg As String, ByVal cai As String, ByVal cen As String, ByVal regcaicenbrut As String) As Boolean
        If bdd Is Nothing Then Return True
        Dim rs As DAO.Recordset = ouvrirRequete(bdd, "select regcaicen from mutcorresp where mutnum=[p0]", DAO.RecordsetTypeEnum.dbOpenSnapshot, Trim(enrmut.nocontrat))
        Dim ok As Boolean = rs.EOF
        Do While Not rs.EOF And Not ok
            Dim rcc As String = Trim(videsinull(rs.Fields("regcaicen")))
            If rcc = Trim(reg) & Trim(cai) & Trim(cen) Or rcc = Trim(regcaicenbrut) Then ok = True
            rs.MoveNext()
        Loop
        rs.Close()
        Return ok
    End Function

    ''' <summary>
    ''' Reads the complementary contract of the current beneficiary from the card (at the AMC
    ''' reference date) into enrmut. Returns True when the sheet must be stopped, that is when the
    ''' card names a contract that mutuelles4 does not hold.
    ''' </summary>
    Public Function voircompmutuelle140(Optional ByVal rechargerComplementaire As Boolean = False,
                                        Optional ByVal chargerComplementaireDeQrCode As Boolean = False) As Boolean
        If facfse.ident.mutuelleforcee And Not rechargerComplementaire Then Return False
        enrmut.nocontrat = vbcartevitale.nocontratcomp(benec, date_de_reference_AMC, facfse.ident.en_AME)
        liremutuelle(enrmut)
        Return enrmut.nocontrat <> "" And Not enrmut.trouve
    End Function

End Module

End Namespace
