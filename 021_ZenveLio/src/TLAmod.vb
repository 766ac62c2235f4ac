' Identifies the TLA in the reader and registers it in the TLA table with its FSE numbering
' header. It decides, from the praticien's specialty and the TLA's functional type, which TLA
' functions a praticien may use. It loads stored invoices into the TLA and, on return of visit,
' unloads beneficiaries, PdT invoices and TLA invoices back into the database. Reader calls return
' a status, after which FISISV_RecupStruct fetches numbered structures into a GroupeSV, most lists
' being read until it returns -4. Module-level counters are zeroed by TLA_RetourVisite, raised by
' the unload routines and read for its summary.
Option Compare Text

Imports Teleservices

Namespace ZenveLio
Module TLAmod
    ''' <summary>
    ''' Result of TLA_ConfigTLA for one TLA and of TLA_Config for all non-deleted ones. Only
    ''' TLA_Config can yield eConfigTLA_130_140, when both an SV13 and an SV14 identification are
    ''' registered.
    ''' </summary>
    Public Enum eConfigTLA
        eConfigTLA_NADA
        eConfigTLA_130
        eConfigTLA_130_140
        eConfigTLA_140
    End Enum

    ' Classes
    Public Class fseStructure
        ' Structure TLA héritée du S.72
        Public s72 As New GroupeSV

        ''' <summary>
        ''' Filled by TLA_RechercheOrgadest from the régime, caisse and centre fields of s72. When
        ''' empty, TLA_RecupererFactures sends "000" instead, and TLA_StockerFacturesBdd stores the
        ''' invoice cancelled and flagged for manual handling.
        ''' </summary>
        Public orgadest As String
        ''' <summary>
        ''' Stored as SDES_CENTREINFO, or as "000" when empty. An empty value also triggers the
        ''' manual-handling flag in TLA_StockerFacturesBdd.
        ''' </summary>
        Public centreInfo As String
        ''' <summary>
        ''' Code of the stockage_des row created for this invoice by TLA_StockerFacturesBdd. It
        ''' stays at its default 0 when that TLA invoice number already exists and the invoice is
        ''' skipped. TLA_StockerBlocsFacturesBdd, gererFSETLA and savfse2035 all use it as their
        ''' key.
        ''' </summary>
        Public noStockage As Integer

        ' Structures FSE récupérées en tant qu'impression
        Public groupesFse As New List(Of GroupeSV)
        ''' <summary>
        ''' Parallel to groupesFse: entry n is the value FISISV_RecupStruct returned for group n.
        ''' TLA_StockerFacturesBdd uses this value as the group type (6, 1110, 1130, 1310).
        ''' </summary>
        Public typeGroupesFse As New List(Of Integer)
    End Class

    Private Const TLA_TITRE As String = "TransCAM - Identification TLA"
    ''' <summary>
    ''' Written into SDES_ETAT_TLA when an invoice comes back from the TLA. Loading writes 1, which
    ''' is what TLA_DechargerFacturesPdT selects, and an invoice returned with no result is set back
    ''' to 0.
    ''' </summary>
    Public Const TLA_ETAT_DECHARGEE As Short = 2
    ''' <summary>
    ''' Passed to every FISISV_TLA_IdentifierTLA call in this module.
    ''' </summary>
    Public Const TLA_VERSIONCDC As String = "SV140700"


    ''' <summary>
    ''' Counters shown in the return-of-visit summary. TLA_RetourVisite zeroes them all and the
    ''' unload routines increment them. The error paths of those routines set their own counters
    ''' back to 0, so a failed step reports 0 rather than a partial count.
    ''' </summary>
    Private TLA_RetourVisite_fse_pdt_secur As Integer
    Private TLA_RetourVisite_fse_pdt_part_secur As Integer
    Private TLA_RetourVisite_dre_pdt_secur As Integer
    Private TLA_RetourVisite_dre_pdt_part_secur As Integer
    Private TLA_RetourVisite_fse_tla_secur As Integer
    Private TLA_RetourVisite_dre_tla_secur As Integer
    Private TLA_RetourVisite_fse_pdt_a_recharger As Integer
    Private TLA_RetourVisite_dre_pdt_a_recharger As Integer
    Private TLA_RetourVisite_beneficiaires As Integer

    ' Double les apostrophes d'une valeur texte insérée dans une requête SQL
    Private Function ProtegerSQL(ByVal valeur As String) As String
        ' Doubles each apostrophe so the value stays inside a quoted SQL literal; for example l'an
        ' becomes l''an. Numeric values are concatenated into the queries without it.
        Return Replace(valeur, "'", "''")
    End Function

    ' Analyse le TLA inséré dans le lecteur et renvoie son type
    ' Renvoie 0 en cas d'erreur
    Function TLA_LireType() As Integer
        Dim l As Integer
        Dim res As String
        Dim buffer As New GroupeSV

        ' A 1024 return gets one retry after a wait. Any other error goes to TrapSSVError and the
        ' function returns 0.
        l = FISISV_TLA_IdentifierTLA(G_resVitale, TLA_VERSIONCDC)
        If l = 1024 Then
            Wait(tempsattentelongapreslecteur)
            Log("Erreur 1024 dans FISISV_TLA_IdentifierTLA dans liretype")
            l = FISISV_TLA_IdentifierTLA(G_resVitale, TLA_VERSIONCDC)
        End If

        Wait(tempsattentelongapreslecteur)

        If l = 0 Then
            ' Récupérer le type fonctionnel du TLA
            res = New String(CChar(" "), 1000)
            ' Structure 0 holds the TLA identification. Its field 3 is the functional type, which
            ' TLA_LibelleTypeFonctionnel labels for 1 to 4 and which callers also test for 5.
            l = FISISV_RecupStruct(0, res, 1000)
            buffer.SupprimerChamps()
            buffer.Buffer = res

            ' When FORCAGE_DEBUG/typeTLA is non-zero in the ini file, an input box lets the user
            ' replace the type, with the read value offered as the default.
            If GetPrivateProfileint("FORCAGE_DEBUG", "typeTLA", 0, tcecini) <> 0 Then
                buffer.Champ(3) = InputBox("FORCAGE : entrez le type de TLA" & vbCrLf & "[Défaut : " & buffer.Champ(3) & "]", "FORCAGE", buffer.Champ(3))
            End If

            ' Val gives 0 for a non-numeric field, so an unreadable type returns the same value as
            ' an identification error.
            Return CInt(Val(buffer.Champ(3)))
        Else
            TrapSSVError(l)
            Return 0
        End If
    End Function

    ' Analyse le TLA inséré dans le lecteur, vérifie la config, s'il/la lectrice qui l'utilise est autorisé à le faire compte tenu de sa spécialité
    ' Renvoie un entier : 0 si pas autorisé, plus grand que 0 : autorisé
    ' 1 signifie TLA 1.4 utilisable
    ' 2 signifie que pas de restriction
    Function TLA_FonctionsAutorisees(idprat As Integer, bAvecVerifTLA As Boolean, bAvecVerifPraticien As Boolean) As Short
        Dim res As Short
        Dim typePS As String
        Dim l As Integer
        Dim buff As String
        Dim buffer As New GroupeSV

        ' Returns 0 at once when TLA mode is off. With bAvecVerifTLA it also returns 0 when
        ' TLA_Verifier finds no registered TLA matching the one in the reader.
        If modeTLA = False Then
            Return 0
        End If

        If bAvecVerifTLA Then
            If TLA_Verifier() = 0 Then
                Return 0
            End If
        End If

        Dim rs As DAO.Recordset

        ' Vérifier que le praticien est autorisé à utiliser les TLA
        rs = bdd.OpenRecordset("select specialite from praticien where idps = " & idprat, , DAO.RecordsetTypeEnum.dbOpenDynaset)
        ' A missing praticien row gives 0. The ini key general/toutTLA overrides the specialty
        ' rules with 2 for any existing praticien.
        If rs.EOF = True Then
            ' Problème avec le praticien en paramètre
            res = 0
        ElseIf GetPrivateProfileint("general", "toutTLA", 0, tcecini) <> 0 Then
            ' Utilisation de tout TLA avec tous les praticiens
            res = 2
        Else
            ' The double negation reduces to: specialite is one of 06, 18, 19, 36, 37, 38, 44, 45,
            ' 74 or 76, or is 78; all of these give 0. Specialty 21 gives 2, and any other
            ' specialty is classified through dettypps.
            Dim specialite As Object = rs.Fields("specialite").Value
            If Not (Not specialite = "06" _
            AndAlso Not specialite = "18" _
            AndAlso Not specialite = "19" _
            AndAlso Not specialite = "36" _
            AndAlso Not specialite = "37" _
            AndAlso Not specialite = "38" _
            AndAlso Not specialite = "44" _
            AndAlso Not specialite = "45" _
            AndAlso Not specialite = "74" _
            AndAlso Not specialite = "76") _
            OrElse specialite = "78" _
            Then
                res = 0
            ElseIf specialite = "21" Then
                ' Centre de santé : toujours ok
                res = 2
            Else
                ' dettypps turns the numeric specialty into a letter. H and B give 0, A gives 2, R
                ' gives 1, and any other letter gives 0. TLA_AfficherInfo labels 1 as "everything
                ' except PdT functions" and 2 as "all".
                typePS = dettypps(CShort(rs.Fields("specialite").Value))
                Select Case typePS
                    Case "H" ' Non authentifié, ne peut pas passer
                        res = 0
                    Case "A" ' Auxilliaire médical, passe toujours
                        res = 2
                    Case "B" ' Pharmacien, ne peut PAS passer
                        res = 0
                    Case "R" ' Médecin, peut passer, avec 1.4 peut passer en 1.4, en 1.3 ne peut pas passer en 1.4
                        res = 1
                    Case Else
                        res = 0
                End Select
            End If
        End If

        rs.Close()
        rs = Nothing

        ' Skipped when res is already 0. The TLA is identified again here, with the same single
        ' 1024 retry, and its structure 0 is re-read. An identification error forces 0.
        If bAvecVerifPraticien And res > 0 Then
            ' Vérifier que la lectrice en cours de fonctionnement est autorisée à utiliser les TLA
            l = FISISV_TLA_IdentifierTLA(G_resVitale, TLA_VERSIONCDC)
            If l = 1024 Then
                Wait(tempsattentelongapreslecteur)
                Log("Erreur " & l & " lors de FISISV_TLA_IdentifierTLA")
                l = FISISV_TLA_IdentifierTLA(G_resVitale, TLA_VERSIONCDC)
            End If

            Wait(tempsattentelongapreslecteur)

            If l = 0 Then
                buff = New String(CChar(" "), 1000)
                l = FISISV_RecupStruct(0, buff, 1000)
                buffer.SupprimerChamps()
                buffer.Buffer = buff

                If GetPrivateProfileint("FORCAGE_DEBUG", "typeTLA", 0, tcecini) <> 0 Then
                    buffer.Champ(3) = InputBox("FORCAGE : entrez le type de TLA" & vbCrLf & "[Défaut : " & buffer.Champ(3) & "]", "FORCAGE", buffer.Champ(3))
                End If

                ' The TLA functional type narrows the specialty result. Type 1 keeps only 1, types
                ' 2 and 5 keep only 2, type 3 keeps either, type 4 gives 0, and other values leave
                ' res unchanged. Example: a praticien classed R (1) with a type 2 TLA ends with 0,
                ' while class A (2) with a type 3 TLA stays 2.
                Select Case (Val(buffer.Champ(3)))
                    Case 1
                        If res <> 1 Then res = 0
                    Case 2
                        If res <> 2 Then res = 0
                    Case 3

                    Case 4
                        res = 0
                    Case 5
                        If res <> 2 Then res = 0
                End Select
            Else
                TrapSSVError(l, , "TLA_FonctionsAutorisees")
                res = 0
            End If
        End If

        Return res
    End Function

    Function TLA_CreerNouveau() As Integer
        Dim rs As DAO.Recordset
        Dim l As Integer
        Dim buffer As New GroupeSV

        ' Returns 0 once the TLA is registered, a TrapTLAError code when it is refused, or the
        ' TrapSSVError result when it cannot be identified at all.
        l = FISISV_TLA_IdentifierTLA(G_resVitale, TLA_VERSIONCDC)
        Log("FISISV_TLA_IdentifierTLA l = " & l & " Res = " & G_resVitale & " CDC = " & TLA_VERSIONCDC)

        ' The code treats 61569 as a reader that cannot read TLAs. It treats 61522 as a TLA whose
        ' FSE header is not initialised, and offers to set that header here.
        If l = 61569 Then
            ' Le lecteur connecté ne semble pas pouvoir lire les TLA
            MsgBox("Impossible de prendre en compte ce TLA : " & vbCrLf & "le lecteur connecté ne semble pas être un lecteur TLA.", MsgBoxStyle.Exclamation, TLA_TITRE)
            Return TrapTLAError.TRAPTLA_MAUVAIS_LECTEUR
        ElseIf l = 61522 Then
            ' Proposes one above the highest header stored in the TLA table. With a highest header
            ' of 7, the range shown is [008000001-008999999].
            Dim entete = TLA_RechercherEnteteNoFseMax()
            If MsgBox("L'entête FSE n'a pas été initialisée sur ce TLA." & vbCrLf & vbCrLf & _
                      "Voulez-vous attribuer à ce TLA la tranche de " & vbCrLf & _
                      "numérotation [" & entete.ToString("000") & "000001-" & entete.ToString("000") & "999999] ?", _
                      MsgBoxStyle.Question Or MsgBoxStyle.YesNo, TLA_TITRE) = MsgBoxResult.Yes Then
                ' Builds a group of type 200 whose single field is a fixed prefix followed by the
                ' three-digit header, the same input TLA_DefinirTrancheFSE sends. The input zone
                ' is opened, completed and then loaded, in that order.
                buffer.SupprimerChamps()
                buffer.TypeDeGroupe = 200

                buffer.AjouterChamp(Chr(&H0) & Chr(&H0) & Chr(&HA0) & Chr(&H5) & Chr(&H80) & Chr(&H3) & entete.ToString("000"))
                l = FISISV_TLA_CommencerZoneEntree()
                TrapSSVError(l)
                l = FISISV_TLA_CompleterZoneEntree(buffer.Buffer, CInt(buffer.Taillebuffer))
                TrapSSVError(l)
                l = FISISV_TLA_ChargerDonneesTLA(G_resVitale)
                TrapSSVError(l)
                ' On success the TLA is identified again, so that structure 0 read below is its
                ' identification with the new header, not the load's answer.
                If l <> 0 Then
                    MsgBox("TransCAM n'a pas pu initialiser l'entête FSE sur ce TLA." & vbCrLf _
                           & "Essayez de procéder à cette initialisation manuellement." & vbCrLf _
                           & vbCrLf & "Il est conseillé d'utiliser la valeur : " & entete.ToString("000"), MsgBoxStyle.Exclamation, TLA_TITRE)
                    Return TrapTLAError.TRAPTLA_ENTETENUMFSE_NONINITIALISEE
                End If
                l = FISISV_TLA_IdentifierTLA(G_resVitale, TLA_VERSIONCDC)
            Else
                Return TrapTLAError.TRAPTLA_ENTETENUMFSE_NONINITIALISEE
            End If
        End If

        ' While identification has still not succeeded, it is retried with G_resCPS. A 65315 or
        ' 61697 there moves on to G_resCPSGalss, and 61697 again goes back to G_resVitale. A
        ' remaining 1024 gets one last try after a busy loop of 10000 DoEvents.
        If l <> 0 Then
            l = FISISV_TLA_IdentifierTLA(G_resCPS, TLA_VERSIONCDC)
            Log("FISISV_TLA_IdentifierTLA2 l = " & l & " Res = " & G_resCPS & " CDC = " & TLA_VERSIONCDC)

            If l = 65315 Or l = 61697 Then
                l = FISISV_TLA_IdentifierTLA(G_resCPSGalss, TLA_VERSIONCDC)
                Log("FISISV_TLA_IdentifierTLA3 l = " & l)
                If l = 61697 Then
                    l = FISISV_TLA_IdentifierTLA(G_resVitale, TLA_VERSIONCDC)
                    Log("FISISV_TLA_IdentifierTLA5 l = " & l)
                End If
            End If

            If l = 1024 Then
                For i As Integer = 1 To 10000
                    Application.DoEvents()
                Next
                Log("Erreur 1024 sur FISISV_TLA_IdentifierTLA")
                l = FISISV_TLA_IdentifierTLA(G_resVitale, TLA_VERSIONCDC)
                Log("FISISV_TLA_IdentifierTLA4 l = " & l)
            End If
        End If

        ' Structure 0 fields used below: 0 identification, 1 software version, 2 serial number, 3
        ' functional type, 4 FSE header, and 5 the count stored as nbreIdentFact.
        If l = 0 Then
            ' Le TLA inséré dans le lecteur est un TLA 1.40
            Dim buff As String = New String(CChar(" "), 1000)
            l = FISISV_RecupStruct(0, buff, 1000)
            buffer.SupprimerChamps()
            buffer.Buffer = buff

            ' When the serial is empty, or FORCAGE_DEBUG/ForcageSerieMemeSiPasVide is 1, a
            ' non-zero FORCAGE_DEBUG/SerieTLA replaces the serial with that key's text. The text
            ' is cut to the length GetPrivateProfileString returns. TLA_Verifier,
            ' TLA_IdentifierCourant and TLA_RecupererNoSerie apply the same override, so
            ' registration and later lookups see the same serial.
            If buffer.Champ(2) = "" Or GetPrivateProfileint("FORCAGE_DEBUG", "ForcageSerieMemeSiPasVide", 0, tcecini) = 1 Then
                If GetPrivateProfileint("FORCAGE_DEBUG", "SerieTLA", 0, tcecini) <> 0 Then
                    Dim buffer2 As String = Space(255)
                    l = GetPrivateProfileString("FORCAGE_DEBUG", "SerieTLA", "", buffer2, 255, tcecini)
                    buffer.Champ(2) = Microsoft.VisualBasic.Left(buffer2, l)
                End If
            End If

            If Len(Trim(buffer.Champ(2))) = 0 Then
                MsgBox("Impossible de prendre en compte ce TLA : " & vbCrLf & "Son numéro de série n'est pas défini.", MsgBoxStyle.Exclamation, TLA_TITRE)
                Return TrapTLAError.TRAPTLA_SERIETLA_NONDEFINI
            Else
                ' Vérifier si le logiciel lecteur a changé
                rs = bdd.OpenRecordset("select * from TLA where supprime = false and numeroSerie = '" & ProtegerSQL(buffer.Champ(2)) & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                ' Only non-deleted rows count. A serial already registered with a different
                ' identification or software version is refused as changed reader software; an
                ' exact match is refused as already configured.
                If (rs.EOF = False) Then
                    If rs.Fields("identTLA").Value <> buffer.Champ(0) Or _
                        rs.Fields("versionLogiciel").Value <> buffer.Champ(1) Then
                        MsgBox("Le logiciel lecteur de ce TLA a changé." & vbCrLf & "Vous devez supprimer l'ancien TLA de votre système " & vbCrLf & "avant d'ajouter le nouveau.", MsgBoxStyle.Exclamation, TLA_TITRE)
                        Return TrapTLAError.TRAPTLA_LOGICIEL_CHANGE
                    Else
                        MsgBox("Un TLA avec le même numéro de série (" & buffer.Champ(2) & ") a déjà été configuré.", MsgBoxStyle.Exclamation, TLA_TITRE)
                        Return TrapTLAError.TRAPTLA_TLA_DEJA_CONFIGURE
                    End If
                Else
                    ' Vérifier si la tranche de numérotation FSE est déjà attribuée à un autre TLA
                    Dim enteteNumeroFse As String = Val(Trim(buffer.Champ(4)))
                    ' enteteNumeroFse holds Val's result as text without leading zeros (header 008
                    ' becomes 8), so it goes unquoted into the query and is padded back to three
                    ' digits in the message. This check has no supprime filter, so a range stays
                    ' taken after its TLA is marked deleted.
                    rs = bdd.OpenRecordset("select * from TLA where enteteNumeroFse = " & enteteNumeroFse, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If (rs.EOF = False) Then
                        MsgBox("Impossible de prendre en compte ce TLA : " & vbCrLf & _
                               "La tranche de numérotation [" & enteteNumeroFse.PadLeft(3, "0"c) & "000001-" & enteteNumeroFse.PadLeft(3, "0"c) & "999999]" & vbCrLf _
                               & "est déjà utilisée par un autre TLA.", MsgBoxStyle.Exclamation, TLA_TITRE)
                        Return TrapTLAError.TRAPTLA_ENTETENUMFSE_DEJA_ATTRIBUE
                    End If

                    ' Vérifications pour l'utilisation du TLA avec TransCAM
                    If Left(buffer.Champ(0), 4) < "SV13" Then
                        ' Text comparison on the first four characters of the identification:
                        ' anything sorting below SV13 is refused and nothing is stored.
                        MsgBox("Impossible de prendre en compte ce TLA : " & vbCrLf & "Cette version de TransCAM nécessite un TLA de version 1.40 ou supérieure.", MsgBoxStyle.Exclamation, TLA_TITRE)
                        Return TrapTLAError.TRAPTLA_VERSIONLOGICIEL_INSUFFISANTE
                    ElseIf Left(buffer.Champ(0), 4) < "SV14" Then
                        MsgBox("La version du logiciel de ce TLA est inférieure à 1.40." & vbCrLf _
                               & vbCrLf & "TransCAM peut utiliser ce TLA, mais il ne vous sera pas possible de " & vbCrLf _
                               & "réaliser des Demandes de Remboursement Electroniques (DRE)." & vbCrLf _
                               & vbCrLf & "Nous vous recommandons d'effectuer la mise à jour de votre TLA" & vbCrLf _
                               & "en version 1.40. Contactez le fournisseur de votre matériel" & vbCrLf _
                               & "pour savoir comment effectuer cette mise à jour.", MsgBoxStyle.Exclamation, TLA_TITRE)
                    End If

                    ' The new row is added through the header-query recordset, which is empty at
                    ' this point, so the insert goes into the TLA table. enteteNumeroFse is stored
                    ' as a number.
                    rs.AddNew()
                    rs.Fields("identTLA").Value = buffer.Champ(0)
                    rs.Fields("versionLogiciel").Value = buffer.Champ(1)
                    rs.Fields("numeroSerie").Value = buffer.Champ(2)
                    rs.Fields("typeFonct").Value = buffer.Champ(3)
                    rs.Fields("enteteNumeroFse").Value = Val(Trim(buffer.Champ(4)))
                    rs.Fields("nbreIdentFact").Value = buffer.Champ(5)
                    rs.Update()
                    rs.Close()
                    rs = Nothing
                    Return 0
                End If
            End If
        Else
            Return TrapSSVError(l)
        End If
    End Function

    Function TLA_RechercherEnteteNoFseMax() As Short
        Dim rs As DAO.Recordset

        ' Deleted TLAs are included, so their ranges are never proposed again. An aggregate query
        ' returns a row even on an empty table, so the EOF branch is only a guard. With headers 3
        ' and 7 stored, the result is 8.
        rs = bdd.OpenRecordset("select max(enteteNumeroFse) as MAXFSE from TLA", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If (rs.EOF = True) Then
            TLA_RechercherEnteteNoFseMax = 1
        Else
            TLA_RechercherEnteteNoFseMax = NullDonneZero(rs.Fields("MAXFSE")) + 1
        End If

        rs.Close()
        rs = Nothing
    End Function

    Sub TLA_Supprimer(notla As Integer)
        Dim rs As DAO.Recordset
        ' Marks the row as deleted rather than removing it. Queries filtering on supprime = false
        ' then ignore it, while the header checks still see its range. An unknown code changes
        ' nothing.
        rs = bdd.OpenRecordset("select * from tla where codeTLA = " & notla, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If (rs.EOF = False) Then
            rs.Edit()
            rs.Fields("supprime").Value = True
            rs.Update()
        End If
        rs.Close()
        rs = Nothing

    End Sub

    ' Indique si le TLA inséré dans le lecteur est configuré ou peut être configuré. Renvoie le code TLA en cas de succès
    Function TLA_Verifier() As Integer
        Dim res As String
        Dim l As Integer
        Dim rs As DAO.Recordset
        Dim buffer As New GroupeSV

        ' Returns the codeTLA of the matching registered TLA, or 0 when TLA mode is off or any
        ' check fails. Every failure except 1024 and 61569 is reported to the user.
        If modeTLA = False Then
            Return 0
        End If

        ' A fixed Wait(2) comes before the first reader call, followed by the usual single retry
        ' on 1024.
        Wait(2)

        l = FISISV_TLA_IdentifierTLA(G_resVitale, TLA_VERSIONCDC)
        If l = 1024 Then
            Wait(tempsattentelongapreslecteur)
            Log("Erreur 1024 lors de FISISV_TLA_IdentifierTLA dans verifier")
            l = FISISV_TLA_IdentifierTLA(G_resVitale, TLA_VERSIONCDC)
        End If

        Wait(tempsattentelongapreslecteur)

        If l <> 0 Then

            ' A 1024 that survives the retry and a 61569 both return 0 without a message, so a
            ' reader that is not a TLA is simply not treated as one.
            If l = 1024 Then
                ' Ne retourner pas de message d'erreur, le test se fera ailleurs, on se limite juste à ne pas considérer cette lectrice comme un TLA
            ElseIf l = 61569 Then
                ' Le lecteur connecté n'est pas un TLA
            ElseIf l = 61522 Then
                ' TLA non configuable (à cause de à la tranche de numérotation FSE)
                MsgBox("TransCAM ne peut pas prendre en compte ce TLA car son entête FSE n'a pas été initialisée.", _
                       MsgBoxStyle.Exclamation, TLA_TITRE)
            Else
                ' Erreur SESAM
                TrapSSVError(l)
                MsgBox("Impossible de prendre en compte ce TLA : une erreur SESAM-Vitale a été rencontrée.", MsgBoxStyle.Exclamation, TLA_TITRE)
            End If
            Return 0
        End If

        ' Vérifier si le TLA inséré dans le lecteur est un TLA identifiable TransCAM
        res = New String(CChar(" "), 1000)
        l = FISISV_RecupStruct(0, res, 1000)
        buffer.SupprimerChamps()
        buffer.Buffer = res

        If buffer.Champ(2) = "" Or GetPrivateProfileint("FORCAGE_DEBUG", "ForcageSerieMemeSiPasVide", 0, tcecini) = 1 Then
            If GetPrivateProfileint("FORCAGE_DEBUG", "SerieTLA", 0, tcecini) <> 0 Then
                Dim buffer2 As String = Space(255)
                l = GetPrivateProfileString("FORCAGE_DEBUG", "SerieTLA", "", buffer2, 255, tcecini)
                buffer.Champ(2) = Microsoft.VisualBasic.Left(buffer2, l)
            End If
        End If

        ' A registered TLA is accepted only if its identification, software version and FSE header
        ' still match the stored row. The header is compared numerically, so a field of 008
        ' matches a stored 8. On a match, its codeTLA is returned.
        rs = bdd.OpenRecordset("select * from TLA where supprime = false and numeroSerie = '" & ProtegerSQL(buffer.Champ(2)) & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If (rs.EOF = False) Then
            If rs.Fields("identTLA").Value <> buffer.Champ(0) Or _
                rs.Fields("versionLogiciel").Value <> buffer.Champ(1) Then
                ' Le logiciel lecteur de ce TLA a changé. Ne pas le prendre en compte et demander un ajout de TLA
                MsgBox("TransCAM ne peut pas prendre en compte ce TLA car le logiciel lecteur de ce TLA a changé.", _
                        MsgBoxStyle.Exclamation, TLA_TITRE)
                TLA_Verifier = 0
            Else
                ' Vérifier si la tranche de numérotation n'a pas été modifiée
                If (rs.Fields("enteteNumeroFse").Value <> Val(buffer.Champ(4))) Then
                    ' La tranche de numérotation a changé : interdire l'utilisation de ce TLA
                    MsgBox("TransCAM ne peut pas prendre en compte ce TLA car sa tranche de numérotation FSE a été modifiée depuis sa configuration.", _
                            MsgBoxStyle.Exclamation, TLA_TITRE)
                    TLA_Verifier = 0
                Else
                    TLA_Verifier = CInt(rs.Fields("codeTLA").Value)
                End If
            End If
        Else
            ' TLA non configuré, on ne le prend pas en compte
            MsgBox("TransCAM ne peut pas prendre en compte ce TLA car il n'a pas été configuré.", MsgBoxStyle.Exclamation, TLA_TITRE)
            TLA_Verifier = 0
        End If
        rs.Close()
        rs = Nothing
    End Function

    ' Afficher les informations relatives au bloc 140 sur le TLA connecté sur le lecteur
    Function TLA_AfficherInfo() As String
        Dim buffer As New GroupeSV
        Dim l As Integer
        Dim buff As String = ""
        Dim res As String = ""

        ' Returns an empty string when the TLA cannot be identified, after passing the error to
        ' TrapSSVError.
        l = FISISV_TLA_IdentifierTLA(G_resVitale, TLA_VERSIONCDC)
        TrapSSVError(l)
        If l <> 0 Then
            Return ""
        End If

        ' Récupérer les informations
        buff = New String(CChar(" "), 1000)
        l = FISISV_RecupStruct(0, buff, 1000)
        buffer.SupprimerChamps()
        buffer.Buffer = buff

        res = res & "Informations sur le TLA : " & vbCrLf
        res = res & vbTab & "Numéro d'identification du TLA : " & buffer.Champ(0) & vbCrLf
        res = res & vbTab & "Numéro de version du logiciel TLA : " & buffer.Champ(1) & vbCrLf
        res = res & vbTab & "Numéro de série : " & buffer.Champ(2) & vbCrLf
        res = res & vbTab & "Type fonctionnel : " & buffer.Champ(3)
        res = res & " (" & TLA_LibelleTypeFonctionnel(buffer.Champ(3)) & ")"
        res = res & vbCrLf
        Dim entete As Short = Val(buffer.Champ(4))
        ' The header is shown as its range: a field of 8 gives [008000001-008999999].
        res = res & vbTab & "Tranche de numérotation FSE : [" & buffer.Champ(4).PadLeft(3, "0"c) & "000001-" & buffer.Champ(4).PadLeft(3, "0"c) & "999999]" & vbCrLf
        res = res & vbTab & "Nombre de praticiens mémorisés : " & buffer.Champ(5) & vbCrLf

        ' Field 5 of structure 0 is the number of praticien structures that follow, numbered 1 to
        ' nofas. A structure whose read returns 0 or less is skipped.
        Dim nofas As Integer = CInt(Val(buffer.Champ(5)))

        For indice As Short = 1 To nofas
            buff = New String(CChar(" "), 1000)
            l = FISISV_RecupStruct(indice, buff, 1000)

            If l > 0 Then
                buffer.SupprimerChamps()
                buffer.Buffer = buff
                res = res & vbCrLf

                Dim rs As DAO.Recordset
                ' Fields 0 and 1 of a praticien structure are matched against noidentfac and
                ' cleidentfac. An unknown praticien is listed by position, without an
                ' allowed-functions line.
                rs = bdd.OpenRecordset("select * from praticien where noidentfac = '" & ProtegerSQL(buffer.Champ(0)) & "' and cleidentfac = '" & ProtegerSQL(buffer.Champ(1)) & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rs.EOF Then
                    res = res & "Praticien " & indice & " (" & buffer.Champ(0) & buffer.Champ(1) & ") : " & vbCrLf
                Else
                    res = res & rs.Fields("nomps").Value & " " & rs.Fields("prenomps").Value & " (" & buffer.Champ(0) & buffer.Champ(1) & ") : " & vbCrLf
                    ' Each call re-identifies the TLA through TLA_FonctionsAutorisees, and through
                    ' TLA_LireType for result 2, so the same TLA must stay inserted while the
                    ' report is built. Type 5 with full rights is shown as everything except TLA
                    ' invoices, consistent with TLA_RetourVisite skipping TLA invoices for type 5.
                    Select Case (TLA_FonctionsAutorisees(rs.Fields("idps").Value, False, True))
                        Case 2
                            If TLA_LireType() = 5 Then ' Sage-femme
                                res = res & vbTab & "Fonctions TLA autorisées  : Toutes sauf factures TLA" & vbCrLf
                            Else
                                res = res & vbTab & "Fonctions TLA autorisées  : Toutes" & vbCrLf
                            End If
                        Case 1
                            res = res & vbTab & "Fonctions TLA autorisées  : Toutes sauf fonctions PdT" & vbCrLf
                        Case 0
                            res = res & vbTab & "Fonctions TLA autorisées  : Aucune" & vbCrLf
                    End Select
                End If
                rs.Close()
                rs = Nothing

                ' Fields 2 to 6 and 8 to 10 of the praticien structure are listed. Field 7 is
                ' summed by TLA_CompterInfosStockees but not shown here.
                res = res & vbTab & "Données bénéficiaires stockées : " & buffer.Champ(2) & vbCrLf
                res = res & vbTab & "FSE créées sur le TLA : " & buffer.Champ(3) & vbCrLf
                res = res & vbTab & "FSE PdT (Poste de Travail) : " & buffer.Champ(4) & vbCrLf
                res = res & vbTab & "FSE PdT sécurisées : " & buffer.Champ(5) & vbCrLf
                res = res & vbTab & "FSE PdT partiellement sécurisées : " & buffer.Champ(6) & vbCrLf
                res = res & vbTab & "DRE PdT : " & buffer.Champ(8) & vbCrLf
                res = res & vbTab & "DRE PdT sécurisées : " & buffer.Champ(9) & vbCrLf
                res = res & vbTab & "DRE PdT partiellement sécurisées : " & buffer.Champ(10) & vbCrLf
            End If
        Next indice
        Return res
    End Function

    ' Configurer le tranche de numerotation FSE
    ' Si la tranche de numérotation est déjà utilisée par un TLA stocké dans TransCAM, cette technique n'est pas autorisée
    Sub TLA_DefinirTrancheFSE(ByRef tranche As Short)
        Dim l As Integer
        Dim buffer As New GroupeSV
        ' Writes the given header into the TLA with the same group-200 input as TLA_CreerNouveau.
        ' Each step's status goes to TrapSSVError, and a failed final load is also shown with the
        ' suggested value. tranche is not modified.
        buffer.SupprimerChamps()

        buffer.TypeDeGroupe = 200

        buffer.AjouterChamp(Chr(&H0) & Chr(&H0) & Chr(&HA0) & Chr(&H5) & Chr(&H80) & Chr(&H3) & tranche.ToString("000"))
        l = FISISV_TLA_CommencerZoneEntree()
        TrapSSVError(l)
        l = FISISV_TLA_CompleterZoneEntree(buffer.Buffer, CInt(buffer.Taillebuffer))
        TrapSSVError(l)
        l = FISISV_TLA_ChargerDonneesTLA(G_resVitale)
        TrapSSVError(l)
        If l <> 0 Then
            MsgBox("TransCAM n'a pas pu initialiser l'entête FSE sur ce TLA." & vbCrLf _
                   & "Essayez de procéder à cette initialisation manuellement." & vbCrLf _
                   & vbCrLf & "Il est conseillé d'utiliser la valeur : " & tranche.ToString("000"), MsgBoxStyle.Exclamation, TLA_TITRE)
        End If
    End Sub

    Function TLA_LibelleTypeFonctionnel(ByVal typefonct As String) As String
        ' Val converts the text, so " 3" and "3" get the same label. Any value outside 1 to 4,
        ' including 5, returns the original text unchanged.
        Select Case Val(typefonct)
            Case 1
                Return "Prescripteurs"
            Case 2
                Return "Auxilliaires Médicaux"
            Case 3
                Return "Prescripteurs & Auxilliaires Médicaux"
            Case 4
                Return "Pharmaciens"
        End Select
        Return typefonct
    End Function

    Function TLA_IdentifierCourant(ByRef nbFseTla As Integer) As Integer
        Dim idTLA As Integer
        Dim res As String
        Dim l As Integer
        Dim rs As DAO.Recordset = Nothing
        Dim buffer As New GroupeSV

        ' Returns the codeTLA whose identification, version, serial and header all match the
        ' inserted TLA, 0 when none matches, and -1 when the TLA cannot be identified or a runtime
        ' error occurs. nbFseTla receives the sum of field 3 over the praticien structures.
        nbFseTla = 0

        l = FISISV_TLA_IdentifierTLA(G_resVitale, TLA_VERSIONCDC)
        If l = 0 Then
            ' Le TLA inséré dans le lecteur est un TLA 1.40
            Dim buff As String = New String(CChar(" "), 1000)
            l = FISISV_RecupStruct(0, buff, 1000)
            buffer.SupprimerChamps()
            buffer.Buffer = buff

            If buffer.Champ(2) = "" Or GetPrivateProfileint("FORCAGE_DEBUG", "ForcageSerieMemeSiPasVide", 0, tcecini) = 1 Then
                If GetPrivateProfileint("FORCAGE_DEBUG", "SerieTLA", 0, tcecini) <> 0 Then
                    Dim buffer2 As String = Space(255)
                    l = GetPrivateProfileString("FORCAGE_DEBUG", "SerieTLA", "", buffer2, 255, tcecini)
                    buffer.Champ(2) = Microsoft.VisualBasic.Left(buffer2, l)
                End If
            End If

            ' From here on, any runtime error, including one while counting invoices below, jumps
            ' to L0. L0 shows the identification that was read and returns -1, even if the TLA row
            ' was already found.
            On Error GoTo L0
            rs = bdd.OpenRecordset("select * from tla where supprime = false and identTLA = '" & ProtegerSQL(buffer.Champ(0)) & "' and versionLogiciel = '" & ProtegerSQL(buffer.Champ(1)) & "' and numeroSerie = '" & ProtegerSQL(buffer.Champ(2)) & "' and enteteNumeroFse = " & Val(buffer.Champ(4)), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If rs.EOF Then
                idTLA = 0
                Log("TLA non trouvé : '" & buffer.Champ(0) & "' versionlog : '" & buffer.Champ(1) & "'  numeroSerie = '" & buffer.Champ(2) & "'  enteteNumeroFse = '" & Val(buffer.Champ(4)) & "'")
            Else
                idTLA = CInt(rs.Fields("codeTLA").Value)
            End If
            rs.Close()
            rs = Nothing

            ' Compter le nombre de factures total à charger dans le TLA
            If IsNumeric(buffer.Champ(5)) = True Then
                ' Non-numeric counts are ignored. With two praticien structures holding 4 and 2,
                ' nbFseTla ends at 6.
                Dim nombreStructures As UInteger = Convert.ToUInt32(buffer.Champ(5))

                For i As Integer = 1 To nombreStructures
                    l = FISISV_RecupStruct(i, buff, 1000)
                    buffer.SupprimerChamps()
                    buffer.Buffer = buff

                    If IsNumeric(buffer.Champ(3)) = True Then
                        nbFseTla = nbFseTla + Convert.ToUInt32(buffer.Champ(3))
                    End If
                Next
            End If
            Return idTLA
        End If

        Return -1
' Reached only through On Error; the normal paths return before this label.
L0:
        res = res + "Erreur : impossible d'identifier le TLA connecté, il a probablement renvoyé des informations incorrectes." & vbCrLf
        res = res + "Vous devez impérativement corrigez le paramétrage de ce TLA avant de l'utiliser." & vbCrLf & vbCrLf
        res = res + "Identification : " & buffer.Champ(0) & vbCrLf
        res = res + "Version logiciel : " & buffer.Champ(1) & vbCrLf
        res = res + "Numéro de série : " & buffer.Champ(2) & vbCrLf
        res = res + "Entête FSE : " & buffer.Champ(4) & vbCrLf
        MsgBox(res, MsgBoxStyle.Critical)
        Return -1
    End Function

    Function TLA_ConfigTLA(ByRef id As Integer) As eConfigTLA
        ' Looks up one row by codeTLA, with no supprime filter, and maps the first four characters
        ' of identtla to 130 or 140. An unknown code is logged and, like any other prefix, gives
        ' eConfigTLA_NADA.
        TLA_ConfigTLA = eConfigTLA.eConfigTLA_NADA
        Dim rs As DAO.Recordset
        rs = bdd.OpenRecordset("select * from TLA where codeTLA =" & id, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If (rs.EOF = False) Then
            If Left(UCase(rs.Fields("identtla").Value), 4) = "SV13" Then
                TLA_ConfigTLA = eConfigTLA.eConfigTLA_130
            End If
            If Left(UCase(rs.Fields("identtla").Value), 4) = "SV14" Then
                TLA_ConfigTLA = eConfigTLA.eConfigTLA_140
            End If
        Else
            Log("CONFIG TLA NON TROUVE : " & Trim(Str(id)))
        End If
        rs.Close()
        rs = Nothing
    End Function
    Function TLA_CompterInfosStockees() As Integer
        Dim l As Integer
        Dim res As String
        Dim buffer As New GroupeSV

        ' Only 61569 ends early, returning 0. Otherwise the total is field 3 plus field 7 of each
        ' praticien structure from 1 to field 5. Example: structures holding 3 and 1, then 2 and
        ' 0, give 6.
        l = FISISV_TLA_IdentifierTLA(G_resVitale, TLA_VERSIONCDC)
        If l = 61569 Then
            Return 0
        End If

        ' Calculer le volume de données stockées sur le TLA
        res = New String(CChar(" "), 1000)
        l = FISISV_RecupStruct(0, res, 1000)
        buffer.SupprimerChamps()
        buffer.Buffer = res

        Dim voldonnees As Integer = 0
        Dim nofas As Integer = CInt(Val(buffer.Champ(5)))

        For indice As Short = 1 To nofas
            res = New String(CChar(" "), 1000)
            l = FISISV_RecupStruct(indice, res, 1000)
            If l > 0 Then
                buffer.SupprimerChamps()
                buffer.Buffer = res
                voldonnees += Val(buffer.Champ(3))
                voldonnees += Val(buffer.Champ(7))
            End If
        Next indice
        Return voldonnees
    End Function
    Sub TLA_RetourVisite(nops As Integer, nofact As String, noserietla As String, bAvecSuppression As Boolean, regime As String, caisse As String, centre As String)

        Dim rs As DAO.Recordset
        ' The praticien row comes from identtableprat, not from nops. Its idps drives the rights
        ' checks, while nops, nofact and noserietla select what is unloaded.
        rs = bdd.OpenRecordset("select * from praticien where idps = " & identtableprat, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' All counters are reset before any unload, so the summary reports only this run.
        TLA_RetourVisite_fse_pdt_secur = 0
        TLA_RetourVisite_fse_pdt_part_secur = 0
        TLA_RetourVisite_dre_pdt_secur = 0
        TLA_RetourVisite_dre_pdt_part_secur = 0
        TLA_RetourVisite_fse_tla_secur = 0
        TLA_RetourVisite_dre_tla_secur = 0
        TLA_RetourVisite_fse_pdt_a_recharger = 0
        TLA_RetourVisite_dre_pdt_a_recharger = 0
        TLA_RetourVisite_beneficiaires = 0

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' enleve_vitale and benec = 0 run both before and after the unloads, which sit around
        ' TLA_TraiterUnBeneficiaire filling the shared VITALE structure.
        enleve_vitale()
        benec = 0
        chargerconstcommedroitsvitaleunquarante()
        Log("Démarrage de la procédure de retour visite TLA, PS =" & nofact & ", NoSérie=" & noserietla)
        ' Order: beneficiaries first, then PdT invoices only with full rights (2), then TLA
        ' invoices unless the TLA reports functional type 5. Each of these steps talks to the TLA
        ' again.
        TLA_DechargerDonneesBeneficiaires(nofact, bAvecSuppression)
        Log("TLA_DechargerDonneesBeneficiaires Fin")
        If TLA_FonctionsAutorisees(rs.Fields("idps").Value, False, True) = 2 Then
            Log("TLA_DechargerFacturesPdT")
            TLA_DechargerFacturesPdT(nops, nofact, noserietla, bAvecSuppression)
            Log("TLA_DechargerFacturesPdT fin")
        End If

        If TLA_LireType() <> 5 Then
            On Error GoTo 0
            TLA_DechargerFacturesTLA(nops, nofact, noserietla, bAvecSuppression, regime, caisse, centre)

        End If
        Log("Fin de la procédure de retour visite TLA")
        enleve_vitale()
        benec = 0
        initnoufds()
        System.Windows.Forms.Cursor.Current = vbnormal

        Dim strInfo As String = ""
        strInfo = "Traitement de retour visite terminé : " & vbCrLf & vbCrLf
        ' Rights are evaluated again for the summary, so the PdT lines appear under the same test
        ' that ran the PdT unload, as long as the same TLA is still inserted.
        If TLA_FonctionsAutorisees(rs.Fields("idps").Value, False, True) = 2 Then
            strInfo = strInfo & "FSE PdT signées : " & TLA_RetourVisite_fse_pdt_secur & vbCrLf
            strInfo = strInfo & "DRE PdT signées : " & TLA_RetourVisite_dre_pdt_secur & vbCrLf
            strInfo = strInfo & vbCrLf

            strInfo = strInfo & "FSE PdT pré-signées : " & TLA_RetourVisite_fse_pdt_part_secur & vbCrLf
            strInfo = strInfo & "DRE PdT pré-signées : " & TLA_RetourVisite_dre_pdt_part_secur & vbCrLf
            strInfo = strInfo & vbCrLf
        End If
        strInfo = strInfo & "FSE TLA signées : " & TLA_RetourVisite_fse_tla_secur & vbCrLf
        strInfo = strInfo & vbCrLf
        If TLA_FonctionsAutorisees(rs.Fields("idps").Value, False, True) = 2 Then
            strInfo = strInfo & "FSE PdT à recharger dans le TLA : " & TLA_RetourVisite_fse_pdt_a_recharger & vbCrLf
            strInfo = strInfo & "DRE PdT à recharger dans le TLA : " & TLA_RetourVisite_dre_pdt_a_recharger & vbCrLf
            strInfo = strInfo & vbCrLf
        End If
        strInfo = strInfo & "Données bénéficiaires : " & TLA_RetourVisite_beneficiaires & vbCrLf
        strInfo = strInfo & vbCrLf
        MsgBox(strInfo, MsgBoxStyle.Information, "TransCAM")
        rs.Close()
        rs = Nothing
    End Sub


    Sub TLA_DechargementBeneficiaires(nops As Integer, ByRef nofact As String, ByRef noserietla As String, ByRef bAvecSuppression As Boolean)

        ' Beneficiary-only counterpart of TLA_RetourVisite. It resets only the beneficiary
        ' counter, runs TLA_DechargerDonneesBeneficiaires with the given bAvecSuppression, and
        ' shows that single count.
        TLA_RetourVisite_beneficiaires = 0
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        enleve_vitale()
        benec = 0
        chargerconstcommedroitsvitaleunquarante()
        Log("Démarrage de la procédure de déchargement des bénéficiaires, PS =" & nofact & ", NoSérie=" & noserietla)
        TLA_DechargerDonneesBeneficiaires(nofact, bAvecSuppression)
        Log("Fin de la procédure de déchargement des bénéficiaires")
        enleve_vitale()
        benec = 0
        System.Windows.Forms.Cursor.Current = vbnormal

        Dim strInfo As String = ""
        strInfo = "Traitement de déchargement des bénéficiaires terminé : " & vbCrLf & vbCrLf
        strInfo = strInfo & "Données bénéficiaires : " & TLA_RetourVisite_beneficiaires & vbCrLf
        strInfo = strInfo & vbCrLf
        MsgBox(strInfo, MsgBoxStyle.Information, "TransCAM")
    End Sub

    Sub TLA_DechargerDonneesBeneficiaires(ByVal nofact As String, bAvecSuppression As Boolean)
        Dim l As Integer
        Dim infop As String
        Dim i As Short
        Dim indiceBenef As Short
        Dim buffer As New GroupeSV

        ' A runtime error outside the patient updates jumps to L1, which reports it and sets the
        ' beneficiary counter back to 0.
        On Error GoTo L1

        ' Asks the TLA to unload beneficiary data for praticien nofact, using the CPS and codepin.
        ' A 1024 is retried once after a busy loop of 10000 DoEvents. Any remaining error ends the
        ' routine after TrapSSVError.
        l = FISISV_TLA_DechargerBeneficiaires(G_resCPS, G_resVitale, codepin, nofact)
        If l = 1024 Then
            For j As Integer = 1 To 10000
                Application.DoEvents()
            Next
            l = FISISV_TLA_DechargerBeneficiaires(G_resCPS, G_resVitale, codepin, nofact)
        End If
        TrapSSVError(l, , "TLA_DechargerDonneesBeneficiaires")

        Wait(tempsattentelongapreslecteur)

        If l <> 0 Then
            ' Impossible de décharger ces informations
            Return
        End If

        ' The value FISISV_RecupStruct returns for structure 0 is compared with 40 to choose which
        ' constant set is loaded. The same 40 is accepted below, next to 101, as the start of an
        ' insured-person group.
        Const blocsalarie As Integer = 40

        i = 0
        ' Walks every structure until -4. Each structure whose group type is 101 or 40 starts one
        ' record, which TLA_TraiterUnBeneficiaire parses from that index. The outer index still
        ' advances one step at a time, so the record's other blocks are visited again here but
        ' ignored.
        Do
            infop = New String(CChar(" "), 32000)
            l = FISISV_RecupStruct(i, infop, 32000)

            If i = 0 Then
                ' Garde pour vérifier si c'est un professionnel ou un salarié
                If l = blocsalarie Then
                    chargerconstcommedroitsvitale()
                Else
                    chargerconstcommedroitsvitaleunquarante()
                End If
            End If

            If l <> -4 Then
                buffer.Buffer = infop

                If ((buffer.TypeDeGroupe = 101) Or (buffer.TypeDeGroupe = blocsalarie)) Then
                    Dim nombreStructures As Short = 0
                    ' One-element array whose slot 0 stays unused. TLA_TraiterUnBeneficiaire grows
                    ' it and fills it from index 1, returning the count in nombreStructures.
                    Dim donneesCompTLA(nombreStructures) As Structures_publiques_services.SSVBloc

                    If TLA_TraiterUnBeneficiaire(i, donneesCompTLA, nombreStructures) Then

                        ' Each parsed beneficiary with more than 10 fields is looked up in the
                        ' patient base: a match is updated, otherwise a patient is created.
                        ' VITALE_MODE_TLA is raised only around that step. On Error GoTo 0 lets a
                        ' failure there surface to the caller instead of L1, and L1 is restored
                        ' afterwards.
                        For indiceBenef = 1 To indbvit
                            On Error GoTo 0

                            ' Tester si le bénéficiaire existe déjà dans la base de données de TransCAM
                            If VITALE.benef(indiceBenef).FieldsCount > 10 Then
                                VITALE_MODE_TLA = True
                                If interface_librairie.rechercher_patient_vitale(indiceBenef) Then
                                    benec = 1

                                    Dim infosPatient As donnpatass
                                    infosPatient = interface_librairie.getInfosPatientBase()

                                    Log("Déchargement bénéficiaire : " & infosPatient.nomass & " " & infosPatient.prenomass & " (Mise à jour)")
                                    interface_librairie.misajour_patient(indiceBenef)

                                Else
                                    Log("Déchargement bénéficiaire : " & VITALE.benef(indiceBenef).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(indiceBenef).Fields(VITALE_PRENOM) & " (Création)")
                                    interface_librairie.creer_patient(indiceBenef)
                                End If
                                VITALE_MODE_TLA = False
                                interface_librairie.TLA_MAJ_DonneesComp(donneesCompTLA, nombreStructures)
                                On Error GoTo L1

                            End If
                        Next indiceBenef
                    End If
                    ' Counts one per insured-person group, not per beneficiary, and counts it even
                    ' when parsing failed.
                    TLA_RetourVisite_beneficiaires = TLA_RetourVisite_beneficiaires + 1

                End If

            End If
            i = i + 1
        Loop Until l = -4

        ' Before erasing, the CPS must still be present with a valid code. On -1 or -2 the jump
        ' reaches L1 with Err at 0, so no error is shown, but the counter is reset and nothing is
        ' erased. Patients already created or updated stay.
        If bAvecSuppression Then
            Wait(tempsattentelongapreslecteur)
            Select Case EchangeCPSok()
                Case -1
                    MsgBox("La CPS a été retirée du lecteur", MsgBoxStyle.Exclamation, "TransCAM")
                    GoTo L1
                Case -2
                    MsgBox("Impossible de prendre en compte le changement de CPS :" & vbCrLf & "Veuillez réintroduire la bonne carte", _
                           MsgBoxStyle.Exclamation, "TransCAM")
                    GoTo L1

            End Select

            ' Erases the beneficiary part (BEN) of the TLA for this praticien.
            l = FISISV_TLA_EffacerTLA(G_resCPS, G_resVitale, codepin, nofact, "BEN")
            Wait(tempsattentelongapreslecteur)
        Else
            MsgBox("ATTENTION : Pas d'effacement du TLA dans TLA_DechargerDonneesBeneficiaires")
        End If
        Exit Sub
L1:
        If Err.Number() <> 0 Then
            Dim sMessage As String

            sMessage = "Erreur rencontrée dans la fonction TLA_DechargerDonneesBeneficiaires"
            erreur(sMessage)
        End If
        TLA_RetourVisite_beneficiaires = 0
    End Sub

    Sub TLA_DechargerFacturesPdT(ByRef nops As Integer, ByRef nofact As String, ByRef noserietla As String, ByRef bAvecSuppression As Boolean)

        Dim l As Integer
        Dim buffer As New GroupeSV
        Dim bufferdre As New GroupeSV
        Dim buf As String
        Dim rsfse As DAO.Recordset
        Dim rsbloc As DAO.Recordset = Nothing
        Dim adresse_list(0) As Integer
        Dim idx_adresse_list As Integer

        ' All database changes here happen in one DAO transaction. It is committed only with
        ' bAvecSuppression and a valid CPS, just before the PdT part of the TLA is erased, and
        ' rolled back in every other outcome.
        UpgradeSupport.DAODBEngine_definst.BeginTrans()

        On Error GoTo L1

        ' Selects this praticien's non-cancelled invoices that are on this TLA serial and still in
        ' state 1, as written by chargerLesFacturesTLA.
        rsfse = bdd.OpenRecordset("select * from stockage_des where SDES_CODE_PRATICIEN = " & CStr(nops) & " and SDES_EMPLACEMENT_FACTURE = 'TLA' and SDES_ETAT_TLA = 1 and SDES_NO_SERIE_TLA = '" & ProtegerSQL(noserietla) & "' and SDES_ANNULEE = False", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        Do While rsfse.EOF = False
            ' Signed blocks of the invoice, in sfse_code order. Only blocks of group type 156 or
            ' 166, the kind stored when the invoice was loaded, are sent back to the TLA to fetch
            ' its result.
            rsbloc = bdd.OpenRecordset("select * from stockage_fse where SFSE_CODE_STOCK = " & rsfse.Fields("SDES_CODE").Value & " and SFSE_SIGNEE = true order by sfse_code", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

            Do While rsbloc.EOF = False

                buffer.Buffer = CStr(rsbloc.Fields("SFSE_SSVBLOC").Value)
                If buffer.TypeDeGroupe = 156 Or buffer.TypeDeGroupe = 166 Then

                    l = FISISV_TLA_CommencerZoneEntree()
                    l = FISISV_TLA_CompleterZoneEntree(buffer.Buffer, CInt(buffer.Taillebuffer))

                    ' One retry on 1024 after a busy loop. Any other non-zero status rolls back
                    ' the whole transaction and leaves without erasing anything.
                    l = FISISV_TLA_DechargerFacturesPdT(G_resCPS, G_resVitale, codepin, nofact)
                    If l = 1024 Then
                        For i As Integer = 1 To 10000
                            Application.DoEvents()
                        Next
                        l = FISISV_TLA_DechargerFacturesPdT(G_resCPS, G_resVitale, codepin, nofact)
                    End If
                    TrapSSVError(l, , "TLA_DechargerFacturesPdT")

                    Wait(tempsattentelongapreslecteur)

                    If l = 0 Then
                        buf = New String(CChar(" "), 32000)
                        l = FISISV_RecupStruct(0, buf, 32000)
                        ' The FISISV_RecupStruct return serves as the returned group type. 153 and
                        ' 163 are logged as secured FSE and DRE, 154 and 164 as partially secured
                        ' ones, and -4 means the TLA returned nothing for this invoice.
                        If l <> -4 Then

                            Select Case l
                                Case 153, 163
                                    buffer.Buffer = buf

                                    ' Both secured cases update the invoice the same way. The lot
                                    ' comes from field 1 in upper case, the TLA invoice number
                                    ' from field 3, the state becomes TLA_ETAT_DECHARGEE and the
                                    ' location PDT. SDES_TYPE_FSE is E here and D for the partial
                                    ' case.
                                    rsfse.Edit()

                                    ' Delete FSE in TransCAM
                                    Stockage.StockageSupprimerGroupe(bdd, "stockage",
                                    CInt(rsfse.Fields("sdes_code").Value), True, 0)

                                    ' Mettre à jour les données de la facture dans TransCAM
                                    rsfse.Fields("SDES_REGROUP_LOT").Value = UCase$(buffer.Champ(1))
                                    rsfse.Fields("SDES_NO_FACT_TLA").Value = Val(buffer.Champ(3))
                                    rsfse.Fields("SDES_ETAT_TLA").Value = TLA_ETAT_DECHARGEE
                                    rsfse.Fields("SDES_EMPLACEMENT_FACTURE").Value = "PDT"
                                    rsfse.Fields("SDES_TYPE_FSE").Value = "E"

                                    rsfse.Update()

                                    ' A new group 150 (for 153) or 160 (for 163) is built from
                                    ' fields 1 and 0, in that order, and appended as a signed
                                    ' block. It is neither 156 nor 166, so the block loop skips it
                                    ' if it reaches it.
                                    bufferdre.SupprimerChamps()

                                    If l = 153 Then ' DRE + FSE
                                        bufferdre.TypeDeGroupe = 150
                                        TLA_RetourVisite_fse_pdt_secur = TLA_RetourVisite_fse_pdt_secur + 1
                                        Log("Déchargement FSE PdT sécurisée : " & Val(buffer.Champ(3)))
                                    Else
                                        bufferdre.TypeDeGroupe = 160
                                        TLA_RetourVisite_dre_pdt_secur = TLA_RetourVisite_dre_pdt_secur + 1
                                        Log("Déchargement DRE PdT sécurisée : " & Val(buffer.Champ(3)))
                                    End If

                                    bufferdre.AjouterChamp(buffer.Champ(1))
                                    bufferdre.AjouterChamp(buffer.Champ(0))

                                    rsbloc.AddNew()
                                    rsbloc.Fields("SFSE_CODE_STOCK").Value = rsfse.Fields("SDES_CODE").Value
                                    rsbloc.Fields("SFSE_SIGNEE").Value = True
                                    rsbloc.Fields("SFSE_SSVBLOC").Value = Trim(bufferdre.Buffer)
                                    rsbloc.Update()

                                    idx_adresse_list = UBound(adresse_list, 1) + 1
                                    ReDim Preserve adresse_list(idx_adresse_list)
                                    adresse_list(idx_adresse_list) = rsfse.Fields("SDES_CODE").Value

                                Case 154, 164 ' Facture pas encore certifiée entièrement sur le TLA
                                    buffer.Buffer = buf

                                    rsfse.Edit()

                                    ' Delete FSE in TransCAM
                                    Stockage.StockageSupprimerGroupe(bdd, "stockage",
                                    CInt(rsfse.Fields("sdes_code").Value), True, 0)

                                    ' Mettre à jour les données de la facture dans TransCAM
                                    rsfse.Fields("SDES_REGROUP_LOT").Value = UCase$(buffer.Champ(1))
                                    rsfse.Fields("SDES_NO_FACT_TLA").Value = Val(buffer.Champ(3))
                                    rsfse.Fields("SDES_ETAT_TLA").Value = TLA_ETAT_DECHARGEE
                                    rsfse.Fields("SDES_EMPLACEMENT_FACTURE").Value = "PDT"
                                    rsfse.Fields("SDES_TYPE_FSE").Value = "D"

                                    rsfse.Update()

                                    If l = 154 Then ' DRE + FSE
                                        Log("Déchargement FSE PdT partiellement sécurisée : " & Val(buffer.Champ(3)))
                                        TLA_RetourVisite_fse_pdt_part_secur += 1
                                    Else
                                        Log("Déchargement DRE PdT partiellement sécurisée : " & Val(buffer.Champ(3)))
                                        TLA_RetourVisite_dre_pdt_part_secur += 1
                                    End If

                                    ' For a partial result, the returned structure itself is
                                    ' stored, trimmed, instead of a rebuilt group.
                                    rsbloc.AddNew()
                                    rsbloc.Fields("SFSE_CODE_STOCK").Value = rsfse.Fields("SDES_CODE").Value
                                    rsbloc.Fields("SFSE_SIGNEE").Value = True
                                    rsbloc.Fields("SFSE_SSVBLOC").Value = Trim(buf)
                                    rsbloc.Update()

                                    ' adresse_list grows by one entry per unloaded invoice; slot 0
                                    ' keeps its initial 0.
                                    idx_adresse_list = UBound(adresse_list, 1) + 1
                                    ReDim Preserve adresse_list(idx_adresse_list)
                                    adresse_list(idx_adresse_list) = rsfse.Fields("SDES_CODE").Value

                            End Select
                        Else
                            ' Pas de DRE/FSE 150/160 mais des blocs=>recréer et réutiliser la facture

                            rsfse.Edit()
                            ' No result: clearing the TLA state, serial and TLA number makes the
                            ' invoice loadable again. Its 156 and 166 blocks are purged so that a
                            ' new load stores fresh ones, and it is counted as to be reloaded.
                            rsfse.Fields("SDES_ETAT_TLA").Value = 0
                            rsfse.Fields("SDES_NO_SERIE_TLA").Value = ""
                            rsfse.Fields("SDES_NO_FACT_TLA").Value = 0
                            rsfse.Update()

                            ' Purger la facture partiellement déchargée
                            Stockage.StockageSupprimerGroupe(bdd, "stockage", CInt(rsfse.Fields("sdes_code").Value), True, 156)
                            Stockage.StockageSupprimerGroupe(bdd, "stockage", CInt(rsfse.Fields("sdes_code").Value), True, 166)

                            If buffer.TypeDeGroupe = 156 Then ' USUELLE
                                Log("FSE non sécurisée à recharger : " & rsfse.Fields("SDES_CODE").Value)
                                TLA_RetourVisite_fse_pdt_a_recharger += 1
                            Else
                                Log("DRE non sécurisée à recharger : " & rsfse.Fields("SDES_CODE").Value)
                                TLA_RetourVisite_dre_pdt_a_recharger += 1
                            End If
                        End If
                    Else
                        UpgradeSupport.DAODBEngine_definst.Rollback()
                        Exit Sub
                    End If
                End If
                rsbloc.MoveNext()
            Loop
            rsfse.MoveNext()
        Loop


        ' The CPS is checked before committing. A -1 or -2 jumps to L1, which rolls back and
        ' clears the PdT counters, so the database is unchanged and the TLA is not erased.
        If bAvecSuppression Then

            Select Case EchangeCPSok()
                Case -1
                    MsgBox("La CPS a été retirée du lecteur", MsgBoxStyle.Exclamation, "TransCAM")
                    GoTo L1
                Case -2
                    MsgBox("Impossible de prendre en compte le changement de CPS :" & vbCrLf & "vous devez saisir un code porteur valide",
                           MsgBoxStyle.Exclamation, "TransCAM")
                    GoTo L1

            End Select

            ' The commit comes before the erase, so the unloaded invoices are already in the
            ' database when FISISV_TLA_EffacerTLA runs. The erase gets one retry on 1024.
            UpgradeSupport.DAODBEngine_definst.CommitTrans()

            l = FISISV_TLA_EffacerTLA(G_resCPS, G_resVitale, codepin, nofact, "PDT")
            If l = 1024 Then
                For i As Integer = 1 To 10000
                    Application.DoEvents()
                Next
                l = FISISV_TLA_EffacerTLA(G_resCPS, G_resVitale, codepin, nofact, "PDT")
            End If

            Wait(tempsattentelongapreslecteur)
        Else
            ' Without suppression everything is rolled back, but the counters keep the values
            ' reached, so the summary still shows what was unloaded.
            MsgBox("ATTENTION : Pas d'effacement du TLA dans TLA_DechargerFacturesPdT")
            UpgradeSupport.DAODBEngine_definst.Rollback()
        End If

        rsfse.Close()
        rsfse = Nothing
        If rsbloc IsNot Nothing Then
            rsbloc.Close()
            rsbloc = Nothing
        End If

        Exit Sub
' Reached on a runtime error or from the CPS check. Err.Number tells the two apart, so only real
' errors are reported.
L1:
        If Err.Number() <> 0 Then
            Dim sMessage As String

            sMessage = "Erreur rencontrée dans la fonction TLA_DechargerFacturesPdT"
            erreur(sMessage)
        End If

        UpgradeSupport.DAODBEngine_definst.Rollback()
        TLA_RetourVisite_fse_pdt_a_recharger = 0
        TLA_RetourVisite_dre_pdt_a_recharger = 0
        TLA_RetourVisite_fse_pdt_secur = 0
        TLA_RetourVisite_dre_pdt_secur = 0
        TLA_RetourVisite_fse_pdt_part_secur = 0
        TLA_RetourVisite_dre_pdt_part_secur = 0

    End Sub


    Function TLA_RecupererNoSerie() As String
        Dim l As Integer
        Dim res As String
        Dim buffer As New GroupeSV

        ' Busy loops of 10000 DoEvents precede the identification and its single 1024 retry. A
        ' remaining error returns an empty string, which chargerLesFacturesTLA treats as a failed
        ' read.
        For l = 1 To 10000 : Application.DoEvents() : Next
        l = FISISV_TLA_IdentifierTLA(G_resVitale, TLA_VERSIONCDC)
        If l = 1024 Then
            For l = 1 To 10000 : Application.DoEvents() : Next
            l = FISISV_TLA_IdentifierTLA(G_resVitale, TLA_VERSIONCDC)
        End If
        TrapSSVError(l)

        If l <> 0 Then
            Return ""
        End If

        Wait(tempsattentelongapreslecteur)

        ' Recup numero de serie du tla
        res = New String(CChar(" "), 1000)
        l = FISISV_RecupStruct(0, res, 1000)
        buffer.SupprimerChamps()
        buffer.Buffer = res

        If buffer.Champ(2) = "" Or GetPrivateProfileint("FORCAGE_DEBUG", "ForcageSerieMemeSiPasVide", 0, tcecini) = 1 Then
            If GetPrivateProfileint("FORCAGE_DEBUG", "SerieTLA", 0, tcecini) <> 0 Then
                Dim buffer2 As String = Space(255)
                l = GetPrivateProfileString("FORCAGE_DEBUG", "SerieTLA", "", buffer2, 255, tcecini)
                buffer.Champ(2) = Microsoft.VisualBasic.Left(buffer2, l)
            End If
        End If

        ' Returns field 2 of structure 0, after the same FORCAGE_DEBUG override as
        ' TLA_CreerNouveau.
        Return buffer.Champ(2)
    End Function

    Function TLA_RecupererFactures(nofact As String, chiffrees As Boolean) As List(Of fseStructure)
        Dim l As Integer
        Dim i As Short
        Dim buf As String
        Dim res As New List(Of fseStructure)

        ' chiffrees selects FISISV_TLA_DechargerFseTLA; otherwise the _NC variant runs, and its
        ' status goes to TrapSSVError with an extra 0 argument. A non-zero status or any exception
        ' anywhere below yields an empty list, never a partial one.
        Try
            ' Décharger la/les facture(s) du TLA
            If chiffrees Then
                l = FISISV_TLA_DechargerFseTLA(G_resCPS, G_resVitale, codepin, nofact)
                TrapSSVError(l)
            Else
                l = FISISV_TLA_DechargerFseTLA_NC(G_resCPS, G_resVitale, codepin, nofact)
                TrapSSVError(l, 0)
            End If
            Wait(tempsattentelongapreslecteur)

            If l = 0 Then
                i = 0
                ' Keeps each type-72 structure as one invoice; other structures are passed over
                ' until -4.
                Do
                    buf = New String(CChar(" "), 64000)
                    l = FISISV_RecupStruct(i, buf, 64000)

                    Select Case l
                        Case 72
                            ' Convertir la structure ssv en information utilisable dans le BDD, du module mreglement.
                            Dim nouvfse As New fseStructure
                            nouvfse.s72.Buffer = Trim(buf)
                            res.Add(nouvfse)

                    End Select


                    i += 1
                Loop Until l = -4

                Log("Déchargement factures TLA pour le praticien " & nofact & " : " & res.Count & " factures récupérées")

                ' Etape 2 : convertir les formats TLA en formats PdT
                If res.Count > 0 Then

                    ' All type-72 structures are collected before any translation, because after
                    ' FISISV_TLA_TraduireFSE the structure indexes return the translation's
                    ' output. For each invoice, fields 4 to 6 supply the organism and centre, then
                    ' a group 73 is translated. That group holds field 1, the organism (or "000"),
                    ' and field 0.
                    For i = 0 To res.Count - 1
                        TLA_RechercheOrgadest(res(i).s72.Champ(4), res(i).s72.Champ(5), res(i).s72.Champ(6), res(i).orgadest, res(i).centreInfo)

                        Dim buffer As New GroupeSV
                        buffer.SupprimerChamps()
                        buffer.TypeDeGroupe = 73
                        buffer.AjouterChamp(res(i).s72.Champ(1))
                        If Len(res(i).orgadest) = 0 Then
                            buffer.AjouterChamp("000")
                        Else
                            buffer.AjouterChamp(res(i).orgadest)
                        End If
                        buffer.AjouterChamp(res(i).s72.Champ(0))

                        l = FISISV_TLA_CommencerZoneEntree()
                        l = FISISV_TLA_CompleterZoneEntree(buffer.Buffer, CInt(buffer.Taillebuffer))
                        l = FISISV_TLA_TraduireFSE()
                        TrapSSVError(l)


                        Dim idx_adresse_list As Integer
                        idx_adresse_list = 0


                        ' Every structure the translation produced is kept with its type, in
                        ' order, until -4. Type 1610 has its null characters removed before being
                        ' kept. idx_adresse_list is only the structure index here.
                        Do
                            buf = New String(CChar(" "), 64000)
                            l = FISISV_RecupStruct(idx_adresse_list, buf, 64000)
                            If l <> -4 Then
                                Dim tmpbuffer As New GroupeSV
                                tmpbuffer.Buffer = buf
                                If l = 1610 Then
                                    tmpbuffer.Buffer = tmpbuffer.Buffer.Replace(vbNullChar, "")
                                End If
                                res(i).groupesFse.Add(tmpbuffer)
                                res(i).typeGroupesFse.Add(l)

                            End If
                            idx_adresse_list += 1
                        Loop Until l = -4

                    Next

                End If
            Else
                ' Turns a non-zero unload status into an exception, so the Catch below empties the
                ' list.
                Throw New Exception("Erreur retour de FISISV_TLA_DechargerFseTLA : " & l)
            End If

        Catch ex As Exception
            res.Clear()
        End Try


        Return res
    End Function

    Sub TLA_StockerFacturesBdd(ByVal fseTLA As List(Of fseStructure), nops As Integer, noserietla As String)
        Dim rsfse As DAO.Recordset = Nothing
        Dim rspratl As DAO.Recordset = Nothing
        Dim rsbloc As DAO.Recordset = Nothing
        Dim rsFsePrecedenteTLA As DAO.Recordset = Nothing
        Dim numfse As String

        ' Opens stockage_fse for appending; blocks are only added through this recordset.
        rsbloc = bdd.OpenRecordset("select * from stockage_fse where SFSE_CODE = 0", DAO.RecordsetTypeEnum.dbOpenDynaset, DAO.RecordsetOptionEnum.dbAppendOnly)

        ' Etape 3 : stocker les factures PdT dans la BDD
        For indice_fse As Short = 0 To fseTLA.Count - 1
            Log("Déchargement FSE TLA sécurisée avant Select")
            ' An invoice whose TLA number (field 2 of s72) already exists in stockage_des is not
            ' stored again, and its noStockage stays 0. The user is told it will still be erased
            ' from the TLA.
            rsFsePrecedenteTLA = bdd.OpenRecordset("select * from stockage_des where SDES_NO_FACT_TLA = " & Val(fseTLA(indice_fse).s72.Champ(2)), DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
            If (rsFsePrecedenteTLA.EOF = True) Then
                Dim desc As Stockage.descsto
                desc.cleidentps = "0"
                fseTLA(indice_fse).noStockage = Stockage.CreerStockage(bdd, "stockage", desc)
                Log("Déchargement FSE TLA sécurisée apres CreerStockage")
                Wait(3)
                rsfse = bdd.OpenRecordset("select * from stockage_des where SDES_CODE = " & fseTLA(indice_fse).noStockage,
                                            DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

                ' A new TLA invoice is recorded as a signed FSE of type E on the PdT, with TLA
                ' state 0 and no load count. With state 0, TLA_DechargerFacturesPdT, which looks
                ' for state 1, does not pick it up.
                rsfse.Edit()
                rsfse.Fields("SDES_CODE_PRATICIEN").Value = nops
                rsfse.Fields("SDES_TYPE_FSE").Value = "E"
                rsfse.Fields("SDES_FSE_SIGNEE").Value = True
                rsfse.Fields("SDES_ANNULEE").Value = False
                rsfse.Fields("SDES_TYPE_FACTURE").Value = "1"
                rsfse.Fields("SDES_EMPLACEMENT_FACTURE").Value = "PDT"
                rsfse.Fields("SDES_ETAT_TLA").Value = 0
                rsfse.Fields("SDES_NO_FACT_TLA").Value = Val(fseTLA(indice_fse).s72.Champ(2))
                Log("Déchargement FSE TLA sécurisée : " & Val(fseTLA(indice_fse).s72.Champ(2)))
                rsfse.Fields("SDES_NO_SERIE_TLA").Value = noserietla
                rsfse.Fields("SDES_NB_CHARG_TLA").Value = 0

                If Len(fseTLA(indice_fse).centreInfo) = 0 Then
                    rsfse.Fields("SDES_CENTREINFO").Value = "000"
                Else
                    rsfse.Fields("SDES_CENTREINFO").Value = fseTLA(indice_fse).centreInfo
                End If

                rspratl = bdd.OpenRecordset("select * from praticien where idps = " & nops, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                If rspratl.EOF = False Then
                    rsfse.Fields("SDES_IDENT_PS").Value = rspratl.Fields("noidentfac").Value
                    rsfse.Fields("SDES_CLE_IDENT_PS").Value = rspratl.Fields("cleidentfac").Value

                    ' A null or zero situation number is stored as 1. In replacement mode the
                    ' emitter is the replacement identifier plus key instead of the praticien's.
                    If NullDonneZero(rspratl.Fields("numerosituation")) = 0 Then
                        rsfse.Fields("SDES_NO_SITU").Value = 1
                    Else
                        rsfse.Fields("SDES_NO_SITU").Value = rspratl.Fields("numerosituation").Value
                    End If

                    If moderemplacement <> 0 Then
                        rsfse.Fields("SDES_NO_EMETTEUR").Value = identremplace & cleidentremplace
                    Else
                        rsfse.Fields("SDES_NO_EMETTEUR").Value = rspratl.Fields("noidentfac").Value & rspratl.Fields("cleidentfac").Value
                    End If
                    rsfse.Fields("SDES_NOM_PRAT").Value = rspratl.Fields("nomps").Value
                    rsfse.Fields("SDES_RAISON_SOCIALE").Value = rspratl.Fields("raisonsocstruc").Value
                    rsfse.Fields("SDES_TYPE_IDENT_STRUCTURE").Value = rspratl.Fields("typidentstruc").Value
                    rsfse.Fields("SDES_IDENT_STRUCTURE").Value = rspratl.Fields("noidentstruc").Value
                    rsfse.Fields("SDES_CLE_IDENT_STRUCTURE").Value = rspratl.Fields("cleidentstruc").Value
                End If
                rspratl.Close()
                rspratl = Nothing

                ' If TLA_RechercheOrgadest found no organism or no centre, the invoice is still
                ' stored, but cancelled and flagged for manual processing.
                If Len(fseTLA(indice_fse).orgadest) = 0 Or Len(fseTLA(indice_fse).centreInfo) = 0 Then
                    MsgBox("Un triplet régime/caisse/centre gestionnaire invalide (" & fseTLA(indice_fse).s72.Champ(4) & " / " _
                           & fseTLA(indice_fse).s72.Champ(5) & " / " _
                           & fseTLA(indice_fse).s72.Champ(6) & ") a été rencontré pendant le déchargement de la FSE numéro " & rsfse.Fields("sdes_code").Value & ". Cette FSE doit être traitée manuellement.",
                           MsgBoxStyle.Exclamation, "TransCAM")
                    rsfse.Fields("SDES_ANNULEE").Value = True
                    rsfse.Fields("SDES_ATRAITERMAN").Value = True
                End If
                Log("test TLAStockerBdd")

                numfse = ""
                ' Walks the translated groups by type. Type 6 gives the message identifier, kept
                ' upper-cased as numfse, cut to 71 characters for the lot, with its 21st character
                ' as the flux type. Type 1110 gives the date, 1130 the patient, and 1310 is
                ' accepted without effect.
                For indice_bloc As Short = 0 To fseTLA(indice_fse).groupesFse.Count - 1
                    Dim buffer = fseTLA(indice_fse).groupesFse(indice_bloc)
                    Select Case (fseTLA(indice_fse).typeGroupesFse(indice_bloc))
                        Case 6 ' Identification du message
                            numfse = UCase$(buffer.Champ(0))
                            rsfse.Fields("SDES_REGROUP_LOT").Value = Left(numfse, 71)
                            rsfse.Fields("SDES_TYPE_FLUX").Value = Mid(buffer.Champ(0), 21, 1)

                        Case 1110
                            ' Field 2 is read as characters 1-4 year, 5-6 month and 7-8 day. It is
                            ' rebuilt in day/month/year order before CDate.
                            rsfse.Fields("SDES_DATFSE").Value = CDate(Mid(buffer.Champ(2), 7, 2) & "/" _
                                   & Mid(buffer.Champ(2), 5, 2) & "/" _
                                   & Left(buffer.Champ(2), 4))

                        Case 1130
                            Dim nom As String
                            nom = Left(buffer.Champ(3), 8)
                            ' The patient is looked up by field 1, the first 8 characters of field
                            ' 3, and field 4. When none is found the patient number is set to 0,
                            ' and any error from that assignment is ignored.
                            Dim infosPatient = interface_librairie.getInfosPatientBaseSelection(buffer.Champ(1), nom, buffer.Champ(4))
                            If infosPatient IsNot Nothing Then
                                rsfse.Fields("SDES_NOPATIENT").Value = infosPatient.identPatient
                                rsfse.Fields("SDES_NOMPATIENT").Value = Left(infosPatient.nom, 27)
                                rsfse.Fields("SDES_PRENOMPATIENT").Value = Left(infosPatient.prenom, 27)
                                rsfse.Fields("SDES_NOSECU").Value = infosPatient.numeroimm
                            Else
                                Try
                                    rsfse.Fields("SDES_NOPATIENT").Value = 0
                                Catch ex As Exception

                                End Try
                            End If

                        Case 1310

                    End Select
                Next
                Log("test TLAStockerBdd 2 ")

                ' As in TLA_DechargerFacturesPdT, a signed group 150 is stored with the message
                ' identifier and field 0 of s72, attached to the new stockage code.
                Dim buffer_ventil As New GroupeSV
                buffer_ventil.SupprimerChamps()
                buffer_ventil.TypeDeGroupe = 150
                buffer_ventil.AjouterChamp(numfse)
                buffer_ventil.AjouterChamp(fseTLA(indice_fse).s72.Champ(0))

                ' Stocker le bloc de ventilation et le bloc message dans une facture PdT
                rsbloc.AddNew()
                rsbloc.Fields("SFSE_CODE_STOCK").Value = fseTLA(indice_fse).noStockage
                rsbloc.Fields("SFSE_SIGNEE").Value = True
                rsbloc.Fields("SFSE_SSVBLOC").Value = buffer_ventil.Buffer
                rsbloc.Update()

                ' Mettre à jour les données de la facture dans TransCAM
                rsfse.Update()

                ' Counts only invoices actually stored; skipped duplicates are not counted.
                TLA_RetourVisite_fse_tla_secur += 1

            Else
                MsgBox("La facture numéro " & Val(fseTLA(indice_fse).s72.Champ(2)) & " existe déjà sur votre poste de travail." & vbCrLf _
                       & "Cette facture ne peut pas être prise en compte et sera effacée du TLA." _
                       & vbCrLf & vbCrLf & "(Si la tranche de numérotation de votre TLA a été entièrement utilisée," _
                       & vbCrLf _
                       & "Vous devez paramétrer votre TLA pour utiliser une autre tranche de numérotation)", _
                        MsgBoxStyle.Exclamation, "TransCAM")
            End If
            rsFsePrecedenteTLA.Close()
            rsFsePrecedenteTLA = Nothing

        Next

    End Sub

    Sub TLA_StockerBlocsFacturesBdd(ByVal fseTLA_NC As List(Of fseStructure), ByVal fseTLA As List(Of fseStructure))
        Dim rsbloc As DAO.Recordset = Nothing

        ' Pairs the two lists by index: the unsigned blocks of fseTLA_NC(n) go under
        ' fseTLA(n).noStockage. Both lists must therefore hold the same invoices in the same
        ' order, and fseTLA must be at least as long. When the caller passes fseTLA as both lists,
        ' its translated blocks are stored again, unsigned.
        rsbloc = bdd.OpenRecordset("select * from stockage_fse where SFSE_CODE = 0", DAO.RecordsetTypeEnum.dbOpenDynaset, DAO.RecordsetOptionEnum.dbAppendOnly)

        ' Etape 4 : stocker les blocs manquants dans la BDD
        For indice_fse As Short = 0 To fseTLA_NC.Count - 1
            For indice_nc As Short = 0 To fseTLA_NC(indice_fse).groupesFse.Count - 1
                rsbloc.AddNew()
                rsbloc.Fields("SFSE_CODE_STOCK").Value = fseTLA(indice_fse).noStockage
                rsbloc.Fields("SFSE_SIGNEE").Value = False
                rsbloc.Fields("SFSE_SSVBLOC").Value = Trim(fseTLA_NC(indice_fse).groupesFse(indice_nc).Buffer)
                rsbloc.Update()
            Next
        Next

    End Sub

    Function TLA_VerificationsAvantCommit() As Boolean
        ' Test pour savoir si la carte est toujours insérée
        For i As Integer = 1 To 1000000 : Application.DoEvents() : Next
        ' A busy loop of one million DoEvents precedes the CPS check. -1 and -2 are reported and
        ' give False; 0 and 1 give True.
        Select Case EchangeCPSok()
            Case -1
                MsgBox("La CPS a été retirée du lecteur", MsgBoxStyle.Exclamation, "TransCAM")
                Return False
            Case -2
                MsgBox("Impossible de prendre en compte le changement de CPS :" & vbCrLf & "vous devez saisir un code porteur valide",
                       MsgBoxStyle.Exclamation, "TransCAM")
                Return False

        End Select

        Wait(tempsattentelongapreslecteur)

        Return True
    End Function

    Sub TLA_DechargerFacturesTLA(nops As Integer, nofact As String, noserietla As String, bAvecSuppression As Boolean, regime As String, caisse As String, centre As String)

        ' Both unloads run before any database work. The encrypted one supplies the invoices to
        ' store and the unencrypted one the extra unsigned blocks. If the latter returns nothing,
        ' the encrypted list is reused in its place.
        Dim fseTLA As List(Of fseStructure) = TLA_RecupererFactures(nofact, True)
        Dim fseTLA_NC As List(Of fseStructure) = TLA_RecupererFactures(nofact, False)

        If fseTLA_NC.Count = 0 And fseTLA.Count > 0 Then
            fseTLA_NC = fseTLA
        End If

        ' With no encrypted invoice there is nothing to store, whatever the unencrypted list
        ' holds.
        If fseTLA.Count = 0 Then
            Log("FISISV_TLA_DechargerFseTLA : rien à décharger")
            TLA_RetourVisite_fse_tla_secur = 0
            TLA_RetourVisite_dre_tla_secur = 0
            Return
        End If

        Try
            ' Invoices and blocks are stored in one transaction. It is committed only when
            ' suppression is requested and the CPS check passes. Any exception rolls it back and
            ' zeroes the TLA counters.
            UpgradeSupport.DAODBEngine_definst.BeginTrans()

            TLA_StockerFacturesBdd(fseTLA, nops, noserietla)

            TLA_StockerBlocsFacturesBdd(fseTLA_NC, fseTLA)

            If bAvecSuppression Then
                If TLA_VerificationsAvantCommit() = False Then
                    Throw New Exception("Erreur TLA_VerificationsAvantCommit")
                End If

                Log("Effacement des factures du TLA ... avant commit")
                UpgradeSupport.DAODBEngine_definst.CommitTrans()
                Log("Effacement des factures du TLA ... après commit")
            Else
                Log("ATTENTION : Pas d'effacement du TLA dans TLA_DechargerFacturesTLA")
                MsgBox("ATTENTION : Pas d'effacement du TLA dans TLA_DechargerFacturesTLA")
                UpgradeSupport.DAODBEngine_definst.Rollback()
            End If
        Catch ex As Exception
            Dim sMessage As String
            sMessage = "Erreur rencontrée dans la fonction TLA_DechargerFacturesTLA : " & ex.Message & vbCrLf & ex.StackTrace
            erreur(sMessage)
            UpgradeSupport.DAODBEngine_definst.Rollback()
            TLA_RetourVisite_fse_tla_secur = 0
            TLA_RetourVisite_dre_tla_secur = 0
            Return
        End Try

        ' gererFSETLA runs for each invoice after the transaction ends, whether it was committed
        ' or rolled back. Each call has its own Try, so one failure does not stop the rest. fseTLA
        ' is indexed by the fseTLA_NC position.
        For indice_fse As Integer = 0 To fseTLA_NC.Count - 1
            Try
                interface_librairie.gererFSETLA(fseTLA(indice_fse).noStockage)
            Catch ex As Exception
                MessageBox.Show("erreur enregistrement consultation : " & ex.Message & vbCrLf & ex.StackTrace)
            End Try
        Next

        If bAvecSuppression Then
            ' The TLA invoices are erased only after the commit, with one retry on 1024. If the
            ' erase fails, they stay on the TLA and the signed count becomes 0. Only after a
            ' successful erase are the invoices passed to savfse2035, and, if
            ' general/enregregfsetla is set, to enregregfsetla.
            Dim l As Integer

            ' Purge des factures du TLA
            l = FISISV_TLA_EffacerTLA(G_resCPS, G_resVitale, codepin, nofact, "TLA")
            If l = 1024 Then
                Log("Erreur au retour de EffacerTLA : " & l)
                Wait(tempsattentelongapreslecteur)
                l = FISISV_TLA_EffacerTLA(G_resCPS, G_resVitale, codepin, nofact, "TLA")
            End If

            If l <> 0 Then
                ' Erreur EffacerTLA
                Log("Erreur au retour de EffacerTLA : " & l)
                MsgBox("Erreur au retour de EffacerTLA : " & l & vbCrLf & "Les feuilles de soins sont conservées")
                TLA_RetourVisite_fse_tla_secur = 0
            Else
                ' Passage vers AG2035
                Log("Mise à jour vers Ag2035")
                For i As Integer = 0 To fseTLA.Count - 1
                    mag2035.savfse2035(fseTLA(i).noStockage, 2, regime, caisse, centre)
                Next

                If GetPrivateProfileint("general", "enregregfsetla", 0, tcecini) <> 0 Then
                    For i As Integer = 0 To fseTLA.Count - 1
                        mreglement.enregregfsetla(fseTLA(i).noStockage)
                    Next
                End If
            End If

            Wait(tempsattentelongapreslecteur)
        End If

    End Sub

    Sub TLA_RechercheOrgadest(ByRef code_regime As Integer, ByRef caisse_gestionnaire As String, ByRef centre_gestionnaire As String,
                              ByRef output_orgadest As String, ByRef output_centreinfo As String)
        ' remplace RECHERCHE_ORGA_DEST du module mreglement
        Dim nbBlocs As Short = VITALE_CODE_REGIME
        ' nbBlocs becomes the largest of the three field indexes, and the ReDim gives slots 0 to
        ' nbBlocs, so all three fields fit. With indexes 2, 5 and 3, nbBlocs is 5 and the array
        ' has 6 slots.
        If VITALE_CAISSE_GESTIONNAIRE > nbBlocs Then
            nbBlocs = VITALE_CAISSE_GESTIONNAIRE
        End If
        If VITALE_CENTRE_GESTIONNAIRE > nbBlocs Then
            nbBlocs = VITALE_CENTRE_GESTIONNAIRE
        End If
        ' A temporary insured record holding only régime, caisse and centre is placed in the
        ' shared VITALE structure, with benec = 1, for chorgadest. The two outputs are emptied
        ' first, so a value left empty was not set by chorgadest. VITALE is cleared again before
        ' returning.
        enleve_vitale()
        benec = 1
        VITALE.assure.FieldsCount = nbBlocs
        ReDim VITALE.assure.Fields(VITALE.assure.FieldsCount)
        VITALE.assure.Fields(VITALE_CODE_REGIME) = CStr(code_regime)
        VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = caisse_gestionnaire
        VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = centre_gestionnaire
        VITALE.orgadest = ""
        VITALE.centreinfo = ""
        chorgadest(Strfse.facfse.ident.en_SMG)

        output_orgadest = VITALE.orgadest
        output_centreinfo = VITALE.centreinfo

        enleve_vitale()
        benec = 0
    End Sub


    ' Met a jour les données avitales dans cartevitale.vb
    ' Utilise VITALE, une structure de type dossier_vitale

    Function TLA_TraiterUnBeneficiaire(ByRef noStruct As Short, ByRef donneesCompTLA As Structures_publiques_services.SSVBloc(), ByRef nbdonneesCompTLA As Short) As Boolean
        Dim i As Integer
        Dim l As Short
        Dim buffer As New GroupeSV

        ' Parses one record, starting at structure noStruct, into the shared VITALE structure.
        ' Blocks for TLA_MAJ_DonneesComp are appended to donneesCompTLA from index 1 and counted
        ' in nbdonneesCompTLA. Any runtime error returns False; otherwise the result is True.
        On Error GoTo L0

        Dim nouvel_assure As Integer
        nouvel_assure = 0
        indbvit = 0
        VITALE.Initialize()
        l = noStruct
        ' Aller chercher les données du patient dans le TLA, stocker les information dans TransCAM
        Dim assureDejaLu As Boolean = False

        ' Reads consecutive structures. The first insured-person block is processed, then i is
        ' forced to 0 so the exit test does not stop on it. A second such block belongs to the
        ' next record: Continue Do skips it and the now-true exit test ends the loop, as -4 also
        ' does.
        Do
            Dim infop As String

            infop = New String(CChar(" "), 64000)
            i = FISISV_RecupStruct(l, infop, 64000)

            If i = VITALE_NO_BLOC_ASSURE And assureDejaLu = True Then
                Continue Do
            End If

            If i <> -4 Then
                buffer.Buffer = infop

                Select Case buffer.TypeDeGroupe
                    Case VITALE_NO_BLOC_ASSURE
                        VITALE.assure = InterfaceSSV.SSVBuffer2Bloc(infop)

                    Case 102 ' AMO famille
                        VITALE.amofamille = InterfaceSSV.SSVBuffer2Bloc(infop)

                    Case 103 ' Accident du travail
                        VITALE.accidenttravail = InterfaceSSV.SSVBuffer2Bloc(infop)

                    ' Each beneficiary block opens a new indbvit entry and zeroes its period and
                    ' complementary counters; the following blocks attach to it. The inner test is
                    ' true only if VITALE_NO_BLOC_BENEFICIAIRE equals 41.
                    Case VITALE_NO_BLOC_BENEFICIAIRE
                        indbvit = indbvit + 1
                        VITALE.benef(indbvit) = InterfaceSSV.SSVBuffer2Bloc(infop)
                        VITALE.cbenef(indbvit).nbperdamo = 0
                        VITALE.cbenef(indbvit).nbpercc = 0
                        VITALE.cbenef(indbvit).nbpermutuelle = 0

                        VITALE.cbenef(indbvit).nbdonneescomp = 0
                        VITALE.cbenef(indbvit).nbrufcomp = 0

                        If buffer.TypeDeGroupe = 41 Then
                            nbdonneesCompTLA += 1
                            ReDim Preserve donneesCompTLA(nbdonneesCompTLA)
                            donneesCompTLA(nbdonneesCompTLA) = InterfaceSSV.SSVBuffer2Bloc(infop)
                        End If

                    Case 105 ' Période AMO
                        ' A trimmed length of 11 resets the period count to 0 instead of storing
                        ' the period; block 108 is treated the same way.
                        If Len(Trim(infop)) = 11 Then ' Si pas de date de fin
                            VITALE.cbenef(indbvit).nbperdamo = 0
                        Else
                            VITALE.cbenef(indbvit).nbperdamo = VITALE.cbenef(indbvit).nbperdamo + 1
                            ReDim Preserve VITALE.cbenef(indbvit).perdamo(VITALE.cbenef(indbvit).nbperdamo)
                            VITALE.cbenef(indbvit).perdamo(VITALE.cbenef(indbvit).nbperdamo) = InterfaceSSV.SSVBuffer2Bloc(infop)
                        End If

                    Case 106 ' Période CC
                        VITALE.cbenef(indbvit).nbpercc = VITALE.cbenef(indbvit).nbpercc + 1
                        ReDim Preserve VITALE.cbenef(indbvit).percc(VITALE.cbenef(indbvit).nbpercc)
                        VITALE.cbenef(indbvit).percc(VITALE.cbenef(indbvit).nbpercc) = InterfaceSSV.SSVBuffer2Bloc(infop)
                        ' CC periods are kept both on the beneficiary and in donneesCompTLA.
                        ' Groups 42 and 110 go only to donneesCompTLA, and 111 replaces the
                        ' beneficiary's rufcomp.
                        nbdonneesCompTLA += 1
                        ReDim Preserve donneesCompTLA(nbdonneesCompTLA)
                        donneesCompTLA(nbdonneesCompTLA) = InterfaceSSV.SSVBuffer2Bloc(infop)


                    Case 107 ' Mutuelle
                        VITALE.cbenef(indbvit).nbmutuelle = VITALE.cbenef(indbvit).nbmutuelle + 1
                        ReDim Preserve VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle)
                        VITALE.cbenef(indbvit).mutuelle(VITALE.cbenef(indbvit).nbmutuelle) = InterfaceSSV.SSVBuffer2Bloc(infop)

                    Case 108 ' Période mutuelle
                        If Len(Trim(infop)) = 11 Then ' Si pas de date de fin
                            VITALE.cbenef(indbvit).nbpermutuelle = 0
                        Else
                            VITALE.cbenef(indbvit).nbpermutuelle = VITALE.cbenef(indbvit).nbpermutuelle + 1
                            ReDim Preserve VITALE.cbenef(indbvit).perdmut(VITALE.cbenef(indbvit).nbpermutuelle)
                            VITALE.cbenef(indbvit).perdmut(VITALE.cbenef(indbvit).nbpermutuelle) = InterfaceSSV.SSVBuffer2Bloc(infop)
                        End If

                    Case 109 ' Données complémentaires

                        VITALE.cbenef(indbvit).nbdonneescomp = VITALE.cbenef(indbvit).nbdonneescomp + 1
                        ReDim Preserve VITALE.cbenef(indbvit).donneescomp(VITALE.cbenef(indbvit).nbdonneescomp)
                        VITALE.cbenef(indbvit).donneescomp(VITALE.cbenef(indbvit).nbdonneescomp) = InterfaceSSV.SSVBuffer2Bloc(infop)

                    Case 42
                        nbdonneesCompTLA += 1
                        ReDim Preserve donneesCompTLA(nbdonneesCompTLA)
                        donneesCompTLA(nbdonneesCompTLA) = InterfaceSSV.SSVBuffer2Bloc(infop)

                    Case 110
                        nbdonneesCompTLA += 1
                        ReDim Preserve donneesCompTLA(nbdonneesCompTLA)
                        donneesCompTLA(nbdonneesCompTLA) = InterfaceSSV.SSVBuffer2Bloc(infop)

                    Case 111
                        VITALE.cbenef(indbvit).rufcomp = InterfaceSSV.SSVBuffer2Bloc(infop)

                End Select

            End If

            If assureDejaLu = False And i = VITALE_NO_BLOC_ASSURE Then
                assureDejaLu = True
                i = 0
            End If

            l = l + 1

            ' Sortir si on arrive à la fin de la structure ou si on rerencontre le bloc assuré
        Loop Until i = -4 Or i = VITALE_NO_BLOC_ASSURE

        Return True
L0:
        Return False
    End Function

    Function TLA_Config() As eConfigTLA
        Dim rs As DAO.Recordset
        ' Summarises all non-deleted TLAs. Having both SV13 and SV14 prefixes gives
        ' eConfigTLA_130_140, only one of them gives that version, and neither gives
        ' eConfigTLA_NADA.
        rs = bdd.OpenRecordset("select * from TLA where supprime = false", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Dim tla130 As Boolean
        Dim tla140 As Boolean
        While rs.EOF = False
            If Left(UCase(rs.Fields("identtla").Value), 4) = "SV13" Then
                tla130 = True
            End If
            If Left(UCase(rs.Fields("identtla").Value), 4) = "SV14" Then
                tla140 = True
            End If
            rs.MoveNext()
        End While

        If tla130 = True And tla140 = False Then
            Return eConfigTLA.eConfigTLA_130
        ElseIf tla130 = True And tla140 = True Then
            Return eConfigTLA.eConfigTLA_130_140
        ElseIf tla140 = True And tla130 = False Then
            Return eConfigTLA.eConfigTLA_140
        Else
            'aucun TLA configuré
            Return eConfigTLA.eConfigTLA_NADA
        End If
    End Function

    Function EchangeCPSok() As Short

        ' verification du statut du lecteur

        Dim s As Cursor

        ' Returns 0 when the CPS is inserted with its code accepted, copying codepin into
        ' codepin2. Returns -1 when the card is absent or its code was refused. Otherwise it asks
        ' for the PIN through demandeCodePinTLA and returns -2 if codepin2OK is False, 1 if it is
        ' True. The caller's cursor is restored on every path.
        s = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Dim statutCps As TLSi_AssertionLibrary.AssertionFactory.CPS_Status

        statutCps = ServiceCommon.getCPS_Status()

        If statutCps = TLSi_AssertionLibrary.AssertionFactory.CPS_Status.CPS_INSERTED_CODE_OK Then
            codepin2 = codepin
            EchangeCPSok = 0
        ElseIf statutCps = TLSi_AssertionLibrary.AssertionFactory.CPS_Status.CPS_ABSENT Or statutCps = TLSi_AssertionLibrary.AssertionFactory.CPS_Status.CPS_FALSE_CODE Then
            ' Echanges cps impossibles car absence  de carte dqns le lecteur ou
            ' carte inserer cependant contenu incompatble façon hospitalisation: Abandon
            EchangeCPSok = -1

        Else

            ' Le nombre de fois ou stsvit est demande a rappeler ou vient d'etre mis en conformite
            ' les cps qui imposent des acquitements multiples ne fonctionneront que si l'appelant
            ' n'a pas vide cette structure

            Wait(tempsattentelongapreslecteur)

            ' The normal cursor is shown while the PIN prompt is open.
            Cursor.Current = vbnormal

            interface_librairie.demandeCodePinTLA()

            If codepin2OK = False Then
                EchangeCPSok = -2
            Else
                EchangeCPSok = 1
            End If
        End If

        Wait(tempsattentelongapreslecteur)
        Cursor.Current = s

    End Function

    Function CPSCS_EstOK() As Boolean
        Dim res As String

        ' Only in health-centre mode (parameter CENTREDESANTE = "1") is the card checked:
        ' EchangeCPSok must return 0 or 1 and CPS_Praticiens_OK must accept it. Outside that mode
        ' the result is True.
        If LireParametre(bdd, "CENTREDESANTE", "") = "1" Then 'CENTRE DE SANTE

            ' Vérification que le lecteur est actif et que la CPS y est introduite.
            Select Case EchangeCPSok()
                Case 1, 0 ' 0 signifiait lecteur cps vide, 1 : carte insérée et code pin ok, pas d'erreur SSV
                    ' Tester si la cps introduite est présente parmi la liste des praticiens
                    ' Si ce n'est pas le cas, prévenir l'utilisateur et ne pas permettre la manipulation
                    If CPS_Praticiens_OK() = True Then
                        CPSCS_EstOK = True
                    Else
                        res = "Mode Centre de Santé :" & vbCrLf & vbCrLf
                        res = res & "Cette CPS n'est pas définie dans la liste des praticiens : " & vbCrLf _
                            & "L'opération demandée est impossible avec cette CPS."
                        MsgBox(res, MsgBoxStyle.Exclamation, "TransCAM")
                        CPSCS_EstOK = False
                    End If
                Case Else
                    res = "Mode Centre de Santé :" & vbCrLf & vbCrLf
                    res = res & "Impossible de vérifier la CPS présente dans le lecteur : " & vbCrLf _
                        & "Abandon de l'opération."
                    MsgBox(res, MsgBoxStyle.Exclamation, "TransCAM")
                    CPSCS_EstOK = False

            End Select
        Else
            CPSCS_EstOK = True
        End If

    End Function

    Function CPS_Praticiens_OK() As Boolean
        Dim requete As String = ""
        Dim crsresu As DAO.Recordset
        Dim l As Integer
        Dim nomprat As String = ""
        Dim prenomprat As String = ""
        Dim resu As String = ""
        Dim buf As String = ""
        Dim buffer_recup = New GroupeSV
        Dim indice As Short

        ' After a 1024 the card is read again, but l still holds 1024, so the structure reading
        ' below is skipped and the result is False.
        l = FISISV_LireCartePS(G_resCPS, G_resVitale, codepin2)
        If l = 0 Then
            ServiceCommon.lireCartePS(G_resCPS, G_resVitale, codepin2)
        End If

        If l = 1024 Then
            Wait(tempsattentelongapreslecteur)
            FISISV_LireCartePS(G_resCPS, G_resVitale, codepin2)
            ServiceCommon.lireCartePS(G_resCPS, G_resVitale, codepin2)
        End If
        TrapSSVError(l, , "CPS_Praticiens_OK")

        ' recuperation des contenus
        If l = 0 Then

            indice = 0 ' premiere structure crée apres validation ADC 200 ! pointeur sur le code type

            ' A type 1 structure gives the holder's name and first name from fields 5 and 6. The
            ' first type 2 whose fields 12 to 15, and the third character of field 8, match the
            ' tested values supplies field 8 and ends the walk by setting l to -4.
            Do
                buf = New String(CChar(" "), 65000)
                l = FISISV_RecupStruct(indice, buf, 65000)
                Select Case l

                    Case 1
                        buffer_recup.Buffer = buf
                        nomprat = StringUtil.ucasejc(buffer_recup.Champ(5))
                        prenomprat = StringUtil.ucasejc(buffer_recup.Champ(6))

                    Case 2
                        buffer_recup.Buffer = buf
                        If buffer_recup.Champ(13) = "99" And buffer_recup.Champ(14) = "99" And buffer_recup.Champ(12) = "9" And buffer_recup.Champ(15) = "09" And Mid(buffer_recup.Champ(8), 3, 1) = "0" Then
                            resu = buffer_recup.Champ(8)
                            l = -4
                        End If

                End Select
                indice = indice + 1
            Loop Until l = -4
            ' A card without such a structure is accepted without a database check. Otherwise a
            ' praticien row must match the identifier, name and first name as read from the card.
            If resu = "" Then

                CPS_Praticiens_OK = True
            Else
                requete = "SELECT  * From praticien WHERE noidentfac='" & ProtegerSQL(resu) & "' and nomps='" & ProtegerSQL(nomprat) & "' and prenomps='" & ProtegerSQL(prenomprat) & "'"
                crsresu = bdd.OpenRecordset(requete, DAO.RecordsetTypeEnum.dbOpenDynaset,
                                  dbOptions)

                If crsresu.EOF = True Then
                    CPS_Praticiens_OK = False
                Else
                    CPS_Praticiens_OK = True
                End If
            End If

        Else
            CPS_Praticiens_OK = False
        End If

        Wait(tempsattentelongapreslecteur)


    End Function
    Sub chargerLesFacturesTLA(ByRef rsfse As DAO.Recordset, idPraticien As Integer, listeSelected As List(Of Boolean))

        Dim buffer As New GroupeSV
        Dim rsfseoubligalaxie As DAO.Recordset = Nothing
        Dim rsfsedreoubligalaxie As DAO.Recordset = Nothing
        Dim rsdreoublifsegalaxie As DAO.Recordset = Nothing
        Dim l As Integer
        Dim infop As String

        Dim nbFseTla As Integer
        ' The current TLA's configuration goes into the global typeTLA, which retour_de_visite
        ' also reads.
        Dim idTLA As Integer = TLA_IdentifierCourant(nbFseTla)
        typeTLA = TLA_ConfigTLA(idTLA)

        'pour l'architecture TLA locale, bloquer l'envoi de DRE sur des TLA 1.3 avant instanciation du lecteur de TLA.
        If typeTLA = eConfigTLA.eConfigTLA_130 Then
            'verif idem fse de l'individu, mais le plus simple est de vérifier qu'aucun des fse selectionnés sont des DRE seules 
            'ni des DRE associées, car les DRE seules pourraient ne pas avoir de FSE associées sélectionnée.

            For i As Integer = 0 To listeSelected.Count - 1
                ' rsfse must hold the listed rows in the order of listeSelected, with one MoveNext
                ' per entry. Any selected row of invoice type 2 stops the load on an SV13 TLA, and
                ' MoveFirst rewinds for the load loop.
                If (listeSelected(i) = True) Then
                    'si on a au moins un pointage de coché
                    If rsfse.Fields("SDES_TYPE_FACTURE").Value = 2 Then
                        MsgBox("Le TLA connecté est un TLA 1.3x et ne permet pas de charger des DRE." & vbCrLf & vbCrLf & "Vous devez désélectionner les FSE+DRE et les DRE seules pour effectuer le chargement.", MsgBoxStyle.Exclamation, "TransCAM")
                        Exit Sub
                    End If
                End If
                rsfse.MoveNext()
            Next
            rsfse.MoveFirst()
        End If

        ' Loading needs full rights (2) and a registered TLA, since bAvecVerifTLA makes
        ' TLA_FonctionsAutorisees run TLA_Verifier first.
        If TLA_FonctionsAutorisees(idPraticien, True, True) < 2 Then
            MsgBox("Le TLA connecté ne permet pas d'effectuer cette opération.", MsgBoxStyle.Exclamation, "TransCAM")
            Exit Sub
        End If

        ' Etape 1 : créer les FSE/DRE dans le TLA

        ' Vérifier le numéro de série du TLA inséré dans le lecteur
        Dim noserieTLA As String = TLA_RecupererNoSerie()

        If Len(noserieTLA) = 0 Then
            MsgBox("Impossible d'effectuer cette opération : une erreur s'est produite pendant la lecture du numéro de série du TLA.", MsgBoxStyle.Exclamation, "TransCAM")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        ' Charger les FSE/DRE dans le TLA
        For i As Integer = 0 To listeSelected.Count - 1
            If (listeSelected(i) = True) Then

                ' An FSE with an associated DRE is sent together with it. The first signed block
                ' of each, in sfse_code order, goes into one input zone before a single
                ' FISISV_TLA_ChargerFacturesPdT. In replacement mode the emitter is the
                ' replacement identifier plus key; otherwise it is the invoice's SDES_NO_EMETTEUR.
                If NullDonneZero(rsfse.Fields("SDES_NO_DRE_ASSOCIEE")) <> 0 Then
                    Log("ChargerFactTLA02")
                    rsfseoubligalaxie = base_envoi.OpenRecordset("select * from stockage_fse where SFSE_CODE_STOCK = " & rsfse.Fields("SDES_CODE").Value & " and sfse_signee = true order by sfse_code", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    rsdreoublifsegalaxie = base_envoi.OpenRecordset("select * from stockage_des where SDES_CODE = " & rsfse.Fields("SDES_NO_DRE_ASSOCIEE").Value, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    rsfsedreoubligalaxie = base_envoi.OpenRecordset("select * from stockage_fse where SFSE_CODE_STOCK = " & rsfse.Fields("SDES_NO_DRE_ASSOCIEE").Value & " and sfse_signee = true  order by sfse_code", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rsfseoubligalaxie.EOF = False And rsfsedreoubligalaxie.EOF = False And rsdreoublifsegalaxie.EOF = False Then

                        l = FISISV_TLA_CommencerZoneEntree()
                        buffer.SupprimerChamps()
                        buffer.Buffer = rsfseoubligalaxie.Fields("SFSE_SSVBLOC").Value
                        l = FISISV_TLA_CompleterZoneEntree(buffer.Buffer, CInt(buffer.Taillebuffer))
                        buffer.SupprimerChamps()
                        buffer.Buffer = rsfsedreoubligalaxie.Fields("SFSE_SSVBLOC").Value

                        l = FISISV_TLA_CompleterZoneEntree(buffer.Buffer, CInt(buffer.Taillebuffer))

                        If moderemplacement <> 0 Then
                            l = FISISV_TLA_ChargerFacturesPdT(G_resVitale, identremplacant & cleidentremplacant)
                        Else
                            l = FISISV_TLA_ChargerFacturesPdT(G_resVitale, rsfse.Fields("SDES_NO_EMETTEUR").Value)
                        End If


                        TrapSSVError(l)
                        Wait(tempsattentelongapreslecteur)

                        ' On success, both invoices move to TLA state 1 with this serial and one
                        ' more load. Structure 0 of type 156 is stored under the FSE and structure
                        ' 1 of type 166 under the DRE; TLA_DechargerFacturesPdT later sends these
                        ' blocks back.
                        If l = 0 Then
                            rsfse.Edit()

                            rsfse.Fields("SDES_ETAT_TLA").Value = 1
                            rsfse.Fields("SDES_NO_SERIE_TLA").Value = noserieTLA
                            rsfse.Fields("SDES_NB_CHARG_TLA").Value = NullDonneZero(rsfse.Fields("SDES_NB_CHARG_TLA")) + 1

                            infop = New String(CChar(" "), 32000)
                            l = FISISV_RecupStruct(0, infop, 32000)
                            If l = 156 Then ' USUELLE
                                rsfseoubligalaxie.AddNew()
                                rsfseoubligalaxie.Fields("SFSE_CODE_STOCK").Value = rsfse.Fields("SDES_CODE").Value
                                rsfseoubligalaxie.Fields("SFSE_SIGNEE").Value = True
                                rsfseoubligalaxie.Fields("SFSE_SSVBLOC").Value = Trim(infop)
                                rsfseoubligalaxie.Update()
                            End If

                            rsfse.Update()

                            rsdreoublifsegalaxie.Edit()
                            rsdreoublifsegalaxie.Fields("SDES_ETAT_TLA").Value = 1
                            rsdreoublifsegalaxie.Fields("SDES_NO_SERIE_TLA").Value = noserieTLA
                            rsdreoublifsegalaxie.Fields("SDES_NB_CHARG_TLA").Value = NullDonneZero(rsdreoublifsegalaxie.Fields("SDES_NB_CHARG_TLA")) + 1
                            infop = New String(CChar(" "), 32000)
                            l = FISISV_RecupStruct(1, infop, 32000)
                            If l = 166 Then
                                rsfseoubligalaxie.AddNew()
                                rsfseoubligalaxie.Fields("SFSE_CODE_STOCK").Value = rsdreoublifsegalaxie.Fields("SDES_CODE").Value
                                rsfseoubligalaxie.Fields("SFSE_SIGNEE").Value = True
                                rsfseoubligalaxie.Fields("SFSE_SSVBLOC").Value = Trim(infop)
                                rsfseoubligalaxie.Update()
                            End If

                            rsdreoublifsegalaxie.Update()

                        End If
                    End If
                Else
                    ' Otherwise only a lone FSE (type 1 without a DRE) or a lone DRE (type 2
                    ' without an FSE) is loaded. A DRE that has an FSE is skipped here because it
                    ' travels with that FSE.
                    If (rsfse.Fields("SDES_TYPE_FACTURE").Value = 1 And NullDonneZero(rsfse.Fields("SDES_NO_DRE_ASSOCIEE")) = 0) Or (rsfse.Fields("SDES_TYPE_FACTURE").Value = 2 And NullDonneZero(rsfse.Fields("SDES_NO_FSE_ASSOCIEE")) = 0) Then

                        Log("ChargerFactTLA03")
                        rsfseoubligalaxie = base_envoi.OpenRecordset("select * from stockage_fse where SFSE_CODE_STOCK = " & rsfse.Fields("SDES_CODE").Value & " and sfse_signee = true order by sfse_code", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        If rsfseoubligalaxie.EOF = False Then
                            buffer.SupprimerChamps()
                            buffer.Buffer = rsfseoubligalaxie.Fields("SFSE_SSVBLOC").Value

                            l = FISISV_TLA_CommencerZoneEntree()
                            l = FISISV_TLA_CompleterZoneEntree(buffer.Buffer, CInt(buffer.Taillebuffer))

                            l = FISISV_TLA_ChargerFacturesPdT(G_resVitale, videsinull(rsfse.Fields("SDES_NO_EMETTEUR")))
                            TrapSSVError(l)

                            If l = 0 Then
                                infop = New String(CChar(" "), 32000)
                                l = FISISV_RecupStruct(0, infop, 32000)
                                ' The invoice is marked loaded only when the returned structure 0
                                ' has type 156 or 166; any other type leaves it unchanged.
                                If l = 156 Or l = 166 Then ' USUELLE OU DRE ASSOCIEE A LA FACTURE !
                                    rsfse.Edit()
                                    rsfse.Fields("SDES_ETAT_TLA").Value = 1
                                    rsfse.Fields("SDES_NO_SERIE_TLA").Value = noserieTLA
                                    rsfse.Fields("SDES_NB_CHARG_TLA").Value = NullDonneZero(rsfse.Fields("SDES_NB_CHARG_TLA")) + 1

                                    rsfseoubligalaxie.AddNew()
                                    rsfseoubligalaxie.Fields("SFSE_CODE_STOCK").Value = rsfse.Fields("SDES_CODE").Value
                                    rsfseoubligalaxie.Fields("SFSE_SIGNEE").Value = True
                                    rsfseoubligalaxie.Fields("SFSE_SSVBLOC").Value = Trim(infop)
                                    rsfseoubligalaxie.Update()

                                    rsfse.Update()
                                End If

                            End If
                        End If
                    End If
                End If

            End If
            rsfse.MoveNext()

        Next

        If rsdreoublifsegalaxie IsNot Nothing Then
            rsdreoublifsegalaxie.Close()
            rsdreoublifsegalaxie = Nothing
        End If

        If rsfsedreoubligalaxie IsNot Nothing Then
            rsfsedreoubligalaxie.Close()
            rsfsedreoubligalaxie = Nothing
        End If
        ' This warning appears after every SV13 load that got past the DRE check, even if no row
        ' was selected.
        If typeTLA = eConfigTLA.eConfigTLA_130 Then
            MsgBox("ATTENTION : Le TLA connecté est un TLA 1.3x : " & vbCrLf & vbCrLf & "Le chargement s'est effectué correctement mais certaines données confidentielles n'ont pas pu être chiffrées.", MsgBoxStyle.Exclamation, "TransCAM")

        End If

    End Sub

    Sub chargerDansSimulateurTLA(ByRef rsfse As DAO.Recordset, listeSelected As List(Of Boolean))
        Dim buffer As New GroupeSV
        Dim rsfseoubligalaxie As DAO.Recordset = Nothing
        Dim rsfsedreoubligalaxie As DAO.Recordset
        Dim rsdreoublifsegalaxie As DAO.Recordset
        Dim l As Integer

        ' Etape 1 : créer les FSE/DRE dans le TLA

        ' Charger les FSE/DRE dans le TLA
        For i As Integer = 0 To listeSelected.Count - 1
            If (listeSelected(i) = True) Then

                ' Sends the same inputs as chargerLesFacturesTLA but without rights, serial or
                ' version checks, and with no database update. Blocks are taken without an
                ' sfse_code order. The replacement-mode emitter is used for lone invoices only.
                If NullDonneZero(rsfse.Fields("SDES_NO_DRE_ASSOCIEE")) <> 0 Then

                    rsfseoubligalaxie = base_envoi.OpenRecordset("select * from stockage_fse where SFSE_CODE_STOCK = " & rsfse.Fields("SDES_CODE").Value & " and sfse_signee = true", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    rsdreoublifsegalaxie = base_envoi.OpenRecordset("select * from stockage_des where SDES_CODE = " & rsfse.Fields("SDES_NO_DRE_ASSOCIEE").Value, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    rsfsedreoubligalaxie = base_envoi.OpenRecordset("select * from stockage_fse where SFSE_CODE_STOCK = " & rsfse.Fields("SDES_NO_DRE_ASSOCIEE").Value & " and sfse_signee = true", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rsfseoubligalaxie.EOF = False And rsfsedreoubligalaxie.EOF = False And rsdreoublifsegalaxie.EOF = False Then

                        l = FISISV_TLA_CommencerZoneEntree()
                        buffer.SupprimerChamps()
                        buffer.Buffer = rsfseoubligalaxie.Fields("SFSE_SSVBLOC").Value

                        l = FISISV_TLA_CompleterZoneEntree(buffer.Buffer, CInt(buffer.Taillebuffer))
                        buffer.SupprimerChamps()
                        buffer.Buffer = rsfsedreoubligalaxie.Fields("SFSE_SSVBLOC").Value

                        l = FISISV_TLA_CompleterZoneEntree(buffer.Buffer, CInt(buffer.Taillebuffer))

                        l = FISISV_TLA_ChargerFacturesPdT(G_resVitale, rsfse.Fields("SDES_NO_EMETTEUR").Value)

                        TrapSSVError(l)
                        Wait(tempsattentelongapreslecteur)


                    End If
                    ' The DRE recordsets are closed after each pair; the FSE block recordset is
                    ' closed after each selected row.
                    rsdreoublifsegalaxie.Close()
                    rsdreoublifsegalaxie = Nothing
                    rsfsedreoubligalaxie.Close()
                    rsfsedreoubligalaxie = Nothing

                Else

                    If (rsfse.Fields("SDES_TYPE_FACTURE").Value = 1 And NullDonneZero(rsfse.Fields("SDES_NO_DRE_ASSOCIEE")) = 0) Or (rsfse.Fields("SDES_TYPE_FACTURE").Value = 2 And NullDonneZero(rsfse.Fields("SDES_NO_FSE_ASSOCIEE")) = 0) Then

                        rsfseoubligalaxie = base_envoi.OpenRecordset("select * from stockage_fse where SFSE_CODE_STOCK = " & rsfse.Fields("SDES_CODE").Value & " and sfse_signee = true", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        If rsfseoubligalaxie.EOF = False Then
                            buffer.SupprimerChamps()
                            buffer.Buffer = rsfseoubligalaxie.Fields("SFSE_SSVBLOC").Value

                            l = FISISV_TLA_CommencerZoneEntree()
                            l = FISISV_TLA_CompleterZoneEntree(buffer.Buffer, CInt(buffer.Taillebuffer))

                            If moderemplacement <> 0 Then
                                l = FISISV_TLA_ChargerFacturesPdT(G_resVitale, identremplacant & cleidentremplacant)
                            Else
                                l = FISISV_TLA_ChargerFacturesPdT(G_resVitale, rsfse.Fields("SDES_NO_EMETTEUR").Value)
                            End If

                            TrapSSVError(l)
                            Wait(tempsattentelongapreslecteur)

                        End If
                    End If
                End If


                If rsfseoubligalaxie IsNot Nothing Then
                    rsfseoubligalaxie.Close()
                    rsfseoubligalaxie = Nothing
                End If

            End If

            rsfse.MoveNext()
        Next

    End Sub

    Function retour_de_visite(idPraticien As Integer, nom_complet_praticien As String, regime As String, caisse As String, centre As String) As Boolean

        Dim rspratl As DAO.Recordset
        Dim question As String
        Dim noserieTLA As String
        Dim res As String

        rspratl = bdd.OpenRecordset("select * from praticien where idps = " & idPraticien, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

        ' The CPS must be present with a valid code before anything else; -1 and -2 stop the
        ' procedure with a message.
        Select Case EchangeCPSok()
            Case -1
                MsgBox("Vous devez insérer votre CPS avant de lancer ce traitement", MsgBoxStyle.Exclamation, "TransCAM")
                Return False
            Case -2
                MsgBox("Impossible de prendre en compte le changement de CPS :" & vbCrLf & "vous devez saisir un code porteur valide", MsgBoxStyle.Exclamation, "TransCAM")
                Return False
        End Select

        ' Vérifier le paramétrage du TLA et la liste des fonctionnalités autorisées pour la lectrice qui l'utilise
        If TLA_FonctionsAutorisees(rspratl.Fields("idps").Value, True, True) < 1 Then
            MsgBox("Le TLA connecté ne permet pas d'effectuer cette opération.", MsgBoxStyle.Exclamation, "TransCAM")
            Return False
        End If

        If TLA_FonctionsAutorisees(rspratl.Fields("idps").Value, False, True) = 2 Then
            If typeTLA = eConfigTLA.eConfigTLA_130 Then
                res = "ATTENTION : le TLA connecté est en version 1.3x" & vbCrLf & vbCrLf & _
                  "Si votre TLA contient des FSE partiellement sécurisées," & vbCrLf & _
                  "elles ne pourront pas être déchargées et risquent d'être" & vbCrLf & _
                  "rechargées de nouveau dans le TLA." & vbCrLf & vbCrLf & _
                  "Vous devez certifier entièrement ces FSE sur le TLA" & vbCrLf & _
                  "en mode 'déconnecté' avant de continuer." & vbCrLf & vbCrLf

                res = res + "Voulez-vous continuer ?"
                If MsgBox(res, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "TransCAM") = MsgBoxResult.No Then
                    rspratl.Close()
                    rspratl = Nothing
                    Return False
                End If
            End If
        End If

        ' Recup numero de serie du tla
        noserieTLA = TLA_RecupererNoSerie()

        question = "Voulez-vous commencer la procédure de retour de visite" & vbCrLf & "pour le praticien " & nom_complet_praticien & " ?" & vbCrLf & vbCrLf
        question = question & "Numéro de série du TLA connecté : " & noserieTLA

        ' The default button is No. On Yes, the praticien identifier plus key is passed as nofact,
        ' and suppression is always requested.
        If MsgBox(question, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "TransCAM") = MsgBoxResult.Yes Then
            TLA_RetourVisite(rspratl.Fields("idps").Value, rspratl.Fields("noidentfac").Value & rspratl.Fields("cleidentfac").Value, noserieTLA, True, regime, caisse, centre)
            rspratl.Close()
            rspratl = Nothing
            Return True
        Else
            rspratl.Close()
            rspratl = Nothing
            Return False
        End If
    End Function


    Function decharger_beneficiaires(idPraticien As Integer) As Boolean
        ' idPraticien is used as a row offset from the first praticien, not as an idps: 0 selects
        ' the first row and 3 the fourth.
        rsPraticien.MoveFirst()
        rsPraticien.Move(idPraticien)


        Select Case EchangeCPSok()
            Case -1
                MsgBox("Vous devez insérer votre CPS avant de lancer ce traitement", MsgBoxStyle.Exclamation, "TransCAM")
                Return False
            Case -2
                MsgBox("Impossible de prendre en compte le changement de CPS :" & vbCrLf & "vous devez saisir un code porteur valide", MsgBoxStyle.Exclamation, "TransCAM")
                Return False
        End Select

        Dim nom As String = rsPraticien.Fields("nomps").Value & " " & rsPraticien.Fields("prenomps").Value & " (" & rsPraticien.Fields("noidentfac").Value & ")"
        Dim noserieTLA As String = TLA_RecupererNoSerie()
        Dim question As String
        question = "Voulez-vous commencer la procédure de déchargement des bénéficiaires" & vbCrLf & "pour le praticien " & nom & " ?" & vbCrLf & vbCrLf
        question = question & "Numéro de série du TLA connecté : " & noserieTLA

        ' The default button is No. On Yes, the beneficiaries are unloaded for that row's
        ' identifier plus key and then erased from the TLA.
        If MsgBox(question, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "TransCAM") = MsgBoxResult.Yes Then
            TLA_DechargementBeneficiaires(rsPraticien.Fields("idps").Value, rsPraticien.Fields("noidentfac").Value & rsPraticien.Fields("cleidentfac").Value, noserieTLA, True)
            Return True
        Else
            Return False
        End If
    End Function
End Module
End Namespace
