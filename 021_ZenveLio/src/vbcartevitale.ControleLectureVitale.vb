' Post-processes a Vitale card read: one function tidies the card fields held in the shared
' Teleservices VITALE structure, and the other turns a read status code into a user message and a
' return code. controle_donnees_vitale rewrites fields in place. It pads the insured's regime,
' caisse and centre codes only when contind is 1, and always normalises the date of birth, twin
' rank and quality of beneficiary contind. It reports False only when the twin rank had to be
' defaulted. controle_erreur_lecture_vitale returns 0, 1 or 2, where 2 asks the caller to read
' again. Several of its branches also change the shared flags cpspresente, lecteurperime and
' pasdelecteur, so its outcome can depend on earlier calls. Option Compare Text makes string
' comparisons in this module case-insensitive.
Option Compare Text
Imports System.io
Imports ADODB
Imports System.IntPtr
Imports System.Reflection
Imports System.ServiceModel
Imports Teleservices.Vitale_declaration
Imports ZenveLio.vbcartevitale
Imports ZenveLio.vbcartevitale_deleg


Namespace ZenveLio
Partial Module vbcartevitale


    ''' <summary>
    ''' Controle cohérence données si festival dans code qualité ou lors de la lecture d'une vraie carte
    ''' </summary>
    ''' <param name="contind"></param>
    ''' <returns>false si le rang gémellaire est absent ou invalide, true dans les autres cas</returns>
    ''' <remarks></remarks>
    Function controle_donnees_vitale(ByRef contind As Short) As Boolean
        ' The result starts as True and only the two twin-rank branches set it to False; every
        ' other normalisation below leaves the result unchanged.
        controle_donnees_vitale = True
        ' The insured-level codes are rewritten only for contind 1; calls with any other index
        ' leave them exactly as read.
        If contind = 1 Then
            ' A numeric value goes through CInt and back to two digits, e.g. "1" becomes "01" and
            ' "001" also becomes "01"; a value above 99 keeps all its digits, e.g. "123" stays
            ' "123".
            If IsNumeric(Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CODE_REGIME)) = True Then
                Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CODE_REGIME) = CInt(Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CODE_REGIME)).ToString("00")
            Else
                ' An empty or non-numeric regime code is replaced by "00" rather than rejected, so
                ' later code always finds a string in this field.
                Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CODE_REGIME) = "00"
            End If

            If IsNumeric(Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CAISSE_GESTIONNAIRE)) = True Then
                ' Same padding to three digits, e.g. "12" becomes "012"; a non-numeric value
                ' becomes "000".
                Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CAISSE_GESTIONNAIRE) = CInt(Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CAISSE_GESTIONNAIRE)).ToString("000")
            Else
                Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CAISSE_GESTIONNAIRE) = "000"
            End If

            If IsNumeric(Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CENTRE_GESTIONNAIRE)) = True Then
                ' Same padding to four digits, e.g. "45" becomes "0045"; a non-numeric value
                ' becomes "0000".
                Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CENTRE_GESTIONNAIRE) = CInt(Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CENTRE_GESTIONNAIRE)).ToString("0000")
            Else
                Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CENTRE_GESTIONNAIRE) = "0000"
            End If
        End If
        Dim datenaiss As String
        ' Only an 8-character date is extended: "19800115" becomes "198001150000". Any other
        ' length is left alone, so calling this again does not append a second "0000", because the
        ' length is then 12.
        If Len(Teleservices.structures_publiques_cartevitale.VITALE.benef(contind).Fields(Teleservices.structures_publiques_cartevitale.VITALE_DATE_NAISSANCE)) = 8 Then
            datenaiss = Teleservices.structures_publiques_cartevitale.VITALE.benef(contind).Fields(Teleservices.structures_publiques_cartevitale.VITALE_DATE_NAISSANCE) & "0000"
            Teleservices.structures_publiques_cartevitale.VITALE.benef(contind).Fields(Teleservices.structures_publiques_cartevitale.VITALE_DATE_NAISSANCE) = datenaiss
        End If
        ' A twin rank is kept only when it is numeric and Val gives more than 0; it is then passed
        ' through zerorsivide and stored back as a string.
        If IsNumeric(Teleservices.structures_publiques_cartevitale.VITALE.benef(contind).Fields(Teleservices.structures_publiques_cartevitale.VITALE_RANG_GEMELLAIRE)) = True Then
            If Val(Teleservices.structures_publiques_cartevitale.VITALE.benef(contind).Fields(Teleservices.structures_publiques_cartevitale.VITALE_RANG_GEMELLAIRE)) > 0 Then
                Teleservices.structures_publiques_cartevitale.VITALE.benef(contind).Fields(Teleservices.structures_publiques_cartevitale.VITALE_RANG_GEMELLAIRE) = CStr(zerorsivide(Teleservices.structures_publiques_cartevitale.VITALE.benef(contind).Fields(Teleservices.structures_publiques_cartevitale.VITALE_RANG_GEMELLAIRE)))
            Else
                ' A rank of zero or below is forced to "1" and flagged through the False result,
                ' so the caller can tell that the card value was replaced.
                Teleservices.structures_publiques_cartevitale.VITALE.benef(contind).Fields(Teleservices.structures_publiques_cartevitale.VITALE_RANG_GEMELLAIRE) = "1"
                controle_donnees_vitale = False
            End If
        Else
            ' An empty or non-numeric rank gets the same "1" default and False result as a zero
            ' rank.
            Teleservices.structures_publiques_cartevitale.VITALE.benef(contind).Fields(Teleservices.structures_publiques_cartevitale.VITALE_RANG_GEMELLAIRE) = "1"
            controle_donnees_vitale = False
        End If
        If IsNumeric(Teleservices.structures_publiques_cartevitale.VITALE.benef(contind).Fields(Teleservices.structures_publiques_cartevitale.VITALE_QUALITE)) = True Then
            ' The quality code is padded to two digits like the regime code, e.g. "2" becomes
            ' "02"; a non-numeric value becomes "00".
            Teleservices.structures_publiques_cartevitale.VITALE.benef(contind).Fields(Teleservices.structures_publiques_cartevitale.VITALE_QUALITE) = CInt(Teleservices.structures_publiques_cartevitale.VITALE.benef(contind).Fields(Teleservices.structures_publiques_cartevitale.VITALE_QUALITE)).ToString("00")
        Else
            Teleservices.structures_publiques_cartevitale.VITALE.benef(contind).Fields(Teleservices.structures_publiques_cartevitale.VITALE_QUALITE) = "00"
        End If
        Dim reseauamo As Boolean
        ' reseauamo becomes True when the RUF_AMO field starts with "0" and False when it starts
        ' with any other character; when the field is empty it keeps its default of False.
        If Len(Teleservices.structures_publiques_cartevitale.VITALE.benef(contind).Fields(Teleservices.structures_publiques_cartevitale.VITALE_RUF_AMO)) > 0 Then
            If Left(Teleservices.structures_publiques_cartevitale.VITALE.benef(contind).Fields(Teleservices.structures_publiques_cartevitale.VITALE_RUF_AMO), 1) = "0" Then
                reseauamo = True
            Else
                reseauamo = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Diffuse un message suite à la lecture de la vitale
    ''' </summary>
    ''' <param name="code"></param>
    ''' <param name="mode_desynchro"></param>
    ''' <returns>0 lecture avec succès; 1 carte non lue; 2 lecture en echec avec proposition de relecture
    ''' </returns>
    ''' <remarks></remarks>
    Function controle_erreur_lecture_vitale(ByVal code As Integer, ByVal mode_desynchro As Boolean) As Short

        ' rep holds the button the user chose. In almost every prompting branch below, any answer
        ' other than Cancel returns 2, while Cancel returns 0 or 1 depending on the case.
        Dim rep As Integer
        ' Branches that assign nothing leave this at 0. That applies to 61441 in desynchro mode.
        controle_erreur_lecture_vitale = 0
        Select Case code

            Case 0

                controle_erreur_lecture_vitale = 0

            ' Outside desynchro mode this code is handled exactly like 61445.
            Case 61441

                If mode_desynchro = True Then

                Else

                    ' The CPS-present flag is cleared before the question is asked, so it stays 0
                    ' whichever button the user picks.
                    Teleservices.structures_publiques_cps.cpspresente = 0
                    rep = MsgBox("Carte CPS absente ou mal introduite" & vbLf & vbCr & "Vérifier si elle est bien introduite et recommencez la lecture de la carte VITALE", MsgBoxStyle.OkCancel)
                    If rep <> MsgBoxResult.Cancel Then
                        controle_erreur_lecture_vitale = 2
                    Else
                        controle_erreur_lecture_vitale = 0
                    End If
                End If

            Case 61445 ' carte cps absente

                ' permet de ne pas mettre de soin sans ordonnance vitale si on est en mode serveur dossier offline en attendant que la cps soit remise
                Teleservices.structures_publiques_cps.cpspresente = 0
                ' Cancel here returns 0, the same value as a successful read, so the return value
                ' alone cannot tell a cancelled CPS error from success.
                rep = MsgBox("Carte CPS absente ou mal introduite" & vbLf & vbCr & "Vérifier si elle est bien introduite et recommencez la lecture de la carte VITALE", MsgBoxStyle.OkCancel)
                If rep <> MsgBoxResult.Cancel Then
                    controle_erreur_lecture_vitale = 2
                Else
                    controle_erreur_lecture_vitale = 0
                End If

            Case 61442

                ' A blocked CPS card follows the same pattern: the flag is cleared, OK asks for a
                ' retry with 2, and Cancel returns 0.
                Teleservices.structures_publiques_cps.cpspresente = 0
                rep = MsgBox("Carte CPS bloquée" & vbLf & vbCr & "Votre carte est inutilisable tant qu'elle n'a pas été remise en état", MsgBoxStyle.OkCancel)
                If rep <> MsgBoxResult.Cancel Then
                    controle_erreur_lecture_vitale = 2
                Else
                    controle_erreur_lecture_vitale = 0
                End If
            Case 61443

                Teleservices.structures_publiques_cps.cpspresente = 0
                rep = MsgBox("Code porteur carte CPS erroné" & vbLf & vbCr & "Entrez à nouveau ce code et recommencez la lecture de la carte VITALE", MsgBoxStyle.OkCancel)
                If rep <> MsgBoxResult.Cancel Then
                    ' The PIN is requested again only while pasdelecteur is not -1. The 61474
                    ' Cancel branch sets it to -1, and after that only 2 is returned, with no PIN
                    ' prompt.
                    If pasdelecteur <> -1 Then
                        structures_publiques_librairie.interface_librairie.demanderCodePinSimple()  'pour hélios
                    End If
                    controle_erreur_lecture_vitale = 2
                Else
                    controle_erreur_lecture_vitale = 0
                End If
            ' Both codes share one "card not valid" message and the same 2/0 outcome.
            Case 61444, 61447

                Teleservices.structures_publiques_cps.cpspresente = 0
                rep = MsgBox("Carte CPS non valide" & vbLf & vbCr & "Vérifier si elle est bien introduite et recommencez la lecture de la carte VITALE" & vbLf & vbCr & "Si le problème persiste, vérifiez la date du lecteur ou contactez votre assistance technique", MsgBoxStyle.OkCancel)
                If rep <> MsgBoxResult.Cancel Then
                    controle_erreur_lecture_vitale = 2
                Else
                    controle_erreur_lecture_vitale = 0
                End If

            Case 61457 'carte vitale absente

                ' During a manual read the message is shown: OK returns 2 (retry) and Cancel
                ' returns 1. Otherwise it returns 1 with no message.
                If lecturemanuellevitale = True Then
                    ' MessageBoxDefaultButton.Button2 is Cancel for OKCancel buttons, so pressing
                    ' Enter returns 1 (card not read) instead of starting a retry.
                    rep = MessageBox.Show("Carte vitale absente" & vbLf & vbCr & "Vérifier si elle est bien introduite et recommencez", "Lecture Vitale", MessageBoxButtons.OKCancel, MessageBoxIcon.None, MessageBoxDefaultButton.Button2)
                    If rep <> DialogResult.Cancel Then
                        controle_erreur_lecture_vitale = 2
                    Else
                        controle_erreur_lecture_vitale = 1
                    End If
                Else
                    controle_erreur_lecture_vitale = 1
                End If


            Case 61461

                ' Unlike 61457, this missing-card code always shows its message, whether or not
                ' the read is manual. The dialog is titled with the application name.
                rep = MsgBox("Carte vitale absente" & vbLf & vbCr & "Vérifier si elle est bien introduite et recommencez", MsgBoxStyle.OkCancel, Teleservices.structures_publiques_generales.nomApplication)
                If rep <> MsgBoxResult.Cancel Then
                    controle_erreur_lecture_vitale = 2
                Else
                    controle_erreur_lecture_vitale = 1
                End If

            Case 61463

                ' A problem with the insured's TM exemption date still lets Cancel return 0, so
                ' the caller proceeds as after a successful read.
                rep = MsgBox("Anomalie dans la date d'exonération TM de l'assuré" & vbLf & vbCr & "Vérifier si elle est bien introduite et recommencez" & vbLf & vbCr & "Si le problème persiste, la carte VITALE doit être hors d'usage", MsgBoxStyle.OkCancel)
                If rep <> MsgBoxResult.Cancel Then
                    controle_erreur_lecture_vitale = 2
                Else
                    controle_erreur_lecture_vitale = 0
                End If

            Case 61464

                ' Same handling as 61463, applied to the beneficiary's exemption date.
                rep = MsgBox("Anomalie dans la date d'exonération TM du bénéficiaire" & vbLf & vbCr & "Vérifier si elle est bien introduite et recommencez" & vbLf & vbCr & "Si le problème persiste, la carte VITALE doit être hors d'usage", MsgBoxStyle.OkCancel)
                If rep <> MsgBoxResult.Cancel Then
                    controle_erreur_lecture_vitale = 2
                Else
                    controle_erreur_lecture_vitale = 0
                End If
            Case 61478

                ' A mix of a test card and a real card is reported with the same 2/0 outcome as
                ' the CPS errors.
                rep = MsgBox("Les cartes VITALE et CPS sont incompatibles" & vbLf & vbCr & "Une des cartes est carte de test et l'autre réelle", MsgBoxStyle.OkCancel)
                If rep <> MsgBoxResult.Cancel Then
                    controle_erreur_lecture_vitale = 2
                Else
                    controle_erreur_lecture_vitale = 0
                End If
            Case 61489

                ' A PIN entry timeout uses the same 2/0 outcome.
                rep = MsgBox("Le délai de saisie du code porteur a été dépassé" & vbLf & vbCr & "Maximum 2 minutes pour saisir ce code sur le clavier du lecteur", MsgBoxStyle.OkCancel)
                If rep <> MsgBoxResult.Cancel Then
                    controle_erreur_lecture_vitale = 2
                Else
                    controle_erreur_lecture_vitale = 0
                End If

            Case 61460

                ' Cancel returns 1 here, treating the Vitale card as not read. This differs from
                ' the CPS-related codes above, where Cancel returns 0.
                rep = MsgBox("Carte VITALE introduite à l'envers" & vbLf & vbCr & "OU défaut de personnalisation de la carte VITALE" & vbCrLf & "OU date de fin de validité de la carte atteinte" & vbLf & vbCr & vbCrLf & "Si elle n'a pas été introduite à l'envers, cette carte n'est pas utilisable." & vbLf & vbCr & "Vous pouvez aussi facturer en mode dégradé", MsgBoxStyle.OkCancel)
                If rep <> MsgBoxResult.Cancel Then
                    controle_erreur_lecture_vitale = 2
                Else
                    controle_erreur_lecture_vitale = 1
                End If
            Case 61462 'code regime assurance maladie non autorisé '25-04-12

                ' Popup branches give the user no choice, so each one returns a fixed value; an
                ' unsupported regime always returns 1.
                Teleservices.Structures_publiques_services.teleservices_librairie.afficherPopUp("Code régime assurance maladie de la carte VITALE non géré" & vbLf & vbCr & "Cette carte est inutilisable tant que les services SESAM-VITALE n'ont pas intégré ce régime", Teleservices.popupErreurType.erreur)
                controle_erreur_lecture_vitale = 1

            Case 61474

                ' The lecteurperime flag splits this code into two stages. While it is False, the
                ' user is offered compatibility mode.
                If lecteurperime = True Then

                    ' This message appears only after compatibility mode was accepted earlier, so
                    ' a repeat of 61474 is then treated as lot securing in progress.
                    rep = MsgBox("Sécurisation d'une série de lots en cours" & vbLf & vbCr & "Attendez la fin de cette action et recommencez la lecture", MsgBoxStyle.OkCancel)
                    If rep <> MsgBoxResult.Cancel Then
                        controle_erreur_lecture_vitale = 2
                    Else
                        controle_erreur_lecture_vitale = 1
                    End If
                Else

                    rep = MsgBox("Votre lecteur ne contient pas la bonne version du logiciel Sesam-Vitale. Vous devez charger une version plus récente de ce logiciel." & vbCrLf & vbCrLf & "Voulez-vous continuer en mode 'Compatibilité avec ancien lecteur périmé' ?", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "TransCAM")
                    If rep <> MsgBoxResult.Cancel Then
                        controle_erreur_lecture_vitale = 2
                        ' Accepting compatibility mode sets the shared flag and returns 2, so the
                        ' caller's retry reaches the other branch if the same code comes back.
                        lecteurperime = True
                    Else
                        controle_erreur_lecture_vitale = 1
                        ' Refusing marks the reader as absent through pasdelecteur = -1, which
                        ' later stops the PIN re-prompt in the 61443 branch.
                        pasdelecteur = -1
                    End If
                End If
            Case 61488

                ' A general reader error uses the 2/1 outcome: OK retries, and Cancel treats the
                ' card as not read.
                rep = MsgBox("Erreur lecteur de cartes" & vbLf & vbCr & "Vérifier si la carte est bien introduite et recommencez", MsgBoxStyle.OkCancel)
                If rep <> MsgBoxResult.Cancel Then
                    controle_erreur_lecture_vitale = 2
                Else
                    controle_erreur_lecture_vitale = 1
                End If

            Case 61680 ' cohabitation mutuelle/amc existe en réel 
                ' A card holding both mutuelle and AMC rights periods is refused outright with 1
                ' and no retry offer.
                Teleservices.Structures_publiques_services.teleservices_librairie.afficherPopUp("Cette carte contient à la fois des périodes de droits mutuelle et des périodes de droits AMC : il est impossible de l'utiliser.", Teleservices.popupErreurType.erreur)
                controle_erreur_lecture_vitale = 1

            Case 61695

                ' This popup returns 2 without asking, so the caller retries automatically after
                ' the user has been told to power-cycle the reader.
                Teleservices.Structures_publiques_services.teleservices_librairie.afficherPopUp("Message lecteur de cartes incohérent" & vbLf & vbCr & "Eteignez le lecteur puis mettez-le sous tension, et attendez le message ATTENTE ORDRE", Teleservices.popupErreurType.erreur)
                controle_erreur_lecture_vitale = 2

            Case 61697 ' lecteur pas installé correctement

                ' A badly installed reader always returns 1, since a retry would not help.
                Teleservices.Structures_publiques_services.teleservices_librairie.afficherPopUp("Le lecteur n'est pas installé correctement", Teleservices.popupErreurType.erreur)
                controle_erreur_lecture_vitale = 1

            Case 63504
                ' An empty input block also forces a retry with 2 and no question asked.
                Teleservices.Structures_publiques_services.teleservices_librairie.afficherPopUp("Bloc ne contenant aucun champ dans la zone de mémoire en entrée" & vbLf & vbCr & "", Teleservices.popupErreurType.erreur)
                controle_erreur_lecture_vitale = 2

            Case 65280

                ' 65280 itself is matched here, before the "Is > 65280" case further down.
                rep = MsgBox("Le lecteur de carte est en mode sécurisation des lots" & vbLf & vbCr & "Attendez la fin de cette action et recommencez la lecture", MsgBoxStyle.OkCancel)
                If rep <> MsgBoxResult.Cancel Then
                    controle_erreur_lecture_vitale = 2
                Else
                    controle_erreur_lecture_vitale = 1
                End If

            Case 65313
                ' 65313 is above 65280 but reaches this branch, because Select Case takes the
                ' first matching Case in order. The later range case only catches codes that have
                ' no case of their own.
                Teleservices.Structures_publiques_services.teleservices_librairie.afficherPopUp("Lecture Vitale : Code de la carte CPS non identifié, relisez la carte CPS", Teleservices.popupErreurType.erreur)
                controle_erreur_lecture_vitale = 2

            Case 99999
                ' 99999 likewise has its own case ahead of the range test and always returns 1.
                Teleservices.Structures_publiques_services.teleservices_librairie.afficherPopUp("Erreur interne aux services FISISV32", Teleservices.popupErreurType.erreur)
                controle_erreur_lecture_vitale = 1

            Case Is > 65280
                ' Any unlisted code above 65280, for example 65300, gets this generic SESAM-Vitale
                ' message with the 2/1 outcome.
                rep = MsgBox("Erreur interne aux services SESAM-vitale", MsgBoxStyle.OkCancel)
                If rep <> MsgBoxResult.Cancel Then
                    controle_erreur_lecture_vitale = 2
                Else
                    controle_erreur_lecture_vitale = 1
                End If

            Case Else

                ' Every other code, including negative values and unlisted ones such as 61446, is
                ' shown raw. Str puts a leading space before a non-negative number, so the text
                ' reads "Erreur  61446".
                rep = MsgBox("Erreur " & Str(code), MsgBoxStyle.OkCancel)
                If rep <> MsgBoxResult.Cancel Then
                    controle_erreur_lecture_vitale = 2
                Else
                    controle_erreur_lecture_vitale = 1
                End If

        End Select


    End Function


End Module


End Namespace
