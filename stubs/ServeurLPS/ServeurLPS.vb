' Stand-in for the tele-services platform (LPS) of the health insurance, a server that cannot be
' had here: the SOAP 1.1 services over HTTP that 022_Teleservices calls, answered from the data file
' assures.xml beside the program (insured persons: identity traits, NIR and INS, rights; electronic
' prescriptions by number, to which those created are added). It checks no signature. start.sh and test.sh start it on loopback:
'     mono ServeurLPS.exe [prefix]        (default http://127.0.0.1:18031/)
' and the programs' .config point the platform's address there. The element of the SOAP body names
' the operation; as the suite's client (WCF under Mono) writes and reads them, it has no namespace
' (its content is in the namespaces of its types) and an XML element part comes inside an element
' of the part's name:
'   RECSANSVITALE, RECINSVITALE  INSi search of the INS by the traits or by the Vitale card: RESULTAT
'                                with CR 00 (one identity found), 01 (none), 02 (several)
'   Requete (INSiVerif)          INSi check of a stored INS against its traits: CrUnitaire, Cr 00
'                                (confirmed), 01 (INS unknown), 02 (traits differ)
'   Requete (BeneficiaireDeSoins) rights acquisition (ADR): Reponse with the insured's rights
'   Numero                       consultation of an electronic prescription: INFOPRESCRIPTION,
'                                INFOMODIFICATION, INFOEXECUTION
'   SE_CREEREPRESCR              creation of an electronic prescription: kept in memory with its
'                                data's, under its number, for the patient of the BAM context
'                                (header); Numero
'   Type                         search of the BAM patient's prescriptions of that type (all when
'                                empty): one INFOPRESCRIPTION each
' What it cannot answer (unknown person for ADR, unknown prescription, unknown operation, unreadable
' request) gets a SOAP fault: faultcode the error code, faultstring its text.
Public Module ServeurLPS

    ReadOnly SOAP As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    ReadOnly INSI_RESULTAT As XNamespace = "http://www.cnamts.fr/INSiResultat"
    ReadOnly INSI_VITALE As XNamespace = "http://www.cnamts.fr/INSiRecVit"
    ReadOnly INSI_VERIF As XNamespace = "http://www.cnamts.fr/INSiVerif"
    ReadOnly ADR As XNamespace = "urn:ir:se_info_adr"
    ReadOnly ERREUR As XNamespace = "urn:siram"

    ' OIDs of the INS: the NIR, or the NIA of a person without NIR (a NIR of 7 or 8 first).
    Const OID_NIR As String = "1.2.250.1.213.1.4.8"
    Const OID_NIA As String = "1.2.250.1.213.1.4.9"

    Private donnees As XElement

    Public Sub Main(ByVal args As String())
        Dim prefixe As String = If(args.Length > 0, args(0), "http://127.0.0.1:18031/")
        donnees = XElement.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "assures.xml"))
        Dim ecoute As New HttpListener()
        ecoute.Prefixes.Add(prefixe)
        Try
            ecoute.Start()
        Catch ex As Exception
            ' Another instance already answers at this address.
            Console.Error.WriteLine("ServeurLPS " & prefixe & " : " & ex.Message)
            Return
        End Try
        Do
            Traiter(ecoute.GetContext())
        Loop
    End Sub

    ''' <summary>
    ''' An error the platform reports as a SOAP fault.
    ''' </summary>
    Private Class Faute
        Inherits Exception
        Public ReadOnly Code As String
        Public Sub New(ByVal code As String, ByVal message As String)
            MyBase.New(message)
            Me.Code = code
        End Sub
    End Class

    Private Sub Traiter(ByVal contexte As HttpListenerContext)
        Dim corps As Object
        Try
            Dim recue As XElement = XDocument.Load(contexte.Request.InputStream).Root
            Dim requete As XElement = recue.Element(SOAP + "Body").Elements().First()
            ' An XML element part comes inside an element of the part's name.
            If requete.Elements().Count() = 1 AndAlso requete.Elements().First().Name.LocalName = requete.Name.LocalName Then requete = requete.Elements().First()
            corps = Repondre(requete, PatientBAM(recue.Element(SOAP + "Header")))
            contexte.Response.StatusCode = 200
        Catch ex As Exception
            Dim f As Faute = If(TryCast(ex, Faute), New Faute("REQ_ILLISIBLE", "Requête illisible : " & ex.Message))
            corps = New XElement(SOAP + "Fault",
                New XElement("faultcode", New XAttribute(XNamespace.Xmlns + "e", ERREUR), "e:" & f.Code),
                New XElement("faultstring", f.Message))
            contexte.Response.StatusCode = 500
        End Try
        Dim enveloppe As New XDocument(New XElement(SOAP + "Envelope", New XAttribute(XNamespace.Xmlns + "s", SOAP), New XElement(SOAP + "Body", corps)))
        contexte.Response.ContentType = "text/xml; charset=utf-8"
        Using sortie As New StreamWriter(contexte.Response.OutputStream, New Text.UTF8Encoding(False))
            enveloppe.Save(sortie, SaveOptions.DisableFormatting)
        End Using
        contexte.Response.Close()
    End Sub

    Private Function Repondre(ByVal requete As XElement, ByVal patient As String) As Object
        Select Case requete.Name.LocalName
            Case "RECSANSVITALE"
                Return ResultatINS(Assures().Where(Function(a) MemesTraits(a, Texte(requete, "NomNaissance"), Texte(requete, "Prenom"), Texte(requete, "Sexe"), Texte(requete, "DateNaissance"), Texte(requete, "LieuNaissance"))))
            Case "RECINSVITALE"
                Dim individu As String = Texte(requete.Element(INSI_VITALE + "MatriculeIndividu"), "NumIdentifiant")
                Dim ouvrant As String = Texte(requete.Element(INSI_VITALE + "MatriculeOD"), "NumIdentifiant")
                Dim nom As String = Texte(requete, "NomNaissance")
                Return ResultatINS(Assures().Where(Function(a) (If(individu = "", a.@nirOuvrantDroit = ouvrant, a.@nir = individu)) AndAlso
                                                        a.@dateNaissance = Texte(requete, "DateNaissance") AndAlso Val(a.@rang) = Val(Texte(requete, "RangNaissance")) AndAlso
                                                        (nom = "" OrElse Egal(a.@nomNaissance, nom) OrElse Egal(a.@nomUsuel, nom))))
            Case "Requete"
                If requete.Element(INSI_VERIF + "IndividuVerifie") IsNot Nothing Then Return Verification(requete.Element(INSI_VERIF + "IndividuVerifie"))
                If requete.Elements().Any(Function(e) e.Name.LocalName = "BeneficiaireDeSoins") Then Return Droits(requete)
            Case "Numero"
                Return EPrescriptionConsultee(requete.Value.Trim())
            Case "SE_CREEREPRESCR"
                donnees.Add(New XElement("eprescription", New XAttribute("patient", patient), requete.Element("PATIENT"), requete.Element("PRESCRIPTION")))
                Return New XElement("Numero", Texte(requete.Element("PRESCRIPTION"), "Numero"))
            Case "Type"
                Return donnees.Elements("eprescription").Where(Function(x) x.@patient = patient AndAlso (requete.Value.Trim() = "" OrElse Texte(x.Element("PRESCRIPTION"), "Type") = requete.Value.Trim())).
                    Select(Function(x) New XElement("INFOPRESCRIPTION", x.Element("PRESCRIPTION"))).ToArray()
        End Select
        Throw New Faute("OPERATION_INCONNUE", "Opération inconnue : " & requete.Name.ToString())
    End Function

    ' The patient of the BAM context: the insured's NIR, the beneficiary's birth date, rank and NIR.
    Private Function PatientBAM(ByVal entete As XElement) As String
        If entete Is Nothing Then Return ""
        Dim b As XElement = entete.Descendants().FirstOrDefault(Function(x) x.Name.LocalName = "BENEFICIAIRE")
        Return Texte(entete.Descendants().FirstOrDefault(Function(x) x.Name.LocalName = "ASSURE"), "Num") & "|" & Texte(b, "DateNai") & "|" & Texte(b, "Rang") & "|" & Texte(b, "Num")
    End Function

    Private Function Assures() As IEnumerable(Of XElement)
        Return donnees.Elements("assure")
    End Function

    ' The text of the first descendant named nom, "" when there is none.
    Private Function Texte(ByVal e As XElement, ByVal nom As String) As String
        If e Is Nothing Then Return ""
        Dim d As XElement = e.Descendants().FirstOrDefault(Function(x) x.Name.LocalName = nom)
        Return If(d Is Nothing, "", d.Value.Trim())
    End Function

    Private Function Egal(ByVal a As String, ByVal b As String) As Boolean
        Return String.Equals(If(a, "").Trim(), If(b, "").Trim(), StringComparison.OrdinalIgnoreCase)
    End Function

    ' The first name given is the person's first, or his whole list.
    Private Function MemePrenom(ByVal a As XElement, ByVal prenom As String) As Boolean
        Dim liste As String = a.@prenoms
        Return Egal(liste, prenom) OrElse Egal(liste.Split(" "c)(0), prenom)
    End Function

    Private Function MemesTraits(ByVal a As XElement, ByVal nom As String, ByVal prenom As String, ByVal sexe As String, ByVal dateNaissance As String, ByVal lieu As String) As Boolean
        Return Egal(a.@nomNaissance, nom) AndAlso MemePrenom(a, prenom) AndAlso a.@dateNaissance = dateNaissance AndAlso
               (sexe = "" OrElse Egal(a.@sexe, sexe)) AndAlso (lieu = "" OrElse a.@lieuNaissance = lieu)
    End Function

    ' The key of a NIR: 97 less the NIR modulo 97, Corsica's 2A and 2B counting as 19 and 18.
    Private Function Cle(ByVal nir As String) As String
        Dim n As Decimal = Decimal.Parse(nir.ToUpper().Replace("2A", "19").Replace("2B", "18"))
        If nir.ToUpper().Contains("2A") Then n -= 1000000D
        If nir.ToUpper().Contains("2B") Then n -= 2000000D
        Return (97 - n Mod 97).ToString("00")
    End Function

    Private Function INS(ByVal nom As String, ByVal nir As String) As XElement
        Return New XElement(INSI_RESULTAT + nom,
            New XElement(INSI_RESULTAT + "IdIndividu", New XElement(INSI_VITALE + "NumIdentifiant", nir), New XElement(INSI_VITALE + "Cle", Cle(nir))),
            New XElement(INSI_RESULTAT + "OID", If("78".Contains(nir(0)), OID_NIA, OID_NIR)))
    End Function

    Private Function ResultatINS(ByVal trouves As IEnumerable(Of XElement)) As XElement
        Dim cr As XElement
        Dim resultat As New XElement("RESULTAT")
        If trouves.Count() = 1 Then
            Dim a As XElement = trouves.First()
            resultat.Add(New XElement(INSI_RESULTAT + "INDIVIDU",
                INS("INSACTIF", a.@nir),
                a.Elements("ancienINS").Select(Function(h) INS("INSHISTO", h.@nir)),
                New XElement(INSI_RESULTAT + "TIQ",
                    New XElement(INSI_RESULTAT + "NomNaissance", a.@nomNaissance),
                    New XElement(INSI_RESULTAT + "Prenom", a.@prenoms.Split(" "c)(0)),
                    New XElement(INSI_RESULTAT + "ListePrenom", a.@prenoms),
                    New XElement(INSI_RESULTAT + "Sexe", a.@sexe),
                    New XElement(INSI_RESULTAT + "DateNaissance", a.@dateNaissance),
                    New XElement(INSI_RESULTAT + "LieuNaissance", a.@lieuNaissance))))
            cr = CompteRendu("00", "OK")
        ElseIf trouves.Count() = 0 Then
            cr = CompteRendu("01", "Aucune identité trouvée")
        Else
            cr = CompteRendu("02", "Plusieurs identités trouvées")
        End If
        resultat.Add(cr)
        Return resultat
    End Function

    Private Function CompteRendu(ByVal code As String, ByVal libelle As String) As XElement
        Return New XElement(INSI_RESULTAT + "CR", New XElement(INSI_RESULTAT + "CodeCR", code), New XElement(INSI_RESULTAT + "LibelleCR", libelle))
    End Function

    ' The INS given must be a person's, with his traits.
    Private Function Verification(ByVal individu As XElement) As XElement
        Dim ins As XElement = individu.Element(INSI_VERIF + "INSFourni")
        Dim traits As XElement = individu.Element(INSI_VERIF + "TraitsIdentiteIndividu")
        Dim a As XElement = Assures().FirstOrDefault(Function(x) x.@nir = Texte(ins, "NumIdentifiant") OrElse x.Elements("ancienINS").Any(Function(h) h.@nir = Texte(ins, "NumIdentifiant")))
        Dim code, libelle As String
        If a Is Nothing OrElse Texte(ins, "Cle") <> Cle(Texte(ins, "NumIdentifiant")) Then
            code = "01" : libelle = "INS inconnu"
        ElseIf MemesTraits(a, Texte(traits, "NomNaissance"), Texte(traits, "ListePrenom"), Texte(traits, "Sexe"), Texte(traits, "DateNaissance"), Texte(traits, "LieuNaissance")) Then
            code = "00" : libelle = "Identité confirmée"
        Else
            code = "02" : libelle = "Les traits d'identité ne correspondent pas à l'INS"
        End If
        Return New XElement("CrUnitaire", New XElement(INSI_VERIF + "Cr", New XElement(INSI_VERIF + "Code", code), New XElement(INSI_VERIF + "Libelle", libelle)))
    End Function

    ' The rights of the beneficiary (certified NIR, or insured NIR with birth date and rank) at
    ' the reference date.
    Private Function Droits(ByVal requete As XElement) As XElement
        Dim benef As XElement = requete.Elements().First(Function(e) e.Name.LocalName = "BeneficiaireDeSoins")
        Dim nir As String = Texte(benef.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "NIRcertifie"), "Num")
        Dim ouvrant As String = Texte(benef.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "Assure"), "Num")
        Dim a As XElement = Assures().FirstOrDefault(Function(x) If(nir <> "", x.@nir = nir, x.@nirOuvrantDroit = ouvrant AndAlso x.@dateNaissance = Texte(benef, "DatedeNaissance") AndAlso Val(x.@rang) = Val(Texte(benef, "RangdeNaissance"))))
        If a Is Nothing Then Throw New Faute("ADR_BENEFICIAIRE_INCONNU", "Bénéficiaire inconnu de l'assurance maladie")
        Dim reference As String = Texte(requete, "DatedeReference")
        Dim reponse As New XElement(ADR + "Reponse", New XElement(ADR + "DatedeReference", reference))
        Dim b As New XElement(ADR + "BeneficiaireDeSoins",
            New XElement(ADR + "NomUsuel", a.@nomUsuel), New XElement(ADR + "NomFamille", a.@nomNaissance), New XElement(ADR + "Prenom", a.@prenoms.Split(" "c)(0)),
            New XElement(ADR + "DatedeNaissance", a.@dateNaissance), New XElement(ADR + "RangdeNaissance", a.@rang), New XElement(ADR + "Qualite", a.@qualite),
            New XElement(ADR + "NIRcertifie", New XElement(ADR + "Num", a.@nir), New XElement(ADR + "Cle", Cle(a.@nir))),
            New XElement(ADR + "Assure",
                New XElement(ADR + "NIRassure", New XElement(ADR + "Num", a.@nirOuvrantDroit), New XElement(ADR + "Cle", Cle(a.@nirOuvrantDroit))),
                New XElement(ADR + "OrganismeAMO", New XElement(ADR + "CodeRegime", a.@regime), New XElement(ADR + "CodeCaisseGestionnaire", a.@caisse), New XElement(ADR + "CodeCentreGestionnaire", a.@centre))))
        ' The periods of rights that hold at the reference date.
        For Each d As XElement In a.Elements("droits").Where(Function(x) x.@debut <= reference AndAlso reference <= x.@fin)
            b.Add(New XElement(ADR + d.@type, New XElement(ADR + "DateDebut", d.@debut), New XElement(ADR + "DateFin", d.@fin), New XElement(ADR + "Code", d.@code)))
        Next
        reponse.Add(b)
        Return New XElement("Reponse", reponse)
    End Function

    ' The prescription of that number with what the pharmacists did of it.
    Private Function EPrescriptionConsultee(ByVal numero As String) As Object
        Dim p As XElement = donnees.Elements("eprescription").FirstOrDefault(Function(x) x.Element("PRESCRIPTION") IsNot Nothing AndAlso Texte(x.Element("PRESCRIPTION"), "Numero") = numero)
        If numero = "" OrElse p Is Nothing Then Throw New Faute("PR_INCONNUE", "Aucune ePrescription n° " & numero)
        Return {New XElement("INFOPRESCRIPTION", p.Element("PRESCRIPTION"))}.Concat(p.Elements("INFOMODIFICATION")).Concat(p.Elements("INFOEXECUTION"))
    End Function

End Module
