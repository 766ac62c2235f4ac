' Stand-in for the DMP client library DMPLibrary.dll (not to be had here): its services as the
' DMP part and Teltarex call them. Each call goes to the DMP through SoapServiceBase.appeler; the
' documents are built here as CDA files carrying the practitioner's file.
Imports System.IO
Imports System.Security.Cryptography.X509Certificates

Namespace ServicesDMP

    ''' <summary>
    ''' The answer of a DMP call: "DMPOk", or the DMP's error code and its text.
    ''' </summary>
    Public Class tErreursDMP
        Public CodeErreur As String = ""
        Public LibelleErreur As String = ""
    End Class

    ''' <summary>
    ''' What every DMP call sends: the patient, the practitioner and his structure, the software.
    ''' </summary>
    Public Class BaseService
        Inherits SoapService.SoapServiceBase

        ''' <summary>
        ''' OIDs of the national health identifier (INS-NIR) in production and for test
        ''' identities; oidNIR is the one in use.
        ''' </summary>
        Public Shared oidNIR_Prod As String = "1.2.250.1.213.1.4.8"
        Public Shared oidNIR_Test As String = "1.2.250.1.213.1.4.10"
        Public Shared oidNIR As String = oidNIR_Prod
        Public Shared debugMode As Boolean = False

        Public nom_Famille As String = ""
        Public nom_Usuel As String = ""
        Public prenom_Beneficiaire As String = ""
        Public sexePatient As String = ""
        Public rang As String = ""
        Public date_Naissance As String = ""
        Public patientIns As String = ""
        Public patientInsOld As String = ""
        Public NIR_Assure As String = ""
        Public code_specialite As String = ""
        Public identifiant_structure As String = ""
        Public nomStructure As String = ""
        Public profession As String = ""
        Public secteurActiviteRPPS As String = ""
        Public savoirFaireRPPS As String = ""
        Public industryClassCode As String = ""
        Public typeActivite As String = ""
        Public nom_Patronymique_medecin As String = ""
        Public prenom_Usuel_medecin As String = ""
        Public lps_nom As String = ""
        Public lps_oid As String = ""
        Public lps_version As String = ""
        Public lps_homologation As String = ""
        Public instanceLogiciel As String = ""
        Public connexionSecrete As Boolean = False
        Public useCPS As Boolean = True
        Public purposeOfUseDMP As VIHF.tPurposeOfUse = VIHF.tPurposeOfUse.UC1_SimpleConsultation
        Public modeAccesRaison As String = ""

        ''' <summary>
        ''' The practitioner's know-how (savoir-faire) named in the title (T=) of his certificate's
        ''' subject; "" when the certificate names none.
        ''' </summary>
        Public Function getSavoirFaireCertificat(ByVal certificate As X509Certificate2) As String
            If certificate Is Nothing Then Return ""
            For Each partie As String In certificate.SubjectName.Decode(X500DistinguishedNameFlags.UseNewLines).Split(CChar(vbLf))
                If partie.Trim().StartsWith("T=") Then Return partie.Trim().Substring(2)
            Next
            Return ""
        End Function

        ''' <summary>
        ''' The patient's identifier sent to the DMP: his INS, else the insured person's NIR.
        ''' </summary>
        Protected Function identifiantPatient() As String
            Return If(patientIns.Length > 0, patientIns, NIR_Assure)
        End Function
    End Class

    ''' <summary>
    ''' The documents of the patient's record: search, fetch, status and metadata, and the CDA
    ''' file that carries a document.
    ''' </summary>
    Public Class XDSDocumentBaseService
        Inherits BaseService

        Public Class tDocumentInfos
            Public uuid As String = ""
            Public externalId As String = ""
            Public repositoryId As String = ""
            Public oid As String = ""
            Public nomDocument As String = ""
            Public commentaireDocument As String = ""
            Public codeTypeDeDocument As String = ""
            Public classeDeDocument As String = ""
            Public status As String = ""
            Public visibilite As String = ""
            Public dateCreation As Date
        End Class

        Public Enum eTypeRequeteRechercheAttribut
            eventStartTime
            createdTime
            parentDocument
            rechercheUniqueId
            FormatCode
        End Enum

        ''' <summary>
        ''' Changes of a document's status; from Archiver on, in the order of the status screen.
        ''' </summary>
        Public Enum eChangeAttribut
            InconnuTypeChangeAttribut = 0
            Archiver = 4
            Desarchiver = 5
            ArchiverPatient = 6
            DesarchiverPatient = 7
            Deprecate = 8
            Supprimer = 9
            SupprimerPatient = 10
        End Enum

        Public Const STATUT_APPROUVE As String = "urn:oasis:names:tc:ebxml-regrep:StatusType:Approved"
        Public Const STATUT_OBSOLETE As String = "urn:oasis:names:tc:ebxml-regrep:StatusType:Deprecated"
        Public Const STATUT_ARCHIVE As String = "urn:asip:ci-sis:2010:StatusType:Archived"

        Public ancienneInstanceDocumentId As String = ""
        Public instanceDocumentId As String = ""
        Public patient_id As Integer
        Public documentOid As String = ""
        Public titreDocument As String = ""
        Public commentaireDocument As String = ""
        Public documentPath As String = ""
        Public visibiliteDocument As String() = New String() {}
        Public classeDocument As String = ""
        Public codeTypeDocument As String = ""
        Public codeMaladieCIM10 As String = ""
        Public libelleMaladieCIM10 As String = ""
        Public xdsTypeDocumentForce As String = ""
        ''' <summary>
        ''' Version of the document sent (versionNumber of the CDA), from 1.
        ''' </summary>
        Public numeroVersion As Integer = 1
        Public infosDocument As tDocumentInfos = Nothing

        Private Shared ReadOnly typesFichier As String(,) = {{".pdf", "application/pdf"}, {".rtf", "text/rtf"}, {".txt", "text/plain"},
            {".jpg", "image/jpeg"}, {".jpeg", "image/jpeg"}, {".tif", "image/tiff"}, {".tiff", "image/tiff"}, {".xml", "text/xml"}}

        ''' <summary>
        ''' The file extension of a media type (".pdf" for application/pdf), "" when unknown.
        ''' </summary>
        Public Shared Function getExtensionFromType(ByVal typeFichier As String) As String
            For i As Integer = 0 To typesFichier.GetLength(0) - 1
                If String.Equals(typesFichier(i, 1), typeFichier, StringComparison.OrdinalIgnoreCase) Then Return typesFichier(i, 0)
            Next
            Return ""
        End Function

        Private Shared Function getTypeFromExtension(ByVal extension As String) As String
            For i As Integer = 0 To typesFichier.GetLength(0) - 1
                If String.Equals(typesFichier(i, 0), extension, StringComparison.OrdinalIgnoreCase) Then Return typesFichier(i, 1)
            Next
            Return "application/octet-stream"
        End Function

        ''' <summary>
        ''' The XDS format code of a scanned or plain document of that extension.
        ''' </summary>
        Public Shared Function getXDSTypeFromExtension(ByVal extension As String) As String
            If String.Equals(extension, ".pdf", StringComparison.OrdinalIgnoreCase) Then Return "urn:ihe:iti:xds-sd:pdf:2008"
            Return "urn:ihe:iti:xds-sd:text:2008"
        End Function

        ''' <summary>
        ''' The change that leads to a registry status (Approved, Deprecated, Archived).
        ''' </summary>
        Public Shared Function getEnumStatut(ByVal status As String) As eChangeAttribut
            Select Case status
                Case STATUT_ARCHIVE : Return eChangeAttribut.Archiver
                Case STATUT_OBSOLETE : Return eChangeAttribut.Deprecate
                Case STATUT_APPROUVE : Return eChangeAttribut.Desarchiver
            End Select
            Return eChangeAttribut.InconnuTypeChangeAttribut
        End Function

        ''' <summary>
        ''' The local state of a document after a change: 1 accessible, 2 archived, 3 deleted.
        ''' </summary>
        Public Shared Function getNouveauStatus(ByVal choix As eChangeAttribut) As Integer
            Select Case choix
                Case eChangeAttribut.Archiver, eChangeAttribut.ArchiverPatient : Return 2
                Case eChangeAttribut.Supprimer, eChangeAttribut.SupprimerPatient : Return 3
            End Select
            Return 1
        End Function

        Public Shared Function getLibelleStatut(ByVal status As String) As String
            Select Case status
                Case STATUT_APPROUVE : Return "Validé"
                Case STATUT_OBSOLETE : Return "Obsolète"
                Case STATUT_ARCHIVE : Return "Archivé"
            End Select
            Return status
        End Function

        ''' <summary>
        ''' Prepares a send or an update: the document is the one given (an update) or a new one.
        ''' The patient must have an identifier.
        ''' </summary>
        Public Function initialiserService(ByVal infos As tDocumentInfos) As tErreursDMP
            infosDocument = If(infos, New tDocumentInfos)
            Dim e As New tErreursDMP
            If identifiantPatient().Length = 0 Then
                e.CodeErreur = "DMPPatientNotFound"
                e.LibelleErreur = "Identifiant national de santé du patient absent"
            Else
                e.CodeErreur = "DMPOk"
            End If
            Return e
        End Function

        Public Function lancerUpdateMetadonneesService(ByVal choix As eChangeAttribut, ByVal infos As tDocumentInfos) As tErreursDMP
            Dim uuid As String = If(infos Is Nothing, "", infos.uuid)
            Return erreurDe(appeler("modifierDocument", "choix", choix.ToString(), "uuid", uuid, "titre", titreDocument, "commentaire", commentaireDocument))
        End Function

        Public Function getDocumentsPatient(ByRef erreur As tErreursDMP, ByVal typeDoc As String, ByVal statutDocument As List(Of String), ByVal visibiliteDocument As List(Of String),
                                            ByVal typeRecherche As eTypeRequeteRechercheAttribut, ByVal returnType As DocumentRegistry_Service2.ResponseOptionTypeReturnType,
                                            ByVal oidDoc As String, ByVal dateDebut As String, ByVal dateFin As String) As List(Of tDocumentInfos)
            Dim rep As XElement = appeler("rechercherDocuments", "typeDocument", typeDoc, "statuts", String.Join(",", statutDocument), "visibilites", String.Join(",", visibiliteDocument),
                                          "typeRecherche", typeRecherche.ToString(), "retour", returnType.ToString(), "oid", oidDoc, "dateDebut", dateDebut, "dateFin", dateFin)
            erreur = erreurDe(rep)
            Dim liste As New List(Of tDocumentInfos)
            For Each d As XElement In rep.<document>
                Dim doc As New tDocumentInfos With {.uuid = If(d.@uuid, ""), .externalId = If(d.@externalId, ""), .repositoryId = If(d.@repositoryId, ""),
                    .oid = If(d.@oid, ""), .nomDocument = If(d.@nomDocument, ""), .commentaireDocument = If(d.@commentaireDocument, ""),
                    .codeTypeDeDocument = If(d.@codeTypeDeDocument, ""), .classeDeDocument = If(d.@classeDeDocument, ""), .status = If(d.@status, ""), .visibilite = If(d.@visibilite, "")}
                Date.TryParseExact(d.@dateCreation, "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AssumeUniversal Or Globalization.DateTimeStyles.AdjustToUniversal, doc.dateCreation)
                liste.Add(doc)
            Next
            Return liste
        End Function

        ''' <summary>
        ''' The CDA file of a document of the record, Nothing when the DMP refuses it.
        ''' </summary>
        Public Function getDocumentDMPById(ByVal id As String, ByVal repositoryId As String) As Byte()
            Dim rep As XElement = appeler("recupererDocument", "id", id, "repositoryId", repositoryId)
            If erreurDe(rep).CodeErreur <> "DMPOk" Then Return Nothing
            Return Convert.FromBase64String(rep.<contenu>.Value)
        End Function

        ''' <summary>
        ''' The CDA document that carries the file: the patient, the author, the type and title of
        ''' the document, and the file itself (base64) in the body.
        ''' </summary>
        Public Function loadCDADocument(ByVal cheminFichier As String, ByVal dateDocument As Date, ByVal destinataires As Object, ByVal pourMessagerie As Boolean) As XmlDocument
            Dim extension As String = Path.GetExtension(cheminFichier)
            Dim contenu As String = Convert.ToBase64String(File.ReadAllBytes(cheminFichier))
            Return creerCDA(dateDocument, <text>Document joint</text>,
                            <entry><organizer classCode="CLUSTER" moodCode="EVN"><statusCode code="completed"/><component>
                                <observationMedia classCode="OBS" moodCode="EVN"><value mediaType=<%= getTypeFromExtension(extension) %> representation="B64"><%= contenu %></value></observationMedia>
                            </component></organizer></entry>)
        End Function

        Protected Function creerCDA(ByVal dateDocument As Date, ByVal ParamArray corps As XElement()) As XmlDocument
            Dim quand As String = dateDocument.ToString("yyyyMMddHHmmss") & "+0000"
            Dim section As XElement = <section><title><%= titreDocument %></title></section>
            section.Add(corps)
            Dim cda As XElement =
                <ClinicalDocument>
                    <typeId root="2.16.840.1.113883.1.3" extension="POCD_HD000040"/>
                    <id root=<%= documentOid %> extension=<%= instanceDocumentId %>/>
                    <versionNumber value=<%= numeroVersion %>/>
                    <code code=<%= codeTypeDocument %> codeSystem="2.16.840.1.113883.6.1"/>
                    <title><%= titreDocument %></title>
                    <effectiveTime value=<%= quand %>/>
                    <confidentialityCode code=<%= If(connexionSecrete, "R", "N") %> codeSystem="2.16.840.1.113883.5.25"/>
                    <languageCode code="fr-FR"/>
                    <recordTarget><patientRole>
                        <id root=<%= oidNIR %> extension=<%= identifiantPatient() %>/>
                        <patient>
                            <name><given><%= prenom_Beneficiaire %></given><family qualifier="BR"><%= If(nom_Famille.Length > 0, nom_Famille, nom_Usuel) %></family><family qualifier="SP"><%= nom_Usuel %></family></name>
                            <administrativeGenderCode code=<%= sexePatient %> codeSystem="2.16.840.1.113883.5.1"/>
                            <birthTime value=<%= Left(date_Naissance, 8) %>/>
                        </patient>
                    </patientRole></recordTarget>
                    <author><time value=<%= quand %>/><assignedAuthor>
                        <id root="1.2.250.1.71.4.2.1" extension=<%= identifiantAuteur() %>/>
                        <code code=<%= profession %>/>
                        <assignedPerson><name><given><%= prenomAuteur() %></given><family><%= nomAuteur() %></family></name></assignedPerson>
                        <representedOrganization><id extension=<%= identifiant_structure %>/><name><%= nomStructure %></name></representedOrganization>
                    </assignedAuthor></author>
                    <custodian><assignedCustodian><representedCustodianOrganization><id extension=<%= identifiant_structure %>/></representedCustodianOrganization></assignedCustodian></custodian>
                    <documentationOf><serviceEvent><code code=<%= codeMaladieCIM10 %> displayName=<%= libelleMaladieCIM10 %>/></serviceEvent></documentationOf>
                    <component><structuredBody><component><%= section %></component></structuredBody></component>
                </ClinicalDocument>
            ' Every element of the document is in the HL7 v3 namespace.
            Dim doc As New XmlDocument
            doc.LoadXml(cda.ToString().Replace("<ClinicalDocument>", "<ClinicalDocument xmlns=""urn:hl7-org:v3"">"))
            Return doc
        End Function

        Protected Overridable Function identifiantAuteur() As String
            Return ""
        End Function
        Protected Overridable Function nomAuteur() As String
            Return nom_Patronymique_medecin
        End Function
        Protected Overridable Function prenomAuteur() As String
            Return prenom_Usuel_medecin
        End Function
    End Class

    ''' <summary>
    ''' Sending a document to the patient's record (alimentation).
    ''' </summary>
    Public Class Alimentation
        Inherits XDSDocumentBaseService

        Public ident_medecin_effectuant_acte As String = ""
        Public nom_medecin_effectuant_acte As String = ""
        Public prenom_medecin_effectuant_acte As String = ""
        Public telMedecin As String = ""
        Public mailMedecin As String = ""
        Public adresseMedecin As String = ""
        Private uuidDernierDocument As String = ""

        ''' <summary>
        ''' Files the CDA document in the record (replacing the document initialiserService was given,
        ''' if any); the DMP answers with the document's uuid.
        ''' </summary>
        Public Function lancerService(ByVal documentCDA As XmlDocument, ByVal dateEnvoi As Date) As tErreursDMP
            Dim contenu As String = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(documentCDA.OuterXml))
            Dim rep As XElement = appeler("deposerDocument", "dateEnvoi", dateEnvoi.ToString("yyyyMMddHHmmss"), "formatCode", xdsTypeDocumentForce,
                                          "uuidRemplace", infosDocument?.uuid, "document", contenu)
            uuidDernierDocument = If(rep.<valeur>.FirstOrDefault(Function(v) v.@nom = "uuid")?.Value, "")
            Return erreurDe(rep)
        End Function

        Public Function getUuidDernierDocument() As String
            Return uuidDernierDocument
        End Function

        ''' <summary>
        ''' The medical summary (VSM) as a CDA document: one section a list of the summary
        ''' (pathologies, histories, allergies, long-term treatments, risk factors), read by name.
        ''' </summary>
        Public Function creerDocumentSynthese(ByVal synthese As Object, ByVal dateDocument As Date, ByVal destinataires As Object) As XmlDocument
            Dim sections As New List(Of XElement)
            For Each liste As String In {"pathologies", "antecedantsMedicaux", "antecedantsChirurgicaux", "antecedantsFamiliaux", "allergies", "traitementAuLongCours", "facteursDeRisqueModeDeVie", "facteursDeRisqueProfessionnels", "pointsDeVigilance"}
                Dim elements As IEnumerable = CallByName(synthese, liste, CallType.Get)
                Dim texte As New XElement("list")
                For Each e As Object In elements
                    texte.Add(<item><%= texteDe(e) %></item>)
                Next
                sections.Add(<component><section><title><%= liste %></title><text><%= texte %></text></section></component>)
            Next
            If xdsTypeDocumentForce.Length = 0 Then xdsTypeDocumentForce = "urn:asip:ci-sis:vsm:2012"
            Return creerCDA(dateDocument, sections.ToArray())
        End Function

        ''' <summary>
        ''' A vaccination note as a CDA document: the vaccine given (code, name), its date and the
        ''' rest of what is known of it (read by name).
        ''' </summary>
        Public Function creerDocumentNoteDeVaccination(ByVal vaccin As Object, ByVal dateDocument As Date, ByVal destinataires As Object) As XmlDocument
            Return creerCDA(dateDocument, <text><list><item><%= texteDe(vaccin) %></item></list></text>,
                            <entry><substanceAdministration classCode="SBADM" moodCode="EVN"><effectiveTime value=<%= CallByName(vaccin, "dateDebut", CallType.Get) %>/>
                                <consumable><manufacturedProduct><manufacturedMaterial>
                                    <code code=<%= CallByName(vaccin, "code", CallType.Get) %> displayName=<%= CallByName(vaccin, "medicament", CallType.Get) %>/>
                                </manufacturedMaterial></manufacturedProduct></consumable>
                            </substanceAdministration></entry>)
        End Function

        ''' <summary>
        ''' The text of an item of a summary: the item itself, or its non-empty fields.
        ''' </summary>
        Private Shared Function texteDe(ByVal e As Object) As String
            If TypeOf e Is String Then Return e
            Return String.Join(" ", e.GetType().GetFields().Select(Function(f) CStr(If(f.GetValue(e), ""))).Where(Function(s) s.Length > 0))
        End Function

        Protected Overrides Function identifiantAuteur() As String
            Return ident_medecin_effectuant_acte
        End Function
        Protected Overrides Function nomAuteur() As String
            Return If(nom_medecin_effectuant_acte.Length > 0, nom_medecin_effectuant_acte, nom_Patronymique_medecin)
        End Function
        Protected Overrides Function prenomAuteur() As String
            Return If(prenom_medecin_effectuant_acte.Length > 0, prenom_medecin_effectuant_acte, prenom_Usuel_medecin)
        End Function
    End Class

    ''' <summary>
    ''' The patient's record itself: its state, the practitioner's authorisation, the patient's web
    ''' access, the patients whose records got documents lately.
    ''' </summary>
    Public Class CreationPatient
        Inherits BaseService

        Public Enum tStatutDMP
            NonCree
            Actif
            Ferme
        End Enum

        Public Enum tStatutAutorisation
            NonAutorise
            Actif
            Interdit
            Supprime
        End Enum

        Public Class tInfosDMP
            Public erreur As New tErreursDMP
            Public statutDMP As tStatutDMP = tStatutDMP.NonCree
            Public statutAutorisation As tStatutAutorisation = tStatutAutorisation.NonAutorise
            Public autorisationMedecinTraitant As Boolean = False
            Public dateFermeture As String = ""
            Public motifFermeture As String = ""
        End Class

        ''' <summary>
        ''' A patient whose record got a document: his INS, name, birth date and the date filed.
        ''' </summary>
        Public Class tPatientDMP
            Public ins As String = ""
            Public nom As String = ""
            Public prenom As String = ""
            Public dateNaissance As String = ""
            Public dateDepot As String = ""
        End Class

        Public Shared Function getTextFromStatut(ByVal statut As tStatutDMP) As String
            Select Case statut
                Case tStatutDMP.Actif : Return "DMP actif"
                Case tStatutDMP.Ferme : Return "DMP fermé"
            End Select
            Return "DMP non créé"
        End Function

        Public Shared Function getAutorisationText(ByVal statut As tStatutAutorisation) As String
            Select Case statut
                Case tStatutAutorisation.Actif : Return "Autorisé"
                Case tStatutAutorisation.Interdit : Return "Accès interdit par le patient"
                Case tStatutAutorisation.Supprime : Return "Autorisation expirée"
            End Select
            Return "Non autorisé"
        End Function

        Public Function getInfosPatient(ByVal avecCPS As Boolean) As tInfosDMP
            Dim rep As XElement = appeler("consulterDMP")
            Dim infos As New tInfosDMP With {.erreur = erreurDe(rep)}
            Dim p As XElement = rep.<dmp>.FirstOrDefault()
            If p IsNot Nothing Then
                [Enum].TryParse(p.@statut, infos.statutDMP)
                [Enum].TryParse(p.@autorisation, infos.statutAutorisation)
                infos.autorisationMedecinTraitant = (p.@medecinTraitant = "true")
                infos.dateFermeture = If(p.@dateFermeture, "")
                infos.motifFermeture = If(p.@motifFermeture, "")
            End If
            Return infos
        End Function

        Public Function creerAccesPatient(ByVal avecCPS As Boolean, ByVal canal As PatientsSpecificService.otpChannelTypeEnum, ByVal adresse As String) As tErreursDMP
            Return erreurDe(appeler("creerAccesPatient", "canal", canal.ToString(), "adresse", adresse))
        End Function

        Public Function getListePatientDocDeposeDepuisDateDate(ByVal avecCPS As Boolean, ByVal dateDebut As String, ByRef listePatients As List(Of tPatientDMP)) As Boolean
            Dim rep As XElement = appeler("listePatients", "dateDebut", dateDebut)
            If erreurDe(rep).CodeErreur <> "DMPOk" Then Return False
            listePatients = New List(Of tPatientDMP)
            For Each p As XElement In rep.<patient>
                listePatients.Add(New tPatientDMP With {.ins = If(p.@ins, ""), .nom = If(p.@nom, ""), .prenom = If(p.@prenom, ""), .dateNaissance = If(p.@dateNaissance, ""), .dateDepot = If(p.@dateDepot, "")})
            Next
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Whether the patient, by his identity, has a record in the DMP.
    ''' </summary>
    Public Class VerifierPatient
        Inherits BaseService

        Public Function rechercherPatient(ByVal avecCPS As Boolean) As Boolean
            Return erreurDe(appeler("rechercherPatient")).CodeErreur = "DMPOk"
        End Function
    End Class

    ''' <summary>
    ''' The practitioner's authorisation on the patient's record, and his role of treating doctor.
    ''' </summary>
    Public Class SetAuthorization
        Inherits BaseService

        Public Function launchExample(ByVal avecCPS As Boolean, ByVal action As HabilitationService.actionType, ByVal medecinTraitant As Boolean, ByVal seulementMedecinTraitant As Boolean) As Boolean
            Return erreurDe(appeler("modifierAutorisation", "action", action.ToString(), "medecinTraitant", medecinTraitant, "seulementMedecinTraitant", seulementMedecinTraitant)).CodeErreur = "DMPOk"
        End Function
    End Class

End Namespace
