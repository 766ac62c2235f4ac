Option Compare Text

Imports Teleservices
Imports Teleservices.Fisisv32
Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_generales
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.fonctionsCommunes
Imports Teleservices.declare32

Namespace ZenveLio
Public Module interface_entree_CCAM

    ''' <summary>
    ''' These three module-level handles are shared between calls. base_ccam is set only by
    ''' ouvrirBaseCCAM. rs_acte_ccam is positioned by rechercheActeCCAMBase, and rs_ccam by
    ''' estActePersonnel or supprimerActePersoCCAMPraticien. miseAJourActeCCAMBase and
    ''' supprimerActePersoCCAMPraticien act on whatever record those handles hold at that moment.
    ''' </summary>
    Private base_ccam As DAO.Database
    Private rs_ccam As DAO.Recordset
    Private rs_acte_ccam As DAO.Recordset

    ''' <summary>
    ''' grouping code read from TB13-1. modif is True when a 3130 group followed the code, and
    ''' datemodif is then in dd/MM/yyyy.
    ''' </summary>
    Public Structure infosCodeRegroupement
        Public code As String
        Public lib_Renamed As String
        Public modif As Boolean
        Public datemodif As String
    End Structure

    Public Structure infosAssociation
        ' Code de l'association
        Public code As String
        ' Libellé de l'association
        Public libelle As String
    End Structure

    Public Structure infosSaisie
        Public id As Integer
        Public libelle As String
        Public idliste As Integer
        Public code As String
        Public montant As Decimal
        Public raccourci As String
    End Structure

    Public Structure infoArbreCCAM
        Public id As Integer
        Public libelle As String
        Public parent As Integer
    End Structure

    ''' <summary>
    ''' This is a class, so Nothing can stand for a missing act.
    ''' </summary>
    Public Class infoActeCCAM
        Public codeActe As String
        Public libelle As String
        Public prixUnitaire As Decimal
        Public codeRegroupement As String
        Public note As String
        Public parent As Integer

    End Class


    Public Sub miseAJourManuelleValeurCCAM(ByVal code_ccam As String, _
                                           ByVal valeur As String, _
                                           ByVal effet As String)
        mdetailCCAM.miseAJourManuelleValeurCCAM(code_ccam, valeur, effet)
    End Sub

    Public Function annulerModificationDonneeTB(ByVal code_ccam) As Boolean
        annulerModificationDonneeTB = mdetailCCAM.annulerModificationDonneeTB(code_ccam)
    End Function
    ''' <summary>Renvoi la liste des modificateurs disponibles à la date donnée</summary>
    ''' <param name="dateReference"></param>
    ''' <returns></returns>
    Public Function getListeModificateursActe(ByVal dateReference As String) As List(Of infosAssociation)
        ' Each query opens a fresh SSV input zone first. If that fails, the function returns
        ' Nothing rather than an empty list.
        Dim erreur As Integer
        Dim idtb As Integer
        Dim i As Integer
        Dim structRep As String

        ' Modifications Octobre 2008
        Dim groupe As GroupeSV

        erreur = FISISV_SRT_CommencerZoneEntree()
        '-------------------------------
        ' TrapSSVError is called to check for and deal with an SSV error.

        If TrapSSVError(erreur) Then
            ' If an SSV error occurred trapSSVError takes care of the error.
            getListeModificateursActe = Nothing
            Exit Function
        End If

        ' Group 3103 carries the practitioner and care-sheet tariff contexts for the reference
        ' date. It is added to the zone before TB11-3 is queried.
        groupe = New GroupeSV
        groupe.TypeDeGroupe = 3103
        groupe.AjouterChamp(contextetarifairePS(CDate(dateReference)))
        groupe.AjouterChamp(contextetarifaireBS(CDate(dateReference)))
        erreur = FISISV_SRT_CompleterZoneEntree(groupe.Buffer, groupe.Taillebuffer)
        TrapSSVError(erreur)

        ' The date is sent as yyyyMMdd, so dateReference must be a text that CDate can read.
        idtb = FISISV_SRT_ConsulterDonnee("TB11-3", CDate(dateReference).ToString("yyyyMMdd"))

        ' Return Value Check-----------
        ' This segment checks the return value of the 'SSVSRT DLL command procedure.
        If TrapSSVError(idtb) Then
            ' If an SSV error occurred trapSSVError takes care of the error.
            getListeModificateursActe = Nothing
            Exit Function
        End If
        '-------------------------------

        i = 0
        ' Results are read by index from 0 until FISISV_RecupStruct returns 0 or less. Each result
        ' gives its code in field 0 and its label in field 1. No result gives an empty list.
        getListeModificateursActe = New List(Of infosAssociation)
        Do
            ' The buffer is padded to the same 1000 characters that are passed as its length.
            structRep = New String(" "c, 1000)
            erreur = FISISV_RecupStruct(i, structRep, 1000)
            If erreur > 0 Then
                groupe.Buffer = structRep
                Dim elt As New infosAssociation
                elt.code = groupe.Champ(0)
                elt.libelle = groupe.Champ(1)
                getListeModificateursActe.Add(elt)
            End If
            i = i + 1
        Loop While (erreur > 0)


    End Function

    ''' <summary>Renvoie les infos d'une saisie à partir de l'enregistrement courant</summary>
    ''' <param name="rs">Enregistrement de la table CCAM_Saisie</param>
    ''' <returns>Objet infosSaisie (id, libellé)</returns>
    Public Function getInfoSaisieCCAMDeRs(ByRef rs As DAO.Recordset) As infosSaisie
        ' Only the current record is read and the recordset is not moved. id and libelle must not
        ' be null.
        Dim resultat As infosSaisie
        resultat = New infosSaisie
        resultat.id = rs.Fields("id").Value
        resultat.libelle = rs.Fields("libelle").Value
        getInfoSaisieCCAMDeRs = resultat
    End Function

    ''' <summary>Renvoie la liste des saisies CCAM du praticien</summary>
    ''' <returns>Liste d'objet infoSaisie (id, libellé)</returns>
    Public Function getListeSaisieCCAM() As List(Of infosSaisie)
        Dim resultat As List(Of infosSaisie)
        resultat = New List(Of infosSaisie)
        Dim req As String
        ' Only the current practitioner's saisies are listed, sorted by label.
        req = String.Concat("select * from CCAM_Saisie where idps = ", identtableprat, " order by libelle")
        Dim rs As DAO.Recordset
        rs = CCAMmod.CCAM_db.OpenRecordset(req, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Do While Not rs.EOF
            Dim elt As infosSaisie = New infosSaisie
            elt.id = rs.Fields("id").Value
            elt.libelle = rs.Fields("libelle").Value
            resultat.Add(elt)
            rs.MoveNext()
        Loop
        rs.Close()
        rs = Nothing
        getListeSaisieCCAM = resultat

    End Function

    Public Function supprimerSaisieCCAM(nosaisie As Integer) As Boolean
        ' Avec confirmation !!!!
        Dim req As String
        Dim rs As DAO.Recordset
        req = String.Concat("select * from CCAM_Saisie where id = ", nosaisie)
        rs = CCAMmod.CCAM_db.OpenRecordset(req, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If Not rs.EOF Then
            ' No is the default button, so pressing Enter does not delete.
            If MsgBox(String.Concat("Voulez-vous vraiment supprimer la saisie" & vbCrLf & "'", rs.Fields("libelle").Value, "' ?"), vbQuestion + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                ' The lines are deleted before their header, so no line is ever left without a
                ' saisie. An unknown id returns False without asking anything.
                CCAMmod.CCAM_db.Execute(String.Concat("delete from CCAM_SaisieLigne where idsaisie = ", nosaisie))
                CCAMmod.CCAM_db.Execute(String.Concat("delete from CCAM_Saisie where id = ", nosaisie))
                supprimerSaisieCCAM = True
            Else
                supprimerSaisieCCAM = False
            End If
        End If

    End Function


    ''' <summary>Ajoute un lien praticien-acte (table ccam_praticien)</summary>
    ''' <param name="libelle">Libellé actes</param>
    ''' <param name="idliste">No de liste des actes fréquents (hors actes personnels) dans laquelle l'affecter</param>
    ''' <returns>No de lien créé</returns>
    Public Function ajouterSaisiePraticien(libelle As String, Optional ByVal idliste As Integer = 3) As Integer
        ' Retourne le NO de la saisie créée
        Dim idsaisieret As Integer
        Dim req As String
        Dim rs As DAO.Recordset
        ' Filtering on id 0 opens an empty set, used only to add a row.
        req = "select * from CCAM_Saisie where id = 0"
        rs = CCAMmod.CCAM_db.OpenRecordset(req, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        rs.AddNew()
        ' In Jet, an AutoNumber id is already set after AddNew, so it can be returned before
        ' Update.
        idsaisieret = rs.Fields("id").Value
        rs.Fields("idps").Value = identtableprat
        rs.Fields("libelle").Value = libelle
        rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
        rs.Close()
        rs = Nothing

        Return idsaisieret
    End Function

    ''' <summary>Enregistre une ligne de saisie</summary>
    ''' <param name="indexLigne">Index de la ligne saisie actuelle</param>
    ''' <param name="indexPresta">Index de la ligne de saisie CCAM</param>
    ''' <param name="nosaisie">No de la liaison Actes CCAM-Praticien</param>
    ''' <param name="acte">Acte saisi par défaut (ou vide)</param>
    Public Sub ajouterSaisieLigne(indexLigne As Short, indexPresta As Short, nosaisie As Integer, acte As String)

        ' Liste des champs nécessaires (table ccam_saisielignes) :
        Dim req As String
        Dim prestation As Strfse.prestation_facturee

        ' Filtering on id 0 opens an empty set, used only to add the line.
        req = "select * from CCAM_SaisieLigne where id = 0"
        Dim rs As DAO.Recordset
        rs = CCAMmod.CCAM_db.OpenRecordset(req, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        rs.AddNew()
        rs.Fields("idsaisie").Value = nosaisie
        ' idligne is 1-based: presta index 0 is stored as 1. Reloading orders the lines by
        ' idligne.
        rs.Fields("idligne").Value = indexPresta + 1
        ' A non-zero prestfac value is an index into facfse.prest. Zero writes a default line
        ' carrying only the act passed in.
        If saisiefse(indexLigne).prestfac(indexPresta) Then
            prestation = facfse.prest(saisiefse(indexLigne).prestfac(indexPresta))
            rs.Fields("acte").Value = prestation.presta_Renamed
            rs.Fields("montantpaye").Value = prestation.montantpaye
            Dim j As Integer
            ' The four modifier slots are joined into one text. miseAJourPrestationSaisiesLigne
            ' reads character k back as slot k, so each slot has to be exactly one character to
            ' keep its position. A null starting value concatenates as an empty string.
            For j = 1 To 4
                rs.Fields("modAMO").Value = String.Concat(rs.Fields("modAMO").Value, prestation.modCCAM.modAMO(j))
            Next
            rs.Fields("activite").Value = prestation.activiteCCAM
            rs.Fields("phasetraitement").Value = prestation.phasetraitementCCAM
            rs.Fields("association").Value = prestation.associationCCAM
            rs.Fields("remboursementexceptionnel").Value = prestation.remboursementexceptionnelCCAM
            rs.Fields("supplementcharge").Value = prestation.supplementchargeCCAM
            If Trim(prestation.regroupementCCAM) = "" Then
                rs.Fields("regroupement").Value = DBNull.Value
            Else
                rs.Fields("regroupement").Value = Trim(prestation.regroupementCCAM)
            End If
            rs.Fields("prixunitaire").Value = prestation.prixunitaire
            rs.Fields("montantpersonnelpresta").Value = prestation.montantpersonnelpresta
            ' The donneeforcee text has one character per forced flag. Position 1 holds "N", "O"
            ' or the justification code, and positions 2 to 6 hold "O" or "N" for flags 1 to 5.
            ' For example, justification "0" with flags 0 and 2 set gives "0NONNN". When the
            ' justification is 3, only that single character is written, and reading it back
            ' treats the missing positions as not forced.
            If (prestation.prestaCCAM And prestation.codjustifCCAM = "3") Or ((Not prestation.prestaCCAM) And prestation.codjustif = 3) Then
                ' Si les flux ont été faits depuis l'écran de saisie CCAM, le chiffre 3 permet de différencier les cas d'un point 8 à 0%
                If prestation.prestaCCAM Then
                    rs.Fields("donneeforcee").Value = prestation.codjustifCCAM
                Else
                    rs.Fields("donneeforcee").Value = prestation.codjustif
                End If
            Else
                Dim i As Integer
                For i = 0 To 5
                    If prestation.donneeforcee(i) Then
                        If i = 0 Then
                            If prestation.prestaCCAM Then
                                rs.Fields("donneeforcee").Value = prestation.codjustifCCAM
                            Else
                                rs.Fields("donneeforcee").Value = prestation.codjustif
                            End If
                        Else
                            rs.Fields("donneeforcee").Value = String.Concat(rs.Fields("donneeforcee").Value, "O")
                        End If
                    Else
                        rs.Fields("donneeforcee").Value = String.Concat(rs.Fields("donneeforcee").Value, "N")
                    End If
                Next
            End If

            rs.Fields("baseremb").Value = prestation.baseremb
            rs.Fields("baserembhorsforfait").Value = prestation.baserembhorsforfait
            rs.Fields("cp").Value = prestation.complementp 'le point CP
            rs.Fields("qd").Value = prestation.qualifdep  'N=deplacement non remboursé , E=hosp entente prealable G= RC3:prise en chg FSV ou FSD
            rs.Fields("detaildent").Value = prestation.detaildent     'detail (0 à 5 ) ou t=tout ,m=molaire dent de 17 à 27 qui doivent etre en nombre impair
            rs.Fields("rmo").Value = prestation.rmo   'rembournement metropole taux 100% (0=droit commun,1= refus forfait,2 =deplafonnement part de la base)
            rs.Fields("qte").Value = prestation.quantite
            rs.Fields("coefficient").Value = prestation.coefficient
            rs.Fields("diviseur").Value = prestation.diviseur
            rs.Fields("rembamo").Value = prestation.rembamo
            Dim k As Integer
            ' NGAP forcings are stored one character per entry, using entries 1 to
            ' nbforcageacteNGAP, and are split back one character at a time.
            For k = 1 To prestation.nbforcageacteNGAP
                rs.Fields("forcageacteNGAP").Value = String.Concat(rs.Fields("forcageacteNGAP").Value, prestation.forcageacteNGAP(k))
            Next
        Else
            ' A default line has activity "1", phase "0", no forced data ("NNNNNN"), and quantity,
            ' coefficient and divisor all 1.
            rs.Fields("acte").Value = acte
            rs.Fields("montantpaye").Value = 0
            rs.Fields("modAMO").Value = "    "
            rs.Fields("activite").Value = "1"
            rs.Fields("phasetraitement").Value = "0"
            rs.Fields("association").Value = DBNull.Value
            rs.Fields("remboursementexceptionnel").Value = DBNull.Value
            rs.Fields("supplementcharge").Value = DBNull.Value
            rs.Fields("regroupement").Value = DBNull.Value
            rs.Fields("prixunitaire").Value = 0
            rs.Fields("montantpersonnelpresta").Value = 0
            rs.Fields("donneeforcee").Value = "NNNNNN"
            rs.Fields("baseremb").Value = 0
            rs.Fields("baserembhorsforfait").Value = 0
            rs.Fields("cp").Value = ""
            rs.Fields("qd").Value = ""
            rs.Fields("detaildent").Value = ""
            rs.Fields("rmo").Value = ""
            rs.Fields("qte").Value = 1
            rs.Fields("coefficient").Value = 1
            rs.Fields("diviseur").Value = 1
            rs.Fields("rembamo").Value = 0
            rs.Fields("forcageacteNGAP").Value = ""
        End If
        rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
        rs.Close()
        rs = Nothing
    End Sub

    ''' <summary>Renvoie le texte d'une saisie (actes CCAM)</summary>
    ''' <param name="nosaisie">No de la saisie</param>
    ''' <returns>Texte sous le format "acte1+acte2+..."</returns>
    Public Function getTexteSaisie(nosaisie As Integer) As String
        getTexteSaisie = ""
        Dim req As String
        Dim rs As DAO.Recordset
        ' Lines are joined with "+" in idligne order, for example "acte1+acte2". An empty saisie
        ' gives "".
        req = String.Concat("select * from CCAM_SaisieLigne where idsaisie = ", nosaisie, " order by idligne")
        rs = CCAMmod.CCAM_db.OpenRecordset(req, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Do While Not rs.EOF
            If Len(getTexteSaisie) > 0 Then
                getTexteSaisie = String.Concat(getTexteSaisie, "+")
            End If
            getTexteSaisie = String.Concat(getTexteSaisie, ReconstituerActe(rs))
            rs.MoveNext()
        Loop
        rs.Close()
        rs = Nothing
    End Function

    ''' <summary>Positionne les actes de la prestation en cours par rapport aux saisies CCAM</summary>
    ''' <param name="nosaisie">No de la saisie à charger</param>
    ''' <param name="ligne">Ligne courante de la FSORTIE</param>
    ''' <param name="enAME">Indique si la FSORTIE concerne un AME</param>
    Public Sub miseAJourPrestationSaisiesLigne(nosaisie As Integer, ligne As Short, enAME As Boolean)
        ' --------------------------------------------------------------------------------
        ' Modifie les lignes de prestation (prest()) en fonction de la saisie
        ' --------------------------------------------------------------------------------
        ' Si la saisie n'est pas vide, la dupliquer en lignes présentes
        '   pour TOUTES les lignes saisies : si la ligne n'a pas de code prestation, on prend le premier de la saisie
        '   pour chaque prestation de la saisie : on complète la ligne saisie OU
        '                                         on ajoute de nouveaux actes dans la base presta (saisiefse(ligne).prestfac(wprestCCAM(index).wadrpres)

        'On reprend le programme de chargement de saisie dans le controle du bor!!! avec en plus reconstituer acte
        Dim libelleActe As String
        Dim indexPresta As Short
        Dim indexLigneCCAM As Short

        ' indexLigneCCAM is the 0-based position of each saved line within prestfac, and matches
        ' idligne - 1.
        libelleActe = "" : indexLigneCCAM = 0
        rs = CCAMmod.CCAM_db.OpenRecordset(String.Concat("select * from CCAM_SaisieLigne where idsaisie = ", nosaisie, " order by idligne"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        Do While Not rs.EOF

            If Len(libelleActe) > 0 Then libelleActe = libelleActe & "+" 'on ajoute au code CCAM

            libelleActe = libelleActe & ReconstituerActe(rs) 'ajout des libelle des actes
            indexPresta = 0

            Dim j As Integer
            ' A slot in facfse.prest counts as taken only once presta_Renamed is non-empty.
            ' Because the assignment below claims the slot, the next saved line finds the
            ' following free one. A saved line with an empty acte leaves its slot to be picked
            ' again by the next line.
            For j = 1 To MAX_LIGNES 'The maximum range of "prestfac" is 201
                If facfse.prest(j).presta_Renamed = "" Then
                    indexPresta = j
                    Exit For
                End If
            Next

            ' Leaving here keeps the lines already copied into facfse.prest, but the header fields
            ' of saisiefse(ligne) further down are not updated.
            If indexPresta = 0 Then
                MsgBox(String.Concat("Nombre maximum de prestations atteint (" & 201 & ") pour une feuille de soins ... La saisie est ignorée."))
                rs.Close()
                rs = Nothing
                Exit Sub
            End If

            saisiefse(ligne).prestfac(indexLigneCCAM) = indexPresta
            With facfse.prest(indexPresta)
                .presta_Renamed = videsinull(rs.Fields("acte")) 'code prestation NGAP "zone  traitees par les ssv" ...............
                .complementp = videsinull(rs.Fields("cp")) 'le point CP
                .prixunitaire = rs.Fields("prixunitaire").Value
                .qualifdep = videsinull(rs.Fields("qd")) 'N=deplacement non remboursé , E=hosp entente prealable G= RC3:prise en chg FSV ou FSD
                .naturemajo = ""

                .montantpaye = rs.Fields("montantpaye").Value
                .tauxremb = 0
                .codjustif = 0 '0=pas de justif,1=???,2=absence de cotisation,3=rem forfaitaire,4 et 9= part ss réduite ou nulle ou suppr on reprend baseremb
                .codjustifCCAM = "0"
                .baseremb = rs.Fields("baseremb").Value
                .rembamo = 0
                .rembcomp = 0
                .rembcompforce = False
                .denombrement = 0
                .rmo = videsinull(rs.Fields("rmo")) 'rembournement metropole taux 100% (0=droit commun,1= refus forfait,2 =deplafonnement part de la base)
                .ep = "" 'numero entente prealable
                .datep = "" 'date entente

                'Procedure RecupActeDetail ....................
                .actedetail = ""

                .detaildent = videsinull(rs.Fields("detaildent")) 'detail (0 à 5 ) ou t=tout ,m=molaire dent de 17 à 27 qui doivent etre en nombre impair
                .denombrement = 1
                ' A line with no grouping code is treated as NGAP, and its quantity, coefficient
                ' and divisor are read back, with null giving 1. A line with a grouping code is
                ' CCAM, and those three values are set to 1.
                If Trim(videsinull(rs.Fields("regroupement"))) = "" Then
                    .prestaCCAM = False
                    .quantite = IIf(IsDBNull(rs.Fields("qte").Value), 1, rs.Fields("qte").Value)
                    .coefficient = IIf(IsDBNull(rs.Fields("coefficient").Value), 1, rs.Fields("coefficient").Value)
                    .diviseur = IIf(IsDBNull(rs.Fields("diviseur").Value), 1, rs.Fields("diviseur").Value)
                Else
                    .prestaCCAM = True
                    .quantite = 1
                    .coefficient = 1
                    .diviseur = 1
                End If


                'variables wprest CCAM
                .extensionCCAM = ""

                .activiteCCAM = videsinull(rs.Fields("activite"))

                .phasetraitementCCAM = videsinull(rs.Fields("phasetraitement"))


                .associationCCAM = videsinull(rs.Fields("association"))
                .remboursementexceptionnelCCAM = videsinull(rs.Fields("remboursementexceptionnel"))

                .supplementchargeCCAM = videsinull(rs.Fields("supplementcharge"))
                .DonneesCCAM = ""

                .regroupementCCAM = videsinull(rs.Fields("regroupement"))

                ' Récupération des modificateurs
                Dim mpresta As Short
                ' Modifier k is character k of modAMO; a shorter text leaves the remaining slots
                ' empty.
                For mpresta = 1 To 4
                    .modCCAM.modAMO(mpresta) = Mid$(videsinull(rs.Fields("modAMO")), mpresta, 1) 'on ajoute au code CCAM
                Next
                CC13(saisiefse(ligne).datesaisie, .modCCAM, 4)

                .baserembthAMO = 0
                .baserembhorsforfait = rs.Fields("baserembhorsforfait").Value
                .montantpersonnelpresta = rs.Fields("montantpersonnelpresta").Value

                .topexofacture = ""
                ' All forcing arrays are reset to a single unused slot 0, with their counts set to
                ' 0, because they are used from index 1.
                .nbforcageCCAM = 0 : ReDim .forcageCCAM(0)
                .nbforcageAMO = 0 : ReDim .forcageAMO(0)
                .nbforcageAMC = 0 : ReDim .forcageAMC(0)
                .nbforcageacteNGAP = 0 : ReDim .forcageacteNGAP(0)
                'formule STS
                .FormuleSTSacte = New Structures_publiques_services.SSVBloc
                .DescFormuleSTSacte = New Structures_publiques_services.SSVBloc
                .LibFormuleSTSacte = New Structures_publiques_services.SSVBloc
                .nbChoixFormuleSTSacte = 0
                ReDim .ChoixFormuleSTSacte(0)


                Dim vtab As Short
                ' Position vtab of donneeforcee maps to flag vtab - 1. The first character reads
                ' as "N" for not forced, "O" for forced without a code, or any other character as
                ' the justification code itself. A code of 3 keeps the code but clears flag 0,
                ' which matches how ajouterSaisieLigne stores it. For example, "9ONNNN" on a CCAM
                ' line gives codjustifCCAM "9", tauxremb 100 and flags True, True, False, False,
                ' False, False.
                For vtab = 1 To 6
                    If vtab = 1 Then 'justificatif ici "binaire A ou B (codjustif-cCAM = 2 ou 3)
                        If Mid$(videsinull(rs.Fields("donneeforcee")), 1, 1) = "N" Then
                            .donneeforcee(0) = False
                        Else
                            .donneeforcee(0) = True
                            If Mid$(videsinull(rs.Fields("donneeforcee")), 1, 1) = "O" Then
                            Else
                                If .prestaCCAM Then
                                    .codjustifCCAM = Mid$(videsinull(rs.Fields("donneeforcee")), 1, 1)
                                    If .codjustifCCAM = "3" Then
                                        .donneeforcee(0) = False
                                    End If
                                    Select Case .codjustifCCAM
                                        Case "0"
                                            .tauxremb = 70
                                        Case "9"
                                            .tauxremb = 100
                                        Case Else 'Autres cas du justificatif NGAP
                                            .tauxremb = 100
                                    End Select
                                Else
                                    .codjustif = Mid$(videsinull(rs.Fields("donneeforcee")), 1, 1)
                                    If .codjustif = 3 Then
                                        .donneeforcee(0) = False
                                    End If
                                End If
                            End If
                        End If
                    Else
                        .donneeforcee(vtab - 1) = IIf(Mid$(videsinull(rs.Fields("donneeforcee")), vtab, 1) = "O", True, False) 'tableau des donnees forcees
                    End If
                Next

                .mtm = 0

                .rembamo = NullDonneZero(rs.Fields("rembamo"))

                .nbforcageacteNGAP = 0 : ReDim .forcageacteNGAP(0)
                ' The text is split one character per entry. For example, "AB" gives
                ' nbforcageacteNGAP 2, with entry 1 "A" and entry 2 "B".
                For vtab = 1 To Len(videsinull(rs.Fields("forcageacteNGAP")))
                    .nbforcageacteNGAP = .nbforcageacteNGAP + 1
                    ReDim Preserve .forcageacteNGAP(.nbforcageacteNGAP)
                    .forcageacteNGAP(.nbforcageacteNGAP) = Mid$(rs.Fields("forcageacteNGAP").Value, vtab, 1)
                Next

                ' Under AME, qualifdep becomes "N" for both kinds of line. The dental check uses
                ' the act code for NGAP and the grouping code for CCAM, and it only ever sets
                ' soinsdentaires to True.
                If .prestaCCAM = False Then
                    If enAME Then
                        .qualifdep = "N"
                    End If
                    If estsoinsdentaires(.presta_Renamed) Then soinsdentaires = True
                Else
                    If enAME Then
                        .qualifdep = "N"
                    End If
                    If estsoinsdentaires(.regroupementCCAM) Then soinsdentaires = True
                End If
            End With
            indexLigneCCAM = indexLigneCCAM + 1
            rs.MoveNext()
        Loop
        rs.Close()
        rs = Nothing

        ' prestasaisie receives the same "acte1+acte2" text as getTexteSaisie. The remaining
        ' header fields are cleared, and ald and lieuexec are copied from the invoice identity.
        With saisiefse(ligne)
            .prestasaisie = libelleActe
            .complementp = ""
            .ordo = ""
            .prescri = ""
            .mthono = ""
            .depass = ""
            .fraisid = ""
            .fraisikn = ""
            .fraisikm = ""
            .totaldu = ""
            .appasaisi = 0
            .wald = ""

            .couvertureligne.ald = ""
            .couvertureligne.situation = ""

            .executantligne.numident = ""
            .executantligne.cleident = ""
            .executantligne.specia = ""
            .executantligne.zonetarif = ""
            .executantligne.condexer = ""
            .executantligne.codeconv = ""

            .lieuexercice = ""
            .identreseau = ""
            .wlieuexec = 0

            .preventioncommune = False

            .cpreventionc = ""

            .ald = facfse.ident.aldfse
            .lieuexec = facfse.ident.lieuexecfse

        End With
    End Sub

    Public Function getListeCodesRegroupement(dateReference As String) As List(Of infosCodeRegroupement)
        Dim erreur As Integer
        Dim structureRetour As String
        Dim i As Integer
        Dim idtb As Integer
        Dim groupsoin As New GroupeSV
        Dim codeCourant As String = ""
        Dim libelle As String = ""
        Dim modif As Boolean = False
        Dim dateModif As String = ""

        erreur = FISISV_SRT_CommencerZoneEntree()
        '-------------------------------
        ' TrapSSVError is called to check for and deal with an SSV error.
        If TrapSSVError(erreur) Then
            ' If an SSV error occurred trapSSVError takes care of the error.
            getListeCodesRegroupement = Nothing
            Exit Function
        End If


        ' Unlike the modifier and association lists, no tariff context is added before TB13-1.
        idtb = FISISV_SRT_ConsulterDonnee("TB13-1", CDate(dateReference).ToString("yyyyMMdd"))
        ' Return Value Check-----------
        ' This segment checks the return value of the 'SSVSRT DLL command procedure.
        If TrapSSVError(idtb) Then
            ' If an SSV error occurred trapSSVError takes care of the error.
            getListeCodesRegroupement = Nothing
            Exit Function
        End If
        '-------------------------------
        i = 0

        codeCourant = ""
        getListeCodesRegroupement = New List(Of infosCodeRegroupement)
        ' The results come as one flat stream. A 3118 group opens a new grouping code, and any
        ' 3130 groups that follow mark that code as modified. A code is only added when the next
        ' 3118 arrives, so the last one has to be added after the loop.
        Do
            structureRetour = New String(" "c, 1000)
            erreur = FISISV_RecupStruct(i, structureRetour, 1000)
            If erreur > 0 Then
                groupsoin.Buffer = structureRetour
                Select Case groupsoin.TypeDeGroupe

                    Case 3118
                        If Len(codeCourant) > 0 Then
                            'Ajout de l'ancien groupe
                            Dim elt As New infosCodeRegroupement
                            elt.code = codeCourant
                            elt.lib_Renamed = libelle
                            elt.modif = modif
                            elt.datemodif = dateModif
                            getListeCodesRegroupement.Add(elt)
                        End If
                        codeCourant = groupsoin.Champ(0)
                        libelle = groupsoin.Champ(1)
                        modif = False
                        dateModif = ""

                    Case 3130 'Nouveau code modificateur
                        modif = True
                        ' The date arrives as yyyyMMdd and is rebuilt as dd/MM/yyyy by taking
                        ' characters 7-8, then 5-6, then 1-4.
                        dateModif = String.Concat(Mid(groupsoin.Champ(0), 7, 2), "/", Mid(groupsoin.Champ(0), 5, 2), "/", Left(groupsoin.Champ(0), 4))

                End Select
            End If

            i = i + 1
        Loop While (erreur > 0)

        'on ajoute le tout dernier
        If Len(codeCourant) > 0 Then
            Dim elt As New infosCodeRegroupement
            elt.code = codeCourant
            elt.lib_Renamed = libelle
            elt.modif = modif
            elt.datemodif = dateModif
            getListeCodesRegroupement.Add(elt)
        End If
    End Function

    Public Function getListeAssociationsActeContexte(ByVal dateReference As String) As List(Of infosAssociation)
        Dim erreur As Integer
        Dim structureRetour As String
        Dim i As Integer
        Dim groupe As New GroupeSV
        erreur = FISISV_SRT_CommencerZoneEntree()

        '-------------------------------
        ' TrapSSVError is called to check for and deal with an SSV error.
        If TrapSSVError(erreur) Then
            ' If an SSV error occurred trapSSVError takes care of the error.
            getListeAssociationsActeContexte = Nothing
            Exit Function
        End If


        ' This uses the same tariff context as the modifier list, but the query is TB02-2.
        groupe.SupprimerChamps()
        groupe.TypeDeGroupe = 3103
        groupe.AjouterChamp(contextetarifairePS(CDate(dateReference)))
        groupe.AjouterChamp(contextetarifaireBS(CDate(dateReference)))
        erreur = FISISV_SRT_CompleterZoneEntree(groupe.Buffer, groupe.Taillebuffer)

        Dim idtb As Integer
        idtb = FISISV_SRT_ConsulterDonnee("TB02-2", CDate(dateReference).ToString("yyyyMMdd"))


        ' Return Value Check-----------
        ' This segment checks the return value of the 'SSVSRT DLL command procedure.
        If TrapSSVError(idtb) Then
            ' If an SSV error occurred trapSSVError takes care of the error.
            getListeAssociationsActeContexte = Nothing
            Exit Function
        End If
        '-------------------------------
        i = 0
        getListeAssociationsActeContexte = New List(Of infosAssociation)
        Do
            structureRetour = New String(" "c, 1000)
            erreur = FISISV_RecupStruct(i, structureRetour, 1000)
            If erreur > 0 Then
                groupe.Buffer = structureRetour
                Dim elt As New infosAssociation
                elt.code = groupe.Champ(0)
                elt.libelle = groupe.Champ(1)
                getListeAssociationsActeContexte.Add(elt)
            End If

            i = i + 1
        Loop While (erreur > 0)

    End Function

    Public Function getCompatibiliteActe(ByVal code As String, ByVal dateReference As String, ByRef erreur As Boolean) As Boolean
        Return mdetailCCAM.getCompatibiliteActe(code, dateReference, erreur)
    End Function

    Public Function estJourFerie(ByVal dateReference As String, ByRef erreur As Boolean) As Boolean
        Return mdetailCCAM.estJourFerie(dateReference, erreur)
    End Function

    ' Travaux octobre 2008 (modifier un code regroupement)

    Public Sub modifierCodeRegroupement(ByVal codeRegroupement As String, ByVal libelle As String, ByVal dateEffet As String)
        ' This is a single 3118 group with code and label, the same group type that
        ' getListeCodesRegroupement reads back. Errors are handled inside TrapSSVError and the sub
        ' simply returns.
        Dim grpREtour As New GroupeSV
        grpREtour.TypeDeGroupe = 3118
        grpREtour.NombreDeChamps = 2
        grpREtour.Champ(0) = codeRegroupement
        grpREtour.Champ(1) = libelle
        Dim erreur As Integer
        erreur = FISISV_SRT_CommencerZoneEntree()
        '-------------------------------
        ' TrapSSVError is called to check for and deal with an SSV error.
        If TrapSSVError(erreur) Then
            ' If an SSV error occurred trapSSVError takes care of the error.
            Exit Sub
        End If

        ' -------------------------------------------------
        ' Lance la procedure de Completion de la ZE
        '--------------------------------------------------
        erreur = FISISV_SRT_CompleterZoneEntree(grpREtour.Buffer, grpREtour.Taillebuffer)
        '-------------------------------
        ' TrapSSVError is called to check for and deal with an SSV error.
        If TrapSSVError(erreur) Then
            ' If an SSV error occurred trapSSVError takes care of the error.
            Exit Sub
        End If

        '-----------------------
        ' modifier un code regroupement
        ' Fonction : Modifie un code modificateur
        ' Code TB 13-1
        ' Date : 14 Octobre 2008
        '-----------------------
        erreur = FISISV_SRT_ModifierDonnee("TB13-1", CDate(dateEffet).ToString("yyyyMMdd"))
        ' Return Value Check-----------
        ' This segment checks the return value of the 'SSVSRT DLL command procedure.
        If TrapSSVError(erreur) Then
            ' If an SSV error occurred trapSSVError takes care of the error.
            Exit Sub
        End If

    End Sub

    ''' <summary>Renvoie la liste des associations disponibles à la date donnée</summary>
    ''' <param name="dateReference"></param>
    ''' <returns></returns>
    Public Function getListeAssociationsActe(ByVal dateReference As String) As List(Of infosAssociation)
        Return mdetailCCAM.getListeAssociationsActe(dateReference)
    End Function

    Public Function getValeurCCAM_Recherche(ByVal codeccam As String, _
                                            ByVal dateReference As String, _
                                            ByRef erreur As Boolean, _
                                            ByRef valeur As String, _
                                            ByRef multilignes As Boolean, _
                                            ByRef modifieele As String) As String
        Return mdetailCCAM.getValeurCCAM(codeccam, dateReference, erreur, valeur, multilignes, modifieele)
    End Function
    Public Function getValeurCCAM(ByVal codeccam As String) As String
        Dim valeur As String = ""
        Dim erreur As Boolean = False
        Dim multilignes As Boolean = False
        Dim modifieele As String = ""

        ' The error, value and multi-line outputs are dropped; only the returned text is used.
        Return mdetailCCAM.getValeurCCAM(codeccam, date_de_reference_AMO, erreur, valeur, multilignes, modifieele)
    End Function

    Public Function getNbPhasesDeTraitement(ByVal dateReference As String) As Integer
        Return mdetailCCAM.getNbPhasesDeTraitement(dateReference)
    End Function

    Public Sub setTypeModificateurs(ByVal codeModificateur As String)
        mdetailCCAM.setTypeModificateurs(codeModificateur)
    End Sub

    'Travaux on met à jour la base SSV avec les associations
    Public Sub setTypeAssociations(ByVal codeAssociation As String)
        mdetailCCAM.setTypeAssociations(codeAssociation)
    End Sub
    Public Sub setDonneesGenerales(ByVal caisse As String, ByVal dateReference As Date)
        mdetailCCAM.setDonneesGenerales(caisse, dateReference)
    End Sub

    Public Sub setDonneesActe(ByVal codeActe As String, ByVal activite As String, ByVal phase As String)

        mdetailCCAM.setDonneesActe(codeActe, activite, phase)
    End Sub

    Public Sub setDonneesActePrestation(ByVal presta As Strfse.prestation_facturee)
        setDonneesActe(presta.presta_Renamed, presta.activiteCCAM, presta.phasetraitementCCAM)
    End Sub

    Public Function annulerModificationDonnee(ByVal code_ccam) As Boolean
        annulerModificationDonnee = mdetailCCAM.annulerModificationDonnee(code_ccam)
    End Function


    Public Function initialiserCCAM() As Boolean
        Return CCAMmod.initialiserCCAM()
    End Function

    Public Sub indexerCCAM(ByVal bAvecFenetreReindex As Boolean, Optional ByVal forcerReindex As Boolean = False)

        Call CCAMmod.CCAM_Indexation(forcerReindex, bAvecFenetreReindex)

    End Sub

    ''' <summary>Remplit les infos sur un acte qui a été ajouté via le choix du référentiel CCAM</summary>
    ''' <param name="sel">Descriptif de l'acte CCAM recherché dans le référentiel CCAM</param>
    Public Sub majActeReferenciel(ByVal sel As structures_publiques_librairie.CCAM_ActeSelect)
        ' complète l'acte enregistré manuellement par la structure sélectionnée (montant, libellés, phase, activité, etc...)
        Dim rs As DAO.Recordset
        ' CCAM_Praticien rows are matched on practitioner, code, amount, activity and phase. The
        ' amount is part of this key, so another price for the same act is a separate row.
        rs = CCAM_db.OpenRecordset("select * from ccam_praticien " _
                                   & " where idps = " & identtableprat _
                                   & " and code_acte = '" & Replace(sel.code, "'", "''") _
                                   & "' and montant = " & Mt2SQl(sel.montant) _
                                   & " and activite = '" & Replace(sel.activite, "'", "''") _
                                   & "' and phase = '" & Replace(sel.phase, "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, _
                                    dbOptions)

        If rs.EOF Then  ' inattendu !
            rs.AddNew()
            rs.Fields("idps").Value = identtableprat
            rs.Fields("code_acte").Value = sel.code
            rs.Fields("activite").Value = sel.activite
            rs.Fields("phase").Value = sel.phase
            rs.Fields("libelle").Value = sel.libelle
            rs.Fields("libelle_long").Value = Trim(sel.libellelong)
            rs.Fields("montant").Value = sel.montant
            rs.Fields("acteperso").Value = True
            ' frequence 0 keeps a new personal act out of the frequent list, which requires
            ' frequence > 0.
            rs.Fields("frequence").Value = 0
            rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
        Else
            rs.Edit()
            rs.Fields("libelle").Value = sel.libelle
            rs.Fields("libelle_long").Value = sel.libellelong
            rs.Fields("acteperso").Value = True
            rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
        End If

    End Sub


    ''' <summary>Vérifie la bonne installation pour la gestion du CCAM</summary>
    ''' <returns>0 : pas d'erreur, autre : code erreur, -1 : SRT non installé</returns>
    ''' <remarks>Renvoie le dossier d'installation du SRT, si trouvé</remarks>
    Public Function verifierCCAM(ByRef dossierCCAM As String) As Integer
        ' Renvoi 0 si pas d'erreur, <> 0 si erreur
        ' La valeur de retour est celle de FISISV_SRT_LireVersion

        dossierCCAM = ""
        ' The check runs only while gestionCCAM is on. A non-zero version result counts as an
        ' error: the SRT folder is then read from sesamini, with a default path, and gestionCCAM
        ' is turned off, so later calls return 0 without checking again.
        If gestionCCAM Then
            Dim ver As Integer
            ver = FISISV_SRT_LireVersion()
            If ver <> 0 Then
                Dim repDataCCAM As String
                repDataCCAM = New String(" ", 255)
                Dim n As Integer
                n = GetPrivateProfileString("SRT", "RepertoireTable", "C:\Program Files\sesam\srt", repDataCCAM, 255, sesamini)
                ' n is the number of characters copied, so Left trims the padding.
                dossierCCAM = Left(repDataCCAM, n)
                gestionCCAM = False
                Return ver
            End If
        Else
        End If
        Return 0
    End Function

    ''' <summary>Réinitialise toutes les prestations CCAM sur une plage donnée de lignes W</summary>
    ''' <param name="debut_recalcul">Premiere ligne de la plage de recalcul </param>
    ''' <param name="fin_recalcul">Dernière ligne de la plage de recalcul</param>
    ''' <param name="baseRemb">Montant forcé de la base de remboursement (%), applicable uniquement au premier (mode auto = "")</param>
    ''' <param name="dateRecalcul">Date de la FSE</param>
    Public Sub recalculWork(indexW As Integer, debut_recalcul As Short, fin_recalcul As Short, baseRemb As String, dateRecalcul As Date)

        Dim i As Integer
        For i = debut_recalcul To fin_recalcul
            CalculMontantPrestation(situcps(situec).Fields(CPS_CODE_CONVENTION), i, dateRecalcul) 'le field 12 du cps ce trouve le prix unitaire
            ssvfse.CalculBaseTauxRembW_140_CCAM(i, dateRecalcul)
        Next

        ' ************************
        ' Point post de la limite de prix
        ' ************************
        ' S'il y a forcage de la baseremboursement, on reinitialise les compteurs

        If IsNumeric(baseRemb) And facfse.wprestCCAM(indexW).wdonneeforcee(2) Then
            If CCAMmod.CCAM_ActeExiste(dateRecalcul, facfse.wprestCCAM(indexW).wacteCCAM) Then
                facfse.wprestCCAM(indexW).wbaseremb = interface_entree_generale_librairie.MontantPoint2Virgule(baseRemb)
            End If
        Else
            facfse.wprestCCAM(indexW).wdonneeforcee(2) = False

        End If
        ' Line indexW is recomputed after the forced base is set, so the rate follows the new
        ' base.
        ssvfse.CalculBaseTauxRembW_140_CCAM(indexW, dateRecalcul)

        ' On an unforced line, the paid amount takes the base. On a forced line, the base drops to
        ' the paid amount when that amount is lower. For example, paid 20 and base 30 gives base
        ' 20. The travel flat rate (G) is the only case where the base is never lowered.
        For i = debut_recalcul To fin_recalcul
            If (Not facfse.wprestCCAM(i).wdonneeforcee(1)) And (Not facfse.wprestCCAM(i).wdonneeforcee(2)) Then
                facfse.wprestCCAM(i).wmontantpaye = facfse.wprestCCAM(i).wbaseremb
            Else
                If facfse.wprestCCAM(i).wmontantpaye < facfse.wprestCCAM(i).wbaseremb Then
                    If facfse.wprestCCAM(i).wqualifdep <> "G" Then  ' Dans le cas du forfait déplacement, on ne baisse pas la base
                        facfse.wprestCCAM(i).wbaseremb = facfse.wprestCCAM(i).wmontantpaye
                    End If
                End If
            End If
        Next
        InitTableauControlesDansWork(indexW, True)

    End Sub

    Public Function CalculMontantPrestation(ByRef codeconvention As String, ByRef ligneWork As Integer, ByRef d As Date) As Boolean
        Return mControlesCCAM.BC1_LigneWork(codeconvention, ligneWork, d)
    End Function

    Public Function CCAM_ActeAdmisAuRemboursement(ByRef DateReference As Date, ByRef acte As String) As Short
        Return mControlesCCAM.CC11(DateReference, acte)

    End Function

    Public Function CCAM_ActeActivitesApplicables(ByRef DateReference As String, ByRef CodeActe As String, ByRef codeactivite As String, ByRef libelle As String) As Boolean
        Return mControlesCCAM.RC1(DateReference, CodeActe, codeactivite, libelle)
    End Function


    Public Function CCAM_acteCompatibleAvecSpecialite(ByVal DateReference As Date, ByVal specialite As String, ByVal acte As String, ByVal activite As String) As Boolean
        ' Cette fonction initialise le tableau des spec. med. applicables a l'acte en cours
        '  et teste la présence de la specialité du praticien parmi ces spécialités ...................
        ' Comme on ne peut pas modifier le code pour 'etre plus clair , on est obligé de confondre 3 données :" acte, activité et praticien .................
        ' Si le code activite est a vide ,on prend celle lu sur les tds ou sur les saisies manuelles..................
        Return mControlesCCAM.RC5(DateReference, specialite, acte, activite)
    End Function

    Public Function CCAM_acteSoumisAEntentePrealable(ByVal DateReference As Date, ByVal acte As String) As Boolean
        Return mControlesCCAM.RC7(DateReference, acte)

    End Function

    Public Function CCAM_ActeExiste(ByVal DateReference As Date, ByVal acte As String) As Boolean

        Return CCAMmod.CCAM_ActeExiste(DateReference, acte)

    End Function
    Public Function CCAM_CodeValide(ByVal DateReference As Date, ByVal acte As String)
        Return mControlesCCAM.CC8(DateReference, acte)
    End Function

    Public Function CCAM_ActeExisteHorsReferentiel(ByRef acte As String) As Boolean

        Return CCAMmod.CCAM_ActeExisteHorsReferentiel(acte)

    End Function

    Public Function CCAM_ModificateursCompatibles(ByVal mod1 As String, ByVal mod2 As String, _
        ByVal pDateRef As Date) As Boolean

        Return CCAMmod.CCAM_ModificateursCompatibles(mod1, mod2, pDateRef)

    End Function

    Public Function CCAM_RecupCodeRegroupement(ByVal pActe As String, ByVal activite As String, ByRef pDateRef As Date) As String

        Return CCAMmod.CCAM_RecupCodeRegroupement(pActe, activite, pDateRef)

    End Function


    Public Function CCAM_RecupLibelle(ByRef libLong As Boolean, ByRef acte As String) As String


        Return CCAMmod.CCAM_RecupLibelle(libLong, acte)

    End Function

    Public Function CCAM_RecupMontant(ByVal acte As String, ByVal activite As String, ByVal phase As String, ByVal pDateRef As Date, ByRef outActeModifie As Boolean) As Decimal

        Return CCAMmod.CCAM_RecupMontant(acte, activite, phase, pDateRef, outActeModifie)

    End Function


    Public Sub CCAM_AffichageVersionReferentiel()

        CCAMmod.CCAM_AffichageVersionReferentiel()

    End Sub

    Public Function CCAM_RenvoyerCodeCombo(ByRef p As String) As String

        Return CCAMmod.CCAM_RenvoyerCodeCombo(p)

    End Function


    Public Sub initialiserPraticienCourantCCAM(ByRef specialite As String)

        Dim ccam_praticien_courant As CCAMmod.CCAM_InfosPraticien

        ccam_praticien_courant = New CCAMmod.CCAM_InfosPraticien()

        If CCAMmod.CCAM_ChargerPraticienCourantDeTablePraticien(specialite, ccam_praticien_courant) Then
            Call CCAMmod.CCAM_StockerPraticien(ccam_praticien_courant, False, True)
        End If
    End Sub

    Public Function getInfosActeCCAM(ByVal codeActe As String, activite As String, phase As String) As structures_publiques_librairie.CCAM_ActeSelect
        ' Renvoie le prix et les libellés de l'acte
        Dim s As structures_publiques_librairie.CCAM_ActeSelect
        Dim a As Boolean
        Dim rs As DAO.Recordset
        ' The act must exist in ccam_acte. The returned activity and phase are always "1" and "0",
        ' while the amount is priced at today's date with the activite and phase passed in.
        rs = CCAMmod.CCAM_db.OpenRecordset("select * from ccam_acte where acte ='" & Replace(codeActe, "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        s.code = rs.Fields("acte").Value
        s.activite = "1"
        s.phase = "0"
        s.libelle = rs.Fields("libelle_court").Value
        s.libellelong = rs.Fields("libelle").Value
        s.montant = CCAM_RecupMontant(rs.Fields("acte").Value, activite, phase, Today, a)
        rs.Close()
        rs = Nothing

        Return s

    End Function

    Public Function getNoteNodeArbre(ByVal id As Integer) As String
        ' Renvoie la (les) note(s) attachée(s) au noeud 'id' de l'arborescence du CCAM

        getNoteNodeArbre = ""
        Dim rs As DAO.Recordset
        rs = CCAMmod.CCAM_db.OpenRecordset("select * from ccam_arborescence where id = " & id, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' An unknown id gives "".
        If Not rs.EOF Then
            getNoteNodeArbre = rs.Fields("notes").Value
        End If
        rs.Close()
        rs = Nothing


    End Function


    Public Function getListeArborescenceCCAM() As List(Of infoArbreCCAM)
        ' Liste tous les noeuds de l'arborescence des CCAM
        Dim rs As DAO.Recordset
        rs = CCAMmod.CCAM_db.OpenRecordset("select * from ccam_arborescence", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        Dim liste As List(Of infoArbreCCAM)
        liste = New List(Of infoArbreCCAM)

        ' The tree is returned flat, and each node links to its parent through the parent id.
        Do While Not rs.EOF
            Dim info As infoArbreCCAM
            info = New infoArbreCCAM()

            info.id = rs.Fields("id").Value

            info.libelle = videsinull(rs.Fields("libelle")) 'libelle court
            info.parent = rs.Fields("parent").Value

            liste.Add(info)

            rs.MoveNext()
        Loop
        rs.Close()
        rs = Nothing
        Return liste
    End Function
    Public Function rechercheActeCCAM(strRecherche As String, rechercheParMotCle As Boolean, cadreRechercheCCAM As Short) As List(Of String)
        ' Renvoie la liste des codes correspondants à la recherche

        ' =0 si un seul code sinon erreur, =1 si plusieurs codes
        Dim reponseSSV As Integer
        Dim nomParamSupp As String = "" 'Pour récupérer la valeur de la variable supplémentaire
        '-----------
        ' Teste si la variable recherchée possède une valeur suplémentaire
        '------------
        If rechercheParMotCle Then
            'Si variable suplémentaire
            If strRecherche.Length > 4 Then
                Dim nomParamSupp_entier As Integer = 1 'Pour tester si nomParamSupp est bien un nombre
                If Not Integer.TryParse(strRecherche.Substring(4, strRecherche.Length - 4), nomParamSupp_entier) Or strRecherche.Length > 7 Then
                    rechercheActeCCAM = New List(Of String)((0))
                    Exit Function
                End If

                nomParamSupp = strRecherche.Substring(4, strRecherche.Length - 4)
                strRecherche = Left(strRecherche, 4)
            End If
            reponseSSV = FISISV_SRT_RechercherParMotCle(strRecherche, cadreRechercheCCAM)
        Else
            'Si variable suplémentaire
            If strRecherche.Length > 4 Then
                Dim nomParamSupp_entier As Integer = 1 'Pour tester si nomParamSupp est bien un nombre
                If Not Integer.TryParse(strRecherche.Substring(4, strRecherche.Length - 4), nomParamSupp_entier) Or strRecherche.Length > 7 Then
                    rechercheActeCCAM = New List(Of String)((0)) '"erreur du format de la variable")
                    Exit Function
                End If

                nomParamSupp = strRecherche.Substring(4, strRecherche.Length - 4)
                strRecherche = Left(strRecherche, 4)
            End If
            ' The filter search is sent in upper case, while the keyword search is sent as typed,
            ' together with cadreRechercheCCAM.
            reponseSSV = FISISV_SRT_RechercherParFiltre(UCase(strRecherche))
        End If
        'Teste l'erreur ssv dans le ssv groupestructure

        If TrapSSVError(reponseSSV, 0) Then
            'si erreur
            rechercheActeCCAM = New List(Of String)((0))
            Exit Function
        End If

        Dim structureRetour As String = ""
        ' The whole result comes back in a single structure of up to 64000 characters.
        structureRetour = New String(" "c, 64000)
        reponseSSV = FISISV_RecupStruct(0, structureRetour, 64000)
        If reponseSSV <> 3000 Then
            '3000 si zone correctement remplie
            rechercheActeCCAM = New List(Of String)((0))
            Exit Function
        End If

        Dim grsrech As New GroupeSV
        grsrech.Buffer = structureRetour
        Dim liste_code_ccam As List(Of String) = New List(Of String)()

        Dim temp As String
        Dim i As Integer
        ' Field 0 is skipped, and the codes start at field 1.
        For i = 1 To grsrech.NombreDeChamps - 1

            If nomParamSupp.Length > 0 Then
                temp = strRecherche & nomParamSupp
                If Left(grsrech.Champ(i), temp.Length) = temp Then
                    liste_code_ccam.Add(grsrech.Champ(i))


                End If
            Else
                liste_code_ccam.Add(grsrech.Champ(i))

            End If

        Next

        Return liste_code_ccam


    End Function

    Public Sub ouvrirBaseCCAM()
        ' Initialisée dans le module CCamMod

        Dim buffer_tab As String
        Dim resu As Integer
        buffer_tab = New String(" "c, 255) 'pour lire les 255 premiers caracteres du chemin pour voir si fin=null
        ' The path is looked up first in FISIccam.ini, then in tcecini. If neither has it, the
        ' path falls back to bd\CCAM.mdb under the application folder. Left keeps only the resu
        ' characters actually copied out of the padded buffer.
        resu = GetPrivateProfileString("general", "baseccam", "", buffer_tab, 255, "FISIccam.ini")
        If resu = 0 Then
            resu = GetPrivateProfileString("general", "baseccam", "", buffer_tab, 255, tcecini)
            If resu = 0 Then
                resu = GetPrivateProfileString("general", "baseccam", My.Application.Info.DirectoryPath & "\bd\CCAM.mdb", buffer_tab, 255, tcecini)
            End If

        End If
        base_ccam = UpgradeSupport.DAODBEngine_definst.OpenDatabase(Left(buffer_tab, resu))
    End Sub

    ''' <summary>Renvoi les infos d'un acte CCAM</summary>
    ''' <param name="codeActe">Code de l'acte</param>
    ''' <returns>NULL si le code acte n'existe pas, objet infoActeCCAM sinon</returns>
    Public Function getInfoActeCCAM(ByVal codeActe As String) As infoActeCCAM
        Dim rs As DAO.Recordset
        rs = CCAMmod.CCAM_db.OpenRecordset("select * from ccam_acte where acte ='" & Replace(codeActe, "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' Nothing signals an unknown code, which is why infoActeCCAM is a class.
        If rs.EOF Then
            getInfoActeCCAM = Nothing
        Else
            getInfoActeCCAM = New infoActeCCAM
            getInfoActeCCAM.codeActe = rs.Fields("acte").Value
            getInfoActeCCAM.libelle = rs.Fields("libelle").Value
            getInfoActeCCAM.note = rs.Fields("notes").Value
            getInfoActeCCAM.parent = rs.Fields("parent").Value

        End If
        rs.Close()
        rs = Nothing
    End Function


    ''' <summary>Renvoie une liste d'actes CCAM suivant une clause where sur la table ccam_acte</summary>
    ''' <param name="ClauseWhere">Clause WHERE de la requete "select * from ccam_acte [ClauseWhere]"</param>
    ''' <returns>Liste d'objet "infoActeCCAM"</returns>
    Public Function getListeActes(ByVal ClauseWhere As String, ByVal codeRegroupement As String) As List(Of infoActeCCAM)
        Dim rs As DAO.Recordset
        ' ClauseWhere is inserted as is, so it must be empty or start with "where", and it must
        ' not carry its own order by.
        rs = CCAMmod.CCAM_db.OpenRecordset("select * from ccam_acte " & ClauseWhere & " order by acte", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Dim listeActe As List(Of infoActeCCAM)
        Dim ctrlRegrp As Boolean
        Dim codRegroup As String

        listeActe = New List(Of infoActeCCAM)
        Do While Not rs.EOF
            ctrlRegrp = True
            ' DoEvents keeps the form responsive, because the grouping code is looked up once per
            ' act.
            System.Windows.Forms.Application.DoEvents()
            If Not codeRegroupement = "" Then
                codRegroup = CCAM_RecupCodeRegroupement(rs.Fields("acte").Value, "1", Now)
                ' The grouping code, taken at activity "1" and the current date, must start with
                ' the upper-cased filter. For example, filter "ab" keeps "ABC".
                If Not Left(codRegroup, Len(codeRegroupement)) = UCase(codeRegroupement) Then ctrlRegrp = False
            End If

            If ctrlRegrp = True Then
                Dim info As infoActeCCAM
                info = New infoActeCCAM()
                info.codeActe = rs.Fields("acte").Value
                info.libelle = rs.Fields("libelle").Value
                listeActe.Add(info)
            End If

            rs.MoveNext()
        Loop
        rs.Close()
        rs = Nothing
        Return listeActe

    End Function

    ''' <summary>Récupère les infos d'un acte dans la table complémentaire ActesCCAM</summary>
    ''' <param name="codeActe">Code de l'acte recherché</param>
    ''' <returns>Objet infoActeCCAM ou NULL si actes inexistant</returns>
    Public Function rechercheActeCCAMBase(ByVal codeActe As String) As infoActeCCAM
        ' The recordset is left open on purpose so that miseAJourActeCCAMBase and
        ' supprimerActePersoCCAMPraticien can work on this same row. It reads through bdd, not
        ' CCAM_db.
        rs_acte_ccam = bdd.OpenRecordset("select * from ActesCCAM where CodeActeCCAM = '" & Replace(codeActe, "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        rechercheActeCCAMBase = Nothing
        If Not rs_acte_ccam.EOF Then
            rechercheActeCCAMBase = New infoActeCCAM
            rechercheActeCCAMBase.codeActe = codeActe
            rechercheActeCCAMBase.libelle = rs_acte_ccam.Fields("libelle").Value
            rechercheActeCCAMBase.prixUnitaire = rs_acte_ccam.Fields("PrixUnitaire").Value
            rechercheActeCCAMBase.codeRegroupement = rs_acte_ccam.Fields("CodeRegroupement").Value
        End If
    End Function

    Public Function getListeRechercheCCAM(ByVal actesPerso As Boolean, ByVal codeActe As String, ByVal libelle As String) As List(Of structures_publiques_librairie.CCAM_ActeSelect)
        ' Suivant que "actesPerso" vaut True ou False, renvoie la liste des actes perso ou les actes fréquents
        Dim rs As DAO.Recordset
        Dim req As String
        ' Jet's * wildcard makes the code a prefix match and the label a contains match. Empty
        ' texts match every act of the practitioner.
        req = "select * from CCAM_praticien where idps = " & identtableprat & " and code_acte like '" & Replace(codeActe, "'", "''") & "*' and libelle like '*" & Replace(libelle, "'", "''") & "*'"

        ' Personal acts are sorted by code. Frequent acts are those with frequence > 0, most
        ' frequent first.
        If actesPerso Then
            req = req & " and acteperso = true order by code_acte"
        Else
            req = req & " and frequence > 0 order by frequence desc"
        End If

        rs = CCAM_db.OpenRecordset(req, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Dim resultat As New List(Of structures_publiques_librairie.CCAM_ActeSelect)
        Do While Not rs.EOF

            Dim elt As New structures_publiques_librairie.CCAM_ActeSelect
            elt.id = rs.Fields("id").Value
            elt.code = videsinull(rs.Fields("code_acte"))
            elt.activite = rs.Fields("activite").Value
            elt.phase = rs.Fields("phase").Value
            elt.montant = zerorsinull(rs.Fields("montant"))
            elt.libelle = videsinull(rs.Fields("libelle"))
            elt.libellelong = videsinull(rs.Fields("libelle_long"))
            elt.actePerso = rs.Fields("acteperso").Value
            elt.frequence = rs.Fields("frequence").Value
            resultat.Add(elt)
            rs.MoveNext()
        Loop
        rs.Close()
        rs = Nothing
        Return resultat

    End Function

    ''' <summary>Modifie le montant d'un acte enregistré dans la table CCAM_Praticien</summary>
    ''' <param name="idActe">No de ligne dans CCAM_praticien</param>
    ''' <param name="montant">Montant</param>
    Public Sub miseAJourMontantActe(idActe As Integer, montant As Decimal)
        Dim req As String
        Dim rs As DAO.Recordset
        req = "select * from CCAM_praticien where id=" & idActe
        rs = CCAM_db.OpenRecordset(req, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' idActe must exist in CCAM_praticien.
        rs.Edit()
        rs.Fields("montant").Value = montant
        rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
        rs.Close()
        rs = Nothing
    End Sub

    ''' <summary>Met à jour la table ActesCCAM avec les données de l'acte</summary>
    ''' <param name="ajouterALaListeActesPerso">Indique si l'acte doit être ajouté à la liste des actes personnels si ce n'est pas déjà le cas</param>
    ''' <param name="info">Information de l'acte</param>
    Public Sub miseAJourActeCCAMBase(ByVal ajouterALaListeActesPerso As Boolean, ByVal info As infoActeCCAM)
        ' This relies on rechercheActeCCAMBase having been called just before for the same act. If
        ' it found no row, a new one is added; otherwise the found row is edited.
        If rs_acte_ccam.EOF Then
            rs_acte_ccam.AddNew()
        Else
            rs_acte_ccam.Edit()
        End If

        rs_acte_ccam.Fields("CodeActeCCAM").Value = info.codeActe
        rs_acte_ccam.Fields("Libelle").Value = info.libelle
        ' Only the first three characters of the grouping code are stored.
        rs_acte_ccam.Fields("CodeRegroupement").Value = Left(info.codeRegroupement, 3)
        rs_acte_ccam.Fields("PrixUnitaire").Value = info.prixUnitaire
        rs_acte_ccam.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
        'c'est l'ajout des actes personnels

        If ajouterALaListeActesPerso Then
            ' rs_ccam must already be positioned by estActePersonnel for this act, at activity "1"
            ' and phase "0". A newly added row gets frequence 0, so it stays out of the frequent
            ' list, which requires frequence > 0.
            If rs_ccam.EOF Then
                rs_ccam.AddNew()
                rs_ccam.Fields("frequence").Value = 0
            Else
                rs_ccam.Edit()
            End If

            rs_ccam.Fields("idps").Value = identtableprat
            rs_ccam.Fields("code_acte").Value = info.codeActe
            rs_ccam.Fields("activite").Value = "1"
            rs_ccam.Fields("phase").Value = "0"
            rs_ccam.Fields("libelle").Value = ""
            rs_ccam.Fields("libelle_long").Value = ""
            rs_ccam.Fields("montant").Value = info.prixUnitaire
            rs_ccam.Fields("acteperso").Value = True


            rs_ccam.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)

        Else
            ' When the act is not to be kept as personal, the existing row stays and only loses
            ' its personal mark.
            If Not rs_ccam.EOF Then
                rs_ccam.Edit()
                rs_ccam.Fields("acteperso").Value = False
                rs_ccam.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
            End If

        End If

    End Sub

    ''' <summary>Renvoi le libellé d'un acte CCAM hors référentiel</summary>
    ''' <param name="codeActe">Code de l'acte CCAM</param>
    Public Function getLibelleCCAMHorsReference(codeActe As String) As String
        Return (CCAM_RecupLibelleHR(codeActe))
    End Function

    ''' <summary>Renvoi le montant d'un acte CCAM hors référentiel</summary>
    ''' <param name="codeActe">Code de l'acte CCAM</param>
    Public Function getMontantCCAMHorsReference(codeActe As String) As Decimal
        Return (CCAM_RecupMontantHR(codeActe))
    End Function


    Public Function CCAM_RecupSupplementCharge(ByRef acte As String, ByRef activite As String, ByRef phase As String, ByRef pDateRef As Date) As Decimal

        Return CCAMmod.CCAM_RecupSupplementCharge(acte, activite, phase, pDateRef)

    End Function

    Public Function CCAM_RecupRemboursementExceptionnel(ByRef acte As String, ByRef activite As String, ByRef phase As String, ByRef pDateRef As Date, ByRef oMontant As Decimal) As Boolean

        Return CCAMmod.CCAM_RecupRemboursementExceptionnel(acte, activite, phase, pDateRef, oMontant)

    End Function

    Public Function possedeActeCCAMPraticien(ByVal codeActe As String, ByVal montant As Decimal, ByVal activite As String, ByVal phase As String, ByVal actePerso As Boolean, ByVal frequent As Boolean)
        Dim req As String

        ' The personal and frequent filters are added only when asked for. With neither, any
        ' matching row counts.
        req = "select * from ccam_praticien where idps = " & identtableprat & " and code_acte ='" & Replace(codeActe, "'", "''") & "' and montant = " & Mt2SQl(montant) & " and activite = '" & Replace(activite, "'", "''") & "' and phase = '" & Replace(phase, "'", "''") & "'"

        If actePerso Then
            req = req & " and acteperso = true"
        End If

        If frequent Then
            req = req & " and frequence > 0"
        End If

        rs = CCAM_db.OpenRecordset(req, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        If rs.EOF Then
            rs.Close()
            rs = Nothing
            possedeActeCCAMPraticien = False
        Else
            rs.Close()
            rs = Nothing
            possedeActeCCAMPraticien = True
        End If

    End Function


    Public Sub supprimerActePersoCCAMPraticien(ByVal codeActe As String, ByVal montant As Decimal)
        ' This deletes the ActesCCAM row left current by rechercheActeCCAMBase. The CCAM_Praticien
        ' row at activity "1" and phase "0" is then deleted whatever its acteperso value.
        rs_acte_ccam.Delete()

        ' This reads through base_ccam, so ouvrirBaseCCAM must have run first.
        rs_ccam = base_ccam.OpenRecordset("select * from CCAM_Praticien where idps = " & identtableprat & " and code_acte = '" & Replace(codeActe, "'", "''") & "' and montant = " & Mt2SQl(montant) & " and activite = '1' and phase = '0' ", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs_ccam.EOF Then
        Else
            rs_ccam.Delete()
        End If

    End Sub

    Public Function estActePersonnel(ByVal codeActe As String, ByVal montant As Decimal) As Boolean
        ' The record this leaves open in rs_ccam is the one miseAJourActeCCAMBase edits or deletes
        ' next.
        rs_ccam = base_ccam.OpenRecordset("select * from CCAM_Praticien where idps = " & identtableprat & " and code_acte = '" & Replace(codeActe, "'", "''") & "' and montant = " & Mt2SQl(montant) & " and activite = '1' and phase = '0' ", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs_ccam.EOF Then
            estActePersonnel = False
        Else
            If rs_ccam.Fields("acteperso").Value Then
                estActePersonnel = True
            Else
                estActePersonnel = False
            End If
        End If

    End Function

    Public Sub CCAM_ChargerMC(ByRef c As ComboBox)
        CCAMmod.CCAM_ChargerMC(c)
    End Sub


    Public Function CCAM_CodeActiviteExiste(ByRef dateref As Date, ByRef code As String, ByRef acte As String) As Boolean
        CCAM_CodeActiviteExiste = CCAMmod.CCAM_CodeActiviteExiste(dateref, code, acte)

    End Function

    Public Function CCAM_CodePhaseExiste(ByRef dateref As Date, ByRef code As String, ByRef acte As String, ByRef activite As String) As Boolean
        Return CCAMmod.CCAM_CodePhaseExiste(dateref, code, acte, activite)
    End Function

    Public Function CCAM_CodeRegroupementExiste(ByRef code As String, ByRef dateref As Date) As Boolean
        Return CCAMmod.CCAM_CodeRegroupementExiste(code, dateref)

    End Function

    Public Function CCAM_CodeAssociationExiste(ByRef code As String, ByRef dateref As Date) As Boolean
        Return CCAMmod.CCAM_CodeAssociationExiste(code, dateref)

    End Function


    Public Function CCAM_DentOK(ByRef dent As String) As Boolean

        Return CCAMmod.CCAM_DentOK(dent)

    End Function


    ''' <summary>Initialise la saisie CCAM (codes modificateurs, association, activité, phase à leur valeur par défaut)</summary>
    ''' <param name="DateReference">Date de la feuille de soins</param>
    ''' <param name="activiteIn">Code à utiliser pour le code Activité (0 si pas activité)</param>
    ''' <param name="phaseIn">Code à utiliser pour la phase de traitement</param>
    ''' <param name="auCabinet">Indique si le remboursement des suppléments de charge s'effectue au cabinet (True) ou pas (False)</param>
    Public Sub reinitialiserSaisieCCAM(ByRef DateReference As String, _
        activiteIn As String, _
        phaseIn As String, _
        auCabinet As Boolean)
        'Quand FRT ou PROTHE
        Dim i As Integer 'variable boucle pour placer l'activité et la phase correctes aux cotations FRT-PROTHE (sans doute neogesdnes)
        Dim presta As String
        Dim activite As String
        Dim phase As String
        Dim montant As Decimal
        Dim montantAChange As Decimal
        '9-10-2003   pour 160603
        For i = 1 To wmaxLignCCAM
            presta = facfse.wprestCCAM(i).wacteCCAM
            facfse.wprestCCAM(i).wactiviteCCAM = activiteIn
            facfse.wprestCCAM(i).wphasetraitementCCAM = phaseIn

            activite = facfse.wprestCCAM(i).wactiviteCCAM
            phase = facfse.wprestCCAM(i).wphasetraitementCCAM

            ' Point SSV : drapeau au remboursement exceptionnel ? ----------------------------
            If Not CCAM_RecupRemboursementExceptionnel(presta, activite, phase, CDate(DateReference), montantAChange) Then
                facfse.wprestCCAM(i).wremboursementexceptionnelCCAM = " " 'drapeau remboursement exceptionnel
            Else
                facfse.wprestCCAM(i).wremboursementexceptionnelCCAM = "O"  'ce service renvoie soit " " soit "O"
            End If


            ' Point SSV : supplément de charge ?
            If CCAM_RecupSupplementCharge(presta, activite, phase, CDate(DateReference)) > 0 And auCabinet Then
                facfse.wprestCCAM(i).wsupplementchargeCCAM = "C"
            Else
                facfse.wprestCCAM(i).wsupplementchargeCCAM = ""
            End If
            ' -------------------------------------------------------------------------------
            facfse.wprestCCAM(i).wqualifdep = ""
            facfse.wprestCCAM(i).wcomplementp = ""
            facfse.wprestCCAM(i).wrmo = ""
            '' sans remchargeccam on est obligé de remettre des blancs et non des nulls
            facfse.wprestCCAM(i).wep = ""
            facfse.wprestCCAM(i).wdatep = ""
            facfse.wprestCCAM(i).wdetaildent = ""
            facfse.wprestCCAM(i).wassociationCCAM = ""
            facfse.wprestCCAM(i).wDonneesCCAM = ""
            facfse.wprestCCAM(i).wextensionCCAM = ""


            facfse.wprestCCAM(i).wmodCCAM.modAMO(1) = ""
            facfse.wprestCCAM(i).wmodCCAM.modAMO(2) = ""
            facfse.wprestCCAM(i).wmodCCAM.modAMO(3) = ""
            facfse.wprestCCAM(i).wmodCCAM.modAMO(4) = ""
            facfse.wprestCCAM(i).wmodCCAM.modAMC(1) = ""
            facfse.wprestCCAM(i).wmodCCAM.modAMC(2) = ""
            facfse.wprestCCAM(i).wmodCCAM.modAMC(3) = ""
            facfse.wprestCCAM(i).wmodCCAM.modAMC(4) = ""

            facfse.wprestCCAM(i).wphasetraitementCCAM = phase
            facfse.wprestCCAM(i).wregroupementCCAM = CCAM_RecupCodeRegroupement(presta, activite, CDate(DateReference))
            InitTableauControlesDansWork(i, True)

            facfse.wprestCCAM(i).wbaseremb = 0
            facfse.wprestCCAM(i).wmontantpersonnelpresta = 0
            facfse.wprestCCAM(i).wmontantpaye = 0
            'CALCUL REMB AMO
            Dim j As Integer
            For j = 0 To 5
                facfse.wprestCCAM(i).wdonneeforcee(j) = False
            Next
            ' Si l'acte c'est pas CCAM .........................

            If CCAM_ActeExiste(CDate(DateReference), facfse.wprestCCAM(i).wacteCCAM) = False Then
                facfse.wprestCCAM(i).wregroupementCCAM = CCAMmod.CCAM_RecupCodeRegroupementHR(facfse.wprestCCAM(i).wacteCCAM)
                montant = CCAMmod.CCAM_RecupMontantHR(facfse.wprestCCAM(i).wacteCCAM)
                facfse.wprestCCAM(i).wdonneeforcee(1) = True
                facfse.wprestCCAM(i).wmontantpaye = montant
                facfse.wprestCCAM(i).wdonneeforcee(2) = True
                facfse.wprestCCAM(i).wbaseremb = (montant)
                facfse.wprestCCAM(i).wdonneeforcee(3) = True
                facfse.wprestCCAM(i).wprixunitaire = montant
            End If

            mControlesCCAM.BC1_LigneWork(situcps(situec).Fields(CPS_CODE_CONVENTION), i, CDate(DateReference))
            ssvfse.CalculBaseTauxRembW_140_CCAM(i, CDate(DateReference))


            ' The paid and personal amounts are reset to the base that was just computed,
            ' overwriting the earlier zeroes.
            facfse.wprestCCAM(i).wmontantpaye = facfse.wprestCCAM(i).wbaseremb
            facfse.wprestCCAM(i).wmontantpersonnelpresta = facfse.wprestCCAM(i).wmontantpaye
            If mControlesCCAM.CC11(DateReference, facfse.wprestCCAM(i).wacteCCAM) = 2 Then
                facfse.wprestCCAM(i).wqualifdep = " "
            End If
        Next

    End Sub

    ''' <summary>Réactualise un acte personnel au tarif de référence</summary>
    ''' <param name="codeActe">Code de l'acte</param>
    ''' <param name="montant">Montant actuel de l'acte personnel / En sortie montant réactualisé si confirmation du passage au tarif de référence</param>
    ''' <param name="activite">Activité associée à l'acte</param>
    ''' <param name="phase">Phase de traitement</param>
    ''' <returns>Renvoie True si l'acte a été passé au tarif de référence</returns>
    Public Function remettreActeAuTarifDeReference(codeActe As String, ByRef montant As Decimal, activite As String, phase As String) As Boolean
        Dim ctrlOk As Boolean
        Dim rs As DAO.Recordset
        rs = CCAMmod.CCAM_db.OpenRecordset("select * from CCAM_Praticien where idps = " & identtableprat & " and code_acte = '" & Replace(codeActe, "'", "''") & "' and montant = " & Mt2SQl(montant) & " and activite = '" & Replace(activite, "'", "''") & "' and phase = '" & Replace(phase, "'", "''") & "' ", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If Not rs.EOF Then
            ' The reference price is taken at the current date and time.
            If montant = CCAM_RecupMontant(codeActe, activite, phase, Now, ctrlOk) Then
                MsgBox("Cet acte est déjà au tarif de référence (" & montant.ToString("0.00") & " €)", MsgBoxStyle.Information)
            Else
                montant = CCAM_RecupMontant(codeActe, activite, phase, Now, ctrlOk)
                If MsgBox("Voulez-vous vraiment remettre cet acte personnel au tarif de référence (" & montant.ToString("0.00") & " €) ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    rs.Edit()
                    rs.Fields("montant").Value = montant
                    rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
                    rs.Close()
                    rs = Nothing
                    Return True
                End If
            End If
        End If
        rs.Close()
        rs = Nothing
        Return False

    End Function


    Public Function supprimerActeDesActesFrequents(ByVal codeActe As String, ByRef montant As Decimal, activite As String, phase As String, actePerso As Boolean, supprimerTotalement As Boolean) As Boolean
        ' On ne supprime pas un acte, on le met à zero (frequence) dans la table CCAM_Praticien
        Dim req As String
        req = "select * from CCAM_Praticien where idps = " & identtableprat _
            & " and code_acte = '" & Replace(codeActe, "'", "''") _
            & "' and montant = " & Mt2SQl(montant) _
            & " and activite = '" & Replace(activite, "'", "''") _
            & "' and phase = '" & Replace(phase, "'", "''") & "' "

        ' acteperso has to match exactly. Otherwise the row is not found and False is returned.
        If actePerso Then
            req = req & "and acteperso=true"
        Else
            req = req & "and acteperso=false"
        End If

        Dim rs As DAO.Recordset
        rs = CCAM_db.OpenRecordset(req, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If Not rs.EOF Then
            ' Without full deletion, the row stays and only leaves the frequent list.
            If supprimerTotalement Then
                rs.Delete()
            Else
                rs.Edit()
                rs.Fields("frequence").Value = 0
                rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
            End If
            supprimerActeDesActesFrequents = True
        Else
            supprimerActeDesActesFrequents = False
        End If

    End Function

    Public Sub ajouterAuxActesPersonnels(ByVal codeActe As String, ByRef montant As Decimal, activite As String, phase As String)
        Dim rs As DAO.Recordset
        rs = CCAMmod.CCAM_db.OpenRecordset("select * from CCAM_Praticien where idps = " & identtableprat & " and code_acte = '" & Replace(codeActe, "'", "''") & "' and montant = " & Mt2SQl(montant) & " and activite = '" & Replace(activite, "'", "''") & "' and phase = '" & Replace(phase, "'", "''") & "' ", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' A new row takes its short and long labels from the referential and starts with frequence
        ' 0.
        If rs.EOF Then
            rs.AddNew()
            rs.Fields("idps").Value = identtableprat
            rs.Fields("code_acte").Value = codeActe
            rs.Fields("activite").Value = activite
            rs.Fields("phase").Value = phase
            rs.Fields("libelle").Value = CCAM_RecupLibelle(False, codeActe)
            rs.Fields("libelle_long").Value = CCAM_RecupLibelle(True, codeActe)
            rs.Fields("montant").Value = montant
            rs.Fields("acteperso").Value = True
            rs.Fields("frequence").Value = 0
            rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
        Else
            rs.Edit()
            rs.Fields("montant").Value = montant
            rs.Fields("acteperso").Value = True
            rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
        End If

        rs.Close()
        rs = Nothing

    End Sub

    ''' <summary>Supprime la marque Acte personnel dans CCAM_Praticien</summary>
    ''' <param name="codeActe">Code de l'acte</param>
    ''' <param name="montant">Montant actuel de l'acte personnel</param>
    ''' <param name="activite">Activité associée à l'acte</param>
    ''' <param name="phase">Phase de traitement</param>
    ''' <returns>Renvoie True si l'acte est bien un acte personnel (donc retiré des actes personnels)</returns>
    Public Function supprimerDesActesPersonnels(ByVal codeActe As String, montant As Decimal, activite As String, phase As String) As Boolean
        ' On ne supprime pas, car la liste ne vient pas d'ici !
        Dim rs As DAO.Recordset
        rs = CCAM_db.OpenRecordset("select * from CCAM_Praticien where idps = " & identtableprat _
            & " and acteperso=true and code_acte = '" & Replace(codeActe, "'", "''") _
            & "' and montant = " & Mt2SQl(montant) _
            & " and activite = '" & Replace(activite, "'", "''") _
            & "' and phase = '" & Replace(phase, "'", "''") & "' ", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' The row is kept and only loses its personal mark, so its frequency still counts.
        If Not rs.EOF Then
            rs.Edit()
            rs.Fields("acteperso").Value = False
            rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
            supprimerDesActesPersonnels = True
        Else
            supprimerDesActesPersonnels = False
        End If

    End Function

    Public Sub InitTableauControlesDansWork(ByRef ligneWork As Integer, ByRef faireToutReforcer As Boolean)
        mControlesCCAM.InitTableauControlesDansWork(ligneWork, faireToutReforcer)
    End Sub

End Module
End Namespace
