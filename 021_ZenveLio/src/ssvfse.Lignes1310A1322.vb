' Builds three record types, 1310, 1321 and 1322, each appended to the shared fsessv array at the
' slot returned by ajouteindfsessv, with a fixed field count and values read from the global
' facfse data and the VITALE card structure. Record 1310 carries regime, fund and centre codes,
' swapping the card's codes for the accident_de_travail ones while the record and chorgadest run,
' then restoring them. Record 1321 carries the complementary contract data, and record 1322
' carries a single R or M flag. With Option Compare Text every string comparison here ignores
' case, so "o" matches "O" and "topr" matches "TOPR".
Option Compare Text

Imports Teleservices

Namespace ZenveLio
Partial Public Module ssvfse

#Region "Declaration"
#End Region
    ''' <summary>
    ''' Returns -1 when benec is 0 and a Short 1 otherwise, boxed in Object.
    ''' </summary>
    Public Function mef_1310() As Object
        Dim aff_Orga_dest As Boolean
        Dim NO_CONTRAT_AMO As String = ""
        Dim nocontratamc As String = ""
        Dim nocontratrg As String = ""

        ' ajouteindfsessv yields the slot for the new record, and ReDim Fields(4) makes five
        ' elements, matching FieldsCount.
        indfsessv = ajouteindfsessv(indfsessv)
        ReDim fsessv(indfsessv).Fields(4)
        fsessv(indfsessv).FieldsCount = 5
        fsessv(indfsessv).Type = 1310
        ' In SMG mode the five fields are fixed literals, and the APCV service flag is set to
        ' match.
        If facfse.ident.en_SMG And facfse.ident.SMGfse = "O" Then
            Teleservices.ApcvService.apcv_en_SMG = True
            fsessv(indfsessv).Fields(0) = "08" 'Code produit
            fsessv(indfsessv).Fields(1) = "835" 'Code Marque
            fsessv(indfsessv).Fields(2) = "0300" 'version logiciel constructeur
            fsessv(indfsessv).Fields(3) = "835" 'Code Marque = logiciel émetteur
            fsessv(indfsessv).Fields(4) = "000" 'Version logiciel émetteur

            ' Only a nonzero benec jumps to FIN; with benec 0 the result is set to -1 and
            ' execution continues below, where the five fields are rewritten from the card.
            If benec = 0 Then
                mef_1310 = -1
            Else
                mef_1310 = CShort(1)
                GoTo FIN
            End If
        Else
            Teleservices.ApcvService.apcv_en_SMG = False
        End If
        ' si acccident du travail verification que les caissse de regime et de gestionnaires sont celles remontees par sesam vitale sinon il faut remplacer
        ' les variables de la carte dans tous les cas ( REGIME + C.GEST + C.ORGA)
        If facfse.ident.en_accident_de_travail And facfse.ident.fsevalid <> "O" And Not facfse.ident.fseTLA Then
            ' Both sides are formatted to fixed widths so that "1" and "01" compare equal; CInt
            ' throws on empty or non-numeric text, so these values must be numeric.
            If CInt(facfse.ident.regime_accident_de_travail).ToString("00") <> CInt(VITALE.assure.Fields(VITALE_CODE_REGIME)).ToString("00") Or _
            CInt(facfse.ident.caisse_accident_de_travail).ToString("000") <> CInt(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)).ToString("000") Or _
            CInt(facfse.ident.centre_accident_de_travail).ToString("0000") <> CInt(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)).ToString("0000") Then
                aff_Orga_dest = True
                ' The card's original codes are kept so that they can be put back once the record
                ' is filled.
                NO_CONTRAT_AMO = VITALE.assure.Fields(VITALE_CODE_REGIME)
                nocontratamc = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)
                nocontratrg = VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)
                Log(("AT1 assure " & VITALE.benef(benec).Fields(VITALE_NOM_USUEL) & " " & VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(benec).Fields(VITALE_PRENOM)))
                VITALE.assure.Fields(VITALE_CODE_REGIME) = CInt(facfse.ident.regime_accident_de_travail).ToString("00")
                VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = CInt(facfse.ident.caisse_accident_de_travail).ToString("000")
                VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = CInt(facfse.ident.centre_accident_de_travail).ToString("0000")
                ' chorgadest runs after the card codes are replaced, so it sees the
                ' accident_de_travail codes.
                chorgadest(facfse.ident.en_SMG)
            End If
        End If
        ' AT3 au ministere la caisse et le régime doivent être remplacés par ceux du 192
        If facfse.ident.en_accident_de_travail Then
            ' This second check does not test fsevalid, so it also covers fsevalid = "O". When the
            ' first block has already replaced the codes, the card now equals them and this block
            ' is skipped, so the saved originals are not overwritten.
            If Not facfse.ident.fseTLA Then
                If CInt(facfse.ident.regime_accident_de_travail).ToString("00") <> CInt(VITALE.assure.Fields(VITALE_CODE_REGIME)).ToString("00") Or _
      CInt(facfse.ident.caisse_accident_de_travail).ToString("000") <> CInt(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)).ToString("000") Or _
      CInt(facfse.ident.centre_accident_de_travail).ToString("0000") <> CInt(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)).ToString("0000") Then
                    aff_Orga_dest = True
                    NO_CONTRAT_AMO = VITALE.assure.Fields(VITALE_CODE_REGIME)
                    nocontratamc = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)
                    nocontratrg = VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)
                    Log(("AT2 assure " & VITALE.benef(benec).Fields(VITALE_NOM_USUEL) & " " & VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(benec).Fields(VITALE_PRENOM)))
                    VITALE.assure.Fields(VITALE_CODE_REGIME) = CInt(facfse.ident.regime_accident_de_travail).ToString("00")
                    VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = CInt(facfse.ident.caisse_accident_de_travail).ToString("000")
                    VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = CInt(facfse.ident.centre_accident_de_travail).ToString("0000")

                    ' chorgadest is skipped when the regime is "00" or the fund is "000".
                    If VITALE.assure.Fields(VITALE_CODE_REGIME) <> "00" And VITALE.assure.Fields(VITALE_CODE_REGIME) <> "" And _
                    VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) <> "000" And VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) <> "" Then
                        chorgadest(facfse.ident.en_SMG)
                    End If
                End If
            End If
        End If
        ' Fields 0 and 1 are zero-padded to 2 and 3 digits; CInt throws if the card value is not
        ' numeric.
        fsessv(indfsessv).Fields(0) = CInt(VITALE.assure.Fields(VITALE_CODE_REGIME)).ToString("00")
        fsessv(indfsessv).Fields(1) = CInt(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)).ToString("000")
        If IsNumeric(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)) Then
            ' A centre above 999 keeps four digits. Otherwise regime "03" pads on the right and
            ' every other regime pads on the left, so centre 12 gives "0120" under regime 03 and
            ' "0012" otherwise.
            If Val(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)) > 999 Then
                fsessv(indfsessv).Fields(2) = CInt(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)).ToString("0000")
            Else
                If CInt(VITALE.assure.Fields(VITALE_CODE_REGIME)).ToString("00") = "03" Then
                    fsessv(indfsessv).Fields(2) = CInt(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)).ToString("000") & "0"
                Else
                    fsessv(indfsessv).Fields(2) = "0" & CInt(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)).ToString("000")
                End If
            End If
        Else
            ' A non-numeric or empty centre becomes "0000".
            fsessv(indfsessv).Fields(2) = "0000"
        End If

        ' orgadest and centreinfo are read after any chorgadest call above.
        fsessv(indfsessv).Fields(3) = VITALE.orgadest
        fsessv(indfsessv).Fields(4) = VITALE.centreinfo
        ' The card codes are restored only when one of the accident_de_travail blocks swapped
        ' them.
        If aff_Orga_dest Then
            VITALE.assure.Fields(VITALE_CODE_REGIME) = NO_CONTRAT_AMO
            VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = nocontratamc
            VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = nocontratrg
        End If
        If benec = 0 Then
            mef_1310 = -1
        Else
            mef_1310 = CShort(1)
        End If
FIN:
    End Function

    ''' <summary>
    ''' Starts at -1 and ends at 1 only when field 1, the complementary contract number, is
    ''' non-blank after all overrides.
    ''' </summary>
    Public Function mef_1321() As Short
        mef_1321 = -1
        Dim PTYPCO As Short = 1
        Dim ptypnm As Short = 1
        ' A new 13-field record is appended, indices 0 to 12.
        indfsessv = ajouteindfsessv(indfsessv)
        ReDim fsessv(indfsessv).Fields(12)
        fsessv(indfsessv).FieldsCount = 13
        fsessv(indfsessv).Type = 1321
        ' For topcmu, a zero or blank contract type defaults to 89.
        If facfse.ident.topcmu Then
            If IsNumeric(facfse.ident.cc.typecontrat) Then
                If facfse.ident.cc.typecontrat = 0 Then
                    facfse.ident.cc.typecontrat = 89
                End If
            Else
                If Trim(facfse.ident.cc.typecontrat) = "" Then
                    facfse.ident.cc.typecontrat = 89
                End If
            End If
        End If
        ' A one-character type is zero-padded, so "5" becomes "05"; a type that is still blank
        ' after trimming is forced to "00".
        fsessv(indfsessv).Fields(0) = facfse.ident.cc.typecontrat.PadLeft(2, "0"c)
        If Trim(fsessv(indfsessv).Fields(0)) = "" Then
            fsessv(indfsessv).Fields(0) = "00"
        End If
        ' The member number is uppercased and padded with spaces or cut to exactly 8 characters.
        fsessv(indfsessv).Fields(2) = Left(UCase(facfse.ident.cc.noadherent) & "        ", 8)
        ' attention le type contrat doit avoir une longeur de 16 pour PO4S et 15 caratéres pour HPRIM
        If facfse.ident.STSidentModule = "4" Then 'prohelper
            ' The reference is cut to 16 characters only when STSidentModule is "4"; otherwise it
            ' passes through at any length.
            fsessv(indfsessv).Fields(3) = Left(facfse.ident.cc.referencejustif, 16)
        Else 'hprim
            fsessv(indfsessv).Fields(3) = facfse.ident.cc.referencejustif
        End If
        ' The supporting-document code comes from ADR_infosComplementaires when avecAdrMutuelle is
        ' set, and it overwrites facfse as well.
        If facfse.ident.avecAdrMutuelle Then
            facfse.ident.cc.piecejustif = ADR_infosComplementaires.PieceJustificative
        End If
        ' Field 4 is a concatenation: the document code, then nonaccordAMO, then T or H, then 6 or
        ' 1. For example, "2" with an empty nonaccordAMO, tpcomp "O" and globtotalao 0 gives
        ' "2T6".
        fsessv(indfsessv).Fields(4) = facfse.ident.cc.piecejustif
        fsessv(indfsessv).Fields(4) = fsessv(indfsessv).Fields(4) & facfse.ident.cc.nonaccordAMO
        If facfse.ident.tpcomp = "O" Then
            fsessv(indfsessv).Fields(4) = fsessv(indfsessv).Fields(4) & "T"
        Else
            fsessv(indfsessv).Fields(4) = fsessv(indfsessv).Fields(4) & "H"
        End If

        ' Both avec_DRE branches append "1", so only this condition chooses between 6 and 1.
        If (fseEnrichie And (Not facfse.ident.tpAmo_b)) Or facfse.ident.en_dreSsFse Or globtotalao = 0 Then
            fsessv(indfsessv).Fields(4) = fsessv(indfsessv).Fields(4) & "6"
        Else
            If facfse.ident.avec_DRE Then
                'La reconnaissance des startégies AMC1 ne présente pas de différence dans un tanstert HPR
                'domaine FULL au lieu de 1
                fsessv(indfsessv).Fields(4) = fsessv(indfsessv).Fields(4) & "1"
            Else
                fsessv(indfsessv).Fields(4) = fsessv(indfsessv).Fields(4) & "1"
            End If
        End If
        ' The contract number is uppercased. It is replaced by nine spaces followed by M when any
        ' of the three conditions below holds; since And binds before Or, each modegestion test
        ' pairs with its own flag.
        fsessv(indfsessv).Fields(1) = UCase(vbcartevitale.nocontratcomp(benec, date_de_reference_AMC, facfse.ident.en_AME))
        If (facfse.ident.topcmu) And (facfse.ident.cc.modegestion <> 2) Or (facfse.ident.cc.modegestion <> 2 And facfse.ident.patientmedecinreferent) Or facfse.ident.tpcoordonne Then
            fsessv(indfsessv).Fields(1) = "         M"
        End If


        If vbcartevitale.nocontratcomp(benec, date_de_reference_AMC, facfse.ident.en_AME) = NO_CONTRAT_AME And Not facfse.ident.en_AME And facfse.ident.cc.modegestion = 1 Then
        End If

        ' For topcmu without choixcmusortant, modegestion 2 gives type 99 when fseEnrichie is set
        ' or the transfertversoct option is non-zero, and 89 otherwise. Other modes force 89
        ' unless the type is already 92, 93 or 94.
        If facfse.ident.topcmu And Not mutuelles.choixcmusortant Then

            If facfse.ident.cc.modegestion = 2 Then
                If Not fseEnrichie Then

                    ' GetPrivateProfileint reads the option from the tcecini INI file and returns
                    ' the default 0 when the key is absent.
                    If Declare32.GetPrivateProfileint("options", "transfertversoct", 0, tcecini) = 0 Then
                        fsessv(indfsessv).Fields(0) = "89"
                    Else
                        fsessv(indfsessv).Fields(0) = "99"
                    End If
                Else
                    fsessv(indfsessv).Fields(0) = "99"
                End If
            Else
                If facfse.ident.cc.typecontrat = "92" Or facfse.ident.cc.typecontrat = "93" Or facfse.ident.cc.typecontrat = "94" Then
                Else
                    fsessv(indfsessv).Fields(0) = "89"
                End If
            End If
        End If
        ' This override applies whether or not topcmu is set. It sets 99 for modegestion 2 only
        ' when the option equals exactly 1, while the block above also accepts other non-zero
        ' values.
        If (fseEnrichie Or (Declare32.GetPrivateProfileint("options", "transfertversoct", 0, tcecini) = 1)) And facfse.ident.cc.modegestion = 2 Then
            fsessv(indfsessv).Fields(0) = "99"
        End If
        ' Card reading types 1 and 2 fill fields 5 to 12 from the cc data; every other type goes
        ' to the else branch.
        If VITALE_TYPE_LECTURE = 2 Or VITALE_TYPE_LECTURE = 1 Then
            fsessv(indfsessv).Fields(5) = Trim(facfse.ident.cc.contratEDI)
            fsessv(indfsessv).Fields(6) = "99"
            ' Routing, domain and host are blanked in management mode 1, for a referring physician
            ' outside mode 2, or for tpcoordonne.
            If facfse.ident.cc.modegestion = 1 Or (facfse.ident.patientmedecinreferent And Not facfse.ident.cc.modegestion = 2) Or facfse.ident.tpcoordonne Then
                fsessv(indfsessv).Fields(7) = ""
                fsessv(indfsessv).Fields(8) = ""
                fsessv(indfsessv).Fields(10) = ""
            Else
                fsessv(indfsessv).Fields(7) = facfse.ident.cc.Routage
                fsessv(indfsessv).Fields(8) = Trim(facfse.ident.cc.domaine)
                fsessv(indfsessv).Fields(10) = facfse.ident.cc.hote
            End If
            ' tpcoordonne forces processing indicator 62.
            If facfse.ident.tpcoordonne Then fsessv(indfsessv).Fields(9) = "62" Else fsessv(indfsessv).Fields(9) = Trim(facfse.ident.cc.indictrt)
            ' An identifier starting with a NUL character is treated as empty, the same as a blank
            ' one.
            If Trim(facfse.ident.cc.identifiantassureAMC) = "" Or Left(facfse.ident.cc.identifiantassureAMC, 1) = vbNullChar Then
                fsessv(indfsessv).Fields(11) = ""
            Else
                fsessv(indfsessv).Fields(11) = "" & facfse.ident.cc.identifiantassureAMC
            End If
            ' tpcoordonne also clears the member number in field 2 and the AMC identifier.
            If facfse.ident.tpcoordonne Then
                fsessv(indfsessv).Fields(2) = ""
                fsessv(indfsessv).Fields(11) = ""
            End If
            fsessv(indfsessv).Fields(12) = ""
        Else ' auparavant on faisait un R4S absent ici on task en charge les autre type de contrat 
            ' With a card present, field 2 is refilled from numeroadherentmutuelle, and fields 3
            ' to 5 are cleared.
            If vitale_presente Then
                fsessv(indfsessv).Fields(2) = Left(UCase(facfse.ident.numeroadherentmutuelle) & "        ", 8)
                fsessv(indfsessv).Fields(3) = "" 'contrat ou numéro d'adhérent à une complémentaire santé //non pris en compte lorsque la lecture de carte vitale est en mode standard AMC
                fsessv(indfsessv).Fields(4) = "" 'Pièce justificative de la complémentaire santé
                fsessv(indfsessv).Fields(5) = "" 'Traitement EDI
                fsessv(indfsessv).Fields(6) = "99" 'Domaine d'usage
                fsessv(indfsessv).Fields(7) = facfse.ident.cc.Routage 'Routage logique
                fsessv(indfsessv).Fields(8) = Trim(facfse.ident.cc.domaine) 'Dénomination de l'application AMC
                fsessv(indfsessv).Fields(9) = Trim(facfse.ident.cc.indictrt) 'Indicateur de traitement
                fsessv(indfsessv).Fields(10) = facfse.ident.cc.hote 'Information de suivi du serveur AMC
                If Trim(facfse.ident.cc.identifiantassureAMC) = "" Or Left(facfse.ident.cc.identifiantassureAMC, 1) = vbNullChar Then
                    fsessv(indfsessv).Fields(11) = "" 'Identifiant unique de l'assuré chez le complémentaire
                Else
                    ' The identifier is right-aligned to 15 with zeros, so "123" gives
                    ' "000000000000123"; longer values keep their last 15 characters.
                    fsessv(indfsessv).Fields(11) = Right("000000000000000" & Trim(facfse.ident.cc.identifiantassureAMC), 15) 'Identifiant unique de l'assuré chez le complémentaire santé
                End If
                fsessv(indfsessv).Fields(12) = "" 'type de lecture

            Else
                ' Without a card, fields 2 to 4 keep the values set above.
                fsessv(indfsessv).Fields(5) = "" 'Traitement EDI
                fsessv(indfsessv).Fields(6) = "99" 'Domaine d'usage
                fsessv(indfsessv).Fields(7) = facfse.ident.cc.Routage 'Routage logique
                fsessv(indfsessv).Fields(8) = Trim(facfse.ident.cc.domaine) 'Dénomination de l'application AMC
                fsessv(indfsessv).Fields(9) = Trim(facfse.ident.cc.indictrt) 'Indicateur de traitement
                fsessv(indfsessv).Fields(10) = Trim(facfse.ident.cc.hote) 'Information de suivi du serveur AMC
                If Trim(facfse.ident.cc.identifiantassureAMC) = "" Or Left(facfse.ident.cc.identifiantassureAMC, 1) = vbNullChar Then
                    fsessv(indfsessv).Fields(11) = "" 'Identifiant unique de l'assuré chez le complémentaire
                Else
                    ' Here the identifier is left-aligned and space-padded to 15 instead of
                    ' zero-padded.
                    fsessv(indfsessv).Fields(11) = Left(Trim(facfse.ident.cc.identifiantassureAMC) & "               ", 15) 'Identifiant unique de l'assuré chez le complémentaire santé
                End If
                fsessv(indfsessv).Fields(12) = "" 'type de lecture
            End If
        End If
        If Len(Trim(fsessv(indfsessv).Fields(1))) = 0 Then
            mef_1321 = -1
        Else
            mef_1321 = 1
        End If


    End Function

    ''' <summary>
    ''' Always returns a Short 1 boxed in Object.
    ''' </summary>
    Public Function mef_1322() As Object
        indfsessv = ajouteindfsessv(indfsessv)
        ReDim fsessv(indfsessv).Fields(0)
        fsessv(indfsessv).FieldsCount = 1
        fsessv(indfsessv).Type = 1322
        ' Only top_m "TOPR", in any case, gives R; every other value, including an empty one,
        ' gives M.
        If facfse.ident.top_m = "TOPR" Then
            fsessv(indfsessv).Fields(0) = "R"
        Else
            fsessv(indfsessv).Fields(0) = "M"
        End If
        mef_1322 = CShort(1)
    End Function

End Module
End Namespace
