' Option Compare Text makes every string comparison here case-insensitive. enregistrement_fse runs
' the closing sequence for the care sheets held in the shared facfse state. It first runs guard
' checks (ADR age, APCV, a chosen beneficiary, regime 09, the invoice date, CPS status), and any
' failure shows a message and returns False. It then sets the SMG qualifdep flags, validates and
' formats the entry through SP_LostFocus_lib, verifier_fse_avant_mise_en_forme and meffsee, and
' runs reglementpartiel. Last, it signs stored sheets when the mode asks for it, produces receipts
' per sheet, offers to delete the draft and shows a closing message.
Option Compare Text

Imports System.Data.OleDb

Imports ZenveLio.accesbd32
Imports ZenveLio.Declarat
Imports ZenveLio.Strfse
Imports ZenveLio.Interface_FDS
Imports ZenveLio
Imports System.Windows.Forms
Imports Teleservices

Namespace ZenveLio
Partial Public Module ssvfse

    ''' <summary>
    ''' Plain holder pairing a quantity with the per-unit amounts its fields name; it has no logic
    ''' of its own.
    ''' </summary>
    Public Class appel_1630
        Public quantite As Integer
        Public baseRembUnitaire As Double
        Public rembamoUnitaire As Double
        Public rembcompUnitaire As Double
        Public mtmUnitaire As Double
    End Class

    ''' <summary>
    ''' Pairs an act code with a Single coefficient; Dim members of a Structure are public by
    ''' default.
    ''' </summary>
    Public Structure questionentente

        Dim acte As String
        Dim coefficient As Single

    End Structure


    ''' <summary>
    ''' Returns True only when the whole sequence reaches its end; dateActe0 is ByRef because it can
    ''' be rewritten to today's date, and timer_vitale is only passed on to the pre-formatting
    ''' check.
    ''' </summary>
    Public Function enregistrement_fse(ByRef dateActe0 As String, indiceSaisie As Short, montantPaye As String,
                                       ByRef timer_vitale As Timer) As Boolean
        Dim valret As Integer
        Dim o As Integer
        If facfse.ident.avecAdr Then
            ' An ADR answer counts for one day after dateInterrogationADR: a query made Monday
            ' 10:00 expires Tuesday 10:00, after which both ADR flags are cleared and piecejustif
            ' falls back to "2".
            Dim calcul_date As Date = accesAdr.dateInterrogationADR.AddDays(1)
            If calcul_date.CompareTo(Now) < 0 Then
                facfse.ident.avecAdr = False
                facfse.ident.avecAdrMutuelle = False
                facfse.ident.cc.piecejustif = "2"
            End If
        End If
        'pour les etabliss afin qu'il ne se puisse ds la facturation avec APCV
        If facfse.ident.avecAPCV = True And facfse.ident.avecAdr = False Then
            ' APCV cannot work without ADR, so APCV and card presence are dropped; only in valid
            ' mode (fsevalid "O") does this stop the save, while degraded mode carries on.
            facfse.ident.avecAPCV = False
            structures_publiques_cartevitale.vitale_presente = False
            If facfse.ident.fsevalid = "O" Then
                MsgBox("Support droits amo non Adri, facturation impossible avec APCV, Vous pouvez cependant enregistrer la FSE en dégradé")
                Return False
            End If
        End If


        ' A benec of 0 means no beneficiary has been chosen or read from a card.
        If structures_publiques_cartevitale.benec = 0 Then
            valret = MsgBox("Il faut au moins choisir un patient" & vbLf & vbCr & "Ou bien lire une carte VITALE")
            Return False
        End If

        If structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_CODE_REGIME) = "09" Then
            MsgBox(
                "Les spécificités du régime 09 (Banque de France) ont disparu" & vbCrLf &
                "(bénéficiaires rattachés au régime des fonctionnaires)" &
                vbCrLf & "Vous ne pouvez pas facturer avec cette carte")
            Return False
        End If


        ' The invoice date is kept as entered if either ini flag equals 1; otherwise it is forced
        ' to today.
        Dim drap As Boolean = GetPrivateProfileint("general", "autoriserdatedifferente", 0, tcecini) = 1
        If Not drap Then
            If GetPrivateProfileint("general", "encoursagrement", 0, tcecini) = 1 Then
                drap = True
            End If
        End If
        If Not drap Then
            ' Dates are compared as dd/MM/yyyy, so only the day counts and not the time. dateActe0
            ' follows only when it matched the old invoice date: with datfse and dateActe0 both
            ' 03/05, both become today, but a dateActe0 of 02/05 stays unchanged.
            If Not (facfse.ident.date_fse_ok) Or (facfse.ident.datfse.ToString("dd/MM/yyyy") <> Now.ToString("dd/MM/yyyy")) Then
                valret = MsgBox("La date de la facture est modifiée par la date du jour : " &
                                Now.ToString("dd/MM/yyyy"), , "ATTENTION")
                If dateActe0 = facfse.ident.datfse.ToString("dd/MM/yyyy") Then
                    dateActe0 = Now.ToString("dd/MM/yyyy")
                End If
                facfse.ident.datfse = Now
            End If
        End If

        ' In an emergency the user may switch to third-party payment. Cancel aborts the save, and
        ' No goes on unchanged. Yes sets tpAmo, then recomputes the base and rates before the
        ' totals and redisplays them.
        If facfse.ident.parcours_de_soins = ParcoursDeSoin.choixurgence Then
            If Not facfse.ident.tpAmo_b Then
                valret = MsgBox("Acte effectué en urgence : vous pouvez faire du tiers payant." & vbCr & vbLf &
                                "Voulez-vous faire du tiers payant ?", MsgBoxStyle.YesNoCancel)
                If valret = MsgBoxResult.Cancel Then Return False
                If valret = MsgBoxResult.Yes Then
                    facfse.ident.tpAmo_b = True
                    facfse.ident.tpamo = "O"
                    interface_librairie.geretopparcours()
                    calculbasetauxremb()
                    calcultotfds(facfse.ident.tpAmo_b, facfse.ident.tpAmc_b,
                                 facfse.ident.regime_accident_de_travail = "08")
                    interface_librairie.voirenregpartiel()
                End If
            End If
        End If
        prescont.presta_Renamed = ""
        ' The CPS card status is checked only in valid, non-desynchronised mode.
        If facfse.ident.fsevalid = "O" And facfse.ident.mode_desynchro = False Then
            If verifierStatutCps() = False Then
                Return False
            End If
        End If

        Cursor.Current = Cursors.WaitCursor

        oklirevitale = 0
        oklirecps = 0
        If psconcerneparcours Then
            Dim typeaffichagenormalou20 As Boolean = False
            ' Lines are shown in the normal layout only when the care pathway is choixnonconcerne.
            If facfse.ident.parcours_de_soins = ParcoursDeSoin.choixnonconcerne Then
                typeaffichagenormalou20 = False
            Else
                typeaffichagenormalou20 = True
            End If

            positionneparcourslignes(typeaffichagenormalou20)
        End If

        Dim presc_type As Short
        Dim presc_rang As Short
        '---SMG
        If facfse.ident.SMGfse = "O" Then
            If saisiefse(0).prestasaisie <> "" Then
                presc_type = 0
                ' Walks saisiefse from index 0 until an empty prestasaisie or index 200. For each
                ' entry it visits all 201 prestfac ranks, because nothing stops the inner loop at
                ' an empty rank.
                Do
                    If saisiefse(presc_type).prestasaisie = "" Then Exit Do
                    presc_rang = 0
                    Do
                        ' With an SMG total above zero, a blank qualifdep becomes "L"; otherwise
                        ' an existing "L" is cleared, so repeated saves stay consistent with the
                        ' current total.
                        If facfse.ident.mttotsmg > 0 Then
                            If Trim(facfse.prest(saisiefse(presc_type).prestfac(presc_rang)).qualifdep) = "" Then facfse.prest(saisiefse(presc_type).prestfac(presc_rang)).qualifdep = "L"
                        Else
                            If Trim(facfse.prest(saisiefse(presc_type).prestfac(presc_rang)).qualifdep) = "L" Then facfse.prest(saisiefse(presc_type).prestfac(presc_rang)).qualifdep = ""
                        End If
                        presc_rang = presc_rang + 1
                    Loop While presc_rang <= 200
                    presc_type = presc_type + 1
                Loop While presc_type <= 200
            End If
        End If


        forclost = True

        ' on sort de la saisie en tapant entree dans le libellé d'actes
        Dim accessanteclicklink As Short = 0
        ' A True result from SP_LostFocus_lib means the act entry is wrong; setting
        ' accessanteclicklink to -1 skips formatting and leads to the False return below.
        If SP_LostFocus_lib(saisiefse(indiceSaisie).prestasaisie, DecSP1, NDecSP1, indiceSaisie) Then
            Cursor.Current = Cursors.Default
            MsgBox("Pas d'enregistrement possible : saisie actes incorrecte", , Nothing)
            accessanteclicklink = -1
        End If
        '----------------------------------------
        If accessanteclicklink >= 0 Then
            ' Once the verification passes, detail lines are rebuilt, care-pathway totals are
            ' recomputed in the same order as in the emergency branch, and meffsee's result
            ' decides whether to continue; a negative value aborts.
            If verifier_fse_avant_mise_en_forme(timer_vitale, facfse.ident.datfse.ToString("dd/MM/yyyy")) Then
                Cursor.Current = Cursors.WaitCursor

                chgdetfds(indiceSaisie)
                If psconcerneparcours Then
                    interface_librairie.gereaffichageparcours(0, False)
                    interface_librairie.geretopparcours()
                    calculbasetauxremb()
                    calcultotfds(facfse.ident.tpAmo_b, facfse.ident.tpAmc_b,
                                 facfse.ident.regime_accident_de_travail = "08")
                    interface_librairie.voirenregpartiel()
                End If
                accessanteclicklink = meffsee()
            Else
                accessanteclicklink = -1
            End If
        End If
        '----------------------------------------
        dernieremiseenforme = False

        If accessanteclicklink < 0 Then
            Cursor.Current = Cursors.Default
            Return False
        End If
        ' e-Réglement ou paiement partiel strictement avant dépôt de l'eFSE
        Cursor.Current = Cursors.WaitCursor
        ' A negative result from reglementpartiel aborts before any signing or receipt.
        res = interface_librairie.reglementpartiel
        If res < 0 Then
            Cursor.Current = Cursors.Default
            Return False
        End If

        ' Signing happens only in secured mode, in desynchronised non-degraded mode, or for TLA
        ' claims.
        If facfse.ident.mode_securisee Or (facfse.ident.mode_desynchro And Not facfse.ident.mode_degrade) _
        Or facfse.ident.fseTLA Then
            Cursor.Current = Cursors.WaitCursor
            ' Sheets are numbered from 1 to nombrefse in facfse.ident.nofse.
            For indicefse = 1 To nombrefse
retourSignerFSEStockee:
                ' On a failed signature a Yes answer jumps back here and signs the same sheet
                ' again; STS_ArchiverGroupes runs again on each retry. A No answer moves on to the
                ' next sheet, and the save still completes.
                Dim oksig As Object = SignerFSEStockee(bdd, "stockage", facfse.ident.nofse(indicefse), False, True)

                If facfse.ident.nofse(indicefse) <> 0 Then
                    STS_ArchiverGroupes(facfse.ident.nofse(indicefse))
                End If

                If oksig = retSignerFSEStockee.Fail Then
                    Cursor.Current = Cursors.Default
                    valret = MsgBox(
                        "Signature impossible pour la Feuille de soins " & Str(facfse.ident.nofse(indicefse)) &
                        " Voulez-vous réessayer ?", MsgBoxStyle.Critical + vbYesNo)
                    If valret = vbYes Then GoTo retourSignerFSEStockee
                End If

            Next
        End If

        ' Receipts are produced only for a positive total, once per sheet, and the oprecu setting
        ' (default 2) is re-read on each pass.
        If facfse.ident.mttotal > 0 Then
            For indicefse = 1 To nombrefse
                Dim choixrecu As Object = GetPrivateProfileint("options", "oprecu", 2, tcecini)
                Select Case choixrecu
                    Case 0
                        Dim edition As Boolean = False
                        edit_rtf(edition, "modlrecu.rtf", My.Application.Info.DirectoryPath & "\recu.rtf")
                        o = WritePrivateProfileString("options", "forcageoprecufait", "1", tcecini)
                    Case 1
                        ' Case 1 on its first use (forcageoprecufait still 0) generates the
                        ' receipt without editing and switches oprecu to 2 for later saves; after
                        ' that it asks for each sheet.
                        If GetPrivateProfileint("options", "forcageoprecufait", 0, tcecini) = 0 Then
                            non_edit_rtf("modlrecu.rtf", My.Application.Info.DirectoryPath & "\recu.rtf")
                            ' valret is reset so that an earlier Yes cannot count as a Yes for the
                            ' archive test below.
                            valret = 0
                            o = WritePrivateProfileString("options", "oprecu", "2", tcecini)
                            o = WritePrivateProfileString("options", "forcageoprecufait", "1", tcecini)
                        Else
                            Cursor.Current = Cursors.Default
                            valret = MsgBox("Voulez-vous éditer un reçu pour la feuille de soins " &
                                            Str(facfse.ident.nofse(indicefse)) & " ?", MsgBoxStyle.YesNo)
                            If valret = vbYes Then
                                Dim edition As Boolean = False
                                edit_rtf(edition, "modlrecu.rtf", My.Application.Info.DirectoryPath & "\recu.rtf")
                            Else
                                non_edit_rtf("modlrecu.rtf", My.Application.Info.DirectoryPath & "\recu.rtf")
                            End If
                        End If
                    Case 2
                        non_edit_rtf("modlrecu.rtf", My.Application.Info.DirectoryPath & "\recu.rtf")
                        o = WritePrivateProfileString("options", "forcageoprecufait", "1", tcecini)
                    Case 3
                        Dim edition As Boolean = False
                        edit_rtf_direct(edition, "modlrecu.rtf", My.Application.Info.DirectoryPath & "\recu.rtf")
                        o = WritePrivateProfileString("options", "forcageoprecufait", "1", tcecini)
                    Case Else
                End Select

                ' An archive copy is made for modes 2 and 3, or for mode 1 without a Yes; mode 0
                ' never archives.
                If choixrecu = 3 Or choixrecu = 2 Or (choixrecu = 1 And Not (valret = vbYes)) Then
                    If GetPrivateProfileint("options", "sauvegarderecu", 0, tcecini) = 1 Then
                        ' The buffer is padded to 255 characters and the returned length o cuts
                        ' it, so stray padding never enters the path.
                        Dim chainelien As String = Space(255)
                        o = GetPrivateProfileString("options", "cheminsauvegarderecu",
                                                    My.Application.Info.DirectoryPath & "\factures\",
                                                    chainelien, 250, tcecini)
                        Dim valretchemin As String = Left(chainelien, o)
                        If Right(valretchemin, 1) <> "\" Then
                            valretchemin = valretchemin & "\"
                        End If
                        ' The copy is made only if recu.rtf exists and the target folder exists;
                        ' sheet 1234 is saved as fse001234.rtf.
                        If Dir(My.Application.Info.DirectoryPath & "\recu.rtf") <> "" And Not Dir(valretchemin, vbDirectory) = "" Then
                            FileCopy(My.Application.Info.DirectoryPath & "\recu.rtf",
                                     valretchemin & "fse" & facfse.ident.nofse(indicefse).ToString("000000") & ".rtf")
                        End If
                    End If
                End If
            Next
        End If

        If gestionbrouillon Then
            Dim identpat As Integer = interface_librairie.getIdentifiantPatientCourantBase
            If identpat > 0 Then
                ' Looks for draft records for this practitioner and the current patient; EOF and
                ' BOF both True means none, so nothing is asked.
                sqlstr = "select * from " & ractable & "_DES where SDES_code_praticien=" & Trim(identtableprat) & " and SDES_nopatient=" & identpat
                rsbr = base_brouillon.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsbr.EOF And rsbr.BOF Then
                Else
                    valret = MsgBox("Suppression de la feuille en préparation dans le brouillon ?", MsgBoxStyle.YesNo)
                    If valret = vbYes Then suppression_brouillon()
                End If
            End If
        End If

        pMontantEnregistreCB = montantPaye

        Dim chaine As String

        ' The closing message is shown only when opapfse is non-zero. Its default text about
        ' returning the card applies only with a reader in valid mode, and an empty default adds
        ' nothing under the sheet numbers.
        If GetPrivateProfileint("options", "opapfse", 0, tcecini) <> 0 Then
            chaine = Space(255)
            Dim mesg As Object
            If Not pasdelecteur And facfse.ident.fsevalid = "O" Then
                o = GetPrivateProfileString("general", "messagefin",
                                            "Vous pouvez rendre la carte VITALE à votre patient.", chaine, 250, tcecini)
            Else
                o = GetPrivateProfileString("general", "messagefin", "", chaine, 250, tcecini)
            End If

            If o > 0 Then
                mesg = Left(chaine, o)
            Else
                mesg = ""
            End If
            Cursor.Current = Cursors.Default
            Dim msgfse As String
            If nombrefse = 1 Then
                msgfse = "La création de la feuille de soins "
            Else
                msgfse = "La création des feuilles de soins "
            End If

            For indicefse = 1 To nombrefse
                msgfse = msgfse & Str(facfse.ident.nofse(indicefse)) & "  "
            Next
            MsgBox(msgfse & vbLf & vbCr & "est terminée." & vbLf & vbCr & vbLf & vbCr & mesg)
        End If

        ' savprixixranix is called once per created sheet before reporting success.
        For indicefse = 1 To nombrefse
            interface_librairie.savprixixranix
        Next
        Return True

    End Function

End Module
End Namespace
