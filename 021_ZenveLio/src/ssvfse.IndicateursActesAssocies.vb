' Confirms a care sheet (FSE) with the user before it is formatted, and checks which acts entered
' on a line may or must be billed together. meffsee recomputes the sheet, shows dialogs driven by
' options in the tcecini profile file, and then either aborts or calls mise_en_forme_fse. When it
' aborts, it sets oldnum and oldnompre to the reload marker. The determineindicateur functions
' reduce the forcing codes stored on facfse.ident to one character. The control functions scan
' saisiefse(ind).prestfac and stop at its first zero entry; they return 0 when the line passes and
' -1 when a rule is broken. Option Compare Text makes every string "=" and Select Case below
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO
Imports Microsoft.VisualBasic.Compatibility
Imports ZenveLio.ExternalSignature
Imports ZenveLio.FSEFirebird
Imports ZenveLio.ligne_interface
Imports Teleservices
Namespace ZenveLio
Partial Public Module ssvfse

    ''' <summary>
    ''' Returns -1 when the user cancels or the recomputed amount due differs, and otherwise returns
    ''' whatever mise_en_forme_fse returns. forcagelecture is reset to False only on the final path,
    ''' so the early Exit Function branches return with it still True.
    ''' </summary>
    Public Function meffsee() As Short
        ' The totals are captured before calculbasetauxremb and calcultotfds run, so that the
        ' check further down can tell whether recomputation changed them.
        Dim l_montanttotal, l_montantdu As Double
        l_montanttotal = facfse.ident.mttotal
        l_montantdu = facfse.ident.mtdu
        forcagelecture = True
        calculbasetauxremb()
        ' Ajout 06/03 : Calcul et stockage du montant des fds sur la fse
        calcultotfds(facfse.ident.tpAmo_b, facfse.ident.tpAmc_b, facfse.ident.regime_accident_de_travail = "08")

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Dim retsig As String = ""
        If VITALE.assure.Fields(VITALE_CODE_REGIME) = "01" And VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "999" And VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "9999" Then retsig = "CARTE DE DEMONSTRATION" & vbNewLine & vbNewLine
        If VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "349" Or VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "0349" Then retsig = "CARTE DE TEST" & vbNewLine & vbNewLine
        Dim nex As String = ""
        Dim ndu As String = ""
        ' nex collects the notices shown at the end of each dialog: first the forcing notice, then
        ' the complementary-part warning appended below.
        If forcagemontantaindiquer = True Then nex = vbNewLine & vbNewLine & "FORCAGE BASE DE REMBOURSEMENT ASSURANCE MALADIE OBLIGATOIRE" & vbNewLine
        ' Cette zone est affichée quand les versions RC50 des moteurs sont chargées mais que le test
        ' 01 du module de comptabilisation permet de renvoyer un pb hors RC50 : OK
        If Not PSutilisationSTS Then
            ' The complementary-part warning appears only when STS is not in use, the AMC part
            ' applies and topcmu is False.
            If facfse.ident.tpAmc_b Then
                If Not facfse.ident.topcmu Then
                    nex = nex & vbNewLine & "Attention, les montants de la part complémentaire proposés ne sont pas issus des moteurs de tarification SESAM-Vitale"
                End If
            End If
        End If
        Dim indinfo As Boolean = False
        ' Profile logging of the dialog is enabled only when logSauvegardeFSE equals exactly 1,
        ' not for any other nonzero value.
        If GetPrivateProfileint("general", "logSauvegardeFSE", 0, tcecini) = 1 Then indinfo = True
        If indinfo Then
            Log("Avant message affiché : Feuille de soins pour le patient XXXX ...")
        End If

        ' With opctou at 0 no confirmation is shown and control goes straight to the amount-change
        ' check.
        If GetPrivateProfileint("options", "opctou", 0, tcecini) Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            If facfse.ident.tpAmo_b Then
                ' With devisetarif 0 the amount is shown in francs with a euro conversion from
                ' franceuro. Otherwise it is shown in euros, with a franc conversion from
                ' eurofranc added only when montantenfranc is set.
                If devisetarif = 0 Then
                    rep = MsgBox("" & retsig & "Feuille de soins pour le Patient " & VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(benec).Fields(VITALE_PRENOM) & vbLf & vbCr & "Pour un montant réglé  de " & facfse.ident.mtdu.ToString("0.00") & " FRF " & "(soit " & franceuro(facfse.ident.mtdu).ToString("0.00") & " Euros)" & vbLf & vbCr & "et tiers payant" & nex, MsgBoxStyle.OkCancel)
                Else
                    If GetPrivateProfileint("options", "montantenfranc", 0, tcecini) Then
                        ndu = "(soit " & eurofranc(facfse.ident.mtdu).ToString("0.00") & " FRF)"
                    Else
                        ndu = ""
                    End If
                    rep = MsgBox("" & retsig & "Feuille de soins pour le Patient " & VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(benec).Fields(VITALE_PRENOM) & vbLf & vbCr & "Pour un montant réglé  de " & facfse.ident.mtdu.ToString("0.00") & " Euro " & ndu & vbNewLine & "et tiers payant" & nex, MsgBoxStyle.OkCancel)
                End If
            Else
                ' Without the AMO third-party flag, the dialogs omit "et tiers payant" and carry a
                ' confirmation title.
                If devisetarif = 0 Then
                    rep = MsgBox("" & retsig & "Feuille de soins pour le Patient " & VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(benec).Fields(VITALE_PRENOM) & vbLf & vbCr & "Pour un montant réglé  de " & facfse.ident.mtdu.ToString("0.00") & " FRF " & "(soit " & franceuro(facfse.ident.mtdu).ToString("0.00") & " Euros)" & nex, MsgBoxStyle.OkCancel, "Confirmation de l'enregistrement")
                Else
                    If GetPrivateProfileint("options", "montantenfranc", 0, tcecini) Then
                        ndu = "(soit " & eurofranc(facfse.ident.mtdu).ToString("0.00") & " FRF)"
                    Else
                        ndu = ""
                    End If
                    rep = MsgBox("" & retsig & "Feuille de soins pour le Patient " & VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(benec).Fields(VITALE_PRENOM) & vbLf & vbCr & "Pour un montant réglé  de " & facfse.ident.mtdu.ToString("0.00") & " Euro " & ndu & vbNewLine & nex, MsgBoxStyle.OkCancel, "Confirmation de l'enregistrement")
                End If
            End If
            ' Cancelling returns -1 before any formatting takes place.
            If (rep = MsgBoxResult.Cancel) Then
                meffsee = -1
                oldnum = CStr(99999999) 'rechargement du patient
                oldnompre = ""
                Exit Function
            End If
        End If

        If indinfo Then
            Log("Après message affiché : Feuille de soins pour le patient XXXX ...")
        End If

        ' Any nonzero opcmd value converts to True.
        Dim autorisation_affichage_nouveau_montant As Boolean = GetPrivateProfileint("options", "opcmd", 0, tcecini)
        If (autorisation_affichage_nouveau_montant Or GetPrivateProfileint("options", "opctou", 0, tcecini) <> 0) And (l_montanttotal <> facfse.ident.mttotal Or l_montantdu <> facfse.ident.mtdu) Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            If facfse.ident.tpAmo_b Then
                rep = MsgBox("ATTENTION MONTANT SOLDE A PAYER MODIFIE !" & vbNewLine & "(Les droits du patient ont été réexaminés en fonction des données de la FSE)" & vbNewLine & "Feuille de soins pour le Patient " & VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(benec).Fields(VITALE_PRENOM) & vbLf & vbCr & "Pour un montant réglé  de " & facfse.ident.mtdu.ToString("0.00") & " et tiers payant", MsgBoxStyle.OkCancel)
            Else
                rep = MsgBox("ATTENTION MONTANT SOLDE A PAYER MODIFIE !" & vbNewLine & "(Les droits du patient ont été réexaminés en fonction des données de la FSE)" & vbNewLine & "Feuille de soins pour le Patient " & VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(benec).Fields(VITALE_PRENOM) & vbLf & vbCr & "Pour un montant réglé de " & facfse.ident.mtdu.ToString("0.00"), MsgBoxStyle.OkCancel)
            End If
            ' A changed amount due always aborts, while a changed total alone aborts only on
            ' Cancel. chdonfds is called before returning -1.
            If l_montantdu <> facfse.ident.mtdu Or rep = MsgBoxResult.Cancel Then
                structures_publiques_librairie.interface_librairie.chdonfds() 'ajout le 9/8/2004
                meffsee = -1
                oldnum = CStr(99999999) 'rechargement du patient
                oldnompre = ""
                Exit Function
            End If
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim retour As Integer = mise_en_forme_fse()
        ' A negative formatting result also sets the reload marker and is passed back unchanged.
        If retour < 0 Then
            oldnum = CStr(99999999) 'rechargement du patient
            oldnompre = ""
        End If
        forcagelecture = False
        meffsee = retour
    End Function

    ''' <summary>
    ''' Grows fsessv so that its upper bound becomes indice+1, keeps the existing elements, and
    ''' returns that new index; for example indice 4 gives upper bound 5 and returns 5. indice is
    ''' late-bound, so it must hold a number.
    ''' </summary>
    Public Function ajouteindfsessv(ByRef indice As Object) As Short
        Dim l As Short
        l = indice + 1
        ReDim Preserve fsessv(indice + 1)
        ajouteindfsessv = l
    End Function

    ''' <summary>
    ''' Returns a space when there are no AMO forcings, and the stored code unchanged when there is
    ''' exactly one. With several, each code sets a flag and a fixed priority picks the result.
    ''' Example: codes M and D give "O"; S and N give "H"; A alone repeated gives "A"; T with T
    ''' gives "T"; codes not listed give "N".
    ''' </summary>
    Public Function determineindicateur14401() As String
        Dim acteforcageAM, acteforcageAMC, actenonremboursable, forcagehors, forcagehors150, forcagehors300,
            forcagehors650, forcagehors705, forcagehors21panel As Boolean
        Dim i As Short
        If facfse.ident.nbforcageFACAMO = 0 Then
            determineindicateur14401 = " "
            Exit Function
        Else
            If facfse.ident.nbforcageFACAMO = 1 Then
                determineindicateur14401 = facfse.ident.forcageFACAMO(1)
                Exit Function
            Else
                ' forcageFACAMO is read from index 1 up to nbforcageFACAMO; index 0 is not used.
                For i = 1 To facfse.ident.nbforcageFACAMO
                    Select Case facfse.ident.forcageFACAMO(i)
                        Case "M" 'aut. pat
                            acteforcageAM = True
                        Case "A"
                            acteforcageAMC = True
                        Case "N"
                            forcagehors = True
                        Case "S"
                            actenonremboursable = True
                        Case "D" 'additionnel kiné
                            forcagehors150 = True
                        Case "T"
                            forcagehors300 = True
                            forcagehors650 = True
                        Case "W"
                            forcagehors705 = True
                        Case "Y"
                            forcagehors21panel = True
                        Case "Z"
                            forcagehors21panel = True
                    End Select

                Next i
                ' The order of priority is Y or Z first, then M, then S, then A, then N, then D,
                ' then T. Within M, S and A, a D flag is checked before an N flag.
                If forcagehors21panel = True Then
                    determineindicateur14401 = "Y"
                    Exit Function
                Else
                    If acteforcageAM Then
                        If forcagehors150 Then
                            determineindicateur14401 = "O"
                            Exit Function
                        Else
                            If forcagehors Then
                                determineindicateur14401 = "P"
                                Exit Function
                            Else
                                If actenonremboursable Then
                                    determineindicateur14401 = "R"
                                    Exit Function
                                Else
                                    determineindicateur14401 = "M"
                                    Exit Function
                                End If
                            End If
                        End If
                    Else
                        If actenonremboursable Then
                            If forcagehors150 Then
                                determineindicateur14401 = "G"
                                Exit Function
                            Else
                                If forcagehors Then
                                    determineindicateur14401 = "H"
                                Else
                                    determineindicateur14401 = "S"
                                    Exit Function
                                End If
                            End If
                        Else
                            If acteforcageAMC Then
                                If forcagehors150 Then
                                    determineindicateur14401 = "I"
                                    Exit Function
                                Else
                                    If forcagehors Then
                                        determineindicateur14401 = "J"
                                        Exit Function
                                    Else
                                        determineindicateur14401 = "A"
                                        Exit Function
                                    End If
                                End If
                            Else
                                If forcagehors Then
                                    determineindicateur14401 = "N"
                                    Exit Function
                                Else
                                    ' pas utile sur ATTENTION salaire recevrait un D
                                    If forcagehors150 Then
                                        determineindicateur14401 = "D"
                                        Exit Function
                                    Else
                                        If forcagehors300 Then
                                            If forcagehors650 Then
                                                determineindicateur14401 = "T"
                                                Exit Function
                                            End If
                                        End If
                                    End If
                                    ' Reached when no Y, Z, M, S, A, N or D code is present and
                                    ' the T pair is not set.
                                    determineindicateur14401 = "N"
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns "" when there are no AMC forcings. Otherwise it returns the first stored code, and
    ''' when there are several it also shows a message and ignores the rest.
    ''' </summary>
    Public Function determineindicateur14402() As String
        determineindicateur14402 = ""
        If facfse.ident.nbforcageFACAMC > 0 Then
            If facfse.ident.nbforcageFACAMC > 1 Then
                MsgBox("Plusieurs forcages 1440 zone 2 ... non prévus")
                determineindicateur14402 = facfse.ident.forcageFACAMC(1)
            Else
                determineindicateur14402 = facfse.ident.forcageFACAMC(1)
            End If
        End If
    End Function

    ''' <summary>
    ''' Looks up the prestaass rows for nom_acte whose specia is 0 or equals the given speciality.
    ''' The result is 0 when HCS is passed, when no row exists, or when some row's associe matches
    ''' another act on the line; otherwise it is -1. Rows with an empty associe never match, so if
    ''' every row has an empty associe the result is -1. ligne and indice arrive as strings and are
    ''' converted implicitly; indice "-1" excludes no position.
    ''' </summary>
    Public Function controle_actes_obligatoirement_associes_acte(ByVal nom_acte As String, ByVal ligne As String,
                                                                 ByVal indice As String, ByVal specialite As String) As Integer
        Dim trouvagregareel As Boolean
        controle_actes_obligatoirement_associes_acte = 0
        If nom_acte <> "HCS" Then
            ' Quotes in the act code are doubled for the SQL literal. Val gives 0 for a
            ' non-numeric speciality, and invariant formatting keeps a dot as the decimal
            ' separator.
            Dim requete As String = "select * from prestaass where presta='" & Replace(nom_acte, "'", "''") & "' AND (specia=0 or specia=" & Val(specialite).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
            Dim Rs As Recordset = bdd.OpenRecordset(requete, RecordsetTypeEnum.dbOpenSnapshot, dbOptions, Type.Missing)
            ' An empty snapshot means the act has no required partner, so the result stays 0.
            If Rs.EOF And Rs.BOF Then
            Else
                ' Scanning stops at the first row that is satisfied; the rows after it are not
                ' read.
                Do While Not Rs.EOF And Not trouvagregareel
                    If videsinull(Rs.Fields("associe")) <> "" Then
                        Dim i As Integer = 0
                        Do
                            ' A zero entry ends the act list, and at most MAX_LIGNES+1 positions
                            ' are read.
                            If saisiefse(ligne).prestfac(i) = 0 Then Exit Do
                            If i <> indice Then
                                ' A CCAM act satisfies the row by its grouping code (exactly or
                                ' through compinterro), by its own code, when associe is
                                ' "TOUTCCAM", or for any act when nom_acte is a care-pathway code.
                                If facfse.prest(saisiefse(ligne).prestfac(i)).prestaCCAM Then

                                    If Trim$(facfse.prest(saisiefse(ligne).prestfac(i)).regroupementCCAM) = Trim$(Rs.Fields("associe").Value) Or compinterro(Trim(facfse.prest(saisiefse(ligne).prestfac(i)).regroupementCCAM), Trim$(Rs.Fields("associe").Value)) Then
                                        trouvagregareel = True
                                        Exit Do
                                    ElseIf (Trim$(facfse.prest(saisiefse(ligne).prestfac(i)).presta_Renamed) = Trim$(Rs.Fields("associe").Value)) Then
                                        trouvagregareel = True
                                        Exit Do
                                    ElseIf Trim$(Rs.Fields("associe").Value) = "TOUTCCAM" Then
                                        trouvagregareel = True
                                        Exit Do
                                    ElseIf indicateurdeparcours(nom_acte) Then
                                        trouvagregareel = True
                                        Exit Do
                                    End If
                                Else
                                    ' A non-CCAM act satisfies the row by an equal code or through
                                    ' compinterroacte.
                                    If facfse.prest(saisiefse(ligne).prestfac(i)).presta_Renamed = Rs.Fields.Item("associe").Value Or compinterroacte(facfse.prest(saisiefse(ligne).prestfac(i)).presta_Renamed, videsinull(Rs.Fields("associe"))) Then
                                        trouvagregareel = True
                                        Exit Do
                                    End If
                                End If
                            End If
                            i = i + 1
                        Loop Until i > MAX_LIGNES
                    End If
                    Rs.MoveNext()
                Loop
                If Not trouvagregareel Then
                    controle_actes_obligatoirement_associes_acte = -1
                End If
            End If
            ' The recordset is closed on both branches, including the empty one.
            Rs.Close()
            Rs = Nothing
        End If
    End Function

    ''' <summary>
    ''' For each act on line ind, returns -1 when the act is a care-pathway code other than HCS and
    ''' any other non-CCAM act on the line has a code starting with "L". It then checks the act's
    ''' required partners and the partners of each of its automatic prestations, and returns the
    ''' first -1 found or 0.
    ''' </summary>
    Public Function controle_actes_obligatoirement_associes(ByRef ind As Short, ByRef spec As Object) As Integer
        ' recherche d'un acte qui serait associé à un acte non associé
        Dim avertacte As Boolean
        Dim i As Integer = 0

        controle_actes_obligatoirement_associes = 0 'ou un msg en sortie
        Do
            'recherche de l'acte
            If saisiefse(ind).prestfac(i) = 0 Then Exit Do
            ' And does not short-circuit, so both operands are evaluated even when the first is
            ' False.
            If indicateurdeparcours(facfse.prest(saisiefse(ind).prestfac(i)).presta_Renamed) _
            And facfse.prest(saisiefse(ind).prestfac(i)).presta_Renamed <> "HCS" Then
                Dim j As Integer = 0
                Do
                    If saisiefse(ind).prestfac(j) = 0 Then Exit Do
                    If j <> i Then
                        If facfse.prest(saisiefse(ind).prestfac(j)).prestaCCAM Then
                        Else
                            ' Under Option Compare Text a code starting with lowercase "l" matches
                            ' too.
                            If Left$(facfse.prest(saisiefse(ind).prestfac(j)).presta_Renamed, 1) = "L" Then
                                avertacte = True
                                Exit Do
                            End If
                        End If
                    End If
                    j = j + 1
                Loop Until j > MAX_LIGNES

                If avertacte Then
                    controle_actes_obligatoirement_associes = -1
                    Exit Do
                End If
            End If
            ' The result is overwritten on each act; only a negative value stops the scan.
            controle_actes_obligatoirement_associes = controle_actes_obligatoirement_associes_acte(facfse.prest(saisiefse(ind).prestfac(i)).presta_Renamed, CStr(ind), CStr(i), CStr(spec))
            If controle_actes_obligatoirement_associes < 0 Then
                controle_actes_obligatoirement_associes = controle_actes_obligatoirement_associes 'msg sera affiche
                Exit Do
            End If

            ' prestaauto is read from index 1, and each automatic prestation is checked with
            ' position -1, so no act of the line is skipped during its search.
            If UBound(facfse.prest(saisiefse(ind).prestfac(i)).prestaauto) > 0 Then
                For indprestauto As Short = 1 To UBound(facfse.prest(saisiefse(ind).prestfac(i)).prestaauto)
                    Dim nomprestaauto As String = getNomPrestaAuto(facfse.prest(saisiefse(ind).prestfac(i)).prestaauto(indprestauto).typepresta)
                    controle_actes_obligatoirement_associes = controle_actes_obligatoirement_associes_acte(nomprestaauto, CStr(ind), CStr(-1), CStr(spec))
                    If controle_actes_obligatoirement_associes < 0 Then
                        controle_actes_obligatoirement_associes = controle_actes_obligatoirement_associes
                        Exit Function
                    End If
                Next
            End If
            ' fin de la vérif pour une ligne
            i = i + 1
        Loop Until i > MAX_LIGNES
    End Function

    ''' <summary>
    ''' Returns -1 when a non-CCAM MPF shares line ind with an MAF, or when a non-CCAM CRS, VRS or
    ''' CRD shares it with MD, MDD, MDI, MDN, MCG, MCS or MCC; the other act's CCAM flag is not
    ''' checked. Returns 0 otherwise.
    ''' </summary>
    Public Function controle_actes_non_cumulables(ByRef ind As Object) As Integer
        Dim i As Integer = 0
        controle_actes_non_cumulables = 0 'ou un msg en sortie
        Dim lepresta As String
        Do
            'recherche de l'acte MPF
            If saisiefse(ind).prestfac(i) = 0 Then Exit Do
            lepresta = facfse.prest(saisiefse(ind).prestfac(i)).presta_Renamed
            If lepresta = "MPF" Then
                If Not facfse.prest(saisiefse(ind).prestfac(i)).prestaCCAM Then
                    Dim j As Integer = 0
                    Do
                        If saisiefse(ind).prestfac(j) = 0 Then Exit Do
                        If j <> i Then
                            If facfse.prest(saisiefse(ind).prestfac(j)).presta_Renamed = "MAF" Then
                                controle_actes_non_cumulables = -1
                                Exit Function
                            End If
                        End If
                        j = j + 1
                    Loop Until j > MAX_LIGNES
                End If
            Else
                If lepresta = "CRS" OrElse lepresta = "VRS" OrElse lepresta = "CRD" Then
                    If Not facfse.prest(saisiefse(ind).prestfac(i)).prestaCCAM Then
                        Dim j As Integer = 0
                        Do
                            If saisiefse(ind).prestfac(j) = 0 Then Exit Do
                            If j <> i Then
                                If facfse.prest(saisiefse(ind).prestfac(j)).presta_Renamed = "MD" Or
                                    facfse.prest(saisiefse(ind).prestfac(j)).presta_Renamed = "MDD" Or
                                    facfse.prest(saisiefse(ind).prestfac(j)).presta_Renamed = "MDI" Or
                                    facfse.prest(saisiefse(ind).prestfac(j)).presta_Renamed = "MDN" Or
                                    facfse.prest(saisiefse(ind).prestfac(j)).presta_Renamed = "MCG" Or
                                    facfse.prest(saisiefse(ind).prestfac(j)).presta_Renamed = "MCS" Or
                                    facfse.prest(saisiefse(ind).prestfac(j)).presta_Renamed = "MCC" Then
                                    controle_actes_non_cumulables = -1
                                    Exit Function
                                End If

                            End If
                            j = j + 1
                        Loop Until j > MAX_LIGNES
                    End If
                End If

            End If
            i = i + 1
        Loop Until i > MAX_LIGNES
    End Function

    ''' <summary>
    ''' True only for the seven care-pathway codes listed. acte is late-bound and compared as text,
    ''' so case is ignored under Option Compare Text.
    ''' </summary>
    Public Function indicateurdeparcours(ByRef acte As Object) As Boolean
        Select Case acte
            Case "HCS", "MTN", "MTO", "MTU", "MTD", "MTR", "MTH"
                Return True
            Case Else
                Return False
        End Select
    End Function
End Module
End Namespace
