' Translates a received ARL return file through the Fisisv32 library and records it as one
' reception row in rsarl plus one rsARL2 row per structure the translation yields. For each
' structure it looks up the sent lot in ENVOI_LOT, retrying with a looser query when the first
' finds nothing. It then updates the lot's state, acceptance and ARL fields, raises processing
' errors for negative codes, and flags the lot's invoices in stockage_DES. FISISV_TraduireARL must
' run before the FISISV_RecupStruct loop, which reads structures by increasing index until the
' library stops returning 31. Option Compare Text makes the string comparisons and Select Case
' below case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO.Compression
Imports System.Web.Services.Protocols
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Xml.Serialization
Imports ADODB
Imports Teleservices.Fisisv32
Imports Teleservices.Mediametrie_dll
Imports TLSi_AssertionLibrary2
Imports VB = Microsoft.VisualBasic
Imports VBRUN = Microsoft.VisualBasic.Compatibility

Namespace ZenveLio
Partial Module Transmit
    '******************************************************************************************************************
    'TRAITEMENT DES fichiers retours (ARL)
    '******************************************************************************************************************
    Public Function traiterARL(ByRef rsarl As DAO.Recordset, ByRef rsARL2 As DAO.Recordset, ByRef myBloc30 As Teleservices.Structures_publiques_services.SSVBloc, ByVal pFile As String, ByVal pCodeBal As String, ByVal pPathName As String) As Boolean

        ' myBloc30 supplies the data to translate. pCodeBal and pFile are stored as-is on the
        ' reception row. pPathName is used for the size check, deletion, messages, logs and
        ' setCheminFinalFichier. rsarl and rsARL2 are written through AddNew and read back through
        ' MoveLast, so both must be open and updatable.
        Dim Bloc30Buffer As String
        Dim iRet As Integer
        Dim iP1 As Integer
        Dim iP2 As Integer
        Dim iP3 As Integer
        Dim p1 As Integer
        Dim sBuffer As String
        Dim sSQL As String
        Dim rsLot As DAO.Recordset
        Dim rsLot2 As DAO.Recordset
        Dim sMessageErreur As String
        Dim Bloc As Teleservices.Structures_publiques_services.SSVBloc
        ' iFactureSSV is declared once for the whole function, so it keeps its value from one
        ' retrieved structure to the next unless one of the five handled codes sets it again.
        Dim iFactureSSV As Integer

        ' The block is flattened to a string and its length passed, because FISISV_TraduireARL
        ' takes a buffer and a size rather than the structure.
        Bloc30Buffer = InterfaceSSV.SSVBloc2Buffer(myBloc30)
        iRet = Teleservices.Fisisv32.FISISV_TraduireARL(Bloc30Buffer, Len(Bloc30Buffer))
        ' Only a return of 64768 skips error trapping; any other value goes to TrapSSVError, and
        ' processing continues only when that call returns False.
        If iRet <> 64768 Then
            If Teleservices.Fisisv32.TrapSSVError(iRet, -1, "") Then
                ' The counter is incremented on this failure path too, so a file that cannot be
                ' translated still counts as treated.
                iARLTraites = iARLTraites + 1
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                ' An empty file is deleted on the spot, while a non-empty file that fails
                ' translation is kept and the user is only advised to delete it. Either way the
                ' function returns False and nothing has been written to rsarl yet.
                If TailleFichier(pPathName) = 0 Then
                    VB.MsgBox("Le fichier retour " & pPathName & " est vide. Ceci est probablement du à la perte d'une pièce jointe lors de l'acheminement du message original par votre fournisseur internet." & vbCrLf & vbCrLf & _
                    "Ce fichier va être supprimé automatiquement par TransCAM.", MsgBoxStyle.Information, "TransCAM")
                    DetruireFichier(pPathName)
                Else
                    VB.MsgBox("Le fichier retour " & pPathName & " n'a pas pu être traduit. Ceci est probablement du à la perte d'une partie de la pièce jointe lors de l'acheminement du message original par votre fournisseur internet." & vbCrLf & "Il est fortement conseillé de supprimer ce fichier.", MsgBoxStyle.Exclamation, "TransCAM")
                End If
                Return False
            End If
        End If

        ' From here the translation succeeded, so the reception row is created before any lot is
        ' examined; its key is needed by every ARL row below.
        iARLTraites = iARLTraites + 1
        rsarl.AddNew()
        rsarl.Fields("REC_CODEBAL").Value = pCodeBal
        rsarl.Fields("REC_NOM_FICHIER").Value = pFile
        Try
            ' setCheminFinalFichier may throw; the exception is reported through erreur with the
            ' path and stack trace, and the function stops with False before the new row is
            ' updated.
            rsarl.Fields("REC_CHEMIN_FICHIER").Value = setCheminFinalFichier(pPathName)
        Catch ex As Exception
            sMessageErreur = "Erreur dans le traitement du fichier : " & pPathName & vbCrLf & _
                ex.Message & vbCrLf & _
                ex.StackTrace
            erreur(sMessageErreur)
            Return False
        End Try
        ' Date and time are concatenated as text and left to the field's own conversion, giving
        ' today's date, a space and the current time.
        rsarl.Fields("REC_DATE_RECEPT").Value = VB.Today & " " & VB.TimeOfDay ' Date et heure réception fichier retour
        ' After Update the new row is read back with MoveLast to get REC_CODE, which becomes
        ' ARL_CODE_RECEPTION on each ARL row. This relies on the new row being the last one in
        ' rsarl.
        rsarl.Update(1, False)
        rsarl.MoveLast()
        iP1 = rsarl.Fields("REC_CODE").Value

        ' Enregistrement des lots de l'ARL
        iP2 = 0
        ' Structures are fetched by index iP2 starting at 0. A return of 31 means one was copied
        ' into sBuffer and the loop goes on, and -4 ends the loop normally. Anything else is
        ' trapped and returns False, leaving the reception row and any ARL rows already saved in
        ' place.
        Do
            ' The buffer is filled with 32000 spaces because the library writes into a
            ' preallocated string of the length it is given.
            sBuffer = Space(32000)
            ret = Teleservices.Fisisv32.FISISV_RecupStruct(iP2, sBuffer, 32000)
            If ret <> 31 And ret <> -4 Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                ret = TrapSSVError(ret, -1, "")
                Return False
            End If
            If ret = 31 Then
                Bloc = InterfaceSSV.SSVBuffer2Bloc(sBuffer)
                ' An empty row is added and saved first so that ARL_CODE is assigned, then
                ' reopened with Edit so that iP3 is known before the lot is updated. The edit
                ' stays pending until the last Update of this iteration.
                rsARL2.AddNew()
                rsARL2.Update(1, False)
                rsARL2.MoveLast()
                rsARL2.Edit()
                iP3 = rsARL2.Fields("ARL_CODE").Value
                rsARL2.Fields("ARL_CODE_RECEPTION").Value = iP1
                ' Remplir les différentes infos de l'ARL
                rsARL2.Fields("ARL_NUMERO").Value = VB.Val(Bloc.Fields(0))
                If Len(Bloc.Fields(1)) > 0 Then rsARL2.Fields("ARL_DATE_CREATION").Value = DateSSVToDateDB(Bloc.Fields(1))
                rsARL2.Fields("ARL_TYPE_EMETTEUR").Value = VB.Val(Bloc.Fields(2))
                If Len(Bloc.Fields(3)) > 0 Then rsARL2.Fields("ARL_EMETTEUR").Value = Bloc.Fields(3)
                If Len(Bloc.Fields(4)) > 0 Then rsARL2.Fields("ARL_NO_DESTINATAIRE").Value = Bloc.Fields(4)
                rsARL2.Fields("ARL_NO_LOT").Value = VB.Val(Bloc.Fields(5))
                If Len(Bloc.Fields(6)) > 0 Then rsARL2.Fields("ARL_DATE_RECEPT").Value = DateSSVToDateDB(Bloc.Fields(6))
                If Len(Bloc.Fields(7)) > 0 Then rsARL2.Fields("ARL_TYPE_CODE_TRAIT").Value = Bloc.Fields(7)
                ' The code is trimmed before the length test, so a field of blanks counts as no
                ' processing code; a missing code later means the lot was accepted.
                If Len(Trim(Bloc.Fields(8))) > 0 Then rsARL2.Fields("ARL_CODE_TRAIT").Value = Trim(Bloc.Fields(8))
                If Len(Bloc.Fields(9)) > 0 Then rsARL2.Fields("ARL_LIBELLE_TRAIT").Value = Bloc.Fields(9)
                ' Recherche du lot_envoyé associé à l'ARL
                If VB.Val(Bloc.Fields(5)) = 0 Then
                    ' Lot NULL a rechercher
                    sSQL = "SELECT DISTINCTROW ENVOI_LOT.ENV_CODE, ENVOI_LOT.NB_TRANS, ENVOI_LOT.ENV_CODE_ARL, ENVOI_LOT.ENV_DATE_ARL, " & _
                    "ENVOI_LOT.ENV_DATE_RECEPT_ARL, ENVOI_LOT.ENV_ARL_TYPE_EMET, ENVOI_LOT.ENV_ARL_EMETTEUR, ENVOI_LOT.ENV_ARL_NO_DEST, " & _
                   "ENVOI_LOT.ENV_ARL_NO_LOT, ENVOI_LOT.ENV_ETAT, ENVOI_LOT.ENV_ACCEPTE, ENVOI_LOT.ENV_DATE_ENVOI , ENVOI_LOT.ENV_IDENT_LOT , ENVOI_LOT.ENV_BLOC " & _
                      "From ENVOI_LOT " & _
                      "WHERE ( (ENVOI_LOT.ENV_ARL_EMETTEUR='" & Replace(Bloc.Fields(3), "'", "''") & "') AND (ENVOI_LOT.ENV_ARL_NO_LOT_DRE='" & Replace(Trim(Bloc.Fields(5)), "'", "''") & "') AND (ENVOI_LOT.ENV_ARL_NO_DEST='" & Replace(Trim(Bloc.Fields(4)), "'", "''") & "') AND ((ENVOI_LOT.ENV_ETAT)=1 Or (ENVOI_LOT.ENV_ETAT)=2 Or (ENVOI_LOT.ENV_ETAT)=3 Or (ENVOI_LOT.ENV_ETAT)=5 Or (ENVOI_LOT.ENV_ETAT)=6)) " & _
                      "ORDER BY ENVOI_LOT.ENV_CODE;"
                Else
                    ' With a non-zero lot number, the destination compared is Bloc.Fields(4)
                    ' without its first six characters (e.g. "ABCDEF123" becomes "123"), and type
                    ' and lot number are compared as numbers. The zero branch instead matches the
                    ' text column ENV_ARL_NO_LOT_DRE and the full trimmed destination. Both
                    ' restrict ENV_ETAT to 1, 2, 3, 5 or 6 and double apostrophes in text values.
                    sSQL = "SELECT DISTINCTROW ENVOI_LOT.ENV_CODE, ENVOI_LOT.NB_TRANS, ENVOI_LOT.ENV_CODE_ARL, ENVOI_LOT.ENV_DATE_ARL, " & _
                    "ENVOI_LOT.ENV_DATE_RECEPT_ARL, ENVOI_LOT.ENV_ARL_TYPE_EMET, ENVOI_LOT.ENV_ARL_EMETTEUR, ENVOI_LOT.ENV_ARL_NO_DEST, " & _
                    "ENVOI_LOT.ENV_ARL_NO_LOT, ENVOI_LOT.ENV_ETAT, ENVOI_LOT.ENV_ACCEPTE, ENVOI_LOT.ENV_DATE_ENVOI , ENVOI_LOT.ENV_IDENT_LOT , ENVOI_LOT.ENV_BLOC " & _
                      "From ENVOI_LOT " & _
                      "WHERE ( ((ENVOI_LOT.ENV_ARL_TYPE_EMET)=" & VB.Val(Bloc.Fields(2)) & ") AND ((ENVOI_LOT.ENV_ARL_EMETTEUR)='" & Replace(Bloc.Fields(3), "'", "''") & "') AND ((ENVOI_LOT.ENV_ARL_NO_DEST)='" & Replace(Mid(Bloc.Fields(4), 7), "'", "''") & "') AND ((ENVOI_LOT.ENV_ARL_NO_LOT)=" & VB.Val(Bloc.Fields(5)) & ") AND ((ENVOI_LOT.ENV_ETAT)=1 Or (ENVOI_LOT.ENV_ETAT)=2 Or (ENVOI_LOT.ENV_ETAT)=3 Or (ENVOI_LOT.ENV_ETAT)=5 Or (ENVOI_LOT.ENV_ETAT)=6)) " & _
                      "ORDER BY ENVOI_LOT.ENV_CODE;"
                End If
                ' Rows are ordered by ENV_CODE and only the current record is updated, so when
                ' several sent lots match, the one with the lowest ENV_CODE receives the ARL.
                rsLot = base_envoi.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
                Log("Deuxième sélection nécessaire lors du rapprochement LOTS/ARL")
                ' The fallback loosens the match. Without a lot number it drops the destination
                ' condition; with one it compares against ENV_ARL_NO_DEST_2 instead of
                ' ENV_ARL_NO_DEST.
                If rsLot.EOF Then
                    ' On a pas trouvé le lot correspondant ... second essai !!
                    rsLot.Close()
                    rsLot = Nothing
                    If VB.Val(Bloc.Fields(5)) = 0 Then
                        ' on essaye sans destinataire
                        sSQL = "SELECT DISTINCTROW ENVOI_LOT.ENV_CODE, ENVOI_LOT.NB_TRANS, ENVOI_LOT.ENV_CODE_ARL, ENVOI_LOT.ENV_DATE_ARL, " & _
                        "ENVOI_LOT.ENV_DATE_RECEPT_ARL, ENVOI_LOT.ENV_ARL_TYPE_EMET, ENVOI_LOT.ENV_ARL_EMETTEUR, ENVOI_LOT.ENV_ARL_NO_DEST, " & _
                        "ENVOI_LOT.ENV_ARL_NO_LOT, ENVOI_LOT.ENV_ETAT, ENVOI_LOT.ENV_ACCEPTE, ENVOI_LOT.ENV_DATE_ENVOI , ENVOI_LOT.ENV_IDENT_LOT , ENVOI_LOT.ENV_BLOC " & _
                          "From ENVOI_LOT " & _
                          "WHERE ((ENVOI_LOT.ENV_ARL_EMETTEUR='" & Replace(Bloc.Fields(3), "'", "''") & "') AND (ENVOI_LOT.ENV_ARL_NO_LOT_DRE='" & Replace(Trim(Bloc.Fields(5)), "'", "''") & "') AND ((ENVOI_LOT.ENV_ETAT)=1 Or (ENVOI_LOT.ENV_ETAT)=2 Or (ENVOI_LOT.ENV_ETAT)=3 Or (ENVOI_LOT.ENV_ETAT)=5 Or (ENVOI_LOT.ENV_ETAT)=6 )) " & _
                          "ORDER BY ENVOI_LOT.ENV_CODE;"
                    Else
                        ' on essaye avec le destinataire secondaire
                        sSQL = "SELECT DISTINCTROW ENVOI_LOT.ENV_CODE, ENVOI_LOT.NB_TRANS, ENVOI_LOT.ENV_CODE_ARL, ENVOI_LOT.ENV_DATE_ARL, " & _
                        "ENVOI_LOT.ENV_DATE_RECEPT_ARL, ENVOI_LOT.ENV_ARL_TYPE_EMET, ENVOI_LOT.ENV_ARL_EMETTEUR, ENVOI_LOT.ENV_ARL_NO_DEST, " & _
                        "ENVOI_LOT.ENV_ARL_NO_LOT, ENVOI_LOT.ENV_ETAT, ENVOI_LOT.ENV_ACCEPTE, ENVOI_LOT.ENV_DATE_ENVOI , ENVOI_LOT.ENV_IDENT_LOT , ENVOI_LOT.ENV_BLOC " & _
                          "From ENVOI_LOT " & _
                          "WHERE (((ENVOI_LOT.ENV_ARL_TYPE_EMET)=" & VB.Val(Bloc.Fields(2)) & ") AND ((ENVOI_LOT.ENV_ARL_EMETTEUR)='" & Replace(Bloc.Fields(3), "'", "''") & "') AND ((ENVOI_LOT.ENV_ARL_NO_DEST_2)='" & Replace(Mid(Bloc.Fields(4), 7), "'", "''") & "') AND ((ENVOI_LOT.ENV_ARL_NO_LOT)=" & VB.Val(Bloc.Fields(5)) & ") AND ((ENVOI_LOT.ENV_ETAT)=1 Or (ENVOI_LOT.ENV_ETAT)=2 Or (ENVOI_LOT.ENV_ETAT)=3 Or (ENVOI_LOT.ENV_ETAT)=5 Or (ENVOI_LOT.ENV_ETAT)=6 )) " & _
                          "ORDER BY ENVOI_LOT.ENV_CODE;"
                    End If
                    ' rsLot is replaced by the second query. If that also returns nothing, the ARL
                    ' row is saved without ARL_LOT_MAJ and only a log line records the failed
                    ' match.
                    rsLot = base_envoi.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
                    Log("Deuxième sélection nécessaire lors du rapprochement LOTS/ARL")
                End If
                If rsLot.EOF Then
                    Log("Erreur de rapprochement lot " & Bloc.Fields(5) & " de l'émetteur " & Bloc.Fields(3) & " et ARL  " & pPathName)
                Else
                    ' On a trouvé le lot correspondant
                    Log("Rapprochement lot " & rsLot.Fields("env_code").Value & "/" & Bloc.Fields(5) & " de l'émetteur " & Bloc.Fields(3) & " et ARL " & pPathName)
                    ' trans_nbarl counts the ARL structures that were matched to a lot.
                    trans_nbarl = trans_nbarl + 1
                    rsARL2.Fields("ARL_LOT_MAJ").Value = True
                    rsLot.Edit()
                    ' Mise à jour du statut du lot dans la table envoi_lot
                    ' Le statut indiqué est "ARL recu" à moins que l'ARL signale une erreur de type Lot créé depuis 90 ou plus ou 
                    ' lot posté de plus de 2 jours. Dans ce cas le statut est "A traiter manuellement" car la caisse a quand même reçu le lot !!!
                    ' 04/10/04 ajout d'un controle sur les erreurs 5001 et 5002 ... remplace cet état par "a traiter manuellement"
                    If (Teleservices.fonctionsCommunes.videsinull(rsARL2.Fields("ARL_CODE_TRAIT")) = "") Then
                        rsLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ARLRECU
                    ElseIf Left(rsARL2.Fields("ARL_CODE_TRAIT").Value, 4) = "5001" Or _
                        Left(rsARL2.Fields("ARL_CODE_TRAIT").Value, 4) = "5002" Then
                        ' Codes beginning with 5001 or 5002 move the lot to manual treatment. A
                        ' lot-level error is raised with invoice number 0 instead of a rejection
                        ' message.
                        rsLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ATRAITERMANUELLEMENT
                        sMessageErreur = "Ce lot a reçu un ARL négatif de type 5001 (Lot créé depuis plus de 90 jours) ou 5002 (Lot postdaté de plus de 2 jours). Le traitement de ce lot doit se poursuivre manuellement. L'état de ce lot est maintenant 'A traiter manuellement'."
                        TransGenererErreurTraitement(0, rsLot.Fields("ENV_CODE").Value, "Ce lot a reçu un ARL négatif de type 5001 ou 5002", sMessageErreur, System.DBNull.Value, System.DBNull.Value, System.DBNull.Value, "", "", "")
                    Else
                        rsLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ARLRECU
                    End If
                    rsLot.Fields("ENV_DATE_ARL").Value = DateSSVToDateDB(Bloc.Fields(1)) ' Date de création de l'ARL
                    ' The reception time set here is also copied to every invoice of the lot
                    ' below, so they all share one timestamp.
                    rsLot.Fields("ENV_DATE_RECEPT_ARL").Value = Now() ' Date réception de l'ARL
                    rsLot.Fields("ENV_CODE_ARL").Value = iP3 ' Code ARL

                    ' This uses the same trimmed test as ARL_CODE_TRAIT: ENV_ACCEPTE is set only
                    ' for a blank code and is otherwise left unchanged.
                    If Len(Trim(Bloc.Fields(8))) = 0 Then
                        rsLot.Fields("ENV_ACCEPTE").Value = True
                    Else
                        ' This check overrides the state chosen above. With iNbMaxTransLot at 3
                        ' and NB_TRANS at 3 (null counts as 0), a rejected lot becomes
                        ' ETATLOT_ATRAITERMANUELLEMENT and the user is told to send paper
                        ' duplicates. With NB_TRANS at 2 the state stays as set above and the user
                        ' is told to delete and rebatch.
                        If NullDonneZero(rsLot.Fields("NB_TRANS")) >= iNbMaxTransLot Then
                            rsLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ATRAITERMANUELLEMENT
                            sMessageErreur = " Vous devez envoyer à votre caisse un duplicata papier des factures contenues dans ce lot."
                            TransGenererErreurTraitement(0, rsLot.Fields("ENV_CODE").Value, "Ce lot n'a toujours pas reçu d'ARL positif après " & NullDonneZero(rsLot.Fields("NB_TRANS")) & " transmissions.", sMessageErreur, System.DBNull.Value, System.DBNull.Value, System.DBNull.Value, "", "", "")
                        Else
                            sMessageErreur = "Vous devez supprimer ce lot et remettre en lot les factures qu'il contient."
                            TransGenererErreurTraitement(0, rsLot.Fields("ENV_CODE").Value, "Ce lot a reçu un ARL négatif.", sMessageErreur, System.DBNull.Value, System.DBNull.Value, System.DBNull.Value, "", "", "")
                        End If
                    End If

                    ' Maj des factures du lot 
                    sSQL = "SELECT DISTINCTROW stockage_des.SDES_CODE, stockage_DES.SDES_ARL, " & _
                    "stockage_DES.SDES_DATE_ARL, stockage_DES.SDES_ACCEPTEE, stockage_des.SDES_ANNULEE, stockage_des.SDES_ATRAITERMAN, stockage_DES.SDES_NO_LOT " & _
                          "From stockage_DES " & _
                          "WHERE (((stockage_DES.SDES_NO_LOT)=" & rsLot.Fields("ENV_CODE").Value & "));"
                    ' The invoice query is only built above and opened after the code is examined,
                    ' so iFactureSSV is settled before the invoices are scanned.
                    If (Not (Teleservices.fonctionsCommunes.videsinull(rsARL2.Fields("ARL_CODE_TRAIT")) = "")) Then
                        ' The five handled codes share one rule: the first nine characters of
                        ' ARL_LIBELLE_TRAIT are read with Val as the invoice number (e.g.
                        ' "000000123 DRE" gives 123). If the label contains DRE, a non-zero result
                        ' of DREassociee(123) replaces that number. Other codes leave iFactureSSV
                        ' unchanged.
                        Select Case Left(rsARL2.Fields("ARL_CODE_TRAIT").Value, 4)
                            Case "1002" ' Structure FSE incorrecte
                                iFactureSSV = VB.Val(Left(rsARL2.Fields("ARL_LIBELLE_TRAIT").Value, 9))
                                If (InStr(UCase(rsARL2.Fields("ARL_LIBELLE_TRAIT").Value), "DRE", CompareMethod.Text) > 0) Then
                                    p1 = DREassociee(iFactureSSV)
                                    If p1 <> 0 Then iFactureSSV = p1
                                End If
                                sMessageErreur = "Ce lot a reçu un ARL négatif de type 1002 (Structure FSE incorrecte). La facture incriminée a été annulée automatiquement. Vous devez imprimer et traiter cette facture manuellement."
                                TransGenererErreurTraitement(iFactureSSV, rsLot.Fields("ENV_CODE").Value, "Ce lot a reçu un ARL négatif de type 1002", sMessageErreur, System.DBNull.Value, System.DBNull.Value, System.DBNull.Value, "", "", "")
                            Case "2004" ' Fin de lot incorrecte
                                iFactureSSV = VB.Val(Left(rsARL2.Fields("ARL_LIBELLE_TRAIT").Value, 9))
                                If (InStr(UCase(rsARL2.Fields("ARL_LIBELLE_TRAIT").Value), "DRE", CompareMethod.Text) > 0) Then
                                    p1 = DREassociee(iFactureSSV)
                                    If p1 <> 0 Then iFactureSSV = p1
                                End If
                                sMessageErreur = "Ce lot a reçu un ARL négatif de type 2004 (Fin de lot incorrecte). La facture incriminée a été annulée automatiquement. Vous devez imprimer et traiter cette facture manuellement."
                                TransGenererErreurTraitement(iFactureSSV, rsLot.Fields("ENV_CODE").Value, "Ce lot a reçu un ARL négatif de type 2004", sMessageErreur, System.DBNull.Value, System.DBNull.Value, System.DBNull.Value, "", "", "")
                            Case "2500" ' FSE ou DRE avec déchiffrement impossible
                                iFactureSSV = VB.Val(Left(rsARL2.Fields("ARL_LIBELLE_TRAIT").Value, 9))
                                If (InStr(UCase(rsARL2.Fields("ARL_LIBELLE_TRAIT").Value), "DRE", CompareMethod.Text) > 0) Then
                                    p1 = DREassociee(iFactureSSV)
                                    If p1 <> 0 Then iFactureSSV = p1
                                End If
                                sMessageErreur = "Ce lot a reçu un ARL négatif de type 2500 (FSE ou DRE avec déchiffrement impossible). La facture incriminée a été annulée automatiquement. Vous devez imprimer et traiter cette facture manuellement."
                                TransGenererErreurTraitement(iFactureSSV, rsLot.Fields("ENV_CODE").Value, "Ce lot a reçu un ARL négatif de type 2500", sMessageErreur, System.DBNull.Value, System.DBNull.Value, System.DBNull.Value, "", "", "")
                            Case "2501" ' FSE ou DRE avec chiffrement erroné
                                iFactureSSV = VB.Val(Left(rsARL2.Fields("ARL_LIBELLE_TRAIT").Value, 9))
                                If (InStr(UCase(rsARL2.Fields("ARL_LIBELLE_TRAIT").Value), "DRE", CompareMethod.Text) > 0) Then
                                    p1 = DREassociee(iFactureSSV)
                                    If p1 <> 0 Then iFactureSSV = p1
                                End If
                                sMessageErreur = "Ce lot a reçu un ARL négatif de type 2501 (FSE ou DRE avec chiffrement erroné). La facture incriminée a été annulée automatiquement. Vous devez imprimer et traiter cette facture manuellement."
                                TransGenererErreurTraitement(iFactureSSV, rsLot.Fields("ENV_CODE").Value, "Ce lot a reçu un ARL négatif de type 2501", sMessageErreur, System.DBNull.Value, System.DBNull.Value, System.DBNull.Value, "", "", "")
                            Case "3002" ' CPS en opposition
                                iFactureSSV = VB.Val(Left(rsARL2.Fields("ARL_LIBELLE_TRAIT").Value, 9))
                                If (InStr(UCase(rsARL2.Fields("ARL_LIBELLE_TRAIT").Value), "DRE", CompareMethod.Text) > 0) Then
                                    p1 = DREassociee(iFactureSSV)
                                    If p1 <> 0 Then iFactureSSV = p1
                                End If
                                ' For 3002 the message only advises manual treatment, while the
                                ' other four codes say it must be done; every call passes the
                                ' lot's ENV_CODE with the invoice number.
                                sMessageErreur = "Ce lot a reçu un ARL négatif de type 3002 (CPS en opposition). La facture incriminée a été annulée automatiquement. Il est conseillé d'imprimer et de traiter cette facture manuellement."
                                TransGenererErreurTraitement(iFactureSSV, rsLot.Fields("ENV_CODE").Value, "Ce lot a reçu un ARL négatif de type 3002", sMessageErreur, System.DBNull.Value, System.DBNull.Value, System.DBNull.Value, "", "", "")
                        End Select
                    End If
                    ' Every invoice whose SDES_NO_LOT equals the lot's ENV_CODE is marked as
                    ' having an ARL. The one whose SDES_CODE equals iFactureSSV is also flagged as
                    ' cancelled and for manual treatment.
                    rsLot2 = base_envoi.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
                    Do While Not rsLot2.EOF
                        ' ARL_FSE_MAJ is set inside the loop, so it becomes True only when the lot
                        ' has at least one invoice row.
                        rsARL2.Fields("ARL_FSE_MAJ").Value = True
                        rsLot2.Edit()
                        If rsLot2.Fields("SDES_CODE").Value = iFactureSSV Then
                            rsLot2.Fields("SDES_ANNULEE").Value = True
                            rsLot2.Fields("SDES_ATRAITERMAN").Value = True
                        End If
                        rsLot2.Fields("SDES_ARL").Value = True 'Positionnement du flag ARL recu
                        ' The date comes from the lot's pending edit, that is the Now() value
                        ' assigned above, since rsLot is not updated until after this loop.
                        rsLot2.Fields("SDES_DATE_ARL").Value = rsLot.Fields("ENV_DATE_RECEPT_ARL").Value 'Date reception ARL
                        ' Invoices are marked accepted only when the ARL carries no processing
                        ' code; otherwise SDES_ACCEPTEE keeps its value.
                        If Len(Trim(Bloc.Fields(8))) = 0 Then
                            rsLot2.Fields("SDES_ACCEPTEE").Value = True
                        End If
                        rsLot2.Update(1, False)
                        rsLot2.MoveNext()
                    Loop
                    ' The lot is saved only after all its invoices, so its state, dates and
                    ' ENV_CODE_ARL are committed together at the end of this branch.
                    rsLot.Update(1, False)
                    rsLot2.Close()
                    rsLot2 = Nothing
                End If
                ' rsLot is closed whether or not a lot matched, and then the pending ARL row is
                ' saved, so each retrieved structure leaves one rsARL2 row.
                rsLot.Close()
                rsLot = Nothing
                rsARL2.Update(1, False)
            End If
            ' The index also advances on the -4 return, but the loop condition then ends the scan.
            iP2 = iP2 + 1
        Loop While ret = 31
        ' True means every structure was retrieved and recorded, whether or not each one matched a
        ' lot.
        Return True
    End Function
End Module
End Namespace
