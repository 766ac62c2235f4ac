Option Compare Text
Option Strict Off
Option Explicit On

Imports ZenveLio.interface_librairie
Imports System.Environment
Imports System.Drawing.Printing
Imports System.Runtime.CompilerServices
Imports OpenPop.Mime
Imports Teleservices

Namespace ZenveLio
Partial Public Module Transmit

    Public Sub TransTraiterTousFichiersConvention_BALconv()

        'Traitement des fichiers normés complémentaires en attente dans le répertoire TransCAM\BAL\conv

        Dim bret As Integer
        Dim sbuffer As String
        Dim balroot As String
        Dim chemincpls As String
        Dim nomservice As String
        Dim subdir() As String
        Dim ido As Short
        Dim flownc() As String
        Dim idown As Short
        Dim ffsm As String

        'si plantage ne pas utiliser "On Error Goto"
        On Error Resume Next 'En cas de plantage, Continuer

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'Lecture des variables de la libraire
        sbuffer = New String(" ", 255)

        'Construire le chemin complet du répertoire de dépot des fichiers normés complémentaires
        bret = declare32.GetPrivateProfileString("general", "balpath", "C:\TransCAM\BAL\", sbuffer, 255, structures_publiques_generales.tcecini)
        ' The return value is the number of characters copied, so Left drops the space padding of
        ' the buffer.
        balroot = Trim(Microsoft.VisualBasic.Left(sbuffer, bret))
        ' A trailing backslash is forced because the paths below are built by plain concatenation.
        If Microsoft.VisualBasic.Right(balroot, 1) <> "\" Then balroot = balroot & "\"

        'Construire le chemin complet du sous-répertoire de dépot des fichiers normés complémentaires
        sbuffer = New String(" ", 255)
        bret = declare32.GetPrivateProfileString("inbox", "balconvpath", "Conv\", sbuffer, 255, structures_publiques_generales.tcecini)
        chemincpls = Trim(Microsoft.VisualBasic.Left(sbuffer, bret))
        If Microsoft.VisualBasic.Right(chemincpls, 1) <> "\" Then chemincpls = chemincpls & "\"

        ido = 0
        'Chercher tous les sous-répertoires de la BAL (==les différentes boîtes associées aux services CESI)
        nomservice = Dir(balroot & "*.*", vbDirectory)
        ' Dir with vbDirectory also returns plain files and the "." and ".." entries. Arrays are
        ' filled from index 1 and index 0 is unused.
        While Len(nomservice) > 0
            If Left(nomservice, 1) <> "." Then
                ido = ido + 1
                ReDim Preserve subdir(ido)
                subdir(ido) = nomservice
            End If
            nomservice = Dir()
        End While

        'Vérifier si les boîtes contiennent le sous-répertoire de résidus de modules (Conv\)
        For bret = 1 To ido
            ' Entries without a Conv subfolder are blanked rather than removed, so indexes 1 to
            ' ido stay valid.
            If Dir(balroot & subdir(bret) & "\" & chemincpls, vbDirectory) = "" Then
                subdir(bret) = ""
            End If
        Next bret

        'Vérifier si des fichiers normes sont en attente de traitement
        idown = 0
        For bret = 1 To ido
            If Len(subdir(bret)) > 0 Then
                ffsm = Dir(balroot & subdir(bret) & "\" & chemincpls & "*.*", FileAttribute.Normal)
                While Len(ffsm) > 0
                    ' Archived copies end in ".old" and must be skipped here, otherwise they would
                    ' be offered for import again on every run.
                    If UCase(Right(ffsm, 3)) <> "OLD" Then
                        idown = idown + 1
                        ReDim Preserve flownc(idown)
                        flownc(idown) = balroot & subdir(bret) & "\" & chemincpls & ffsm
                    End If
                    ffsm = Dir()
                End While
            End If
        Next bret

        'Demander à l'utilisateur s'il désire que l'on traite ces fichiers maintenant
        If idown > 0 Then
            interface_librairie.montrerMessageAttente(False)
            If MsgBox("Des fichiers normés (Conventions complémentaires) sont en attente de traitement." & vbCrLf & vbCrLf & _
                "Voulez-vous les traiter maintenant ?", vbQuestion + vbYesNo, "TransCAM") = vbYes Then
                'ouvrir la fenetre de suivi AVEC barre de menu
                For bret = 1 To idown
                    resultat_frmimptab = 0
                    TransTraiterUnFichierConvention_BALconv(flownc(bret))
                    'si al'importation avec frmimptab.vb a reussi
                    If resultat_frmimptab > 0 Then
                        'alors deplacer le fichier traite vers Archivage
                        FileCopy(flownc(bret), flownc(bret) & ".old")
                        Kill(flownc(bret))
                    End If
                Next bret
            Else
                ' Declined files are only counted and stay in place for the next run.
                For bret = 1 To idown
                    trans_nbficenattentedansconv = trans_nbficenattentedansconv + 1
                Next bret
            End If
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    Public Sub TransTraiterUnFichierConvention_BALconv(ByRef fic As String)

        Dim tmppath As String
        Dim tmpfilename As String
        Dim tmpext As String
        Dim typenf As String
        Dim ff As String
        Dim ch() As String
        Dim nchamp As Integer
        Dim conditionChampTaille As Boolean

        Log("Traitement du fichier normé " & fic)

        Try
            DecomposerChemin(fic, tmppath, tmpfilename, tmpext)

            ' Names starting with CNV are tested first because they also start with C. Those, and
            ' names not starting with C or R, are classified by the field count of their first
            ' line. Any other name takes its type from its first letter.
            If Left(UCase(tmpfilename), 3) = "CNV" Or (Left(UCase(tmpfilename), 1) <> "C" And Left(UCase(tmpfilename), 1) <> "R") Then
                FileOpen(222, fic, OpenMode.Input)
                Try
                    ff = LineInput(222)
                Finally
                    FileClose(222)
                End Try
                ch = Split(ff, ";")
                ' UBound of the split is the field count minus one. A first line with 22
                ' semicolons has 23 fields, so UBound is 22 and the file is type C. 18–19 or 22–23
                ' fields give C, 10–11 fields give R, and any other count is rejected. An empty
                ' first line gives UBound 0 and is rejected.
                nchamp = UBound(ch)
                conditionChampTaille = False
                Select Case nchamp
                    Case (21) To (22)
                        conditionChampTaille = True
                    Case (17) To (18)
                        conditionChampTaille = True
                End Select
                If conditionChampTaille Then
                    typenf = "C"
                Else
                    conditionChampTaille = False
                    Select Case nchamp
                        Case (9) To (10)
                            conditionChampTaille = True
                    End Select
                    If conditionChampTaille Then
                        typenf = "R"
                    Else
                        ' A blank type falls to Case Else, which rejects the file.
                        typenf = " "
                    End If
                End If
            Else
                typenf = Left(UCase(tmpfilename), 1)
            End If

            Select Case typenf
                Case "C"
                    Log("Traitement du fichier normé de conventions : " & fic)
                    'ouvrir la fenetre de suivi AVEC barre de menu
                    interface_librairie.fenetre_importation_fichier_complementaire(fic, True)
                    'si al'importation avec frmimptab.vb a reussi
                    If resultat_frmimptab > 0 Then
                        trans_nbconvtraites = trans_nbconvtraites + 1
                    Else
                        trans_nbficenattentedansconv = trans_nbficenattentedansconv + 1
                    End If
                Case "R"
                    Log("Traitement du fichier normé de regroupements : " & fic)
                    'ouvrir la fenetre de suivi AVEC barre de menu
                    interface_librairie.fenetre_importation_fichier_complementaire(fic, False)
                    'si al'importation avec frmimptab.vb a reussi
                    If resultat_frmimptab > 0 Then
                        trans_nbregrouptraites = trans_nbregrouptraites + 1
                    Else
                        trans_nbficenattentedansconv = trans_nbficenattentedansconv + 1
                    End If
                Case Else
                    MsgBox("La structure du fichier de convention complémentaire" & vbCrLf & fic & vbCrLf & _
                              "semble incorrecte (" & (UBound(ch) + 1) & " champs)." & vbCrLf & vbCrLf & _
                              "Ce fichier va être ignoré.", MsgBoxStyle.Information, "TransCAM")
                    Log("La structure du fichier de convention complémentaire " & fic & " semble incorrecte (" & (UBound(ch) + 1) & " champs). Ce fichier a été ignoré.")
                    trans_nbficnormesrejetes += 1
            End Select
        Catch e As Exception
            'Si une exception est generee on propose d'afficher la stack avant de lancer l'erreur dans la fenetre
            If e.InnerException Is Nothing Then
                ' Exceptions are only logged. No counter changes for that file, and it stays in
                ' the folder.
                Log(e.Message & " stack : " & vbNewLine & e.StackTrace)
            Else
                Log(e.Message & "->" & e.InnerException.Message & vbNewLine & " stack : " & vbNewLine & e.StackTrace)
            End If
        End Try

    End Sub


    'Renvoie true si le message peut être accepté, false sinon
    Public Function verifierEmetteurFichier(sender As String, fic As String, destinataire As String) As Boolean
        'Definition des variables
        Dim codeOrg As String = ""
        Dim sender_split() As String = Split(sender, "@")
        If sender_split.Length > 1 Then
            codeOrg = sender_split(1)
            For i As Integer = 0 To codeOrg.Length - 1
                If Not Char.IsLetter(codeOrg.Chars(i)) And Not Char.IsDigit(codeOrg.Chars(i)) And Not codeOrg.Chars(i) = "." Then
                    codeOrg = Left(codeOrg, i)
                    Exit For
                End If
            Next
        End If
        'Version refactoree permettant de lire le destinataire de n'importe quel centre
        destinataire = Left(Mid(destinataire, 11), 8)
        Dim sbuffer As String = New String(" ", 1024)
        Dim bret As Integer
        bret = declare32.GetPrivateProfileString("Conventions", "EmetteursDeConfiance" & destinataire, "", sbuffer, 1024, structures_publiques_generales.fisisv32ini)
        Dim liste_emetteur_de_confiance As String = Left(sbuffer, bret)
        ' The two fixed entries are prepended, so the list is never empty even when the ini key is
        ' missing.
        liste_emetteur_de_confiance = "diffusion@services.tpcomplementaire.fr," & liste_emetteur_de_confiance
        liste_emetteur_de_confiance = "Portail Inter-AMC <diffusion@services.tpcomplementaire.fr>," & liste_emetteur_de_confiance
        Dim emetteur_de_confiance As Boolean = False
        Dim adresseEmetteur As String = ExtraireAdresseEmetteur(sender)
        For Each entree As String In Split(liste_emetteur_de_confiance, ",")
            Dim adresseEntree As String = ExtraireAdresseEmetteur(entree)
            ' Empty entries, such as one left by a trailing comma, are skipped.
            If adresseEntree.Length = 0 Then Continue For
            If String.Equals(adresseEntree, adresseEmetteur, StringComparison.OrdinalIgnoreCase) Then
                emetteur_de_confiance = True
                Exit For
            End If
            If codeOrg.Length > 0 Then
                ' When an entry has no "@", LastIndexOf returns -1 and the whole entry is taken as
                ' its domain. A bare domain in the list therefore accepts every sender whose
                ' domain matches it.
                Dim domaineEntree As String = adresseEntree.Substring(adresseEntree.LastIndexOf("@"c) + 1)
                If String.Equals(domaineEntree, codeOrg, StringComparison.OrdinalIgnoreCase) Then
                    emetteur_de_confiance = True
                    Exit For
                End If
            End If
        Next
        If emetteur_de_confiance = False Then
            Dim message As String = ""
            message = message & "Vous avez reçu un fichier normé en provenance de" & vbCrLf
            message = message & "l'organisme complémentaire '" & sender & "'." & vbCrLf
            message = message & vbCrLf
            message = message & "Ce fichier n'a pas été traité car vous n'avez pas déclaré " & vbCrLf
            message = message & "cet émetteur dans la liste des émetteurs de confiance." & vbCrLf
            message = message & vbCrLf
            message = message & "(Voir les procédures de mise à jour des tables de conventions," & vbCrLf
            message = message & "accessibles par le menu 'Paramètres/Tables/Conventions" & vbCrLf
            message = message & "complémentaires et Mutuelles' pour plus de détail)" & vbCrLf
            message = message & vbCrLf
            MsgBox(message)
            Return False
        Else
            Return True
        End If
    End Function

    'Renvoie l'adresse contenue entre < et > si présente, sinon la chaîne elle-même
    Private Function ExtraireAdresseEmetteur(valeur As String) As String
        Dim s As String = Trim(valeur)
        Dim i As Integer = InStr(s, "<")
        Dim j As Integer = InStr(s, ">")
        If i > 0 And j > i Then s = Mid(s, i + 1, j - i - 1)
        Return Trim(s)
    End Function

    ''' <summary>
    ''' Returns the name ending in ".csv" found in the value of the given key under [TransCAM] of
    ''' file id. For "fichier=ABC.CSV" it scans back from the dot to "=" and returns "ABC.CSV". It
    ''' returns an empty string when there is no ".csv" or no separator before the name.
    ''' </summary>
    Private Function TransChercherNomOriginalCSV(ByRef id As String, ByRef section As String) As String

        'Récuperer le nom original du fichier joint de la forme <xxx>.CSV
        Dim tRetour As String
        Dim s1 As String
        Dim nret As Integer
        Dim i, j As Short
        Dim sc As String
        Dim trouvaitlepoint As Short

        On Error GoTo erreur

        'Signature du fichier
        s1 = New String(" ", 255)
        nret = declare32.GetPrivateProfileString("TransCAM", section, "", s1, 255, id)
        tRetour = Left(s1, nret)

        'Chercher l'extension
        trouvaitlepoint = InStr(LCase(tRetour), ".csv")
        If trouvaitlepoint = 0 Then Return "" 'Ceci n'est pas le nom d'un fichier joint
        i = trouvaitlepoint + 1
        j = trouvaitlepoint + 3

        'chercher le début du nom du fichier
        Do
            i -= 1
            sc = Mid(tRetour, i, 1)
        Loop While i > 0 And sc <> " " And sc <> ";" And sc <> ":" And sc <> "="

        'Retourner le nom du fichier
        If i > 0 Then
            ' j is the position of the last extension letter, so j - i characters run from just
            ' after the separator through ".csv". Only the first ".csv" in the value is used.
            Return Trim(Mid(tRetour, i + 1, j - i))
        Else
            Return ""
        End If
erreur:
        ' Code d'interception d'erreur
        Return ""
    End Function

    'Recupere l'adresse de destination
    Public Function TransRecupAdressDest(ByRef pReg As String, ByRef pOrgaDest As String) As String
        If RSStest Then
            'Cas particulier permettant de construire plus facilement un sous-domaine de test
            If pReg = "08" Then
                Return "01" & RSScentretest & "@" & RSScentretest & ".01." & ssvfse.domainedefaut
            Else
                Return pReg & RSScentretest & "@" & RSScentretest & "." & pReg & "." & ssvfse.domainedefaut
            End If
        Else
            'dans le cas du serveur de prod on utilise le code org
            Return pReg & pOrgaDest & "@" & pOrgaDest & "." & pReg & "." & ssvfse.domainedefaut
        End If
    End Function

    'Fonction TransTraiterUnService_BALerr
    'Traite un message de service :
    'si fichier virus, set variable d'état local (message non envoyable via courriel)
    Public Function TransTraiterUnService_BALerr(ByRef pCodeBal As String, _
                ByRef pfichier As String, ByRef pCheminFichier As String, ByRef liberr As String) As Boolean

        Dim MessageBufRetour As String
        Dim iErr As Integer
        Dim idBase As String
        Dim ssUnErr As String
        Dim pRS As DAO.Recordset
        Dim iformatimage As Boolean
        Dim iformatpst As Boolean
        Dim iArlProv As Boolean
        Dim iarlpst As Boolean

        Dim pCodeArl As String
        Dim ssVar As String
        Dim lParamServ As Integer

        'Récupération des entêtes des messages
        MessageBufRetour = Space(100)
        'Réponses accusée de réception (et non AR/PST) :
        'Lecture du champ InReplyTo
        iErr = declare32.GetPrivateProfileString("TransCAM", "InReplyTo", "", MessageBufRetour, 100, pCheminFichier)
        If iErr = 0 Then Return True
        idBase = Left(MessageBufRetour, iErr)
        ' The In-Reply-To value is matched verbatim against ENV_RSS_SUJET, so only the
        ' 49-character form is looked up. Every exit of this function returns True.
        If Len(idBase) <> 49 Then
            MsgBox("ERREUR SYSTEME : Longueur d'un champ In-Reply-To d'un message de service différente de 49", MsgBoxStyle.Critical, "TransCAM")
            Return True
        End If

        'Recherche d'un message de service
        'Cas du fichier Virus
        'Lecture du champ STATUT
        iErr = declare32.GetPrivateProfileString("DIAG", "CODE_REJET", "0", MessageBufRetour, 100, pCheminFichier)
        lParamServ = Val(Left(MessageBufRetour, iErr))
        ' A zero or missing reject code is ignored except for ARP and VIR files, which carry no
        ' code but still change the batch.
        If lParamServ = 0 And UCase(Left(pfichier, 3)) <> "ARP" And UCase(Left(pfichier, 3)) <> "VIR" Then
            Return True
        End If

        'Faire une selection pour chaque Reponse Accusé de Reception /AVERTISSEMENT: il est possible que plusieurs AR et PST correspondent à un même envoi
        pRS = accesbd32.base_envoi.OpenRecordset("select * from ENVOI_LOT where ENV_RSS_SUJET = '" & Replace(idBase, "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        ' No batch matches this reply, so there is nothing to update.
        If pRS.EOF = True Then
            pRS.Close()
            pRS = Nothing
            Return True
        End If

        iformatimage = False
        iformatpst = False
        iArlProv = False
        iarlpst = False

        'On considere que la commande de Surtypage effectue un traitement différent 
        'suivant le type de message de service initial (AR PST, AR Provisoire, Rejets)
        Select Case UCase(Left(pfichier, 3))
            Case "MES" 'Le service signifie un message positif ou négatif (code 1xxx à 4xxx)

                log("Réception d'un message de service de type MESSAGE (" & lParamServ & ") pour le message " & idBase)
                ' For MES, codes 1001–3000 other than 1070 are blocking and 3001–3999 mark the
                ' batch for rebuild. Other codes are only logged.
                If lParamServ > 1000 And lParamServ <= 3000 Then
                    If lParamServ = 1010 Then
                        log("Le message reçu ne comporte aucune pièce jointe, pour le message " & idBase)
                    ElseIf lParamServ = 1030 Then
                        log("Le message reçu comporte plus d'une pièce jointe, pour le message " & idBase)
                    ElseIf lParamServ = 1050 Then
                        log("Champ 'Subject' de l'entête du message SMTP non conforme, pour le message " & idBase)
                    ElseIf lParamServ = 1060 Then
                        log("Champ 'content-description' de l'entête du message SMTP non conforme, pour le message " & idBase)
                    End If
                    If lParamServ <> 1070 Then iarlpst = True 'cas erreur bloquante
                End If
                If lParamServ > 3000 And lParamServ < 4000 Then iformatpst = True

            Case "FIC" 'Le service signifie qu'il y a un pb avec le fichier (non chiffré,format incorrect...)

                log("Réception d'un message de service de type FICHIER (" & lParamServ & ") pour le message " & idBase)
                ' For FIC, codes 1001–2999 other than 1070 are blocking and 3001–3999 mark the
                ' batch for rebuild. Codes 4xxx and 5xxx are only logged, and the matching batches
                ' are then saved unchanged.
                If lParamServ > 1000 And lParamServ < 3000 Then
                    If lParamServ = 1031 Then
                        log("la pièce jointe n'a pas pu être décompressée, pour le message " & idBase)
                    ElseIf lParamServ = 1033 Then
                        log("La pièce jointe compressée contient plus d'un fichier, pour le message " & idBase)
                    End If
                    If lParamServ <> 1070 Then iarlpst = True 'erreur bloquante
                End If
                'Attention le statut PST Provisoire n'existe pas
                If lParamServ > 3000 And lParamServ < 4000 Then iformatpst = True
                If lParamServ = 4005 Then
                    log("La pièce jointe n'a pas pu être déchiffrée, pour le message " & idBase)
                ElseIf lParamServ = 4015 Then
                    'permet de demander le prochain certificat lors du prochain chiffrage et de passer en phase 1 (chiffrage avec un certificat assymétrique ou hybride)
                    log("Le Fichier est correct et a bien été transmis. La pièce jointe a été chiffrée avec un certificat obsolète (il existe un certificat plus récent à utiliser), pour le message " & idBase)
                    ' This flag is the only effect of code 4015. The batch itself is not marked in
                    ' error because the file was delivered.
                    declare32.WritePrivateProfileString("general", "forceRechargeProchainCertificat", "1", structures_publiques_generales.tcecini)
                ElseIf lParamServ = 4025 Then
                    log("Fichier transmis non chiffré, pour le message " & idBase)
                ElseIf lParamServ = 5000 Then
                    log("La taille du rapport de réclamation transmis est trop grande, pour le message " & idBase)
                ElseIf lParamServ = 5001 Then
                    log("Le rapport de réclamation transmis n'est pas au format XML, pour le message " & idBase)
                ElseIf lParamServ = 5002 Then
                    log("Le format du rapport de réclamation transmis n'est pas conforme aux schémas XML (XSD) acceptés, pour le message " & idBase)
                ElseIf lParamServ = 5003 Then
                    log("Le service CESI n'est pas ouvert pour la spécialité du PS émetteur, pour le message " & idBase)
                ElseIf lParamServ = 5004 Then
                    log("Le rapport de réclamation n'a pas pu être converti au format PDF, pour le message " & idBase)
                End If

            Case "ARP" 'Arl provisoire
                log("Réception d'un message de service de type AR_PROVISOIRE pour le message " & idBase)
                iArlProv = True

            Case "VIR" 'Virus
                log("Réception d'un message de service de type VIRUS pour le message " & idBase)
                'Traitement propre au Virus
                iformatpst = True
                'memoriser l'erreur pour créer l'accès direct suivant
                iErr = declare32.WritePrivateProfileString("RSS", "ATTENTION_VIRUS", "1", structures_publiques_generales.tcecini)
        End Select

        Do While pRS.EOF = False
            pRS.Edit()

            'Cas d'un lot avec un ARL provisoire
            If iArlProv = True Then
                'Rechercher le type du lot pour écrire l'accès direct adéquat
                pCodeArl = TransRecupTypeLot(pRS.Fields.Item("env_code").Value)
                ' A provisional ARL is recorded only for batches of type E or S, or with no ARL
                ' batch number. Other batches are left unchanged.
                If (pCodeArl = "E" Or pCodeArl = "S" Or (pRS.Fields.Item("ENV_ARL_NO_LOT").Value = 0)) Then
                    ' erreur provisoire (traitement propre au AR provisoire
                    ssUnErr = "Un ARL provisoire a été reçu pour ce lot. Il recevra un ARL définitif lorsqu'il sera traité."
                    ssVar = "Appuyez sur le bouton 'Détail' si vous désirez plus d'informations sur ce message de service de type 'AR_PROVISOIRE'."
                    'Nouvelle gestion des accès directs (version refactoree)
                    TransGenererErreurTraitement(0, pRS.Fields.Item("ENV_CODE").Value, ssUnErr, ssVar, pCodeBal, pfichier, setCheminFinalFichier(pCheminFichier), idBase, "ES", "")
                    pRS.Fields.Item("ENV_ARL_PROV").Value = True
                    pRS.Fields.Item("ENV_DATE_ARL_PROV").Value = Now
                End If

            ElseIf iarlpst = True Then
                'Differencier les cas bloquants des autres
                If NullDonneZero(pRS.Fields.Item("NB_TRANS")) >= iNbMaxTransLot Then
                    pRS.Fields.Item("ENV_ETAT").Value = structures_publiques_fse.EtatLot.ETATLOT_ATRAITERMANUELLEMENT
                    ssUnErr = liberr & " Vous devez envoyer à votre caisse un duplicata papier des factures contenues dans ce lot."
                    'Nouvelle gestion des accès directs (version refactoree)
                    TransGenererErreurTraitement(0, pRS.Fields.Item("ENV_CODE").Value, "Ce lot a reçu un message de service après " & NullDonneZero(pRS.Fields.Item("NB_TRANS")) & " transmissions.", ssUnErr, pCodeBal, pfichier, pCheminFichier, "", "", "")
                    TransRefuserFSELot(pRS.Fields.Item("ENV_CODE").Value)
                Else
                    If pRS.Fields.Item("ENV_ACCEPTE").Value = False Then
                        pRS.Fields.Item("ENV_ETAT").Value = structures_publiques_fse.EtatLot.ETATLOT_AENVOYER
                    End If
                End If
            ElseIf iformatimage = True Then
                pRS.Fields.Item("ENV_ETAT").Value = structures_publiques_fse.EtatLot.ETATLOT_ATRAITERMANUELLEMENT
                ssUnErr = liberr & " Vous devez envoyer à votre caisse un duplicata papier des factures contenues dans ce lot."
                'Nouvelle gestion des accès directs (version refactoree)
                TransGenererErreurTraitement(0, pRS.Fields.Item("ENV_CODE").Value, "Ce lot a reçu un message de service après " & NullDonneZero(pRS.Fields.Item("NB_TRANS")) & " transmissions.", ssUnErr, pCodeBal, pfichier, setCheminFinalFichier(pCheminFichier), "", "", "")
                TransRefuserFSELot(pRS.Fields.Item("ENV_CODE").Value)
            ElseIf iformatpst = True Then
                If NullDonneZero(pRS.Fields.Item("NB_TRANS")) >= iNbMaxTransLot Then
                    pRS.Fields.Item("ENV_ETAT").Value = structures_publiques_fse.EtatLot.ETATLOT_ATRAITERMANUELLEMENT
                    ssUnErr = liberr & " Vous devez envoyer à votre caisse un duplicata papier des factures contenues dans ce lot."
                    'Nouvelle gestion des accès directs (version refactoree)
                    TransGenererErreurTraitement(0, pRS.Fields.Item("ENV_CODE").Value, "Ce lot a reçu un message de service après " & NullDonneZero(pRS.Fields.Item("NB_TRANS")) & " transmissions.", ssUnErr, pCodeBal, pfichier, setCheminFinalFichier(pCheminFichier), "", "", "")
                    TransRefuserFSELot(pRS.Fields.Item("ENV_CODE").Value)
                Else
                    ssUnErr = liberr & " Vous devez envoyer à votre caisse un duplicata papier des factures contenues dans ce lot."
                    'Nouvelle gestion des accès directs (version refactoree)
                    TransGenererErreurTraitement(0, pRS.Fields.Item("ENV_CODE").Value, "Ce lot a reçu un message de service, il doit être reconstitué et réenvoyé.", ssUnErr, pCodeBal, pfichier, setCheminFinalFichier(pCheminFichier), "", "", "")
                    TransRefuserFSELot(pRS.Fields.Item("ENV_CODE").Value)
                    ' The batch is closed as an ARL received with code 0 and not accepted, so it
                    ' is not resent as is.
                    pRS.Fields.Item("ENV_ETAT").Value = structures_publiques_fse.EtatLot.ETATLOT_ARLRECU
                    pRS.Fields.Item("ENV_DATE_ARL").Value = Today
                    pRS.Fields.Item("ENV_DATE_RECEPT_ARL").Value = Now
                    pRS.Fields.Item("ENV_CODE_ARL").Value = 0
                    pRS.Fields.Item("ENV_ACCEPTE").Value = False
                    TransRefuserFSELot(pRS.Fields.Item("ENV_CODE").Value)
                End If
            End If


            ' With DAO, moving to the next record after Edit without Update discards the changes,
            ' so Update must stay before MoveNext.
            pRS.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
            pRS.MoveNext()
        Loop
        pRS.Close()
        pRS = Nothing

        Return True
    End Function


    ''' <summary>
    ''' Marks every stored invoice of the batch as answered and not accepted. Errors are ignored, so
    ''' a failed open or update leaves the rows as they were.
    ''' </summary>
    Public Sub TransRefuserFSELot(NoLot As Integer)
        Dim pRS As DAO.Recordset
        On Error Resume Next
        pRS = accesbd32.base_envoi.OpenRecordset("select * from Stockage_DES where SDES_NO_LOT = " & NoLot, DAO.RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        Do While pRS.EOF = False
            pRS.Edit()
            pRS.Fields.Item("SDES_ARL").Value = True
            pRS.Fields.Item("SDES_DATE_ARL").Value = Now
            pRS.Fields.Item("SDES_ACCEPTEE").Value = False
            pRS.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
            pRS.MoveNext()
        Loop
        pRS.Close()
        pRS = Nothing
    End Sub

    Public Sub TransKillTempNoname()

        Dim wintempdir As String

        On Error GoTo erreur

        'rechercher le répertoire de windows Temp
        wintempdir = GetWindowsTempDir()
        If Right(wintempdir, 1) <> "\" Then wintempdir = wintempdir & "\"

        wintempdir = wintempdir & "noname*.*"
        Exit Sub
erreur:
        ' Code d'interception d'erreur
    End Sub


End Module
End Namespace
