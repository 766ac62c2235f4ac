' Validates the detail lines of a care invoice held in the shared facfse structure, and keeps the
' per-line control table and forcing list used when line errors are overridden.
' controle_detailNGAP checks each line in turn and stops at the first invalid field with a message
' and -1. InitTableauControlesDansWork fills a line's tControles slots with a rule code, a message
' text and Forcable/NiveauActe flags. During checking, AjouterForcage appends entries to the
' module-level list, and forcageOK then accepts the list only if every entry points to a slot that
' is both forcable and forced. Option Compare Text makes every "=" and "<>" on strings here
' case-insensitive, so "d" is accepted wherever "D" is.
Option Compare Text

Imports ZenveLio.structures_publiques_librairie
Imports OpenPop
Imports Teleservices
Imports Teleservices.structures_publiques_cps
Imports Strfse
Imports Strfse.facfse
Imports Teleservices.structures_publiques_generales

Namespace ZenveLio
Module mControlesCCAM

    ''' <summary>
    ''' Declared with the library's tForcages structure; the routines below record and read entries
    ''' through tForcages_Renamed, indexed from 1 to nForcages.
    ''' </summary>
    Public tForcages() As structures_publiques_librairie.tForcages
    ''' <summary>
    ''' Number of forcing entries recorded so far, which is also the highest used index; nothing in
    ''' this module resets it, so entries add up until other code sets it back.
    ''' </summary>
    Public nForcages As Integer

    ''' <summary>
    ''' Returns 1 when every line from 1 to wmaxlign passes, or -1 at the first failure after
    ''' showing a message, so later lines are not checked once one fails. date_prestation is used
    ''' only by the CC6 check.
    ''' </summary>
    Function controle_detailNGAP(ByVal date_prestation As Date) As Short

        Dim lR As String = ""
        Dim msgerr As String
        Dim depassnum As Double

        ' Allowed excess over the reimbursement base, read from the "depass" key of the "options"
        ' section; without that key the default &H270F (9999) makes the excess prompt below very
        ' unlikely.
        depassnum = GetPrivateProfileint("options", "depass", &H270F, tcecini)

        ' Lines are 1-based; facfse.wprest must hold at least wmaxlign entries.
        For j As Integer = 1 To wmaxlign
            ' The detail field goes through controleprestadetCCAM for every line, whatever the
            ' specialty, before the specialty-specific checks below.
            If controleprestadetCCAM(facfse.wprest(j).wdetaildent) = False Then
                MsgBox("Détail prestation invalide")
                Return (-1)
            End If
            lR = Trim(facfse.wprest(j).wqualifdep)
            ' The qualifier may be blank or one of the single letters listed; any other value,
            ' including two characters, is rejected.
            If lR <> "" And lR <> "D" And lR <> "G" And lR <> "F" And lR <> "E" And lR <> "N" And lR <> "A" And lR <> "B" And lR <> "M" And lR <> "C" And lR <> "L" Then
                MsgBox("Qualificatif dépense invalide")
                Return (-1)
            End If

            lR = Trim(facfse.wprest(j).wcodjustif)
            ' Unlike the qualifier, a blank justification code fails this test, because "" is not
            ' among the accepted values.
            If lR <> "0" And lR <> "3" And lR <> "4" And lR <> "5" And lR <> "6" And lR <> "7" And lR <> "9" And lR <> "999" Then
                MsgBox("Code justificatif d'exonération invalide")
                Return (-1)
            End If
            lR = Trim(facfse.wprest(j).wcomplementp)
            ' The prestation complement is either blank or one of N, F or U.
            If lR <> "" And lR <> "N" And lR <> "F" And lR <> "U" Then
                MsgBox("Complément prestation invalide")
                Return (-1)
            End If

            ' For these specialty codes of the current card situation, the detail field holds a
            ' tooth number: blank is allowed, otherwise it must be numeric.
            If situcps(Teleservices.structures_publiques_cps.situec).Fields(CPS_CODE_SPECIALITE) = "19" Or situcps(Teleservices.structures_publiques_cps.situec).Fields(CPS_CODE_SPECIALITE) = "36" Or situcps(Teleservices.structures_publiques_cps.situec).Fields(CPS_CODE_SPECIALITE) = "18" Or situcps(Teleservices.structures_publiques_cps.situec).Fields(CPS_CODE_SPECIALITE) = "01" Or situcps(Teleservices.structures_publiques_cps.situec).Fields(CPS_CODE_SPECIALITE) = "45" Then
                lR = Trim(facfse.wprest(j).wdetaildent)

                If lR <> "" Then
                    If Not IsNumeric(lR) Then
                        MsgBox("Numéro dent traitée invalide")
                        Return (-1)
                    End If
                    Dim v As Double = Val(lR)
                    ' Val turns the text into a number: "21" gives 21 and falls in 11 To 88, "0"
                    ' gives 0 and is accepted, "9" or "90" go to Case Else and are rejected.
                    Select Case v
                        Case 11 To 88
                        Case 0
                        Case Else
                            MsgBox("Numéro dent traitée invalide")
                            Return (-1)
                    End Select
                End If
            End If

            ' For specialty 37 a non-blank detail field is passed again through
            ' controleprestadetCCAM.
            If situcps(Teleservices.structures_publiques_cps.situec).Fields(CPS_CODE_SPECIALITE) = "37" Then
                lR = Trim(facfse.wprest(j).wdetaildent)
                If lR <> "" Then
                    If controleprestadetCCAM(lR) = False Then
                        MsgBox("Détail prestation invalide")
                        Return (-1)
                    End If
                End If
            End If

            ' For specialty 27, an LPP-type act other than "PA" must carry a 7-digit numeric code
            ' in the detail field, e.g. "1234567" passes while "123456" or "12345AB" fails.
            If situcps(Teleservices.structures_publiques_cps.situec).Fields(CPS_CODE_SPECIALITE) = "27" Then
                If typenomenclature(facfse.prest(facfse.wprest(j).wnoprestfac).presta) = "LPP" And facfse.prest(facfse.wprest(j).wnoprestfac).presta <> "PA" Then
                    lR = Trim(facfse.wprest(j).wdetaildent)
                    ' Len is checked as well as IsNumeric because a numeric string of the wrong
                    ' length, such as "12", would otherwise pass.
                    If Len(lR) <> 7 Or Not IsNumeric(lR) Then
                        MsgBox("Code LPP invalide")
                        Return (-1)
                    End If
                End If
            End If

            If Not IsNumeric(facfse.wprest(j).wmontantpaye) Then
                MsgBox("Montant invalide")
                Return (-1)
            End If

            ' A forcing code "5" on the linked prestation means the amount was entered by hand;
            ' the paid amount may not then be lower than the AMO reimbursement, e.g. 20 paid
            ' against 23.50 reimbursed fails.
            For i As Integer = 1 To facfse.prest(facfse.wprest(j).wnoprestfac).nbforcageacteNGAP
                If facfse.prest(facfse.wprest(j).wnoprestfac).forcageacteNGAP(i) = "5" Then
                    If facfse.wprest(j).wmontantpaye < facfse.prest(facfse.wprest(j).wnoprestfac).rembamo Then
                        MsgBox("Montant forcé invalide")
                        Return (-1)
                    End If
                End If
            Next

            ' Excess = paid amount minus reimbursement base: with paid 60, base 25 and depassnum
            ' 30, the excess of 35 exceeds 30, so the user is asked; OK continues with the next
            ' checks, Cancel rejects the invoice.
            If facfse.wprest(j).wmontantpaye - facfse.prest(facfse.wprest(j).wnoprestfac).baseremb > depassnum Then
                rep = MsgBox("Attention montant en dépassement : " & facfse.wprest(j).wmontantpaye.ToString("0.00"), MsgBoxStyle.OkCancel)
                If rep = MsgBoxResult.Cancel Then Return (-1)
            End If

            ' The prior-agreement code must be "0", "4", "5", empty or a single space; any other
            ' value stops the check here.
            Select Case facfse.wprest(j).wep
                Case "0", "4", "5", ""
                Case " "
                Case Else
                    MsgBox("Code entente préalable invalide")
                    Return (-1)
            End Select

            ' Any code other than blank or a space needs a valid date in wdatep.
            If facfse.wprest(j).wep <> " " And facfse.wprest(j).wep <> "" Then
                If Not IsDate(facfse.wprest(j).wdatep) Then
                    MsgBox("Entente préalable avec date invalide")
                    Return (-1)
                Else
                    If facfse.wprest(j).wep = "1" And DateDiff(DateInterval.Day, CDate(facfse.wprest(j).wdatep), facfse.ident.datfse) < 10 Then
                        rep = MsgBox("Entente préalable avec date invalide", MsgBoxStyle.OkCancel)
                        Return (-1)
                    End If
                End If
            End If

            ' Only lines whose linked prestation has a code are checked against CC6.
            If facfse.prest(facfse.wprest(j).wnoprestfac).presta <> "" Then
                ' msgerr here holds the specialty code normalised to two digits, e.g. "1" becomes
                ' "01", as CC6 expects it; CInt needs a numeric specialty.
                msgerr = CInt(situcps(Teleservices.structures_publiques_cps.situec).Fields(CPS_CODE_SPECIALITE)).ToString("00")
                If Not CC6(date_prestation, msgerr, facfse.prest(facfse.wprest(j).wnoprestfac).presta) Then
                    MsgBox("Le code prestation '" & facfse.prest(facfse.wprest(j).wnoprestfac).presta & "' doit obligatoirement être codé en CCAM", MsgBoxStyle.Information)
                    Return (-1)
                End If
            End If
        Next
        ' Reached only when every line has passed all checks and no excess prompt was cancelled.
        Return (1)
    End Function

    ''' <summary>
    ''' Returns True if rule noregle is already in the prestation's forcageCCAM list, without
    ''' asking. Otherwise it asks the user and, on Yes, records the rule so later calls for the same
    ''' rule pass silently. No or Cancel returns False.
    ''' </summary>
    Function msgboxforcage(ByRef message As String, ByRef noregle As String, ByRef numeropresta As Object) As Boolean
        Dim i As Short
        ' The forcing list is 1-based, from 1 to nbforcageCCAM; with a count of zero the loop does
        ' not run and the user is always asked.
        For i = 1 To facfse.prest(numeropresta).nbforcageCCAM
            If facfse.prest(numeropresta).forcageCCAM(i) = noregle Then
                Return (True)
            End If
        Next
        ' MsgBox returns 6 for Yes in a Yes/No/Cancel box; No (7) and Cancel (2) are treated
        ' alike.
        Dim j As Integer = MsgBox(message & vbCrLf & "Voulez-vous forcer cette erreur ?", MsgBoxStyle.YesNoCancel, "Erreur contrôle ligne facture")
        If j = 6 Then
            facfse.prest(numeropresta).nbforcageCCAM = facfse.prest(numeropresta).nbforcageCCAM + 1
            ' The array is grown to the new count with its contents kept, so the new rule lands at
            ' index nbforcageCCAM and index 0 stays unused.
            ReDim Preserve facfse.prest(numeropresta).forcageCCAM(facfse.prest(numeropresta).nbforcageCCAM)
            facfse.prest(numeropresta).forcageCCAM(facfse.prest(numeropresta).nbforcageCCAM) = noregle
            Return (True)
        End If
        Return (False)
    End Function

    ''' <summary>
    ''' Prepares the 42 control slots (0 to 41) of work line ligneWork; the tControles array must
    ''' reach index 41. faireToutReforcer clears every Force flag, whether or not the table was just
    ''' filled.
    ''' </summary>
    Public Sub InitTableauControlesDansWork(ByRef ligneWork As Integer, ByRef faireToutReforcer As Boolean)
        Dim z As Short

        '-- Pour éviter de revenir réinitialiser tout le tableau en permanence, je prends un point de
        '-- référence, si c'est vide on a jamais initialisé le tableau.  Pas top mais bff ...
        If facfse.wprestCCAM(ligneWork).tControles(0).Texte = "" Then
            ' Filling is done only once per line: an empty text in slot 0 marks a table never
            ' filled, and since slot 0 receives a non-empty text below, later calls skip this
            ' block. Slots 10, 11, 23 and 28 get neither rule nor text, and rule codes CC8 and CC7
            ' each appear on two slots.
            facfse.wprestCCAM(ligneWork).tControles(0).Regle = "CC8"
            facfse.wprestCCAM(ligneWork).tControles(1).Regle = "CC8"
            facfse.wprestCCAM(ligneWork).tControles(2).Regle = "RC1"
            facfse.wprestCCAM(ligneWork).tControles(3).Regle = "RC2"
            facfse.wprestCCAM(ligneWork).tControles(4).Regle = "CC9"
            facfse.wprestCCAM(ligneWork).tControles(5).Regle = "CC9B"
            facfse.wprestCCAM(ligneWork).tControles(7).Regle = "TC2"
            facfse.wprestCCAM(ligneWork).tControles(8).Regle = "TC3"
            facfse.wprestCCAM(ligneWork).tControles(6).Regle = "CC1"
            facfse.wprestCCAM(ligneWork).tControles(9).Regle = "TC1"
            facfse.wprestCCAM(ligneWork).tControles(12).Regle = "RC3"
            facfse.wprestCCAM(ligneWork).tControles(13).Regle = "RC4"
            facfse.wprestCCAM(ligneWork).tControles(14).Regle = "RC5"
            facfse.wprestCCAM(ligneWork).tControles(15).Regle = "RC6"
            facfse.wprestCCAM(ligneWork).tControles(16).Regle = "RC7"
            facfse.wprestCCAM(ligneWork).tControles(17).Regle = "RC8"
            facfse.wprestCCAM(ligneWork).tControles(18).Regle = "RC9"
            facfse.wprestCCAM(ligneWork).tControles(19).Regle = "RC11"
            facfse.wprestCCAM(ligneWork).tControles(20).Regle = "RC12"
            facfse.wprestCCAM(ligneWork).tControles(21).Regle = "RC13"
            facfse.wprestCCAM(ligneWork).tControles(22).Regle = "RC14"
            facfse.wprestCCAM(ligneWork).tControles(36).Regle = "RC15"
            facfse.wprestCCAM(ligneWork).tControles(37).Regle = "RC17"
            facfse.wprestCCAM(ligneWork).tControles(24).Regle = "RC16"
            facfse.wprestCCAM(ligneWork).tControles(25).Regle = "RC18"
            facfse.wprestCCAM(ligneWork).tControles(26).Regle = "CC3"
            facfse.wprestCCAM(ligneWork).tControles(27).Regle = "CC5"
            facfse.wprestCCAM(ligneWork).tControles(29).Regle = "CC7"
            facfse.wprestCCAM(ligneWork).tControles(30).Regle = "CC11"
            facfse.wprestCCAM(ligneWork).tControles(31).Regle = "CC12"
            facfse.wprestCCAM(ligneWork).tControles(32).Regle = "CC13"
            facfse.wprestCCAM(ligneWork).tControles(33).Regle = "CC14"
            facfse.wprestCCAM(ligneWork).tControles(34).Regle = "CC15"
            facfse.wprestCCAM(ligneWork).tControles(35).Regle = "CC16"
            facfse.wprestCCAM(ligneWork).tControles(38).Regle = "X1"
            facfse.wprestCCAM(ligneWork).tControles(39).Regle = "CC7"

            facfse.wprestCCAM(ligneWork).tControles(40).Regle = "CX3"
            facfse.wprestCCAM(ligneWork).tControles(41).Regle = "CX4"


            ' An empty text, as for slots 27, 31 and 34, means AjouterForcage uses only its data
            ' argument, or the caller's message, as the label.
            facfse.wprestCCAM(ligneWork).tControles(0).Texte = "Cet acte n'existe pas dans le référentiel : "
            facfse.wprestCCAM(ligneWork).tControles(1).Texte = "Acte non valide à la date des soins : "
            facfse.wprestCCAM(ligneWork).tControles(2).Texte = "Code activité spécifié incompatible avec l'acte : "
            facfse.wprestCCAM(ligneWork).tControles(3).Texte = "Acte incompatible avec la phase de traitement spécifiée : "
            facfse.wprestCCAM(ligneWork).tControles(12).Texte = "Acte incompatible avec le code modificateur"
            facfse.wprestCCAM(ligneWork).tControles(13).Texte = "Code modificateur incompatible avec l'age du bénéficiaire : "
            facfse.wprestCCAM(ligneWork).tControles(14).Texte = "Acte incompatible avec la spécialité de l'exécutant : "
            facfse.wprestCCAM(ligneWork).tControles(15).Texte = "Frais de déplacement incompatibles avec l'acte CCAM : "
            facfse.wprestCCAM(ligneWork).tControles(16).Texte = "Acte nécessitant une entente préalable : "
            facfse.wprestCCAM(ligneWork).tControles(17).Texte = "Compatibilité CCAM / Nature d'assurance"
            facfse.wprestCCAM(ligneWork).tControles(18).Texte = "Incompatibilité entre un acte et l'agrément radio de l'éxécutant : "
            facfse.wprestCCAM(ligneWork).tControles(19).Texte = "Date d'exécution incompatible avec le modificateur Férie : "
            facfse.wprestCCAM(ligneWork).tControles(20).Texte = "Controle de compatibilité entre deux modificateurs"
            facfse.wprestCCAM(ligneWork).tControles(21).Texte = "Acte incompatible avec l'age du bénéficiaire : "
            facfse.wprestCCAM(ligneWork).tControles(22).Texte = "Les libellés sont renvoyés par la fonction"
            facfse.wprestCCAM(ligneWork).tControles(36).Texte = "Les libellés sont renvoyés par la fonction"
            facfse.wprestCCAM(ligneWork).tControles(37).Texte = "Les libellés sont renvoyés par la fonction"
            facfse.wprestCCAM(ligneWork).tControles(24).Texte = "Les libellés sont renvoyés par la fonction"
            facfse.wprestCCAM(ligneWork).tControles(25).Texte = "Ce code modificateur ne peut pas être indiqué plus d'une fois sur l'ensemble de la facture : "
            facfse.wprestCCAM(ligneWork).tControles(6).Texte = "Les libellés sont renvoyés par la fonction"
            facfse.wprestCCAM(ligneWork).tControles(26).Texte = "Acte complémentaire ne pouvant être facturé seul : "
            facfse.wprestCCAM(ligneWork).tControles(27).Texte = ""
            facfse.wprestCCAM(ligneWork).tControles(29).Texte = "Code regroupement incorrect pour l'acte : "
            facfse.wprestCCAM(ligneWork).tControles(4).Texte = "Modificateur inconnu : "
            facfse.wprestCCAM(ligneWork).tControles(30).Texte = "Demande de remboursement exceptiionnel"
            facfse.wprestCCAM(ligneWork).tControles(31).Texte = ""
            facfse.wprestCCAM(ligneWork).tControles(32).Texte = "Renseignement des modificateurs pour les AMC impossible"
            facfse.wprestCCAM(ligneWork).tControles(33).Texte = "Acte avec supplément de charge en cabinet. Vous devez indiquer C dans la colonne SC"
            facfse.wprestCCAM(ligneWork).tControles(34).Texte = ""
            facfse.wprestCCAM(ligneWork).tControles(35).Texte = "La date de naissance du bénéficiaire est postérieure à la date des soins"
            facfse.wprestCCAM(ligneWork).tControles(5).Texte = "Modificateur inconnu : "
            facfse.wprestCCAM(ligneWork).tControles(9).Texte = "Justificatif d'exonération saisi différent du justificatif d'exonération calculé : "
            facfse.wprestCCAM(ligneWork).tControles(7).Texte = "Justificatif d'exonération saisi différent du justificatif d'exonération calculé : "
            facfse.wprestCCAM(ligneWork).tControles(8).Texte = "Justificatif d'exonération saisi différent du justificatif d'exonération calculé : "
            facfse.wprestCCAM(ligneWork).tControles(38).Texte = "Saisie des numéros de dents traitées invalide"
            facfse.wprestCCAM(ligneWork).tControles(39).Texte = "Code regroupement obligatoire pour la prestation : "

            facfse.wprestCCAM(ligneWork).tControles(40).Texte = "Code justificatif d'exonération obligatoire pour la prestation : "
            facfse.wprestCCAM(ligneWork).tControles(41).Texte = "Date d'entente préalable ou date de demande d'entente préalable invalide pour la prestation : "

            ' Every slot starts non-forcable; only the slots listed further down become forcable,
            ' so an error on any other slot always blocks forcageOK.
            For z = 0 To 41
                facfse.wprestCCAM(ligneWork).tControles(z).Forcable = False
            Next

            ' NiveauActe is true for every slot except 36, 37, 24, 6 and 35, which are turned off
            ' just after.
            For z = 0 To 41
                facfse.wprestCCAM(ligneWork).tControles(z).NiveauActe = True
            Next
            facfse.wprestCCAM(ligneWork).tControles(36).NiveauActe = False
            facfse.wprestCCAM(ligneWork).tControles(37).NiveauActe = False
            facfse.wprestCCAM(ligneWork).tControles(24).NiveauActe = False
            facfse.wprestCCAM(ligneWork).tControles(6).NiveauActe = False
            facfse.wprestCCAM(ligneWork).tControles(35).NiveauActe = False

            ' These 20 slots can be overridden by the user; forcageOK also needs their Force flag
            ' to be set.
            facfse.wprestCCAM(ligneWork).tControles(14).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(9).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(1).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(2).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(3).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(4).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(5).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(7).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(8).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(13).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(17).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(20).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(25).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(12).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(6).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(30).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(29).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(27).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(33).Forcable = True
            facfse.wprestCCAM(ligneWork).tControles(22).Forcable = True

        End If

        ' Resetting Force makes every earlier override on this line ask again, while the rule
        ' codes, texts and Forcable flags stay as they were.
        If faireToutReforcer Then
            For z = 0 To 41
                facfse.wprestCCAM(ligneWork).tControles(z).Force = False
            Next

        End If

    End Sub
    ' ---------------------------------------------------------------
    ' Procédure : AjouterForcage
    ' Description : Ajouter une erreur forçable au tableau de forçage, elles n'ont pas à être forcées ici mais pourront empêcher
    ' le passage de la prestation via la fonction forcageOK qui est testée juste après et concerne le suivi des prestas en cours ici.
    ' ---------------------------------------------------------------
    Public Sub AjouterForcage(ByRef pDonnee As String, ByRef z As Integer, ByRef nControle As Integer, Optional ByRef pMessage As String = "")
        ' Entries are 1-based: the first call makes nForcages 1 and fills index 1, leaving index 0
        ' empty.
        nForcages = nForcages + 1
        ' ReDim Preserve keeps the earlier entries of the current series while adding one slot.
        ReDim Preserve tForcages_Renamed(nForcages)
        tForcages_Renamed(nForcages).Wligne = z
        tForcages_Renamed(nForcages).controle = nControle
        ' Without a caller message, the label is the slot text followed by the data, e.g. slot 14
        ' with "ABC" gives "Acte incompatible avec la spécialité de l'exécutant : ABC".
        If Len(pMessage) = 0 Then
            tForcages_Renamed(nForcages).libelle = facfse.wprestCCAM(z).tControles(nControle).Texte + pDonnee
        Else
            tForcages_Renamed(nForcages).libelle = pMessage
        End If
    End Sub
    ' ---------------------------------------------------------------
    ' Fonction : forcageOK
    ' Description : Boucler sur le contenu du tableau tForcage qui a été rempli par la procédure du module mTarif
    ' controleforfait via la procédure utilitaire au-dessus AjouterForcage
    ' pour vérifier, en fin de traitement des erreurs pour une prestation, si cette dernière ne doit pas passer parce que non forçable ou
    ' parce que non forcée.
    ' Le tableau tForcage n'est jamais initialisé, il est à vide au démarrage mais on ne s'en sert que si
    ' nForcage >0
    ' ---------------------------------------------------------------
    Public Function forcageOK() As Boolean
        ' Each entry is checked through its line (Wligne) and slot (controle), so those slots must
        ' have been prepared by InitTableauControlesDansWork, or their Forcable flag stays False.
        Dim z As Integer
        Dim okok As Boolean = True

        ' With nForcages at 0 the loop does not run and the result is True.
        For z = 1 To nForcages
            If facfse.wprestCCAM(tForcages_Renamed(z).Wligne).tControles(tForcages_Renamed(z).controle).Forcable Then
                If Not facfse.wprestCCAM(tForcages_Renamed(z).Wligne).tControles(tForcages_Renamed(z).controle).Force Then
                    okok = False
                    Exit For
                End If
            Else
                okok = False
                Exit For
            End If
        Next

        ' False as soon as one entry is non-forcable, or forcable but not forced: with entries on
        ' slots 14 (forced) and 0 (never forcable), the second entry gives False.
        forcageOK = okok
    End Function
End Module
End Namespace
