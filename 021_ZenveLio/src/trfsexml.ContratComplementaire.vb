' Copies a complementary contract read from an XML invoice (facxml.ident) into two places: the
' beneficiary's card data in VITALE.cbenef and the invoice's contract context in facfse.ident.cc.
' forcecontratcompxml rewrites the card blocks. It writes either one complementary-data block or a
' mutuelle block paired with a rights period, and its choice depends on
' facfse.ident.cc.modegestion, which chargecontratcompxml copies in after its contract lookup.
' chargecontratcompxml fills the context from the XML, then refines it from the matching row of
' the mutuelles4 table. Option Compare Text makes every string comparison here case-insensitive,
' so "ro" matches "RO".
Option Compare Text
Imports System.Xml.Serialization
Imports System.Security.Cryptography.Xml
Imports System.ServiceModel.Dispatcher
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Runtime.InteropServices
Imports System.ServiceModel
Imports System.Xml.XPath
Imports Teleservices.InterfaceSSV
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.Structures_publiques_services
Imports Teleservices.fonctionsCommunes
Imports Teleservices.structures_publiques_generales
Imports ZenveLio.structures_publiques_xml
Imports ZenveLio.interface_entree_vitale
Namespace ZenveLio
Partial Module trfsexml

    ''' <summary>
    ''' Forces the XML's complementary contract onto beneficiary indicebenef. Card arrays are used
    ''' from index 1, with each count field equal to the upper bound; ReDim to (0) empties a list,
    ''' leaving only the unused slot 0.
    ''' </summary>
    Public Sub forcecontratcompxml(ByVal indicebenef As Short, ByVal nocontrat As String, ByVal dateavoir As Date)

        Dim oc As Integer
        Dim dv As String
        Dim wdatemut As Date
        Dim wdatemutf As Date
        ' Management mode 2, or a contract longer than 8 characters (say a 10-character one), goes
        ' to the complementary-data block; otherwise the contract, at most 8 characters, goes into
        ' a zero-padded mutuelle block.
        If facfse.ident.cc.modegestion = 2 Or Len(facxml.ident.contratcomp) > 8 Then

            If VITALE_TYPE_LECTURE = 1 Then
                'on ne fait rien, on a forcement un seul contrat comp, DAt1C2 si lecture avec facture !
            End If
            ' Mutuelle and period lists are emptied so the card carries only the
            ' complementary-data form of the contract.
            If VITALE.cbenef(indicebenef).nbpermutuelle > 0 Or VITALE.cbenef(indicebenef).nbmutuelle > 0 Then
                VITALE.cbenef(indicebenef).nbpermutuelle = 0
                ReDim VITALE.cbenef(indicebenef).mutuelle(0)
                ReDim VITALE.cbenef(indicebenef).perdmut(0)
                VITALE.cbenef(indicebenef).nbmutuelle = 0
            End If
            'forcer les dates
            Dim w As Integer = vbcartevitale.inddroitscomp140(indicebenef, date_de_reference_AMC)
            ' inddroitscomp140 picks the block valid at date_de_reference_AMC; when it returns 0
            ' but blocks exist, the first block is overwritten instead.
            If w = 0 And VITALE.cbenef(indicebenef).nbdonneescomp > 0 Then w = 1
            ' With no block at all, one is created with 12 fields (indices 0 to 11) and w points
            ' at it, so the field writes below always have a target.
            If VITALE.cbenef(indicebenef).nbdonneescomp = 0 Then
                VITALE.cbenef(indicebenef).nbdonneescomp += 1

                ReDim Preserve VITALE.cbenef(indicebenef).donneescomp(VITALE.cbenef(indicebenef).nbdonneescomp)
                ReDim Preserve VITALE.cbenef(indicebenef).donneescomp(VITALE.cbenef(indicebenef).nbdonneescomp).Fields(11)
                VITALE.cbenef(indicebenef).donneescomp(VITALE.cbenef(indicebenef).nbdonneescomp).FieldsCount = 12
                w = VITALE.cbenef(indicebenef).nbdonneescomp
                VITALE.cbenef(indicebenef).donneescomp(w).Type = &H6D
            Else

            End If

            ' Validity dates are written as yyyyMMdd followed by "0000"; CDate throws if
            ' debvalidcomp or finvalidcomp cannot be read as a date.
            VITALE.cbenef(indicebenef).donneescomp(w).Fields(VITALE_COMPL_DEBUTVALID) = CDate(facxml.ident.debvalidcomp).ToString("yyyyMMdd0000")
            VITALE.cbenef(indicebenef).donneescomp(w).Fields(VITALE_COMPL_FINVALID) = CDate(facxml.ident.finvalidcomp).ToString("yyyyMMdd0000")
            VITALE.cbenef(indicebenef).donneescomp(w).Fields(VITALE_COMPL_COMPB2) = UCase(RTrim(facxml.ident.contratcomp))
            VITALE.cbenef(indicebenef).donneescomp(w).Fields(VITALE_COMPL_ADHERENT) = UCase(facxml.ident.adhcomp)
            VITALE.cbenef(indicebenef).donneescomp(w).Fields(VITALE_COMPL_ROUTAGE) = UCase(facxml.ident.routagecomp)
            VITALE.cbenef(indicebenef).donneescomp(w).Fields(VITALE_COMPL_DOMAINE) = UCase(facxml.ident.domainecomp)
            ' An empty treatment indicator is stored back into facxml.ident as "00", so later
            ' readers of traitementcomp see the default too.
            If facxml.ident.traitementcomp = "" Then
                facxml.ident.traitementcomp = "00"
            End If
            ' PadLeft makes single-character indicators two wide, e.g. "2" becomes "02".
            VITALE.cbenef(indicebenef).donneescomp(w).Fields(VITALE_COMPL_INDICTRT) = CStr(facxml.ident.traitementcomp.PadLeft(2, "0"))
            VITALE.cbenef(indicebenef).donneescomp(w).Fields(VITALE_COMPL_IDENTHOTE) = facxml.ident.hotecomp
            VITALE.cbenef(indicebenef).donneescomp(w).Fields(VITALE_COMPL_AIGUILLAGESTS) = facxml.ident.codests
            ' Service fields and the EDI contract are blanked rather than kept from an earlier
            ' block.
            VITALE.cbenef(indicebenef).donneescomp(w).Fields(VITALE_COMPL_TYPSERVSTS) = ""
            VITALE.cbenef(indicebenef).donneescomp(w).Fields(VITALE_COMPL_SERVICESSTS) = ""
            VITALE.cbenef(indicebenef).donneescomp(w).Fields(VITALE_COMPL_COMPEDI) = ""
        Else
            ' Mirror of the first branch: the complementary-data list is emptied so only the
            ' mutuelle form remains.
            If VITALE.cbenef(indicebenef).nbdonneescomp > 0 Then
                VITALE.cbenef(indicebenef).nbdonneescomp = 0
                ReDim VITALE.cbenef(indicebenef).donneescomp(0)
            End If
            ' With existing mutuelle and period lists, nothing is added; the contract replaces the
            ' identifier of the mutuelle whose period covers dateavoir, with period oc and
            ' mutuelle oc taken as a pair.
            If VITALE.cbenef(indicebenef).nbpermutuelle > 0 And VITALE.cbenef(indicebenef).nbmutuelle > 0 Then

                For oc = 1 To VITALE.cbenef(indicebenef).nbpermutuelle

                    ' The field text starts yyyyMMdd; Mid takes characters 7-8, 5-6 and 1-4 to
                    ' rebuild it as dd/MM/yyyy for IsDate and CDate, which parse with the current
                    ' culture.
                    dv = Mid(VITALE.cbenef(indicebenef).perdmut(oc).Fields(VITALE_MUT_DEBUTDROITS), 7, 2) + "/" + Mid(VITALE.cbenef(indicebenef).perdmut(oc).Fields(VITALE_MUT_DEBUTDROITS), 5, 2) + "/" + Mid(VITALE.cbenef(indicebenef).perdmut(oc).Fields(VITALE_MUT_DEBUTDROITS), 1, 4)
                    ' An unreadable start or end date ends the whole Sub, leaving later periods
                    ' unchecked and the card unchanged.
                    If Not IsDate(dv) Then Exit Sub
                    wdatemut = CDate(dv)
                    dv = Mid(VITALE.cbenef(indicebenef).perdmut(oc).Fields(VITALE_MUT_FINDROITS), 7, 2) + "/" + Mid(VITALE.cbenef(indicebenef).perdmut(oc).Fields(VITALE_MUT_FINDROITS), 5, 2) + "/" + Mid(VITALE.cbenef(indicebenef).perdmut(oc).Fields(VITALE_MUT_FINDROITS), 1, 4)
                    If Not IsDate(dv) Then Exit Sub
                    wdatemutf = CDate(dv)
                    ' Both DateDiff tests hold when start <= dateavoir <= end, ends included; a
                    ' period starting the day after dateavoir gives +1 and is skipped. If no
                    ' period matches, the loop ends and nothing is written.
                    If DateDiff(DateInterval.Day, dateavoir, wdatemut) <= 0 And DateDiff(DateInterval.Day, dateavoir, wdatemutf) >= 0 Then
                        'c'est la date souhaitée
                        VITALE.cbenef(indicebenef).mutuelle(oc).Fields(VITALE_MUT_IDENT) = facxml.ident.contratcomp
                        Exit Sub
                    End If
                    'on recommence sinon pour trouver la période correspondant à la date
                Next

            Else
                ' Otherwise any partial lists are reset so exactly one mutuelle and one period are
                ' rebuilt from scratch.
                If VITALE.cbenef(indicebenef).nbpermutuelle > 0 Then
                    VITALE.cbenef(indicebenef).nbpermutuelle = 0
                    ReDim VITALE.cbenef(indicebenef).perdmut(0)

                End If
                If VITALE.cbenef(indicebenef).nbmutuelle > 0 Then
                    VITALE.cbenef(indicebenef).nbmutuelle = 0
                    ReDim VITALE.cbenef(indicebenef).mutuelle(0)
                End If
                VITALE.cbenef(indicebenef).nbmutuelle += 1

                ReDim Preserve VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle)
                ' The block is seeded from SSVBuffer2Bloc(vbcartevitale.tbv), then its field array
                ' is resized to six entries (0 to 5) and each field is set explicitly.
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle) = SSVBuffer2Bloc(vbcartevitale.tbv)
                ReDim Preserve VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Fields(5)
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).FieldsCount = 6
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Type = &H6B
                ' Short contracts are zero-padded, e.g. "1234" becomes "00001234"; an empty
                ' traitementcomp two lines below becomes "00" the same way.
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Fields(VITALE_MUT_IDENT) = facxml.ident.contratcomp.PadLeft(8, "0")
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Fields(VITALE_MUT_GARANTIES) = "OOOOOOOO"
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Fields(VITALE_MUT_INDICTRT) = facxml.ident.traitementcomp.PadLeft(2, "0")
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Fields(VITALE_MUT_TYPSERVSTS) = ""
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Fields(VITALE_MUT_SERVICESSTS) = ""
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Fields(VITALE_MUT_AIGUILLAGESTS) = facxml.ident.codests
                'ajouter deux zones
                VITALE.cbenef(indicebenef).nbpermutuelle += 1

                ' The matching period block has two fields, start and end of rights, in the same
                ' yyyyMMdd0000 format that the search loop above reads back with Mid.
                ReDim Preserve VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle)
                VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle) = SSVBuffer2Bloc(vbcartevitale.tbv)
                ReDim Preserve VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle).Fields(1)
                VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle).FieldsCount = 2
                VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle).Type = PERIODE_MUTUELLE_TYPE
                VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle).Fields(VITALE_MUT_DEBUTDROITS) = CDate(facxml.ident.debvalidcomp).ToString("yyyyMMdd0000")
                VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle).Fields(VITALE_MUT_FINDROITS) = CDate(facxml.ident.finvalidcomp).ToString("yyyyMMdd0000")
            End If

        End If
    End Sub
    ''' <summary>
    ''' Builds the invoice's contract context facfse.ident.cc, first straight from facxml.ident with
    ''' blank defaults, then, when widentct is positive, refined from the mutuelles4 row.
    ''' </summary>
    Public Sub chargecontratcompxml()
        Dim cms As String = ""
        Dim reftypm As String = ""
        Dim regimetypm As String = ""
        Dim modegestionsts As Short
        Dim mutm As DAO.Recordset = Nothing
        Dim dateavoir As Date
        Dim oo As Boolean
        Dim orctm As String = ""
        'renseigner le contexte
        facfse.ident.cc.aiguillage = facxml.ident.codests
        facfse.ident.cc.contrat = facxml.ident.contratcomp
        facfse.ident.cc.contratEDI = ""
        facfse.ident.cc.criteresecondaire = ""
        facfse.ident.cc.desactivationSTS = False
        facfse.ident.cc.domaine = facxml.ident.domainecomp
        facfse.ident.cc.hote = ""
        facfse.ident.cc.identifiantassureAMC = ""
        facfse.ident.cc.indictrt = facxml.ident.traitementcomp
        facfse.ident.cc.noadherent = facxml.ident.adhcomp
        ' entdefcomp maps to "D" when True, otherwise to a single space, keeping the field one
        ' character wide.
        oo = facxml.ident.entdefcomp
        If oo = True Then
            facfse.ident.cc.nonaccordAMO = "D"
        Else
            facfse.ident.cc.nonaccordAMO = " "
        End If
        facfse.ident.cc.normeretour = ""
        facfse.ident.cc.operateurreglement = ""
        facfse.ident.cc.piecejustif = ""
        ' referencejustif is sixteen spaces rather than empty.
        facfse.ident.cc.referencejustif = "                "
        facfse.ident.cc.Routage = facxml.ident.routagecomp
        facfse.ident.cc.service = ""
        facfse.ident.cc.typecontrat = ""
        facfse.ident.cc.typeservice = ""
        ' widentct is cleared before the lookup, so if it is still 0 afterwards all the row-based
        ' refinement below is skipped.
        widentct = 0
        ' The True branch is empty: the mutuelles4 row is opened only when recherche_OC returns
        ' anything other than True, and otherwise mutm stays Nothing.
        If recherche_OC(benec, dateavoir, RTrim(facxml.ident.contratcomp), VITALE.assure.Fields(VITALE_CODE_REGIME), VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE), VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE), _
         facxml.ident.routagecomp, reftypm, regimetypm, cms, widentct, modegestionsts, orctm, False) = True Then
        Else
            Dim wsql As String

            ' Str puts a leading space before positive numbers (Str(42) is " 42"), which Trim
            ' removes before the number goes into the SQL.
            wsql = "select * from mutuelles4 where numero=" + Trim(Str(widentct))
            If wsql Is Nothing Then
                wsql = ""
            End If
            sqlstr = wsql
            ' Opened as a snapshot; EOF and BOF both true, as tested below, means no row has that
            ' numero.
            mutm = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
            If mutm.EOF And mutm.BOF Then
            End If
        End If

        If (widentct > 0) Then
            facfse.ident.cc.origineContexteConventionnel = orctm
            If Not (mutm.EOF And mutm.BOF) Then

                facfse.ident.cc.typeconvention = videsinull(mutm![typeconvention])
                ' typecontrat is left-padded to two characters, e.g. 5 becomes "05".
                facfse.ident.cc.typecontrat = CStr(zerosinull(mutm![typecontrat])).PadLeft(2, "0")

                ' A two-space convention type on a contract routed RO is replaced by "RO"; under
                ' Option Compare Text the routing test ignores case.
                If facfse.ident.cc.typeconvention = "  " Then
                    If facfse.ident.cc.Routage = "RO" Then
                        facfse.ident.cc.typeconvention = "RO"
                    End If
                End If
            End If
            If mutm.EOF And mutm.BOF Then
            Else
                ' For contracts not routed RO, indictrt follows the row: attestationpapier "0"
                ' gives "00"; otherwise typeaccord "H" gives "12", "T" gives "22" and any other
                ' value "32".
                If facfse.ident.cc.Routage <> "RO" Then
                    If videsinull(mutm![attestationpapier]) = "0" Then
                        facfse.ident.cc.indictrt = "00"
                    Else
                        If videsinull(mutm![typeaccord]) = "H" Then
                            facfse.ident.cc.indictrt = "12"
                        Else

                            If videsinull(mutm![typeaccord]) = "T" Then
                                facfse.ident.cc.indictrt = "22"
                            Else
                                facfse.ident.cc.indictrt = "32"
                            End If
                        End If

                    End If
                End If

                ' A non-empty row value overrides the XML's STS routing code, while the row's
                ' Routage is used, uppercased, only when the XML gave none.
                If videsinull(mutm![aiguillageSTS]) <> "" Then
                    facfse.ident.cc.aiguillage = videsinull(mutm![aiguillageSTS])
                End If
                If videsinull(mutm![Routage]) <> "" Then
                    If facfse.ident.cc.Routage = "" Then
                        facfse.ident.cc.Routage = UCase(mutm![Routage].Value)
                    End If
                End If
                ' The host is computed first and then passed into traitedomaine, so swapping these
                ' calls would change the domain; the last argument is 1 when the XML sets
                ' attestationcomp.
                If facxml.ident.attestationcomp = True Then
                    facfse.ident.cc.hote = traitehote(mutm, facfse.ident.cc.Routage, facfse.ident.cc.hote, facfse.ident.cc.domaine, 1)
                    facfse.ident.cc.domaine = traitedomaine(mutm, facfse.ident.cc.Routage, facfse.ident.cc.hote, facfse.ident.cc.domaine, 1)
                Else
                    facfse.ident.cc.hote = traitehote(mutm, facfse.ident.cc.Routage, facfse.ident.cc.hote, facfse.ident.cc.domaine, 0)
                    facfse.ident.cc.domaine = traitedomaine(mutm, facfse.ident.cc.Routage, facfse.ident.cc.hote, facfse.ident.cc.domaine, 0)
                End If
                ' This management mode is what forcecontratcompxml tests against 2 when choosing
                ' between its two branches.
                facfse.ident.cc.modegestion = modegestionsts
            End If
            If widentct > 0 Then
                ' For a CMU attestation, the contract number picks one of three module flags, and
                ' "88888888" is also rewritten to seven spaces followed by R.
                If facxml.ident.attcmu = True Then
                    'c'est une cmu il faut eventuellement changer le contrat
                    If facxml.ident.contratcomp = "99999997" Then
                        choixcmucaisse = True
                    Else
                        If facxml.ident.contratcomp = "88888888" Then
                            choixcmureferencee = True
                            ' Only facxml.ident is rewritten here; facfse.ident.cc.contrat keeps
                            ' the value copied at the start of this Sub.
                            facxml.ident.contratcomp = "       R"
                            cmuenvoidirect = True
                        Else
                            choixcmuautre = True

                        End If
                    End If
                End If
                If Not (mutm.EOF And mutm.BOF) Then
                    ' traiteindictrt receives the management mode, the XML indicator and the row's
                    ' raw attestationpapier value, and its result becomes the context's indictrt.
                    facfse.ident.cc.indictrt = traiteindictrt(facfse.ident.cc.modegestion, False, benec, True, True, facxml.ident.traitementcomp, mutm![attestationpapier])
                    facfse.ident.cc.criteresecondaire = videsinull(mutm![criteresecondaire])
                    ' Reloaded from the row; a blank convention type on a contract routed RO
                    ' again becomes RO.
                    facfse.ident.cc.typeconvention = videsinull(mutm![typeconvention])
                    If facfse.ident.cc.typeconvention = "  " And facfse.ident.cc.Routage = "RO" Then
                        facfse.ident.cc.typeconvention = "RO"
                    End If
                End If
            End If
        End If
        ' mutm is Nothing when the row was never opened, so only an opened recordset is closed.
        If mutm IsNot Nothing Then
            mutm.Close()
        End If
    End Sub
End Module
End Namespace
