' Reads a CDA XML document from a path and gathers into one CDAFile value the patient header, the
' REF and DIST participants, section titles and narrative, laboratory observations, and the first
' base64 file embedded in an observationMedia entry. getBinaryFileFromCDA walks the tree with
' nested loops that match element names at fixed depths. It writes everything into a single
' CDAFile as it goes. var_biologie, uneUniteVariable, clUnePersonne and clUneAdresse are the
' holders that this walk fills. The result depends on document order, because the walk returns as
' soon as it decodes the embedded file.
Imports System.Xml

Public Module CDAReader
    ''' <summary>
    ''' One observation from a laboratory organizer. Every String field starts as an empty string,
    ''' so an optional attribute that is missing leaves "" rather than Nothing.
    ''' </summary>
    Public Class var_biologie
        Public codeVariable As String = ""
        Public libelleVariable As String = ""
        ''' <summary>
        ''' Holds the value attribute of the observation's value element. When there are several
        ''' value elements, the last one wins here, while each one also gets its own entry in
        ''' uniteVariable.
        ''' </summary>
        Public valeurVariable As String = ""
        ''' <summary>
        ''' Filled from the value attribute of an observation nested under this observation's
        ''' entryRelationship. If several nested observations carry a value, the last one read is
        ''' kept.
        ''' </summary>
        Public oldValeurVariable As String = ""
        ''' <summary>
        ''' lowRef and highRef hold the most recently read range bounds for the whole observation.
        ''' The same bounds are also copied onto whichever unit was added last at that moment.
        ''' </summary>
        Public lowRef As String = ""
        Public highRef As String = ""
        ''' <summary>
        ''' The result in each of its units: value, unit, reference range.
        ''' </summary>
        Public uniteVariable As New List(Of uneUniteVariable)
    End Class

    ''' <summary>
    ''' One value element of an observation. Its value is copied from the parent's valeurVariable
    ''' when it is read. The unit stays "" if the element has no unit attribute. The range fields
    ''' are set only if a referenceRange follows this value in the document.
    ''' </summary>
    Public Class uneUniteVariable
        Public numForme As Integer = 0
        Public valeurVariable As String = ""
        Public uniteVariable As String = ""
        Public lowRef As String = ""
        Public highRef As String = ""
    End Class

    ''' <summary>
    ''' The patient of the document.
    ''' </summary>
    Public Class clUnePersonne
        ''' <summary>
        ''' Set to the same extension as nirPatient when an id with the INS-NIR root is found;
        ''' otherwise it stays "".
        ''' </summary>
        Public id As String = ""
        ''' <summary>
        ''' Takes any family element whose qualifier is not SP, including one with no qualifier.
        ''' When several such elements exist, the last one read wins.
        ''' </summary>
        Public nom As String = ""
        ''' <summary>
        ''' Set only from a family element whose qualifier is SP.
        ''' </summary>
        Public nomUtilise As String = ""
        Public prenom As String = ""
        Public sexe As String = ""
        ''' <summary>
        ''' Stays at the default Date value when birthTime is missing or when its first eight
        ''' characters don't parse as yyyyMMdd. The raw text is kept separately in
        ''' CDAFile.dateNaissancePatient.
        ''' </summary>
        Public dateNaissance As Date
        ''' <summary>
        ''' Stays Nothing until an addr element is met. Each addr element replaces the previous
        ''' address object, so only the last one survives.
        ''' </summary>
        Public adresse As clUneAdresse = Nothing
        ''' <summary>
        ''' Each telecom value in document order, with every "tel:" removed. Values without that
        ''' text, such as mailto: ones, are stored as they are.
        ''' </summary>
        Public tel As New List(Of String)
    End Class

    Public Class clUneAdresse
        ''' <summary>
        ''' Several streetAddressLine texts are joined here with line feeds, so one string can hold
        ''' more than one line.
        ''' </summary>
        Public rue As String = ""
        Public cp As String = ""
        Public ville As String = ""
    End Class

    ''' <summary>
    ''' The medical summary (VSM): history, allergies, risk factors, long-term treatments.
    ''' </summary>
    Public Class clPathologies
        Public pathologies As New List(Of clUnePathologie)
        Public antecedantsMedicaux As New List(Of clUnePathologie)
        Public antecedantsChirurgicaux As New List(Of clUnePathologie)
        Public antecedantsFamiliaux As New List(Of clUnePathologie)
        ''' <summary>
        ''' Risk factors and vigilance points are plain strings, whereas history entries use
        ''' clUnePathologie to keep a code, a name and a date together.
        ''' </summary>
        Public facteursDeRisqueModeDeVie As New List(Of String)
        Public facteursDeRisqueProfessionnels As New List(Of String)
        Public pointsDeVigilance As New List(Of String)
        Public allergies As New List(Of clUneAllergie)
        Public traitementAuLongCours As New List(Of clTraitementAuLongCours)
    End Class

    Public Class clUnePathologie
        Public codePatho As String = ""
        Public nomPatho As String = ""
        ''' <summary>
        ''' The date is held as a String, so any parsing is left to the code that reads it.
        ''' </summary>
        Public datePatho As String = ""
    End Class

    Public Class clUneAllergie
        Public codeCis As String = ""
        Public agent As String = ""
        Public manifestation As String = ""
        ''' <summary>
        ''' Held as a String with no parsing, like the other dates in these classes.
        ''' </summary>
        Public dateDebut As String = ""
    End Class

    ''' <summary>
    ''' Also the element type of CDAFile.vaccinations. All dates, periods and quantities in it are
    ''' kept as Strings.
    ''' </summary>
    Public Class clTraitementAuLongCours
        Public id As String = ""
        Public code As String = ""
        Public medicament As String = ""
        Public posologie As String = ""
        Public codeForme As String = ""
        Public route As String = ""
        Public dateDebut As String = ""
        Public dateFin As String = ""
        Public period As String = ""
        Public periodUnit As String = ""
        Public quantite As String = ""
        ' Vaccination
        Public rangVaccination As String = ""
        Public lotNumber As String = ""
        Public reactionEventuelle As String = ""
        Public regionAdministration As String = ""
    End Class
    ''' <summary>
    ''' A Structure, so it is copied on assignment, but the lists and objects inside it are
    ''' references shared between copies. Return Nothing from getBinaryFileFromCDA yields a value
    ''' whose fields are all at their defaults, not a null reference. Callers therefore test a field
    ''' such as contenuFichier Is Nothing rather than the structure itself.
    ''' </summary>
    Public Structure CDAFile
        ''' <summary>
        ''' Bytes decoded from the base64 text of the observationMedia value. This is Nothing
        ''' whenever no such element was reached.
        ''' </summary>
        Dim contenuFichier() As Byte
        ''' <summary>
        ''' InnerXml of the last nested section's text element read before the return. It holds the
        ''' narrative block's markup as a string.
        ''' </summary>
        Dim contenuHTML As String
        Dim variables As List(Of var_biologie)
        ''' <summary>
        ''' The mediaType attribute of the embedded file's value element.
        ''' </summary>
        Dim typeFichier As String
        ''' <summary>
        ''' Title of the last top-level section read before the return.
        ''' </summary>
        Dim titre As String
        ''' <summary>
        ''' nomPatient and prenomPatient are written together with patient.nom and patient.prenom
        ''' and hold the same text.
        ''' </summary>
        Dim nomPatient As String
        Dim prenomPatient As String
        ''' <summary>
        ''' Raw birthTime value, unparsed; the parsed form is patient.dateNaissance.
        ''' </summary>
        Dim dateNaissancePatient As String
        Dim nomPrescripteur As String
        Dim prenomPrescripteur As String
        ''' <summary>
        ''' The raw value of time/high under the REF participant; datePrelevement is the same value
        ''' taken from the DIST participant.
        ''' </summary>
        Dim datePrescription As String
        Dim datePrelevement As String
        Dim patient As clUnePersonne
        ''' <summary>
        ''' Same text as patient.id: the extension of the INS-NIR id.
        ''' </summary>
        Dim nirPatient As String
        ''' <summary>
        ''' getBinaryFileFromCDA creates this as an empty clPathologies and adds nothing to it.
        ''' </summary>
        Dim pathologies As clPathologies
        ''' <summary>
        ''' The code attribute of the root's code element. It stays Nothing if that element or its
        ''' attribute is absent.
        ''' </summary>
        Dim codeTypeCDA As String
        ''' <summary>
        ''' Left as Nothing in the value that getBinaryFileFromCDA returns.
        ''' </summary>
        Dim vaccinations As List(Of clTraitementAuLongCours)
    End Structure
    ''' <summary>
    ''' Loads the XML and walks it once, depth-first in document order. It returns a filled CDAFile
    ''' only when an embedded file is found. Otherwise, and on any exception, it returns the default
    ''' CDAFile.
    ''' </summary>
    Public Function getBinaryFileFromCDA(cdaFilePath As Object) As CDAFile
        Try
            Dim xmldocument As New XmlDocument

            ' Load parses the whole document. A missing file or malformed XML throws and ends in
            ' the Catch below.
            xmldocument.Load(cdaFilePath)

            ' Every result accumulates in this one value, which is returned only from inside the
            ' entry branch further down.
            Dim cdaFileInSelection As New CDAFile
            ' The list and the two objects are created up front, so the loops below can add to
            ' them and set their fields without null checks.
            cdaFileInSelection.variables = New List(Of var_biologie)
            cdaFileInSelection.patient = New clUnePersonne
            cdaFileInSelection.pathologies = New clPathologies

            ' Name includes any namespace prefix, so a root written with a prefix is not matched
            ' and the method falls through to Return Nothing.
            For Each nodemaitre As XmlNode In xmldocument.ChildNodes
                If nodemaitre.Name = "ClinicalDocument" Then

                    'Je renvoie les informations du patient à la racine du document CDA (entre les balises ClinicalDocument)
                    For Each child As XmlNode In nodemaitre.ChildNodes
                        ' The document's type (ClinicalDocument/code, e.g. SYNTH).
                        If child.Name = "code" AndAlso child.Attributes("code") IsNot Nothing Then cdaFileInSelection.codeTypeCDA = child.Attributes("code").Value

                        If child.Name = "recordTarget" Then
                            For Each elem As XmlNode In child.ChildNodes
                                If elem.Name = "patientRole" Then
                                    For Each elem2 As XmlNode In elem.ChildNodes
                                        ' The NIR is the id whose root is the OID of the INS-NIR.
                                        If elem2.Name = "id" AndAlso elem2.Attributes("root") IsNot Nothing AndAlso elem2.Attributes("root").Value.StartsWith("1.2.250.1.213.1.4.") Then
                                            ' extension is read without a check, so an id with
                                            ' this root but no extension throws and the whole read
                                            ' ends in the Catch.
                                            cdaFileInSelection.nirPatient = elem2.Attributes("extension").Value
                                            cdaFileInSelection.patient.id = cdaFileInSelection.nirPatient
                                        End If
                                        If elem2.Name = "telecom" AndAlso elem2.Attributes("value") IsNot Nothing Then
                                            ' Strips the URI prefix, so "tel:X" is stored as "X".
                                            cdaFileInSelection.patient.tel.Add(elem2.Attributes("value").Value.Replace("tel:", ""))
                                        End If
                                        If elem2.Name = "addr" Then
                                            ' A fresh address object for each addr element, which
                                            ' discards any earlier address.
                                            cdaFileInSelection.patient.adresse = New clUneAdresse
                                            For Each a As XmlNode In elem2.ChildNodes
                                                ' Each line is appended after a line feed unless rue
                                                ' is still empty. Lines "A" then "B" therefore give
                                                ' "A" & vbLf & "B", with no leading separator.
                                                If a.Name = "streetAddressLine" Then cdaFileInSelection.patient.adresse.rue &= If(cdaFileInSelection.patient.adresse.rue = "", "", vbLf) & a.InnerText
                                                If a.Name = "postalCode" Then cdaFileInSelection.patient.adresse.cp = a.InnerText
                                                If a.Name = "city" Then cdaFileInSelection.patient.adresse.ville = a.InnerText
                                            Next
                                        End If
                                        If elem2.Name = "patient" Then
                                            For Each elem3 As XmlNode In elem2.ChildNodes
                                                If elem3.Name = "name" Then
                                                    For Each elem4 As XmlNode In elem3.ChildNodes
                                                        ' Each given element overwrites the previous one, so
                                                        ' with two given names only the last is kept.
                                                        If elem4.Name = "given" Then
                                                            cdaFileInSelection.prenomPatient = elem4.InnerText
                                                            cdaFileInSelection.patient.prenom = elem4.InnerText
                                                        End If
                                                        If elem4.Name = "family" Then
                                                            ' The birth name (qualifier BR) and the name in use (SP).
                                                            Dim qualifier As XmlAttribute = elem4.Attributes("qualifier")
                                                            If qualifier IsNot Nothing AndAlso qualifier.Value = "SP" Then
                                                                cdaFileInSelection.patient.nomUtilise = elem4.InnerText
                                                            Else
                                                                ' A family element without the SP qualifier is
                                                                ' treated as the birth name, which also covers one
                                                                ' with no qualifier at all.
                                                                cdaFileInSelection.nomPatient = elem4.InnerText
                                                                cdaFileInSelection.patient.nom = elem4.InnerText
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                                If elem3.Name = "birthTime" Then
                                                    ' The value attribute is read without a check; a
                                                    ' birthTime without it throws into the Catch.
                                                    cdaFileInSelection.dateNaissancePatient = elem3.Attributes("value").Value
                                                    Dim dn As Date
                                                    ' Only the first eight characters are parsed, so
                                                    ' "198001151230+0100" still yields 15 January 1980.
                                                    ' A shorter or non-numeric value fails the parse and
                                                    ' leaves dateNaissance at its default.
                                                    If Date.TryParseExact(Left(cdaFileInSelection.dateNaissancePatient, 8), "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dn) Then cdaFileInSelection.patient.dateNaissance = dn
                                                End If
                                                If elem3.Name = "administrativeGenderCode" Then
                                                    ' The code attribute is read without a check; its
                                                    ' absence throws into the Catch.
                                                    cdaFileInSelection.patient.sexe = elem3.Attributes("code").Value
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If


                        ' Participants are told apart by typeCode. A participant without typeCode
                        ' throws here, and one with any other value is skipped.
                        If child.Name = "participant" Then
                            ' For REF, the time/high value becomes datePrescription and the
                            ' associated person's given and family names become the prescriber's.
                            ' When elements repeat, later ones overwrite earlier ones.
                            If child.Attributes("typeCode").Value = "REF" Then
                                For Each elem As XmlNode In child.ChildNodes
                                    If elem.Name = "time" Then
                                        For Each elem2 As XmlNode In elem.ChildNodes
                                            If elem2.Name = "high" Then
                                                cdaFileInSelection.datePrescription = elem2.Attributes("value").Value
                                            End If
                                        Next
                                    End If
                                    If elem.Name = "associatedEntity" Then
                                        For Each elem2 As XmlNode In elem.ChildNodes
                                            If elem2.Name = "associatedPerson" Then
                                                For Each elem3 As XmlNode In elem2.ChildNodes
                                                    If elem3.Name = "name" Then
                                                        For Each elem4 As XmlNode In elem3.ChildNodes
                                                            If elem4.Name = "given" Then
                                                                cdaFileInSelection.prenomPrescripteur = elem4.InnerText
                                                            End If
                                                            If elem4.Name = "family" Then
                                                                cdaFileInSelection.nomPrescripteur = elem4.InnerText
                                                            End If
                                                        Next
                                                    End If
                                                Next
                                            End If

                                        Next
                                    End If
                                Next
                            End If
                            ' For DIST, only time/high is read, into datePrelevement.
                            If child.Attributes("typeCode").Value = "DIST" Then
                                For Each elem As XmlNode In child.ChildNodes
                                    If elem.Name = "time" Then
                                        For Each elem2 As XmlNode In elem.ChildNodes
                                            If elem2.Name = "high" Then
                                                cdaFileInSelection.datePrelevement = elem2.Attributes("value").Value
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        End If


                        ' The body path is component/structuredBody/component/section. Because the
                        ' return sits inside this branch, ClinicalDocument children that come
                        ' after this component are read only if no embedded file is found here.
                        If child.Name = "component" Then

                            'Je traverse des balises inutiles avant d'arriver à "section"
                            For Each child2 As XmlNode In child.ChildNodes
                                If child2.Name = "structuredBody" Then
                                    For Each child3 As XmlNode In child2.ChildNodes
                                        If child3.Name = "component" Then
                                            For Each child4 As XmlNode In child3.ChildNodes
                                                ' Each top-level section is visited in turn, and the
                                                ' fields it sets overwrite those set by earlier
                                                ' sections.
                                                If child4.Name = "section" Then

                                                    For Each child5 As XmlNode In child4.ChildNodes

                                                        'Si balise "title", je récupère le titre
                                                        If child5.Name = "title" Then
                                                            ' In the same section, a title that comes after the
                                                            ' entry holding the file is never read, because of
                                                            ' the early return.
                                                            cdaFileInSelection.titre = child5.InnerText
                                                        End If

                                                        'je récupère le fichier qui comporte la partie html affichable
                                                        If child5.Name = "component" Then
                                                            ' Nested sections carry the narrative text and the
                                                            ' act entries that hold laboratory results.
                                                            For Each child6 As XmlNode In child5.ChildNodes
                                                                If child6.Name = "section" Then
                                                                    For Each child7 As XmlNode In child6.ChildNodes
                                                                        If child7.Name = "text" Then
                                                                            ' Every nested section's text overwrites this field,
                                                                            ' so the last one read before the return is kept.
                                                                            cdaFileInSelection.contenuHTML = child7.InnerXml
                                                                        End If
                                                                        If child7.Name = "entry" Then
                                                                            For Each child8 As XmlNode In child7.ChildNodes
                                                                                ' Results are found on the path
                                                                                ' act/entryRelationship/organizer/component/observation.
                                                                                If child8.Name = "act" Then

                                                                                    Dim directCodeAct As String
                                                                                    Dim directDisplayCodeAct As String

                                                                                    For Each child9 As XmlNode In child8.ChildNodes
                                                                                        If child9.Name = "code" Then
                                                                                            directCodeAct = child9.Attributes("code").Value
                                                                                            directDisplayCodeAct = child9.Attributes("displayName")?.Value
                                                                                        End If
                                                                                        If child9.Name = "entryRelationship" Then
                                                                                            For Each child10 As XmlNode In child9.ChildNodes
                                                                                                If child10.Name = "organizer" Then
                                                                                                    For Each child11 As XmlNode In child10.ChildNodes
                                                                                                        If child11.Name = "code" Then
                                                                                                            Dim dCodeAct As String = child11.Attributes("code").Value
                                                                                                            Dim dDisplayCodeAct As String = child11.Attributes("displayName")?.Value
                                                                                                        End If

                                                                                                        ' var is reset for every organizer child, so an
                                                                                                        ' observation never carries over from one component
                                                                                                        ' to the next.
                                                                                                        Dim var As var_biologie = Nothing
                                                                                                        If child11.Name = "component" Then
                                                                                                            For Each child12 As XmlNode In child11.ChildNodes
                                                                                                                If child12.Name = "observation" Then
                                                                                                                    ' The previous observation is added when a new one
                                                                                                                    ' starts, and the last one is added after the loop,
                                                                                                                    ' so each observation is stored once in document
                                                                                                                    ' order. For three observations, the Adds happen at
                                                                                                                    ' the second, at the third, and after the loop.
                                                                                                                    If var IsNot Nothing Then
                                                                                                                        cdaFileInSelection.variables.Add(var)
                                                                                                                    End If

                                                                                                                    var = New var_biologie
                                                                                                                    'Récupération données variable -----
                                                                                                                    For Each child13 As XmlNode In child12.ChildNodes
                                                                                                                        If child13.Name = "code" Then
                                                                                                                            ' The code attribute is required and read without a
                                                                                                                            ' check, while displayName is optional and falls
                                                                                                                            ' back to "".
                                                                                                                            var.codeVariable = child13.Attributes("code").Value
                                                                                                                            var.libelleVariable = If(child13.Attributes("displayName")?.Value, "")
                                                                                                                        End If
                                                                                                                        If child13.Name = "value" Then
                                                                                                                            ' A missing value attribute gives "", and that "" is
                                                                                                                            ' then copied into the new unit.
                                                                                                                            var.valeurVariable = If(child13.Attributes("value")?.Value, "")
                                                                                                                            ' Each value element creates its own unit entry, so
                                                                                                                            ' an observation reported in two units ends up with
                                                                                                                            ' two entries.
                                                                                                                            Dim unite As New uneUniteVariable
                                                                                                                            unite.valeurVariable = var.valeurVariable
                                                                                                                            If child13.Attributes("unit") IsNot Nothing Then unite.uniteVariable = child13.Attributes("unit").Value
                                                                                                                            var.uniteVariable.Add(unite)
                                                                                                                        End If
                                                                                                                        If child13.Name = "entryRelationship" Then
                                                                                                                            For Each child14 As XmlNode In child13.ChildNodes
                                                                                                                                If child14.Name = "observation" Then
                                                                                                                                    For Each child15 As XmlNode In child14.ChildNodes
                                                                                                                                        If child15.Name = "value" Then
                                                                                                                                            ' If several nested observations carry a value, the
                                                                                                                                            ' last one overwrites the others.
                                                                                                                                            var.oldValeurVariable = If(child15.Attributes("value")?.Value, "")
                                                                                                                                        End If
                                                                                                                                    Next
                                                                                                                                End If
                                                                                                                            Next
                                                                                                                        End If
                                                                                                                        If child13.Name = "referenceRange" Then
                                                                                                                            For Each child14 As XmlNode In child13.ChildNodes
                                                                                                                                If child14.Name = "observationRange" Then
                                                                                                                                    For Each child15 As XmlNode In child14.ChildNodes
                                                                                                                                        If child15.Name = "value" Then
                                                                                                                                            For Each child16 As XmlNode In child15.ChildNodes
                                                                                                                                                If child16.Name = "low" Then
                                                                                                                                                    ' low and high go both to the observation and to the
                                                                                                                                                    ' unit added most recently. For example, value 5.2
                                                                                                                                                    ' mmol/L followed by a range of 3.5 to 5.0 puts 3.5
                                                                                                                                                    ' and 5.0 on that unit. A range placed before any
                                                                                                                                                    ' value sets only the observation's fields. The
                                                                                                                                                    ' value attribute of low or high is required here.
                                                                                                                                                    var.lowRef = child16.Attributes("value").Value
                                                                                                                                                    If var.uniteVariable.Count > 0 Then var.uniteVariable(var.uniteVariable.Count - 1).lowRef = var.lowRef
                                                                                                                                                End If
                                                                                                                                                If child16.Name = "high" Then
                                                                                                                                                    var.highRef = child16.Attributes("value").Value
                                                                                                                                                    If var.uniteVariable.Count > 0 Then var.uniteVariable(var.uniteVariable.Count - 1).highRef = var.highRef
                                                                                                                                                End If
                                                                                                                                            Next
                                                                                                                                        End If
                                                                                                                                    Next
                                                                                                                                End If
                                                                                                                            Next
                                                                                                                        End If
                                                                                                                    Next
                                                                                                                End If
                                                                                                            Next
                                                                                                            ' Adds the last observation of this component, which
                                                                                                            ' the add at the start of the loop never reaches.
                                                                                                            If var IsNot Nothing Then
                                                                                                                cdaFileInSelection.variables.Add(var)
                                                                                                            End If
                                                                                                        End If

                                                                                                    Next
                                                                                                End If
                                                                                            Next
                                                                                        End If
                                                                                    Next

                                                                                End If
                                                                            Next
                                                                        End If
                                                                    Next
                                                                End If
                                                            Next
                                                        End If

                                                        'Si balise "entry", je traverse des balises inutiles avant d'arriver à la valeur à retourner
                                                        If child5.Name = "entry" Then
                                                            ' Only the path
                                                            ' entry/organizer/component/observationMedia/value
                                                            ' is followed, and the first match ends the method.
                                                            For Each child6 As XmlNode In child5.ChildNodes
                                                                If child6.Name = "organizer" Then
                                                                    For Each child7 As XmlNode In child6.ChildNodes
                                                                        If child7.Name = "component" Then
                                                                            For Each child8 As XmlNode In child7.ChildNodes
                                                                                If child8.Name = "observationMedia" Then
                                                                                    For Each child9 As XmlNode In child8.ChildNodes
                                                                                        If child9.Name = "value" Then
                                                                                            'Je génère et retourne le fichier
                                                                                            Dim contenuHTML As String = child9.Attributes("mediaType").Value
                                                                                            ' FromBase64String ignores whitespace between
                                                                                            ' characters but throws FormatException on any other
                                                                                            ' invalid base64, which also ends in the Catch.
                                                                                            Dim contenuFichier() As Byte = System.Convert.FromBase64String(child9.InnerText)
                                                                                            cdaFileInSelection.typeFichier = contenuHTML
                                                                                            cdaFileInSelection.contenuFichier = contenuFichier
                                                                                            ' Returning here skips everything after this
                                                                                            ' element. Only data read up to this point is in the
                                                                                            ' result, and a second embedded file is never seen.
                                                                                            Return cdaFileInSelection
                                                                                        End If
                                                                                    Next
                                                                                End If
                                                                            Next
                                                                        End If
                                                                    Next
                                                                End If
                                                            Next
                                                        End If
                                                    Next

                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
            Next

            ' Reached when no observationMedia value exists. The patient and laboratory data
            ' collected so far are dropped, since the default CDAFile is returned instead.
            Return Nothing
        Catch ex As Exception
            ' Any failure is shown in a message box, so this method needs an interactive session.
            ' The caller only receives the default CDAFile and not the exception.
            MsgBox(ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other classes here, these fields have no initialiser and start as Nothing, so
    ''' code using them must allow for Nothing before calling string methods.
    ''' </summary>
    Public Class annuaireSante
        Public raisonSociale As String
        Public nom As String
        Public prenom As String
        Public adresse As String
        Public cp As String
        Public ville As String
        Public tel As String
        Public tel2 As String
        Public telecopie As String
        Public mail As String
        Public mailMsSante As String
        Public siret As String
        Public IdentificationNationalePP As String
    End Class

End Module
