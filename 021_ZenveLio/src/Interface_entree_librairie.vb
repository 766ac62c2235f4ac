Option Compare Text

Imports System.Data.Common
Imports System.Xml.Schema
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms
Imports OpenPop.Pop3
Imports OpenPop.Common.Logging
Imports Fisigrille
Imports System.IO.Compression
Imports System.Web.Services
Imports System.Security.Cryptography
Imports System.ServiceModel
Imports Teleservices


Namespace ZenveLio

''' <summary>
''' As a Module, every member is shared and can be called without an instance; it declares no fields
''' of its own, so all the state it reads and writes lives in other modules.
''' </summary>
Public Module Interface_entree_librairie

    '#Region "Interface enregistrement paramètres de facture"
    Public Function enregistrement_fse(ByRef dateActe0 As String, ByVal indiceSaisie As Short, ByVal montantPaye As String, ByRef timer_vitale As Windows.Forms.Timer) As Boolean
        ' dateActe0 and timer_vitale are passed ByRef, so anything ssvfse.enregistrement_fse
        ' writes to them reaches the caller.
        Return ssvfse.enregistrement_fse(dateActe0, indiceSaisie, montantPaye, timer_vitale)
    End Function


    Public Sub efface_contrat_complementaire()
        ' Makes the same call that fin_enregistrement_fse makes when razComplementaire is True,
        ' but leaves benec unchanged.
        vbcartevitale.razcontratcomp()
    End Sub

    ''' <summary>
    ''' Reads the birth date field of beneficiary benec in VITALE.benef. When cvdatejjmmaaaa gives a
    ''' valid date, that date is returned. Otherwise only a year is kept, from the first four
    ''' characters or from characters 7 to 10, and returned as 01/01 of that year. When neither
    ''' yields a usable year, "01/01/01" is returned. These strings are converted to the Date return
    ''' type on the way out.
    ''' </summary>
    Public Function getDateDeNaissanceATester() As Date
        If IsDate(Teleservices.Vitale_function.cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE))) = False Then
            If IsNumeric(Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4)) Then
                ' The Mid text is compared numerically with 1899 and Year(Now), so a year from
                ' 1900 up to the current year is accepted; 1899 or a year later than today falls
                ' back to "01/01/01".
                If Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4) > 1899 And Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4) <= Year(Now) Then
                    Return "01/01/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4)
                Else
                    Return "01/01/01"
                End If
            Else
                ' Characters 7 to 10 are where the year sits in dd/mm/yyyy text. When they are not
                ' numeric either, execution drops to the final return.
                If IsNumeric(Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 4)) Then
                    Return "01/01/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 4)
                End If
            End If
        Else
            Return Teleservices.Vitale_function.cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE))
        End If
        Return "01/01/01"
    End Function

    Public Sub fin_enregistrement_fse(ByVal razComplementaire As Boolean)
        Dim idoption As String
        Dim optionors As String

        If razComplementaire Then
            'RAZ du complementaire 
            vbcartevitale.razcontratcomp()
            ' benec is also the index that getDateDeNaissanceATester reads VITALE.benef with, so
            ' after a reset later reads target beneficiary 0.
            benec = 0
        End If

        'dump
        idoption = "Options"
        optionors = "DumpAll"
        ' DumpAll takes precedence. When it is non-zero, DumpFacture gets True as its second
        ' argument and DumpLast is never read. DumpLast decides only when DumpAll is 0 or absent,
        ' the default passed here.
        If GetPrivateProfileint(idoption, optionors, 0, fisisv32ini) Then
            NotesTLB.DumpFacture(False, True)
        Else
            idoption = "Options"
            optionors = "DumpLast"
            If GetPrivateProfileint(idoption, optionors, 0, fisisv32ini) Then
                NotesTLB.DumpFacture(False, False)
            End If
        End If

        ' This runs after the dump calls, so DumpFacture works on the state as it stood before
        ' donfds reinitialises it.
        donfds.initnoufds()

    End Sub

    Public Function changementIdentCleAccidentDeTravail(identActe As String, cleActe As String) As Boolean
        ' Both values are stored into facfse before they are checked, so they remain in the
        ' invoice even when the method returns False.
        facfse.ident.noacc = identActe
        facfse.ident.cleacct = cleActe
        ' Any non-zero result from donnps.controlecleacct on the concatenated ident and key is
        ' treated as a failure.
        If donnps.controlecleacct(identActe & cleActe) <> 0 Then
            Return False
        End If
        Return True
    End Function


    Public Function possedeForcage(codeForcage As String) As Boolean
        ' The forcing codes are stored from index 1 to nbforcageFACAMO. A count of 0 skips the
        ' loop and returns False. Under Option Compare Text, a code in a different letter case
        ' still matches.
        For a As Integer = 1 To facfse.ident.nbforcageFACAMO
            If facfse.ident.forcageFACAMO(a) = codeForcage Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Sub envoyerDreAnnulation()
        STS.DRE_RectifAnnul()
    End Sub

#Region "Interfaces avec donverifs + datefse"

    ''' <summary>
    ''' The code is forwarded unchanged to vbcartevitale. supprimeForcageAMO_Lib is its counterpart,
    ''' and possedeForcage tests the facfse.ident.forcageFACAMO array.
    ''' </summary>
    Public Sub ajouteForcageAMO_Lib(ByVal codeForcage As String)
        vbcartevitale.ajouteforcageAMO(codeForcage)
    End Sub

    Public Sub supprimeForcageAMO_Lib(ByVal codeForcage As String)
        vbcartevitale.supprimeforcageAMO(codeForcage)
    End Sub

    Public Function referencehorsdroitsAMO(ByRef refdate As Date, ByVal useVitale As Boolean, Optional ByVal beneficiaire As Integer = -1) As Boolean
        ' The default of -1 for beneficiaire is passed through as is; refdate is ByRef, so
        ' vbcartevitale can return a date through it.
        Return vbcartevitale.referencehorsdroitsAMO(refdate, useVitale, beneficiaire)
    End Function


#End Region


#Region "Interfaces avec purgeVB"
    Public Sub purger(iType As PURGEAUTO_TYPE, iduree As PURGEAUTO_DUREE,
                      ByRef enrDeleted As Integer, ByRef filesDeleted As Integer)
        ' Holds the pass number as an Integer that is handed directly to the parameters typed
        ' PURGEAUTO_TYPE.
        Dim purgeType As Integer
        'Initialisation des statistiques de la purge
        If (iType = PURGEAUTO_TYPE.PURGEAUTO_MAX) Then
            ' The counters are zeroed once before the first pass and not between passes, so
            ' whatever the passes add to them builds up, and the values copied out at the end are
            ' totals over all fourteen.
            Purge_EnrDeleted = 0
            Purge_FilesDeleted = 0
            purgeType = 0
            ' Types 0 to 13 run in ascending order, and each is announced before it starts. For
            ' example, with purgeType at 5 the signal reports type 5 together with the counts left
            ' by types 0 to 4.
            While (purgeType < 14)
                ' The library callback is tried first. The purge form, set while AutoPurge shows
                ' it, is told only when the callback returns False. Because And evaluates both
                ' operands, the callback runs every time.
                If (Not interface_librairie.signalerAvancementPurge(purgeType, iduree, Purge_EnrDeleted, Purge_FilesDeleted)) And purgeFrm IsNot Nothing Then
                    purgeFrm.signalerAvancementPurge(purgeType, iduree, Purge_EnrDeleted, Purge_FilesDeleted)
                End If
                AutoPurgMod.PurgeAuto(purgeType, iduree)
                purgeType = purgeType + 1
            End While
        Else
            Purge_EnrDeleted = 0
            Purge_FilesDeleted = 0
            ' A single purge type gets the same treatment as one pass of the loop: counters reset,
            ' one progress signal, then the purge.
            If (Not interface_librairie.signalerAvancementPurge(iType, iduree, Purge_EnrDeleted, Purge_FilesDeleted)) And purgeFrm IsNot Nothing Then
                purgeFrm.signalerAvancementPurge(iType, iduree, Purge_EnrDeleted, Purge_FilesDeleted)
            End If
            AutoPurgMod.PurgeAuto(iType, iduree)
        End If

        ' The shared counters are copied into the ByRef arguments before the final signal, so
        ' callers get the same numbers that the last signal reports.
        enrDeleted = Purge_EnrDeleted
        filesDeleted = Purge_FilesDeleted

        ' Envoi d'un signal final permettant d'inciter les clients utilisant une progress bar à la remettre à zéro
        If (Not interface_librairie.signalerAvancementPurge(PURGEAUTO_TYPE.PURGEAUTO_MAX, iduree, Purge_EnrDeleted, Purge_FilesDeleted)) And purgeFrm IsNot Nothing Then
            purgeFrm.signalerAvancementPurge(PURGEAUTO_TYPE.PURGEAUTO_MAX, iduree, Purge_EnrDeleted, Purge_FilesDeleted)
        End If
    End Sub

    Public Sub PurgeLog(iduree As PURGEAUTO_DUREE)
        AutoPurgMod.PurgeLog(iduree)
    End Sub
#End Region

#Region "Interfaces avec infos"
    Public Function get_libelle_regime(regime As String, caisse As String, centre As String, aveccrlf As Boolean) As String
        Return donnpatient.libelleregime(regime, caisse, centre, aveccrlf)
    End Function

#End Region

    'passage des données des modules de base vers les modules de la librairie
    Public Function getInfos() As List(Of String)
        Return mInfos.getInfos()
    End Function
    Public Function getInfosSrt() As List(Of String)
        Return mInfos.getInfosSrt()
    End Function

#Region "Interfaces avec cartevitale"

    Public Sub setDesynchro()
        optioncoordination = "N"
    End Sub


#End Region
#Region "Getion paramètres applications"

    ''' <summary>
    ''' Forwards to Mmain.getParametre unchanged.
    ''' </summary>
    Public Function getParametre(parametre As PARAMETRES_GENERAUX) As PARAM_DBGRID_ligne
        Return Mmain.getParametre(parametre)
    End Function

    Public Function getListeParametres() As List(Of PARAM_DBGRID_ligne)
        Dim liste As New List(Of PARAM_DBGRID_ligne)
        ' Parameters 1 to 12 are fetched in order, with the Integer converted implicitly to
        ' PARAMETRES_GENERAUX, so list item 0 holds parameter 1 and item 11 holds parameter 12.
        For param As Integer = 1 To 12
            Dim ligneparam As PARAM_DBGRID_ligne
            ligneparam = getParametre(param)
            liste.Add(ligneparam)
        Next
        Return liste
    End Function
#End Region
#Region "Interfaces avec tpacs"
    Public Sub determineTPACS(ByRef tpAMO As Boolean, ByRef tpAMC As Boolean)
        ' Both flags are ByRef outputs that TPACS.determineTPACS fills.
        TPACS.determineTPACS(tpAMO, tpAMC)
    End Sub

    Public Sub setOptionTpAcs(tpAcsCoordonneParAmo As Boolean)
        If tpAcsCoordonneParAmo Then
            ' The key is prefixed with field 8 of the current situation, so each situation keeps
            ' its own setting; with no situation loaded, it is unprefixed. 0 means coordinated by
            ' the AMO, 1 otherwise. optionTPACS is updated too, so no re-read is needed.
            Call WritePrivateProfileString("options", situcps(situec).Fields?(8) & "optionTPACS", "0", tcecini)
            optionTPACS = 0
        Else
            Call WritePrivateProfileString("options", situcps(situec).Fields?(8) & "optionTPACS", "1", tcecini)
            optionTPACS = 1
        End If
    End Sub

#End Region
#Region "Interfaces avec accesbd32"
    'compactage de la base de données
    '--------------------------------
    Public Function compacterBaseDeDonnees(ByRef erreurCompactage As Boolean) As Boolean
        ' bdd, base_envoi and base_brouillon are all closed before the file at baseenvoi is
        ' copied, deleted and rebuilt. bdd is then left as Nothing, so every member here that
        ' opens a recordset on bdd needs it reopened after compaction.
        bdd.Close()
        bdd = Nothing
        'fermeture des bases de données
        base_envoi.Close()
        base_brouillon.Close()

        'copie de la base dans un répertoire temporaire
        On Error GoTo erreurCopie
        ' Errors raised during the copy go to erreurCopie, which sets erreurCompactage to False
        ' because baseenvoi has not been touched yet. On success erreurCompactage is never
        ' assigned and keeps the caller's value.
        Log(vbTab & "Copie de " & baseenvoi & " vers " & GetWindowsTempDir() & "tmp.mdb")
        FileCopy(baseenvoi, GetWindowsTempDir() & "tmp.mdb")
        'suppression de la base d'origine
        On Error GoTo erreurSuppression
        ' From here on, errors go to erreurSuppression, which sets erreurCompactage to True: by
        ' then baseenvoi may already have been deleted.
        Log(vbTab & "Suppression de " & baseenvoi)
        Kill(baseenvoi)
        'compactage de la base dans le nouveau répertoire
        Log(vbTab & "Compactage de " & GetWindowsTempDir() & "tmp.mdb vers " & baseenvoi)
        ' DAO's CompactDatabase refuses to write over an existing file, which is why baseenvoi is
        ' deleted before the temporary copy is compacted back into its place.
        DAODBEngine_definst.CompactDatabase(GetWindowsTempDir() & "tmp.mdb", baseenvoi)
        Log(vbTab & "Suppression de " & GetWindowsTempDir() & "tmp.mdb")
        ' The temporary tmp.mdb is removed only on the success path. After a compaction error it
        ' stays in the temp folder as the copy taken before deletion.
        Kill(GetWindowsTempDir() & "tmp.mdb")
        Return True
' The label is reached only through On Error, because the success path returns just above it.
erreurCopie:
        Log("ERREUR " & Err().Number & " (" & ErrorToString() & ")")
        erreurCompactage = False
        Return False
erreurSuppression:
        Log("ERREUR " & Err().Number & " (" & ErrorToString() & ")")
        erreurCompactage = True
        Return False
    End Function

    'refresh de la base de données
    '-----------------------------
    Public Sub refresh_bdd()
        ' dbRefreshCache makes the DAO engine flush pending writes and reload its cache, so data
        ' changed by other processes becomes visible to bdd.
        DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)
    End Sub


#End Region

#Region "Interfaces avec librairie.hdb"

    Public Sub genererJoursFeries()
        mJoursFeries.genererJoursFeries()
    End Sub

    Public Function supprimerJourFerie(identifant As String) As Boolean
        Return mJoursFeries.supprimerJourFerie(identifant)
    End Function

    Public Sub ajouterJourFerie(dateJour As Date)
        mJoursFeries.ajouterJourFerie(dateJour)
    End Sub
#End Region
#Region "Gestion des brouillons"
    Public Function getNextIdFse() As Integer
        Dim rsStock As DAO.Recordset
        Dim nextIdStock As Integer

        ' Reads the highest stored SDES_CODE through the shared sqlstr.
        sqlstr = "select max(SDES_CODE) as [maxid] from stockage_DES"
        rsStock = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        ' zerosinull converts the maximum, which is Null on an empty table, before 1 is added.
        nextIdStock = zerosinull(rsStock.Fields("maxid"))
        rsStock.Close()
        ' Nothing is inserted or reserved, so two calls without an FSE being stored in between
        ' return the same number. With codes up to 41 present, the result is 42.
        Return nextIdStock + 1

    End Function

    Public Function stockage_saisie_brouillon() As Integer
        Return mbrouillon.stockage_saisie_brouillon()
    End Function


    Public Sub charger_brouillon(ByRef codeb As Integer)
        ' lire_brouillon runs before charger_fse_brouillon with the same code. codeb is ByRef, so
        ' the second call sees any change the first one made to it.
        mbrouillon.lire_brouillon(codeb)
        mbrouillon.charger_fse_brouillon(codeb)
        Return
    End Sub


#End Region
    Public Sub CréerFichierConfiguration(ByRef pFileName As String)
        InterfaceSSV.CréerFichierConfiguration(pFileName)
    End Sub

    Public Sub CréerFichierMIF(ByRef pFileName As String)
        InterfaceSSV.CréerFichierMIF(pFileName)
    End Sub

#Region "gestion des options de télé-médecine et gestion des parcours de soins"
    Public Function get_parcours_de_soins(caption_mt As String) As Strfse.ParcoursDeSoin
        Return mparcoursdesoins.get_parcours_de_soins(caption_mt)
    End Function

    Public Function getListeParcours(ByRef valeur_a_afficher As String, ByVal valeur_actuelle As String, choix_medecin_traitant As Boolean,
                                     choix_autre_medecin_traitant As Boolean, en_AME As Boolean, enRegimeAt08 As Boolean,
                                     date_fse As String) As List(Of String)

        ' valeur_a_afficher is ByRef and is the only output besides the returned list; every
        ' argument goes straight to mparcoursdesoins.
        Return mparcoursdesoins.getListeParcours(valeur_a_afficher, valeur_actuelle, choix_medecin_traitant, choix_autre_medecin_traitant, en_AME, enRegimeAt08, date_fse)
    End Function

    Public Function gere_top_parcours(checkJeMt As Boolean, checkdeclmt As Boolean, checkpasmt As Boolean,
                                      en_AME As Boolean, regimeAt As String, dateFeuilleDeSoins As String) As Boolean
        Return mparcoursdesoins.gere_top_parcours(checkJeMt, checkdeclmt, checkpasmt, en_AME, regimeAt, dateFeuilleDeSoins)
    End Function

    'les listeAppareils sont des listes ordonnees
    Public Function getListeAppareils(ByRef libelleAppareilCourant As String) As List(Of String)
        ' libelleAppareilCourant is ByRef, so mAppareils can return the current appliance label
        ' together with the list.
        Return mAppareils.getListeAppareils(libelleAppareilCourant)
    End Function

    ''' <summary>
    ''' The index is forwarded unchanged, as it also is by majappareil and supprimerAppareil.
    ''' </summary>
    Public Function getAppareil(index As Integer) As tAppareil
        Return mAppareils.getAppareil(index)
    End Function

    Public Function appareilExiste(libelle As String) As Boolean
        Return mAppareils.appareilExiste(libelle)
    End Function

    Public Sub majappareil(index As Integer, parametresAppareil As tAppareil)
        mAppareils.majappareil(index, parametresAppareil)
    End Sub

    Public Sub supprimerAppareil(index As Integer)
        mAppareils.supprimerAppareil(index)
    End Sub

#End Region
    ''' <summary>
    ''' A value and label pair, taken from items 0 and 1 of one row that the FISISV library returns
    ''' for getListeRegroupements.
    ''' </summary>
    Public Structure infosRegroupement
        Public valeur As String
        Public libelle As String
    End Structure
    ''' <summary>
    ''' Opens a FISISV SRT input zone and queries table TB13-1 with today's date as the condition.
    ''' It then reads rows by increasing index until the read call returns -4, and parses each row
    ''' through GroupeSV into an infosRegroupement.
    ''' </summary>
    Public Function getListeRegroupements() As List(Of infosRegroupement)
        Dim condition As String
        Dim grp As GroupeSV
        Dim ligne_fisis As String
        Dim nb_regroupements As Integer
        Dim inforeg As infosRegroupement
        Dim liste As List(Of infosRegroupement)
        Dim resFisisv32 As Integer


        ' The condition is today's date formatted yyyyMMdd.
        condition = Now.ToString("yyyyMMdd")
        grp = New GroupeSV()

        resFisisv32 = FISISV_SRT_CommencerZoneEntree()
        ' Returns Nothing, not an empty list, when either setup call fails according to
        ' TrapSSVError, so callers must test for Nothing before iterating.
        If (TrapSSVError(resFisisv32) <> 0) Then Return Nothing

        ' The loop below is entered only if this call did not return -4, because resFisisv32 also
        ' serves as the loop condition.
        resFisisv32 = FISISV_SRT_ConsulterDonnee("TB13-1", condition)
        If (TrapSSVError(resFisisv32) <> 0) Then Return Nothing

        liste = New List(Of infosRegroupement)
        nb_regroupements = 0

        'Boucle sur tous les enregistrements 
        While (resFisisv32 <> -4)

            ' Each row gets a fresh 1000-space buffer, matching the length of 1000 passed to
            ' FISISV_RecupStruct.
            ligne_fisis = New String(" "c, 1000)
            resFisisv32 = FISISV_RecupStruct(nb_regroupements, ligne_fisis, 1000)
            ' A result of -4 ends the loop: Continue While re-tests the condition, which is now
            ' false.
            If (resFisisv32 = -4) Then Continue While
            ' A result of 3130 adds no entry, but nb_regroupements still advances, so the next
            ' call asks for the following row.
            If (resFisisv32 <> 3130) Then
                ' Assigning Buffer lets GroupeSV split the row into items; only items 0 and 1 are
                ' used.
                grp.Buffer = ligne_fisis
                inforeg = Nothing
                inforeg.valeur = grp.Item(0)
                inforeg.libelle = grp.Item(1)

                liste.Add(inforeg)
            End If

            nb_regroupements = nb_regroupements + 1


        End While


        Return liste

    End Function

#Region "Interfaces avec controlesCCAM"
    Public Function getListeChoix(ByRef erreur As Boolean, typeChoix As typeChoixDetails, datePrestation As String, dateReference As String, nomActeCcam As String, code_activite As String, pActe As String, pActivite As String, mod1 As String, mod2 As String, mod3 As String, mod4 As String) As List(Of choixDetail)

        ' erreur is ByRef, so mControlesCCAM.getListeChoix can report an error while still
        ' returning a list.
        Return mControlesCCAM.getListeChoix(erreur, typeChoix, datePrestation, dateReference, nomActeCcam, code_activite, pActe, pActivite, mod1, mod2, mod3, mod4)
    End Function

    Public Function getListeChoixNgap(typeChoix As typeChoixDetailsNGAP) As List(Of choixDetail)
        Dim liste As New List(Of choixDetail)

        ' The justification list offers codes 0, 3, 4, 5, 6, 7 and 9, each with True as its third
        ' argument.
        If typeChoix = typeChoixDetailsNGAP.JUSTIFICATIF_EXONERATION Then

            liste.Add(New choixDetail("Pas d'exonération", "0", True))
            liste.Add(New choixDetail("Soins particuliers exonérés", "3", True))
            liste.Add(New choixDetail("Soins relatifs aux ALD", "4", True))
            liste.Add(New choixDetail("Assuré ou bénéficiaire exonéré", "5", True))
            liste.Add(New choixDetail("Régimes spéciaux (Mines, SNCF)", "6", True))
            liste.Add(New choixDetail("Dispositif prévention en maladie", "7", True))
            liste.Add(New choixDetail("Fonds National de Solidarité (FSV)", "9", True))

        End If

        ' The prestation complement list offers N, F and U. The two If blocks are independent, so
        ' any other typeChoix returns an empty list rather than Nothing.
        If typeChoix = typeChoixDetailsNGAP.COMPLEMENT_PRESTATION Then

            liste.Add(New choixDetail("Nuit", "N", True))
            liste.Add(New choixDetail("Dimanche Jour férié", "F", True))
            liste.Add(New choixDetail("Urgence", "U", True))

        End If
        Return liste
    End Function

    ''' <summary>
    ''' A modifier code and label pair. getModificateursCompatibles returns lists of these, and
    ''' verifierModificateur checks a code against such a list.
    ''' </summary>
    Public Structure tModificateurs
        Public code_modificateur As String
        Public libelle_modificateur As String
    End Structure


    Public Function getModificateursCompatibles(DateReference As Date, CodeActe As String, codeactivite As String) As List(Of tModificateurs)
        Return mControlesCCAM.getModificateursCompatibles(DateReference, CodeActe, codeactivite)
    End Function
#End Region

#Region "Interfaces avec sprestLib"
    Public Function getListeActesSpecialite(codeSpecialite As Double, Optional justeNomActe As Boolean = False) As List(Of String)
        Dim liste As New List(Of String)
        Dim rsActes As DAO.Recordset

        ' Trim(Str(codeSpecialite)) removes the leading space Str gives positive numbers, so 1
        ' becomes '1'. The query keeps rows for that specialty or ALL, leaves out the four FERIE
        ' and NUIT entries and rows flagged pasliste, and sorts them by acte_saisi.
        sqlstr = "select * from saisie_actes" & posteuro & " where (specialite='" & Trim(Str(codeSpecialite)) & "' or specialite='ALL')" & _
                            " and acte_saisi<>'FERIE' and acte_saisi<>'NUIT' and acte_saisi<>'FERIESFI' and acte_saisi<>'NUITSFI' and pasliste = false order by acte_saisi"
        rsActes = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

        ' EOF and BOF together mean an empty result; the recordset is still closed and the empty
        ' list is returned.
        If (rsActes.EOF And rsActes.BOF) Then
        Else
            While (Not rsActes.EOF)
                ' Rows with an empty acte_saisi are skipped in both output modes.
                If videsinull(rsActes.Fields("acte_saisi")) <> "" Then

                    If justeNomActe Then
                        liste.Add(videsinull(rsActes.Fields("acte_saisi")))
                    Else
                        ' posteuro selects both the table suffix and the unit. When it is empty,
                        ' entries end in F., otherwise in E. A price of 12.5 becomes the act name,
                        ' a tab, 12.50 in the current culture's decimal notation, and the unit.
                        If posteuro = "" Then
                            liste.Add(videsinull(rsActes.Fields("acte_saisi")) & vbTab & zerorsinull(rsActes.Fields("prix_acte")).ToString("0.00") & " F.")
                        Else
                            liste.Add(videsinull(rsActes.Fields("acte_saisi")) & vbTab & zerorsinull(rsActes.Fields("prix_acte")).ToString("0.00") & " E.")
                        End If
                    End If

                End If
                rsActes.MoveNext()
            End While
        End If
        rsActes.Close()
        rsActes = Nothing
        Return liste
    End Function


    Public Function getListeActesSpecialitePrixPrest(codeSpecialite As Double, Optional justeNomActe As Boolean = False, Optional ByVal datePresc As String = "") As List(Of String)
        Dim liste As New List(Of String)
        Dim rsActes As DAO.Recordset

        ' Lists prixprest entries for the specialty or specia 0, excluding any prestation already
        ' listed in saisie_actes for that specialty or ALL, so the result complements
        ' getListeActesSpecialite. The optional datePresc text is placed between Jet's # date
        ' delimiters as is, so it must be in a form Jet reads as a date.
        sqlstr = "select * from prixprest" & posteuro & " where (specia=" & Trim(Str(codeSpecialite)) & " or specia=0)" & _
                                      IIf(datePresc.Length > 0, " and FinValid >=#" & datePresc & "#", "") & _
                                      " and prestation NOT IN (select acte_saisi from saisie_actes" & posteuro & " where specialite = '" & Trim(Str(codeSpecialite)) & "' or specialite = 'ALL') " & _
                                      "order by prestation "
        rsActes = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

        If (rsActes.EOF And rsActes.BOF) Then
        Else
            While (Not rsActes.EOF)
                ' Empty prestation names are skipped, and the price comes from prixconv in the
                ' same name, tab, amount, unit layout as getListeActesSpecialite.
                If videsinull(rsActes.Fields("prestation")) <> "" Then

                    If justeNomActe Then
                        liste.Add(videsinull(rsActes.Fields("prestation")))
                    Else
                        If posteuro = "" Then
                            liste.Add(videsinull(rsActes.Fields("prestation")) & vbTab & zerorsinull(rsActes.Fields("prixconv")).ToString("0.00") & " F.")
                        Else
                            liste.Add(videsinull(rsActes.Fields("prestation")) & vbTab & zerorsinull(rsActes.Fields("prixconv")).ToString("0.00") & " E.")
                        End If
                    End If

                End If
                rsActes.MoveNext()
            End While
        End If
        rsActes.Close()
        rsActes = Nothing
        Return liste
    End Function

    Public Sub renumeroterPrestations()
        Dim rsPrix1 As DAO.Recordset = Nothing
        Dim num1 As Integer = 0

        ' Rows are read in numero order and given 1, 2, 3 and so on in that order, so their
        ' relative order is kept.
        sqlstr = "select * from prixprest" & posteuro & " order by numero"
        If rsPrix1 Is Nothing Then
        Else
            rsPrix1.Close()
            rsPrix1 = Nothing
        End If
        ' A dynaset is needed because rows are edited in place during the walk.
        rsPrix1 = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If (rsPrix1.EOF And rsPrix1.BOF) Then

        Else
            While rsPrix1.EOF = False
                num1 += 1
                ' Only rows whose number differs are rewritten. For example, 1, 2, 5, 7 becomes 1,
                ' 2, 3, 4 with two edits, and an already continuous table is left unchanged.
                If rsPrix1.Fields("numero").Value <> num1 Then
                    rsPrix1.Edit()
                    rsPrix1.Fields("numero").Value = num1
                    rsPrix1.Update(DAO.UpdateCriteriaEnum.dbUpdateRegular, False)
                End If
                rsPrix1.MoveNext()
            End While
        End If
        rsPrix1.Close()
        rsPrix1 = Nothing

    End Sub

#End Region

    Public Function getExecutantSaisie() As executant
        ' Returns the executant of the current entry line indc, the field that validerDetail fills
        ' on success.
        Return saisiefse(indc).executantligne
    End Function

#Region "Interface avec gestion_tables_sts"

    Public Function verifierModificateur(ByRef listeModificateurs As List(Of tModificateurs), ByRef modificateur As String, ByRef libelle As String) As Boolean
        ' All three arguments are ByRef and are handed to mControlesCCAM.RC3, which can therefore
        ' change the list, the code and the label.
        Return mControlesCCAM.RC3(listeModificateurs, modificateur, libelle)
    End Function

    Public Function importtablecomplementairesGIE(ByRef dlgCommonDialog As System.Windows.Forms.OpenFileDialog, ByRef bdd As DAO.Database, ByRef wfichier As String, ByRef listeComplementaires As List(Of frecord)) As Boolean

        ' The list is cleared first, so a failed import leaves the caller with an empty list.
        listeComplementaires.Clear()
        If majcsv.importtablecomplementairesGIE(dlgCommonDialog, bdd, wfichier) = True Then
            ' majcsv leaves its parsed rows in the shared wrecord array, indexed from 1 to
            ' nblignesw, and they are copied in that order.
            For i = 1 To nblignesw
                listeComplementaires.Add(wrecord(i))
            Next
            Return True
        Else
            Return False
        End If
    End Function

    Public Function importtableregroupementGIE(ByRef dlgCommonDialog As System.Windows.Forms.OpenFileDialog, ByRef bdd As DAO.Database, ByRef wfichier As String, ByRef listeRegroupement As List(Of frecordc)) As Boolean

        listeRegroupement.Clear()
        ' Same flow as importtablecomplementairesGIE, but reading the shared wrecordc array.
        If majcsv.importtableregroupementGIE(dlgCommonDialog, bdd, wfichier) = True Then
            For i = 1 To nblignesw
                ' Before each row is added, waction is copied into wActionAlt, both in the shared
                ' array and in the list entry, so the two fields start out equal.
                wrecordc(i).wActionAlt = wrecordc(i).waction
                listeRegroupement.Add(wrecordc(i))
            Next
            Return True
        Else
            Return False
        End If
    End Function

#End Region

    Public Function getLibelleOrganismeDestinataire(ByVal regime As String, ByVal caisse As String) As String
        Dim rs As DAO.Recordset
        ' Val turns the codes into numbers, so '01' and '1' select the same rows and non-numeric
        ' text becomes 0.
        sqlstr = "select * from orgadest" & _
          " where regime=" & Val(regime) & " and caisse=" & Val(caisse)

        rs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' No match gives an empty string; when several rows match, the label of the first one
        ' returned is used.
        If (rs.EOF And rs.BOF) Then
            rs.Close()
            Return ""
        End If
        getLibelleOrganismeDestinataire = videsinull(rs.Fields("libelle"))
        rs.Close()
        rs = Nothing

    End Function

    ''' <summary>
    ''' The members take the default values 0 to 3 in declaration order.
    ''' </summary>
    Public Enum _logiciel
        Teltarex
        TransCAM
        IxraNix
        Ag2035
    End Enum

    ''' <summary>
    ''' Reads the praticien row for identtableprat, then, depending on log, builds a command line
    ''' and a window title and hands them to shellactivate. Only two members of _logiciel have a
    ''' branch, and without a praticien row the method returns before doing anything.
    ''' </summary>
    Public Sub activerLogiciel(log As _logiciel)
        Dim res As Integer
        Dim exefich As String = ""
        Dim titrefich As String = ""
        Dim choixlp As String = ""
        Dim choixch As Short
        Dim apresent As Short
        Dim rs As DAO.Recordset
        sqlstr = "select * from praticien" & _
             " where idps=" & Trim(identtableprat) & ""
        rs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs.EOF And rs.BOF Then
            'Erreur pas d'enregistrement associe
            rs.Close()
            Exit Sub
        End If
        rs.MoveFirst()

        ' Space(255) creates the fixed-size buffer that GetPrivateProfileString writes into.
        exefich = Space(255)


        Select Case log
            Case _logiciel.IxraNix

                ' GetPrivateProfileString returns the number of characters copied, so
                ' Left(exefich, res) cuts away the space padding. The value is read into a
                ' 255-character buffer declared to the API as 250.
                res = GetPrivateProfileString("general", "exeixranix", "c:\ixranix\ixranix.exe", exefich, 250, tcecini)
                exefich = Left(exefich, res)
                titrefich = Space(255)
                res = GetPrivateProfileString("general", "titreixranix", "IXRANIX - Poste", titrefich, 250, tcecini)
                ' The command line is the executable path, a space, and the chefini field of the
                ' praticien row.
                choixlp = exefich & " " & videsinull(rs.Fields("chefini"))
                titrefich = Left(titrefich, res)
                choixch = 3
                apresent = 0
                ' This branch passes apresent (0) third and choixch (3) fourth, whereas the other
                ' branch passes its variables the other way round, giving 1 then 3; the argument
                ' order differs between the two calls.
                shellactivate(choixlp, titrefich, apresent, choixch)

            Case _logiciel.Ag2035
                ' For Ag2035 the window title is read into exefich, and the command line is the
                ' cheag field. Teltarex and TransCAM launch nothing.
                res = GetPrivateProfileString("general", "titreag2035", "Ag2035", exefich, 250, tcecini)
                choixlp = videsinull(rs.Fields("cheag"))
                titrefich = Left(exefich, res)
                choixch = 1
                apresent = 3

                shellactivate(choixlp, titrefich, choixch, apresent)
        End Select

        rs.Close()
        rs = Nothing

    End Sub

    Public Function controlePrestaDetailCCAM(ByRef detail As String) As Boolean
        Return mdetailCCAM.controleprestadetCCAM(detail)
    End Function

    ''' <summary>
    ''' Returns 1 when the checks pass and -1 after showing a message when one fails. A blank ident
    ''' and key skips every check and still returns 1, so an entry line without an executant is
    ''' accepted.
    ''' </summary>
    Public Function controles_executant(infosExecutant As executant) As Short
        Dim rsexe As DAO.Recordset

        '''''''''''''''''''''''''''''''' controle executant
        If Trim(infosExecutant.numident & infosExecutant.cleident) <> "" Then
            ' donnps.controlecle checks the ident and key together; a negative result rejects
            ' them.
            If donnps.controlecle(infosExecutant.numident & infosExecutant.cleident) < 0 Then
                MsgBox("Identification exécutant ou clé invalide")
                Return -1
            End If
            ' Catches an ident and key that consist only of zeros, which give 0 once converted.
            If Convert.ToInt32(infosExecutant.numident & infosExecutant.cleident) = 0 Then
                MsgBox("Identification exécutant ou clé invalide")
                Return -1
            End If
            If IsNumeric(infosExecutant.specia) = False Then
                MsgBox("Spécialité exécutant invalide")
                Return -1
            End If
            If IsNumeric(infosExecutant.zonetarif) = False Then
                MsgBox("Zone tarifaire exécutant invalide")
                Return -1
            End If
            ' The executants table is touched only when a name is given, and an existing row with
            ' the same identfac is left unchanged.
            If infosExecutant.nomExecutant <> "" Then
                rsexe = bdd.OpenRecordset("select * from executants" & _
                    " where identfac ='" & Replace(infosExecutant.numident, "'", "''") & "'" & _
                     " order by identfac", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If (rsexe.EOF And rsexe.BOF) Then
                    'mise à jour
                    rsexe.AddNew()
                    ' Inserts a new executant built from the fields that passed the checks above.
                    rsexe.Fields("identfac").Value = infosExecutant.numident
                    rsexe.Fields("cleidentfac").Value = infosExecutant.cleident
                    rsexe.Fields("specialite").Value = infosExecutant.specia
                    rsexe.Fields("zonetarif").Value = infosExecutant.zonetarif
                    rsexe.Fields("nomexecutant").Value = infosExecutant.nomExecutant
                    rsexe.Fields("modeexercice").Value = infosExecutant.condexer
                    ' codeconv is stored as the text of its Val, so '2x' becomes '2' and a
                    ' non-numeric value becomes '0'.
                    rsexe.Fields("codeconvention").Value = CStr(Val(infosExecutant.codeconv))
                    rsexe.Update(DAO.UpdateCriteriaEnum.dbUpdateRegular, False)
                Else
                End If

                rsexe.Close()
                rsexe = Nothing
            End If
        End If
        '''''''''''''''''''''''''''''''' controle executant

        Return 1
    End Function

    Public Function getTabForcages() As tForcages()
        ' Arrays are reference types in .NET, so callers get the shared tForcages_Renamed array
        ' itself, and writing to it changes the module's data.
        Return tForcages_Renamed
    End Function


    Public Function getListeForcages() As List(Of tControles)
        Dim liste As New List(Of tControles)
        Dim wcontrole As tControles

        ' Forcings are numbered from 1 to nForcages. List item k therefore describes forcing k+1,
        ' which is the index setForcage expects.
        For indexForcage = 1 To nForcages

            ' Each forcing points at a line (Wligne) in facfse.wprestCCAM and at a control within
            ' that line's tControles_Renamed.
            wcontrole = facfse.wprestCCAM(tForcages_Renamed(indexForcage).Wligne).tControles_Renamed(tForcages_Renamed(indexForcage).controle)
            ' The text shown is the forcing's libelle, not the control's own Texte.
            wcontrole.Texte = tForcages_Renamed(indexForcage).libelle

            liste.Add(wcontrole)
        Next

        Return liste
    End Function

    Public Sub setForcage(ByVal indexForcage As Integer, ByVal force As Boolean)
        ' Uses the same line and control mapping as getListeForcages and writes Force straight
        ' into facfse, so index 1 changes the control behind list item 0.
        facfse.wprestCCAM(tForcages_Renamed(indexForcage).Wligne).tControles_Renamed(tForcages_Renamed(indexForcage).controle).Force = force
    End Sub

    Public Sub PositionnerErreurs(ByRef debut As Short, ByRef fin As Short)
        SPrestLib.PositionnerErreurs(debut, fin)
    End Sub

    Public Sub SupprimerErreurs(ByRef posDeb As Short)
        SPrestLib.SupprimerErreurs(posDeb)
    End Sub

    Public Sub SupprimerDecSais(ByRef posDeb As Object)
        SPrestLib.SupprimerDecSais(posDeb)
    End Sub

    Public Function validerDetail(datePrestation As Date, auCabinet As Boolean, lieuExercice As String, identReseau As String, infosExecutant As executant, indexAppareil As Integer) As Boolean

        ' Historique
        '24/09/2010 Ajout de la variable 'au Cabinet' pour contrôle détail lors des transactions avec télémédecine

        'controle ccam
        If GetPrivateProfileint("FORCAGE_DEBUG", "ControleDetailOK", 0, tcecini) Then
            ' A non-zero FORCAGE_DEBUG/ControleDetailOK setting skips every check, the forcing
            ' dialog and the copying of executant fields. The work state is still stored, and the
            ' method continues at sortieok as if validation had passed.
            DET_StockageTravail()
            res = 1
            GoTo sortieok
        End If

        ' res is not declared in this method, so it is shared state. The CCAM, executant and NGAP
        ' checks run in that order, each only while res is still 1. controles_executant uses -1
        ' for failure, which also stops the chain.
        res = controle_detailCCAM(datePrestation, auCabinet)

        If res = 1 Then
            res = controles_executant(infosExecutant)
        End If

        If res = 1 Then
            res = controle_detailNGAP(datePrestation)
        End If
        If res = 1 Then
            Dim summaryOK As Boolean = True
            If nForcages > 0 Then
                'affichage du choix
                If Not forcageOK() Then
                    'on montre la ou les lignes avec controles incoherents
                    interface_librairie.afficheChoixForcage()
                    ' forcageOK is tested again after the dialog, because the user may have
                    ' changed the forced controls there. If it still fails, res becomes 0 and
                    ' nothing is stored.
                    If Not forcageOK() Then

                        summaryOK = False
                        res = 0
                    End If
                End If
            End If

            ' On success the executant fields are copied one by one into line indc, so the entry
            ' line keeps its own copy of the executant.
            If summaryOK Then
                saisiefse(indc).executantligne.numident = infosExecutant.numident
                saisiefse(indc).executantligne.cleident = infosExecutant.cleident
                saisiefse(indc).executantligne.specia = infosExecutant.specia
                saisiefse(indc).executantligne.zonetarif = infosExecutant.zonetarif
                saisiefse(indc).executantligne.condexer = infosExecutant.condexer
                saisiefse(indc).executantligne.codeconv = infosExecutant.codeconv
                saisiefse(indc).executantligne.RPPS = infosExecutant.RPPS
                saisiefse(indc).executantligne.structure_Renamed = infosExecutant.structure_Renamed
                saisiefse(indc).lieuexercice = lieuExercice
                saisiefse(indc).identreseau = identReseau

                ' The working values wald and wlieuexec become the line's ald and lieuexec only
                ' here, so a failed validation leaves the committed values as they were.
                saisiefse(indc).ald = saisiefse(indc).wald
                saisiefse(indc).lieuexec = saisiefse(indc).wlieuexec
                DET_StockageTravail()
            End If
        End If
sortieok:


        ' Every result other than 1, including -1 from controles_executant, becomes False.
        If res <> 1 Then
            Return False
        End If

        ' -1 means no appliance. Any other value indexes listeIdentifiantsAppareils and must fall
        ' within that list.
        If indexAppareil > -1 Then
            saisiefse(indc).appasaisi = listeIdentifiantsAppareils(indexAppareil)
        End If

        ' forclost is reset only on a successful validation, including the debug bypass.
        Vitale_declaration.forclost = 0
        Return True

    End Function

#Region "Interfaces avec correspondants"
    ''' <summary>
    ''' One row of annuaireCSV, with every column read as text through videsinull.
    ''' </summary>
    Public Structure strCorrespondants
        Public civilite As String
        Public nom As String
        Public prenom As String
        Public codePostal As String
        Public commune As String
        Public fonction As String
        Public service As String
        Public caisse As String
        Public telephone As String
        Public email As String
        Public fax As String
    End Structure
    ''' <summary>
    ''' Builds the WHERE clause from prefix matches using Jet's * wildcard. A postal code of 75
    ''' gives [code postal] Like '75*', and a name adds ' and nom like ...'. The rows come back
    ''' sorted by postal code, name and first name.
    ''' </summary>
    Public Function getListeCorrespondants(ByVal nom As String, ByVal codePostal As String) As List(Of strCorrespondants)
        Dim rsCor As DAO.Recordset
        Dim chaine As Boolean
        chaine = True
        sqlstr = "Select * from annuaireCSV where "
        '------ suivant le code postal    
        If codePostal <> "" Then
            ' PrepareForSQL is applied to the user's text before it is embedded in the literal.
            sqlstr = sqlstr & "[code postal] Like '" & PrepareForSQL(codePostal) & "*'"
            chaine = False
        End If
        '------ suivant le nom ou le prenom dans le nom      
        If nom <> "" Then
            If chaine = False Then
                sqlstr = sqlstr & " and "
            End If
            sqlstr = sqlstr & "nom like '" & PrepareForSQL(nom) & "*'"
            chaine = False
        End If

        ' With neither criterion, chaine is still True and the statement is rebuilt without the
        ' dangling 'where '.
        If chaine Then sqlstr = "Select * from annuaireCSV"
        sqlstr = sqlstr & " order by [code postal], nom, prenom"
        rsCor = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' An empty result returns Nothing rather than an empty list.
        If rsCor.BOF And rsCor.EOF Then
            rsCor.Close()
            Return Nothing
        End If


        Dim listeCorr As New List(Of strCorrespondants)
        While rsCor.EOF = False

            ' Stops at 25000 rows with a warning and returns what has been loaded so far, so
            ' callers can receive a partial list.
            If listeCorr.Count >= 25000 Then
                MsgBox("Toutes les lignes n'ont pu être chargées ... réduisez les critères de selection")
                Exit While
            End If
            Dim corresp = New strCorrespondants
            corresp.civilite = videsinull(rsCor.Fields("civilite"))
            corresp.nom = videsinull(rsCor.Fields("nom"))
            corresp.prenom = videsinull(rsCor.Fields("prenom"))
            corresp.codePostal = videsinull(rsCor.Fields("code postal"))
            corresp.commune = videsinull(rsCor.Fields("commune"))
            corresp.fonction = videsinull(rsCor.Fields("fonction"))
            corresp.service = videsinull(rsCor.Fields("service"))
            corresp.caisse = videsinull(rsCor.Fields("caisse"))
            corresp.telephone = videsinull(rsCor.Fields("telephone"))
            corresp.email = videsinull(rsCor.Fields("email"))
            corresp.fax = videsinull(rsCor.Fields("fax"))

            listeCorr.Add(corresp)

            rsCor.MoveNext()
        End While
        rsCor.Close()

        Return listeCorr
    End Function
#End Region


    Public Function getVersionDLL() As Integer
        Return FISISV_VersionNumber()
    End Function

    Public Function majDateLecteur(d As Date) As String
        Dim goodDate As String

        ' The date goes to the reader as the 12 characters yyyyMMddHHmm, which is the length
        ' passed as the last argument.
        goodDate = d.ToString("yyyyMMddHHmm")

        Dim res As Integer = FISISV_MajDateLecteur(G_resVitale, goodDate, 12)

        Dim erreur As String = ""
        ' A result of 0 leaves the message as initialised. Known codes map to French messages, and
        ' several codes share the same text.
        Select Case res
            Case 0
            Case 4
                erreur = "Lecteur en cours d'utilisation"
            Case 8
                erreur = "Lecteur en cours d'utilisation"
            Case 64
                erreur = "Lecteur réinitialisé"
            Case 512
                erreur = "Erreur de communication avec le lecteur"
            Case 1024
                erreur = "Erreur de communication avec le lecteur"
            Case 61474
                erreur = "Lecteur en cours d'utilisation"
            Case 61586
                erreur = "Opération de mise à jour annulée par l'utilisateur"
            Case Else
                ' Str puts a leading space before non-negative numbers, so an unlisted result of
                ' 77 is returned as ' 77'.
                erreur = Str(res)
        End Select

        Return erreur

    End Function


    Public Function chargementLogicielLecteur(fileName As String) As Boolean
        Dim resFisisv32 As Integer

        Dim _parDF As String = Chr(1) & Chr(&HFF) & Chr(&HFF)
        Dim err11 As String = ""

        ' The three-character parameter and the empty err11 are passed exactly as built above.
        resFisisv32 = FISISV_ChargerApplication(G_resVitale, _parDF, err11, fileName)
        ' TrapSSVError handles the result. The method's own answer depends only on resFisisv32
        ' being 0.
        Call TrapSSVError(resFisisv32)
        If resFisisv32 <> 0 Then Return False

        Return True

    End Function

    Public Sub effacerTLA(param As String, identifiantPraticien As String)
        Dim resFisisv32 As Integer

        ' Uses the shared card handles G_resCPS and G_resVitale and the shared codepin. The caller
        ' learns the outcome only through whatever TrapSSVError does with it.
        resFisisv32 = FISISV_TLA_EffacerTLA(G_resCPS, G_resVitale, codepin, identifiantPraticien, param)

        Call TrapSSVError(resFisisv32)
    End Sub

    Public Function sauvegarderReferentielCCAM(commentaire As String) As Boolean
        Dim resFisisv32 As Integer

        ' The comment is cut to 200 characters: a 250-character text keeps its first 200, and
        ' shorter text passes unchanged.
        resFisisv32 = FISISV_SRT_SauvegarderReferentiel(Left(commentaire, 200))
        If (TrapSSVError(resFisisv32) <> 0) Then Return False

        Return True
    End Function

    Public Sub afficherChoixRegion()
        Dim form = New ChoixRegion()
        ' ShowDialog blocks until the form is dismissed; Close is called afterwards on the already
        ' hidden form.
        form.ShowDialog()
        form.Close()

    End Sub

    Public Function base64DecodeSMTP(base64String As String) As String
        Return SMTPUtil.Base64Decode(base64String, False)
    End Function

    Public Function Base64EncodeSMTP(ByRef inData As String) As String
        Return Internet.Base64Encode(inData)
    End Function

    Public Sub majBasesReference(baseRef As String, baseEnCours As String, ByRef captionARemplir As Control, typeMaj As Short, specialitepspourmajbaseref As Short
                                 )
        '''
        ''' Historique
        '''
        ''' 23/11/2015 - la spécialité du PS doit être prise en compte lors de la MAJ de la base de référence.
        '''              Avant il n'y avait pas de filtre => toutes les spécialités se faisaient mettre à jour.
        '''              

        Call majbasereference(baseRef, baseEnCours, captionARemplir, typeMaj, specialitepspourmajbaseref)
        ' The follow-up pass is chosen from the shared typemajbaseref, not from the typeMaj
        ' argument. A value of 6 triggers a second pass with type 12, and 7 triggers one with type
        ' 13, each with the same bases and specialty.
        Select Case typemajbaseref
            Case 6
                Call majbasereference(baseRef, baseEnCours, captionARemplir, 12, specialitepspourmajbaseref)
            Case 7
                Call majbasereference(baseRef, baseEnCours, captionARemplir, 13, specialitepspourmajbaseref)
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Rewrites the typed character in place so that the unshifted top row of a French AZERTY
    ''' keyboard produces digits (&amp; to 1 through à to 0), and ; , : become . . /. Each test
    ''' reads the current KeyChar, so the order of the lines matters.
    ''' </summary>
    Public Sub conv_keyascii(ByRef e As KeyPressEventArgs)
        Dim ii As Integer
        ii = Asc(e.KeyChar)
        If e.KeyChar = "="c Then e.KeyChar = "+"c
        If e.KeyChar = "à"c Then e.KeyChar = "0"c
        If e.KeyChar = "ç"c Then e.KeyChar = "9"c
        If e.KeyChar = "_"c Then e.KeyChar = "8"c
        If e.KeyChar = "è"c Then e.KeyChar = "7"c
        ' A typed '-' becomes '6' only while moinsnumerique is False; otherwise it stays a minus
        ' sign.
        If e.KeyChar = "-"c And moinsnumerique = False Then e.KeyChar = "6"c
        If e.KeyChar = "("c Then e.KeyChar = "5"c
        If e.KeyChar = "'"c Then e.KeyChar = "4"c
        If e.KeyChar = """"c Then e.KeyChar = "3"c
        If e.KeyChar = """"c Then e.KeyChar = "3"c
        If e.KeyChar = "&"c Then e.KeyChar = "1"c
        If e.KeyChar = ";"c Then e.KeyChar = "."c
        If e.KeyChar = ":"c Then e.KeyChar = "/"c
        If e.KeyChar = ","c Then e.KeyChar = "."c
        If e.KeyChar = "é"c Then e.KeyChar = "2"c
        ' This runs after the '-' test, so a typed ')' ends up as '-' and is not turned into '6'.
        ' Moving it above that test would change the result.
        If e.KeyChar = ")"c Then e.KeyChar = "-"c
    End Sub


    Public Sub afficherMiseAJourExpressActeNGAP()
        Dim form As New Formcreateacte
        ' The form is shown modally, and the local reference is dropped after it closes.
        form.ShowDialog()
        form = Nothing
    End Sub

    Public Sub miseAJourTarifsTableNationaleDeBiologie()
        mbiolog.miseAJourTarifsTableNationaleDeBiologie()
    End Sub

#Region "Gestion des impressions"

    Public Sub imprimerbordereauirisSimple(ByRef listeFseDegradees As List(Of Integer))

        ' Builds a grid that is never placed on a form and serves only as the data source for
        ' imprimerbordereauiris.
        Dim Listefs As New Fisigrille.Fisigrille
        Listefs.AllowUserToAddRows = False
        Listefs.AllowUserToDeleteRows = False
        Listefs.AllowUserToResizeRows = False
        Listefs.BackgroundColor = System.Drawing.SystemColors.ScrollBar
        Listefs.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Listefs.Dock = System.Windows.Forms.DockStyle.Fill
        Listefs.Location = New System.Drawing.Point(4, 114)
        Listefs.Margin = New System.Windows.Forms.Padding(0)
        Listefs.MultiSelect = False
        Listefs.Name = "Listefs"
        Listefs.ReadOnly = True
        Listefs.RowHeadersVisible = False
        Listefs.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Listefs.Size = New System.Drawing.Size(663, 190)
        Listefs.TabIndex = 17

        ' InitGridIris creates the columns, and the widths below assume it creates at least
        ' eleven.
        InitGridIris(Listefs, False)


        Listefs.Columns(0).Width = 40
        Listefs.Columns(1).Width = 50
        Listefs.Columns(2).Width = 70
        Listefs.Columns(3).Width = 100
        Listefs.Columns(4).Width = 65
        Listefs.Columns(5).Width = 50
        Listefs.Columns(6).Width = 60
        Listefs.Columns(7).Width = 40

        Listefs.Columns(8).Width = 40
        Listefs.Columns(9).Width = 40
        Listefs.Columns(10).Width = 65

        Dim Impgridtmp As New System.Windows.Forms.PrintDialog

        Impgridtmp.UseEXDialog = True

        For indexRef = 0 To listeFseDegradees.Count - 1
            Listefs.Rows.Add()
            ' One row is loaded per stored FSE code into the shared rsfse, joining the
            ' practitioner's name and the lot numbers from ENVOI_LOT.
            sqlstr = "select stockage_DES.*,ENVOI_LOT.ENV_ARL_NO_LOT, ENVOI_LOT.ENV_ARL_NO_LOT_DRE, praticien.nomps, praticien.prenomps FROM (stockage_DES LEFT JOIN praticien On stockage_DES.SDES_CODE_PRATICIEN = praticien.idps) LEFT JOIN ENVOI_LOT On stockage_DES.SDES_NO_LOT = ENVOI_LOT.ENV_CODE where sdes_code=" & listeFseDegradees.Item(indexRef)
            rsfse = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

            Dim cellules = chargerLigneGrilleDeFse(Listefs.Rows(Listefs.Rows.Count - 1), rsfse)
            ' Cells 1 to Count-1 of the loaded row go to columns 0 and upward, shifted by one, so
            ' the first cell is not copied. With 12 cells, columns 0 to 10 are filled.
            For i = 1 To cellules.Count - 1
                Listefs.Rows(Listefs.Rows.Count - 1).Cells(i - 1).Value = cellules.Item(i).Value
            Next

            rsfse.Close()
            rsfse = Nothing
        Next

        'CAL gestion de l'impression
        Dim printgrid(Listefs.RowCount) As Boolean
        ' printgrid has RowCount+1 entries, and entries 0 to listeFseDegradees.Count are set to
        ' True. With 3 codes, RowCount is 3 and indices 0 to 3 are set, so every row is selected
        ' for printing.
        For selgrid = 0 To listeFseDegradees.Count
            printgrid(selgrid) = True
        Next selgrid

        Dim foot2 As String
        ' The shared forcerpaysage flag is set here and not reset by this method.
        forcerpaysage = True


        foot2 = ""
        ' The footer names the card holder and the billing ident and key of the current situation,
        ' but only when the CPS data is loaded; otherwise it stays empty.
        If bloc1cps.Fields IsNot Nothing Then
            foot2 = bloc1cps.Fields(CPS_NOM) & " " & bloc1cps.Fields(CPS_PRENOM) & " (" &
                               situcps(situec).Fields(CPS_IDENT_FACTURATION) & situcps(situec).Fields(CPS_CLE_IDENT_FACTURATION) & ")"
        End If

        ' Five comment lines are passed. The %date, %page and %totalpages tokens are left for
        ' imprimerbordereauiris to handle.
        Dim comment() As String = {"%date     Bordereau d'accompagnement    titre   %page / %totalpages", foot2,
                                   "REGLEMENT : AU PRATICIEN", "", ""}

        imprimerbordereauiris(Listefs, Impgridtmp, comment, 60, 60, "Arial", 10, typeselectionexport.selectionsurtableau, printgrid)

    End Sub

    Public Sub imprimerZoneTexte(texte As String)
        mimpgrid.imprimerZoneTexte(texte)
    End Sub

    ''' <summary>
    ''' Afficher une prévisualition d'impression à partir d'une ligne donnée
    ''' </summary>
    ''' <param name="premiereLigne">numéro de ligne de départ</param>
    Public Sub imprimerLignesApercu(premiereLigne As Short)
        Dim ind As Integer
        For ind = premiereLigne To mi_maxlpage + 1
            aperculigne(mi_pageapercu.ligne(ind), ind - premiereLigne + 1)
        Next
    End Sub

    Public Sub impression_grille_selection(ByRef Gridreb As Fisigrille.Fisigrille, ByRef tabsel() As Boolean)
        ' The rows per page come from impressions/nbligne1 in tcecini, defaulting to 50.
        mimpgrid.impression_grille_selection(Gridreb, "Statistiques d'actes", Now, GetPrivateProfileint("impressions", "nbligne1", 50, tcecini), 0, tabsel)
    End Sub
#End Region
#Region "Gestion telemédecine"

    ''' <summary>
    ''' Liste de toutes les prestations de telemedecine
    ''' associées à l'acte RQD (pour teleconsultation et actes médicaux)
    ''' </summary>
    ''' <returns>les actes trouvés dans le groupe TELEMED</returns>
    Public Function getListeActesTelemedecine() As List(Of String)

        ' The result always ends with RQD, even when no TELEMED prestation exists. If the table
        ' also contains RQD, it appears twice.
        Dim liste As New List(Of String)
        Dim rsPrest As DAO.Recordset
        Dim sqlstatement As String

        ' Recherche des prestations du groupe TELEMED
        sqlstatement = "select CODE from prestations where groupefonctgeneral='TELEMED'"
        rsPrest = bdd.OpenRecordset(sqlstatement, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        While Not rsPrest.EOF
            liste.Add(videsinull(rsPrest.Fields("CODE")))
            rsPrest.MoveNext()
        End While
        rsPrest.Close()

        ' Ajout de l'acte de télé-médecine 'RQD'
        liste.Add("RQD")

        Return liste

    End Function


    ''' <summary>
    ''' Permet de savoir si une FSE contient au moins un acte de télémédecine
    ''' pour adapter son affichage 
    ''' </summary>
    ''' <returns>
    ''' TRUE   = a minima une prestation de TELEMED a été trouvée
    ''' FALSE  = Absence d'acte de télémédecine
    ''' </returns>
    Public Function possedeUnActeDeTelemedecine() As Boolean
        Dim i As Integer
        Dim j As Integer


        ' On teste si la liste des actes de Télémédecine est vide
        If (listeActesTelemedecine Is Nothing) Then
            ' The list is built once and cached in the shared listeActesTelemedecine, so later
            ' changes to the prestations table are not seen until that variable is reset.
            listeActesTelemedecine = getListeActesTelemedecine()
        End If

        ' Balayage de la facture pour identifier les actes de Télémédecine
        j = 0
        ' The outer walk runs over entry lines until the first empty prestasaisie. The inner walk
        ' follows each line's prestfac indexes into facfse.prest until one points at an empty
        ' prestation. Both stop at MAX_LIGNES.
        While j <= MAX_LIGNES

            If (saisiefse(j).prestasaisie = "") Then
                Exit While
            End If

            i = 0
            While i <= MAX_LIGNES
                If (facfse.prest(saisiefse(j).prestfac(i)).presta_Renamed = "") Then
                    Exit While
                End If

                ' List.Contains uses ordinary case-sensitive string equality, unlike the '=' tests
                ' in this file under Option Compare Text.
                If listeActesTelemedecine.Contains(facfse.prest(saisiefse(j).prestfac(i)).presta_Renamed) Then
                    Return True
                End If

                i = i + 1
            End While
            j = j + 1
        End While
        Return False
    End Function

    Public Function possedeUnActeDeIVG() As Boolean
        Dim codePresta As String

        Dim i As Integer
        Dim j As Integer

        ' Balayage de la facture pour identifier les actes d'IVG
        j = 0
        While j <= MAX_LIGNES

            If (saisiefse(j).prestasaisie = "") Then
                Exit While
            End If

            i = 0
            While i <= MAX_LIGNES
                If (facfse.prest(saisiefse(j).prestfac(i)).presta_Renamed = "") Then
                    Exit While
                End If

                codePresta = facfse.prest(saisiefse(j).prestfac(i)).presta_Renamed

                ' The same double walk as possedeUnActeDeTelemedecine, but against a fixed set of
                ' eight codes. Under Option Compare Text, lowercase codes also match.
                If (codePresta = "FHV" Or codePresta = "FMV" Or codePresta = "IC" Or
                    codePresta = "ICS" Or codePresta = "IG" Or codePresta = "IPD" Or
                    codePresta = "IPE" Or codePresta = "IVE") Then

                    Return True

                End If

                i = i + 1
            End While
            j = j + 1
        End While

        Return False

    End Function

#End Region
#Region "Gestion des DRE"
    ''' <summary>
    ''' Returns True if any FSE stored with sdes_no_fse_associee equal to this FSE's SDES_CODE holds
    ''' a cancellation DRE block. With no associated rows, it returns False.
    ''' </summary>
    Public Function AUneDreAnnulee(ByRef rsfse As DAO.Recordset) As Boolean
        'renvoit TRUE si une des fse qui est associée a une DRE annulé
        Dim rsStock As DAO.Recordset
        Dim rsStockPrest As DAO.Recordset
        Dim g As GroupeSV
        AUneDreAnnulee = False
        rsStock = bdd.OpenRecordset("select * from stockage_des where sdes_no_fse_associee=" & rsfse.Fields("SDES_CODE").Value, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If (rsStock.EOF And rsStock.BOF) Then
            AUneDreAnnulee = False
        Else
            While rsStock.EOF = False
                ' The blocks of each associated FSE are read from stockage_fse in the order the
                ' snapshot returns them.
                rsStockPrest = bdd.OpenRecordset("select * from stockage_fse where sfse_code_stock=" & rsStock.Fields("SDES_CODE").Value, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                If (rsStockPrest.EOF And rsStockPrest.BOF) Then
                Else
                    While rsStockPrest.EOF = False
                        ' Blocks of six characters or fewer are ignored; only longer ones are
                        ' checked for the two six-character prefixes.
                        If Len(rsStockPrest.Fields("SFSE_SSVBLOC").Value) > 6 Then
                            If Mid(rsStockPrest.Fields("SFSE_SSVBLOC").Value, 1, 6) = "001321" Then
                                g = New GroupeSV
                                g.Buffer = rsStockPrest.Fields("sfse_ssvbloc").Value
                                ' Item 4 of the 001321 group is parsed by GroupeSV, and a '2' in
                                ' its fourth character is what the code treats as a cancellation.
                                If Mid(g.Item(4), 4, 1) = "2" Then
                                    'c'est une annulation
                                    AUneDreAnnulee = True
                                    ' This leaves only the block loop. The outer loop continues
                                    ' with the other associated rows, but the result cannot go
                                    ' back to False.
                                    Exit While
                                End If
                            End If
                            ' A 001410 block ends the scan of that FSE's blocks without a match.
                            If Mid(rsStockPrest.Fields("SFSE_SSVBLOC").Value, 1, 6) = "001410" Then
                                'fin de la fse elle ne possède pas de dre annulation
                                Exit While
                            End If
                        End If
                        rsStockPrest.MoveNext()
                    End While
                End If
                rsStockPrest.Close()
                rsStockPrest = Nothing
                rsStock.MoveNext()
            End While
        End If
        rsStock.Close()
        rsStock = Nothing
    End Function

#End Region
    Public Sub forcerMajSaisiePrestation()
        ' DAO's Requery re-runs the query behind SP_Rs, so rows changed since it was opened show
        ' up.
        SP_Rs.Requery()
    End Sub

    Public Function SP_LostFocus_librairie(ByRef SP_Value As String, ByRef indicesaisie As Short) As Boolean
        ' The shared DecSP1 and NDecSP1 are passed along with the caller's value and index.
        Return SP_LostFocus_lib(SP_Value, DecSP1, NDecSP1, indicesaisie)
    End Function

    Public Function RechercheActeSimple(ByRef pActe As String, ByRef iQteMultiplicative As Integer,
                                        ByRef iNbreAppelsRecurs As Short, ByRef pActeEquivR As String,
                                        ByRef dPrixActeR As Double, ByRef pComplementPrestR As String,
                                        ByRef pQualifDepenseR As String) As Short

        ' The search covers the whole act string, from 0 to its length, with 0 as the last
        ' argument.
        RechercheActeSimple = RechercheActe(0, pActe.Length, pActe, iQteMultiplicative, iNbreAppelsRecurs, pActeEquivR, dPrixActeR, pComplementPrestR, pQualifDepenseR,
                                     0)

    End Function

    Public Sub VerifSaisiePrestations(posDeb As Short, posFin As Short, SubposDeb As Short, SubposFin As Short,
                                     pActes As String, iQteMultiplicative As Integer, iNbreAppelsRecurs As Short,
                                     indicesaisiepresta As Short)

        VerifSaisiePresta(posDeb, posFin, SubposDeb, SubposFin, pActes, iQteMultiplicative, iNbreAppelsRecurs,
                          indicesaisiepresta)
    End Sub

    ''' <summary>
    ''' Permet de savoir si une date est un jour ferié ou un dimanche
    ''' </summary>
    ''' <param name="datefer"></param>
    ''' <returns>1 si la date passée en paramètre correspond à un jour férié ou un dimanche. 0 sinon </returns>
    ''' <remarks>datefer doit être une date de la forme xx/xx/xxxx</remarks>
    Public Function isferie(ByRef datefer As String) As Short
        Return ssvfse.isferie(datefer)
    End Function

    Public Sub recalculMontantsFse(tpAmo As Boolean, tpComp As Boolean, regimeAt08 As Boolean)
        ' Bases and rates are recalculated before the totals; calculTotalFse below runs only the
        ' totals step.
        ssvfse.calculbasetauxremb()
        donfds.calcultotfds(tpAmo, tpComp, regimeAt08)
    End Sub


    Public Sub calculTotalFse(ByVal tpAmo As Boolean, ByVal tpComp As Boolean, regimeAt08 As Boolean)
        donfds.calcultotfds(tpAmo, tpComp, regimeAt08)
    End Sub


    Public Function getActesFacture() As List(Of tPresta)
        Dim prestas As New List(Of tPresta)


        Dim pres As tPresta

        ' The shared indsto1 and indsto2 serve as loop counters, so callers that rely on them find
        ' them changed after this call.
        indsto1 = 0
        While indsto1 <= MAX_LIGNES
            If saisiefse(indsto1).prestasaisie = "" Then Exit While
            indsto2 = 0
            While indsto2 <= MAX_LIGNES
                If facfse.prest(saisiefse(indsto1).prestfac(indsto2)).presta_Renamed = "" Then Exit While
                pres = Nothing
                pres.codePresta = facfse.prest(saisiefse(indsto1).prestfac(indsto2)).presta_Renamed
                pres.dateActe = saisiefse(indsto1).datesaisie
                prestas.Add(pres)

                ' Automatic prestations start at index 1, and index 0 is never read. A Nothing
                ' array or an upper bound of 0 adds nothing.
                If facfse.prest(saisiefse(indsto1).prestfac(indsto2)).prestaauto Is Nothing Then
                Else
                    If UBound(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).prestaauto) > 0 Then
                        Dim borne As Short = UBound(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).prestaauto)

                        Dim ii As Short
                        For ii = 1 To borne
                            pres = Nothing
                            ' Automatic entries take the prestation's own datep as their date,
                            ' whereas the entered act takes the line's datesaisie. One act with an
                            ' upper bound of 2 yields three list entries.
                            pres.codePresta = getNomPrestaAuto(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).prestaauto(ii).typepresta)
                            pres.dateActe = facfse.prest(saisiefse(indsto1).prestfac(indsto2)).datep
                            prestas.Add(pres)

                        Next
                    End If
                End If

                indsto2 = indsto2 + 1
            End While

            indsto1 = indsto1 + 1
        End While
        Return prestas
    End Function

    Public Function getBaseRembTotale() As Double
        Dim i As Short

        Dim baseremb As Double = 0
        'Boucler sur les prestations 
        'ajouter les baseremb
        'detecter une prestation auto multiple
        'ajouter les baseremb
        indsto1 = 0
        ' Uses the same double walk and shared counters as getActesFacture.
        While indsto1 <= MAX_LIGNES
            If saisiefse(indsto1).prestasaisie = "" Then Exit While
            indsto2 = 0
            While indsto2 <= MAX_LIGNES
                If facfse.prest(saisiefse(indsto1).prestfac(indsto2)).presta_Renamed = "" Then Exit While
                ' The base of each entered act passes through arrondi1 before it is added.
                baseremb = baseremb + arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).baseremb)
                If facfse.prest(saisiefse(indsto1).prestfac(indsto2)).prestaauto Is Nothing Then
                Else
                    If UBound(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).prestaauto) > 0 Then
                        Dim borne As Short = UBound(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).prestaauto)

                        'Boucler sur les prestations auto
                        'additionner les cumuls
                        For i = 1 To borne
                            ' Automatic prestation bases are added as stored, without arrondi1.
                            baseremb = baseremb + facfse.prest(saisiefse(indsto1).prestfac(indsto2)).prestaauto(i).baseremb
                        Next
                    End If
                End If
                indsto2 = indsto2 + 1
            End While
            indsto1 = indsto1 + 1
        End While
        Return baseremb
    End Function

    Public Sub reinitialiserMontantscomp(complementaireChoisie As Boolean)
        ssvfse.reinitmontantscomp(complementaireChoisie)

    End Sub


    Public Function utiliserFseEnrichie() As Boolean
        Return ssvfse.utiliserFseEnrichie()
    End Function

    Public Function getOptionsImpressionAssure() As optionsImpression
        Dim retour As New optionsImpression
        Dim wident As String
        Dim wcount As Integer

        ' Only a stored 1 gives True. The 2 that setOptionsImpression writes for False, like any
        ' other value, reads back as False.
        If GetPrivateProfileint(wsrecto, "orientation", 0, fisisoinini) = 1 Then
            retour.orientation = True
        Else
            retour.orientation = False
        End If

        ' Each value is read into a 255-space buffer. Trim removes the padding, and Left(...,
        ' Len-1) removes the null character the API writes after the value, so a stored margeh of
        ' 15 comes back as 15.
        wident = Space(255)
        wcount = GetPrivateProfileString(wsrecto, "margeh", "0 ", wident, 250, fisisoinini)
        wident = Trim(wident)
        wident = Left(wident, Len(wident) - 1)
        ' An empty margin becomes 0.
        If wident = "" Then wident = 0
        retour.margeh = wident

        wident = Space(255)
        wcount = GetPrivateProfileString(wsrecto, "margeg", "0 ", wident, 250, fisisoinini)
        wident = Trim(wident)
        wident = Left(wident, Len(wident) - 1)
        If wident = "" Then wident = 0
        retour.margeg = wident

        wident = Space(255)
        wcount = GetPrivateProfileString(wsrecto, "police", "Courier New ", wident, 250, fisisoinini)
        wident = Trim(wident)
        wident = Left(wident, Len(wident) - 1)
        retour.police = wident

        wident = Space(255)
        wcount = GetPrivateProfileString(wsrecto, "taille", "9 ", wident, 250, fisisoinini)
        wident = Trim(wident)
        ' The size is read with the same trimming and then converted by Val, so a missing key
        ' gives 9 from the default.
        retour.taille = Val(Left(wident, Len(wident) - 1))

        Return retour

    End Function


    Public Function getOptionsImpressionActe() As optionsImpression
        Dim retour As New optionsImpression
        Dim wident As String
        Dim wcount As Integer

        ' Same parsing as getOptionsImpressionAssure, applied to the wsverso section.
        If GetPrivateProfileint(wsverso, "orientation", 0, fisisoinini) = 1 Then
            retour.orientation = True
        Else
            retour.orientation = False
        End If

        wident = Space(255)
        wcount = GetPrivateProfileString(wsverso, "margeh", "0 ", wident, 250, fisisoinini)
        wident = Trim(wident)
        wident = Left(wident, Len(wident) - 1)
        If wident = "" Then wident = 0
        retour.margeh = wident

        wident = Space(255)
        wcount = GetPrivateProfileString(wsverso, "margeg", "0 ", wident, 250, fisisoinini)
        wident = Trim(wident)
        wident = Left(wident, Len(wident) - 1)
        If wident = "" Then wident = 0
        retour.margeg = wident

        wident = Space(255)
        wcount = GetPrivateProfileString(wsverso, "police", "Courier New ", wident, 250, fisisoinini)
        wident = Trim(wident)
        wident = Left(wident, Len(wident) - 1)
        retour.police = wident

        wident = Space(255)
        wcount = GetPrivateProfileString(wsverso, "taille", "9 ", wident, 250, fisisoinini)
        wident = Trim(wident)
        retour.taille = Val(Left(wident, Len(wident) - 1))

        Return retour

    End Function

    Public Function getOptionsImpressionMessageDeConfirmation() As Boolean
        Dim wident As String
        Dim wcount As Integer

        wident = Space(255)
        wcount = GetPrivateProfileString(wsverso, "msgpage", "1 ", wident, 250, fisisoinini)

        wident = Trim(wident)
        ' Only the first character counts, so a stored 10 also gives True. The default written
        ' into the buffer starts with 1.
        If Left(wident, 1) = "1" Then Return True Else Return False

    End Function

    Public Sub setOptionsImpression(optionsAssure As optionsImpression, optionsActes As optionsImpression, messageDeConfirmationPageSuivante As Boolean)
        Dim wident As String
        Dim r
        ' section impression page 1 assures (wsrecto) 
        If optionsAssure.orientation = True Then
            ' Orientation is written as 1 for True and 2 for False; getOptionsImpressionAssure
            ' reads only 1 as True.
            wident = "1"
        Else
            wident = "2"
        End If
        r = WritePrivateProfileString(wsrecto, "orientation", wident, fisisoinini)

        ' A margin is written only when numeric, and cut to four characters, so 12.345 is stored
        ' as 12.3. A non-numeric margin leaves the previous INI value in place.
        If IsNumeric(optionsAssure.margeh) Then

            wident = Left(optionsAssure.margeh, 4)
            r = WritePrivateProfileString(wsrecto, "margeh", wident, fisisoinini)
        End If
        If IsNumeric(optionsAssure.margeg) Then

            wident = Left(optionsAssure.margeg, 4)
            r = WritePrivateProfileString(wsrecto, "margeg", wident, fisisoinini)
        End If
        If optionsAssure.police <> "" Then
            r = WritePrivateProfileString(wsrecto, "police", optionsAssure.police, fisisoinini)
        End If
        ' A size of 0 and an empty font name also leave the stored values untouched.
        If optionsAssure.taille <> 0 Then
            wident = optionsAssure.taille
            r = WritePrivateProfileString(wsrecto, "taille", wident, fisisoinini)
        End If

        ' section impression actes de page 1 et suivantes (wsverso)
        If optionsActes.orientation = True Then
            wident = "1"
        Else
            wident = "2"
        End If

        r = WritePrivateProfileString(wsverso, "orientation", wident, fisisoinini)

        If IsNumeric(optionsActes.margeh) Then

            wident = Left(optionsActes.margeh, 4)
            r = WritePrivateProfileString(wsverso, "margeh", wident, fisisoinini)
        End If
        If IsNumeric(optionsActes.margeg) Then

            wident = Left(optionsActes.margeg, 4)
            r = WritePrivateProfileString(wsverso, "margeg", wident, fisisoinini)
        End If
        If optionsActes.police <> "" Then
            r = WritePrivateProfileString(wsverso, "police", optionsActes.police, fisisoinini)
        End If
        If optionsActes.taille <> 0 Then
            wident = optionsActes.taille
            r = WritePrivateProfileString(wsverso, "taille", wident, fisisoinini)
        End If
        ' msgpage is always written, as 1 or 0, unlike the optional keys above.
        If messageDeConfirmationPageSuivante Then
            wident = "1"
        Else
            wident = "0"
        End If
        r = WritePrivateProfileString(wsverso, "msgpage", wident, fisisoinini)
    End Sub

    Public Sub initialisationNouvelleFeuilleDeSoins()
        ' The same reinitialisation that fin_enregistrement_fse runs at its end.
        donfds.initnoufds()
    End Sub

    Public Sub initialisationParametresFeuilleDeSoins()
        donfds.initparfds()
    End Sub

    Public Sub ajoutenuitferie(ByVal indice1 As Object, ByVal indice2 As Object)
        donfds.ajoutenuitferie(indice1, indice2)
    End Sub

    Public Function mise_en_forme_fse() As Short
        Return ssvfse.mise_en_forme_fse()
    End Function

    Public Sub recopierPrestation(lignePrestation As Short, premiereLigne As Short,
                                  maxLigneAffichee As Short,
                                  ByRef ligneModifiee As Integer, ByRef changertarif As Boolean,
                                  dateCalendar As Date, G_CalendarSupDimJF As Boolean, G_CalendarSupDimLeSamAM As Boolean, ByRef erreurRecopie As Boolean
        )

        erreurRecopie = False
        ligneModifiee = -1

        Dim ligneLibre As Integer = 0
        While ligneLibre <= MAX_LIGNES
            If saisiefse(ligneLibre).prestasaisie = "" Then
                If ligneLibre <> 0 Then
                    saisiefse(ligneLibre).prestasaisie = saisiefse(lignePrestation).prestasaisie
                    saisiefse(ligneLibre).datesaisie = dateCalendar.ToString("dd/MM/yyyy")
                    'recopie lieu exec selon nouvelle regle lieu exec palier
                    saisiefse(ligneLibre).lieuexec = saisiefse(lignePrestation).lieuexec
                    'verif ligne affichee par l'utilisateur

                    If ligneLibre >= premiereLigne And ligneLibre <= premiereLigne + maxLigneAffichee - 1 Then
                        'ligne a rafraichir directement a l'utilisateur
                        ligneModifiee = ligneLibre

                        ' Two DoEvents calls let the interface process pending messages before the
                        ' copy, and this happens only for lines currently on screen.
                        Dim j As Integer = 1
                        Do While j <= 2
                            System.Windows.Forms.Application.DoEvents()
                            j = j + 1
                        Loop

                        ' On failure the target line keeps the act code, date and place already
                        ' written above, and erreurRecopie tells the caller.
                        If Not donfds.recopieprestation140(lignePrestation, ligneLibre, changertarif) Then
                            erreurRecopie = True
                            Exit While
                        End If

                        donfds.recopieentente(ligneLibre, lignePrestation)
                        ' A visible line takes the ALD of the source line, whereas a line off
                        ' screen takes facfse.ident.aldfse.
                        saisiefse(ligneLibre).ald = saisiefse(lignePrestation).ald
                        ' Justifications are copied unless the FSE is marked valid with 'O'.
                        If facfse.ident.fsevalid <> "O" Then
                            donfds.recopiejustif(ligneLibre, lignePrestation)
                        End If
                        ' Weekday uses Sunday as day 1 by default, so this adds the supplement on
                        ' Sundays and on days isferie reports as holidays.
                        If G_CalendarSupDimJF Then
                            If isferie(saisiefse(ligneLibre).datesaisie) Or Microsoft.VisualBasic.Weekday(saisiefse(ligneLibre).datesaisie) = 1 Then
                                ajoutenuitferie(ligneLibre, lignePrestation)
                            End If
                        End If
                        ' Weekday 7 is Saturday, and the supplement is added for the whole day;
                        ' the date's time of day is not looked at.
                        If G_CalendarSupDimLeSamAM Then
                            If Microsoft.VisualBasic.Weekday(saisiefse(ligneLibre).datesaisie) = 7 Then
                                ajoutenuitferie(ligneLibre, lignePrestation)
                            End If
                        End If

                    Else
                        'ligne non modifiable par l'utilisateur
                        If Not donfds.recopieprestation140(lignePrestation, ligneLibre, changertarif) Then
                            erreurRecopie = True
                            Exit While
                        End If

                        donfds.recopieentente(ligneLibre, lignePrestation)
                        saisiefse(ligneLibre).ald = facfse.ident.aldfse
                        If facfse.ident.fsevalid <> "O" Then
                            donfds.recopiejustif(ligneLibre, lignePrestation)
                        End If
                        If G_CalendarSupDimJF Then
                            If isferie(saisiefse(ligneLibre).datesaisie) Or Microsoft.VisualBasic.Weekday(saisiefse(ligneLibre).datesaisie) = 1 Then
                                ajoutenuitferie(ligneLibre, lignePrestation)
                            End If
                        End If
                        If G_CalendarSupDimLeSamAM Then
                            If Microsoft.VisualBasic.Weekday(saisiefse(ligneLibre).datesaisie) = 7 Then
                                ajoutenuitferie(ligneLibre, lignePrestation)
                            End If
                        End If
                    End If

                    Exit While
                End If
            End If
            ligneLibre = ligneLibre + 1
        End While
    End Sub

    Public Sub recopierDetailsPrestation(indexPrestation As Short)

        ' Copies from the line just above, so indexPrestation must be at least 1.
        donfds.recopieentente(indexPrestation, indexPrestation - 1)
        ' Justifications are copied only when fsevalid is exactly 'N', a narrower test than the <>
        ' 'O' used elsewhere in this file.
        If facfse.ident.fsevalid = "N" Then
            donfds.recopiejustif(indexPrestation, indexPrestation - 1)
        End If

        ' The holiday or Sunday supplement depends on general/ajouteferie in tcecini being 1, not
        ' on the calendar flags used by recopierPrestation.
        If GetPrivateProfileint("general", "ajouteferie", 0, tcecini) = 1 Then
            If isferie(saisiefse(indexPrestation).datesaisie) Or Weekday(saisiefse(indexPrestation).datesaisie) = 1 Then
                ajoutenuitferie(indexPrestation, indexPrestation - 1)
            End If
        End If

    End Sub

    Public Sub chg_det_fds(indlig As Integer)

        donfds.chgdetfds(indlig)


    End Sub

    Public Sub charge_orgadest(enSmg As Boolean)
        donfds.chorgadest(enSmg)
    End Sub

    Public Function getCaissesDeRegime(num_regime As Integer) As List(Of String)
        'format des éléments 3 chiffres
        sqlstr = "select * from orgadest where regime=" & Str(num_regime)
        ' Str puts a space before the number, which the SQL accepts.
        Dim rs As DAO.Recordset = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        Dim caisses = New List(Of String)

        While Not (rs.EOF Or rs.BOF)
            ' Each caisse code is formatted as three digits, so 1 becomes 001.
            caisses.Add(Convert.ToUInt32(rs.Fields("caisse").Value).ToString("000"))
            rs.MoveNext()
        End While
        rs.Close()
        rs = Nothing
        Return caisses
    End Function


    Public Function getCentresDeRegimeEtCaisse(num_regime As Integer, num_caisse As Integer) As List(Of String)
        'format des éléments 3 chiffres
        sqlstr = "select * from orgadest where regime=" & Str(num_regime) & " and caisse=" & Str(num_caisse)
        Dim rs As DAO.Recordset = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        Dim centres = New List(Of String)

        While Not (rs.EOF Or rs.BOF)
            ' Same three-digit formatting, applied to centreinfo.
            centres.Add(Convert.ToUInt32(rs.Fields("centreinfo").Value).ToString("000"))
            rs.MoveNext()
        End While
        rs.Close()
        rs = Nothing
        Return centres
    End Function

    Public Sub initSTSfse()
        'CAL ajout initialisation sts
        donfds.initSTSfds()
    End Sub

    Public Function arrondi1_lib(ByVal montantentree) As Double
        Return donfds.arrondi1(montantentree)
    End Function

    Public Function gererChangementTarif(datemintarif As Date, datemaxtarif As Date, premiereLigne As Short) As Boolean

        ' The specialty code of the current situation goes through Val and is kept as text, so
        ' '01' becomes '1'.
        Dim rcritconvt As String = Val(situcps(situec).Fields(CPS_CODE_SPECIALITE))
        Return donfds.gererchangementdetarif(datemintarif, datemaxtarif, premiereLigne, rcritconvt)

    End Function

    Public Sub recopierXFoisPrestation(x As Integer, premiereLigne As Short, maxLigneAffichee As Short, ByRef changerTarif As Boolean)
        Dim i As Short
        Dim j As Short
        Dim datecalc As Date
        Dim datemintarif, datemaxtarif As Date

        datemintarif = CDate(saisiefse(0).datesaisie)
        datemaxtarif = CDate(saisiefse(0).datesaisie)

        Dim dateLimite As Date = DateAdd(DateInterval.Day, x, CDate(saisiefse(0).datesaisie))
        donfds.dateminmax(dateLimite, datemintarif, datemaxtarif)
        changerTarif = gererChangementTarif(datemintarif, datemaxtarif, 0)

        For i = 1 To x
            datecalc = DateAdd(DateInterval.Day, i, CDate(saisiefse(0).datesaisie))
            'recherche premiere ligne disponible
            Dim ligneLibre As Integer = 0
            While ligneLibre <= MAX_LIGNES
                If saisiefse(ligneLibre).prestasaisie = "" Then
                    If ligneLibre <> 0 Then
                        saisiefse(ligneLibre).prestasaisie = saisiefse(0).prestasaisie
                        saisiefse(ligneLibre).datesaisie = datecalc


                        'verif ligne affichee par l'utilisateur

                        If ligneLibre >= premiereLigne And ligneLibre <= premiereLigne + maxLigneAffichee - 1 Then
                            'ligne a rafraichir directement a l'utilisateur

                            j = 1
                            Do While j <= 2
                                System.Windows.Forms.Application.DoEvents()
                                j = j + 1
                            Loop

                            If Not donfds.recopieprestation140(0, ligneLibre, changerTarif) Then
                                'ici on affiche pas le message 
                                i = x
                                Exit While
                            End If

                            donfds.recopieentente(ligneLibre, 0)
                            ' Both branches take the ALD from facfse.ident.aldfse here.
                            saisiefse(ligneLibre).ald = facfse.ident.aldfse
                            If facfse.ident.fsevalid <> "O" Then
                                donfds.recopiejustif(ligneLibre, 0)
                            End If
                            If isferie(saisiefse(ligneLibre).datesaisie) Or Microsoft.VisualBasic.Weekday(saisiefse(ligneLibre).datesaisie) = 1 Then
                                'CAL FINI
                            End If

                        Else
                            'ligne non modifiable par l'utilisateur
                            If Not donfds.recopieprestation140(0, ligneLibre, changerTarif) Then
                                ' Setting i to x, then leaving the While, lets Next push i past x,
                                ' so no further copies are attempted after a failure.
                                i = x
                                Exit While
                            End If
                            donfds.recopieentente(ligneLibre, 0)
                            saisiefse(ligneLibre).ald = facfse.ident.aldfse
                            If facfse.ident.fsevalid <> "O" Then
                                donfds.recopiejustif(ligneLibre, 0)
                            End If
                            If isferie(saisiefse(ligneLibre).datesaisie) Or Microsoft.VisualBasic.Weekday(saisiefse(ligneLibre).datesaisie) = 1 Then
                                'CAL FINI
                            End If
                        End If


                        Exit While

                    End If
                End If
                ligneLibre = ligneLibre + 1
            End While
        Next i
    End Sub

    Public Function getNbPrestationsLigne(ligne As Short) As Integer
        'retourne le nombre d'actes saisis
        indsto1 = 1
        ' Counts entries in facfse.prest from index 1 up to the first empty one, using the shared
        ' indsto1. With prestations at 1 to 4 and index 5 empty, the result is 4.
        While indsto1 <= MAX_LIGNES
            If facfse.prest(indsto1).presta_Renamed = "" Then
                Exit While
            End If
            indsto1 = indsto1 + 1
        End While
        getNbPrestationsLigne = indsto1 - 1
    End Function

    Public Sub setTransCAMDefaultFont(ByRef f As Drawing.Font)
        modimp.default_font = f
    End Sub

    Public Sub setTransCAMDefaultPageSettings(ByRef settings As Drawing.Printing.PageSettings)
        modimp.default_page_settings = settings
    End Sub

    Public Function chargerFichierOrgadest(wfichier As String) As Boolean
        'stockage local
        'sTCE
        Dim regime As Integer
        Dim caisse As Integer
        Dim centre As String = ""
        Dim destinataire As Integer
        Dim centreinfo As Integer
        Dim ligneLue As String = ""
        Dim debut As Integer
        Dim fin As Integer
        Dim libelleregime As String = ""

        Dim comment1 As String = ""

        Dim adresse1 As String = ""
        Dim adresse2 As String = ""
        Dim ville As String = ""
        Dim codepostal As String = ""
        Dim Codecedex As String = ""
        Dim telephone As String = ""
        Dim fax As String = ""
        Dim sqlorgad As String = ""
        Dim rsorgad As DAO.Recordset
        Dim ver As String = ""
        Dim i As Integer = 0

        ' The file is opened as number 1, so no other file may be open with that number while this
        ' runs.
        FileOpen(1, wfichier, OpenMode.Input)


        Cursor.Current = Windows.Forms.Cursors.WaitCursor

        ' initialisation 
        rsorgad = bdd.OpenRecordset("select * from orgadest", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' Every orgadest row is deleted before parsing starts. Rows imported before a cancel or a
        ' short file remain, and the old content is not restored.
        If (rsorgad.EOF And rsorgad.BOF) Then
        Else
            rsorgad.MoveFirst()
            While rsorgad.EOF = False
                rsorgad.Delete()
                rsorgad.MoveFirst()
            End While
        End If
        rsorgad.Close()
        rsorgad = Nothing

        Dim bVraieImportation As Boolean
        Dim bAvecLibelleRegime As Boolean

        ' Each line is split on ';' in the order regime, caisse, centre, libelle, an optional
        ' régime label, destinataire, centreinfo, then, in the longer layout, address, town,
        ' postal code, cedex, telephone and fax.
        Do
            bVraieImportation = True


            ligneLue = LineInput(1)
            If Len(ligneLue) > 0 Then
                ' A line starting with "cod is a header. It is not imported, and it enables the
                ' longer layout when it contains the quoted word régime.
                If Left(ligneLue, 4) = """cod" Then
                    bVraieImportation = False
                    If InStr(1, ligneLue, """régime""") > 0 Then bAvecLibelleRegime = True
                Else
                    debut = 0
                    fin = 1
                    debut = InStr(fin, ligneLue, ";")
                    If debut > 0 Then
                        ' On teste la saisie dans le fichier de données
                        If IsNumeric(enlevequotes(Mid(ligneLue, fin, debut - fin))) Then
                            ' A non-numeric regime always marks the line as not importable.
                            regime = CInt(enlevequotes(Mid(ligneLue, fin, debut - fin)))
                        Else
                            bVraieImportation = False
                        End If
                        fin = debut + 1
                    End If
                    debut = InStr(fin, ligneLue, ";")
                    If debut > 0 Then
                        If IsNumeric(enlevequotes(Mid(ligneLue, fin, debut - fin))) Then
                            caisse = CInt(enlevequotes(Mid(ligneLue, fin, debut - fin)))
                        Else
                            If UCase(comment1) = "VERSION DE LA TABLE" Then
                            Else
                                bVraieImportation = False
                            End If
                        End If
                        fin = debut + 1
                    End If
                    debut = InStr(fin, ligneLue, ";")
                    If debut > 0 Then
                        centre = enlevequotes(Mid(ligneLue, fin, debut - fin))
                        fin = debut + 1
                    End If

                    debut = InStr(fin, ligneLue, ";")

                    If debut > 0 Then
                        comment1 = enlevequotes(Mid(ligneLue, fin, debut - fin))
                        fin = debut + 1
                    End If

                    If bAvecLibelleRegime Then
                        debut = InStr(fin, ligneLue, ";")
                        If debut > 0 Then
                            libelleregime = enlevequotes(Mid(ligneLue, fin, debut - fin))
                            fin = debut + 1
                        End If
                    Else
                        libelleregime = ""
                    End If

                    debut = InStr(fin, ligneLue, ";")
                    If debut > 0 Then
                        If IsNumeric(enlevequotes(Mid(ligneLue, fin, debut - fin))) Then
                            destinataire = CInt(enlevequotes(Mid(ligneLue, fin, debut - fin)))
                        Else
                            If UCase(comment1) = "VERSION DE LA TABLE" Then
                            Else
                                bVraieImportation = False
                            End If
                        End If
                        fin = debut + 1
                    End If

                    debut = InStr(fin, ligneLue, ";")
                    ' When the last base field has no ';' after it, the rest of the line is taken.
                    If debut = 0 Then debut = Len(ligneLue) + 1
                    If debut > 0 Then
                        If IsNumeric(enlevequotes(Mid(ligneLue, fin, debut - fin))) Then
                            centreinfo = CInt(enlevequotes(Mid(ligneLue, fin, debut - fin)))
                        Else
                            If UCase(comment1) = "VERSION DE LA TABLE" Then
                            Else
                                bVraieImportation = False
                            End If
                        End If
                        fin = debut + 1
                    End If
                    If bAvecLibelleRegime Then
                        debut = InStr(fin, ligneLue, ";")
                        If debut > 0 Then
                            adresse1 = enlevequotes(Mid(ligneLue, fin, debut - fin))
                            fin = debut + 1
                        End If
                        debut = InStr(fin, ligneLue, ";")
                        If debut > 0 Then
                            adresse2 = enlevequotes(Mid(ligneLue, fin, debut - fin))
                            fin = debut + 1
                        End If

                        debut = InStr(fin, ligneLue, ";")
                        If debut > 0 Then
                            ville = enlevequotes(Mid(ligneLue, fin, debut - fin))
                            fin = debut + 1
                        End If

                        debut = InStr(fin, ligneLue, ";")
                        If debut > 0 Then
                            codepostal = enlevequotes(Mid(ligneLue, fin, debut - fin))
                            fin = debut + 1
                        End If
                        debut = InStr(fin, ligneLue, ";")

                        If debut > 0 Then
                            Codecedex = enlevequotes(Mid(ligneLue, fin, debut - fin))
                            ' The cedex text is upper-cased and stripped of the word FRANCE.
                            Codecedex = Codecedex.ToUpper().Replace("FRANCE", "").Trim
                            fin = debut + 1
                        End If
                        debut = InStr(fin, ligneLue, ";")
                        If debut > 0 Then
                            telephone = enlevequotes(Mid(ligneLue, fin, debut - fin))
                            fin = debut + 1
                        End If

                        debut = InStr(fin, ligneLue, ";")
                        If debut = 0 Then debut = Len(ligneLue) + 1
                        If debut > 0 Then
                            fax = enlevequotes(Mid(ligneLue, fin, debut - fin))
                            fin = debut + 1
                        End If
                    End If

                End If
            Else
                bVraieImportation = False
            End If

            If bVraieImportation Then
                ' The table's version row has the libelle VERSION DE LA TABLE, and an empty centre
                ' is stored as 0 for it.
                If UCase(comment1) = "VERSION DE LA TABLE" Then
                    If centre = "" Then centre = "0"
                End If
                If regime = "3" And centre = "2100" Then
                    regime = "03"
                End If
                ' A row is added only if none exists with the same regime, caisse and centre;
                ' later duplicates in the file are ignored and not counted.
                sqlorgad = "select * from orgadest" & _
                     " where regime=" & regime & " and caisse=" & caisse & " and centre='" & Replace(centre, "'", "''") & "'"
                rsorgad = bdd.OpenRecordset(sqlorgad, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If (rsorgad.EOF And rsorgad.BOF) Then
                    rsorgad.AddNew()
                    rsorgad.Fields("regime").Value = regime
                    rsorgad.Fields("caisse").Value = caisse
                    rsorgad.Fields("centre").Value = centre
                    rsorgad.Fields("libelle").Value = comment1
                    rsorgad.Fields("destinataire").Value = destinataire

                    rsorgad.Fields("centreinfo").Value = centreinfo
                    ' The régime label is cut to 70 characters.
                    If Len(libelleregime) < 71 Then
                        rsorgad.Fields("libelleregime").Value = libelleregime
                    Else
                        rsorgad.Fields("libelleregime").Value = Left(libelleregime, 70)
                    End If
                    rsorgad.Fields("adresse1").Value = adresse1
                    rsorgad.Fields("adresse2").Value = adresse2
                    rsorgad.Fields("ville").Value = ville
                    rsorgad.Fields("codpost").Value = codepostal

                    rsorgad.Fields("cedex").Value = Codecedex
                    rsorgad.Fields("telephone").Value = telephone
                    rsorgad.Fields("fax").Value = fax
                    rsorgad.Update(DAO.UpdateCriteriaEnum.dbUpdateRegular, False)

                    i = i + 1

                End If
                rsorgad.Close()
                rsorgad = Nothing
            Else

                ' The version row and a 'code régime' header are skipped silently. Any other
                ' rejected line asks the user whether to continue.
                If UCase(comment1) = "VERSION DE LA TABLE" Or Mid(ligneLue, 2, 11) = "code régime" Then
                Else
                    Dim result1 = MsgBox("Pas d'importation de la ligne : " & ligneLue, vbOKCancel, Nothing)
                    ' Cancel stops the import with the table already emptied and only partly
                    ' reloaded.
                    If result1 = vbCancel Then
                        MsgBox("ATTENTION" & vbNewLine & "La table n'a pas été rechargée" & vbNewLine & "Vous devez faire une réimportation de la table avant toute autre action")
                        Exit Do
                    End If
                End If
            End If

            If UCase(comment1) = "VERSION DE LA TABLE" Then
                ' The version text is built from the version row's numbers, with a negative regime
                ' made positive. Str adds leading spaces, so 12 gives ' 12'.
                If regime < 0 Then regime = 0 - regime
                ver = Str(regime) & "." & Str(caisse) & "." & centre
            End If



        Loop Until EOF(1) = True
        FileClose(1)


        Cursor.Current = Windows.Forms.Cursors.Default
        ' More than 100 inserted rows count as success. Otherwise the user is told the table was
        ' not reloaded, although the rows inserted so far stay in it.
        If i > 100 Then
            MsgBox(" La table a été rechargée avec succès " & vbLf & vbCr & "Version : " & ver)
            chargerFichierOrgadest = True
        Else
            MsgBox("ATTENTION" & vbLf & vbCr & " La table n'a pas été rechargée " & vbLf & vbCr & "Vérifiez le fichier")
            chargerFichierOrgadest = False
        End If

    End Function

    Public Sub chargerFichierCorrespondances(wfichier As String)
        Dim i As Boolean
        Dim ligneSaisie As String = ""
        Dim debut As Integer
        Dim fin1 As Integer
        Dim mutnum As String = ""
        Dim regcaicen As String = ""
        Dim noamc As String = ""
        Dim libelle As String = ""
        Dim sqls1 As String
        Dim rs As DAO.Recordset

        ' A failing line or database call stops the import with a message.
        On Error GoTo erreurImport

        Dim nbLignes As Integer

        '                *************      ******                      *************
        'ajout version 1 prise en compte des code specialite tableau specialites pspos
        '             codespe    codeps  numacs    noord  specimed  descspe  speciaps  modereg
        'position 1        2          3       4   ) 5,6,7,8 )   ) 9,10     11      12   13   14 )
        'position 2        3          4       5     6,7,8,9    10        11     12   13   14     2
        'position 3        3          4       5     6,7,8,9    10        11     12   13   14
        Dim positionSpecialitePsPos As Short = 0

        ' Opened as file number 1; the error handler closes it if any step fails.
        FileOpen(1, wfichier, OpenMode.Input)

        Cursor.Current = Windows.Forms.Cursors.WaitCursor
        ' initialisation 
        rs = bdd.OpenRecordset("select * from mutcorresp", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If (rs.EOF And rs.BOF) Then
        Else
            rs.MoveFirst()
            While rs.EOF = False
                rs.Delete()
                rs.MoveFirst()
            End While
        End If
        rs.Close()
        rs = Nothing

        Do
            'Recherche du debut du code de la premiere ligne
            i = True
            ligneSaisie = LineInput(1)
            If Len(ligneSaisie) > 0 Then
                'annonce des differents types de fichiers 
                If positionSpecialitePsPos = 0 Then
                    'initialisation de la version de lecture

                    Dim allParts As String() = ligneSaisie.Split(";"c)
                    ' The first non-empty line fixes the layout for the whole file. Exactly four
                    ' fields means layout 3. Otherwise the user is asked: Yes gives layout 1,
                    ' where the first field of every line is dropped, and No gives layout 2, read
                    ' as is.
                    If allParts.Length = 4 Then
                        positionSpecialitePsPos = 3
                    Else
                        rep = MsgBox("La table des conventions semble une base d'agrément ... est-ce le cas ?", MsgBoxStyle.YesNo)
                        'reponse 6 oui
                        If rep = vbYes Then
                            positionSpecialitePsPos = 1
                            ' In layout 1 the first field is also removed from the line that
                            ' triggered the question, so that line is parsed as data.
                            ligneSaisie = ligneSaisie.Substring(allParts(0).Length() + 1, ligneSaisie.Length() - (allParts(0).Length() + 1))
                        Else
                            'reponse 7 non
                            positionSpecialitePsPos = 2
                        End If
                    End If
                Else
                    'saut du premier champ non significatif
                    If positionSpecialitePsPos = 1 Then
                        Dim allParts As String() = ligneSaisie.Split(";"c)
                        'suppression du premier champ
                        ligneSaisie = ligneSaisie.Substring(allParts(0).Length() + 1, ligneSaisie.Length() - (allParts(0).Length() + 1))
                    End If
                End If
                ' Header lines starting with "cod are skipped without a prompt.
                If Left(ligneSaisie, 4) = """cod" Then
                    i = False
                Else
                    debut = 0
                    fin1 = 1
                    debut = InStr(fin1, ligneSaisie, ";")
                    If debut > 0 Then
                        mutnum = enlevequotes(Mid(ligneSaisie, fin1, debut - fin1))
                        fin1 = debut + 1
                    Else
                        i = False
                    End If
                    debut = InStr(fin1, ligneSaisie, ";")
                    If debut > 0 Then
                        ' regcaicen goes through padazerogauche with a width of 9 before it is
                        ' used as a key.
                        regcaicen = padazerogauche(enlevequotes(Mid(ligneSaisie, fin1, debut - fin1)), 9)
                        fin1 = debut + 1
                    Else
                        i = False
                    End If
                    debut = InStr(fin1, ligneSaisie, ";")
                    If debut > 0 Then
                        noamc = enlevequotes(Mid(ligneSaisie, fin1, debut - fin1))
                        fin1 = debut + 1
                    Else
                        i = False
                    End If
                    debut = InStr(fin1, ligneSaisie, ";")
                    ' The libelle is the last field; with no ';' after it, the rest of the line is
                    ' taken.
                    If debut = 0 Then
                        debut = Len(ligneSaisie) + 1
                    End If
                    If debut > 0 Then
                        libelle = enlevequotes(Mid(ligneSaisie, fin1, debut - fin1))
                        fin1 = debut + 1
                    End If
                End If
            Else
                i = False
            End If

            ' A line missing any of the first three separators is skipped silently, without the
            ' prompt that chargerFichierOrgadest shows.
            If i Then
                sqls1 = "select * from mutcorresp" & _
                   " where mutnum='" & Replace(mutnum, "'", "''") & "' and regcaicen='" & Replace(regcaicen, "'", "''") & "'"
                rs = bdd.OpenRecordset(sqls1, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

                ' mutnum and regcaicen together identify a row. A match gets a new noamc and
                ' libelle; otherwise a row is inserted.
                If (rs.EOF And rs.BOF) Then
                    'nouvel enregistrement
                    rs.AddNew()
                    rs.Fields("mutnum").Value = mutnum
                    rs.Fields("regcaicen").Value = regcaicen
                    rs.Fields("noamc").Value = noamc
                    rs.Fields("libelle").Value = Trim(libelle)
                Else
                    'enregistrement existant
                    rs.Edit()
                    rs.Fields("noamc").Value = noamc
                    rs.Fields("libelle").Value = Trim(libelle)
                End If

                rs.Update(DAO.UpdateCriteriaEnum.dbUpdateRegular, False)
                rs.Close()
                rs = Nothing
                nbLignes = nbLignes + 1
            End If
        Loop Until EOF(1) = True
        FileClose(1)


        Dim wpath As String = ""
        Dim wfic As String = ""
        Dim whext As String = ""
        'Traitement de la version de la table de conversion
        DecomposerChemin(wfichier, wpath, wfic, whext)
        ' The file's name part, as split by DecomposerChemin, is stored as the VER_CORRESPONDANCE
        ' parameter.
        EcrireParametre(bdd, "VER_CORRESPONDANCE", wfic)

        Cursor.Current = Windows.Forms.Cursors.Default
        ' More than three processed lines counts as success, but the method returns nothing to the
        ' caller.
        If nbLignes > 3 Then
            MsgBox(" La table a été rechargée avec succès ")
        Else
            MsgBox("ATTENTION" & vbLf & vbCr & " La table n'a pas été rechargée " & vbLf & vbCr & "Vérifiez le fichier")
        End If
        Exit Sub

' Reached for any error after the On Error statement, including a failure to open the file.
erreurImport:
        If rs IsNot Nothing Then rs.Close()
        FileClose(1)
        Cursor.Current = Windows.Forms.Cursors.Default
        MsgBox("ATTENTION" & vbNewLine & "La table n'a pas été rechargée" & vbNewLine & "Erreur " & Err().Number & " (" & ErrorToString() & ")")

    End Sub

    Public Sub definirUnRemplacementRegulier(identRemplace As String, identRemplacant As String)
        Dim sqlrempl As String
        Dim rsget4 As DAO.Recordset
        Dim situremplacant As String
        ' Needs a replacing ident of at least 10 characters and a non-empty replaced ident;
        ' otherwise it returns at once.
        If identRemplacant.Length < 10 Or identRemplace.Length = 0 Then
            Exit Sub
        End If
        ' The situation number is the last character of identRemplacant, or, when a '(' is
        ' present, the character after it. For '12345678901(2)', IndexOf gives 11, and Mid at
        ' position 13 returns '2'.
        situremplacant = Mid(identRemplacant, Len(identRemplacant), 1)
        If identRemplacant.Contains("(") Then
            situremplacant = Mid(identRemplacant, identRemplacant.IndexOf("(") + 2, 1)
        End If
        ' identremplacant is matched on its first 11 or first 12 characters, and the replaced side
        ' is restricted to the current situation situec.
        sqlrempl = "Select * from remplacant" & _
       " where identremplace='" & Replace(identRemplace, "'", "''") & _
       "' and situationremplace=" & Trim(Str(situec)) & _
       " and (identremplacant='" & Replace(Mid(identRemplacant, 1, 11), "'", "''") & _
       "' or identremplacant='" & Replace(Mid(identRemplacant, 1, 12), "'", "''") & _
       "') and situationremplacant=" & Val(situremplacant) & _
       " order by identremplace"
        Try
            Dim form1 As New definitionremplacementregulier
            form1.Show()
            form1.Hide()
            ' rcritremp is cleared before the lookup, so the form never starts with a previous
            ' value.
            form1.rcritremp = ""
            rsget4 = bdd.OpenRecordset(sqlrempl, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)


            ' When no replacement row exists, the form is closed and disposed and nothing is
            ' written.
            If (rsget4.EOF And rsget4.BOF) Then
                rsget4.Close()
                form1.Close()
                form1.Dispose()
                Exit Sub
            End If

            ' A failure reading datesremplacement leaves rcritremp empty instead of aborting.
            Try
                form1.rcritremp = videsinull(rsget4.Fields("datesremplacement"))
            Catch ex As Exception
                form1.rcritremp = ""
            End Try

            rsget4.Close()
            rsget4 = Nothing


            form1.affiche()
            form1.ShowDialog()
            ' Cancel returns without writing anything back.
            If form1.DialogResult = DialogResult.Cancel Then Exit Sub
            ' The same query is run again after the dialog, and the first matching row gets the
            ' form's rcritremp.
            sqlrempl = "select * from remplacant" & _
                    " where identremplace='" & Replace(identRemplace, "'", "''") & _
                    "' and situationremplace=" & Trim(Str(situec)) & _
                    " and (identremplacant='" & Replace(Mid(identRemplacant, 1, 11), "'", "''") & _
                    "' or identremplacant='" & Replace(Mid(identRemplacant, 1, 12), "'", "''") & _
                    "') and situationremplacant=" & Val(situremplacant) & _
                    " order by identremplace"
            rsget4 = bdd.OpenRecordset(sqlrempl, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If (rsget4.EOF And rsget4.BOF) Then
            Else
                Try
                    rsget4.Edit()
                    rsget4.Fields("datesremplacement").Value = form1.rcritremp
                    rsget4.Update(DAO.UpdateCriteriaEnum.dbUpdateRegular, False)
                Catch ex As Exception
                    MsgBox("Mise à jour non effectuée : " & ex.Message)
                End Try
            End If

            rsget4.Close()
            rsget4 = Nothing
            form1 = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub AutoPurge(i As Short)
        ' purgeFrm stays set while the dialog is open, which is what lets purger send progress to
        ' it, and it is cleared when the dialog closes.
        purgeFrm = New AutoPurg
        purgeFrm.iAutoPurge = i
        purgeFrm.ShowDialog()
        purgeFrm = Nothing
    End Sub

    Public Sub recupererforcagesActeNGAP(indice As Object)
        donfds.rmpforcageacteNGAP(indice)
    End Sub

    Public Function getVersionOrgadest() As String
        Dim vers As String
        Dim rsvers As DAO.Recordset
        ' Looks up the row that chargerFichierOrgadest uses as the table's version row, matched on
        ' the upper-cased libelle.
        rsvers = bdd.OpenRecordset("select * from orgadest" & _
        " where UCASE(libelle)='VERSION DE LA TABLE'", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If (rsvers.EOF And rsvers.BOF) Then
            rsvers.Close()
            getVersionOrgadest = "inconnue"
        Else
            ' The version is built as regime, caisse and centre joined by dots. Str adds leading
            ' spaces, so 5, 2 and '1' give ' 5. 2.1'. With no version row the text 'inconnue' is
            ' returned.
            vers = Str(CDbl(videsinull(rsvers.Fields("regime")))) & "." & Str(CDbl(videsinull(rsvers.Fields("caisse")))) & "." & videsinull(rsvers.Fields("centre"))
            rsvers.Close()
            getVersionOrgadest = vers
        End If

    End Function

    Public Function getListeAnnuaireSanteLDAP(nom As String, prenom As String) As Boolean

        ' An empty name returns False without any query.
        If nom.Length = 0 Then Return False


        Dim critere As String = "ou=bal,o=mssante,c=fr"
        ' The name becomes a cn= element placed before the fixed base, and a first name adds a gn=
        ' element in front of that. Name X with first name Y gives gn=Y,cn=X, then the base.
        critere = "cn=" & nom & "," & critere
        If prenom.Length > 0 Then critere = "gn=" & prenom & "," & critere

        Dim dataLDAP As Byte() = CertificateUtil.getDataLDAP(critere, "format=xml", "ldap.annuaire.mssante.fr")
        If dataLDAP IsNot Nothing Then

            ' Any data returned is written to testAnnuaireSante.xml, a relative path, and True is
            ' returned; a Nothing result gives False.
            StreamUtil.exporterDataDansFichier(dataLDAP, "testAnnuaireSante.xml")
            Return True
        End If
        Return False
    End Function


End Module
End Namespace
