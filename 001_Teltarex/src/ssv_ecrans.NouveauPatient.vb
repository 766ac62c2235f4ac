' Creates a patient row for a doctor and returns its number, reusing the lowest-numbered cancelled
' row of that doctor by deleting it and inserting again under the same number. The inserted fields
' come either from the typed-in tmp_ values or from the current Vitale beneficiary (BenEC). When a
' card is present, bflagTLA is set or the ADR status is auto-opening, a second SQL update fills
' first name, birth date, sex, social security number and address. The function relies on shared
' module state: statutAdr, bDechargeBenefTLA, infosAssure and tbPatient.
Option Compare Text

Imports DAO
Imports Teltarex.BasChaine
Imports Teltarex.BasCommun
Imports Teltarex.basSQL
Imports Teltarex.interface_generale_TransCAM
Imports Teleservices


Partial Module ssv_ecrans


    ' flag indiquant si le benefiaire doit etre decharge LOR DU PROCHAIN appel de la fonction creerNouveauPatient()

    '*****************************************************************************
    '* NOM : creerNouveauPatient
    '* FONCTION : cree un nouveau patient et retourne son numero (num)
    '*
    '* Si un patient annule est trouve pour le medecin, son numero est
    '* reutilise : l'enregistrement est supprime puis recree.
    '*
    '*****************************************************************************

    Public Function creerNouveauPatient(NumMedecin As Integer, Optional ByRef bflagTLA As Boolean = False) As Integer
        ' retour fonction
        creerNouveauPatient = 0

        ' new pat
        Dim tb As Recordset
        Dim nrc As Integer
        Dim req, lstchamps, where, ordonee, ordrer, grouper As String
        Dim topdistincte As Boolean

        'cherche patient vierge
        req = "patient_data"
        ' Only cancelled rows of this doctor qualify, and numbers 1 and 100 are never reused.
        where = "num_medecin = " & NumMedecin & " and annule = true and  num > 1 and num <> 100 "
        lstchamps = "num"
        ordonee = "num"
        ordrer = ""
        grouper = ""
        nrc = 0
        topdistincte = False

        ' Rows are ordered by num, so the first row read is the lowest free number; later rows are
        ' ignored.
        tb = basSQL.SqlSelect(db_pat, req, where, lstchamps, ordonee, ordrer, grouper, nrc, topdistincte)

        ' trace TLSi (info patient avant ajout patient)
        If tb.RecordCount > 0 Then

            ' ordrer is empty after the select and is reused here as the log text buffer.
            ordrer = "InitPatient : numéro libre :" & tb.Fields("num").Value & vbCrLf
            BasSysteme.AjouteJournal(ordrer)

            creerNouveauPatient = tb.Fields("num").Value
        End If
        ' The recordset is closed before any insert or delete touches patient_data.
        tb.Close()

        ' DEMO
        If BasSysteme.flg_demo Then
            ' verif nombre maxi patient
            nrc = 200
            ordrer = "patient_data"
            ' This check runs even when a free number was found, so a demo database at the limit
            ' stops here before anything is created.
            If Not bascontrole.CtrlNbRecordDemo(nrc, ordrer) Then
                MsgBox("Vous avez dépassé le nombre maximum de patients pour la version de démonstration !", MsgBoxStyle.Critical, "Démonstration")
                communTeltarex.FinPgm()
            End If
        End If

        'patient vierge trouve alors suppression avant recreation
        If creerNouveauPatient > 0 Then
            BasBase.SelEnrTb(creerNouveauPatient, tbPatient)
            ' The old row is deleted so the insert can set the same num explicitly; see the check
            ' before SqlAjout("num").
            BasBase.DeleteEnr(tbPatient, creerNouveauPatient)
        End If
        'creation du nouveau patient

        'demarre creation sql
        basSQL.SqlInit()

        'si probleme carte vitale ou lecture non autorisée
        If statutAdr = statutAdrType.ADRAUTOUVRANTDROIT Then
            structures_publiques_cartevitale.currentAdrBeneficiaire = structures_publiques_cartevitale.benec
            ' This runs before the branch below, so an auto-opening ADR status always takes the
            ' card path.
            ZenveLio.interface_entree_vitale.mettreAJourAvecAdr(True)
        End If
        ' The typed-in path requires no card, no pending TLA discharge and no auto-opening ADR
        ' status.
        If Not structures_publiques_cartevitale.vitale_presente And Not bDechargeBenefTLA And statutAdr <> statutAdrType.ADRAUTOUVRANTDROIT Then
            'stocker le nom et prénom du patient :
            'remplir les champs NOM et DATE DE NAISSANCE
            infosAssure = New infosAssureStr
            infosAssure.date_naissance_assure = tmp_dateNaissancePatient
            infosAssure.nom_assure = tmp_nomPatient
            infosAssure.nom_usuel_assure = tmp_nomPatient
            infosAssure.prenom_assure = ""
            basSQL.SqlAjout("nom", tmp_nomPatient)
            basSQL.SqlAjout("date_nais", tmp_dateNaissancePatient)
            basSQL.SqlAjout("num_ss", tmp_numSSPatient)
            ' Sex is the first digit of a 15-character number: "1850575…" gives 1. Any other
            ' length leaves sex unset.
            If tmp_numSSPatient.Length = 15 Then basSQL.SqlAjout("sexe", Convert.ToInt16(Left(tmp_numSSPatient, 1)))
            'determiner l'assurance de base et les champs droit
            remplirStructuresVitaleDeBase()
            initialisationCommuneNouveauPatient()
            basSQL.SqlAjout("ssv", interface_generale_TransCAM.comp_patient)
        Else
            Dim nomTmp As String = VITALE.benef(BenEC).fields(VITALE_NOM_PATRO)
            If nomTmp Is Nothing Then nomTmp = ""
            ' The usual name wins over the birth name when it is non-empty; a Nothing birth name
            ' becomes "".
            If fonctionsCommunes.videsinothing(VITALE.benef(BenEC).fields(VITALE_NOM_USUEL)).Length > 0 Then nomTmp = VITALE.benef(BenEC).fields(VITALE_NOM_USUEL)
            basSQL.SqlAjout("nom", nomTmp)
            ' The birth date is left blank here; the update step below fills it from the card.
            basSQL.SqlAjout("date_nais", "")
        End If
        basSQL.SqlAjout("num_medecin", CShort(Medecin.NumMedecin))
        ' The new row is also written with annule = True, the same flag the search above looks
        ' for.
        basSQL.SqlAjout("annule", True)
        'initialisation des champs d'auto_tranfert
        basSQL.SqlAjout("auto_trans_MSS_pat", True)
        basSQL.SqlAjout("auto_trans_MSS_med", True)
        basSQL.SqlAjout("date_creation", CDate(BasSysteme.sDateJourHeure))

        ' Only a reused number is written explicitly; otherwise the number comes from SqlInsert's
        ' return value.
        If creerNouveauPatient > 0 Then
            basSQL.SqlAjout("num", creerNouveauPatient)
        End If

        'execute requete ajoute
        creerNouveauPatient = basSQL.SqlInsert(db_pat, "patient_data")

        ' verifie patient existe
        BasBase.SelEnrTb(creerNouveauPatient, tbPatient)

        ' si carte vitale presente, bflagTLA ou statutAdr = 6 : MAJ des infos du patient
        ' si statutAdr = 6 ajoute adr du client
        If structures_publiques_cartevitale.vitale_presente Or bflagTLA Or statutAdr = statutAdrType.ADRAUTOUVRANTDROIT Then
            Dim prenomPatient As String

            ' MAJ patient_data
            basSQL.SqlInit()
            prenomPatient = BasBase.CtrlChampText(tbPatient, "prenom", structures_publiques_cartevitale.VITALE.benef(BenEC).fields(VITALE_PRENOM))

            infosAssure = New infosAssureStr
            infosAssure.nom_assure = structures_publiques_cartevitale.VITALE.benef(BenEC).fields(VITALE_NOM_PATRO)
            infosAssure.nom_usuel_assure = structures_publiques_cartevitale.VITALE.benef(BenEC).fields(VITALE_NOM_USUEL)
            infosAssure.prenom_assure = prenomPatient
            ' The card's birth date is converted with cvdatejjmmaaaa both for infosAssure and for
            ' the date_nais column.
            infosAssure.date_naissance_assure = Vitale_function.cvdatejjmmaaaa(structures_publiques_cartevitale.VITALE.benef(BenEC).fields(VITALE_DATE_NAISSANCE))

            initialisationCommuneNouveauPatient()

            basSQL.SqlAjout("nom_fille", infosAssure.nom_assure)
            basSQL.SqlAjout("prenom", prenomPatient)
            basSQL.SqlAjout("date_nais", Vitale_function.cvdatejjmmaaaa(structures_publiques_cartevitale.VITALE.benef(BenEC).fields(VITALE_DATE_NAISSANCE)))
            ' Sex and social security number come from the insured person (assure), not from the
            ' beneficiary.
            basSQL.SqlAjout("sexe", Convert.ToInt16(Left(structures_publiques_cartevitale.VITALE.assure.fields(VITALE_NUMERO_IMMAT), 1)))
            basSQL.SqlAjout("num_ss", structures_publiques_cartevitale.VITALE.assure.fields(VITALE_NUMERO_IMMAT))
            basSQL.SqlAjout("ssv", interface_generale_TransCAM.comp_patient)

            Dim sAdresse As String = ""
            If sAdresse = "" Then
                ' Non-empty address lines are joined with CrLf and empty ones are skipped: "1 rue
                ' X", "" and "75000 Paris" give "1 rue X" & CrLf & "75000 Paris".
                If structures_publiques_cartevitale.VITALE.benef(BenEC).fields(VITALE_ADRESSE) <> "" Then sAdresse = structures_publiques_cartevitale.VITALE.benef(BenEC).fields(VITALE_ADRESSE)
                If structures_publiques_cartevitale.VITALE.benef(BenEC).fields(VITALE_ADRESSE2) <> "" Then
                    If sAdresse <> "" Then sAdresse = sAdresse & CrLf
                    sAdresse = sAdresse & structures_publiques_cartevitale.VITALE.benef(BenEC).fields(VITALE_ADRESSE2)
                End If
                If structures_publiques_cartevitale.VITALE.benef(BenEC).fields(VITALE_ADRESSE3) <> "" Then
                    If sAdresse <> "" Then sAdresse = sAdresse & CrLf
                    sAdresse = sAdresse & structures_publiques_cartevitale.VITALE.benef(BenEC).fields(VITALE_ADRESSE3)
                End If
                If structures_publiques_cartevitale.VITALE.benef(BenEC).fields(VITALE_ADRESSE4) <> "" Then
                    If sAdresse <> "" Then sAdresse = sAdresse & CrLf
                    sAdresse = sAdresse & structures_publiques_cartevitale.VITALE.benef(BenEC).fields(VITALE_ADRESSE4)
                End If
                If structures_publiques_cartevitale.VITALE.benef(BenEC).fields(VITALE_ADRESSE5) <> "" Then
                    If sAdresse <> "" Then sAdresse = sAdresse & CrLf
                    sAdresse = sAdresse & structures_publiques_cartevitale.VITALE.benef(BenEC).fields(VITALE_ADRESSE5)
                End If
            End If

            ' An all-blank card address leaves adr_rue unwritten.
            If sAdresse <> "" Then basSQL.SqlAjout("adr_rue", sAdresse)

            ' The update targets only the row just inserted or reused.
            basSQL.SqlUpdate(db_pat, "patient_data", "where num = " & creerNouveauPatient)
        End If

    End Function


End Module
