' Works out whether a Vitale card beneficiary has an ACS contract, and which letter A, B or C
' applies. It first checks the card's AMO service code, then falls back to the complementary
' contract number. The result is either returned as a letter or written into the shared
' facfse.ident record. determineTPACS then reads that record to force or cancel third-party
' payment. TPACS_positionnecontratCB fills the complementary contract fields according to
' optionTPACS. Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Namespace ZenveLio
Module TPACS

    ''' <summary>
    ''' Read only by TPACS_positionnecontratCB. A value of 0 with no forcing, or 1 with forcing,
    ''' selects the coordinated branch. Any other value always takes the else branch.
    ''' </summary>
    Public optionTPACS As Short

    ''' <summary>
    ''' The service code wins over the contract number. For example, service "13" with a contract
    ''' equal to NO_CONTRAT_ACS_A returns "B". The result is "" when nothing matches.
    ''' </summary>
    Public Function estcontratcompACS_general(ByVal code_service_AMO As String, ByVal no_contrat_complementaire As String) As String

        Dim rcontour As String = ""

        If code_service_AMO = "12" Then
            rcontour = "A"
        ElseIf code_service_AMO = "13" Then
            rcontour = "B"
        ElseIf code_service_AMO = "14" Then
            rcontour = "C"
        ElseIf no_contrat_complementaire = Declarat.NO_CONTRAT_ACS_A Then
            rcontour = "A"
        ElseIf no_contrat_complementaire = Declarat.NO_CONTRAT_ACS_B Then
            rcontour = "B"
        ElseIf no_contrat_complementaire = Declarat.NO_CONTRAT_ACS_C Then
            rcontour = "C"
        End If

        Return rcontour

    End Function

    ''' <summary>
    ''' indbenef must be a valid index into VITALE.benef. The contract number is looked up at
    ''' date_de_reference_AMO.
    ''' </summary>
    Public Function estcontratcompACS(ByVal indbenef As Short, ByVal en_AME As Boolean) As String

        Dim code_service_AMO As String = Teleservices.structures_publiques_cartevitale.VITALE.benef(indbenef).Fields(Teleservices.structures_publiques_cartevitale.VITALE_SERVICE_AMO)
        Dim no_contrat_complementaire As String = interface_entree_vitale.nocontratcomp(indbenef, Teleservices.structures_publiques_cartevitale.date_de_reference_AMO, en_AME)

        Return estcontratcompACS_general(code_service_AMO, no_contrat_complementaire)


    End Function

    ''' <summary>
    ''' Only ACS is reset at the start. ACScontratTPI, topcmu and the cc fields keep their earlier
    ''' values when no branch below matches.
    ''' </summary>
    Public Sub determinecontratACS(ByVal indbenef As Short, ByVal en_AME As Boolean, Optional ByVal check5checked As Boolean = False)

        facfse.ident.ACS = False
        If Teleservices.structures_publiques_cartevitale.VITALE.benef(indbenef).Fields(Teleservices.structures_publiques_cartevitale.VITALE_SERVICE_AMO) = "11" Or check5checked Then ' soit c'est un contrat ACS AMO = type A , B ou C sur la CV (11) ou saisi contrat au 5
            facfse.ident.ACS = True
            facfse.ident.ACScontratTPI = ""
        ElseIf Teleservices.structures_publiques_cartevitale.VITALE.benef(indbenef).Fields(Teleservices.structures_publiques_cartevitale.VITALE_SERVICE_AMO) = "12" Then
            Strfse.facfse.ident.ACS = True
            Strfse.facfse.ident.ACScontratTPI = "A"
            Strfse.facfse.ident.topcmu = True
            Strfse.facfse.ident.cc.modegestion = 1
            Strfse.facfse.ident.cc.typecontrat = "91"
            Strfse.facfse.ident.cc.contrat = Declarat.NO_CONTRAT_ACS_A
            Strfse.facfse.ident.cc.Routage = "RO"
        ElseIf Teleservices.structures_publiques_cartevitale.VITALE.benef(indbenef).Fields(Teleservices.structures_publiques_cartevitale.VITALE_SERVICE_AMO) = "13" Then
            Strfse.facfse.ident.ACS = True
            Strfse.facfse.ident.ACScontratTPI = "B"
            Strfse.facfse.ident.topcmu = True
            Strfse.facfse.ident.cc.modegestion = 1
            Strfse.facfse.ident.cc.typecontrat = "92"
            Strfse.facfse.ident.cc.contrat = Declarat.NO_CONTRAT_ACS_B
            Strfse.facfse.ident.cc.Routage = "RO"
        ElseIf Teleservices.structures_publiques_cartevitale.VITALE.benef(indbenef).Fields(Teleservices.structures_publiques_cartevitale.VITALE_SERVICE_AMO) = "14" Then
            Strfse.facfse.ident.ACS = True
            Strfse.facfse.ident.ACScontratTPI = "C"
            Strfse.facfse.ident.topcmu = True
        Else
            Dim nocontratcomp As String = interface_entree_vitale.nocontratcomp(indbenef, Teleservices.structures_publiques_cartevitale.date_de_reference_AMO, en_AME)
            If nocontratcomp = Declarat.NO_CONTRAT_ACS_A Then ' Contrat ACS AMO + AMC code A
                facfse.ident.ACS = True
                facfse.ident.ACScontratTPI = "A"
                facfse.ident.topcmu = True
            ElseIf nocontratcomp = Declarat.NO_CONTRAT_ACS_B Then 'Contrat ACS AMO + AMC code B
                facfse.ident.ACS = True
                facfse.ident.ACScontratTPI = "B"
                Strfse.facfse.ident.topcmu = True
            ElseIf nocontratcomp = Declarat.NO_CONTRAT_ACS_C Then 'Contrat ACS AMO + AMC code C
                facfse.ident.ACS = True
                facfse.ident.ACScontratTPI = "C"
                Strfse.facfse.ident.topcmu = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Does nothing unless determinecontratACS has already set ACS. tpforceparparcours keeps its
    ''' value across calls and records that tpAMO was forced here.
    ''' </summary>
    Public Sub determineTPACS(ByRef tpAMO As Boolean, ByRef tpAMC As Boolean) 'HFSE204

        If facfse.ident.ACS Then
            ' A specified care path other than hors parcours turns tpAMO on. It also turns tpAMC
            ' on when an ACS letter is known.
            If facfse.ident.parcours_de_soins <> ParcoursDeSoin.non_precise And facfse.ident.parcours_de_soins <> ParcoursDeSoin.horsparcours Then
                If Not tpAMO Then
                    tpAMO = True : tpforceparparcours = True
                End If
                If facfse.ident.ACScontratTPI <> "" Then
                    If Not tpAMC Then tpAMC = True
                End If
            End If
            ' Undoes earlier forcing. Example: tpforceparparcours is True from a previous call,
            ' the path is now hors parcours and tpAMC is True. The user is warned, and tpAMO,
            ' tpAMC and the flag are all cleared. If tpAMC is False, nothing changes.
            If tpforceparparcours Then ' execution de déclaration d'antécédent ou longue maladie par parcours au moins une fois
                If facfse.ident.parcours_de_soins <> ParcoursDeSoin.non_precise And facfse.ident.parcours_de_soins = ParcoursDeSoin.horsparcours Then
                    If tpAMC Then
                        MsgBox("Pas de Tiers payant hors parcours pour les bénéficiaires de contrat ACS") : tpAMC = False
                        If tpAMO Then tpAMO = False
                        tpforceparparcours = False
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Example: optionTPACS 0 with no forcing gives the trailing-space-trimmed contract, aiguillage
    ''' "U", routing "RO" and tpcoordonne True. With forcing, only the caller's routage is applied
    ''' and tpcoordonne becomes False.
    ''' </summary>
    Public Sub TPACS_positionnecontratCB(ByVal contrat As String, ByVal routage As String, ByVal wsnapmut As DAO.Recordset, ByVal forcagetopm As Boolean)

        If (optionTPACS = 0 And Not forcagetopm) Or (optionTPACS = 1 And forcagetopm) Then 'VTH
            facfse.ident.cc.contrat = RTrim(contrat)
            facfse.ident.cc.aiguillage = "U"
            facfse.ident.cc.modegestion = 1
            facfse.ident.cc.Routage = "RO" 'routage 
            facfse.ident.tpcoordonne = True
        Else
            facfse.ident.cc.Routage = routage
            facfse.ident.tpcoordonne = False
        End If

    End Sub

End Module
End Namespace
