' Reads a professional's card through the Fisisv32 reader library, turns its blocks into bloc1cps
' and the situcps situations, and loads the matching practitioner settings and tariffs from the
' DAO database held in bdd. lire_carte_ps drives the main path: it reads the card and maps each
' return code through controle_erreur_lecture_cps, then fetches block 0. charger_carte_ps then
' fetches the situation blocks and normalises each with controle_carte_cps; replacement and
' health-centre cards go through cpsremplacantouCS, and a single situation is selected and passed
' to enregcps and chargementprestanuitferie. After a single-situation load, the caisse, options,
' specialty label and complementary conventions are loaded in that order, each keyed by situec or
' identtableprat. lire_carte_ps2 and charger_carte_ps2 repeat the read on a second reader resource
' into bloc1cps2 and situcps2, while InsererCPS, InsererCPS_v2 and verifierStatutCps reread the
' card to check that the expected one is inserted.
Option Compare Text

Imports System.Windows.Forms
Imports Teleservices

Namespace ZenveLio
''' <summary>
''' Option Compare Text makes every string = and &lt;&gt; in this module ignore case, so the name
''' checks against nomcps, the "O" day flags and the card id comparisons in InsererCPS all match
''' regardless of letter case.
''' </summary>
Module vbcartecps
    ''' <summary>
    ''' rs at module level is the recordset that charge_cps_remp and charge_cps_CS open and close;
    ''' methods that declare their own rs shadow it. The replacement names and nosituremplace are
    ''' filled only by charge_cps_remp after a successful replacement load.
    ''' </summary>
    Public rs As DAO.Recordset, nosituremplace As Short, nomremplace As String, prenomremplace As String, nomremplacant As String, prenomremplacant As String
    ''' <summary>
    ''' Set by ChargementOptionsPraticien from the practitioner row; in every branch there,
    ''' PSutilisationSTS receives the same value as utilisationSTS.
    ''' </summary>
    Public STSassistanceAuto As Boolean, STSaffichageInformation As Boolean, PSutilisationSTS As Boolean
    ''' <summary>
    ''' When True, lire_carte_ps turns the card-absent code 61441 straight into action 1 without the
    ''' popup from controle_erreur_lecture_cps, so the read just returns False.
    ''' </summary>
    Public pasdemessagecpsnonpresente As Boolean
    ''' <summary>
    ''' Caisse number copied from the practitioner row by chargementcaissepraticien after it has
    ''' been validated or chosen.
    ''' </summary>
    Public CaisseExecutant As Short
    ''' <summary>
    ''' nomcps holds the upper-cased holder name of the last card loaded by charger_carte_ps;
    ''' lire_carte_ps reloads only when the card's name differs from it or no card is marked
    ''' present. nomcps2 plays the same role for the second reader but is set to "####" before each
    ''' read, so every readable card is reloaded.
    ''' </summary>
    Public identcps As String, nomcps As String, nomcps2 As String
    ''' <summary>
    ''' Output buffer for the Fisisv32 calls; it is refilled with 64000 spaces before each call so
    ''' its length matches the size argument passed with it.
    ''' </summary>
    Public tb As String
    ''' <summary>
    ''' Return of the last FISISV_RecupStruct call: block 0 is expected to give 1, situation blocks
    ''' give 2, and a negative value marks the end of the situation list.
    ''' </summary>
    Public ret As Integer
    Public timerlongcps As Integer, timercourtcps As Integer
    Public typeTLA As TLAmod.eConfigTLA
    Public typps As String
    ''' <summary>
    ''' Both install dates start as ten spaces, which IsDate rejects, so recemmentinstalle and
    ''' sousmedicalisee return False until real dates are stored.
    ''' </summary>
    Public optioncoordination As String = " ", datepreminstall As String = Space(10), dateinstallsm As String = Space(10)
    Public listeIdentifiantsPraticiens As New List(Of Integer), listeIdentifiantsPrescripteurs As New List(Of Integer), listeIdentifiantsSpecialitesPrescripteursSNCF As New List(Of Integer)

    ''' <summary>
    ''' Loads the night, holiday and emergency surcharge prices for the specialty of situation
    ''' situec into the module-wide complement variables, then may offer to align personal act
    ''' prices with the reference table. A lookup that finds no row leaves its variable unchanged.
    ''' It expects situec to point at a loaded situation and ends by calling
    ''' gmanuelle.voirbaseselonspecialite with the same specialty.
    ''' </summary>
    Sub chargementprestanuitferie()
        Dim rs As DAO.Recordset
        Dim rs2 As DAO.Recordset
        Dim prestationrepetees As Boolean
        ' The specialty field goes through CDbl, Str and Trim, so a card value of "04" is matched
        ' as '4' in the table; a non-numeric field makes CDbl throw.
        sqlstr = "select * from saisie_actes" & posteuro & " where specialite='" & Trim(Str(CDbl(situcps(situec).Fields(13)))) & "' and acte_saisi='NUIT'"
        rs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If rs.EOF = True And rs.BOF = True Then
        Else
            complementprestationnuit = rs.Fields("prix_acte").Value
            ' When either the old price or its end date is null, both are reset together: the old
            ' price to 0 and the end date to the OLE automation zero date from Date.FromOADate(0).
            If IsDBNull(rs.Fields("ancien_prix_acte").Value) Or IsDBNull(rs.Fields("ANCIEN_PRIX_DATE_FIN").Value) Then
                anciencomplementprestationnuit = 0
                anciennedatecomplementprestationnuit = Date.FromOADate(0)
            Else
                anciencomplementprestationnuit = rs.Fields("ancien_prix_acte").Value
                anciennedatecomplementprestationnuit = rs.Fields("ANCIEN_PRIX_DATE_FIN").Value
            End If
        End If
        rs.Close()
        rs = Nothing
        '
        sqlstr = "select * from saisie_actes" & posteuro & " where specialite='" & Trim(Str(CDbl(situcps(situec).Fields(13)))) & "' and acte_saisi='FERIE'"
        rs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If rs.EOF = True And rs.BOF = True Then
        Else
            complementprestationferie = rs.Fields("prix_acte").Value
        End If
        rs.Close()
        rs = Nothing
        '
        sqlstr = "select * from saisie_actes" & posteuro & " where specialite='" & Trim(Str(CDbl(situcps(situec).Fields(13)))) & "' and acte_saisi='URGENCE'"
        rs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If rs.EOF = True And rs.BOF = True Then
        Else
            complementprestationurgence = rs.Fields("prix_acte").Value
        End If
        rs.Close()
        rs = Nothing
        ' Only specialty "21" loads the separate NUITSFI and FERIESFI rows; for any other
        ' specialty those two variables keep the values they already held.
        If situcps(situec).Fields(13) = "21" Then
            sqlstr = "select * from saisie_actes" & posteuro & " where specialite='" & Trim(Str(CDbl(situcps(situec).Fields(13)))) & "' and acte_saisi='NUITSFI'"
            rs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
            If rs.EOF = True And rs.BOF = True Then
            Else
                complementprestationnuitsfi = rs.Fields("prix_acte").Value
            End If
            rs.Close()
            rs = Nothing
            '
            sqlstr = "select * from saisie_actes" & posteuro & " where specialite='" & Trim(Str(CDbl(situcps(situec).Fields(13)))) & "' and acte_saisi='FERIESFI'"
            rs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
            If rs.EOF = True And rs.BOF = True Then
            Else
                complementprestationferiesfi = rs.Fields("prix_acte").Value
            End If
            rs.Close()
            rs = Nothing
        End If
        ' si la MàJ des tarifs est à OUI voir si modification nécessaire
        If Trim(interface_entree_generale_librairie.LireParametre(bdd, situcps(situec).Fields(8) & "TARIFSSECU", "0")) = "1" Then
            sqlstr = "select * from saisie_actes" & posteuro & " where (specialite='" & Trim(Str(CDbl(situcps(situec).Fields(13)))) & "' or specialite='ALL') and acte_saisi<>'FERIE' and acte_saisi<>'NUIT' and acte_saisi<>'FERIESFI' and acte_saisi<>'NUITSFI'  order by acte_saisi"
            rs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If rs.EOF = True And rs.BOF = True Then
            Else
                Do While Not rs.EOF
                    ' Once the user picks Cancel, prestationrepetees stays True and the remaining
                    ' rows are only walked through with MoveNext, with no further lookups or
                    ' prompts.
                    If prestationrepetees = False Then
                        If fonctionsCommunes.videsinull(rs.Fields("acte_saisi")) <> "" Then
                            ' The reference row must match the act, the specialty, the convention
                            ' code in Fields(12), and have finvalid later than now; the date is
                            ' written as MM/dd/yyyy between # marks, the form DAO SQL date
                            ' literals use, and quotes in the act code are doubled.
                            sqlstr = "select * from prixprestE where prestation='" & Replace(rs.Fields("acte_saisi").Value, "'", "''") & "' and specia=" & Trim(Str(CDbl(situcps(situec).Fields(13)))) & " and convention=" & situcps(situec).Fields(12) & " and finvalid>#" & Now.ToString("MM/dd/yyyy") & "#"
                            rs2 = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                            If rs2.EOF And rs2.BOF Then
                            Else
                                ' Only the first matching reference row is compared. Yes copies
                                ' its prixconv into prix_acte and saves; No keeps the personal
                                ' price and moves to the next act. The message quotes both prices
                                ' with two decimals, personal first.
                                If rs2.Fields("prixconv").Value <> rs.Fields("prix_acte").Value Then
                                    Dim msg As String
                                    msg = "Le tarif de l'acte " & rs.Fields("acte_saisi").Value & " a changé dans la NGAP. (de "
                                    msg = msg & (zerorsinull(rs.Fields("prix_acte"))).ToString("0.00") & " à "
                                    msg = msg & (zerorsinull(rs2.Fields("prixconv"))).ToString("0.00") & ")" & vbCrLf
                                    msg = msg & "Voulez-vous modifier votre tarif personnel maintenant ?"
                                    Dim reponse As Integer
                                    reponse = MsgBox(msg, MsgBoxStyle.YesNoCancel)
                                    If reponse = MsgBoxResult.Cancel Then
                                        prestationrepetees = True
                                    ElseIf reponse = MsgBoxResult.Yes Then
                                        rs.Edit()
                                        rs.Fields("prix_acte").Value = rs2.Fields("prixconv").Value
                                        rs.Update(, False)
                                    End If
                                End If
                            End If
                            rs2.Close()
                            rs2 = Nothing
                        End If
                    End If
                    rs.MoveNext()
                Loop
            End If
            rs.Close()
            rs = Nothing
        End If
        gmanuelle.voirbaseselonspecialite(situcps(situec).Fields(13))
    End Sub

    ''' <summary>
    ''' Maps a card-read return code to an action for the caller: 0 success, 1 stop, 2 read again, 3
    ''' stop for the code cases such as the PIN timeout, 4 ask the user whether to retry. Most codes
    ''' also show a popup first. Cases are tested in order, so listed codes above 65280 such as
    ''' 65313 and 65535 are handled before the range case, and any unlisted code returns 2, which
    ''' makes lire_carte_ps and lire_carte_ps2 read again.
    ''' </summary>
    Function controle_erreur_lecture_cps(ByVal code As Integer) As Short
        Dim mbr As Short

        Select Case code
            Case 0
                controle_erreur_lecture_cps = 0
            Case 4, 8
                teleservices_librairie.afficherPopUp("Une autre application utilise le lecteur de carte, impossible de l'utiliser.", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 1
            Case 8
                teleservices_librairie.afficherPopUp("Une autre application utilise le lecteur de carte, impossible de l'utiliser.", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 1
            Case 64
                teleservices_librairie.afficherPopUp("Echange abandonné par le lecteur. Le lecteur a été réinitialisé.", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 1
            Case 512
                teleservices_librairie.afficherPopUp("Erreur de protocole pendant un échange avec le lecteur.", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 1
            Case 1024
                teleservices_librairie.afficherPopUp("Le lecteur de cartes SESAM-Vitale ne répond pas.", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 1
            Case 2048
                teleservices_librairie.afficherPopUp("Ouverture de session lecteur impossible : une session liant la ressource à une autre application est déjà ouverte par la même fonction.", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 1
            Case 16384
                teleservices_librairie.afficherPopUp("Erreur 16384 à la lecture de carte CPS" & vbCrLf & "Cette erreur est connue pour venir très probablement d'un problème de droits dans les lib et tables FSV" & vbCrLf & "L'utilisation de verifinstall devrait corriger ce problème" & vbCrLf & "Si cela ne fonctionne pas, repasser l'installation", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 1
            Case 32776
                teleservices_librairie.afficherPopUp("Ouverture de session lecteur impossible : le GALSS ou le PSS n'est pas correctement initialisé.", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 1
            Case 36863
                teleservices_librairie.afficherPopUp("Fonctionnalités du GALSS inaccessibles.", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 1
            Case 61441
                teleservices_librairie.afficherPopUp("Carte CPS absente" & vbLf & vbCr & "Vérifier si elle est bien introduite et recommencez", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 1
            Case 61488
                teleservices_librairie.afficherPopUp("Erreur lecteur de cartes" & vbLf & vbCr & "Vérifier si la carte est bien introduite et recommencez", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 2
            Case 61445
                teleservices_librairie.afficherPopUp("Carte retirée du lecteur" & vbLf & vbCr & "Vérifier si elle est bien introduite et recommencez", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 2
            Case 61442
                teleservices_librairie.afficherPopUp("Votre carte semble invalidée" & vbLf & vbCr & "Vérifiez-là avant de continuer" & vbCrLf & "Vérifiez également la date de votre lecteur SESAM-Vitale.", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 1
            Case 61444
                teleservices_librairie.afficherPopUp("Votre carte est introduite à l'envers" & vbLf & vbCr & "ou bien elle est invalidée" & vbLf & vbCr & "Vérifiez-là avant de continuer" & vbCrLf & "Vérifiez également la date de votre lecteur SESAM-Vitale." & vbLf & vbCr & "Il peut aussi s'agir d'une carte sans situation ou sans DAM, dans ce cas, vous devez contacter le centre emetteur de la carte afin de la remettre en usage", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 1
            Case 61443
                ' This code returns 3 without showing any message.
                controle_erreur_lecture_cps = 3
            Case 61474
                mbr = MsgBox("Sécurisation d'une série de lots en cours" & vbLf & vbCr & "Attendez la fin de cette action et recommencez la lecture", MsgBoxStyle.OkCancel)
                controle_erreur_lecture_cps = 2
            Case 61489
                teleservices_librairie.afficherPopUp("Délai de saisie du code porteur dépassé" & vbLf & vbCr & "Vous avez deux minutes pour saisir ce code.", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 3
            Case 61489
                teleservices_librairie.afficherPopUp("Message du lecteur incohérent" & vbLf & vbCr & "Eteignez le lecteur puis mettez-le sous tension, et attendez le message ATTENTE ORDRE", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 2
            Case 61697
                teleservices_librairie.afficherPopUp("Nom de ressource inexistant dans le fichier de configuration : CPS=" & G_resCPS & " VITALE = " & G_resVitale & vbLf & vbCr & "Vous pouvez essayer de débrancher et rebrancher le lecteur" & vbLf & vbCr & "Si cela ne fonctionne pas, verifiez votre configuration ou appelez votre installateur", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 2
            Case 61695
                teleservices_librairie.afficherPopUp("Message du lecteur incohérent.", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 2
            Case 63488
                teleservices_librairie.afficherPopUp("Zone de mémoire non allouée" & vbLf & vbCr & "Appelez votre distributeur TRANSCAM", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 1
            Case 63489
                teleservices_librairie.afficherPopUp("Erreur d'allocation de la zone de mémoire en sortie" & vbLf & vbCr & "Fermez toutes les applications inutiles avant de continuer", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 2
            Case 63490
                teleservices_librairie.afficherPopUp("Format d'un paramètre d'entree incorrect" & vbLf & vbCr & "Appelez votre distributeur TRANSCAM", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 1
            Case 65280
                teleservices_librairie.afficherPopUp("Le lecteur de carte est en mode sécurisation des lots" & vbLf & vbCr & "Attendez la fin de cette action et recommencez la lecture", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 2
            Case 65313
                teleservices_librairie.afficherPopUp("Lecture CPS : Code de la carte CPS non identifié, relisez la carte CPS", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 3
            Case 65535
                teleservices_librairie.afficherPopUp("Erreur interne aux services SESAM-VITALE", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 4
            ' Reached only for codes above 65280 not matched by an earlier case; it returns 2, so
            ' the caller reads again after the message.
            Case Is > 65280
                teleservices_librairie.afficherPopUp("Erreur interne aux services SESAM-VITALE" & vbLf & vbCr & "Appelez votre distributeur TRANSCAM", popupErreurType.gravissime)
                controle_erreur_lecture_cps = 2
            ' Any other unlisted code, including ones below 65280, returns 2 with no message.
            Case Else
                controle_erreur_lecture_cps = 2
        End Select
    End Function

    ''' <summary>
    ''' Reads the card on the main reader and, when its holder differs from the card already loaded,
    ''' loads its situations through charger_carte_ps. It returns True only when a card was loaded;
    ''' it returns False when a read is already running, there is no reader, the same card is still
    ''' present, or the return code calls for stopping. Library initialisation failure, or the user
    ''' declining a retry, throws after releasing the library resources. The ByRef arguments are
    ''' passed through to charger_carte_ps.
    ''' </summary>
    Public Function lire_carte_ps(ByRef enleveCPS As Boolean, ByRef nouveau_praticien As Boolean, ByRef nbSitu As Integer) As Boolean
        Dim exec As Short
        Dim reponse As MsgBoxResult
        Dim resultatLecture As Integer
        Dim compt As Integer
        enleveCPS = False

        ' enlecturevit and enlecturecps act as a reentrancy guard: while either read is running,
        ' or pasdelecteur is set, no new read starts.
        If enlecturevit Or enlecturecps Or pasdelecteur Then Return False

        Do
            compt += 1
            ' At most ten passes are made; the eleventh clears the present and in-progress flags
            ' and gives up. Code 1024, action 2 and an accepted retry each use up a pass.
            If compt > 10 Then
                cpspresente = 0
                enlecturecps = 0
                Return False
            End If
            enlecturecps = True
            moderemplacement = 0
            tb = Space(64000)
            resultatLecture = Fisisv32.FISISV_LireCartePS(G_resCPS, G_resVitale, codepin)
            If resultatLecture = 0 Then
                ServiceCommon.lireCartePS(G_resCPS, G_resVitale, codepin)
            End If
            ' Code 1024 skips the error mapping entirely: it is only logged and the loop reads
            ' again.
            If resultatLecture = 1024 Then
                Application.DoEvents()
                interface_entree_generale_librairie.Log("Erreur 1024 sur FISISV_LireCartePS")
            Else
                ServiceCommon.TrapError(resultatLecture)
                ' Per its message this code is a library initialisation failure, so resources are
                ' released and an exception ends the read instead of retrying.
                If resultatLecture = 62976 Then
                    teleservices_librairie.afficherPopUp("Erreur d'initialisation de la bibliothèque SSV : impossible de continuer" & vbCrLf & "Vérifiez votre configuration (dossier c:\program files\sesam) et " & vbCrLf & "Vérifiez le contenu du fichier sesam.ini", popupErreurType.gravissime)
                    ' erreur initialisation de la lib SSV
                    Fisisv32.LibererResourcesAvantFermeture()
                    Throw New Exception("Erreur d'initialisation de la bibliothèque SSV")
                End If
                If resultatLecture = 61441 And pasdemessagecpsnonpresente Then
                    exec = 1
                Else
                    exec = controle_erreur_lecture_cps(resultatLecture)
                End If
                ' Actions 1 and 3 both clear the flags and return False; action 2 lets the message
                ' loop run a thousand times and reads again; action 4 falls through to the retry
                ' prompt; action 0 jumps to ok.
                Select Case exec
                    Case 1
                        enlecturecps = False
                        cpspresente = False
                        Return False

                    Case 2 ' On refait une lecture
                        Dim i As Integer
                        For i = 1 To 1000
                            Application.DoEvents()
                        Next
                        Continue Do
                    Case 3
                        enlecturecps = False
                        cpspresente = False
                        Return False
                    Case 4 ' erreur indéterminée
                    Case Else
                        GoTo ok
                End Select
                ' Yes reinitialises the CPS state and reads again; No exits the loop, and the
                ' method then releases resources and throws.
                reponse = MsgBox("Voulez-vous réessayer ?", MsgBoxStyle.YesNo)
                If reponse = MsgBoxResult.Yes Then
                    TLSi_AssertionLibrary2.cps.CpsUtil.reinitializeCPS()
                Else
                    Exit Do
                End If
            End If
        Loop
        Fisisv32.LibererResourcesAvantFermeture()
        Throw New Exception("Lecture CPS Impossible")
ok:
        If resultatLecture = 0 Then

            'bloc 1 structure
            tb = Space(64000)
            ' Block 0 holds the holder data and returns 1 when filled. Its Fields(5) name is
            ' upper-cased before comparing with nomcps, which controle_carte_cps stored
            ' upper-cased.
            ret = Fisisv32.FISISV_RecupStruct(0, tb, 64000) 'FISIC_Informations_Occas
            ServiceCommon.TrapError(ret)
            If ret = 1 Then
                bloc1cps = SSVBuffer2Bloc(tb)
                If bloc1cps.FieldsCount > 4 Then
                    If StringUtil.ucasejc(bloc1cps.Fields(5)) <> nomcps Or cpspresente = False Then
                        ' A national id in Fields(2) starting with "99" sets carte_de_test;
                        ' nothing in this method clears it again.
                        If Left(bloc1cps.Fields(2), 2) = "99" Then
                            carte_de_test = True
                        End If
                        If charger_carte_ps(enleveCPS, nouveau_praticien, nbSitu) Then
                            enlecturecps = False
                            ' nbSitu is one more than the number of situations read, so below 3
                            ' means one situation, already selected by charger_carte_ps. Only then
                            ' are the caisse, options, oct flag, specialty label and complementary
                            ' conventions loaded, in that order, each reading identtableprat or
                            ' situcps(situec).
                            If nbSitu < 3 Then
                                chargementcaissepraticien()
                                ChargementOptionsPraticien()
                                facfse.ident.avecOct = interface_entree_generale_librairie.useOct()
                                detlibspe()
                                chargermutuellesspecialite()
                            End If
                            Return True
                        End If
                    End If
                Else
                    MsgBox("carte bizarre.")
                End If
            Else
            End If
        Else
            enleve_cps()
            enleveCPS = True
        End If
        enlecturecps = 0
        Return False
    End Function

    ''' <summary>
    ''' Marks the card as absent; situec is reset to 0 unless a manual CPS is in use, in which case
    ''' the chosen situation is kept.
    ''' </summary>
    Sub enleve_cps()
        cpspresente = False
        If Not gmanuelle.cpsmanuelle Then situec = 0
    End Sub

    ''' <summary>
    ''' Fetches situation blocks 1 to 14 into situcps, normalising each, and sets nbSituation to the
    ''' index where fetching stopped, the count of situations plus one: two situations followed by a
    ''' negative return at index 3 give 3. No situation returns False; exactly one is checked and
    ''' selected as situec 1; two or more return True without selecting any.
    ''' </summary>
    Function charger_carte_ps(ByRef enleveCPS As Boolean, ByRef nouveau_praticien As Boolean, ByRef nbSituation As Integer) As Boolean
        'code1'bloc2 raz
        enleveCPS = False
        indbcps = 1
        Do
            tb = Space(64000)
            ret = Fisisv32.FISISV_RecupStruct(indbcps, tb, 64000) 'FISIC_Informations_Occas
            ServiceCommon.TrapError(ret)
            ' A return of 2 is a situation block, a negative return ends the list, and any other
            ' value only shows a message before moving on to the next index.
            If ret = 2 Then
                situcps(indbcps) = SSVBuffer2Bloc(tb)
                controle_carte_cps(indbcps)
            ElseIf ret < 0 Then
                GoTo oui
            Else
                MsgBox("bloc 2 retour différent ??")
            End If
            indbcps = indbcps + 1
        Loop While indbcps <= 14
oui:
        nbSituation = indbcps
        If indbcps = 1 Then
            identtableprat = 0
            Return False
        End If
        If indbcps < 3 Then
            ' Situations with specialty "99" go through cpsremplacantouCS and are refused with the
            ' card removed unless it returns 0 or more; in health-centre mode any other specialty
            ' is refused the same way.
            If situcps(1).Fields(13) = "99" Then
                Dim situation As Short
                situation = 1
                If cpsremplacantouCS(situation) < 0 Then
                    identtableprat = 0
                    MsgBox("Cette carte ne peut être utilisée actuellement")
                    enleve_cps()
                    enleveCPS = True
                    Return False
                End If
            Else
                If modecentredesante Then
                    identtableprat = 0
                    MsgBox("Mode CENTRE de SANTE : TransCAM n'accepte que les cartes centre de santé dans ce mode.")
                    enleve_cps()
                    enleveCPS = True
                    Return False
                End If
            End If

            If Not verifspecialitevalide(Val(situcps(1).Fields(13))) Then
                identtableprat = 0
                Return False
            End If
            cpspresente = True
            ' Waits for loginec to fall before selecting the situation, pumping the message loop
            ' so the window keeps responding.
            While loginec
                Application.DoEvents()
            End While
            ' typps and the surcharge prices are derived after cpsremplacantouCS may have
            ' overwritten the situation with the replaced practitioner's fields, so a replacement
            ' uses the replaced practitioner's specialty.
            situec = 1
            nomcps = bloc1cps.Fields(5)
            typps = dettypps(situcps(situec).Fields(13))
            enregcps(situec, nouveau_praticien)
            chargementprestanuitferie()
        End If
        Return True
    End Function
    ' Tentive d'interpretation de l'ecran Remplacement
    Public Function cpsremplacantouCS(ByRef situation As Short) As Integer
        Dim remps As Short
        remps = -1

        If estCarteCentreDeSante(situation) Then
            ' Une carte CENTRE de SANTE est detectée

            If modecentredesante Then
                ' On récupère les données de la situation
                If charge_cps_CS(situation) < 0 Then
                    Return remps
                End If
                'Chargement de la situation
                remps = 1
            Else
                MsgBox("Carte de Professionnel CENTRE DE SANTE. " & nomApplication & "  n'est pas configuré pour accepter votre carte")
            End If
        Else
            ' Remplacement classique carte de PS
            If situcps(situation).Fields(13) = "99" Then
                If situcps(situation).Fields(14) = "99" Then
                    If situcps(situation).Fields(12) = "9" Then
                        If situcps(situation).Fields(15) = "09" Then
                            If charge_cps_remp(situation) < 0 Then
                                Return remps
                            Else
                                remps = 1
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return remps
    End Function

    ''' <summary>
    ''' Decides from a criteria string whether replacing is allowed today. Characters 1 to 7 are day
    ''' flags from Monday to Sunday, "O" meaning allowed; a 23-character string adds a start date in
    ''' characters 8 to 15 and an end date in 16 to 23, each as year, month, day. Strings shorter
    ''' than seven characters allow every day; other lengths use the fixed wide range. Example:
    ''' "OOOOONN" on a Saturday reads character 6, "N", and returns False.
    ''' </summary>
    Public Function remplacementautoriseunjour(critremp As String) As Boolean
        Dim wdatedebrep As Date
        Dim wdatefinrep As Date
        Dim jour_semaine As Integer
        Dim aujourdhui As Date
        remplacementautoriseunjour = False

        If critremp = "" Or Len(critremp) < 7 Then
            Return True
        ElseIf Len(critremp) = 7 Then
            wdatedebrep = "01/01/2000"
            wdatefinrep = "31/12/3999"
        ElseIf Len(critremp) = 23 Then
            ' The year, month and day pieces are rearranged into day/month/year text before being
            ' assigned to a Date.
            wdatedebrep = Mid(critremp, 14, 2) & "/" & Mid(critremp, 12, 2) & "/" & Mid(critremp, 8, 4)
            wdatefinrep = Mid(critremp, 22, 2) & "/" & Mid(critremp, 20, 2) & "/" & Mid(critremp, 16, 4)
        Else
            wdatedebrep = "01/01/2000"
            wdatefinrep = "31/12/3999"
        End If

        ' DayOfWeek counts Sunday as 0 and Monday as 1 through Saturday as 6; Sunday uses
        ' character 7, so character n is the flag for the day of that number.
        jour_semaine = Now.DayOfWeek
        If jour_semaine = 0 Then jour_semaine = 7
        If Mid(critremp, jour_semaine, 1) <> "O" Then Exit Function
        ' Today's date without its time is compared, and only days before the start or after the
        ' end are rejected, so both bounds are inclusive.
        aujourdhui = New Date(Now.Year, Now.Month, Now.Day)
        If aujourdhui < wdatedebrep Then Exit Function
        If aujourdhui > wdatefinrep Then Exit Function
        Return True
    End Function

    ''' <summary>
    ''' Counts the rows of rs whose datesremplacement allows today. rs must hold at least one row
    ''' because MoveFirst runs before the loop, and it is moved back to its first row so the caller
    ''' reads from there.
    ''' </summary>
    Public Function remplacementsautorisecejour(rs As DAO.Recordset) As Integer
        Dim critremp As String
        Dim nbrempl As Integer
        nbrempl = 0
        rs.MoveFirst()
        While Not rs.EOF
            Try
                critremp = fonctionsCommunes.videsinull(rs.Fields("datesremplacement"))
                If remplacementautoriseunjour(critremp) Then
                    nbrempl += 1
                End If

            Catch ex As Exception
                ' A row whose check throws, for instance from unreadable date digits, is counted
                ' as allowed.
                nbrempl = nbrempl + 1

            End Try
            rs.MoveNext()
        End While
        rs.MoveFirst()
        Return nbrempl
    End Function

    ''' <summary>
    ''' Loads a replacement situation: finds the replacing practitioner in remplacant, checks a
    ''' replacement is allowed today, lets the user choose on the choice screen, then copies the
    ''' replaced practitioner's billing settings over situcps(situation). It returns 0 only when
    ''' that copy is done; every other path, including a cancelled choice, returns -1.
    ''' </summary>
    Function charge_cps_remp(ByRef situation) As Integer
        Dim musql As String
        charge_cps_remp = -1
        ' The replacing practitioner is matched on any of four identifiers: national id with key,
        ' national id alone, billing id with key, and Fields(10) joined with Fields(11). The row
        ' must also belong to this situation number; rows come ordered by situationremplace and
        ' quotes are doubled.
        musql = "SELECT  * From remplacant WHERE (identremplacant='" & Replace(Trim(bloc1cps.Fields(2)) & Trim(bloc1cps.Fields(3)), "'", "''") & "' or identremplacant='" & Replace(Trim(bloc1cps.Fields(2)), "'", "''") & "' or identremplacant='" & Replace(Trim(situcps(situation).Fields(8) & situcps(situation).Fields(9)), "'", "''") & "' or identremplacant='" & Replace(Trim(situcps(situation).Fields(10) & situcps(situation).Fields(11)), "'", "''") & "') and situationremplacant=" & Trim(Str(situation)) & " order by situationremplace"

        rs = bdd.OpenRecordset(musql, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' With no matching row the user is shown what to declare: the national id without its last
        ' character, then its key, the billing id and key, and the names from the card.
        If rs.EOF Then
            'remplacant non declare
            MsgBox("Votre situation de remplaçant doit être définie dans TransCAM : " & vbCrLf & vbCrLf & "Identification nationale : " & Mid$(Trim$(bloc1cps.Fields(2)), 1, Len(Trim(bloc1cps.Fields(2))) - 1) & vbCrLf & "Clé de l'identification nationale : " & bloc1cps.Fields(3) & vbCrLf & vbCrLf & "Identification de facturation : " & situcps(situation).Fields(8) & vbCrLf & "Clé de l'identification de facturation : " & situcps(situation).Fields(9) & vbCrLf & "Nom du remplacant : " & bloc1cps.Fields(5) & vbCrLf & "Prénom du remplacant : " & bloc1cps.Fields(6) & vbCrLf, MsgBoxStyle.Exclamation, "TransCAM")
            rs.Close()
            rs = Nothing
        Else
            If remplacementsautorisecejour(rs) = 0 Then
                MsgBox("Votre situation de remplaçant est définie dans TransCAM : " & vbCrLf & vbCrLf & "Mais le remplacement n'est pas possible aujourd'hui selon les règles définies par le remplacé", MsgBoxStyle.Exclamation, "TransCAM")
                rs.Close()
                rs = Nothing
                Return -1
            End If
            ' choix entre remplacant et situation_remplacee
            interface_librairie.affiche_choix_situation_remplacement_praticien()
            ' moderemplacement -99 marks a cancelled choice; it is reset to 0 and the method
            ' returns -1.
            If moderemplacement = -99 Then
                moderemplacement = 0
                rs.Close()
                rs = Nothing
            Else
                ' The replaced practitioner is looked up by the identremplace and IdPS of the
                ' current row of rs; rs is closed before reopening because both queries use the
                ' module-level rs.
                musql = "SELECT  * From praticien WHERE noidentfac='" & Replace(Trim(rs.Fields("identremplace").Value), "'", "''") & "' and idps=" & Trim(rs.Fields("IdPS").Value)
                rs.Close()
                rs = Nothing
                rs = bdd.OpenRecordset(musql, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rs.EOF Then
                    MsgBox("Impossible de trouver les informations correspondant à la situation de facturation du remplacé")
                    rs.Close()
                    rs = Nothing
                Else
                    'reinitialisation de la situation remplacée si choix 2 lignes
                    situcps(situation).Fields(14) = rs.Fields("zonetarifaire").Value
                    situcps(situation).Fields(12) = rs.Fields("codconventionnel").Value
                    situcps(situation).Fields(15) = rs.Fields("zoneik").Value
                    situcps(situation).Fields(16) = rs.Fields("agrement1").Value
                    situcps(situation).Fields(13) = rs.Fields("specialite").Value
                    situcps(situation).Fields(4) = fonctionsCommunes.videsinull(rs.Fields("typidentstruc"))
                    situcps(situation).Fields(5) = fonctionsCommunes.videsinull(rs.Fields("noidentstruc"))
                    situcps(situation).Fields(6) = fonctionsCommunes.videsinull(rs.Fields("cleidentstruc"))
                    situcps(situation).Fields(7) = fonctionsCommunes.videsinull(rs.Fields("raisonsocstruc"))
                    situcps(situation).Fields(3) = fonctionsCommunes.videsinull(rs.Fields("secteuractivite"))
                    identremplace = rs.Fields("noidentfac").Value
                    cleidentremplace = rs.Fields("cleidentfac").Value
                    identNatRemplace = rs.Fields("noidentnat").Value
                    ' The replacing identifiers come from the situation's Fields(8) and Fields(9),
                    ' which this copy does not overwrite.
                    moderemplacement = 1
                    charge_cps_remp = 0
                    identremplacant = situcps(situation).Fields(8)
                    cleidentremplacant = situcps(situation).Fields(9)
                    situcps(situation).Fields(17) = fonctionsCommunes.videsinull(rs.Fields("agrement2"))
                    situcps(situation).Fields(18) = fonctionsCommunes.videsinull(rs.Fields("agrement3"))
                    nomremplacant = bloc1cps.Fields(5)
                    prenomremplacant = bloc1cps.Fields(6)
                    nomremplace = rs.Fields("nomps").Value
                    prenomremplace = rs.Fields("prenomps").Value
                    nosituremplace = rs.Fields("numerosituation").Value
                    rs.Close()
                    rs = Nothing
                End If
            End If
        End If
    End Function

    ' idem charge_cps_remp
    Function charge_cps_CS(ByRef situation As Object) As Integer
        Dim musql As String
        charge_cps_CS = -1
        musql = "SELECT  * From praticien WHERE noidentfac='" & Replace(situcps(situation).Fields(8), "'", "''") &
                "' and nomps='" & Replace(bloc1cps.Fields(5), "'", "''") &
                "' and prenomps='" & Replace(bloc1cps.Fields(6), "'", "''") & "'"
        rs = bdd.OpenRecordset(musql, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        If rs.EOF Then
            MsgBox("Impossible de trouver les informations correspondant à la situation de facturation de ce Centre de Santé : " & vbCrLf & vbCrLf & "Identification de facturation : " & situcps(situation).Fields(8) & vbCrLf & "Clé de l'identification de facturation : " & situcps(situation).Fields(9) & vbCrLf & "Nom du praticien : " & bloc1cps.Fields(5) & vbCrLf & "Prénom du praticien : " & bloc1cps.Fields(6) & vbCrLf & vbCrLf & "Vous devez définir ce praticien dans TransCAM avant d'utiliser cette carte.", MsgBoxStyle.Exclamation, "TransCAM")
            rs.Close()
            Exit Function
        End If
        ' MoveLast makes the DAO dynaset count all its rows; more than one match returns -1 with
        ' no message, and the fields are then read from the last row, which is the only one.
        rs.MoveLast(0)
        If rs.RecordCount <= 1 Then
            If Not verifZoneTarifaire_CS(rs.Fields("specialite").Value, rs.Fields("zonetarifaire").Value) Then
                rs.Close()
                Exit Function
            End If
            If (rs.Fields("zoneik").Value <> 0 And rs.Fields("zoneik").Value <> 1 And rs.Fields("zoneik").Value <> 2) Then
                teleservices_librairie.afficherPopUp("Zone IK invalide", popupErreurType.gravissime)
                rs.Close()
                Exit Function
            End If

            If Trim(rs.Fields("codconventionnel").Value) <> "1" Then
                teleservices_librairie.afficherPopUp("Le code conventionnel " & rs.Fields("codconventionnel").Value & " est invalide pour un Centre de Santé : seule la valeur 1 est acceptée", popupErreurType.gravissime)
                rs.Close()
                Exit Function
            End If

            situcps(situation).Fields(14) = rs.Fields("zonetarifaire").Value
            situcps(situation).Fields(12) = rs.Fields("codconventionnel").Value
            situcps(situation).Fields(15) = rs.Fields("zoneik").Value
            situcps(situation).Fields(16) = rs.Fields("agrement1").Value
            situcps(situation).Fields(13) = rs.Fields("specialite").Value
            modecentredesante = True
            charge_cps_CS = 0
        End If

        rs.Close()

    End Function

    ''' <summary>
    ''' Normalises the block-0 names and one situation in place: names upper-cased, tariff and IK
    ''' zones left-padded to two characters, convention and agreement codes reduced to integers,
    ''' non-numeric values replaced by zero codes. Example: zone "5" becomes "05", convention "01"
    ''' becomes "1", a blank zone "00"; PadLeft never shortens, so "123" stays.
    ''' </summary>
    Sub controle_carte_cps(ByRef cpsind As Integer)
        ' The message loop gets three turns before the work, keeping the window responsive while
        ' blocks are fetched.
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        bloc1cps.Fields(5) = StringUtil.ucasejc(bloc1cps.Fields(5))
        bloc1cps.Fields(6) = StringUtil.ucasejc(bloc1cps.Fields(6))
        situcps(cpsind).Fields(7) = StringUtil.ucasejc(situcps(cpsind).Fields(7))
        If IsNumeric(situcps(cpsind).Fields(14)) Then 'correction code zone tarifaire
            situcps(cpsind).Fields(14) = situcps(cpsind).Fields(14).PadLeft(2, "0"c)
        Else
            situcps(cpsind).Fields(14) = "00"
        End If
        If IsNumeric(situcps(cpsind).Fields(12)) Then 'correction code conventionnel
            situcps(cpsind).Fields(12) = CInt(situcps(cpsind).Fields(12))
        Else
            situcps(cpsind).Fields(12) = "0"
        End If
        If IsNumeric(situcps(cpsind).Fields(15)) Then 'correction zone ik
            situcps(cpsind).Fields(15) = situcps(cpsind).Fields(15).PadLeft(2, "0"c)
        Else
            situcps(cpsind).Fields(15) = "00"
        End If
        If IsNumeric(situcps(cpsind).Fields(16)) Then 'correction code agrement
            situcps(cpsind).Fields(16) = CInt(situcps(cpsind).Fields(16))
        Else
            situcps(cpsind).Fields(16) = "0"
        End If
    End Sub
    ''' <summary>
    ''' Sets libspe and psconcerneparcours for the current specialty: with no specialites row the
    ''' label is empty and psconcerneparcours is False; otherwise it is the opposite of excluparc.
    ''' snapspe stays open after the call.
    ''' </summary>
    Sub detlibspe()

        Dim ref2 As String = "select libelle, excluparc from specialites where code= " & Trim(Str(CDbl(situcps(situec).Fields(13)))) _
            & ""
        snapspe = bdd.OpenRecordset(ref2, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If snapspe.EOF And snapspe.BOF Then
            psconcerneparcours = False
            libspe = ""
        Else
            libspe = snapspe.Fields!libelle.Value
            psconcerneparcours = Not snapspe.Fields!excluparc.Value
        End If

    End Sub

    ''' <summary>
    ''' Waits until the card whose national id belongs to billing id codecps is inserted, prompting
    ''' with its number and nomprat. Only the first eight characters of codecps are matched and only
    ''' the first praticien row is used. Returns -1 when the right card is read, and 0 when no row
    ''' is found or the user cancels.
    ''' </summary>
    Function InsererCPS(ByRef codecps As Object, ByRef nomprat As Object) As Short
        Dim reinsert As Short, bloc1 As String
        Dim bloc2 As String, ret3 As Integer, ret_lect2 As Integer
        Dim situpraticien As SSVBloc, rscarte As DAO.Recordset
        Dim schaine As String, tableCps As Short, pin As Object
        Dim exec2 As Short, noadeli As Object
        'determination du numero de cps
        bloc1 = Space(32000)
        bloc2 = Space(32000)
        InsererCPS = 0
        schaine = "SELECT DISTINCTROW praticien.noidentnat, praticien.cleidentnat From praticien WHERE (((praticien.noidentfac)='" & Replace(Left(codecps, 8), "'", "''") & "'));"
        rscarte = bdd.OpenRecordset(schaine, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rscarte.EOF Then
            teleservices_librairie.afficherPopUp("Impossible de trouver le numéro de CPS correspondant à la situation de facturation '" & codecps & "'. Les télétransmissions pour cette situation ne seront pas effectuées.", popupErreurType.gravissime)
            rscarte.Close()
            Return 0
        End If
        noadeli = rscarte.Fields!noidentnat.Value
        rscarte.Close()
        tableCps = -1
        exec2 = 0
        pin = codepin
        Do
            Dim retour As Integer = Fisisv32.FISISV_LireCartePS(G_resCPS, G_resVitale, pin)
            ret3 = retour
            If ret3 = 0 Then
                ServiceCommon.lireCartePS(G_resCPS, G_resVitale, pin)
            End If
            Application.DoEvents()
            bloc1 = Space(32000)
            ret3 = Fisisv32.FISISV_RecupStruct(0, bloc1, 32000) 'FISIC_Informations_Occas
            ret_lect2 = Fisisv32.FISISV_RecupStruct(1, bloc2, 32000)
            ' The check needs block 0 to return 1 and block 1 to return 2; otherwise the read
            ' counts as no card and the PIN is set to Chr(0) for the next attempt.
            If ret3 = 1 And ret_lect2 = 2 Then

                situpraticien = SSVBuffer2Bloc(bloc1)
                schaine = situpraticien.Fields(2)
            Else
                schaine = ""
                pin = Chr(0)
            End If
            If schaine = noadeli Then
                tableCps = 0
                exec2 = -1
            Else
                Cursor.Current = declare32.vbnormal
                reinsert = MsgBox("Insérez la carte CPS numéro " & noadeli & " (" & nomprat & ") et appuyez sur le bouton 'réessayer'", MsgBoxStyle.RetryCancel, "TransCAM")
                Cursor.Current = Cursors.WaitCursor
                ' Retry loops to another read with no pass limit, so the loop ends only on a
                ' matching card or Cancel.
                If reinsert = MsgBoxResult.Cancel Then
                    tableCps = 0
                    exec2 = 0
                End If
            End If
        Loop While tableCps = -1
        Return exec2

    End Function

    'Identique à InsererCPS mais on vérifie le numéro adéli et pas directement le PS ayant comme NC1 cette information.
    Function InsererCPS_v2(ByRef noadeli As Object, ByRef nomprat As Object) As Short
        Dim reinsert As Short, bloc1 As String
        Dim bloc2 As String, ret3 As Integer, ret_lect2 As Integer
        Dim situpraticien As SSVBloc
        Dim schaine As String, tableCps As Short, pin As Object
        Dim exec2 As Short
        bloc1 = Space(32000)
        bloc2 = Space(32000)
        InsererCPS_v2 = 0
        tableCps = -1
        exec2 = 0
        pin = codepin
        Do
            Dim retour As Integer = Fisisv32.FISISV_LireCartePS(G_resCPS, G_resVitale, pin)
            ret3 = retour
            If ret3 = 0 Then
                ServiceCommon.lireCartePS(G_resCPS, G_resVitale, pin)
            End If
            Application.DoEvents()
            bloc1 = Space(32000)
            ret3 = Fisisv32.FISISV_RecupStruct(0, bloc1, 32000) 'FISIC_Informations_Occas
            ret_lect2 = Fisisv32.FISISV_RecupStruct(1, bloc2, 32000)
            If ret3 = 1 And ret_lect2 = 2 Then

                situpraticien = SSVBuffer2Bloc(bloc1)
                schaine = situpraticien.Fields(2)
            Else
                schaine = ""
                pin = Chr(0)
            End If
            If schaine = noadeli Then
                tableCps = 0
                exec2 = -1
            Else
                Cursor.Current = declare32.vbnormal
                reinsert = MsgBox("Insérez la carte CPS numéro " & noadeli & " (" & nomprat & ") et appuyez sur le bouton 'réessayer'", MsgBoxStyle.RetryCancel, "TransCAM")
                Cursor.Current = Cursors.WaitCursor
                If reinsert = MsgBoxResult.Cancel Then
                    tableCps = 0
                    exec2 = 0
                End If
            End If

        Loop While tableCps = -1
        Return exec2

    End Function

    ''' <summary>
    ''' Reads the card on the second reader resource G_resCPS2 with codepin2 and loads it into
    ''' bloc1cps2 and situcps2 through charger_carte_ps2. nouvelle_lecture becomes True only when
    ''' block 0 is read and loaded. Apart from pasdelecteur it has no in-progress guard.
    ''' </summary>
    Public Sub lire_carte_ps2(ByRef contrtim As System.Windows.Forms.Timer, ByRef nouvelle_lecture As Boolean)
        Dim exec As Object
        Dim resultatLecture As Integer
        Dim compt As Integer
        ' lecture petit lecteur PEIRANO
        nomcps2 = "####"
        nouvelle_lecture = False
        If pasdelecteur Then Exit Sub
oui:
        compt += 1
        If compt > 10 Then
            enlecturecps2 = False
            Exit Sub
        End If
        moderemplacement = 0
        enlecturecps2 = True
        tb = Space(64000)
        resultatLecture = Fisisv32.FISISV_LireCartePS(Mmain.G_resCPS2, G_resVitale, codepin2)

        If resultatLecture = 0 Then
            ServiceCommon.lireCartePS(Mmain.G_resCPS2, G_resVitale, codepin2)
        End If
        ServiceCommon.TrapError(resultatLecture)
        exec = controle_erreur_lecture_cps(resultatLecture)
        ' Like lire_carte_ps, passes are limited to ten: codes 2 and 3 read again, 2 after a
        ' pause, and 3 clears codepin2 first.
        Select Case exec
            Case 1
                enlecturecps2 = False
                Exit Sub
            Case 2
                Dim i As Integer
                For i = 1 To 1000
                    Application.DoEvents()
                Next
                GoTo oui
            Case 3
                codepin2 = Chr(0)
                GoTo oui
        End Select
        ' Actions 0 and 4 both reach here; only code 0 fetches block 0, so action 4 just clears
        ' the in-progress flag.
        If resultatLecture = 0 Then

            'bloc 1 structure
            tb = Space(64000)
            ret = Fisisv32.FISISV_RecupStruct(0, tb, 64000) 'FISIC_Informations_Occas
            ServiceCommon.TrapError(ret)
            If ret = 1 Then
                bloc1cps2 = SSVBuffer2Bloc(tb)
                If bloc1cps2.FieldsCount > 4 Then
                    If StringUtil.ucasejc(bloc1cps2.Fields(5)) <> nomcps2 Then
                        charger_carte_ps2()
                        nouvelle_lecture = True
                    End If
                Else
                    teleservices_librairie.afficherPopUp("carte bizarre.", popupErreurType.gravissime)
                End If
            Else
            End If
        Else
        End If
        enlecturecps2 = False
    End Sub

    ''' <summary>
    ''' Fetches up to ten situation blocks into situcps2 and, when exactly one was read, selects it
    ''' as situec2 and records it through enregcps2; with none or several it selects nothing. An
    ''' unexpected return code only shows a popup and fetching goes on.
    ''' </summary>
    Sub charger_carte_ps2()
        'code1'bloc2 raz
        indbcps = 1
        Do
            tb = Space(64000)
            ret = Fisisv32.FISISV_RecupStruct(indbcps, tb, 64000) 'FISIC_Informations_Occas
            ServiceCommon.TrapError(ret)
            If ret = 2 Then
                situcps2(indbcps) = SSVBuffer2Bloc(tb)
                controle_carte_cps2(indbcps)
            ElseIf ret < 0 Then
                GoTo suite
            Else
                teleservices_librairie.afficherPopUp("bloc 2 retour différent ??", popupErreurType.gravissime)
            End If
            indbcps = indbcps + 1
        Loop While indbcps <= 10
suite:
        If indbcps = 1 Then
            Exit Sub
        End If
        If indbcps < 3 Then
            situec2 = 1
            enregcps2(situec2)
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the selected practitioner has an executing caisse: when the stored
    ''' caisseexecutant is null or 0 the user picks one in frmChoixCaisse, prefilled with a
    ''' proposal, and it is saved before CaisseExecutant is set. The row for identtableprat is read
    ''' with no EOF check, so it must exist.
    ''' </summary>
    Sub chargementcaissepraticien()
        Dim rs As DAO.Recordset
        Dim caissemut As String, caissevital As String
        rs = bdd.OpenRecordset("select * from praticien where idps=" & identtableprat, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' The proposal is "349" in RSStest or agreement mode, otherwise the first two characters
        ' of the billing id followed by "1": a billing id starting "75" proposes "751".
        If RSStest Or encoursagrement Then
            caissevital = "349"
        Else
            caissevital = Left(rs.Fields("noidentfac").Value, 2) & "1"
        End If
        If interface_entree_generale_librairie.NullDonneZero(rs.Fields("caisseexecutant")) = 0 Then
            Dim form_choix_caisse As New frmChoixCaisse
            form_choix_caisse.caisse = caissevital
            form_choix_caisse.ShowDialog()
            caissemut = form_choix_caisse.caisse
            caissemut = Trim(caissemut)
            ' An invalid caisse releases resources and throws instead of saving anything.
            If Not ControleCaissePraticien(caissemut) Then
                teleservices_librairie.afficherPopUp("Le numéro de caisse CPAM indiqué n'est pas valide.TransCAM doit être arrêté...", popupErreurType.critique)
                Fisisv32.LibererResourcesAvantFermeture()
                Throw New Exception("numéro de caisse CPAM invalide")
            End If
            rs.Edit()
            rs.Fields("caisseexecutant").Value = Val(caissemut)
            rs.Update(, False)
        End If
        CaisseExecutant = rs.Fields("caisseexecutant").Value
        rs.Close()
    End Sub
    ''' <summary>
    ''' Accepts only a three-character, numeric, non-zero caisse without "e"; the letter test
    ''' rejects exponent forms IsNumeric accepts. Examples: "751" passes, "000" fails as zero, "75"
    ''' on length and "1e2" on the letter.
    ''' </summary>
    Function ControleCaissePraticien(ByRef no As String) As Boolean
        If Not IsNumeric(no) Or Val(no) = 0 Or Len(no) <> 3 Or InStr(1, no, "e", CompareMethod.Text) <> 0 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Same normalisation as controle_carte_cps for the second reader, except both zones go through
    ''' CInt with the "00" format, which also reformats padded values: " 5" and "005" both become
    ''' "05", where PadLeft would keep them.
    ''' </summary>
    Sub controle_carte_cps2(ByRef cpsind As Integer)
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        bloc1cps2.Fields(5) = StringUtil.ucasejc(bloc1cps2.Fields(5))
        bloc1cps2.Fields(6) = StringUtil.ucasejc(bloc1cps2.Fields(6))
        situcps2(cpsind).Fields(7) = StringUtil.ucasejc(situcps2(cpsind).Fields(7))
        If IsNumeric(situcps2(cpsind).Fields(14)) Then 'correction code zone tarifaire
            situcps2(cpsind).Fields(14) = CInt(situcps2(cpsind).Fields(14)).ToString("00")
        Else
            situcps2(cpsind).Fields(14) = "00"
        End If
        If IsNumeric(situcps2(cpsind).Fields(12)) Then 'correction code conventionnel
            situcps2(cpsind).Fields(12) = CInt(situcps2(cpsind).Fields(12))
        Else
            situcps2(cpsind).Fields(12) = "0"
        End If
        If IsNumeric(situcps2(cpsind).Fields(15)) Then 'correction zone ik
            situcps2(cpsind).Fields(15) = CInt(situcps2(cpsind).Fields(15)).ToString("00")
        Else
            situcps2(cpsind).Fields(15) = "00"
        End If
        If IsNumeric(situcps2(cpsind).Fields(16)) Then 'correction code agrement
            situcps2(cpsind).Fields(16) = CInt(situcps2(cpsind).Fields(16))
        Else
            situcps2(cpsind).Fields(16) = "0"
        End If
    End Sub


    ''' <summary>
    ''' Loads the practitioner's coding and teleservice options from the praticien row of
    ''' identtableprat into module-wide flags. With no row, CCAM and NGAP are on and the rest off;
    ''' with a row, null columns default to CCAM, NGAP, STS and STS automatic assistance on,
    ''' executant and information display off. modeTLA is read from the general section of tcecini
    ''' and forced off for a fixed list of specialties.
    ''' </summary>
    Sub ChargementOptionsPraticien()
        Dim rs As DAO.Recordset
        rs = bdd.OpenRecordset("select * from praticien where idps =" & identtableprat, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs.EOF Then
            gestionCCAM = True
            gestionNGAP = True
            gestionExecutant = False
            utilisationSTS = False
            STSassistanceAuto = False
            STSaffichageInformation = False
            PSutilisationSTS = False
            traiterretours = False
        Else
            If IsDBNull(rs.Fields("gestionCCAM").Value) Then
                gestionCCAM = True
            Else
                gestionCCAM = rs.Fields("gestionCCAM").Value
            End If
            If IsDBNull(rs.Fields("gestionNGAP").Value) Then
                gestionNGAP = True
            Else
                gestionNGAP = rs.Fields("gestionNGAP").Value
            End If
            If IsDBNull(rs.Fields("gestionExecutant").Value) Then
                gestionExecutant = False
            Else
                gestionExecutant = rs.Fields("gestionExecutant").Value
            End If
            If IsDBNull(rs.Fields("utilisationSTS").Value) Then
                utilisationSTS = True
                PSutilisationSTS = True
            Else
                utilisationSTS = rs.Fields("utilisationSTS").Value
                PSutilisationSTS = rs.Fields("utilisationSTS").Value
            End If
            If IsDBNull(rs.Fields("STSassistanceAuto").Value) Then
                STSassistanceAuto = True
            Else
                STSassistanceAuto = rs.Fields("STSassistanceAuto").Value
            End If
            If IsDBNull(rs.Fields("STSaffichageinformation").Value) Then
                STSaffichageInformation = False
            Else
                STSaffichageInformation = rs.Fields("STSaffichageinformation").Value
            End If
            Dim nomAppl As String = "general"
            Dim keyTLA As String = "TLA"
            modeTLA = GetPrivateProfileint(nomAppl, keyTLA, 0, tcecini)

            ' The specialty tested here is the praticien row's own, not the card situation's.
            Select Case rs.Fields("specialite").Value
                Case 6, 18, 19, 36, 37, 38, 44, 45, 74, 76, 78
                    modeTLA = False
            End Select

            traiterretours = rs.Fields("traiterretours").Value
        End If
        ' determineplafondmtm runs whether or not the row was found, after all flags are set.
        determineplafondmtm()
        rs.Close()
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Gives the current specialty its own complementary conventions: when mutuelles4 has no row
    ''' for it, every generic row (specialty null or 0 and no typepresta) is copied with its
    ''' specialty set to the current one. Each field is copied by name except numero. Existing
    ''' specialty rows are not touched here.
    ''' </summary>
    Sub chargermutuellesspecialite()
        Dim rsa As DAO.Recordset
        Dim snapcaisse As DAO.Recordset
        Dim musql As String
        Dim ctrl As Object
        musql = "select * from mutuelles4 where specialite=" & situcps(situec).Fields(13)
        snapcaisse = bdd.OpenRecordset(musql, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If snapcaisse.EOF And snapcaisse.EOF Then
            'on copie la base standard
            snapcaisse.Close()
            snapcaisse = Nothing
            musql = "select * from mutuelles4 where (specialite is null or specialite=0) and (typepresta is null or typepresta='')"
            snapcaisse = bdd.OpenRecordset(musql, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
            If snapcaisse.EOF And snapcaisse.BOF Then
                MsgBox("Pas de complémentaires dans le standard. Il est recommandé d'importer la base de reference")
            Else
                MsgBox("Recopie des conventions complémentaires standard pour votre spécialité")
                musql = "select * from mutuelles4 where specialite=" & situcps(situec).Fields(13)
                rsa = bdd.OpenRecordset(musql, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                Do While Not snapcaisse.EOF
                    rsa.AddNew()
                    For Each ctrl In snapcaisse.Fields
                        If ctrl.Name <> "numero" Then
                            rsa.Fields(ctrl.Name).Value = snapcaisse.Fields(ctrl.Name).Value
                        End If
                    Next
                    rsa.Fields("specialite").Value = situcps(situec).Fields(13)
                    rsa.Update(, False)
                    snapcaisse.MoveNext()
                Loop
                rsa.Close()
                rsa = Nothing
            End If
            snapcaisse.Close()
            snapcaisse = Nothing
        Else
            snapcaisse.Close()
            snapcaisse = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Checks that the card is still usable and returns True to go on. passerTestCPS set to 1 in
    ''' the general section of tcecini skips the check, and status 3 passes directly. Status 1 fails
    ''' at once; any other status asks for the PIN again, rereads the card, and fails if no
    ''' situation is selected afterwards or the holder name changed.
    ''' </summary>
    Public Function verifierStatutCps() As Boolean
        Dim passerTest As Integer
        Dim nomAppl As String = "general"
        Dim cleTest As String = "passerTestCPS"
        passerTest = GetPrivateProfileint(nomAppl, cleTest, 0, tcecini)
        If passerTest = 1 Then
        Else
            Dim statutCps As TLSi_AssertionLibrary.AssertionFactory.CPS_Status = ServiceCommon.getCPS_Status()
            If statutCps = 3 Then
            Else
                If statutCps = 1 Then
                    MsgBox("Erreur la carte CPS n'est pas présente dans le lecteur ou la communication avec le lecteur a été perdue")
                    MsgBox("ATTENTION !! Vous DEVEZ relire votre carte CPS : ou bien passez en mode désynchronisé !!")
                    Return False
                End If
                Cursor.Current = Cursors.WaitCursor
                ' The upper-cased name is captured before the reread so a swapped card can be
                ' detected by comparing names afterwards.
                Dim nomAvantLecture As String = StringUtil.ucasejc(bloc1cps.Fields(5))
                codepin = vbNullChar
                interface_librairie.demanderCodePinSimple()
                interface_librairie.lire_carte_ps_interface()
                Cursor.Current = Cursors.Default
                If Not cpspresente Or situec = 0 Then
                    MsgBox("Erreur carte CPS : relisez la carte puis enregistrez à nouveau la feuille de soins")
                    MsgBox("ATTENTION !! Vous DEVEZ relire votre carte CPS : ou bien passez en mode désynchronisé !!")
                    Return False
                End If
                If situec <> 0 And StringUtil.ucasejc(bloc1cps.Fields(5)) <> nomAvantLecture Then
                    MsgBox("Erreur la carte CPS a été échangée : vérifiez puis enregistrez à nouveau la feuille de soins")
                    MsgBox("ATTENTION !! Vous DEVEZ relire votre carte CPS : ou bien passez en mode désynchronisé !!")
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns True when the care sheet date falls within durval months of datepreminstall, a month
    ''' counting as 30.45 days. t18 rows for context 1 and specialty 0 or this one come sorted by
    ''' specialty descending, so a specialty row wins over the generic one. Example: durval 6 gives
    ''' 182.7 days, so a sheet 182 days after installation counts and one 183 days after does not.
    ''' </summary>
    Public Function recemmentinstalle(dateFeuilleDeSoins As String) As Boolean
        Dim resultat As Boolean = False
        Dim musql As String
        Dim rs As DAO.Recordset
        musql = "select * from t18 where contexte=1 and (specialite=0 or specialite=" & situcps(situec).Fields(13).PadLeft(2, "0"c) & ") order by specialite desc"
        rs = bdd.OpenRecordset(musql, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If rs.EOF And rs.BOF Then
        Else
            If IsDate(datepreminstall) Then
                If IsDate(dateFeuilleDeSoins) Then
                    If DateDiff(DateInterval.Day, CDate(datepreminstall), CDate(dateFeuilleDeSoins)) < 30.45 * zerorsinull(rs.Fields("durval")) Then resultat = True
                End If
            End If
        End If
        rs.Close()
        rs = Nothing
        Return resultat
    End Function

    ''' <summary>
    ''' Same rule as recemmentinstalle, using context 2 rows and dateinstallsm as the start date.
    ''' </summary>
    Public Function sousmedicalisee(dateFeuilleDeSoins As String) As Boolean
        Dim resultat As Boolean = False
        Dim musql As String
        Dim rs As DAO.Recordset
        musql = "select * from t18 where contexte=2 and (specialite=0 or specialite=" & situcps(situec).Fields(13).PadLeft(2, "0"c) & ") order by specialite desc"
        rs = bdd.OpenRecordset(musql, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If rs.EOF And rs.BOF Then
        Else
            If IsDate(dateinstallsm) Then
                If IsDate(dateFeuilleDeSoins) Then
                    If DateDiff(DateInterval.Day, CDate(dateinstallsm), CDate(dateFeuilleDeSoins)) < 30.45 * zerorsinull(rs.Fields("durval")) Then resultat = True
                End If
            End If
        End If
        rs.Close()
        rs = Nothing
        Return resultat
    End Function

End Module
End Namespace
