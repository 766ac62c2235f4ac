' Removes database rows and files older than a retention cutoff, where the cutoff comes from a
' purge type and a duration, and keeps running totals of what was removed. PurgeAuto turns the
' duration into a cutoff date and runs the deletions for the chosen type. On every path that
' raises no error, it then runs shared cleanup of reception rows and orphaned stockage_STS rows.
' Most Delete_* helpers first write '#SUPPRIME#' into the rows they target, then remove all marked
' rows with one DELETE. Each DELETE is counted beforehand by CompterEnregistrements, and the
' shared counters are read every second by a WinForms timer that reports progress. PurgeLog
' separately trims the application log file using the same cutoff rule.
Option Compare Text

Imports DAO
Imports Teleservices
Imports Teleservices.structures_publiques_generales
Imports Teleservices.Structures_publiques_services.teleservices_librairie
Imports ZenveLio.structures_publiques_librairie
Imports ZenveLio.structures_publiques_fse
Imports ZenveLio.interface_entree_generale_librairie
Imports ZenveLio.accesbd32

Namespace ZenveLio
Module AutoPurgMod
	''' <summary>
	''' Running total of rows removed, or marked for removal, by PurgeAuto and its helpers. Nothing
	''' in this module resets it, so it accumulates across successive calls.
	''' </summary>
	Public Purge_EnrDeleted As Integer
	''' <summary>
	''' Running total of files removed with Kill. Like the row counter, it is never reset in this
	''' module.
	''' </summary>
	Public Purge_FilesDeleted As Integer
	''' <summary>
	''' WinForms timer whose Tick runs on the UI thread only while messages are being processed,
	''' which is why the long purge loops call DoEvents.
	''' </summary>
	Private WithEvents timer_maj_purge As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Purge type and duration in progress, saved by PurgeAuto so that each tick can report them
    ''' along with the counters.
    ''' </summary>
    Private typePurgeEnCours As PURGEAUTO_TYPE
    Private dureePurgeEnCours As PURGEAUTO_DUREE

	'Variable publique de la Fenetre d'affichage du processus de purge automatique
	Public purgeFrm As AutoPurg = Nothing

	' Procedure evenementielle lancee par le Timer
	' 1) Récupère via les variables publiques l'avancement de la purge en cours
	' 2) Affiche les infos de purge sur la feuille
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles timer_maj_purge.Tick

		'Signalement interface librairie
		If interface_librairie.signalerAvancementPurge(typePurgeEnCours, dureePurgeEnCours, Purge_EnrDeleted, Purge_FilesDeleted) = False And Not purgeFrm Is Nothing Then
			' Because the condition uses And rather than AndAlso, the library is always called
			' first. The form is updated only when that call returns False and a form is set.
			purgeFrm.signalerAvancementPurge(typePurgeEnCours, dureePurgeEnCours, Purge_EnrDeleted, Purge_FilesDeleted)
		End If

	End Sub

	' ****************************************************************
	' * PurgeAuto - fonction permettant d'effectuer les purges auto  *
	' *                                                              *
	' * Parametres                                                   *
	' * - PURGEAUTO_TYPE itype : type de données a purger (FSE, ARL, *
	' *   RSP, ...)                                                  *
	' * - PURGEAUTO_DUREE iduree : durée de conservation des éléments*
	' *   reçus antérieurement a purger                              *
	' *                                                              *
	' * Valeur retournée                                             *
	' * - 0 si KO                                                    *
	' * - != 0 s'il n'y a pas eu d'erreur sur le traitement          *
	' ****************************************************************
	Public Function PurgeAuto(ByVal itype As PURGEAUTO_TYPE, ByVal iduree As PURGEAUTO_DUREE) As Short
		Dim Sql As String
		Dim strDate As String
		' Starts as Nothing, which for Date is its minimum value. If iduree matches no case below,
		' the cutoff stays there and no dated record can fall before it.
		Dim dateLimite As Date = Nothing
		Dim carr_init As System.Windows.Forms.Cursor
		Dim RsLot As DAO.Recordset
		Dim nomFichier As String

        'Resetter l'interval du timer a chaque entrée dans la fonction
        timer_maj_purge.Interval = 1000
        ' Restarts the one-second progress timer on each call. It is stopped on both the normal
        ' exit and the error exit.
        timer_maj_purge.Start()

        'Memorisation du type et de la durée de purge en cours
        typePurgeEnCours = itype
        dureePurgeEnCours = iduree

        ' Errors from here on jump to err_, which reports them and returns 0. The
        ' Delete_ReceptionARL_*, Delete_ARL_sansLot and Delete_RSP helpers catch their own errors.
        ' Errors from CompterEnregistrements, Delete_FSEduLot, FichierNeContientQueDesLotsAPurger
        ' and SupprimerFichiersOutNonReferences come back to this handler.
        On Error GoTo err_
        ' Saved so the caller's cursor can be restored on both exits.
        carr_init = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Détermination de la date limite purge
        Select Case iduree
            ' Each case subtracts from today. With month intervals, DateAdd falls back to the last
            ' valid day, so the 31st minus 6 months, landing in a 30-day month, gives the 30th.
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_90j
                dateLimite = DateAdd(DateInterval.Day, -90, Today)
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_6m
                dateLimite = DateAdd(DateInterval.Month, -6, Today)
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_1a
                dateLimite = DateAdd(DateInterval.Year, -1, Today)
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_18m
                dateLimite = DateAdd(DateInterval.Month, -18, Today)
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_2a
                dateLimite = DateAdd(DateInterval.Year, -2, Today)
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_3a
                dateLimite = DateAdd(DateInterval.Year, -3, Today)
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_4a
                dateLimite = DateAdd(DateInterval.Year, -4, Today)
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_5a
                dateLimite = DateAdd(DateInterval.Year, -5, Today)
        End Select
		' Month comes first because Jet reads #...# literals in month/day order. The text is
		' spliced into each query, and only rows strictly before it match, so records dated on the
		' cutoff day itself are kept.
		strDate = dateLimite.ToString("MM/dd/yyyy")


        ' Each branch deletes only data for its type. Several branches follow their stockage_DES
        ' delete with the same orphan stockage_FSE delete.
        Select Case itype

            Case PURGEAUTO_TYPE.PURGEAUTO_FSE_ACC

                ' Targets accepted rows of type E or G whose ARL date is before the cutoff. The
                ' count is taken before Execute because CompterEnregistrements reruns the WHERE as
                ' a SELECT and would find nothing afterwards.
                Sql = "DELETE DISTINCTROW stockage_DES.SDES_ACCEPTEE, stockage_DES.SDES_TYPE_FSE, stockage_DES.SDES_DATE_ARL From stockage_DES WHERE (((stockage_DES.SDES_ACCEPTEE)=Yes) AND (stockage_DES.SDES_TYPE_FSE='E' or stockage_DES.SDES_TYPE_FSE='G') AND ((stockage_DES.SDES_DATE_ARL)<#" & strDate & "#));"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                bdd.Execute(Sql)

                ' Removes stockage_FSE rows whose SFSE_CODE_STOCK matches no stockage_DES row. It
                ' must run after the DES delete so that rows just orphaned are caught, and it also
                ' sweeps up orphans left by earlier runs.
                Sql = "DELETE DISTINCTROW stockage_FSE.*, stockage_DES.SDES_CODE " & _
                "FROM stockage_FSE LEFT JOIN stockage_DES ON stockage_FSE.SFSE_CODE_STOCK = stockage_DES.SDES_CODE " & _
                "WHERE (((stockage_DES.SDES_CODE) Is Null));"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                bdd.Execute(Sql)

            Case PURGEAUTO_TYPE.PURGEAUTO_FSE_ANN

                ' Targets cancelled rows, dated by SDES_DATFSE rather than by the ARL date.
                Sql = "DELETE DISTINCTROW stockage_DES.SDES_ANNULEE, stockage_DES.SDES_DATFSE From stockage_DES WHERE (((stockage_DES.SDES_ANNULEE)=Yes) AND ((stockage_DES.SDES_DATFSE)<#" & strDate & "#));"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                bdd.Execute(Sql)

                Sql = "DELETE DISTINCTROW stockage_FSE.*, stockage_DES.SDES_CODE " & _
                "FROM stockage_FSE LEFT JOIN stockage_DES ON stockage_FSE.SFSE_CODE_STOCK = stockage_DES.SDES_CODE " & _
                "WHERE (((stockage_DES.SDES_CODE) Is Null));"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                bdd.Execute(Sql)

            Case PURGEAUTO_TYPE.PURGEAUTO_FS_IRIS

                ' Targets accepted rows of type 'I', using the ARL date.
                Sql = "DELETE DISTINCTROW stockage_DES.SDES_ACCEPTEE, stockage_DES.SDES_TYPE_FSE, stockage_DES.SDES_DATE_ARL " & _
                "From stockage_DES " & _
                "WHERE (((stockage_DES.SDES_ACCEPTEE)=Yes) AND ((stockage_DES.SDES_TYPE_FSE)='I') AND ((stockage_DES.SDES_DATE_ARL)<#" & strDate & "#));"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                bdd.Execute(Sql)

                Sql = "DELETE DISTINCTROW stockage_FSE.*, stockage_DES.SDES_CODE " & _
                "FROM stockage_FSE LEFT JOIN stockage_DES ON stockage_FSE.SFSE_CODE_STOCK = stockage_DES.SDES_CODE " & _
                "WHERE (((stockage_DES.SDES_CODE) Is Null));"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                bdd.Execute(Sql)

            Case PURGEAUTO_TYPE.PURGEAUTO_FS_SANSVITALE

                ' Targets type 'S' rows by SDES_DATFSE, whatever their accepted flag.
                Sql = "DELETE DISTINCTROW stockage_DES.*, stockage_DES.SDES_TYPE_FSE, stockage_DES.SDES_DATFSE " & _
                "From stockage_DES " & _
                "WHERE (((stockage_DES.SDES_TYPE_FSE)='S') AND ((stockage_DES.SDES_DATFSE)<#" & strDate & "#));"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                bdd.Execute(Sql)

                Sql = "DELETE DISTINCTROW stockage_FSE.*, stockage_DES.SDES_CODE " & _
                "FROM stockage_FSE LEFT JOIN stockage_DES ON stockage_FSE.SFSE_CODE_STOCK = stockage_DES.SDES_CODE " & _
                "WHERE (((stockage_DES.SDES_CODE) Is Null));"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                bdd.Execute(Sql)

            Case PURGEAUTO_TYPE.PURGEAUTO_LOT_ACC

                ' Selects accepted lots with ENV_ETAT 4 and an ARL reception before the cutoff.
                ' File paths are read here before the rows are deleted further down.
                Sql = "SELECT DISTINCTROW ENVOI_LOT.ENV_CODE, ENVOI_LOT.ENV_ETAT, ENVOI_LOT.ENV_ACCEPTE, ENVOI_LOT.ENV_DATE_RECEPT_ARL, ENVOI_LOT.ENV_BAL, ENVOI_LOT.ENV_FICHIER " & _
                " From ENVOI_LOT " & _
                "WHERE (((ENVOI_LOT.ENV_ETAT)=4) AND ((ENVOI_LOT.ENV_ACCEPTE)=Yes) AND ((ENVOI_LOT.ENV_DATE_RECEPT_ARL)<#" & strDate & "#));"
                ' Lots live in base_envoi, while the stockage tables are deleted through bdd.
                RsLot = base_envoi.OpenRecordset(Sql, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                While RsLot.EOF = False
                    ' Each lot's stockage rows are removed before the lot row itself is deleted
                    ' below.
                    Delete_FSEduLot(RsLot.Fields("ENV_CODE").Value)
                    ' The path is ENV_BAL and ENV_FICHIER joined with no separator, so ENV_BAL has
                    ' to end with one. Dir returns an empty name when no such file exists, so
                    ' absent files are skipped and not counted.
                    If Dir(RsLot.Fields("ENV_BAL").Value & RsLot.Fields("ENV_FICHIER").Value, FileAttribute.Normal) <> "" Then
                        ' Several lots can share one file, so the file is killed only when every
                        ' lot naming it is itself past the cutoff. For example, a file holding one
                        ' old accepted lot and one lot in another state is kept.
                        If FichierNeContientQueDesLotsAPurger(RsLot.Fields("ENV_BAL").Value, RsLot.Fields("ENV_FICHIER").Value, dateLimite) Then
                            nomFichier = RsLot.Fields("ENV_BAL").Value & RsLot.Fields("ENV_FICHIER").Value
                            SetFileAttributes(nomFichier, 128)
                            Kill(RsLot.Fields("ENV_BAL").Value & RsLot.Fields("ENV_FICHIER").Value)
                            Purge_FilesDeleted = Purge_FilesDeleted + 1
                        End If
                    End If
                    RsLot.MoveNext()
                    ' DoEvents lets the progress timer tick and the form repaint. The wait cursor
                    ' is set again right after, because processing messages can bring back the
                    ' default cursor.
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                End While
                RsLot.Close()
                RsLot = Nothing

                System.Windows.Forms.Application.DoEvents()

                ' Uses the same filter as the loop above, so it deletes the lots just visited, now
                ' that their stockage rows and files are gone.
                Sql = "DELETE DISTINCTROW ENVOI_LOT.ENV_ETAT, ENVOI_LOT.ENV_ACCEPTE, ENVOI_LOT.ENV_DATE_RECEPT_ARL " & _
                "From ENVOI_LOT " & _
                "WHERE (((ENVOI_LOT.ENV_ETAT)=4) AND ((ENVOI_LOT.ENV_ACCEPTE)=Yes) AND ((ENVOI_LOT.ENV_DATE_RECEPT_ARL)<#" & strDate & "#));"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                base_envoi.Execute(Sql)

                ' - supprimer les lots traites manuellement
                Sql = "SELECT DISTINCTROW ENVOI_LOT.ENV_CODE, ENVOI_LOT.ENV_ETAT, ENVOI_LOT.ENV_DATE_T_MANUEL, ENVOI_LOT.ENV_BAL, ENVOI_LOT.ENV_FICHIER " & _
                "From ENVOI_LOT " & _
                "WHERE (((ENVOI_LOT.ENV_ETAT)=7) AND ((ENVOI_LOT.ENV_DATE_T_MANUEL)<#" & strDate & "#));"
                ' Second pass for lots with ENV_ETAT 7, dated by ENV_DATE_T_MANUEL. It follows the
                ' same file rule as the first pass but does not call DoEvents inside the loop.
                RsLot = base_envoi.OpenRecordset(Sql, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                While RsLot.EOF = False
                    Delete_FSEduLot(RsLot.Fields("ENV_CODE").Value)
                    If Dir(RsLot.Fields("ENV_BAL").Value & RsLot.Fields("ENV_FICHIER").Value, FileAttribute.Normal) <> "" Then
                        If FichierNeContientQueDesLotsAPurger(RsLot.Fields("ENV_BAL").Value, RsLot.Fields("ENV_FICHIER").Value, dateLimite) Then
                            nomFichier = RsLot.Fields("ENV_BAL").Value & RsLot.Fields("ENV_FICHIER").Value
                            SetFileAttributes(nomFichier, 128)
                            Kill(RsLot.Fields("ENV_BAL").Value & RsLot.Fields("ENV_FICHIER").Value)
                            Purge_FilesDeleted = Purge_FilesDeleted + 1
                        End If
                    End If
                    RsLot.MoveNext()
                End While
                RsLot.Close()
                RsLot = Nothing

                Sql = "DELETE ENVOI_LOT.ENV_CODE FROM ENVOI_LOT WHERE (((ENVOI_LOT.ENV_ETAT)=7) AND ((ENVOI_LOT.ENV_DATE_T_MANUEL)<#" & strDate & "#));"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                base_envoi.Execute(Sql)

                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                ' Runs after the lot rows are gone, so ARL rows that belonged to the deleted lots
                ' now have no lot and fall under its date test.
                Delete_ARL_sansLot(strDate)

                ' Removes any file in a mailbox out folder that is no longer named by a remaining
                ' ENVOI_LOT row.
                SupprimerFichiersOutNonReferences()

            Case PURGEAUTO_TYPE.PURGEAUTO_ARL_NR

                ' For this type only ARL rows without a lot are purged.
                Delete_ARL_sansLot(strDate)

            Case PURGEAUTO_TYPE.PURGEAUTO_RSP

                ' Purges RSP files and their reception rows older than the cutoff.
                Delete_RSP(strDate)

            Case PURGEAUTO_TYPE.PURGEAUTO_ERREURS_TRAIT

                ' Deletes only error rows already flagged as corrected whose ERSP_DATE_RSP is
                ' before the cutoff.
                Sql = "DELETE DISTINCTROW ERREURS_RSP.*, ERREURS_RSP.ERSP_DATE_CORR, ERREURS_RSP.ERSP_CORRIGEE " & _
                "From ERREURS_RSP " & _
                "WHERE (((ERREURS_RSP.ERSP_DATE_RSP)<#" & strDate & "#) And ((ERREURS_RSP.ERSP_CORRIGEE)= True));"

                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                base_envoi.Execute(Sql)

            Case PURGEAUTO_TYPE.PURGEAUTO_FSE_NON_SIGNEES
                ' Deletes unsigned rows by SDES_DATFSE, then removes the stockage_FSE rows this
                ' leaves orphaned.
                Sql = "DELETE DISTINCTROW stockage_DES.SDES_FSE_SIGNEE, stockage_DES.SDES_DATFSE From stockage_DES WHERE stockage_DES.SDES_FSE_SIGNEE=No And stockage_DES.SDES_DATFSE<#" & strDate & "#;"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                bdd.Execute(Sql)
                Sql = "DELETE DISTINCTROW stockage_FSE.*, stockage_DES.SDES_CODE FROM stockage_FSE LEFT JOIN stockage_DES On stockage_FSE.SFSE_CODE_STOCK = stockage_DES.SDES_CODE WHERE (((stockage_DES.SDES_CODE) Is Null));"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                bdd.Execute(Sql)

            Case PURGEAUTO_TYPE.PURGEAUTO_ANR_SERVICE

                ' Selects reception rows whose file name starts with one of seven prefixes and was
                ' received before the cutoff. Files are killed first, while their paths can still
                ' be read from the rows.
                Sql = "Select RECEPTION_ARL.REC_NOM_FICHIER, RECEPTION_ARL.REC_DATE_RECEPT, RECEPTION_ARL.REC_CHEMIN_FICHIER " & _
                "From RECEPTION_ARL " & _
                "WHERE (((RECEPTION_ARL.REC_NOM_FICHIER) Like 'FIC*' Or (RECEPTION_ARL.REC_NOM_FICHIER) Like 'MES*' Or (RECEPTION_ARL.REC_NOM_FICHIER) Like 'REM*' Or (RECEPTION_ARL.REC_NOM_FICHIER) Like 'VIR*' Or (RECEPTION_ARL.REC_NOM_FICHIER) Like 'ETA*' Or (RECEPTION_ARL.REC_NOM_FICHIER) Like 'ARP*' Or (RECEPTION_ARL.REC_NOM_FICHIER) Like 'ETR*') AND ((RECEPTION_ARL.REC_DATE_RECEPT)<#" & strDate & "#));"
                RsLot = base_envoi.OpenRecordset(Sql, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

                While RsLot.EOF = False
                    ' Files already missing are skipped and not counted.
                    If Dir(RsLot.Fields("REC_CHEMIN_FICHIER").Value, FileAttribute.Normal) <> "" Then
                        SetFileAttributes(CStr(RsLot.Fields("REC_CHEMIN_FICHIER").Value), 128)
                        Kill(RsLot.Fields("REC_CHEMIN_FICHIER").Value)
                        Purge_FilesDeleted = Purge_FilesDeleted + 1
                    End If
                    RsLot.MoveNext()
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                End While
                RsLot.Close()
                RsLot = Nothing

                ' Uses the same prefix and date filter as the SELECT above, so it removes the rows
                ' whose files were just handled.
                Sql = "DELETE RECEPTION_ARL.REC_NOM_FICHIER, RECEPTION_ARL.REC_DATE_RECEPT " & _
                "From RECEPTION_ARL " & _
                "WHERE (((RECEPTION_ARL.REC_NOM_FICHIER) Like 'FIC*' Or (RECEPTION_ARL.REC_NOM_FICHIER) Like 'MES*' Or (RECEPTION_ARL.REC_NOM_FICHIER) Like 'REM*' Or (RECEPTION_ARL.REC_NOM_FICHIER) Like 'VIR*' Or (RECEPTION_ARL.REC_NOM_FICHIER) Like 'ETA*' Or (RECEPTION_ARL.REC_NOM_FICHIER) Like 'ARP*' Or (RECEPTION_ARL.REC_NOM_FICHIER) Like 'ETR*') AND ((RECEPTION_ARL.REC_DATE_RECEPT)<#" & strDate & "#));"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                bdd.Execute(Sql)
            Case PURGEAUTO_TYPE.PURGEAUTO_RETOURS_TRAIT

                'Purge des retours traités
                Sql = "DELETE * FROM retourpaiements WHERE (RETOURTRAITE='T' AND datecreation<#" & strDate & "#);"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                bdd.Execute(Sql)

            Case PURGEAUTO_TYPE.PURGEAUTO_RETOURS

                'Purge de tous les retours
                Sql = "DELETE * FROM retourpaiements WHERE (datecreation<#" & strDate & "#);"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                bdd.Execute(Sql)

            Case PURGEAUTO_TYPE.PURGEAUTO_TIERS

                'Purge de tous les tiers
                Sql = "DELETE * FROM paiements WHERE (datefds<#" & strDate & "#);"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                bdd.Execute(Sql)

            Case PURGEAUTO_TYPE.PURGEAUTO_ACTES

                'Purge de tous les actes
                Sql = "DELETE * FROM actes WHERE (datefse<#" & strDate & "#);"
                Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
                bdd.Execute(Sql)

            Case Else
                ' An unknown type only shows a message. Execution still continues into the shared
                ' cleanup below, and the function returns True.
                teleservices_librairie.afficherPopUp("Type de purge non implémentée...", popupErreurType.MsgBoxOK)
        End Select

        ' Shared cleanup for every type: reception rows whose file is gone, then ARL-named
        ' reception rows with no ARL record.
        Delete_ReceptionARL_sansFichiers()

        Delete_ReceptionARL_sansARL()

        ' Placed last so it sees the stockage_DES deletions made by whichever branch ran.
        Sql = "DELETE DISTINCTROW stockage_STS.*, stockage_DES.SDES_CODE " & _
        "FROM stockage_STS LEFT JOIN stockage_DES ON stockage_STS.SSTS_CODE_STOCK = stockage_DES.SDES_CODE " & _
        "WHERE (((stockage_DES.SDES_CODE) Is Null));"
        Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(Sql)
        bdd.Execute(Sql)

        System.Windows.Forms.Cursor.Current = carr_init

        ' True converts to -1 in the Short result, so success is any nonzero value and failure is
        ' 0.
        PurgeAuto = True
        timer_maj_purge.Stop()
        Exit Function
err_:
        timer_maj_purge.Stop()
        ' RsLot is non-Nothing only if the error struck while a recordset was open, because every
        ' loop sets it to Nothing right after closing.
        If Not RsLot Is Nothing Then RsLot.Close()
        RsLot = Nothing
        System.Windows.Forms.Cursor.Current = Teleservices.declare32.vbnormal
        teleservices_librairie.afficherPopUp("Erreur " & Err.Number & " pendant la purge : " & ErrorToString() & vbNewLine & vbNewLine & "Il est très fortement déconseillé de continuer à télétransmettre avant d'avoir résolu ce problème et relancé une purge sans obtenir d'erreur.", popupErreurType.MsgBoxOK)
        Log("Erreur " & Err.Number & " pendant la purge : " & ErrorToString() & ". Il est très fortement déconseillé de continuer à télétransmettre avant d'avoir résolu ce problème et relancé une purge sans obtenir d'erreur.")
        System.Windows.Forms.Cursor.Current = carr_init
        ' 0 tells the caller that the purge did not finish.
        PurgeAuto = 0

	End Function

    ''' <summary>
    ''' Scans every reception_arl row and marks each one whose file no longer exists, then deletes
    ''' all marked rows in one statement. An error jumps to err_Aff, which ends the sub silently.
    ''' Rows already marked at that point are removed by the final DELETE of a later run.
    ''' </summary>
    Public Sub Delete_ReceptionARL_sansFichiers()
        Dim Rs As DAO.Recordset

        On Error GoTo err_Aff

        Rs = base_envoi.OpenRecordset("select * from reception_arl", RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        While Not Rs.EOF

            ' Dir returns an empty name when the path names no existing file.
            If Dir(Rs.Fields("rec_chemin_fichier").Value, FileAttribute.Normal) = "" Then
                'Le fichier n'existe plus => on marque l'enregistrement a supprimer
                Rs.Edit()
                Rs.Fields("rec_chemin_fichier").Value = "#SUPPRIME#"
                Rs.Fields("rec_nom_fichier").Value = "#SUPPRIME#"
                Rs.Update(, False)
                ' Counted at marking time, not when the DELETE runs.
                Purge_EnrDeleted = Purge_EnrDeleted + 1
            End If

            Rs.MoveNext()
        End While
        Rs.Close()
        Rs = Nothing

        ' Also deletes rows marked by the other helpers here that were not yet removed.
        base_envoi.Execute("DELETE DISTINCTROW RECEPTION_ARL.REC_NOM_FICHIER From RECEPTION_ARL WHERE (((RECEPTION_ARL.REC_NOM_FICHIER)='#SUPPRIME#'));")

        Exit Sub
err_Aff:

    End Sub

    ''' <summary>
    ''' Same as Delete_ReceptionARL_sansFichiers, but limited to rows whose rec_codebal equals
    ''' identprat. Quotes are doubled so a quote in the value cannot end the SQL literal. It is not
    ''' called from this module.
    ''' </summary>
    Public Sub Delete_ReceptionARL_sansFichiers_parpraticien(ByVal identprat As Object)
        Dim Rs As DAO.Recordset

        On Error GoTo err_Aff

        Rs = base_envoi.OpenRecordset("select * from reception_arl where rec_codebal='" & Replace(identprat & "", "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        While Not Rs.EOF

            If Dir(Rs.Fields("rec_chemin_fichier").Value, FileAttribute.Normal) = "" Then
                'Le fichier n'existe plus => on marque l'enregistrement a supprimer
                Rs.Edit()
                Rs.Fields("rec_chemin_fichier").Value = "#SUPPRIME#"
                Rs.Fields("rec_nom_fichier").Value = "#SUPPRIME#"
                Rs.Update(, False)
                Purge_EnrDeleted = Purge_EnrDeleted + 1
            End If

            Rs.MoveNext()
        End While
        Rs.Close()
        Rs = Nothing

        base_envoi.Execute("DELETE DISTINCTROW RECEPTION_ARL.REC_NOM_FICHIER From RECEPTION_ARL WHERE (((RECEPTION_ARL.REC_NOM_FICHIER)='#SUPPRIME#'));")

        Exit Sub
err_Aff:

    End Sub

	''' <summary>
	''' For reception rows named ARL* that no ARL row points to through ARL_CODE_RECEPTION, deletes
	''' the file and its ETA companion, then marks and deletes the row.
	''' </summary>
	Public Sub Delete_ReceptionARL_sansARL()
		Dim Rs As DAO.Recordset, chaine As String

		On Error GoTo err_Aff

		Rs = base_envoi.OpenRecordset("SELECT DISTINCTROW RECEPTION_ARL.*, ARL.ARL_CODE " & _
										"FROM RECEPTION_ARL LEFT JOIN ARL ON RECEPTION_ARL.REC_CODE = ARL.ARL_CODE_RECEPTION " & _
										"WHERE ARL.ARL_CODE Is Null AND RECEPTION_ARL.REC_NOM_FICHIER Like 'ARL*'", RecordsetTypeEnum.dbOpenDynaset, dbOptions)

		While Not Rs.EOF

			If Dir(Rs.Fields("REC_CHEMIN_FICHIER").Value, FileAttribute.Normal) <> "" Then
				SetFileAttributes(CStr(Rs.Fields("REC_CHEMIN_FICHIER").Value), 128)
				Kill(Rs.Fields("REC_CHEMIN_FICHIER").Value)
				Purge_FilesDeleted = Purge_FilesDeleted + 1
			End If

            ' Builds the companion path by dropping the last 8 characters, appending "ETA", then
            ' re-adding the last 5. A path ending "ABC12345" gives one ending "ETA12345". A path
            ' shorter than 8 characters raises an error, which sends control to err_Aff.
            chaine = Left(Rs.Fields("REC_CHEMIN_FICHIER").Value, Len(Rs.Fields("REC_CHEMIN_FICHIER").Value) - 8) & "ETA" & Right(Rs.Fields("REC_CHEMIN_FICHIER").Value, 5)

			If Dir(chaine, FileAttribute.Normal) <> "" Then
				SetFileAttributes(chaine, 128)
				Kill(chaine)
				Purge_FilesDeleted = Purge_FilesDeleted + 1
			End If

			Rs.Edit()
			Rs.Fields("REC_CHEMIN_FICHIER").Value = "#SUPPRIME#"
			Rs.Fields("REC_NOM_FICHIER").Value = "#SUPPRIME#"
			Rs.Update(, False)
			' Counted once per row, whether or not either file existed.
			Purge_EnrDeleted = Purge_EnrDeleted + 1

			Rs.MoveNext()

		End While

		Rs.Close()
		Rs = Nothing

		base_envoi.Execute("DELETE DISTINCTROW RECEPTION_ARL.REC_NOM_FICHIER From RECEPTION_ARL WHERE (((RECEPTION_ARL.REC_NOM_FICHIER)='#SUPPRIME#'));")

		Exit Sub
err_Aff:

	End Sub

    ''' <summary>
    ''' Targets ARL rows that no ENVOI_LOT row references through ENV_CODE_ARL and whose reception
    ''' is older than datesuppr or absent. The left join gives a null date when there is no
    ''' reception row. datesuppr must already be formatted for a #...# literal, as PurgeAuto does.
    ''' </summary>
    Public Sub Delete_ARL_sansLot(ByVal datesuppr As String)
        Dim Rs As DAO.Recordset

        On Error GoTo err_Aff
        Rs = base_envoi.OpenRecordset("SELECT DISTINCTROW ENVOI_LOT.ENV_CODE, ENVOI_LOT.ENV_REGROUP_FIC, ENVOI_LOT.ENV_ARL_NO_LOT, ENVOI_LOT.ENV_NOM_PRAT, " & _
        "ARL.ARL_TYPE_CODE_TRAIT, ARL.ARL_CODE_TRAIT, ARL.ARL_LIBELLE_TRAIT, " & _
        "RECEPTION_ARL.REC_CHEMIN_FICHIER, RECEPTION_ARL.REC_NOM_FICHIER, RECEPTION_ARL.REC_DATE_RECEPT " & _
        "FROM (ARL LEFT JOIN ENVOI_LOT ON ARL.ARL_CODE = ENVOI_LOT.ENV_CODE_ARL) LEFT JOIN RECEPTION_ARL ON ARL.ARL_CODE_RECEPTION = RECEPTION_ARL.REC_CODE " & _
        "WHERE (((ENVOI_LOT.ENV_CODE) Is Null) AND (RECEPTION_ARL.REC_DATE_RECEPT < #" & datesuppr & "# OR RECEPTION_ARL.REC_DATE_RECEPT IS NULL))" & _
        ";", RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' From here a failing statement is skipped and the next one runs, so one bad row does not
        ' stop the final DELETE.
        On Error Resume Next
        While Not Rs.EOF
            Rs.Edit()
            ' The marker goes into ARL_CODE_TRAIT, a field of ARL, so the edit through the joined
            ' recordset updates ARL and the final DELETE targets only ARL.
            Rs.Fields("ARL_CODE_TRAIT").Value = "#SUPPRIME#"
            Rs.Update(, False)
            Purge_EnrDeleted = Purge_EnrDeleted + 1
            Rs.MoveNext()
        End While

        Rs.Close()
        Rs = Nothing

        base_envoi.Execute("DELETE From ARL WHERE ARL_CODE_TRAIT='#SUPPRIME#'")
        Exit Sub

err_Aff:

    End Sub

	''' <summary>
	''' For reception rows named RSP* received before datesuppr, deletes the file and its ETR
	''' companion, then marks and deletes the rows.
	''' </summary>
	Public Sub Delete_RSP(ByVal datesuppr As String)

		' FB 2289 : Suppression du fichier physique du RSP, mais PAS de l'enregistrement de la table de traitement RSP dès que la purge RSP est lancée

		Dim Rs As DAO.Recordset, chaine As String

		On Error GoTo err_Aff

		Rs = base_envoi.OpenRecordset("SELECT DISTINCTROW RECEPTION_ARL.* From RECEPTION_ARL WHERE (((RECEPTION_ARL.REC_NOM_FICHIER) Like 'RSP*') AND ((RECEPTION_ARL.REC_DATE_RECEPT)<#" & datesuppr & "#));", RecordsetTypeEnum.dbOpenDynaset, dbOptions)

		While Not Rs.EOF

			If Dir(Rs.Fields("REC_CHEMIN_FICHIER").Value, FileAttribute.Normal) <> "" Then
				SetFileAttributes(CStr(Rs.Fields("REC_CHEMIN_FICHIER").Value), 128)
				Kill(Rs.Fields("REC_CHEMIN_FICHIER").Value)
				Purge_FilesDeleted = Purge_FilesDeleted + 1
			End If

			' Same path derivation as in Delete_ReceptionARL_sansARL, but with "ETR": the three
			' characters eighth to sixth from the end are replaced.
			chaine = Left(Rs.Fields("REC_CHEMIN_FICHIER").Value, Len(Rs.Fields("REC_CHEMIN_FICHIER").Value) - 8) & "ETR" & Right(Rs.Fields("REC_CHEMIN_FICHIER").Value, 5)
			If Dir(chaine, FileAttribute.Normal) <> "" Then
				SetFileAttributes(chaine, 128)
				Kill(chaine)
				Purge_FilesDeleted = Purge_FilesDeleted + 1
			End If

			Rs.Edit()
			Rs.Fields("REC_CHEMIN_FICHIER").Value = "#SUPPRIME#"
			Rs.Fields("REC_NOM_FICHIER").Value = "#SUPPRIME#"
			Rs.Update(, False)
			Purge_EnrDeleted = Purge_EnrDeleted + 1

			Rs.MoveNext()

		End While

		Rs.Close()
		Rs = Nothing

		base_envoi.Execute("DELETE DISTINCTROW RECEPTION_ARL.REC_NOM_FICHIER From RECEPTION_ARL WHERE (((RECEPTION_ARL.REC_NOM_FICHIER)='#SUPPRIME#'));")

		Exit Sub
err_Aff:
		' Resume Next continues at the statement after the one that failed, so a failing row does
		' not end the sub.
		Resume Next
	End Sub

	' FB 2245 - Recompte des enregistrements supprimés avec la fonction de purge
	Public Function CompterEnregistrements(ByVal rqo As String) As Integer
		Dim Rsl As DAO.Recordset, SQL As String

		SQL = ""

		' For example, "DELETE * FROM actes WHERE ..." becomes "SELECT * FROM actes WHERE ...".
		If Left(UCase(rqo), 6) = "DELETE" Then SQL = "SELECT" & Right(rqo, Len(rqo) - 6)

		Rsl = base_envoi.OpenRecordset(SQL, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

		' An immediate EOF means no rows. Otherwise MoveLast is needed because a dynaset's
		' RecordCount only reflects rows already visited.
		If Not Rsl.EOF Then
			Rsl.MoveLast(0)
			CompterEnregistrements = Rsl.RecordCount
		Else
			CompterEnregistrements = 0
		End If

		Rsl.Close()
		Rsl = Nothing

	End Function

	''' <summary>
	''' Deletes the stockage_DES rows carrying lot NoLot, then the stockage_FSE rows this leaves
	''' orphaned. It has no handler, so errors go back to PurgeAuto.
	''' </summary>
	Public Sub Delete_FSEduLot(ByVal NoLot As Integer)
		Dim SQL As String

		SQL = "DELETE DISTINCTROW stockage_DES.SDES_NO_LOT From stockage_DES WHERE (((stockage_DES.SDES_NO_LOT)=" & NoLot & "));"
		Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(SQL)
		bdd.Execute(SQL)

		SQL = "DELETE DISTINCTROW stockage_FSE.*, stockage_DES.SDES_CODE " & _
		"FROM stockage_FSE LEFT JOIN stockage_DES ON stockage_FSE.SFSE_CODE_STOCK = stockage_DES.SDES_CODE " & _
		"WHERE (((stockage_DES.SDES_CODE) Is Null));"
		Purge_EnrDeleted = Purge_EnrDeleted + CompterEnregistrements(SQL)
		bdd.Execute(SQL)
	End Sub

    ' FB 4929 - Vérifie que le fichier donné ne contient que des lots éligibles à la purge
    Public Function FichierNeContientQueDesLotsAPurger(ByVal bal As String, ByVal fic As String, ByVal refdate As Object) As Boolean
        Dim rs As DAO.Recordset
        Dim rqo As String
        Dim dateLimite As Date

        dateLimite = refdate
        rqo = "SELECT ENV_ETAT, ENV_ACCEPTE, ENV_DATE_RECEPT_ARL, ENV_DATE_T_MANUEL From ENVOI_LOT WHERE "
        rqo = rqo & "(ENVOI_LOT.ENV_BAL = '" & Replace(bal, "'", "''") & "' and ENVOI_LOT.ENV_FICHIER = '" & Replace(fic, "'", "''") & "')"
        rs = base_envoi.OpenRecordset(rqo, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        While rs.EOF = False
            ' Only two states can let the file go. Any other state, or a missing date, returns
            ' False at once and closes the recordset.
            Select Case rs.Fields("ENV_ETAT").Value
                Case EtatLot.ETATLOT_ARLRECU
                    ' An empty result from NullDonneVide for the ARL date blocks the purge of the
                    ' file.
                    If NullDonneVide(rs.Fields("ENV_DATE_RECEPT_ARL")) = "" Then
                        rs.Close()
                        Return False
                    End If
                    ' The empty Then branch means "keep scanning". A lot that is not accepted, or
                    ' whose ARL came on or after the cutoff, blocks deletion.
                    If rs.Fields("ENV_ACCEPTE").Value = True And rs.Fields("ENV_DATE_RECEPT_ARL").Value < dateLimite Then
                    Else
                        rs.Close()
                        Return False
                    End If
                Case EtatLot.ETATLOT_TRAITEMANUELLEMENT
                    If NullDonneVide(rs.Fields("ENV_DATE_T_MANUEL")) = "" Then
                        rs.Close()
                        Return False
                    End If
                    ' Same rule for manually treated lots, using ENV_DATE_T_MANUEL.
                    If rs.Fields("ENV_DATE_T_MANUEL").Value < dateLimite Then
                    Else
                        rs.Close()
                        Return False
                    End If
                Case Else
                    rs.Close()
                    Return False
            End Select
            rs.MoveNext()
        End While
        rs.Close()
        rs = Nothing

        Return True
    End Function

    ' FB 4929 - Supprime du répertoire Out du TransCAM tous les fichiers non référencés par un lot 
    Public Sub SupprimerFichiersOutNonReferences()
        Dim lgRetour As Integer
        Dim chaine As String = Space$(255)
        Dim balpath As String = ""
        Dim repBal As String = ""
        Dim fichier As String = ""
        Dim listeRepBal() As String
        Dim nbRepBal As Short
        Dim balout As String = ""

        'Recupere balpath dans le fichier ini
        chaine = Space$(255)
        ' The API writes into the 255-space buffer and returns the number of characters copied, so
        ' Left keeps just the value. The trailing backslash added below lets folder names be
        ' appended directly.
        lgRetour = Teleservices.declare32.GetPrivateProfileString("general", "balpath", "C:\TransCAM\BAL\", chaine, 255, tcecini)
        balpath = Trim$(Left(chaine, lgRetour))
        If Right$(balpath, 1) <> "\" Then
            balpath = balpath & "\"
        End If

        'Recupere balinpath dans le fichier ini
        chaine = Space$(255)
        ' This out folder name is relative to each mailbox folder.
        lgRetour = Teleservices.declare32.GetPrivateProfileString("outbox", "balinpath", "Out\", chaine, 255, tcecini)
        balout = Trim$(Left(chaine, lgRetour))
        If Right$(balout, 1) <> "\" Then
            balout = balout & "\"
        End If

        Dim aff As DAO.Recordset
        'Liste toutes les BAL de bal dans un tableau
        nbRepBal = 0
        ' Folders are collected into an array first because Dir keeps a single enumeration, and
        ' the per-folder Dir calls below would end this listing. With the Directory attribute, Dir
        ' also returns plain files; those fail the out-folder test below.
        repBal = Dir(balpath & "*.*", FileAttribute.Directory)
        Do While Len(repBal) > 0
            ' Skips "." and ".." and any other name starting with a dot.
            If Left(repBal, 1) <> "." Then
                nbRepBal = nbRepBal + 1
                ' The array is filled from index 1, leaving element 0 unused.
                ReDim Preserve listeRepBal(nbRepBal)
                listeRepBal(nbRepBal) = repBal
            End If
            repBal = Dir()
        Loop

        'Elimine les bal dont le sous répertoire "out" n'existe pas
        For lgRetour = 1 To nbRepBal
            ' Blanked entries are skipped by the deletion loop.
            If Dir(balpath & listeRepBal(lgRetour) & "\" & balout, FileAttribute.Directory) = "" Then
                listeRepBal(lgRetour) = ""
            End If
        Next lgRetour

        ' All lots are loaded once and searched with FindFirst for each file.
        aff = base_envoi.OpenRecordset("select env_code, env_bal, env_fichier from envoi_lot", RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' Pour chaque BAL de la liste, les fichiers contenus dans le répertoire "out" sont
        ' parcourus et on regarde si le fichier est référencé dans la table envoi_lot, 
        ' s'il ne l'est pas, on le supprime
        For lgRetour = 1 To nbRepBal
            If Len(listeRepBal(lgRetour)) > 0 Then
                fichier = Dir(balpath & listeRepBal(lgRetour) & "\" & balout & "*.*", FileAttribute.Normal)
                Do While Len(fichier) > 0
                    ' env_bal is matched against the full out folder path built here, so only lots
                    ' whose ENV_BAL is stored in that exact form protect their files. For example,
                    ' balpath "D:\B\", folder "P1" and balout "Out\" give "D:\B\P1\Out\".
                    aff.FindFirst("env_bal = '" & Replace(balpath & listeRepBal(lgRetour) & "\" & balout, "'", "''") & "' and env_fichier = '" & Replace(fichier, "'", "''") & "'")
                    If aff.NoMatch Then
                        SetFileAttributes(balpath & listeRepBal(lgRetour) & "\" & balout & fichier, 128)
                        Kill(balpath & listeRepBal(lgRetour) & "\" & balout & fichier)
                        Purge_FilesDeleted = Purge_FilesDeleted + 1
                    End If
                    ' Continues listing the current out folder.
                    fichier = Dir()
                Loop
            End If
        Next

        aff.Close()
        aff = Nothing

    End Sub

    ''' <summary>
    ''' Rewrites the application log, keeping only entries newer than the cutoff. The log is copied
    ''' to a .old file, which is read line by line while the log is written afresh.
    ''' </summary>
    Public Sub PurgeLog(ByVal iduree As PURGEAUTO_DUREE)
        Dim dateLimite As Date = Nothing
        Dim rqO As String
        Dim strDate As String
        Dim logcomplet As String
        Dim Logsuite As String

        On Error GoTo err_

        ' Détermination de la date limite purge
        Select Case iduree
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_90j
                dateLimite = DateAdd(DateInterval.Day, -90, Today)
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_6m
                dateLimite = DateAdd(DateInterval.Month, -6, Today)
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_1a
                dateLimite = DateAdd(DateInterval.Year, -1, Today)
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_18m
                dateLimite = DateAdd(DateInterval.Month, -18, Today)
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_2a
                dateLimite = DateAdd(DateInterval.Year, -2, Today)
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_3a
                dateLimite = DateAdd(DateInterval.Year, -3, Today)
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_4a
                dateLimite = DateAdd(DateInterval.Year, -4, Today)
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_5a
                dateLimite = DateAdd(DateInterval.Year, -5, Today)
        End Select

        strDate = dateLimite.ToString("MM/dd/yyyy")
        Logsuite = My.Application.Info.DirectoryPath
        If Right(Logsuite, 1) <> "\" Then
            Logsuite = Logsuite & "\"
        End If

        ' Copying first lets the log be reopened for Output, which truncates it, while its old
        ' content stays readable. The .old copy is overwritten on each run.
        FileCopy(Logsuite & "TransCAM.log", Logsuite & "TransCAM.log.old")

        logcomplet = Logsuite
        Logsuite = Logsuite & "TransCAM.log.old"
        logcomplet = logcomplet & "TransCAM.log"

        ' Fixed file numbers 1 and 2 are used and are closed on both exits.
        FileOpen(1, Logsuite, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
        FileOpen(2, logcomplet, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
        While Not EOF(1)
            rqO = LineInput(1)
            ' The first 10 characters are parsed as a date in the current culture. Lines dated
            ' after the cutoff are kept, lines dated on or before it are dropped, and lines
            ' without a leading date are always kept. With the 90-day duration, a line stamped 100
            ' days ago is dropped and one stamped 10 days ago is kept.
            If IsDate(Left(rqO, 10)) Then
                If CDate(Left(rqO, 10)) > dateLimite Then
                    PrintLine(2, rqO)
                Else
                End If
            Else
                PrintLine(2, rqO)
            End If
        End While
        FileClose(1)
        FileClose(2)

        Exit Sub
err_:
        ' On any error both files are closed and the sub ends without reporting.
        FileClose(1, 2)
    End Sub

End Module
End Namespace
