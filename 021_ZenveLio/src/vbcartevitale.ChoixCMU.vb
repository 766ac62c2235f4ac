' Switches CMU/ACS complementary coverage on or off for the current invoice by writing into shared
' invoice, contract and card state rather than returning data. When enabling, setCMU needs a
' selected beneficiary and both configured CMU contracts present in mutuelles4. It then takes the
' coverage choice from the XML invoice or from an interactive chooser, maps it to a contract
' number and flags, and passes the result to setContratXML or to the complementary-parameters
' display. When disabling, it clears the contract, management mode and CMU flag, and for a
' selected beneficiary also the card's complementary field. Callers must read acsTopM to tell a
' handled top-M exit from a refusal or cancel, since both return False.
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports Teleservices.Structures_publiques_services
Imports Teleservices.modecompatibilite
Imports System.Web.HttpUtility
Imports Teleservices.Services.Messages
Imports Microsoft.VisualBasic.PowerPacks
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports Teleservices


Namespace ZenveLio
Partial Module vbcartevitale


    ''' <summary>
    ''' Returns True once coverage is applied or cleared. Returns False on no beneficiary, an
    ''' unknown configured contract or a cancelled chooser, and also when an ACS top-M contract was
    ''' forced from the card; only that last case sets acsTopM.
    ''' </summary>
    Public Function setCMU(ByVal enCMU As Boolean, ByRef acsTopM As Boolean) As Boolean
        Dim rcmus As DAO.Recordset
        Dim mutuellenouveau As String = ""
        Dim contratcmu As String = ""
        ' Reset first so every False exit except the top-M ones leaves it False.
        acsTopM = False
        If enCMU Then
            ' Cleared up front so an early False return leaves no stale contract on the mutual
            ' record.
            enrmut.nocontrat = ""
            ' benec is the selected beneficiary index; 0 means no patient chosen and no card read.
            If Teleservices.structures_publiques_cartevitale.benec = 0 Then
                Teleservices.structures_publiques_services.teleservices_librairie.afficherPopUp("CMU/ACS : Choisissez déjà un patient ou bien lisez la carte VITALE", Teleservices.popupErreurType.AvertissementAvecValidation)
                Return False
            End If

            ' Quotes are doubled so the configured number stays one SQL string literal; only
            ' whether a row exists is used, not its content.
            sqlstr = "select * from mutuelles4 where numcontrat='" & Replace(NO_CONTRAT_CMU, "'", "''") & "'"
            rcmus = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
            ' EOF and BOF together mean the snapshot is empty; every exit closes the recordset
            ' before returning.
            If rcmus.EOF And rcmus.BOF Then
                Teleservices.structures_publiques_services.teleservices_librairie.afficherPopUp("CMU/ACS : Le numéro de contrat CMU n'est pas connu : " & NO_CONTRAT_CMU, Teleservices.popupErreurType.AvertissementAvecValidation)
                rcmus.Close()
                rcmus = Nothing
                Return False
            End If
            rcmus.Close()
            rcmus = Nothing
            sqlstr = "select * from mutuelles4 where numcontrat='" & Replace(NO_CONTRAT_CMU_BIS, "'", "''") & "'"
            rcmus = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
            If rcmus.EOF And rcmus.BOF Then
                Teleservices.structures_publiques_services.teleservices_librairie.afficherPopUp("CMU : Le numéro de contrat CMU n'est pas connu : " & Declarat.NO_CONTRAT_CMU_BIS, Teleservices.popupErreurType.AvertissementAvecValidation)
                rcmus.Close()
                rcmus = Nothing
                Return False
            End If
            rcmus.Close()
            rcmus = Nothing
            ' Fallback: if choixACS is set but lchoixacs matches no Case, as in XML mode where it
            ' stays ACS_aucun_choix, this value is what reaches wcontratcompm.
            contratcmu = NO_CONTRAT_CMU 'en normal ouverture
            Dim lchoixacs As structures_publiques_sts.ACStypechoixenum = structures_publiques_sts.ACStypechoixenum.ACS_aucun_choix
            ' In XML mode the other contract comes from the invoice and no dialog is shown;
            ' choixACS and the other choice flags are read as they already stand.
            If encoursxml Then
                nocmuautre = facfse.ident.contratCompXML
            Else
                ' The chooser fills lchoixacs; a False result is treated as a cancel, so any
                ' forced contract is dropped.
                If Not structures_publiques_librairie.interface_librairie.choixCMU(lchoixacs) Then
                    contrat_cmu_forcee = ""
                    Return False
                End If
            End If
            If choixACS Then
                Select Case lchoixacs
                    ' Top-M variants: if the card already holds a valid contract for this letter,
                    ' ACSforceTOPM applies it and the method leaves with False and acsTopM True,
                    ' skipping every later step; otherwise the configured ACS contract is used
                    ' with coordination on.
                    Case structures_publiques_sts.ACStypechoixenum.ACS_A_TOPM
                        'acs A avec top M
                        If ACScontratvalideencarte("A") Then
                            ACSforceTOPM("A", "91", NO_CONTRAT_ACS_A)
                            acsTopM = True
                            Return False
                        End If
                        contratcmu = NO_CONTRAT_ACS_A
                        facfse.ident.tpcoordonne = True
                        facfse.ident.ACS = True
                        facfse.ident.ACScontratTPI = "A"
                        donfds.initSTSfds()
                        facfse.ident.cc.typecontrat = "91"
                    ' Engagement-at-zero variants keep the letter and type code but carry no
                    ' contract number and turn coordination off.
                    Case structures_publiques_sts.ACStypechoixenum.ACS_A
                        'acs ou CMU engagement a 0 
                        contratcmu = "" 'ACS jointure a 0
                        facfse.ident.tpcoordonne = False
                        facfse.ident.ACS = True
                        facfse.ident.ACScontratTPI = "A"
                        donfds.initSTSfds()
                        facfse.ident.cc.typecontrat = "91"
                    Case structures_publiques_sts.ACStypechoixenum.ACS_B_TOPM
                        'acs B avec top M
                        If ACScontratvalideencarte("B") Then
                            ACSforceTOPM("B", "92", NO_CONTRAT_ACS_B)
                            acsTopM = True
                            Return False
                        End If
                        contratcmu = NO_CONTRAT_ACS_B
                        facfse.ident.tpcoordonne = True
                        facfse.ident.ACS = True
                        facfse.ident.ACScontratTPI = "B"
                        donfds.initSTSfds()
                        facfse.ident.cc.typecontrat = "92"
                    Case structures_publiques_sts.ACStypechoixenum.ACS_B
                        'acs ou CMU engagement a 0 
                        contratcmu = "" 'ACS jointure a 0
                        facfse.ident.tpcoordonne = False
                        facfse.ident.ACS = True
                        facfse.ident.ACScontratTPI = "B"
                        donfds.initSTSfds()
                        facfse.ident.cc.typecontrat = "92"
                    Case structures_publiques_sts.ACStypechoixenum.ACS_C_TOPM
                        'acs C avec top M
                        If ACScontratvalideencarte("C") Then
                            ACSforceTOPM("C", "93", NO_CONTRAT_ACS_C)
                            acsTopM = True
                            Return False
                        End If
                        contratcmu = NO_CONTRAT_ACS_C
                        facfse.ident.tpcoordonne = True
                        facfse.ident.ACS = True
                        facfse.ident.ACScontratTPI = "C"
                        donfds.initSTSfds()
                        facfse.ident.cc.typecontrat = "93"
                    Case structures_publiques_sts.ACStypechoixenum.ACS_C
                        'acs ou CMU engagement a 0 
                        contratcmu = "" 'ACS jointure a 0
                        facfse.ident.tpcoordonne = False
                        facfse.ident.ACS = True
                        facfse.ident.ACScontratTPI = "C"
                        donfds.initSTSfds()
                        facfse.ident.cc.typecontrat = "93"
                End Select
                ' Stored untrimmed; only the local copy is trimmed further down.
                structures_publiques_sts.wcontratcompm = contratcmu
            Else
                ' Precedence is caisse, then referencee, then sortant, then nocmuautre; only the
                ' first true flag counts.
                If choixcmucaisse Then
                    contratcmu = "99999997"
                    structures_publiques_sts.wcontratcompm = contratcmu
                    facfse.ident.tpcoordonne = True
                Else
                    If choixcmureferencee Then
                        If cmuenvoidirect Then
                            ' The seven leading spaces survive the RTrim below, so this contract
                            ' is passed on unchanged.
                            contratcmu = "       R"
                            structures_publiques_sts.wcontratcompm = contratcmu
                            facfse.ident.tpcoordonne = True
                        Else
                            contratcmu = "88888888"
                            structures_publiques_sts.wcontratcompm = contratcmu
                        End If
                    Else
                        If choixcmusortant Then
                            'choix CMU sortant de caisse
                            contratcmu = "55555551"
                            structures_publiques_sts.wcontratcompm = contratcmu
                        Else
                            ' Also covers XML mode, where nocmuautre was just taken from the
                            ' invoice.
                            contratcmu = nocmuautre
                            structures_publiques_sts.wcontratcompm = contratcmu
                        End If
                    End If
                End If
            End If
            ' Removes trailing padding only, e.g. "X  " becomes "X"; leading spaces remain.
            contratcmu = RTrim(contratcmu)
            If encoursxml Then
                setContratXML()
            Else
                ' topcmu ends False for ACS and True for other CMU choices except the outgoing
                ' one, which keeps its current topcmu and gets type code 01 instead.
                If choixACS Then
                    facfse.ident.topcmu = False
                Else
                    If Not choixcmusortant Then
                        facfse.ident.topcmu = True
                    Else
                        facfse.ident.cc.typecontrat = "01"
                    End If
                End If
                ' "RO" is sent only for the caisse choice and for a referenced choice not sent
                ' directly; otherwise the argument is empty.
                Dim nexonOrgeCMU As String = ""
                If choixcmucaisse Then
                    nexonOrgeCMU = "RO"
                End If
                If choixcmureferencee Then
                    If Not cmuenvoidirect Then
                        nexonOrgeCMU = "RO"
                    End If
                End If
                structures_publiques_librairie.interface_librairie.affiche_parametres_complementaires(False, contratcmu, nexonOrgeCMU)
            End If
            ' Reached in both modes with the trimmed value, so engagement-at-zero ACS cases store
            ' an empty contract here.
            enrmut.nocontrat = contratcmu
        Else
            ' Disabling path: undoes the contract, its management mode and the CMU flag, and drops
            ' any forced contract.
            facfse.ident.cc.contrat = ""
            facfse.ident.cc.modegestion = 0
            facfse.ident.topcmu = False
            contrat_cmu_forcee = ""
            enrmut.nocontrat = ""
            ' Only with a selected beneficiary, since index 0 addresses no patient on the card.
            If Teleservices.structures_publiques_cartevitale.benec > 0 Then
                Teleservices.structures_publiques_cartevitale.VITALE.benef(Teleservices.structures_publiques_cartevitale.benec).Fields(Teleservices.structures_publiques_cartevitale.VITALE_COMPL_MUTUELLE) = ""
            End If
        End If
        Return True

    End Function

End Module
End Namespace
