' Turns an invoice received as XML into the shared FSE state and asks the FISISV_SRT rule engine
' for each line's reimbursement base. exportXML is the entry point. It checks the session, finds
' the patient (from the database when there is no reader or in forced modes 1 and 2, otherwise by
' reading the card), validates the invoice, resolves the prescriber through verifierPrescripteur,
' and loads the lines. BC99_XML sends one header group 3400, then groups 3420 and 3411 for each
' billed line, applies rule "C-Base", and writes the 3421 results back into facfse.prest. All data
' moves through module-level state (facfse, facxml, saisiefse, gsvmotcle, situec), so that state
' must already be loaded before these routines run. Because of Option Compare Text, the = and <>
' string tests in this file ignore case.
Option Compare Text
Imports Teleservices

Namespace ZenveLio
Partial Module trfsexml

    ''' <summary>
    ''' Returns False without calling the engine when no card session is selected. Otherwise it
    ''' builds one engine input zone: a header, then two groups per line. It returns True only when
    ''' rule "C-Base" returns 0. The counter i records how many lines were sent, and the read-back
    ''' loop uses it.
    ''' </summary>
    Public Function BC99_XML(ByRef indice As Object, ByRef codeconvention As String, ByRef d As Date) As Boolean
        Dim msg As String = Space(10000)
        Dim ret As Integer
        Dim i As Integer
        Dim j As Integer
        i = 0
        If situec <= 0 Then
            BC99_XML = False
            Exit Function
        End If
        ret = FISISV_SRT_CommencerZoneEntree()
        Call TrapSSVError(ret, -1, "")
        gsvmotcle.SupprimerChamps()
        ' Header group 3400 carries the convention code followed by the executing fund, in that
        ' order.
        gsvmotcle.TypeDeGroupe = 3400
        gsvmotcle.AjouterChamp(codeconvention)
        gsvmotcle.AjouterChamp(Caisseexecutant)
        ret = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        Call TrapSSVError(ret, -1, "")
        j = 1
        ' The loop condition is always true, so it ends only when the line's prestfac(j) is 0 or
        ' after MAX_LIGNES lines. The sentinel is read from saisiefse, while the sent values come
        ' from facfse.prest with the same index j.
        Do While 1
            If saisiefse(indice).prestfac(j) = 0 Then Exit Do
            i = i + 1
            gsvmotcle.SupprimerChamps()
            gsvmotcle.TypeDeGroupe = 3420
            ' The line number is sent as trimmed text, for example j = 3 gives "3". It links this
            ' 3420 group to the 3411 group for the same line.
            gsvmotcle.AjouterChamp(Trim(CStr(j)))
            ' Sends the eight-digit yyyyMMdd date followed by "0000", a 12-character value with no
            ' time part.
            gsvmotcle.AjouterChamp(d.ToString("yyyyMMdd") & "0000")
            gsvmotcle.AjouterChamp(saisiefse(indice).lieuexec)
            ' The empty field keeps the positional layout of the group, since fields are
            ' identified only by their order.
            gsvmotcle.AjouterChamp("")
            gsvmotcle.AjouterChamp(facfse.prest(j).presta_Renamed)
            gsvmotcle.AjouterChamp(facfse.prest(j).activiteCCAM)
            gsvmotcle.AjouterChamp(facfse.prest(j).phasetraitementCCAM)
            gsvmotcle.AjouterChamp(Trim(facfse.prest(j).modCCAM.modAMO(1)))
            gsvmotcle.AjouterChamp(Trim(facfse.prest(j).modCCAM.modAMO(2)))
            gsvmotcle.AjouterChamp(Trim(facfse.prest(j).modCCAM.modAMO(3)))
            gsvmotcle.AjouterChamp(Trim(facfse.prest(j).modCCAM.modAMO(4)))
            gsvmotcle.AjouterChamp(Trim(facfse.prest(j).associationCCAM))
            gsvmotcle.AjouterChamp(Trim(facfse.prest(j).remboursementexceptionnelCCAM))
            gsvmotcle.AjouterChamp(Trim(facfse.prest(j).supplementchargeCCAM))
            ' When the line has no executor identifier of its own, fields 8 and 9 of the current
            ' card session are sent in place of the number and key.
            If Trim(saisiefse(indice).executantligne.numident) = "" Then
                gsvmotcle.AjouterChamp(situcps(situec).Fields(8))
                gsvmotcle.AjouterChamp(situcps(situec).Fields(9))
            Else
                gsvmotcle.AjouterChamp(Trim(saisiefse(indice).executantligne.numident))
                gsvmotcle.AjouterChamp(Trim(saisiefse(indice).executantligne.cleident))

            End If
            ret = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
            Call TrapSSVError(ret, -1, "")

            gsvmotcle.SupprimerChamps()

            gsvmotcle.TypeDeGroupe = 3411
            gsvmotcle.AjouterChamp(Trim(CStr(j)))
            ' The price is formatted with two decimals, and that text is implicitly converted back
            ' to a number and multiplied by 100, giving cents. For example, 23.5 becomes "23.50"
            ' and then 2350.
            gsvmotcle.AjouterChamp(Trim(CStr(facfse.prest(j).prixunitaire.ToString("0.00") * 100)))
            ret = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
            Call TrapSSVError(ret, -1, "")
            j += 1
            If j > MAX_LIGNES Then Exit Do
        Loop
        ' Results are read only when the rule returns 0; any other code makes the function return
        ' False.
        ret = FISISV_SRT_AppliquerRegle("C-Base")
        Call TrapSSVError(ret, 0, "")
        If ret = 0 Then

            ' Structure j-1, counted from zero, is written into prest(j). This assumes the engine
            ' returns one structure per sent line, in the same order.
            For j = 1 To i
                ret = FISISV_RecupStruct(j - 1, msg, 10000)
                gsvmotcle.Buffer = msg
                Select Case gsvmotcle.TypeDeGroupe
                    Case 3421
                        ' When field 2 of the line is forced, the stored base is kept and also
                        ' used as the theoretical AMO base. Otherwise the engine's cent values are
                        ' divided by 100, so "1650" becomes 16.5.
                        If Not facfse.prest(j).donneeforcee(2) Then
                            facfse.prest(j).baseremb = Val(gsvmotcle(1)) / 100  ' base de remboursement ligne
                            facfse.prest(j).baserembthAMO = Val(gsvmotcle(3)) / 100  ' base de remboursement théorique AMO
                        Else
                            facfse.prest(j).baserembthAMO = facfse.prest(j).baseremb
                        End If
                        ' The out-of-package base is updated in both cases, even when the line's
                        ' base is forced.
                        facfse.prest(j).baserembhorsforfait = Val(gsvmotcle(2)) / 100 ' base de remboursement ligne
                    ' Group 3531, and any group type not listed, is read but leaves the line
                    ' unchanged.
                    Case 3531

                End Select

            Next
            BC99_XML = True
        Else
            BC99_XML = False

        End If

    End Function

    ''' <summary>
    ''' Holds one raw entry line as it comes from the XML. Its array members are declared without a
    ''' size and must be dimensioned with ReDim before they are used.
    ''' </summary>
    Public Structure lignexml
        Dim datesaisie As String
        Dim prestasaisie As String
        Dim appasaisi As Integer
        Dim ald As String
        Dim ferie As Boolean
        Dim nuit As Boolean
        Dim codeentente As String
        Dim dateentente As String
        Dim prestfac() As Short
        Dim detail() As String
        Dim prix() As Double
        Dim qd() As String
        Dim cp() As String
        Dim qte() As Double
        Dim pu() As Double
        Dim tauxr() As Double
        Dim just() As String
        Dim rmo() As Boolean
        Dim ep() As String
        Dim datep() As String
        Dim acte() As String
        Dim eccam() As String ' mise en place de la CCAM le 01/01/2015
        Dim actccam() As String
        Dim ptccam() As String
        Dim assccam() As String
        Dim reccam() As String ' association à remboursement exceptionnel
        Dim scccam() As String ' supplément charge
        Dim modCCAM() As String
        Dim formule() As String
    End Structure
    Public Structure prestaxml
        Dim presta_Renamed As String                         'prestation facturée
        Dim complementp As String                  'complément de prestation
        Dim quantite As Single                      'quantité
        Dim coefficient As Single                    'coefficient multiplicateur de la prestation
        Dim prixunitaire As Double                      'montant unitaire de la prestation
        Dim qualifdep As String                  'qualificatif dépense
        Dim naturemajo As String                   'nature de majoration éventuelle de la prestation
        Dim montantpaye As Double                    'montant total de la ligne après calcul des variables
        Dim codjustif As Short                          'index de 1 à 9 indiquant le code de justification de l'acte
        Dim denombrement As Integer                      'inter_1 Denombrement complementaire
        Dim rmo As String                           'Indique si la ligne est un remodelage totl ou partie
        ''' <summary>
        ''' ep and datep are fixed-length character arrays of 1 and 10 characters, so the structure
        ''' keeps a fixed layout when marshalled.
        ''' </summary>
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> Public ep() As Char
        <VBFixedString(10), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> Public datep() As Char
        Dim diviseur As Single
        Dim actedetail As String
        Dim detaildent As String
    End Structure

    ''' <summary>
    ''' Copies the entry fields with an offset of one: saisiefse(k) takes its values from
    ''' saisiexml(k+1), so index 0 reads XML element 1. When the line has no ALD value, the
    ''' invoice-level value from facxml.ident is used instead.
    ''' </summary>
    Public Sub chargerLigneXML(indexLigne As Integer)

        saisiefse(indexLigne).datesaisie = saisiexml(indexLigne + 1).datesaisie
        saisiefse(indexLigne).prestasaisie = saisiexml(indexLigne + 1).prestasaisie
        saisiefse(indexLigne).appasaisi = saisiexml(indexLigne + 1).appasaisi
        If saisiexml(indexLigne + 1).ald <> "" Then
            saisiefse(indexLigne).ald = saisiexml(indexLigne + 1).ald
        Else
            saisiefse(indexLigne).ald = facxml.ident.aldfse
        End If

    End Sub
    ''' <summary>
    ''' Runs only when the invoice names a prescriber but has no identifier. With no name match, the
    ''' user is asked for an identifier, which is kept only if it passes the check. With one or more
    ''' matches, the identifier and name are taken from the first matching row.
    ''' </summary>
    Public Sub verifierPrescripteur()
        Dim SQL As String, identifiantnvSQL As String, rs As DAO.Recordset
        Dim prescripteur
        Dim retour As Boolean
        If facxml.ident.idprescripteur = vbNullString And facxml.ident.nomprescrip <> vbNullString Then

            ' The name is normalized and its single quotes are doubled so it fits inside the SQL
            ' literal. No wildcards are added, so LIKE acts as an exact match unless the name
            ' itself contains pattern characters.
            SQL = "select count(*) as nombre from prescripteur where nompresc like '" & Replace(normalizenomprenom(facxml.ident.nomprescrip), "'", "''") & "'"
            rs = bdd.OpenRecordset(SQL, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
            ' An empty recordset skips all processing, but the recordset is still closed below.
            If rs.EOF And rs.BOF Then
            Else
                prescripteur = rs.Fields("nombre").Value
                If prescripteur = 0 Then
                    identifiantnvSQL = InputBox("Le prescripteur n'a pas été identifié" & vbNewLine & "Entrez son identification", "Identifiant prescripteur")
                    If identifiantnvSQL <> vbNullString Then
                        ' If the check fails, the value of retour after the call decides which
                        ' message is shown: a bad key or a bad number.
                        If verificationIdentPrescripteur(retour, identifiantnvSQL) Then
                            facxml.ident.idprescripteur = identifiantnvSQL
                        Else
                            If retour Then
                                MsgBox("La clé du prescripteur est invalide. Le numéro n'est pas pris en compte")

                            Else
                                MsgBox("Le numéro de prescripteur est invalide")
                            End If
                        End If
                    End If
                Else
                    If rs.Fields("nombre").Value > 1 Then
                        MsgBox("Le nom du prescripteur est ambigu : plusieurs noms correspondent. Le premier est pris.")
                    End If
                    ' The count recordset is closed before the row query is opened. The fields
                    ' below are then read from the first row returned.
                    rs.Close()
                    SQL = "select * from prescripteur where nompresc like '" & Replace(normalizenomprenom(facxml.ident.nomprescrip), "'", "''") & "'"
                    rs = bdd.OpenRecordset(SQL, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                    ' The identifier is padded on the left with zeros to 9 characters, so 12345
                    ' becomes "000012345". A null value goes through zerosinull.
                    facxml.ident.idprescripteur = CStr(zerosinull(rs.Fields("identpresc"))).PadLeft(9, "0"c)
                    facxml.ident.nomprescrip = videsinull(rs.Fields("nompresc"))
                End If
            End If
            ' This closes whichever recordset is open at this point: the count query or the row
            ' query.
            rs.Close()
            rs = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Every early exit returns a result with retour_ok left unset. Only the final path sets it to
    ''' True, after the invoice check, the prescriber step and line loading have all succeeded.
    ''' </summary>
    Public Function exportXML(parametresExportXML As parametresExportXMLStr) As retourExportXMLStr
        ' transforme une facture sous format xml reçue de doctolib en FSE
        Dim retour As retourExportXMLStr = New retourExportXMLStr()
        If situec = 0 Then
            Return retour
        End If

        If gtimerxml() < 0 Then
            Return retour
        End If

        identvit = 99999

        ' création patient DMP
        If patientnvxml.assurenom <> "" Then
            ' The new patient is added only when controle_patient_xml does not return a negative
            ' value.
            If controle_patient_xml() < 0 Then
            Else
                interface_librairie.ajout_patient_xml(patientnvxml)
            End If
        End If

        ' test si le patient est déjà présent
        If patientxml.nom = "" And patientxml.ssassure = "" Then
            retour = New retourExportXMLStr()
            encoursxml = False
            exportXML = retour
            Exit Function
        End If
        ' charger CM du patient
        Dim retourChargementPatientOk As Boolean

        ' In this path benec serves as the found flag: 0 means no matching patient, and 1 means
        ' the patient was found and card-like data was built from the database.
        If pasdelecteur Or forcermodeXML = 1 Or forcermodeXML = 2 Then
            benec = 0
            retour = interface_librairie.exportXmlPatient(patientxml, patientnvxml.assurenom, patientnvxml.beneficiairenom)
            retourChargementPatientOk = retour.chargementPatientOk
            If retourChargementPatientOk Then
                benec = 1
                chargerconstcommelirevitale()
                interface_librairie.charger_vitale_manuel(parametresExportXML.enSMG)
                VITALE.assure.FieldsCount = 9
                conversion4_101()
            End If
            ' When the patient is missing, this is logged, encoursxml is cleared, and an empty
            ' result is returned.
            If benec = 0 Then
                Log("Patient non trouvé dans la base " & patientxml.nom & " " & patientxml.prenom)
                encoursxml = False
                exportXML = New retourExportXMLStr()
                Exit Function
            End If

            Call chargerconstcompunquarante()
            ' Mode 2 also loads card data from the XML. utiliseCarteVitale is set only when there
            ' is no attcmu attestation.
            If forcermodeXML = 2 Then
                If chargerssvitalexml() < 0 Then
                    exportXML = retour
                    Exit Function
                End If

                If facxml.ident.attcmu Then
                Else
                    retour.utiliseCarteVitale = True
                End If
            End If

        Else
            ' The card is read only when no card read is in progress and a reader is present.
            ' Patient fields are copied into the result only if benec already equals 1.
            retour = New retourExportXMLStr()
            lecturemanuellevitale = True
            facfse.ident.fsesansvitale = False
            If enlecturevit Or enlecturecps Or pasdelecteur Then
            Else
                retour.maj_retour_carte_vitale_xml = True
                retour.acte_en_serie = facxml.ident.actserie
                Dim retourChargementCarteVitaleXML As retourChargementCarteVitaleXMLStr = lire_carte_vitale_xml(parametresExportXML)
                retour.retourChargementCarteVitaleXML = retourChargementCarteVitaleXML
            End If
            If benec = 1 Then
                retour.chargementPatientOk = True
                retour.secuAssu = VITALE.assure.Fields(VITALE_NUMERO_IMMAT)
                retour.clesecuassu = VITALE.assure.Fields(VITALE_CLE_MATRICULE)
                retour.nom = patient(benec).nom
                retour.prenom = patient(benec).prenom
                retour.nom2 = patient(benec).nom
                retour.prenom2 = patient(benec).prenom
            End If
            ' The manual-read flag is raised only for the duration of this branch.
            lecturemanuellevitale = False

        End If
        If forcermodeXML = 2 Then
            retour.forcerModeSansVitale = True
        End If

        ' An invoice rejected at this point returns whatever fields were already filled in retour,
        ' with retour_ok still unset.
        If controlefsexml() < 0 Then
            exportXML = retour
            Exit Function
        End If

        Call verifierPrescripteur()

        If interface_librairie.chargerfsexml(nblignesxml, patientxml, facxml) < 0 Then
            exportXML = retour
            Exit Function
        End If

        If forcermodeXML = 2 Then
            If facxml.ident.attcmu Then
            Else
                retour.utiliseCarteVitale = True
            End If
            facfse.ident.fsesansvitale = True
        End If
        retour.retour_ok = True
        exportXML = retour

    End Function


    ''' <summary>
    ''' Copies the complementary-contract fields from the XML invoice, converted to upper case. The
    ''' EDI contract, service and settlement-operator fields are cleared, and the
    ''' supporting-document code is always set to "2".
    ''' </summary>
    Public Sub setContratXML() ' Tickets 83437 : Probleme de contrats de complémentaire multiples
        facfse.ident.cc.contratEDI = ""
        facfse.ident.cc.domaine = UCase(facxml.ident.domainecomp)
        facfse.ident.cc.noadherent = UCase(facxml.ident.adhcomp)
        facfse.ident.cc.Routage = UCase(facxml.ident.routagecomp)
        facfse.ident.cc.service = ""
        facfse.ident.cc.typeservice = ""
        facfse.ident.cc.piecejustif = "2"
        facfse.ident.cc.identifiantassureAMC = UCase(facxml.ident.assurecomp)
        facfse.ident.cc.operateurreglement = ""
    End Sub


End Module
End Namespace
