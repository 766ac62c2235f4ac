' Appends accounting lines for a care sheet's acts and payments to a comma-separated exchange
' file, and returns -1 when everything is written or 0 when it stops early or fails. savag2035
' builds an invoice reference, resolves and checks the exchange file path, then picks one of two
' layouts: a detailed one (one line per act, then one per payment and per third-party share) or a
' single summary line. The choice depends on the act count, the payer count and a
' carried-over-payment flag. It reads shared module state (the invoice facfse, the entered acts
' saisiefse, the payments mreglement, amounts such as montantr1910) and ini options from tcecini,
' and it increments qtepai2035 itself. ouvriragccam supplies the parameterized lookup that maps
' CCAM codes to account codes.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace ZenveLio
Partial Public Module mag2035


    '----------------------------------------------------------------------------------------------------------------------------------
    '                    Sauvegarde dans ag2035
    '----------------------------------------------------------------------------------------------------------------------------------
    'function exportree dans un fichier REGLEMENT STANDART

    Public Function savag2035(ByVal params As parametresSauvegardeReglement, ByRef optionsave As Short) As Short

        ' The function returns -1 after all lines are written. It returns 0 when optionsave 1
        ' meets third-party payment, when no exchange path is configured, when the user keeps an
        ' existing export, or after an error. retour is never assigned, so it also yields 0.
        ' optionsave is only read, although it is passed ByRef.
        Dim retour As Short, prestes As Short, prestfse As Short
        Dim montantpaye As String
        Dim nbprestations As Short
        ' These strings are the columns of every output line and are shared by all lines written,
        ' so a value set for one line stays for the next unless reassigned. ag2035affnompaye and
        ' ag2035affproftype are never assigned and stay empty.
        Dim i As String = "", n As String = "", ag2035affprofil As String = "", ag2035affproftype As String = "", ag2035affnompaye As String = ""
        Dim typetp As String = "", codeOrganismeCentre As String = "", modereg As String = "", organismepai As String = ""
        Dim tauxremb As String = "", datefacture2035 As String = "", typeaffaire As String = "", idf As String = "", banque As String = ""
        Dim montantPatient As String = "", montant2035 As String = "", montant_regle As String = "", ag2035affdescr4 As String = ""
        Dim ipaiement As Short
        Dim devise As String = "", datedifpai As String = "", titrecaption As String = ""
        Dim msgversdiaclair As String
        Dim typemsg As Short
        Dim reponse As Integer
        Dim reportpresent As Boolean
        Dim montantsaisifse As Double
        Dim baseremb As Single
        Dim reqaccam As String
        Dim recaccam As DAO.Recordset
        Dim montantdeja As Double
        Dim erreur As Integer

        '***********************************
        'le numero de facture est la reference
        '*************************************
        If optionsave = 1 Then

            ' optionsave 1 tags lines with the fixed reference FSMT and accepts only patient
            ' payment. Any third-party flag aborts with a message before the file is touched.
            typeaffaire = "FSMT"

            If params.tpAmo Or params.tpComp Then
                MsgBox("Pas de feuille de soins en mode tiers payant pour ce mode" & Chr(10) & Chr(13) & "Le montant n'a pas été transféré dans Ag2035")
                savag2035 = 0
                Exit Function
            End If

        Else

            ' The reference comes from the sheet number. 4321 gives FSE4321, while 12345678 is
            ' formatted and then cut to its last seven digits, giving F2345678, so both fit the 8
            ' characters the reference column keeps.
            If facfse.ident.nofse(1) < 100000 Then
                typeaffaire = "FSE" & VB6.Format(facfse.ident.nofse(1), "####0")
            Else
                typeaffaire = "F" & Right(VB6.Format(facfse.ident.nofse(1), "########0"), 7)
            End If
        End If

        '********************************************************************************************************
        'RECHERCHE UNE REFERENCE SUR LE DOSSIER DEFAUT
        '********************************************************************************************************
        If GetPrivateProfileint("options", "agrefman", 0, tcecini) = 1 Then
            ' With agrefman on, the user's reference replaces the computed one, including FSMT,
            ' and is cut to 8 characters: a 12-character reference keeps characters 1 to 8.
            If Len(params.reference) < 9 Then
                typeaffaire = params.reference
            Else
                typeaffaire = Left(params.reference, 8)
            End If
        End If

        ' Si le fichier n'existe pas, on sort
        ' Sinon controle du contenu du fichier d'échange
        If varag2035b = "" Then
            savag2035 = retour
            Exit Function
        ElseIf varag2035c = "" Then
            varag2035c = Left(varag2035b, Len(varag2035b) - 10) & "ag2035.ag"
        ElseIf Right(varag2035c, 1) = "\" Then
            varag2035c = varag2035c & "ag2035.ag"
        End If

        If Dir(varag2035c, FileAttribute.Normal) <> "" And varag2035c <> "" Then
            ' The binary open is only used to read the final byte: FileGet at position LOF reads
            ' the byte at the last 1-based offset. A final byte of 26 means an export result must
            ' be deleted before appending. Refusing exits with 0 and leaves the file as it is.
            FileOpen(1, varag2035c, OpenMode.Binary, , , 1)
            Dim longueurFichier As Integer
            longueurFichier = LOF(1)
            If longueurFichier > 0 Then
                Dim byteSortieExport As Byte
                FileGet(1, byteSortieExport, longueurFichier)
                FileClose(1)
                If byteSortieExport = 26 Then
                    titrecaption = "Attention"
                    msgversdiaclair = "Le fichier d'échange Ag2035 contient le resultat d'un export." & Chr(10) & Chr(13)
                    msgversdiaclair = msgversdiaclair & "Voulez vous l'effacer pour enregistrer ?"
                    typemsg = MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation
                    reponse = MsgBox(msgversdiaclair, typemsg, titrecaption)
                    If reponse = MsgBoxResult.Yes Then
                        Kill(varag2035c)
                    Else
                        Exit Function
                    End If
                End If
            Else
                ' An empty file is closed without a prompt and then appended to.
                FileClose(1)
            End If
        End If

        ' qtepai2035 is module state that this call increments for each third-party share. It can
        ' therefore exceed 1 here and force the detailed layout, and it is not reset in this
        ' function.
        If params.tpAmo And montantr1910 > 0 Then qtepai2035 = qtepai2035 + 1
        If params.tpComp Then qtepai2035 = qtepai2035 + 1

        n = "A"

        ' devise is a String given the number 2, which Option Strict Off converts to "2". n stays
        ' A on every line.
        montant_regle = "0.00" : tauxremb = "1.0" : devise = 2

        ' With agrefman on, the reference column holds the user's reference, so the sheet number
        ' goes into the description instead. The description is cut to 36 characters when written.
        If GetPrivateProfileint("options", "agrefman", 0, tcecini) = 1 Then
            ag2035affdescr4 = (params.nomCompletPatient & " / FSE" & VB6.Format(facfse.ident.nofse(1), "#####0"))
        Else
            ag2035affdescr4 = params.nomCompletPatient
        End If

        ' From here on any runtime error jumps to erropen2035, which closes file number 1 and
        ' returns 0. Errors in the path checks above are not routed there.
        On Error GoTo erropen2035
        ' Only the last payment's amount survives in montantPatient. The single-line layout uses
        ' it when no branch replaces it. The Mid assignment overwrites the third character from
        ' the end with a dot, so a locale separator becomes a dot: 12,50 turns into 12.50.
        For ipaiement = 1 To mreglement.ereglement.nbpai
            montantpaye = VB6.Format(mreglement.ereglement.pai(ipaiement).montantpaye, "######0.00")
            Mid(montantpaye, Len(montantpaye) - 2, 1) = "."
            montantPatient = montantpaye
        Next

        nbprestations = qteact2035

        '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        'ici je faire une condition pour savoir ou aller chercher les montants
        'soit dans la facture saisie soit quand on reporte le reglement
        '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        If nbprestations > 1 Or qtepai2035 > 1 Or reportmontant2035 Then
            ' A carried-over payment is a payment with typetp 99. If the flag is set but no such
            ' payment remains, the flag is cleared along with the module's amount and currency to
            ' carry.
            If reportmontant2035 Then
                reportpresent = False
                For ipaiement = 1 To mreglement.ereglement.nbpai
                    If mreglement.ereglement.pai(ipaiement).typetp = 99 Then reportpresent = True
                Next ipaiement
                If reportpresent = False Then
                    'On initialise les montant à reporter
                    reportmontant2035 = False : mreglement.montantareporter = 0 : mreglement.monnaieareporter = ""
                End If
            End If

            datefacture2035 = Trim(VB6.Format(params.dateFeuilleDeSoins, "dd/mm/yy"))
            ' All act lines share these third-party settings: class 9, type 90, the ag_tiers2035
            ' payer and mode GRAP. Profile T marks the detailed layout.
            modereg = "GRAP" : i = "9" : typetp = "90" : organismepai = ag_tiers2035 : codeOrganismeCentre = "0"
            ag2035affprofil = "T"

            '''''''''''Formatage de la suite des lignes d actes
            FileOpen(1, varag2035c, OpenMode.Append, , , -1)
            ' saisiefse is scanned from index 0 up to the first entry without an act code, so
            ' entries after a blank one are never exported.
            For prestfse = 0 To MAX_LIGNES
                If saisiefse(prestfse).prestasaisie = "" Then Exit For

                datefacture2035 = Trim(VB6.Format(saisiefse(prestfse).datesaisie, "dd/mm/yy"))

                ' With agactsaisie on, each entered act gives one line summing paid amounts and
                ' bases of its linked prestations, stopping at the first blank one. For example,
                ' paid 25 and 10 with bases 17.50 and 7 give 35.00. When agaut is also on, the
                ' settled amount is 35 − 24.50 = 10.50.
                If GetPrivateProfileint("options", "agactsaisie", 0, tcecini) = 1 Then
                    idf = Trim(saisiefse(prestfse).prestasaisie) & ag_prf2035
                    tauxremb = "1.0"
                    montantsaisifse = 0 : baseremb = 0

                    For prestes = 0 To MAX_LIGNES
                        If facfse.prest(saisiefse(prestfse).prestfac(prestes)).presta_Renamed = "" Then Exit For
                        montantsaisifse = montantsaisifse + facfse.prest(saisiefse(prestfse).prestfac(prestes)).montantpaye
                        baseremb = baseremb + facfse.prest(saisiefse(prestfse).prestfac(prestes)).baseremb
                    Next prestes

                    montantpaye = VB6.Format(montantsaisifse, "########0.00")
                    Mid(montantpaye, Len(montantpaye) - 2, 1) = "."
                    montant2035 = montantpaye

                    ' The settled amount is filled only when agaut is on and something was paid.
                    ' Otherwise the column carries 0.00.
                    If GetPrivateProfileint("options", "agaut", 0, tcecini) = 1 And montantsaisifse <> 0 Then
                        montant_regle = VB6.Format(montantsaisifse - baseremb, "######0.00")
                    Else
                        montant_regle = "0.00"
                    End If

                    Mid(montant_regle, Len(montant_regle) - 2, 1) = "."

                    ' Each line has 19 comma-separated columns: text quoted, amounts unquoted,
                    ' each cut with Left to its width. The 18th column, the cash date, is empty on
                    ' act lines.
                    PrintLine(1, """" & Left(datefacture2035, 8) & """,""" & Left(typetp, 2) & """,""" & Left(i, 1) & """," & Left(montant2035, 10) & "," & Left(codeOrganismeCentre, 3) & ",""" & Left(ag2035affdescr4, 36) & """,""" & Left(typeaffaire, 8) & """,""" & Left(n, 1) & """,""" & Left(idf, 8) & """," & Left(montant_regle, 10) & ",""" & Left(organismepai, 4) & """,""" & Left(Trim(modereg), 8) & """," & Left(tauxremb, 8) & ",""" & Left(ag2035affnompaye, 1) & """,""" & Left(banque, 8) & """,""" & Left(ag2035affprofil, 1) & """,""" & Left(ag2035affproftype, 1) & """,,""" & Left(devise, 1) & """")
                Else

                    ' Without agactsaisie, each linked prestation gets its own line. Unlike the
                    ' summing loop, blank prestations are skipped rather than ending the scan,
                    ' which runs to MAX_LIGNES. With ignoreactesparcours on, prestations flagged
                    ' by indicateurdeparcours are skipped too.
                    For prestes = 0 To MAX_LIGNES

                        If GetPrivateProfileint("general", "ignoreactesparcours", 0, tcecini) = 1 And indicateurdeparcours(Trim(facfse.prest(saisiefse(prestfse).prestfac(prestes)).presta_Renamed)) Then
                            ' on ne prend pas cette presta en compte car c'est une presta de parcours de soins
                        ElseIf facfse.prest(saisiefse(prestfse).prestfac(prestes)).presta_Renamed <> "" Then
                            montantpaye = VB6.Format(facfse.prest(saisiefse(prestfse).prestfac(prestes)).montantpaye, "########0.00")

                            Mid(montantpaye, Len(montantpaye) - 2, 1) = "."
                            montant2035 = montantpaye

                            ' The rate is the quantity times arrondi1 of coefficient over divisor,
                            ' shown with one decimal. The Mid on the second-last character forces
                            ' a dot, so a product of 3 becomes 3.0.
                            tauxremb = VB6.Format(facfse.prest(saisiefse(prestfse).prestfac(prestes)).quantite * arrondi1(facfse.prest(saisiefse(prestfse).prestfac(prestes)).coefficient / facfse.prest(saisiefse(prestfse).prestfac(prestes)).diviseur), "#####0.0")

                            Mid(tauxremb, Len(tauxremb) - 1, 1) = "."

                            ' ag_optccam2035 picks the account code. Option 0 keeps a CCAM code
                            ' bare and suffixes other codes with ag_prf2035. Option 1 uses the
                            ' grouping code for CCAM. Option 2 looks the code up in agccam for its
                            ' codeag, falling back to the grouping code. Any other value keeps the
                            ' previous line's idf.
                            Select Case ag_optccam2035

                                Case 0 'ccam
                                    If facfse.prest(saisiefse(prestfse).prestfac(prestes)).prestaCCAM Then
                                        idf = facfse.prest(saisiefse(prestfse).prestfac(prestes)).presta_Renamed
                                    Else
                                        idf = facfse.prest(saisiefse(prestfse).prestfac(prestes)).presta_Renamed & ag_prf2035
                                    End If
                                Case 1 'regroupement
                                    If facfse.prest(saisiefse(prestfse).prestfac(prestes)).prestaCCAM Then
                                        idf = facfse.prest(saisiefse(prestfse).prestfac(prestes)).regroupementCCAM & ag_prf2035
                                    Else
                                        idf = facfse.prest(saisiefse(prestfse).prestfac(prestes)).presta_Renamed & ag_prf2035
                                    End If

                                Case 2 'ag ccam
                                    If facfse.prest(saisiefse(prestfse).prestfac(prestes)).prestaCCAM Then
                                        reqaccam = "PARAMETERS pccam Text ( 255 ); select * from agccam where ccam=[pccam]"
                                        recaccam = ouvriragccam(reqaccam, facfse.prest(saisiefse(prestfse).prestfac(prestes)).presta_Renamed)
                                        ' A recordset at both EOF and BOF is empty, which is how a
                                        ' missing agccam row is detected. It is closed here
                                        ' because ouvriragccam leaves that to the caller.
                                        If recaccam.EOF And recaccam.BOF Then
                                            idf = facfse.prest(saisiefse(prestfse).prestfac(prestes)).regroupementCCAM & ag_prf2035
                                        Else
                                            idf = videsinull(recaccam.Fields("codeag")) & ag_prf2035
                                        End If
                                        recaccam.Close()
                                        recaccam = Nothing
                                    Else
                                        idf = facfse.prest(saisiefse(prestfse).prestfac(prestes)).presta_Renamed & ag_prf2035
                                    End If

                            End Select

                            If GetPrivateProfileint("options", "agaut", 0, tcecini) = 1 And facfse.prest(saisiefse(prestfse).prestfac(prestes)).montantpaye <> 0 Then
                                montant_regle = VB6.Format(facfse.prest(saisiefse(prestfse).prestfac(prestes)).montantpaye - facfse.prest(saisiefse(prestfse).prestfac(prestes)).baseremb, "######0.00")
                            Else
                                montant_regle = "0.00"
                            End If

                            Mid(montant_regle, Len(montant_regle) - 2, 1) = "."

                            ' Act lines take their currency from devisetarif: 0 gives 1, and any
                            ' other value gives 2.
                            If devisetarif = 0 Then
                                devise = "1"
                            Else
                                devise = "2"
                            End If

                            ag2035affprofil = "T"
                            PrintLine(1, """" & Left(datefacture2035, 8) & """,""" & Left(typetp, 2) & """,""" & Left(i, 1) & """," & Left(montant2035, 10) & "," & Left(codeOrganismeCentre, 3) & ",""" & Left(ag2035affdescr4, 36) & """,""" & Left(typeaffaire, 8) & """,""" & Left(n, 1) & """,""" & Left(idf, 8) & """," & Left(montant_regle, 10) & ",""" & Left(organismepai, 4) & """,""" & Left(Trim(modereg), 8) & """," & Left(tauxremb, 8) & ",""" & Left(ag2035affnompaye, 1) & """,""" & Left(banque, 8) & """," & Left(ag2035affprofil, 1) & ",""" & Left(ag2035affproftype, 1) & """,,""" & Left(devise, 1) & """")
                        End If
                    Next prestes

                End If
            Next prestfse
            FileClose(1)

            ' Payment lines carry no settled amount, so the value left by the last act line is
            ' reset.
            montant_regle = "0.00"
            FileOpen(1, varag2035c, OpenMode.Append, , , -1)
            ' With no payment and no third-party share, a single zero-amount REG line with class 9
            ' is still written on the ag_comptee2035 account.
            If mreglement.ereglement.nbpai = 0 And qtepai2035 = 0 Then
                montantpaye = VB6.Format(0, "######0.00")
                Mid(montantpaye, Len(montantpaye) - 2, 1) = "."
                montantPatient = montantpaye
                devise = "2"
                datefacture2035 = Trim(VB6.Format(params.dateFeuilleDeSoins, "dd/mm/yy"))
                idf = "REG"
                modereg = "" : banque = "" : datedifpai = ""
                typetp = "01" : organismepai = ag_comptee2035 : codeOrganismeCentre = "100"
                tauxremb = "1.0"
                i = "9"
                PrintLine(1, """" & Left(datefacture2035, 8) & """,""" & Left(typetp, 2) & """,""" & Left(i, 1) & """," & Left(montantPatient, 10) & "," & Left(codeOrganismeCentre, 3) & ",""" & Left(ag2035affdescr4, 36) & """,""" & Left(typeaffaire, 8) & """,""" & Left(n, 1) & """,""" & Left(idf, 8) & """," & Left(montant_regle, 10) & ",""" & Left(organismepai, 4) & """,""" & Left(Trim(modereg), 8) & """," & Left(tauxremb, 8) & ",""" & Left(ag2035affnompaye, 1) & """,""" & Left(banque, 8) & """,""" & Left(ag2035affprofil, 1) & """,""" & Left(ag2035affproftype, 1) & """,""" & Trim(datedifpai) & """,""" & Left(devise, 1) & """")
            Else
                ' One REG line is written per payment, skipping carried-over ones marked 99. Every
                ' line reads its currency from the first payment: E gives 2, anything else gives
                ' 1.
                For ipaiement = 1 To mreglement.ereglement.nbpai
                    If mreglement.ereglement.pai(ipaiement).typetp <> 99 Then
                        montantpaye = VB6.Format(mreglement.ereglement.pai(ipaiement).montantpaye, "######0.00")
                        Mid(montantpaye, Len(montantpaye) - 2, 1) = "."
                        montantPatient = montantpaye

                        ' Without agrefman, a non-blank reference is prefixed to the patient name.
                        ' This description then stays for later lines unless reset.
                        If GetPrivateProfileint("options", "agrefman", 0, tcecini) = 0 Then
                            If Trim(params.reference) <> "" Then
                                ag2035affdescr4 = (Trim(params.reference) & " / " & params.nomCompletPatient)
                            End If
                        End If

                        Select Case mreglement.ereglement.pai(1).monnaie
                            Case "E"
                                devise = "2"
                            Case Else
                                devise = "1"
                        End Select

                        datefacture2035 = Trim(VB6.Format(params.dateFeuilleDeSoins, "dd/mm/yy"))
                        idf = "REG"
                        banque = "" : datedifpai = ""
                        ' A nonzero typetp is a third-party payment, and codes 1 to 5 set class 9,
                        ' type 90, a payer and a mode. Codes 2 and 3 take the mode from codetpamo
                        ' or codetpcomp when gerecodetpamo or gerecodetpcomp is on. Any other code
                        ' keeps the previous line's values.
                        If mreglement.ereglement.pai(ipaiement).typetp <> 0 Then
                            Select Case mreglement.ereglement.pai(ipaiement).typetp
                                Case 1
                                    i = "9" : typetp = "90" : organismepai = ag_comptee2035 : codeOrganismeCentre = "0"
                                    modereg = "DIF"
                                Case 2
                                    i = "9" : typetp = "90" : organismepai = ag_tiers2035 : codeOrganismeCentre = "0"
                                    If GetPrivateProfileint("options", "gerecodetpamo", 0, tcecini) = 0 Then
                                        modereg = "CPAM"
                                    Else
                                        modereg = codetpamo(params.regime, params.caisse, params.centre)
                                    End If
                                Case 3
                                    i = "9" : typetp = "90" : organismepai = ag_mut2035 : codeOrganismeCentre = "0"
                                    If GetPrivateProfileint("options", "gerecodetpcomp", 0, tcecini) = 0 Then
                                        modereg = "CPAM"
                                    Else
                                        modereg = codetpcomp(facfse.ident.cc.modegestion, params.regime, params.caisse, params.centre)
                                    End If
                                Case 4
                                    i = "9" : typetp = "90" : organismepai = ag_tiers2035 : codeOrganismeCentre = "0"
                                    modereg = "AMG"
                                Case 5
                                    i = "9" : typetp = "90" : organismepai = ag_tiers2035 : codeOrganismeCentre = "0"
                                    modereg = "DIF"
                            End Select
                        Else
                            ' A zero typetp is a patient payment on ag_comptee2035 with centre
                            ' 100. Method 0 gives class 0, method 3 gives class 7, and any other
                            ' method gives class 6. Bank code and cash date are filled only when
                            ' params.libelleBanque is non-empty, and the date only if datenc
                            ' parses as a date.
                            modereg = ""
                            If mreglement.ereglement.pai(ipaiement).modereg = 0 Then
                                i = "0"
                            ElseIf mreglement.ereglement.pai(ipaiement).modereg = 3 Then
                                i = "7"
                            Else
                                'Ici reglement par cheque
                                i = "6"
                                If params.libelleBanque <> "" Then
                                    banque = mreglement.ereglement.pai(ipaiement).codbanq
                                    If IsDate(mreglement.ereglement.pai(ipaiement).datenc) Then
                                        datedifpai = mreglement.ereglement.pai(ipaiement).datenc
                                    Else
                                        datedifpai = ""
                                    End If
                                Else
                                    banque = ""
                                End If
                            End If
                            typetp = "01" : organismepai = ag_comptee2035 : codeOrganismeCentre = "100"
                        End If
                        tauxremb = "1.0"
                        ag2035affprofil = "T"
                        ' Payment lines put the cash date in the 18th column, which stays empty
                        ' unless a cheque set it.
                        PrintLine(1, """" & Left(datefacture2035, 8) & """,""" & Left(typetp, 2) & """,""" & Left(i, 1) & """," & Left(montantPatient, 10) & "," & Left(codeOrganismeCentre, 3) & ",""" & Left(ag2035affdescr4, 36) & """,""" & Left(typeaffaire, 8) & """,""" & Left(n, 1) & """,""" & Left(idf, 8) & """," & Left(montant_regle, 10) & ",""" & Left(organismepai, 4) & """,""" & Left(Trim(modereg), 8) & """," & Left(tauxremb, 8) & ",""" & Left(ag2035affnompaye, 1) & """,""" & Left(banque, 8) & """," & Left(ag2035affprofil, 1) & ",""" & Left(ag2035affproftype, 1) & """,""" & Trim(datedifpai) & """,""" & Left(devise, 1) & """")
                    End If
                Next ipaiement
            End If
            FileClose(1)

            ' The compulsory-share amount montantr1910 gets its own third-party REG line on the
            ' ag_tiers2035 payer, appended in a further session.
            If params.tpAmo And montantr1910 <> 0 Then
                montantpaye = VB6.Format(montantr1910, "######0.00")
                Mid(montantpaye, Len(montantpaye) - 2, 1) = "."
                montantPatient = montantpaye
                datefacture2035 = Trim(VB6.Format(params.dateFeuilleDeSoins, "dd/mm/yy"))
                idf = "REG"
                i = "9" : typetp = "90" : organismepai = ag_tiers2035 : codeOrganismeCentre = "0"
                banque = ""
                If GetPrivateProfileint("options", "gerecodetpamo", 0, tcecini) = 0 Then
                    modereg = "CPAM"
                Else
                    modereg = codetpamo(params.regime, params.caisse, params.centre)
                End If
                ' Without agrefman, any reference prefix added in the payment loop is dropped, and
                ' the description returns to the patient name.
                If GetPrivateProfileint("options", "agrefman", 0, tcecini) = 0 Then
                    If Trim(params.reference) <> "" Then
                        ag2035affdescr4 = params.nomCompletPatient
                    End If
                End If
                tauxremb = "1.0"
                If devisetarif = 0 Then
                    devise = "1"
                Else
                    devise = "2"
                End If
                FileOpen(1, varag2035c, OpenMode.Append, , , -1)
                ag2035affprofil = "T"
                PrintLine(1, """" & Left(datefacture2035, 8) & """,""" & Left(typetp, 2) & """,""" & Left(i, 1) & """," & Left(montantPatient, 10) & "," & Left(codeOrganismeCentre, 3) & ",""" & Left(ag2035affdescr4, 36) & """,""" & Left(typeaffaire, 8) & """,""" & Left(n, 1) & """,""" & Left(idf, 8) & """," & Left(montant_regle, 10) & ",""" & Left(organismepai, 4) & """,""" & Left(Trim(modereg), 8) & """," & Left(tauxremb, 8) & ",""" & Left(ag2035affnompaye, 1) & """,""" & Left(banque, 8) & """," & Left(ag2035affprofil, 1) & ",""" & Left(ag2035affproftype, 1) & """,,""" & Left(devise, 1) & """")
                FileClose(1)
            End If

            ' The currency comes from devisetarif, as on the AMO line.
            If params.tpComp And montantc1910 <> 0 Then
                ' The complementary share montantc1910 is written the same way on the ag_mut2035
                ' payer. Its description keeps whatever the previous line left.
                montantpaye = VB6.Format(montantc1910, "######0.00")
                Mid(montantpaye, Len(montantpaye) - 2, 1) = "."
                montantPatient = montantpaye
                datefacture2035 = Trim(VB6.Format(params.dateFeuilleDeSoins, "dd/mm/yy"))
                idf = "REG"
                i = "9" : typetp = "90" : organismepai = ag_mut2035 : codeOrganismeCentre = "0"
                banque = ""
                If GetPrivateProfileint("options", "gerecodetpcomp", 0, tcecini) = 0 Then
                    modereg = "CPAM"
                Else
                    modereg = codetpcomp(facfse.ident.cc.modegestion, params.regime, params.caisse, params.centre)
                End If
                tauxremb = "1.0"
                If devisetarif = 0 Then
                    devise = "1"
                Else
                    devise = "2"
                End If
                FileOpen(1, varag2035c, OpenMode.Append, , , -1)
                ag2035affprofil = "T"
                PrintLine(1, """" & Left(datefacture2035, 8) & """,""" & Left(typetp, 2) & """,""" & Left(i, 1) & """," & Left(montantPatient, 10) & "," & Left(codeOrganismeCentre, 3) & ",""" & Left(ag2035affdescr4, 36) & """,""" & Left(typeaffaire, 8) & """,""" & Left(n, 1) & """,""" & Left(idf, 8) & """," & Left(montant_regle, 10) & ",""" & Left(organismepai, 4) & """,""" & Left(Trim(modereg), 8) & """," & Left(tauxremb, 8) & ",""" & Left(ag2035affnompaye, 1) & """,""" & Left(banque, 8) & """," & Left(ag2035affprofil, 1) & ",""" & Left(ag2035affproftype, 1) & """,,""" & Left(devise, 1) & """")
                FileClose(1)
            End If

        Else
            ' The single-line layout sums up the whole sheet as one line with profile F. Its
            ' account code comes from the first entered act and its first linked prestation.
            datefacture2035 = Trim(VB6.Format(params.dateFeuilleDeSoins, "dd/mm/yy"))

            ag2035affprofil = ""
            If GetPrivateProfileint("options", "agactsaisie", 0, tcecini) = 1 Then
                ' With agactsaisie on, the entered code is used without the ag_prf2035 suffix that
                ' the detailed layout adds.
                idf = Trim(saisiefse(0).prestasaisie)
            Else
                Select Case ag_optccam2035
                    Case 0 'ccam
                        If facfse.prest(saisiefse(0).prestfac(0)).prestaCCAM Then
                            idf = facfse.prest(saisiefse(0).prestfac(0)).presta_Renamed
                        Else
                            idf = facfse.prest(saisiefse(0).prestfac(0)).presta_Renamed & ag_prf2035
                        End If
                    Case 1 'regroupement
                        If facfse.prest(saisiefse(0).prestfac(0)).prestaCCAM Then
                            idf = facfse.prest(saisiefse(0).prestfac(0)).regroupementCCAM & ag_prf2035
                        Else
                            idf = facfse.prest(saisiefse(0).prestfac(0)).presta_Renamed & ag_prf2035
                        End If
                    Case 2 'accam
                        If facfse.prest(saisiefse(0).prestfac(0)).prestaCCAM Then
                            reqaccam = "PARAMETERS pccam Text ( 255 ); select * from agccam where ccam=[pccam]"
                            ' prestfse and prestes are never assigned on this branch, so both are
                            ' still 0 and this looks up the same first prestation.
                            recaccam = ouvriragccam(reqaccam, facfse.prest(saisiefse(prestfse).prestfac(prestes)).presta_Renamed)
                            If recaccam.EOF And recaccam.BOF Then
                                idf = facfse.prest(saisiefse(0).prestfac(0)).regroupementCCAM & ag_prf2035
                            Else
                                idf = videsinull(recaccam.Fields("codeag")) & ag_prf2035
                            End If
                            recaccam.Close()
                            recaccam = Nothing
                        Else
                            idf = facfse.prest(saisiefse(0).prestfac(0)).presta_Renamed & ag_prf2035
                        End If
                End Select
            End If

            ' And binds tighter than Or, so the test reads: any type other than Paiement patient,
            ' or an AMO share above 0, or a complementary share above 0. A Paiement patient sheet
            ' with a 17.50 AMO share still takes this path.
            If params.typeReglement <> "Paiement patient" Or params.tpAmo And montantr1910 > 0 Or params.tpComp And montantc1910 > 0 Then
                ' Paiement différé gives DIF and Paiement patient suivant gives GRAP. Any other
                ' type leaves modereg empty, and a share below overrides it. Option Compare Text
                ' makes these comparisons ignore case.
                If Trim(params.typeReglement) = "Paiement différé" Then
                    modereg = "DIF"
                Else

                End If
                If params.typeReglement = "Paiement patient suivant" Then
                    modereg = "GRAP"
                End If

                i = "9" : typetp = "90" : organismepai = ag_tiers2035 : codeOrganismeCentre = "0"

                ' Only one share is written, and the AMO amount wins when both shares are
                ' positive. When neither share is positive, the amount stays the last payment
                ' amount from the loop near the top.
                If params.tpAmo And montantr1910 > 0 Then
                    If GetPrivateProfileint("options", "gerecodetpamo", 0, tcecini) = 0 Then
                        modereg = "CPAM"
                    Else
                        modereg = codetpamo(params.regime, params.caisse, params.centre)
                    End If

                    codeOrganismeCentre = "0"

                    montantpaye = VB6.Format(montantr1910, "######0.00")
                    Mid(montantpaye, Len(montantpaye) - 2, 1) = "."
                    montantPatient = montantpaye

                ElseIf params.tpComp And montantc1910 > 0 Then

                    If GetPrivateProfileint("options", "gerecodetpcomp", 0, tcecini) = 0 Then
                        modereg = "CPAM"
                    Else
                        modereg = codetpcomp(facfse.ident.cc.modegestion, params.regime, params.caisse, params.centre)
                    End If

                    codeOrganismeCentre = "0"

                    montantpaye = VB6.Format(montantc1910, "######0.00")
                    Mid(montantpaye, Len(montantpaye) - 2, 1) = "."
                    montantPatient = montantpaye

                End If
            Else

                ' Patient path: the class follows the first payment's method, but here the cheque
                ' bank code is filled without the libelleBanque check. A zero first payment forces
                ' class 9. No payment at all forces class 9 and a 0.00 amount.
                If mreglement.ereglement.pai(1).modereg = 0 Then
                    i = "0"
                ElseIf mreglement.ereglement.pai(1).modereg = 3 Then
                    i = "7"
                Else
                    'Ici reglement par cheque
                    i = "6"
                    ipaiement = 1
                    banque = mreglement.ereglement.pai(ipaiement).codbanq
                    If IsDate(mreglement.ereglement.pai(ipaiement).datenc) Then
                        datedifpai = mreglement.ereglement.pai(ipaiement).datenc
                    Else
                        datedifpai = ""
                    End If
                End If
                If mreglement.ereglement.pai(1).montantpaye = 0 Then i = "9"

                If mreglement.ereglement.nbpai = 0 Then
                    i = "9"
                    montantpaye = VB6.Format(0, "######0.00")
                    Mid(montantpaye, Len(montantpaye) - 2, 1) = "."
                    montantPatient = montantpaye
                End If

                typetp = "01" : organismepai = ag_comptee2035 : codeOrganismeCentre = "100"
            End If
            ' The rate uses the same first prestation, since prestfse and prestes are still 0
            ' here.
            If GetPrivateProfileint("options", "agactsaisie", 0, tcecini) = 1 Then
                tauxremb = "1.0"
            Else
                tauxremb = VB6.Format(facfse.prest(saisiefse(prestfse).prestfac(prestes)).quantite * arrondi1(facfse.prest(saisiefse(prestfse).prestfac(prestes)).coefficient / facfse.prest(saisiefse(prestfse).prestfac(prestes)).diviseur), "#####0.0")
                Mid(tauxremb, Len(tauxremb) - 1, 1) = "."
            End If

            'ici si automat on affecte le montant sinon 0
            If GetPrivateProfileint("options", "agaut", 0, tcecini) = 1 And facfse.prest(saisiefse(prestfse).prestfac(prestes)).montantpaye <> 0 Then
                If (mreglement.ereglement.pai(1).monnaie = "E" And UCase(posteuro) = "E") Or (mreglement.ereglement.pai(1).monnaie <> "E" And UCase(posteuro) <> "E") Then
                    montant_regle = VB6.Format(facfse.prest(saisiefse(prestfse).prestfac(prestes)).montantpaye - facfse.prest(saisiefse(prestfse).prestfac(prestes)).baseremb, "######0.00")
                ElseIf mreglement.ereglement.pai(1).monnaie = "E" Then
                    montantdeja = facfse.prest(saisiefse(prestfse).prestfac(prestes)).montantpaye - facfse.prest(saisiefse(prestfse).prestfac(prestes)).baseremb
                    montant_regle = VB6.Format(franceuro(montantdeja), "######0.00")
                Else
                    montantdeja = facfse.prest(saisiefse(prestfse).prestfac(prestes)).montantpaye - facfse.prest(saisiefse(prestfse).prestfac(prestes)).baseremb
                    montant_regle = VB6.Format(eurofranc(montantdeja), "######0.00")
                End If
            Else
                montant_regle = "0.00"
            End If
            Mid(montant_regle, Len(montant_regle) - 2, 1) = "."

            ' This line is appended with shared access, while the other opens here pass no share
            ' mode.
            FileOpen(1, varag2035c, OpenMode.Append, , OpenShare.Shared, -1)

            ' A non-empty modereg takes the currency from devisetarif. Otherwise it comes from the
            ' first payment, where E gives 2.
            If modereg <> "" Then
                If devisetarif = 0 Then
                    devise = "1"
                Else
                    devise = "2"
                End If
            Else
                Select Case mreglement.ereglement.pai(1).monnaie
                    Case "E"
                        devise = "2"
                    Case Else
                        devise = "1"
                End Select
            End If

            ag2035affprofil = "F"

            ' Without agrefman, a non-blank reference prefixes the description, as on the detailed
            ' payment lines.
            If GetPrivateProfileint("options", "agrefman", 0, tcecini) = 0 Then
                If Trim(params.reference) <> "" Then
                    ag2035affdescr4 = (Trim(params.reference) & " / " & params.nomCompletPatient)
                End If
            End If

            ' The 18th column carries the cheque cash date, which is empty on every other path of
            ' this branch.
            PrintLine(1, """" & Left(datefacture2035, 8) & """,""" & Left(typetp, 2) & """,""" & Left(i, 1) & """," & Left(montantPatient, 10) & "," & Left(codeOrganismeCentre, 3) & ",""" & Left(ag2035affdescr4, 36) & """,""" & Left(typeaffaire, 8) & """,""" & Left(n, 1) & """,""" & Left(idf, 8) & """," & Left(montant_regle, 10) & ",""" & Left(organismepai, 4) & """,""" & Left(Trim(modereg), 8) & """," & Left(tauxremb, 8) & ",""" & Left(ag2035affnompaye, 1) & """,""" & Left(banque, 8) & """," & Left(ag2035affprofil, 1) & ",""" & Left(ag2035affproftype, 1) & """,""" & Trim(datedifpai) & """,""" & Left(devise, 1) & """")
            FileClose(1)

        End If

        ' Reaching this point means every line was written, so -1 reports success.
        savag2035 = -1
        Exit Function

erropen2035:
        ' Both the session-open message and the generic message with the error number resume at
        ' sortie2035, and Resume also clears the pending error.
        erreur = Err.Number
        Select Case erreur
            'une session 2035 est ouverte l'utilisateur doit la fermer
            Case 3051
                MsgBox("Une session d'AG2035 est ouverte !" & vbCrLf & "Fermer cette session pour comptabiliser des actes.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Attention")
                Resume sortie2035
        End Select
        MsgBox("Lien Ag2035 Erreur n° " & Err.Number & ". impossible enregistrement!", MsgBoxStyle.Critical, "Annulé")
        Resume sortie2035

sortie2035:
        ' File number 1 is closed whichever append session was open. Lines written before the
        ' error stay in the file, while the caller receives 0.
        FileClose(1)
        savag2035 = 0
    End Function

    ''' <summary>
    ''' Builds an unnamed query, which DAO does not save in bdd, and passes the CCAM code as the
    ''' pccam parameter rather than concatenating it into the SQL. It returns a read-only snapshot
    ''' that the caller must close.
    ''' </summary>
    Private Function ouvriragccam(ByVal requete As String, ByVal codeccam As String) As DAO.Recordset
        Dim qdfccam As DAO.QueryDef
        qdfccam = bdd.CreateQueryDef("", requete)
        qdfccam.Parameters("pccam").Value = codeccam
        ouvriragccam = qdfccam.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenSnapshot)
    End Function
End Module
End Namespace
