' Checks billing entries held in saisiefse and facfse against reference tables in the bdd database
' and against the patient's care-pathway settings. chargeprestadivqual loads the rules for one
' prestation into the shared prescont record. controlebenefprest, controlenatureassurance and
' OKlimiteagepresta then read prescont, and each accepts the line when prescont.presta_Renamed
' does not hold the expected code. controle_entente_prealable keeps, in prestaentente, each act
' and coefficient pair it has already flagged. controleparcours asks the user through msgboxe and
' returns 0, -2 after an accepted warning, or -1 after Cancel. Option Compare Text makes every
' string comparison here case-insensitive, so a flag stored as "n" counts the same as "N".
Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO
Imports Teleservices

Namespace ZenveLio
Partial Public Module ssvfse
    Public questionpav As Boolean
    Public niveaupav As Short, montantPAV As Double
    Public forcagemontantaindiquer As Boolean
    Public repcomplementaireseparee As Integer
    Public dernieremiseenforme As Boolean
    Public forcagePanachageProtheseDentaire As Boolean = False
    Public specialwarning140 As Boolean
    Public questionentente_Renamed, questionARMATEUR, questionTPAMO, questionTPAMOFINDROITS, questionserieSMG, questionDA, questionDM As Short
    ''' <summary>
    ''' Dimensioned with upper bounds 2 and 201, so each dimension has one more slot than its bound
    ''' (0 to 2 and 0 to 201).
    ''' </summary>
    Public corr_prest(2, 201) As Short
    Public domainedefaut As String
    ''' <summary>
    ''' indfse1 and indfse2 are reused as loop counters by forcernonrembourse, so their values
    ''' change whenever it runs.
    ''' </summary>
    Public indfsessv, indfse, indfse1, indfse2, trindfse1, trindfse2, noprest As Short
    Public montantf1910, montantr1910, montanta1910, montantc1910, montanttf1910 As Double
    Public deplafse2 As Short
    ''' <summary>
    ''' Used only by controle_entente_prealable, which closes it and sets it to Nothing before every
    ''' exit, so no recordset stays open between calls.
    ''' </summary>
    Private snapcont As DAO.Recordset
    Public controleprov, controledef As Boolean
    Public nbgroup18xx As Integer
    Public nb17101720, nbgroup17101720, nbgroup1610, nbgroup16201630, nbgroup2100 As Short
    Public wdenombrement, wnombrez080 As Short
    Public wforfaitdentaire, cumulforfaitdentaire, wmontZ1Z2, wmontZ080 As Double
    Public wcoefz1z2, wqteZ080 As Short
    Public dejaferie As Boolean
    Public nombrefse, indicefse, validpasprescrippoursf As Short
    Public contratcarte As String
    Public routagecarte As String
    Public fseEnrichie As Boolean ' NCP V01.15
    Public convention_trouvee As Boolean ' TS632
    Private forfaitat As Single
    ''' <summary>
    ''' Cache of act and coefficient pairs already flagged by controle_entente_prealable. Slot 0 is
    ''' created empty and never filled, and the search starts at 1.
    ''' </summary>
    Public prestaentente() As questionentente
    ''' <summary>
    ''' Returns 0 when no prior agreement applies or the pair was already flagged, -1 when an
    ''' entente row for the prestation and specialty has exactly this coefficient, and -2 when the
    ''' first match is a row whose coefficient is -1, whatever epcoef is. Because a flagged pair is
    ''' cached, a second call with the same act and coefficient returns 0. The first call reports
    ''' -1, and a repeat returns 0.
    ''' </summary>
    Public Function controle_entente_prealable(ByRef eppresta As Object, ByRef epspecia As Object, ByRef epcoef As Object) As Short
        ' Creates the cache with only the unused slot 0, so the loop below runs zero times on the
        ' first call.
        If prestaentente Is Nothing Then ReDim prestaentente(0)
        Dim indprest, tailleprestaentente As Short
        tailleprestaentente = UBound(prestaentente)
        For indprest = 1 To tailleprestaentente
            If eppresta = prestaentente(indprest).acte And epcoef = prestaentente(indprest).coefficient Then
                controle_entente_prealable = 0
                Exit Function
            End If
        Next indprest
        ' Quotes in the code are doubled so that they stay inside the SQL string literal. Str
        ' renders the specialty number without a locale decimal separator.
        sqlstr = "select * from entente where codeprestation='" & Replace(Trim(eppresta), "'", "''") & "' and specialite=" & Str(epspecia)
        snapcont = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If snapcont.EOF And snapcont.BOF Then
            controle_entente_prealable = 0
            snapcont.Close()
            snapcont = Nothing
            Exit Function
        End If
        ' Rows are scanned in order, and the first one that matches either rule decides the
        ' result.
        snapcont.MoveFirst()
        Do Until snapcont.EOF
            If snapcont.Fields("coefficient").Value = epcoef Then
                controle_entente_prealable = -1
                ReDim Preserve prestaentente(UBound(prestaentente) + 1)
                ' After the For loop indprest equals the old upper bound plus one, which is the
                ' slot just added by ReDim Preserve, so this writes the same slot as the -2
                ' branch.
                prestaentente(indprest).acte = eppresta
                prestaentente(indprest).coefficient = epcoef
                snapcont.Close()
                snapcont = Nothing
                Exit Function
            ElseIf snapcont.Fields("coefficient").Value = -1 Then
                controle_entente_prealable = -2
                ReDim Preserve prestaentente(UBound(prestaentente) + 1)
                prestaentente(UBound(prestaentente)).acte = eppresta
                prestaentente(UBound(prestaentente)).coefficient = epcoef
                snapcont.Close()
                snapcont = Nothing
                Exit Function
            End If
            snapcont.MoveNext()
        Loop
        snapcont.Close()
        snapcont = Nothing
        controle_entente_prealable = 0
    End Function
    ''' <summary>
    ''' Returns -1 when the beneficiary's quality code (0 to 9, read from the VITALE data for benec)
    ''' is not allowed for the loaded prestation, otherwise 0. A non-numeric quality, quality 7, or
    ''' a code outside 0 to 9 gives 0. The index arguments are not used.
    ''' </summary>
    Public Function controlebenefprest(ByRef indice1 As Object, ByRef indice2 As Object) As Short
        controlebenefprest = 0
        If prescont.presta_Renamed = "" Then Exit Function
        If IsNumeric(VITALE.benef(benec).Fields(VITALE_QUALITE)) Then
            Select Case Val(VITALE.benef(benec).Fields(VITALE_QUALITE))
                Case 0
                    If prescont.assure = False Then
                        controlebenefprest = -1
                    End If
                Case 1
                    If prescont.collateral = False Then
                        controlebenefprest = -1
                    End If
                Case 2
                    If prescont.conjoint = False Then
                        controlebenefprest = -1
                    End If
                Case 3
                    If prescont.conjointdivorce = False Then
                        controlebenefprest = -1
                    End If
                Case 4
                    If prescont.concubin = False Then
                        controlebenefprest = -1
                    End If
                Case 5
                    If prescont.conjointsepare = False Then
                        controlebenefprest = -1
                    End If
                Case 6
                    If prescont.enfant = False Then
                        controlebenefprest = -1
                    End If
                ' Case 7 has no body, so quality 7 is never refused.
                Case 7
                Case 8
                    If prescont.conjointveuf = False Then
                        controlebenefprest = -1
                    End If
                Case 9
                    If prescont.autreayantdroit = False Then
                        controlebenefprest = -1
                    End If
            End Select
        End If
    End Function
    ''' <summary>
    ''' Picks one insurance nature by priority: SMG first, then maternity, then work accident, then
    ''' the general case. It returns -1 when the loaded prestation does not allow that nature. If
    ''' the patient is a victim of an attack and the code is ATL or ATD, no check is done.
    ''' </summary>
    Public Function controlenatureassurance(ByRef indice1 As Object, ByRef indice2 As Object) As Short
        controlenatureassurance = 0
        If prescont.presta_Renamed = "" Then Exit Function
        If facfse.ident.victimeAttentat And (prescont.presta_Renamed = "ATL" Or prescont.presta_Renamed = "ATD") Then Exit Function
        If facfse.ident.SMGfse = "O" Then
            If prescont.actnatassmg = False Then
                controlenatureassurance = -1
            End If
            Exit Function
        End If
        If facfse.ident.matfse = "O" Then
            If prescont.actnatasm = False Then
                controlenatureassurance = -1
            End If
            Exit Function
        End If
        If facfse.ident.acctfse = "O" Then
            If prescont.actnatasat = False Then
                controlenatureassurance = -1
            End If
            Exit Function
        End If
        If facfse.ident.victimeAttentat And (prescont.presta_Renamed = "ATL" Or prescont.presta_Renamed = "ATD") Then Exit Function
        If prescont.actnatass = False Then
            controlenatureassurance = -1
        End If
    End Function
    ''' <summary>
    ''' Marks every prestation referenced from the entry grid as not reimbursed (qualifdep "N")
    ''' unless its qualifier is "G". Zero indexes and empty codes are skipped. Both loops run to
    ''' MAX_LIGNES inclusive.
    ''' </summary>
    Public Sub forcernonrembourse()
        For indfse1 = 0 To MAX_LIGNES
            For indfse2 = 0 To MAX_LIGNES
                If saisiefse(indfse1).prestfac(indfse2) > 0 Then
                    If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed <> "" Then
                        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).qualifdep <> "G" Then
                            facfse.prest(saisiefse(indfse1).prestfac(indfse2)).qualifdep = "N"
                        End If
                    End If
                End If
            Next indfse2
        Next indfse1
    End Sub
    ''' <summary>
    ''' Returns False when the care date falls outside any nonzero age limit of the loaded
    ''' prestation. It returns True if prescont holds another code, and shows a message when that
    ''' other code is not empty. Each of the four limits is checked on its own, and any single
    ''' failure gives False.
    ''' </summary>
    Public Function OKlimiteagepresta(ByVal presta As String, ByVal datepresta As Date, ByVal Datenaissance As String, ByVal datenaissancelunaire As String) As Boolean
        OKlimiteagepresta = True
        If prescont.presta_Renamed <> presta Then
            If prescont.presta_Renamed <> "" Then MsgBox("DV oklimiteagepresta prestas différentes", MsgBoxStyle.OkOnly)
            Exit Function
        End If
        ' With a real birth date, the limits are added to the birth date. For example, agemaxa 16
        ' with a birth date of 1 March 2004 refuses any care date after 1 March 2020.
        If IsDate(Datenaissance) Then
            ' agecapitation s'exprime en mois
            If prescont.agemaxm > 0 Then If datepresta > DateAdd(DateInterval.Month, prescont.agemaxm, CDate(Datenaissance)) Then OKlimiteagepresta = False
            ' agecapitation s'exprime en années
            If prescont.agemaxa > 0 Then If datepresta > DateAdd(DateInterval.Year, prescont.agemaxa, CDate(Datenaissance)) Then OKlimiteagepresta = False
            ' agecapitation s'exprime en mois
            If prescont.ageminm > 0 Then If datepresta < DateAdd(DateInterval.Month, prescont.ageminm, CDate(Datenaissance)) Then OKlimiteagepresta = False
            ' agecapitation s'exprime en années
            If prescont.agemina > 0 Then If datepresta < DateAdd(DateInterval.Year, prescont.agemina, CDate(Datenaissance)) Then OKlimiteagepresta = False
        Else
            ' agecapitation s'exprime en mois
            If prescont.agemaxm > 0 Then If Format(DateAdd(DateInterval.Month, -1 * prescont.agemaxm, datepresta), "yyyyMMdd0000") > datenaissancelunaire Then OKlimiteagepresta = False
            ' agecapitation s'exprime en années
            If prescont.agemaxa > 0 Then If Format(DateAdd(DateInterval.Year, -1 * prescont.agemaxa, datepresta), "yyyyMMdd0000") > datenaissancelunaire Then OKlimiteagepresta = False
            ' agecapitation s'exprime en mois
            If prescont.ageminm > 0 Then If Format(DateAdd(DateInterval.Month, -1 * prescont.ageminm, datepresta), "yyyyMMdd0000") < datenaissancelunaire Then OKlimiteagepresta = False
            ' agecapitation s'exprime en années
            If prescont.agemina > 0 Then If Format(DateAdd(DateInterval.Year, -1 * prescont.agemina, datepresta), "yyyyMMdd0000") < datenaissancelunaire Then OKlimiteagepresta = False
        End If
    End Function
    ''' <summary>
    ''' Loads into prescont the rules for the prestation at saisiefse(indice1).prestfac(indice2),
    ''' using the CCAM grouping code for CCAM acts. It reads prestations, then prestadiv, then
    ''' prestaqual. If either of the last two has no row, presta_Renamed ends empty, which makes the
    ''' checks above accept the line.
    ''' </summary>
    Public Sub chargeprestadivqual(ByRef indice1 As Short, ByRef indice2 As Short)
        Dim sqlstr As String, snap0 As DAO.Recordset, chargeco As String
        If facfse.prest(saisiefse(indice1).prestfac(indice2)).prestaCCAM Then
            chargeco = facfse.prest(saisiefse(indice1).prestfac(indice2)).regroupementCCAM
        Else
            chargeco = facfse.prest(saisiefse(indice1).prestfac(indice2)).presta_Renamed
        End If
        ' The rules are already loaded for this code, so the three queries are skipped.
        If chargeco = prescont.presta_Renamed Then Exit Sub
        'en premier lieu sélectionner les champs typenomenclature;grpes de fonctions
        ' codage affine de la table prestations et mettre à false
        'Déclarat.prescont.codageaffine ce champ dans prestaqual	et prescont 
        sqlstr = "select * from prestations where code='" & Replace(chargeco, "'", "''") & "'"
        snap0 = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        ' A code missing from prestations only clears the classification fields and loading goes
        ' on.
        If (snap0.EOF And snap0.BOF) Then
            ' Before raising error, it could be a forfaitaire code, so ...
            prescont.typenomenclature = "" ' assume that there is no more informations ... 
            prescont.groupefonctgeneral = ""
            prescont.groupefonctdetail = ""
            prescont.codageaffine = False
            ' This is a "normal" situation and It should not raise a Critical Error !
        Else
            prescont.typenomenclature = videsinull(snap0.Fields("typenomenclature"))
            prescont.groupefonctgeneral = videsinull(snap0.Fields("groupefonctgeneral"))
            prescont.groupefonctdetail = videsinull(snap0.Fields("groupefonctdetail"))
            prescont.codageaffine = snap0.Fields("codageaffine").Value
        End If
        snap0.Close()
        snap0 = Nothing
        sqlstr = "select * from prestadiv where codeprestation='" & Replace(chargeco, "'", "''") & "'"
        snap0 = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If (snap0.EOF And snap0.BOF) Then
            prescont.presta_Renamed = ""
        Else
            prescont.presta_Renamed = chargeco

            ' Any first character other than "N" (compared without case) sets the flag to True.
            If Left(videsinull(snap0.Fields("actnatass")), 1) <> "N" Then
                prescont.actnatass = True
            Else
                prescont.actnatass = False
            End If
            If Left(videsinull(snap0.Fields("actnatasm")), 1) <> "N" Then
                prescont.actnatasm = True
            Else
                prescont.actnatasm = False
            End If
            If Left(videsinull(snap0.Fields("prescription")), 1) <> "N" Then
                prescont.prescription = True
            Else
                prescont.prescription = False
            End If
            If Left(videsinull(snap0.Fields("coefficient")), 1) <> "N" Then
                prescont.coefficient = True
            Else
                prescont.coefficient = False
            End If
            If Left(videsinull(snap0.Fields("inddepl")), 1) <> "N" Then
                prescont.inddepl = True
            Else
                prescont.inddepl = False
            End If
            If Left(videsinull(snap0.Fields("majnuit")), 1) <> "N" Then
                prescont.majnuit = True
            Else
                prescont.majnuit = False
            End If
            If Left(videsinull(snap0.Fields("actnatasat")), 1) <> "N" Then
                prescont.actnatasat = True
            Else
                prescont.actnatasat = False
            End If
            prescont.coefmin = zerorsinull(snap0.Fields("coefmin"))
            prescont.coefmax = zerorsinull(snap0.Fields("coefmax"))
            prescont.actnatassmg = snap0.Fields("actnatassmg").Value
            prescont.SDSMG = snap0.Fields("SDSMG").Value

        End If
        snap0.Close()
        snap0 = Nothing
        sqlstr = "select * from prestaqual where codeprestation='" & Replace(chargeco, "'", "''") & "'"
        snap0 = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If (snap0.EOF And snap0.BOF) Then
            ' Clearing the code here still leaves the earlier prestadiv fields in prescont, but
            ' the checks ignore them because the code no longer matches.
            prescont.presta_Renamed = ""
        Else
            prescont.assure = snap0.Fields("assure").Value
            prescont.collateral = snap0.Fields("collateral").Value
            prescont.conjoint = snap0.Fields("Conjoint").Value
            prescont.conjointdivorce = snap0.Fields("conjointdivorce").Value
            prescont.concubin = snap0.Fields("concubin").Value
            prescont.conjointsepare = snap0.Fields("conjointsepare").Value
            prescont.enfant = snap0.Fields("enfant").Value
            prescont.conjointveuf = snap0.Fields("conjointveuf").Value
            prescont.autreayantdroit = snap0.Fields("autreayantdroit").Value
            prescont.deplanp = snap0.Fields("deplanp").Value
            prescont.exigence = snap0.Fields("exigence").Value
            prescont.actegratuit = snap0.Fields("actegratuit").Value
            prescont.entente = snap0.Fields("entente").Value
            prescont.nonremb = snap0.Fields("nonremb").Value
            prescont.ageminm = zerorsinull(snap0.Fields("ageminm"))
            prescont.agemaxm = zerorsinull(snap0.Fields("agemaxm"))
            prescont.agemina = zerorsinull(snap0.Fields("agemina"))
            prescont.agemaxa = zerorsinull(snap0.Fields("agemaxa"))
            ' A nonzero stored value means True.
            prescont.da = zerorsinull(snap0.Fields("da")) <> 0
            prescont.dm = zerorsinull(snap0.Fields("dm")) <> 0
            prescont.daed = zerorsinull(snap0.Fields("daed")) <> 0
            prescont.dmde = zerorsinull(snap0.Fields("dmde")) <> 0
            prescont.T2Bis_NC_BS_CMU_ACS = CInt(zerorsinull(snap0.Fields("T2Bis_NC_BS_CMU_ACS")))
            prescont.T2Bis_NC_BS_Autres = CInt(zerorsinull(snap0.Fields("T2Bis_NC_BS_Autres")))
            prescont.T2Bis_S1_Contrat_Optam = CInt(zerorsinull(snap0.Fields("T2Bis_S1_Contrat_Optam")))
            prescont.T2Bis_S1_Contrat_Aucun = CInt(zerorsinull(snap0.Fields("T2Bis_S1_Contrat_Aucun")))
            prescont.T2Bis_S2_Contrat_Optam = CInt(zerorsinull(snap0.Fields("T2Bis_S2_Contrat_Optam")))
            prescont.T2Bis_S2_Contrat_Aucun_BS_CMU_ACS = CInt(zerorsinull(snap0.Fields("T2Bis_S2_Contrat_Aucun_BS_CMU_ACS")))
            prescont.T2Bis_S2_Contrat_Aucun_BS_Autres = CInt(zerorsinull(snap0.Fields("T2Bis_S2_Contrat_Aucun_BS_Autres")))
        End If
        snap0.Close()
        snap0 = Nothing
    End Sub
    ''' <summary>
    ''' True only while the care date is strictly before the 16th birthday. Born 1 March 2004, care
    ''' on 29 February 2020 gives True, and care on 1 March 2020 gives False.
    ''' </summary>
    Public Function moinsde16ans(ByRef datepresta As Date, ByRef Datenaissance As Date) As Boolean
        moinsde16ans = False
        If datepresta < DateAdd(DateInterval.Year, 16, Datenaissance) Then moinsde16ans = True
    End Function
    Public Function controleparcours() As Integer
        ' A pathway left undefined for acts that are not concerned is set to "not concerned", so
        ' the checks below do not ask for it.
        If facfse.ident.parcours_de_soins = ParcoursDeSoin.nonDefini And Not acteconcerne() Then facfse.ident.parcours_de_soins = ParcoursDeSoin.choixnonconcerne

        Dim rep, indf As Integer
        controleparcours = 0
        ' Each warning sets -2. Cancel turns it into -1 and stops at once, while OK goes on to the
        ' next check, so a later warning keeps -2.
        If psconcerneparcours = True Then
            If facfse.ident.parcours_de_soins = ParcoursDeSoin.nonDefini Then
                controleparcours = -2
                rep = msgboxe("Dispositif médecin traitant : choisissez le parcours dans la liste", MsgBoxStyle.OkCancel)
                If rep = MsgBoxResult.Cancel Then
                    controleparcours = -1
                    Exit Function
                End If
            End If
            If facfse.ident.parcours_de_soins = ParcoursDeSoin.nouveautraitant Then
                If facfse.ident.jeSuisMedecinTraitant = False Then
                    controleparcours = -2
                    rep = msgboxe("Nouveau médecin traitant implique que vous soyez le médecin traitant", MsgBoxStyle.OkCancel)
                    If rep = MsgBoxResult.Cancel Then
                        controleparcours = -1
                        Exit Function
                    End If
                End If
            End If
            If facfse.ident.parcours_de_soins = ParcoursDeSoin.orienteparmt Then
                If Not facfse.ident.autreMedecinTraitant Then
                    controleparcours = -2
                    rep = msgboxe("Patient orienté et pas de déclaration de médecin traitant", MsgBoxStyle.OkCancel)
                    If rep = MsgBoxResult.Cancel Then
                        controleparcours = -1
                        Exit Function
                    End If
                End If
            End If

            ' V1491  
            If facfse.ident.IPS = "M" And Not facfse.ident.autreMedecinTraitant Then
                If Trim(facfse.ident.nomOriente) = "" Or Trim(facfse.ident.prenomOriente) = "" Then
                    controleparcours = -2
                    rep = msgboxe("Orientation par médecin des armées : indiquez les nom et prénom", MsgBoxStyle.OkCancel)
                    If rep = MsgBoxResult.Cancel Then 'Cancel
                        controleparcours = -1
                        Exit Function
                    End If
                End If
            End If
            If facfse.ident.autreMedecinTraitant Then
                If facfse.ident.IPS = "O" Or facfse.ident.IPS = "M" Then
                    Dim ident As String = "x"
                    ' Empty referral names are filled with a single placeholder character kept
                    ' under key demt of section options in tcecini. It is picked at random from
                    ' four choices the first time and written back, so later forms reuse it.
                    If facfse.ident.nomOriente = "" Or facfse.ident.prenomOriente = "" Then ' V1491
                        ' on réutilise une zone de l'ini pour pallier à une lacune du logiciel
                        Dim chainerep As String = Space(255)
                        Dim retpartochaine As Integer = GetPrivateProfileString("options", "demt", "", chainerep, 255, tcecini)
                        ' GetPrivateProfileString returns the number of characters copied, so 0
                        ' means the key is absent or empty, and Left trims the buffer's padding.
                        If retpartochaine = 0 Then
                            ' on se met une valeur bidon
                            Dim determination() As String = {"x", ".", "a", "0"}
                            Dim rand As New Random()
                            Dim choix As Integer = rand.Next(4)
                            ident = determination(choix)
                            WritePrivateProfileString("options", "demt", ident, tcecini)
                        Else
                            ident = Left(chainerep, retpartochaine)
                        End If
                    End If
                    If facfse.ident.nomOriente = "" Then facfse.ident.nomOriente = ident
                    If facfse.ident.prenomOriente = "" Then facfse.ident.prenomOriente = ident
                End If
            End If
        End If

        If psconcerneparcours Then

            ' The per-date check below runs only when the pathway is "not concerned", and it keeps
            ' any result already set.
            If facfse.ident.parcours_de_soins <> ParcoursDeSoin.choixnonconcerne Then Exit Function
            For indf = 0 To MAX_LIGNES
                ' Entry lines are read until the first empty one.
                If saisiefse(indf).prestasaisie = "" Then Exit For
                If Not patientconcerne(facfse.ident.en_AME, "", "") Then
                    ' The patient is not concerned in general but is concerned on this line's
                    ' date, so the form mixes both cases. The first such line warns once and ends
                    ' the function.
                    If patientconcerne(facfse.ident.en_AME, saisiefse(indf).datesaisie, saisiefse(indf).datesaisie) Then
                        controleparcours = -2
                        rep = msgboxe("Parcours de soin : le patient est concerné à certaines dates" + vbCrLf + "Vous devez faire deux feuilles de soins", MsgBoxStyle.OkCancel)
                        If rep = MsgBoxResult.Cancel Then controleparcours = -1
                        Exit Function
                    End If
                End If
            Next indf
        End If
    End Function
End Module
End Namespace
