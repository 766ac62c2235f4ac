' Loads a practitioner record from medecin_base into the shared Medecin structure and copies its
' identifiers into infosExecutant for invoicing. It also writes and reads the attending doctor as
' one separator-delimited string in patient_data, maps a list index to a ParcoursDeSoin value, and
' converts between an index and the insurance-nature flags on facfse.ident. InitMedecin calls
' InitExecutant only at its end, after any replacement-doctor substitution, so the executant gets
' the final identifiers. comp_traitant and decomp_traitant share one field format, and both act on
' the patient whose number is in patient.NumPatient.
Option Compare Text
Option Strict Off
Option Explicit On

Imports ZenveLio.Strfse
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module ssv_ecrans
	
    ''' <summary>
    ''' Fills the caller's executant structure (passed ByRef) from the practitioner; condexer is not
    ''' copied directly but derived from mode_exercice through identifie_exercice.
    ''' </summary>
    Public Sub InitExecutant(ByRef executant_var As ZenveLio.Strfse.executant, ByRef Medecin As BasCommun.TypeMedecin)
        
        executant_var.numident = Medecin.num_identification_ps
        executant_var.cleident = Medecin.cle_num_identification_ps
        executant_var.specia = Medecin.code_specialite
        executant_var.codeconv = Medecin.code_convention
        executant_var.zonetarif = Medecin.code_zone_tarif
        executant_var.condexer = BasCommun.identifie_exercice(Medecin.mode_exercice)
    End Sub
	Public Sub InitMedecin(ByVal NumMedecin As Integer)
		
		Dim response As String
		Dim dbMed_tit As DAO.Recordset
        'DEBUT CPS
        Medecin = RazMedecin
        Medecin.flg_cps = FlgLectureCarteCps
        'FIN CPS

        If tbMedecin Is Nothing Then
        Else
            ' The table is reopened on every call, so any recordset left open from an earlier
            ' doctor is closed first.
            tbMedecin.Close()
            tbMedecin = Nothing
        End If
		Call Teleservices.BaseUtil.OuvertureTable(db_com, BasCommun.tbMedecin, "medecin_base")
		
        ' Numbers below 100 skip everything below, leaving Medecin in its reset state and
        ' infosExecutant unchanged.
        If NumMedecin >= 100 Then

            Call BasBase.SelEnrTb(NumMedecin, BasCommun.tbMedecin)
            With Medecin
                .NumMedecin = NumMedecin
                .NumMedecinTitulaire = CalculNumMedecinTitulaire(.NumMedecin)

                ' Doctors are grouped by hundreds: NumMedecin 347 gives Int(3.47) = 3, so "Cache3"
                ' and "fCache3"; the same block number names baseloc3.mdb further down.
                s_cache = "Cache" & VB6.Format(Int(.NumMedecin / 100), "0")
                f_cache = "fCache" & VB6.Format(Int(.NumMedecin / 100), "0")

                Call SqlInit()
                Call SqlAjout("num_patient_double", 0)
                If Not flg_double Then
                    Call SqlAjout("num_patient", 0)
                End If
                ' Clears the patient counters for the whole block from the titular's number to
                ' that number plus 99, e.g. 300 to 399; num_patient is left alone when flg_double
                ' is set.
                Call SqlUpdate(db_com, "medecin_base", "where  (num >= " & .NumMedecinTitulaire & ") and (num <= " & (.NumMedecinTitulaire + 99) & ")")

                'DEBUT CPS
                DecompCarteCpsMedecin(tbMedecin.Fields("carte_cps").Value, Medecin)

                Dim tab_bytes() As Byte = System.Text.Encoding.ASCII.GetBytes(tbMedecin.Fields("carte_cps").Value)
                ' An empty string gives an empty byte array (UBound -1), and a first byte of 0 is
                ' also treated as no card, so only a real card string is recomputed.
                If UBound(tab_bytes) > -1 Then
                    If tbMedecin.Fields("carte_cps").Value <> "" And tab_bytes(0) <> 0 Then
                        Dim tmp_carte_cps As String

                        tmp_carte_cps = CompCarteCpsMedecin(Medecin, Left(tbMedecin.Fields("carte_cps").Value, 1))


                        ' The recomputed card string, which keeps the stored first character, is
                        ' written back to the titular's record only when it differs, which avoids
                        ' a useless update.
                        If tmp_carte_cps <> tbMedecin.Fields("carte_cps").Value Then

                            Call SqlInit()
                            Call SqlAjout("carte_cps", tmp_carte_cps)
                            Call SqlUpdate(db_com, "medecin_base", "where  num = " & .NumMedecinTitulaire)
                        End If
                    End If
                End If
                'FIN CPS


                ' Medecin.NumIdFacture
                On Error Resume Next
                .NumIdFacture = tbMedecin.Fields("NumIdFacture").Value
                ' The last character is the key: "123456789" gives number "12345678" and key "9".
                ' Read errors are ignored here, and a value of one character or less leaves both
                ' parts as reset.
                If Len(.NumIdFacture) > 1 Then
                    .num_identification_ps = Left(.NumIdFacture, Len(.NumIdFacture) - 1)
                    .cle_num_identification_ps = Right(.NumIdFacture, 1)
                End If
                On Error GoTo 0

                ' Medecin.RaisonSociale 
                Call SqlInit()
                Call SqlAjout("num_patient_double", 1)
                If Not flg_double Then
                    Call SqlAjout("num_patient", 1)
                End If
                Call SqlAjout("RaisonSociale", communTeltarex.CalculRaisonSociale(.raison_sociale_structure, .nom_titulaire, .num_identification_ps & .cle_num_identification_ps))
                ' Unlike the block-wide reset above, this marks only the current doctor's record,
                ' and it stores the computed raison sociale alongside the counters.
                Call SqlUpdate(db_com, "medecin_base", "where num = " & NumMedecin)

                BasCommun.Medecin.nom = tbMedecin.Fields("nom").Value
                BasCommun.Medecin.prenom = tbMedecin.Fields("prenom").Value
                .Initiale = tbMedecin.Fields("initiale").Value
                .situation = tbMedecin.Fields("situation").Value
                .NumPatientEnCours = tbMedecin.Fields("num_patient").Value
                .adr = tbMedecin.Fields("adr").Value
                .Raisonsociale = tbMedecin.Fields("raisonsociale").Value
                ' The specialty is zero-padded to two digits, e.g. 1 becomes "01".
                .code_specialite = VB6.Format(tbMedecin.Fields("num_specialite").Value, "00")
                .code_convention = CStr(tbMedecin.Fields("secteur").Value)
                .code_zone_tarif = CStr(tbMedecin.Fields("zone_tarif").Value)
                .AgrementRatp = tbMedecin.Fields("prescripteur_ratp").Value
                .caisse_PS = CStr(tbMedecin.Fields("caisse_PS").Value)
                .condition_exercice = CStr(tbMedecin.Fields("exercice").Value)
                .OptionCoord = tbMedecin.Fields("option_coord").Value

                On Error Resume Next
                ' An error reading siren or AutorisationCpe leaves the reset value in place and
                ' execution continues.
                .Siren = tbMedecin.Fields("siren").Value

                On Error Resume Next
                .FlgAutorisationCpe = tbMedecin.Fields("AutorisationCpe").Value

                ' With VersionTeltarex 0 the INS authorisation comes from the NumMedecinSaisie
                ' record. The current record is then reselected so tbMedecin points back at
                ' NumMedecin.
                If VersionTeltarex = 0 Then

                    Call BasBase.SelEnrTb(NumMedecinSaisie, BasCommun.tbMedecin)
                    .FlgAutorisationINS = tbMedecin.Fields("AutorisationINS").Value

                    Call BasBase.SelEnrTb(NumMedecin, BasCommun.tbMedecin)
                Else
                    .FlgAutorisationINS = tbMedecin.Fields("AutorisationINS").Value
                End If

                ' Val returns 0 when the decomposed situation is not numeric.
                .NumSituation = Val(decomp_situation(.situation))

                ' For a replacement doctor whose card type is not "02", the titular's billing
                ' number, key, tariff and agreement codes replace the doctor's own. The doctor's
                ' own name and first name are kept as nom_remplacant and prenom_remplacant.
                If FlgMedecinRemplacant(Medecin.NumMedecin) And .type_carte <> "02" Then
                    'Medecin remplaçant
                    With Medecin
                        .indicateur_signature = "2"

                        ' The titular's record is opened as a separate recordset, so tbMedecin
                        ' stays on the replacement's record.
                        dbMed_tit = SqlSelect(db_com, "medecin_base", "where num = " & .NumMedecinTitulaire, "", "", "", "", 0)

                        .num_identification_ps = Left(dbMed_tit.Fields("numIdFacture").Value, Len(dbMed_tit.Fields("numIdFacture").Value) - 1)
                        .cle_num_identification_ps = Right(dbMed_tit.Fields("NumIdFacture").Value, 1)

                        .nom_titulaire = dbMed_tit.Fields("nom").Value
                        .nom_remplacant = Medecin.nom
                        .prenom_titulaire = dbMed_tit.Fields("prenom").Value
                        .prenom_remplacant = Medecin.prenom
                        .code_convention = CStr(dbMed_tit.Fields("secteur").Value)
                        .code_specialite = VB6.Format(dbMed_tit.Fields("num_specialite").Value, "00")
                        ' Here zone_tarif is zero-padded to two digits, whereas the main path
                        ' takes it as CStr of the stored value.
                        .code_zone_tarif = VB6.Format(dbMed_tit.Fields("zone_tarif").Value, "00")
                        .code_zone_ik = VB6.Format(dbMed_tit.Fields("zone_ik").Value, "00")
                        .code_agrement_1 = CStr(dbMed_tit.Fields("agrement1").Value)
                        .code_agrement_2 = CStr(dbMed_tit.Fields("agrement2").Value)
                        .code_agrement_3 = CStr(dbMed_tit.Fields("agrement3").Value)
                        .caisse_PS = CStr(dbMed_tit.Fields("caisse_PS").Value)
                        .condition_exercice = CStr(dbMed_tit.Fields("exercice").Value)
                        dbMed_tit.Close()
                        dbMed_tit = Nothing
                    End With

                End If
            End With
            ' Runs after the replacement substitution, so for a replacement the executant carries
            ' the titular's identifiers.
            ssv_ecrans.InitExecutant(ssv_ecrans.infosExecutant, BasCommun.Medecin)

            NomCompletBaseLoc = RepertoireAltybaseServeur & "baseloc" & VB6.Format(Int(BasCommun.Medecin.NumMedecin / 100)) & ".mdb"
			' When the block's local database is missing, it is copied from the matching file
			' found under RepertoireEtalon and opened only if db_loc is not already open. An
			' existing file is not opened here.
			If TestPresenceFichier(NomCompletBaseLoc) = False Then
                response = RechercheNomCompletBaseDansEtalon(NomCompletBaseLoc, RepertoireEtalon)
				Call CopieFichier(response, NomCompletBaseLoc, True)
                'DEBUT CPS
                If BasCommun.db_loc Is Nothing Then
                    Call OuvertureBase(BasCommun.db_loc, NomCompletBaseLoc, False)
                End If
                'FIN CPS
            End If
        End If
		
	End Sub

    ''' <summary>
    ''' State 7 writes nothing and leaves the oriented names untouched. Otherwise five fields, each
    ''' followed by the separator, are stored, e.g. "DUPONT¤JEAN¤123¤2¤1¤".
    ''' </summary>
    Public Sub comp_traitant(ByRef sNom As String, ByRef sPrenom As String, ByRef sNumId As String, ByRef iEtat As Short, ByRef iMedTrait As Short)

        ' Calcule le médecin traitant et le mets dans la base patient
        Dim sData As String
        Dim sSep As String
        If iEtat <> 7 Then
            'ne pas modifier la ligne suivante
            sSep = "¤"
            sData = sNom & sSep & sPrenom & sSep & sNumId & sSep & CStr(iEtat) & sSep & CStr(iMedTrait) & sSep
            Call SqlInit()
            Call SqlAjout("traitant", sData)
            Call SqlUpdate(db_pat, "patient_data", "where num = " & patient.NumPatient)
            facfse.ident.nomOriente = sNom
            facfse.ident.prenomOriente = sPrenom
        End If

    End Sub
	''' <summary>
	''' Parses the string written by comp_traitant for the current patient and returns the parts
	''' through the ByRef arguments; the function value itself is always "". iEtat and iMedTrait
	''' keep their incoming values when their fields are missing.
	''' </summary>
	Public Function decomp_traitant(ByRef sNomTraitant As String, ByRef sPrenomTraitant As String, ByRef sNumIdTraitant As String, ByRef iEtat As Short, ByRef iMedTrait As Short) As String
        
        ' décompose le médecin traitant de la base patient avec le numéro rpps le plus souvent
        Dim sSep As String
        Dim posSep1, posSep2 As Short
        Dim posSep3, posSep4, posSep5 As Short
        Dim sData As String
        facfse.ident.autreMedecinTraitant = False
        decomp_traitant = ""
        'ne pas modifier la ligne suivante
        sSep = "¤"
        Dim res As DAO.Recordset = SqlSelect(db_pat, "patient_data", "where num = " & patient.NumPatient, "", "", "", "", 0, False)

        sData = res.Fields("traitant").Value
        res.Close()

        sNomTraitant = ""
        sPrenomTraitant = ""
        sNumIdTraitant = ""
        ' posSep2 holds the first separator and posSep1 the second; each later field is read only
        ' if the previous separator was found.
        posSep2 = InStr(1, sData, sSep, CompareMethod.Text)
        If posSep2 > 0 Then

            sNomTraitant = Left(sData, posSep2 - 1)

            posSep1 = InStr(posSep2 + 1, sData, sSep, CompareMethod.Text)
            If posSep1 > 0 Then

                sPrenomTraitant = Mid(sData, posSep2 + 1, posSep1 - posSep2 - 1)

                posSep3 = InStr(posSep1 + 1, sData, sSep, CompareMethod.Text)
                If posSep3 > 0 Then
                    sNumIdTraitant = Mid(sData, posSep1 + 1, posSep3 - posSep1 - 1)

                    posSep4 = InStr(posSep3 + 1, sData, sSep, CompareMethod.Text)
                    If posSep4 > 0 Then
                        ' A non-numeric state field leaves iEtat unchanged. When iEtatParcours is
                        ' the new-install or under-served-zone state, it overrides whatever value
                        ' is stored.
                        If IsNumeric(Mid(sData, posSep3 + 1, posSep4 - posSep3 - 1)) Then
                            '2 possibilités, soit c'est un etat choisi par l'utilisateur 1 "Adresse modifiée" ou 2 "traitant adressé par"
                            ' soit c'est un état intermédiare du a la facturation
                            If iEtatParcours <> iEtatNouvelleInstall And iEtatParcours <> iEtatZoneSousMedicalise  Then
                                iEtat = Val(Mid(sData, posSep3 + 1, posSep4 - posSep3 - 1))
                            Else
                                iEtat = iEtatParcours
                            End If

                        End If
                        ' With "DUPONT¤JEAN¤123¤2¤1¤" this yields name DUPONT, first name JEAN,
                        ' number 123, state 2 and iMedTrait 1.
                        posSep5 = InStr(posSep4 + 1, sData, sSep, CompareMethod.Text)
                        If posSep5 > 0 Then
                            iMedTrait = Val(Mid(sData, posSep4 + 1, posSep5 - posSep4 - 1))
                        End If
                    End If
                End If
                facfse.ident.nomOriente = sNomTraitant
                facfse.ident.prenomOriente = sPrenomTraitant
                ' Set only when at least two separators exist; a single-separator string still
                ' sets the name but leaves the flag False.
                facfse.ident.autreMedecinTraitant = True

            End If
        ElseIf sData <> "" Then
            ' A string with no separator is taken whole as the name, and autreMedecinTraitant
            ' stays False.
            sNomTraitant = sData
            facfse.ident.nomOriente = sNomTraitant
        End If
    End Function


    Public Function getParcoursDeSoinsDeIndexHorsFacturation(ByVal index As Integer) As ParcoursDeSoin

        ' Indices 1 to 11 map in list order; 0, negative or larger values all give EX.
        Select Case index
            Case 1
                Return ParcoursDeSoin.PT
            Case 2
                Return ParcoursDeSoin.AC
            Case 3
                Return ParcoursDeSoin.SP
            Case 4
                Return ParcoursDeSoin.PI
            Case 5
                Return ParcoursDeSoin.NE
            Case 6
                Return ParcoursDeSoin.PC
            Case 7
                Return ParcoursDeSoin.AX
            Case 8
                Return ParcoursDeSoin.SO
            Case 9
                Return ParcoursDeSoin.GB
            Case 10
                Return ParcoursDeSoin.F
            Case 11
                Return ParcoursDeSoin.CPT
            Case Else
                Return ParcoursDeSoin.EX
        End Select

    End Function
    Public Function get_parcours_de_soins_teltarex(index As Integer) As ParcoursDeSoin
        Dim sRetour As String = ""
        ' The allowed list depends on AME status, on whether the regime is "08" and on the invoice
        ' date. If exactly one parcours remains, it wins regardless of index.
        Dim lisr As List(Of String) = ZenveLio.Interface_entree_librairie.getListeParcours(sRetour, "", False, False, facfse.ident.en_AME, facfse.ident.regime_accident_de_travail = "08", CStr(facfse.ident.datfse))
        If (lisr.Count = 1) Then
            Return ZenveLio.Interface_entree_librairie.get_parcours_de_soins(lisr(0))
        Else
            Return getParcoursDeSoinsDeIndexHorsFacturation(index)
        End If

    End Function

    Public Function getIdNatureAssurance() As Integer

        Dim id As Integer = 0

        ' Checks run in priority order, maternity, then accident, then SMG (4) before prevention
        ' (3), so when several flags are set the earlier one wins; none set gives 0.
        If facfse.ident.matfse = "O" Then
            id = 1
        ElseIf facfse.ident.acctfse = "O" Then
            id = 2
        ElseIf facfse.ident.en_SMG Then
            id = 4
        ElseIf facfse.ident.actionprevention Then
            id = 3
        End If

        Return id

    End Function

    Public Sub setNatureAssurance(index As Integer)

        ' Every flag is cleared before one is set, so any index outside 1 to 4 leaves all cleared.
        ' For each index 0 to 4, getIdNatureAssurance then returns that same index.
        facfse.ident.matfse = "N"
        facfse.ident.acctfse = "N"
        facfse.ident.SMGfse = "N"
        facfse.ident.en_SMG = False
        facfse.ident.actionprevention = False
        Select Case index
            Case 1
                facfse.ident.matfse = "O"
            Case 2
                facfse.ident.acctfse = "O"
            Case 3
                facfse.ident.actionprevention = True
            Case 4
                facfse.ident.SMGfse = "O"
                facfse.ident.en_SMG = True
        End Select
    End Sub


End Module
