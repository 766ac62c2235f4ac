Option Compare Text
Option Explicit On
Imports CTRLTeltarex.assComCAMNT
Imports CTRLTeltarex.TypeEquipement
Imports DAO
Imports System.Runtime.CompilerServices
Imports Teleservices
Imports ZenveLio
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Class VidalOrdonnanceIntegre
    Implements Vidal_interface


    ''' <summary>
    ''' Looks the CIP up in t0G, then t0H, then t0I, and stops at the first table whose select
    ''' does not return Nothing. It returns Nothing if all three do.
    ''' </summary>
    Private Function rRechercheT0GHIParCIP(ByRef cip As String, Optional ByRef TempsExecuteSql As Integer = 0) As Recordset
        Dim sWhere As String
        Dim sChamps As String = ""
        Dim f_Choix As String
        Dim t As Recordset
        Dim sT0 As String

        'faire un sqlselect t0G ou t0H ou t0I
        'en prenant select if fr/fg/if3/if4/ or t0i.fd = '10702192'

        'on demarre avec le t0G
        sT0 = "t0G"

        'recherche the F
        If (fonctionsCommunes.FlgDev) Then
            ' fd is fetched only in dev mode. Code that reads fd must stay behind the same
            ' FlgDev test.
            f_Choix = "num , f3,fd,fg," & f_cache  'le num est ajouté d'apres  selectStarFrom1Quote1
        Else
            f_Choix = "num , f3,fg," & f_cache  'le num est ajouté d'apres  selectStarFrom1Quote1
        End If

        ' Doubling single quotes keeps the CIP inside the SQL literal: O'x becomes O''x.
        sWhere = "t0G.fd = '" & Replace(cip, "'", "''") & "'"
        t = Teltarex.basSQL.SqlSelect(db_med, sT0, sWhere, sChamps, f_Choix, "", "", TempsExecuteSql, False)

        'on continue si t n a pas de réponse
        If (t Is Nothing) Then
            'on continue avec le t0H
            sT0 = "t0H"

            sWhere = "t0H.fd = '" & Replace(cip, "'", "''") & "'"
            t = Teltarex.basSQL.SqlSelect(db_med, sT0, sWhere, sChamps, f_Choix, "", "", TempsExecuteSql, False)

            If (t Is Nothing) Then
                'on finit avec le t0I
                sT0 = "t0I"

                sWhere = "t0I.fd = '" & Replace(cip, "'", "''") & "'"
                t = Teltarex.basSQL.SqlSelect(db_med, sT0, sWhere, sChamps, f_Choix, "", "", TempsExecuteSql, False)
            End If

        End If

        rRechercheT0GHIParCIP = t

    End Function

    'UPGRADE_NOTE: Optional Annotations of type ref int a été supprimé. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="3A2A006D-C4DF-43AE-B10C-020283FEEB52"'
    Private Function rRechercheT4bParCodeCIS(ByRef codeCIS As String, Optional ByRef TempsExecuteSql As Integer = 0) As Recordset
        Dim sWhere As String
        Dim sChamps As String
        Dim f_Choix As String
        Dim t As Recordset
        Dim sT0 As String
        Dim sOrder As String = ""
        sT0 = "t4b"
        f_Choix = "num , f2,fs,fg,fLibelleDci," & f_cache  'le num est ajouté d'apres  selectStarFrom1Quote1
        ' Matches the CIS code against t4b.f3. The specialty lookup below matches against
        ' t4b.f0 with the same columns.
        sWhere = "t4b.f3 = '" & Replace(codeCIS, "'", "''") & "'"
        t = Teltarex.basSQL.SqlSelect(db_med, sT0, sWhere, sOrder, f_Choix, "", "", TempsExecuteSql, False)
        rRechercheT4bParCodeCIS = t
    End Function

    'UPGRADE_NOTE: Optional Annotations of type ref int a été supprimé. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="3A2A006D-C4DF-43AE-B10C-020283FEEB52"'
    Private Function rRechercheT4bParCodeSpecialite(ByRef codeSpecialite As String, Optional ByRef TempsExecuteSql As Integer = 0) As Recordset
        Dim sWhere As String
        Dim sChamps As String
        Dim f_Choix As String
        Dim t As Recordset
        Dim sT0 As String
        Dim sOrder As String = ""
        sT0 = "t4b"
        f_Choix = "num , f2,fs,fg,fLibelleDci," & f_cache  'le num est ajouté d'apres  selectStarFrom1Quote1
        sWhere = "t4b.f0 = '" & Replace(codeSpecialite, "'", "''") & "'"
        t = Teltarex.basSQL.SqlSelect(db_med, sT0, sWhere, sOrder, f_Choix, "", "", TempsExecuteSql, False)
        rRechercheT4bParCodeSpecialite = t
    End Function

    'UPGRADE_NOTE: Optional Annotations of type ref boolean a été supprimé. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="3A2A006D-C4DF-43AE-B10C-020283FEEB52"'
    'UPGRADE_NOTE: Optional Annotations of type ref int a été supprimé. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="3A2A006D-C4DF-43AE-B10C-020283FEEB52"'
    Private Function rRechercheUVParLibelle(ByRef libelle As String, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef TempsExecuteSql As Integer = 0) As Recordset
        Dim sWhere As String
        Dim sChamps As String
        Dim f_Choix As String
        Dim t As Recordset
        Dim sT0 As String
        Dim sOrder As String = ""
        sT0 = "t00"
        If (fonctionsCommunes.FlgDev) Then
            f_Choix = "num , f3,fd,fg,fs,fprix,fprixRmbt, fprixucd , fRetire ,fClasseSemp,fHopital," & f_cache  'le num est ajouté d'apres  selectStarFrom1Quote1
        Else
            f_Choix = "num , f3,fg,fs,fprix,fprixRmbt, fprixucd , fRetire ,fClasseSemp,fHopital," & f_cache  'le num est ajouté d'apres  selectStarFrom1Quote1
        End If

        'en fonction du libelle des medicaments
        sWhere = "t00.fg LIKE '" & accesbd32.trtaccentforlike(libelle) & "*'"
        ' This is a prefix match on either the name fg or the code f3, with * as the Jet
        ' wildcard, so "abc" matches "ABCD". No ORDER BY is passed, because sorting is done in
        ' memory afterwards.
        sWhere &= " or t00.f3 LIKE '" & accesbd32.trtaccentforlike(libelle) & "*'"

        t = Teltarex.basSQL.SqlSelect(db_med, sT0, sWhere, sOrder, f_Choix, "", "", TempsExecuteSql, False)
        rRechercheUVParLibelle = t

    End Function


    'UPGRADE_WARNING: Le paramètre de type Recordset 'ByVal' a été remplacé par 'ByRef'. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
    'lpp , p_liste, FlgTriPrix , NbRecord , rI[, FlgRechercheSpecialiteHumaineSeulement [, aussi_homeo]]
    Private Sub RechercheUVLPPParLibelle(lpp As Boolean,
                                           ByRef liste As Object,
                                           ByRef FlgTriPrix As Boolean,
                                           ByRef nbRecord As Integer,
                                           ByRef FlgRechercheSpecialiteHumaineSeulement As Object,
                                           ByRef FlgAvecHomeo As Boolean,
                                           ByRef rI As Recordset,
                                           ByRef SRecherche As String,
                                           ByRef listCountMax As Integer)
        Dim tempsExecuteSql As Integer
        Dim i, j, k, nbRec As Integer
        Dim LibelleAAfficher As String
        ' These four arrays run in parallel and share one index. Every ReDim and every swap
        ' must move all four together, or labels, ids and prices fall out of step.
        Dim ListeTop(0) As String
        Dim ListeNumUv(0) As Integer
        Dim ListeLib(0) As String
        Dim ListePrix(0) As Single
        Dim t As Recordset
        Dim hsTmp As String, lTmp As Integer, fTmp As Single
        Dim numDebutLigne As Integer
        Dim monType As Type
        Dim fin As Integer, numCol As Integer
        Dim existeHorsPAm As Boolean
        Dim Len_libelle As Integer
        Dim v_t4d As Boolean
        Dim sWhere As String
        Dim sOrder As String
        Dim sT0 As String
        Dim f_Choix As String
        Dim codeLpp As Long
        Dim pourcentage As Integer

        'a placer avant le rsopen
        nbRec = 0

        While Not rI.EOF
            'Vide la liste des med hors PAM s'il y en a
            If (nbRec > 0 And (nbRec Mod 1000) = 0) Then
                System.GC.Collect()
                System.GC.WaitForPendingFinalizers()
            End If

            existeHorsPAm = False
            If (lpp = True) Then
                sOrder = ""
                sT0 = "t4k"
                f_Choix = "f0"
                sWhere = "t4k.f1 = " & rI.Fields("f0").Value
                ' The lpp code is the f0 of the current rI row.
                codeLpp = CLng(rI.Fields("f0").Value)
                t = Teltarex.basSQL.SqlSelect(db_med, sT0, sWhere, sOrder, f_Choix, "", "", tempsExecuteSql, True)
                ' When there is no t4k link, or (below) no t00 row for the link, the row is
                ' kept as hors PAM from rI's own columns f0, f1, f5 and f6.
                If (t.EOF) Then
                    t.Close()
                    t = Nothing
                    existeHorsPAm = True
                Else
                    sT0 = "t00"
                    If (fonctionsCommunes.FlgDev) Then
                        f_Choix = "num , f3, fd, fg, fs , fprix, fprixRmbt, fprixucd, fRetire, fClasseSemp, fHopital, " & f_cache
                    Else
                        f_Choix = "num , f3, fg, fs , fprix, fprixRmbt, fprixucd, fRetire, fClasseSemp, fHopital, " & f_cache
                    End If
                    sWhere = "t00.f1 = '" & t.Fields("f0").Value & "'"
                    t.Close()
                    t = Nothing
                    t = Teltarex.basSQL.SqlSelect(db_med, sT0, sWhere, sOrder, f_Choix, "", "", tempsExecuteSql, True)
                    If (t.EOF) Then
                        t.Close()
                        t = Nothing
                        existeHorsPAm = True
                    End If
                End If
            Else
                ' Without lpp, t is rI itself, so the t00 fields come from the current row of
                ' rI. For this reason PREMEDSUIVANT closes t only in lpp mode, and rI stays
                ' open.
                t = rI
            End If

            ' The list is filled only after sorting, so leaving here because a newer search
            ' started leaves liste untouched.
            If (FlgNewRecherche = True) Then
                'nvlle recherche en cours, on quitte
                If (lpp = True) And (t IsNot Nothing) Then
                    t.Close()
                    t = Nothing
                End If
                GoTo FINRECHERCHE
            End If

            If (existeHorsPAm = True) Then
                'UPGRADE_WARNING: La limite inférieure de la collection ListeNumUv a été changée de 1 à 0. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AECC-4FBA-ACAF-DE99818182B1"'
                'UPGRADE_WARNING: La limite inférieure de la collection ListeLib a été changée de 1 à 0. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AECC-4FBA-ACAF-DE99818182B1"'
                'UPGRADE_WARNING: La limite inférieure de la collection ListePrix a été changée de 1 à 0. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AECC-4FBA-ACAF-DE99818182B1"'
                ReDim Preserve ListeTop(nbRec), ListeNumUv(nbRec),
                               ListeLib(nbRec), ListePrix(nbRec)
                ListeTop(nbRec) = fonctionsCommunes.videsinull(rI.Fields("f6"))
                'la fin de ligne sert au controle des uv
                ListeNumUv(nbRec) = CInt(CStr(rI.Fields("f0").Value) & CStr(5))

                ListePrix(nbRec) = accesbd32.zerorsinull(rI.Fields("f5"))

                LibelleAAfficher = rI.Fields("f1").Value

                ' The price suffix appears only when sorting by price and the price is above
                ' 0. It is shown with four decimals, so 3.5 displays as 3.5000.
                If (FlgTriPrix And accesbd32.zerorsinull(rI.Fields("f5")) > 0) Then
                    'si tri par prix on ajoute le prix
                    LibelleAAfficher &=
                                       " ( " & VB6.Format(rI.Fields("f5").Value,
                                                          "0.0000") & " €" & " )"
                End If

                If (fonctionsCommunes.FlgDev) Then
                    LibelleAAfficher &= " ( " & CStr(rI.Fields("f0").Value) & " )"
                End If
                ListeLib(nbRec) = LibelleAAfficher

                nbRec += 1

                'quitte la boucle si nb records affiches > liste count max
                If (listCountMax > 0) And (nbRec >= listCountMax) Then
                    Exit While
                End If

                ' The hors-PAM branch skips PREMEDSUIVANT, so it has to check the cap and
                ' advance rI itself.
                rI.MoveNext()

            Else 'test s'il y a hors PAM, on continue
                'test si med etranger
                If (MedicamentEtranger(t.Fields("f3").Value) = True) Then
                Else
                    'med pas dans la bdm V2.0
                    'C'est un medicament

                    'enregistre le med si ce n'est pas une specialite retiree ( FvidalFic.SPECIALITE c01 = 0 )
                    'si on affiche les specialites retirees OU med non retire
                    If (Not FlgRetire And t.Fields("fretire").Value) Then GoTo PREMEDSUIVANT
                    ' Withdrawn items are shown only when FlgRetire is set, and hospital-only
                    ' items only when FlgHopital is set.
                    If (Not FlgHopital And t.Fields("fhopital").Value) Then GoTo PREMEDSUIVANT

                    'option pour les seuls médicaments de la classe 1
                    If ((Not FlgClasseSemp(CInt(Mid(t.Fields("fClasseSemp").Value, 1, 1) - 1)))) Then
                        ' The class filter is indexed by the first character of fClasseSemp
                        ' minus one: class "3" reads FlgClasseSemp(2). A non-digit first
                        ' character fails the conversion.
                        GoTo PREMEDSUIVANT
                    End If

                    ' Hidden items (f_cache) are kept only for the complete list, and are then
                    ' indented by five spaces.
                    If (Not FrmOrdonnance.FlgListeComplete And t.Fields(f_cache).Value) Then GoTo PREMEDSUIVANT

                    'UPGRADE_WARNING: La limite inférieure de la collection ListeNumUv a été changée de 1 à 0. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AECC-4FBA-ACAF-DE99818182B1"'
                    'UPGRADE_WARNING: La limite inférieure de la collection ListeLib a été changée de 1 à 0. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AECC-4FBA-ACAF-DE99818182B1"'
                    'UPGRADE_WARNING: La limite inférieure de la collection ListePrix a été changée de 1 à 0. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AECC-4FBA-ACAF-DE99818182B1"'
                    ReDim Preserve ListeTop(nbRec), ListeNumUv(nbRec),
                                   ListeLib(nbRec), ListePrix(nbRec)

                    ' ListeTop holds the sort key (fg for t00 rows, f6 for hors-PAM rows),
                    ' which may differ from the displayed label.
                    ListeTop(nbRec) = t.Fields("fg").Value

                    ListeNumUv(nbRec) = CInt(t.Fields("num").Value)

                    ' The price sort uses the unit price fprixucd, not fprix.
                    ListePrix(nbRec) = t.Fields("fprixucd").Value

                    If (lpp = True) Then
                        ' In lpp mode the label comes from rI's f1 rather than from t00's fg.
                        LibelleAAfficher = rI.Fields("f1").Value
                    Else
                        LibelleAAfficher = t.Fields("fg").Value
                    End If

                    If (t.Fields("fRetire").Value) Then
                        LibelleAAfficher = "   *** NC *** " & LibelleAAfficher
                    End If

                    If (t.Fields("fHopital").Value) Then
                        ' An item that is both withdrawn and hospital-only shows HOS before
                        ' NC.
                        LibelleAAfficher = "   *** HOS ***" & LibelleAAfficher
                    End If

                    ' Ajout prix dernier montant ucd - de la texture tri ajouter le 20 jan 2012
                    ' Ajout part remboursement
                    If (FlgTriPrix And t.Fields("fprixucd").Value > 0) Then
                        'si tri par prix on ajoute le prix
                        LibelleAAfficher &=
                                           " ( " & VB6.Format(t.Fields("fprixucd").Value,
                                                              "0.0000") & " € "
                        If (t.Fields("fprix").Value > 0 And t.Fields("fprixRmbt").Value > 0) Then
                            ' Reimbursed share as a whole percent. fprix 10 with fprixRmbt 6.5
                            ' gives 65. Math.Round rounds halves to even, so 62.5 gives 62.
                            pourcentage = CInt(Math.Round((t.Fields("fprixRmbt").Value * 100.0) / t.Fields("fprix").Value))
                            LibelleAAfficher &= "- " & pourcentage & "%"
                        End If
                        LibelleAAfficher &= " )"
                    End If


                    If (fonctionsCommunes.FlgDev) Then
                        ' fD is in the selected columns only when FlgDev is set, which is the
                        ' same condition that guards this read.
                        LibelleAAfficher &= " ( " & CStr(t.Fields.Item("num").Value) & " ) (CIP=" & t.Fields.Item("fD").Value & ")"
                    End If

                    If (t.Fields.Item(f_cache).Value) Then
                        LibelleAAfficher = "     " & LibelleAAfficher
                    End If

                    ListeLib(nbRec) = LibelleAAfficher
                    nbRec += 1

                End If
' Both kept and filtered rows land here. lpp mode closes the recordset it opened for this row, and
' rI is advanced once.
PREMEDSUIVANT:
                If (lpp = True) Then
                    t.Close()
                    t = Nothing
                End If

                'quitte la boucle si nb records affiches > liste count max
                If (listCountMax > 0) And (nbRec >= listCountMax) Then
                    Exit While
                End If

                rI.MoveNext()
            End If
        End While                    'dans rI : resultat des medicaments 

        j = 1
        If (FlgTriPrix = True) Then
            While j <= UBound(ListeTop)
                'suivant prix si mode tri prix est actif
                If (FlgNewRecherche = True) Then GoTo FINRECHERCHE

                ' Only a positive price moves forward, and it also passes any zero-price
                ' neighbour, so unpriced items sink to the end. For example, prices [0, 5, 3]
                ' end as [3, 5, 0].
                If ListePrix(j) > 0 Then
                    If (ListePrix(j) < ListePrix(j - 1) Or ListePrix(j - 1) = 0) Then
                        'car on compare les prix avant uf
                        'on met le med le moins cher en pemiere place - on inverse les lignes
                        hsTmp = ListeTop(j)
                        ListeTop(j) = ListeTop(j - 1)
                        ListeTop(j - 1) = hsTmp
                        lTmp = ListeNumUv(j)
                        ListeNumUv(j) = ListeNumUv(j - 1)
                        ListeNumUv(j - 1) = lTmp
                        hsTmp = ListeLib(j)
                        ListeLib(j) = ListeLib(j - 1)
                        ListeLib(j - 1) = hsTmp
                        fTmp = ListePrix(j)
                        ListePrix(j) = ListePrix(j - 1)
                        ListePrix(j - 1) = fTmp
                        ' This is a gnome sort: after a swap it steps back one place, but
                        ' never below index 1. Worst-case cost grows with the square of the
                        ' row count.
                        If (j > 1) Then j -= 1 'on repart de 1 pour faire le tri sur toutes les lignes 
                    Else
                        j += 1
                    End If

                Else
                    j += 1
                End If
            End While
        Else
            While j <= UBound(ListeTop)
                'suivant liste alpha si mode tri prix n'est pas actif
                If (FlgNewRecherche = True) Then GoTo FINRECHERCHE
                ' Option Compare Text makes this comparison case-insensitive.
                If (ListeTop(j) < ListeTop(j - 1)) Then
                    hsTmp = ListeTop(j)
                    ListeTop(j) = ListeTop(j - 1)
                    ListeTop(j - 1) = hsTmp
                    lTmp = ListeNumUv(j)
                    ListeNumUv(j) = ListeNumUv(j - 1)
                    ListeNumUv(j - 1) = lTmp
                    hsTmp = ListeLib(j)
                    ListeLib(j) = ListeLib(j - 1)
                    ListeLib(j - 1) = hsTmp
                    fTmp = ListePrix(j)
                    ListePrix(j) = ListePrix(j - 1)
                    ListePrix(j - 1) = fTmp
                    If (j > 1) Then j -= 1 'on repart de 1 pour faire le tri sur toutes les lignes 
                Else
                    j += 1
                End If
            End While
        End If

        'faire le vidage ici avant le remplissage comme pour prescription de medicaments
        monType = liste.GetType

        numDebutLigne = UBound(ListeTop)
        ' When nothing was kept, the arrays keep their single initial slot holding 0, and
        ' nothing is added to liste.
        If (ListeNumUv(0) > 0) Then
            'on affiche les data
            For i = 0 To numDebutLigne
                'remplissage des combos
                If (monType.Name = "List`1") Then
                    liste.add(ListeLib(i))
                Else
                    k = CInt(liste.Items.add(ListeLib(i)))

                    VB6.SetItemData(liste, k, ListeNumUv(i))
                End If

                If (FlgNewRecherche = True) Then GoTo FINRECHERCHE
            Next i
        End If

        Dim count As Integer = 0
        If (monType.Name = "List`1") Then
            ' count is the total number of items in liste, including any that were there
            ' before this call, and all of it is added to nbRecord.
            count = CInt(liste.count)
        Else
            count = CInt(liste.items.count)
        End If

        nbRecord += count
        'ajout vidal au combo on sort de la boucle ds version alfa
        'si en cours de nouvelle recherche
        If (FlgAvecHomeo = True) And (SRecherche IsNot Nothing) Then
            'quitte la boucle si nb records affiches > liste count max
            If (listCountMax > 0) And (count >= listCountMax) Then
                GoTo FINRECHERCHE
            End If

            Call RechercheHomeopatieParLibelle(SRecherche, "t0G",
                                   liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
            If (monType.Name = "List`1") Then count = CInt(liste.count) Else count = CInt(liste.items.count)
            'quitte la boucle si nb records affiches > liste count max
            If (listCountMax > 0) And (count >= listCountMax) Then
                GoTo FINRECHERCHE
            End If


            Call RechercheHomeopatieParLibelle(SRecherche, "t0H",
                                liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
            If (monType.Name = "List`1") Then count = CInt(liste.count) Else count = CInt(liste.items.count)
            'quitte la boucle si nb records affiches > liste count max
            If (listCountMax > 0) And (count >= listCountMax) Then
                GoTo FINRECHERCHE
            End If

            Call RechercheHomeopatieParLibelle(SRecherche, "t0I",
                                               liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
        End If
FINRECHERCHE:
        ' Every exit path reaches this point, so the cursor is always reset.
        Cursor.Current = Cursors.Default
    End Sub


    'UPGRADE_NOTE: Optional Annotations of type ref int a été supprimé. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="3A2A006D-C4DF-43AE-B10C-020283FEEB52"'
    'UPGRADE_NOTE: Optional Annotations of type ref boolean a été supprimé. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="3A2A006D-C4DF-43AE-B10C-020283FEEB52"'
    Public Sub RechercheUVParLibelle(ByRef SRecherche As String,
                                     ByRef liste As Object,
                                     Optional ByRef nbRecord As Integer = 0,
                                     Optional ByRef FlgTriPrix As Boolean = False,
                                     Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing,
                                     Optional ByRef listCountMax As Integer = 0,
                                     Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheUVParLibelle

        Dim rI As Recordset

        Dim v_count As Integer
        ' v_count only receives the SQL execution time through ByRef.
        rI = rRechercheUVParLibelle(SRecherche, FlgTriPrix, v_count)
        'UPGRADE_WARNING: L'objet FlgRechercheSpecialiteHumaineSeulement ne peut pas être converti en Integer. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="93DEEE46-09AC-4406-AAB9-4F3B8549EAA1"'
        RechercheUVLPPParLibelle(False, liste, FlgTriPrix, nbRecord, FlgRechercheSpecialiteHumaineSeulement, FlgAvecHomeo, rI, SRecherche, listCountMax)
        rI.Close()
        rI = Nothing

    End Sub

    Private Function rRecherchePathologieParLibelle(ByRef libelle As String) As Recordset

        Dim sWhere As String
        Dim sT0 As String
        Dim sOrder As String = ""
        Dim f_Choix As String

        'recherche the F
        f_Choix = "f0 , f2 "  'le num est ajouté d'apres  selectStarFrom1Quote1


        'recherche the Where
        sT0 = "t4n"
        'faire le nettoyage du search si necessaire
        sWhere = CalculWhereLibelle(libelle, "f2", False)
        'recherche the t
        rRecherchePathologieParLibelle = Teltarex.basSQL.SqlSelect(db_med, sT0, sWhere, sOrder, f_Choix, "", "", 0, False)

    End Function
    Public Sub addNodesPathologie(ByRef no As TreeNode) Implements Vidal_interface.addNodesPathologie
        Dim rI As DAO.Recordset
        ' Root children are the t4N rows whose code f3 contains a hyphen, which is the range
        ' form such as A00-B99.
        rI = Teltarex.basSQL.SqlSelect(db_med, "t4N", "f3 LIKE '*-*' ", "f0,f2", "", "", "", 0, False)
        ' max is a Short, so more than 32768 records overflow.
        Dim max As Short = rI.RecordCount - 1
        For j As Short = 0 To max
            ' The key is "r" followed by f0. OpenNodePathologie strips the first character
            ' with Mid(key, 2), so "r42" gives 42.
            no.Nodes.Add("r" & CStr(rI.Fields("f0").Value), rI.Fields("f2").Value)
            rI.MoveNext()
        Next
        rI.Close()
        rI = Nothing
    End Sub

    Public Sub OpenNodePathologie(ByVal key As String, ByRef patho As TreeView) Implements Vidal_interface.OpenNodePathologie
        Dim rI As DAO.Recordset
        ' The id goes into the SQL unquoted, so key must be "r" followed by digits. t4s.f0 is
        ' the parent id and t4s.f1 is the child id.
        rI = Teltarex.basSQL.SqlSelect(db_med, "t4s inner join t4n on t4s.f1 = t4n.f0", "t4s.f0 = " & Mid(key, 2), "t4s.f1,t4n.f2,t4n.f3", "", "", "", 0, False)
        Dim max As Short = rI.RecordCount - 1
        For j As Short = 0 To max
            ' Find searches the whole tree and takes the first match. It throws if no node
            ' carries the key.
            patho.Nodes.Find(key, True)(0).Nodes.Add("r" & CStr(rI.Fields("f1").Value), rI.Fields("t4n.f2").Value)
            rI.MoveNext()
        Next
        rI.Close()
        rI = Nothing
    End Sub

    Public Sub RechercheNodesPathologie(ByRef SRecherche As String, ByRef mems As String, ByRef no As TreeNode, ByRef patho As TreeView) Implements Vidal_interface.RechercheNodesPathologie
        ' Both strings are ByRef. If the caller passes the variables its input handlers
        ' update, a keystroke processed by DoEvents makes them differ and this search stops.
        mems = SRecherche
        Dim j As Short
        Dim rI As Recordset = Nothing
        Dim sWhere As String
        sWhere = CalculWhereLibelle(SRecherche, "f2", False)
        rI = Teltarex.basSQL.SqlSelect(db_med, "t4n", sWhere, "f2", "f0,f2,f3", "", "", 0, False)
        System.Windows.Forms.Application.DoEvents()
        'si la chaine initiale est la meme qu'en entree et longueur >=3 lancer la recherche
        If mems = SRecherche And Len(SRecherche) >= 3 Then
            no = patho.Nodes.Add("s", "Recherche de la Pathologie avec ' " & SRecherche & " '")
            Dim max As Short = rI.RecordCount - 1
            For j = 0 To max
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                If mems <> SRecherche Then Exit For
                patho.Nodes.Find(no.Name, True)(0).Nodes.Add("r" & CStr(rI.Fields("f0").Value), rI.Fields("f2").Value)
                rI.MoveNext()
            Next
        End If
        ' rI is closed even when the loop stops early.
        rI.Close()
        rI = Nothing
    End Sub

    Public Function getCim10ParId(ByVal id As Integer) As String Implements Vidal_interface.getCim10ParId
        Dim i As DAO.Recordset
        i = Teltarex.basSQL.SqlSelect(db_med, "t4n", CalculWhereLibelle(id, "f0", False), "", "f0 , f2, f3 ", "", "", 0, False)
        ' Returns "" when the id is not found. getIdParCim10 returns 0 instead.
        If i.EOF Then
            getCim10ParId = ""
            i.Close()
        Else
            getCim10ParId = i.Fields("f3").Value
            i.Close()
        End If

    End Function

    Public Function getIdParCim10(ByVal cim10 As String) As Integer Implements Vidal_interface.getIdParCim10
        Dim i As DAO.Recordset
        i = Teltarex.basSQL.SqlSelect(db_med, "t4n", CalculWhereLibelle(cim10, "f3", False), "", "f0 , f2, f3 ", "", "", 0, False)
        If i.EOF Then
            getIdParCim10 = 0
            i.Close()
        Else
            getIdParCim10 = CInt(i.Fields("f0").Value)
            i.Close()
        End If

    End Function
End Class
