' Parses an XML invoice file by hand, one character at a time, and copies the text of recognised
' elements into the patient records patientxml and patientnvxml, the invoice header facxml.ident
' and the per-line act arrays in saisiexml. The single routine tracks the open elements as one
' concatenated upper-case path in dansbalise. Whenever a '<' arrives, it hands the text gathered
' since the last '>' to the case whose string equals that path. Act lines grow saisiexml and a set
' of parallel per-line counters, and each new act pads the other field arrays so that values stay
' aligned by act index. Reading uses file number 1 from position deplaxml, and neither is set by
' this routine. Option Compare Text makes every string comparison here, including the tag cases
' and the O/N tests, ignore letter case.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports System.Data.OleDb

Namespace ZenveLio
Partial Module trfsexml


    ''' <summary>
    ''' Text is stored only when the next '&lt;' is reached, so an element's text is matched against
    ''' a path that still ends with that element's own name. Whitespace between tags is matched
    ''' against the parent path and falls through every case. Text after the last '&lt;' in the file
    ''' is never stored. Characters are copied exactly as read, so entities such as &amp;amp; reach
    ''' the fields undecoded.
    ''' </summary>
    Public Sub trtcontenuxml()

        ' Only the text buffer, the last tag name and the closing flag are reset. dansbalise, bec
        ' and deplaxml keep their values, so parsing resumes with whatever path and position were
        ' already in place.
        strxml = "" : nombalise = "" : balisefin = False
        ' The beneficiary fields are cleared so that an element absent from this file leaves them
        ' empty (rangsv at 0) instead of holding values from an earlier call.
        patientxml.nom = "" : patientxml.prenom = "" : patientxml.rg = "" : patientxml.datnais = "" : patientxml.datnaisc = "" : patientxml.sEXE = "" : patientxml.ssassure = "" : patientxml.ssbenef = "" : patientxml.rangsv = 0
        razfsexml()

        ' deplaxml is both the read position and the loop counter. FileLen measures the file named
        ' by fichierxml, so that path must be the file opened as number 1, or the loop bound and
        ' the bytes read refer to different files.
        Do While deplaxml < FileLen(fichierxml)

            ' Because an explicit position is passed, FileGet reads at deplaxml, and the position
            ' has to be advanced by hand on the next line.
            FileGet(1, carxml, deplaxml)
            deplaxml += 1
            Select Case carxml
                Case "<"
                    ' bec stays True until the matching '>', which is what the '/' case tests to
                    ' tell a closing tag from a slash in element text.
                    bec = True
                    ' The path joins open element names with no separator, so IDFSE followed by
                    ' DATEFSE gives IDFSEDATEFSE. A case applies only when the whole path equals
                    ' its string, not when the path merely ends with it.
                    Select Case UCase(dansbalise)

                        ' These patientnvxml fields, like the BENEF ones below, are stored
                        ' untrimmed, so spaces or line breaks around the element text are kept in
                        ' the field.
                        Case "PATIENTASSURENOM" : patientnvxml.assurenom = strxml
                        Case "PATIENTASSUREPRENOM" : patientnvxml.assureprenom = strxml
                        Case "PATIENTASSUREADRESSE" : patientnvxml.assureadresse = strxml
                        Case "PATIENTASSURECP" : patientnvxml.assurecp = strxml
                        Case "PATIENTASSUREVILLE" : patientnvxml.assureville = strxml
                        Case "PATIENTASSURESECU" : patientnvxml.assuresecu = strxml
                        Case "PATIENTASSURECLESECU" : patientnvxml.assureclesecu = strxml
                        Case "PATIENTASSUREREGIME" : patientnvxml.assureregime = strxml
                        Case "PATIENTASSURECAISSE" : patientnvxml.assurecaisse = strxml
                        Case "PATIENTASSURECENTRE" : patientnvxml.assurecentre = strxml
                        Case "PATIENTASSUREGESTION" : patientnvxml.assuregestion = strxml
                        Case "PATIENTASSUREMUTUELLE" : patientnvxml.assuremutuelle = strxml
                        Case "PATIENTASSUREADHERENT" : patientnvxml.assureadherent = strxml
                        Case "PATIENTASSUREFINDROITS" : patientnvxml.assurefindroits = strxml

                        Case "PATIENTBENEFICIAIRENOM" : patientnvxml.beneficiairenom = strxml
                        Case "PATIENTBENEFICIAIREPRENOM" : patientnvxml.beneficiaireprenom = strxml
                        Case "PATIENTBENEFICIAIREADRESSE" : patientnvxml.beneficiaireadresse = strxml
                        Case "PATIENTBENEFICIAIRECP" : patientnvxml.beneficiairecp = strxml
                        Case "PATIENTBENEFICIAIREVILLE" : patientnvxml.beneficiaireville = strxml
                        Case "PATIENTBENEFICIAIREDATENAISSANCE" : patientnvxml.beneficiairedatenaissance = strxml
                        Case "PATIENTBENEFICIAIREQUALITE" : patientnvxml.beneficiairequalite = strxml
                        Case "PATIENTBENEFICIAIRETYPEIMMAT" : patientnvxml.beneficiairetypeimmat = strxml
                        Case "PATIENTBENEFICIAIRERANGGEM" : patientnvxml.beneficiaireranggem = strxml
                        Case "PATIENTBENEFICIAIRELIBELLEVITALE" : patientnvxml.beneficiairelibellevitale = strxml

                        Case "BENEFNOM" : patientxml.nom = strxml
                        Case "BENEFPRENOM" : patientxml.prenom = strxml
                        Case "BENEFRG" : patientxml.rg = strxml
                        Case "BENEFDATNAIS" : patientxml.datnais = strxml
                        Case "BENEFDATNAISC" : patientxml.datnaisc = strxml
                        Case "BENEFSEXE" : patientxml.sEXE = strxml
                        Case "BENEFSSASSURE" : patientxml.ssassure = strxml
                        Case "BENEFSSBENEF" : patientxml.ssbenef = strxml
                        ' Val reads the leading number and stops at the first character it cannot
                        ' use. '2x' gives 2, and empty or non-numeric text gives 0.
                        Case "BENEFRANGSV" : patientxml.rangsv = Val(strxml)

                        ' A value IsDate rejects, an empty element included, sets DateFSE to the
                        ' current date and time instead of leaving the previous value.
                        Case "IDFSEDATEFSE"
                            If IsDate(strxml) Then
                                facxml.ident.DateFSE = CDate(strxml)
                            Else
                                facxml.ident.DateFSE = Now
                            End If

                        Case "IDFSEDATEPJ"
                            If IsDate(strxml) Then
                                ' An accepted date is rewritten as day/month/year text whatever
                                ' format it arrived in. An unparseable value leaves datepj as it
                                ' was.
                                facxml.ident.datepj = CDate(strxml).ToString("dd/MM/yyyy")
                            End If

                        Case "IDFSEORIGPJ"
                            ' The value is accepted only when it is numeric and at most three
                            ' characters once trimmed. Both tests are always evaluated because And
                            ' does not short-circuit.
                            If IsNumeric(strxml) And Len(Trim(strxml)) < 4 Then
                                facxml.ident.origpj = Trim(strxml)
                            End If

                        Case "IDFSENATUREPJ"
                            If IsNumeric(strxml) Then
                                ' natpj is set only for a value from 1 up to MAX_NATURE_PJ. Zero,
                                ' negatives and larger values leave it unchanged.
                                If Val(strxml) <= MAX_NATURE_PJ And Val(strxml) > 0 Then
                                    facxml.ident.natpj = Val(strxml)
                                End If
                            End If

                        Case "IDFSESITUATIONSSVITALE"
                            ' The length is tested before trimming. ' 1234' is five characters, so
                            ' it passes and is stored as '1234', while '12345 ' is six characters
                            ' and is rejected.
                            If Len(strxml) = 5 Then patientxml.situationssvitale = Trim(strxml)
                        Case "IDFSELIBELLEVITALEVITALE" : patientxml.libellevitale = Trim(strxml)

                        Case "IDFSEFORCERMODE"
                            ' Values other than 0, 1 or 2 leave forcermodeXML as it was.
                            If Trim(strxml) = "0" Then forcermodeXML = 0 ' modeb
                            If Trim(strxml) = "1" Then forcermodeXML = 1 ' modef
                            If Trim(strxml) = "2" Then forcermodeXML = 2 ' modep

                        Case "IDFSELIEUEXEC"
                            ' Only 0 and 1 are taken, and anything else leaves lieuexec unchanged.
                            If Trim(strxml) = "0" Then facxml.ident.lieuexec = 0
                            If Trim(strxml) = "1" Then facxml.ident.lieuexec = 1

                        Case "IDFSETPAMO"
                            ' The O/N elements from here on follow one rule. O or N, in either
                            ' letter case under Option Compare Text, sets the field, while any
                            ' other text, an empty element included, leaves the previous value in
                            ' place. Trim removes spaces but not tabs or line breaks, so a line
                            ' break next to the letter makes the test fail.
                            If Trim(strxml) = "O" Then facxml.ident.tpamo = "O"
                            If Trim(strxml) = "N" Then facxml.ident.tpamo = "N"

                        Case "IDFSEALDFSE"
                            If Trim(strxml) = "O" Then facxml.ident.aldfse = "O"
                            If Trim(strxml) = "N" Then facxml.ident.aldfse = "N"

                        Case "IDFSETPCOMP"
                            If Trim(strxml) = "O" Then facxml.ident.tpcomp = "O"
                            If Trim(strxml) = "N" Then facxml.ident.tpcomp = "N"

                        Case "IDFSECONTRATCOMP" : facxml.ident.contratcomp = Trim(strxml)
                        Case "IDFSEATTCMU"
                            If Trim(strxml) = "O" Then facxml.ident.attcmu = True
                            If Trim(strxml) = "N" Then facxml.ident.attcmu = False

                        Case "IDFSETOPM"
                            If Trim(strxml) = "O" Then facxml.ident.TopM = True
                            If Trim(strxml) = "N" Then facxml.ident.TopM = False

                        Case "IDFSEACCFSE"
                            If Trim(strxml) = "O" Then facxml.ident.accfse = "O"
                            If Trim(strxml) = "N" Then facxml.ident.accfse = "N"

                        Case "IDFSEACCTFSE"
                            If Trim(strxml) = "O" Then facxml.ident.acctfse = "O"
                            If Trim(strxml) = "N" Then facxml.ident.acctfse = "N"

                        Case "IDFSEMATFSE"
                            If Trim(strxml) = "O" Then facxml.ident.matfse = "O"
                            If Trim(strxml) = "N" Then facxml.ident.matfse = "N"

                        ' All three date elements write the same dateaccmat field, so when more
                        ' than one is present the one read last wins.
                        Case "IDFSEDATEACC" : facxml.ident.dateaccmat = Trim(strxml)
                        Case "IDFSEDATEACCT" : facxml.ident.dateaccmat = Trim(strxml)
                        Case "IDFSEDATEMAT" : facxml.ident.dateaccmat = Trim(strxml)

                        Case "IDFSEACTSERIE"
                            If Trim(strxml) = "O" Then facxml.ident.actserie = True
                            If Trim(strxml) = "N" Then facxml.ident.actserie = False

                        Case "IDFSEIDPRESCRIPTEUR" : facxml.ident.idprescripteur = Trim(strxml)
                        Case "IDFSENOMPRESCRIPTEUR" : facxml.ident.nomprescrip = Trim(strxml)
                        Case "IDFSEDATEPRESCRIPTION" : facxml.ident.datpres = Trim(strxml)

                        Case "IDFSEDATEENTENTE" : facxml.ident.dateentente = Trim(strxml)
                        Case "IDFSECODEENTENTE" : facxml.ident.codeentente = Trim(strxml)

                        Case "IDFSETOPCOMP" : facxml.ident.topcomp = Trim(strxml)
                        Case "IDFSEADHCOMP" : facxml.ident.adhcomp = Trim(strxml)
                        Case "IDFSEROUTAGECOMP" : facxml.ident.routagecomp = Trim(strxml)
                        Case "IDFSEDOMAINECOMP" : facxml.ident.domainecomp = Trim(strxml)
                        Case "IDFSETRAITEMENTCOMP" : facxml.ident.traitementcomp = Trim(strxml)
                        Case "IDFSEASSURECOMP" : facxml.ident.assurecomp = Trim(strxml)
                        Case "IDFSECODESTS" : facxml.ident.codests = Trim(strxml)
                        Case "IDFSEDEBVALIDCOMP" : facxml.ident.debvalidcomp = Trim(strxml)
                        Case "IDFSEFINVALIDCOMP" : facxml.ident.finvalidcomp = Trim(strxml)
                        Case "IDFSEATTESTATIONCOMP"
                            If Trim(strxml) = "O" Then facxml.ident.attestationcomp = True
                            If Trim(strxml) = "N" Then facxml.ident.attestationcomp = False

                        Case "IDFSEPCCOMP"
                            If Trim(strxml) = "O" Then facxml.ident.pccomp = True
                            If Trim(strxml) = "N" Then facxml.ident.pccomp = False

                        Case "IDFSENOPCCOMP" : facxml.ident.nopccomp = Trim(strxml)

                        Case "IDFSEENTDEFCOMP"
                            If Trim(strxml) = "O" Then facxml.ident.entdefcomp = True
                            If Trim(strxml) = "N" Then facxml.ident.entdefcomp = False

                        Case "IDFSENOACCT" : facxml.ident.noacct = Trim(strxml)
                        Case "IDFSECLEACCT" : facxml.ident.cleacct = Trim(strxml)
                        Case "IDFSEREGACCT" : facxml.ident.regacct = Trim(strxml)
                        Case "IDFSECAIACCT" : facxml.ident.caiacct = Trim(strxml)
                        Case "IDFSECENTACCT" : facxml.ident.centacct = Trim(strxml)

                        Case "IDFSEPRESCSAL"
                            If Trim(strxml) = "O" Then facxml.ident.prescsal = True
                            If Trim(strxml) = "N" Then facxml.ident.prescsal = False

                        Case "IDFSEPRESCSPECIA" : facxml.ident.prescspecia = Trim(strxml)

                        Case "IDFSEDESYNCHRO"
                            If Trim(strxml) = "O" Then facxml.ident.desynchro = True
                            If Trim(strxml) = "N" Then facxml.ident.desynchro = False

                        Case "IDFSEDRE"
                            If Trim(strxml) = "O" Then facxml.ident.DRE = True
                            If Trim(strxml) = "N" Then facxml.ident.DRE = False

                        Case "IDFSEDRESSFSE"
                            If Trim(strxml) = "O" Then facxml.ident.dressfse = True
                            If Trim(strxml) = "N" Then facxml.ident.dressfse = False

                        Case "IDFSEACTIONPREV"
                            If Trim(strxml) = "O" Then facxml.ident.actionprev = True
                            If Trim(strxml) = "N" Then facxml.ident.actionprev = False

                        Case "IDFSEACTENN"
                            If Trim(strxml) = "O" Then facxml.ident.actenn = True
                            If Trim(strxml) = "N" Then facxml.ident.actenn = False

                        Case "IDFSEEXOHORSFACT"
                            If Trim(strxml) = "O" Then facxml.ident.exohorsfact = True
                            If Trim(strxml) = "N" Then facxml.ident.exohorsfact = False

                        Case "IDFSESTSFORMULE" ': le type FSE depend de la situation patient
                            ' The same trimmed text goes to both facxml.ident and
                            ' strfse.facfse.ident, so the two copies are equal after this element
                            ' is read.
                            facxml.ident.stsformule = Trim(strxml)
                            strfse.facfse.ident.stsFormuleXML = Trim(strxml)


                        Case "IDFSEPARCOURSJEMT"
                            If Trim(strxml) = "O" Then facxml.ident.JEMT = True
                            If Trim(strxml) = "N" Then facxml.ident.JEMT = False

                        Case "IDFSEPARCOURSAUTMT"
                            If Trim(strxml) = "O" Then facxml.ident.AUTMT = True
                            If Trim(strxml) = "N" Then facxml.ident.AUTMT = False

                        Case "IDFSEPARCOURSPASMT"
                            If Trim(strxml) = "O" Then facxml.ident.PASMT = True
                            If Trim(strxml) = "N" Then facxml.ident.PASMT = False

                        ' The text is stored like its neighbours.
                        Case "IDFSEPARCOURSIPS" : facxml.ident.IPS = Trim(strxml) : ' ----pas utilisée
                        Case "IDFSEPARCOURSNOM" : facxml.ident.nomoriente = Trim(strxml)
                        Case "IDFSEPARCOURSPRENOM" : facxml.ident.prenomoriente = Trim(strxml)



                        Case "ACTESLIGNEACTEDATEACTES"
                            ' Each DATEACTES element opens a new act line. Every other
                            ' ACTESLIGNEACTE field is stored at index nblignesxml, so it belongs
                            ' to the line whose date came last, and a line's date must precede its
                            ' other fields. Index 0 of the per-line arrays is never filled by this
                            ' routine.
                            nblignesxml += 1
                            ' nblignesxml is not reset in this routine. When it reaches 1, ReDim
                            ' without Preserve discards any earlier lines and starts every counter
                            ' at 0. Later lines extend the arrays and keep the earlier entries.
                            If nblignesxml = 1 Then ' 1ere fois

                                ' All per-line arrays are sized together so that one index
                                ' addresses the same line in each of them. A new counter array has
                                ' to be added to both branches to stay in step.
                                ReDim saisiexml(nblignesxml)
                                ReDim inddetailxml(nblignesxml)
                                ReDim indprixxml(nblignesxml)
                                ReDim indactexml(nblignesxml)
                                ReDim indcpxml(nblignesxml)
                                ReDim indqdxml(nblignesxml)
                                ReDim indqtexml(nblignesxml)
                                ReDim indpuxml(nblignesxml)
                                ReDim indtauxrxml(nblignesxml)
                                ReDim indjustxml(nblignesxml)
                                ReDim indrmoxml(nblignesxml)
                                ReDim indepxml(nblignesxml)
                                ReDim inddatepxml(nblignesxml)
                                ReDim indformulexml(nblignesxml)
                                ReDim indeccamxml(nblignesxml)
                                ReDim indactccamxml(nblignesxml)
                                ReDim indptccamxml(nblignesxml)
                                ReDim indassccamxml(nblignesxml)
                                ReDim indreccamxml(nblignesxml)
                                ReDim indscccamxml(nblignesxml)
                                ReDim indmodccamxml(nblignesxml)
                            Else
                                ' The slot added for the new line has counters at 0, which the
                                ' padding further down relies on when the line's first act
                                ' arrives.
                                ReDim Preserve saisiexml(nblignesxml)
                                ReDim Preserve inddetailxml(nblignesxml)
                                ReDim Preserve indprixxml(nblignesxml)
                                ReDim Preserve indactexml(nblignesxml)
                                ReDim Preserve indcpxml(nblignesxml)
                                ReDim Preserve indqdxml(nblignesxml)
                                ReDim Preserve indqtexml(nblignesxml)
                                ReDim Preserve indpuxml(nblignesxml)
                                ReDim Preserve indtauxrxml(nblignesxml)
                                ReDim Preserve indjustxml(nblignesxml)
                                ReDim Preserve indrmoxml(nblignesxml)
                                ReDim Preserve indepxml(nblignesxml)
                                ReDim Preserve inddatepxml(nblignesxml)
                                ReDim Preserve indformulexml(nblignesxml)
                                ReDim Preserve indeccamxml(nblignesxml)
                                ReDim Preserve indactccamxml(nblignesxml)
                                ReDim Preserve indptccamxml(nblignesxml)
                                ReDim Preserve indassccamxml(nblignesxml)
                                ReDim Preserve indreccamxml(nblignesxml)
                                ReDim Preserve indscccamxml(nblignesxml)
                                ReDim Preserve indmodccamxml(nblignesxml)
                            End If
                            saisiexml(nblignesxml).datesaisie = Trim(strxml)

                        ' Both element names fill prestasaisie, so when a line carries both, the
                        ' one read last wins.
                        Case "ACTESLIGNEACTESAISIEACTES", "ACTESLIGNEACTEACTES" : saisiexml(nblignesxml).prestasaisie = Trim(strxml)
                        Case "ACTESLIGNEACTEAPPAREIL" : saisiexml(nblignesxml).appasaisi = Trim(strxml)
                        Case "ACTESLIGNEACTEALD" : saisiexml(nblignesxml).ald = Trim(strxml)
                        Case "ACTESLIGNEACTECODEENTENTE" : saisiexml(nblignesxml).codeentente = Trim(strxml)
                        Case "ACTESLIGNEACTEDATEENTENTE" : saisiexml(nblignesxml).dateentente = Trim(strxml)


                        ' Detail texts from ACTEDETAIL and LDETAILDETAIL share one counter and one
                        ' array and are appended in reading order.
                        Case "ACTESLIGNEACTEDETAIL"
                            inddetailxml(nblignesxml) += 1
                            ReDim Preserve saisiexml(nblignesxml).detail(inddetailxml(nblignesxml))
                            saisiexml(nblignesxml).detail(inddetailxml(nblignesxml)) = Trim(strxml)

                        Case "ACTESLIGNEACTEPRIX"
                            ' A non-numeric price is dropped without moving the counter, so the
                            ' padding at the next act leaves an empty slot in its place.
                            If IsNumeric(strxml) Then
                                indprixxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).prix(indprixxml(nblignesxml))
                                saisiexml(nblignesxml).prix(indprixxml(nblignesxml)) = strxml
                            End If

                        Case "ACTESLIGNEACTEFERIE"
                            If Trim(strxml) = "O" Then saisiexml(nblignesxml).ferie = True
                            If Trim(strxml) = "N" Then saisiexml(nblignesxml).ferie = False

                        Case "ACTESLIGNEACTENUIT"
                            If Trim(strxml) = "O" Then saisiexml(nblignesxml).nuit = True
                            If Trim(strxml) = "N" Then saisiexml(nblignesxml).nuit = False

                        ' Before the new act is counted, each per-act array is padded up to the
                        ' previous act count. A field an earlier act left out then keeps an empty
                        ' slot, and the new act's values land at the act's own index. Example: act
                        ' 1 had a PRIX but no QTE, so indacte is 1 and indqte is 0. qte grows to
                        ' 1, and the next QTE goes to qte(2). tauxr and rmo are padded the same
                        ' way.
                        Case "ACTESLIGNEACTELDETAILACTE", "ACTESLIGNEACTELDETAILACTES"
                            ' Each test adds at most one slot, and that is enough because it runs
                            ' for every act. A field missing from acts 1 and 2 is padded to 1 when
                            ' act 2 arrives and to 2 when act 3 arrives. Nothing pads after the
                            ' last act, so an array can end one slot short of acte.
                            If indactexml(nblignesxml) > indprixxml(nblignesxml) Then
                                indprixxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).prix(indprixxml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > inddetailxml(nblignesxml) Then
                                inddetailxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).detail(inddetailxml(nblignesxml))
                            End If

                            If indactexml(nblignesxml) > indqdxml(nblignesxml) Then
                                indqdxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).qd(indqdxml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > indcpxml(nblignesxml) Then
                                indcpxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).cp(indcpxml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > indqtexml(nblignesxml) Then
                                indqtexml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).qte(indqtexml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > indpuxml(nblignesxml) Then
                                indpuxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).pu(indpuxml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > indjustxml(nblignesxml) Then
                                indjustxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).just(indjustxml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > indepxml(nblignesxml) Then
                                indepxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).ep(indepxml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > inddatepxml(nblignesxml) Then
                                inddatepxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).datep(inddatepxml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > indformulexml(nblignesxml) Then
                                indformulexml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).formule(indformulexml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > indtauxrxml(nblignesxml) Then
                                indtauxrxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).tauxr(indtauxrxml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > indrmoxml(nblignesxml) Then
                                indrmoxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).rmo(indrmoxml(nblignesxml))
                            End If

                            ' The act is appended only after the padding, so the arrays above stop
                            ' at the previous act count while acte reaches the new one. A field
                            ' value that follows the act is then appended at the act's own index.
                            indactexml(nblignesxml) += 1
                            ReDim Preserve saisiexml(nblignesxml).acte(indactexml(nblignesxml))
                            saisiexml(nblignesxml).acte(indactexml(nblignesxml)) = Trim(strxml)

                            ' The CCAM arrays are padded after the increment, up to the new act's
                            ' index. Their elements below overwrite the current act's slot instead
                            ' of appending, so that slot must already exist when they arrive.
                            ' eccam is only sized here.
                            If indactexml(nblignesxml) > indeccamxml(nblignesxml) Then
                                indeccamxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).eccam(indeccamxml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > indactccamxml(nblignesxml) Then
                                indactccamxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).actccam(indactccamxml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > indptccamxml(nblignesxml) Then
                                indptccamxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).ptccam(indptccamxml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > indassccamxml(nblignesxml) Then
                                indassccamxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).assccam(indassccamxml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > indreccamxml(nblignesxml) Then
                                indreccamxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).reccam(indreccamxml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > indscccamxml(nblignesxml) Then
                                indscccamxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).scccam(indscccamxml(nblignesxml))
                            End If
                            If indactexml(nblignesxml) > indmodccamxml(nblignesxml) Then
                                indmodccamxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).modCCAM(indmodccamxml(nblignesxml))
                            End If

                        Case "ACTESLIGNEACTELDETAILDETAIL"
                            inddetailxml(nblignesxml) += 1
                            ReDim Preserve saisiexml(nblignesxml).detail(inddetailxml(nblignesxml))
                            saisiexml(nblignesxml).detail(inddetailxml(nblignesxml)) = Trim(strxml)

                        Case "ACTESLIGNEACTELDETAILPRIX"
                            ' This shares indprixxml and the prix array with ACTESLIGNEACTEPRIX
                            ' and uses the same numeric test.
                            If IsNumeric(strxml) Then
                                indprixxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).prix(indprixxml(nblignesxml))
                                saisiexml(nblignesxml).prix(indprixxml(nblignesxml)) = strxml
                            End If

                        Case "ACTESLIGNEACTELDETAILQD"
                            ' QD and CP are appended without any format check. Each value takes
                            ' the next slot, so one value per act keeps them aligned with acte.
                            indqdxml(nblignesxml) += 1
                            ReDim Preserve saisiexml(nblignesxml).qd(indqdxml(nblignesxml))
                            saisiexml(nblignesxml).qd(indqdxml(nblignesxml)) = Trim(strxml)
                        Case "ACTESLIGNEACTELDETAILCP"
                            indcpxml(nblignesxml) += 1
                            ReDim Preserve saisiexml(nblignesxml).cp(indcpxml(nblignesxml))
                            saisiexml(nblignesxml).cp(indcpxml(nblignesxml)) = Trim(strxml)

                        Case "ACTESLIGNEACTELDETAILQTE"
                            ' IsNumeric guards QTE, PU, TAUXR, EP and FORMULE. A rejected value
                            ' does not move its counter, and its slot is filled by the padding at
                            ' the next act.
                            If IsNumeric(strxml) Then
                                indqtexml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).qte(indqtexml(nblignesxml))
                                saisiexml(nblignesxml).qte(indqtexml(nblignesxml)) = Trim(strxml)
                            End If
                        Case "ACTESLIGNEACTELDETAILPU"
                            If IsNumeric(strxml) Then
                                indpuxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).pu(indpuxml(nblignesxml))
                                saisiexml(nblignesxml).pu(indpuxml(nblignesxml)) = Trim(strxml)
                            End If
                        Case "ACTESLIGNEACTELDETAILTAUXR"
                            If IsNumeric(strxml) Then
                                indtauxrxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).tauxr(indtauxrxml(nblignesxml))
                                saisiexml(nblignesxml).tauxr(indtauxrxml(nblignesxml)) = Trim(strxml)
                            End If
                        Case "ACTESLIGNEACTELDETAILJUST"
                            indjustxml(nblignesxml) += 1
                            ReDim Preserve saisiexml(nblignesxml).just(indjustxml(nblignesxml))
                            saisiexml(nblignesxml).just(indjustxml(nblignesxml)) = Trim(strxml)

                        Case "ACTESLIGNEACTELDETAILRMO"
                            indrmoxml(nblignesxml) += 1
                            ReDim Preserve saisiexml(nblignesxml).rmo(indrmoxml(nblignesxml))
                            saisiexml(nblignesxml).rmo(indrmoxml(nblignesxml)) = Trim(strxml)

                        Case "ACTESLIGNEACTELDETAILEP"
                            If IsNumeric(strxml) Then
                                indepxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).ep(indepxml(nblignesxml))
                                saisiexml(nblignesxml).ep(indepxml(nblignesxml)) = Trim(strxml)
                            End If
                        Case "ACTESLIGNEACTELDETAILDATEP"
                            ' DATEP is kept only when IsDate accepts it, and it is stored as the
                            ' trimmed original text, not as a converted date.
                            If IsDate(strxml) Then
                                inddatepxml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).datep(inddatepxml(nblignesxml))
                                saisiexml(nblignesxml).datep(inddatepxml(nblignesxml)) = Trim(strxml)
                            End If
                        Case "ACTESLIGNEACTELDETAILFORMULE"
                            If IsNumeric(strxml) Then
                                indformulexml(nblignesxml) += 1
                                ReDim Preserve saisiexml(nblignesxml).formule(indformulexml(nblignesxml))
                                saisiexml(nblignesxml).formule(indformulexml(nblignesxml)) = Trim(strxml)
                            End If

                        Case "ACTESLIGNEACTELDETAILACTCCAM"
                            ' These CCAM values overwrite the slot of the most recent act instead
                            ' of appending. A repeated element for one act replaces the earlier
                            ' value, and a non-numeric one leaves the slot as it was.
                            If IsNumeric(strxml) Then
                                saisiexml(nblignesxml).actccam(indactccamxml(nblignesxml)) = Trim(strxml)
                            End If
                        Case "ACTESLIGNEACTELDETAILPTCCAM"
                            If IsNumeric(strxml) Then
                                saisiexml(nblignesxml).ptccam(indptccamxml(nblignesxml)) = Trim(strxml)
                            End If
                        Case "ACTESLIGNEACTELDETAILASSCCAM"
                            If IsNumeric(strxml) Then
                                saisiexml(nblignesxml).assccam(indassccamxml(nblignesxml)) = Trim(strxml)
                            End If
                        ' Select Case does not fall through, so RECCAM, SCCCCAM and MODCCAM each
                        ' have their own assignment.
                        Case "ACTESLIGNEACTELDETAILRECCAM"
                            ' RECCAM, SCCCCAM and MODCCAM have no numeric test, so any text, empty
                            ' included, is written to the current act's slot.
                            saisiexml(nblignesxml).reccam(indreccamxml(nblignesxml)) = Trim(strxml)
                        Case "ACTESLIGNEACTELDETAILSCCCCAM"
                            saisiexml(nblignesxml).scccam(indscccamxml(nblignesxml)) = Trim(strxml)
                        Case "ACTESLIGNEACTELDETAILMODCCAM"
                            saisiexml(nblignesxml).modCCAM(indmodccamxml(nblignesxml)) = Trim(strxml)
                    End Select
                    ' Clearing the buffer here means that, up to the next '>', it collects only
                    ' the tag name.
                    strxml = ""
                Case ">"
                    ' nombalise is everything between '<' (or '/') and '>', upper-cased.
                    ' Attributes or spaces inside the tag therefore become part of the name.
                    nombalise = UCase(strxml)
                    If balisefin Then
                        If dansbalise <> "" Then
                            ' A closing tag removes as many characters from the end of the path as
                            ' its name has, without comparing them. With path IDFSEDATEFSE and
                            ' </DateFse>, seven characters go and IDFSE remains. A name longer
                            ' than the path leaves the path as is.
                            dansbalise = If(Len(dansbalise) >= Len(nombalise), Left(dansbalise, Len(dansbalise) - Len(nombalise)), dansbalise)
                        End If
                    Else
                        ' An opening tag appends its name: path IDFSE followed by <DatePj> becomes
                        ' IDFSEDATEPJ.
                        dansbalise = dansbalise & nombalise
                    End If

                    ' Both flags are reset so that text after '>' counts as element content and
                    ' the next tag starts out as an opening tag.
                    bec = False
                    balisefin = False
                    strxml = ""

                Case "/"
                    ' bec is only True between "<" and ">", so a slash there marks a closing tag,
                    ' or a self-closing one whose name, never added to the path, is dropped here.
                    ' Anywhere else the slash is kept as text, which is what lets values such as
                    ' dd/MM/yyyy dates through.
                    If bec Then
                        balisefin = True
                        ' The buffer is cleared so that, in a closing tag, it gathers only the
                        ' name that follows the slash.
                        strxml = ""
                    Else
                        strxml = strxml & carxml
                    End If
                Case Else
                    ' Every other character is added to the buffer, whether it is element text or
                    ' part of a tag name. The next '<' or '>' decides which of the two it becomes.
                    strxml = strxml & carxml
            End Select
        Loop
    End Sub

End Module
End Namespace
