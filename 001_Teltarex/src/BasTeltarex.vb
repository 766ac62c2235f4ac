Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' Routines du dossier que les écrans appellent par BasTeltarex : numéro de consultation remis à
''' zéro, transfert d'un dossier sur un autre patient, relecture du praticien avant sa reprise
''' dans les options de la facturation.
''' </summary>
Module BasTeltarex

    ' Met Nouveau dans le champ NomChamp des lignes de NomTable qui portent Ancien.
    Private Sub RemplaceNum(ByVal db As DAO.Database, ByVal NomTable As String, ByVal NomChamp As String, ByVal Ancien As Integer, ByVal Nouveau As Integer)
        If db Is Nothing OrElse Not TestPresenceTable(db, NomTable) Then Exit Sub
        Dim qd As DAO.QueryDef = db.CreateQueryDef("", "PARAMETERS pNouveau Long, pAncien Long; UPDATE [" & NomTable & "] SET [" & NomChamp & "] = pNouveau WHERE [" & NomChamp & "] = pAncien")
        qd.Parameters("pNouveau").Value = Nouveau
        qd.Parameters("pAncien").Value = Ancien
        qd.Execute(DAO.RecordsetOptionEnum.dbFailOnError)
    End Sub

    ''' <summary>
    ''' Détache de la consultation NumConsult les documents, biologies, dessins, images et feuillets
    ''' qui portent son numéro : ils restent au dossier du patient (num_consult 0). init_consult
    ''' l'appelle pour un numéro neuf (FlgEfface faux), efface_consult avant d'effacer (vrai) ;
    ''' le travail est le même.
    ''' </summary>
    Public Sub raz_num_consult(ByVal NumConsult As Integer, ByVal FlgEfface As Boolean)
        If NumConsult <= 1 Then Exit Sub
        RemplaceNum(db_docu, "docu_data", "num_consult", NumConsult, 0)
        For Each nomTable As String In {"bio_data", "dessin_data", "image_data", "feuillet_data"}
            RemplaceNum(db_pat, nomTable, "num_consult", NumConsult, 0)
        Next
    End Sub

    ''' <summary>
    ''' Passe au patient NumPatientDestination le dossier médical de NumPatientOrigine : les tables
    ''' que RazNumPatient efface (consultations, documents, variables, biologie, dessins, images,
    ''' dossiers, feuillets, vaccins).
    ''' </summary>
    Public Sub transfert_dossier_patient(ByVal NumPatientOrigine As Integer, ByVal NumPatientDestination As Integer)
        If NumPatientOrigine <= 1 Or NumPatientDestination <= 1 Or NumPatientOrigine = NumPatientDestination Then Exit Sub
        RemplaceNum(db_consult, "consult_data", "num_patient", NumPatientOrigine, NumPatientDestination)
        RemplaceNum(db_docu, "docu_data", "num_patient", NumPatientOrigine, NumPatientDestination)
        RemplaceNum(db_var, "var_data", "num_patient", NumPatientOrigine, NumPatientDestination)
        For Each nomTable As String In {"bio_data", "dessin_data", "image_data", "dossier_data", "feuillet_data", "vaccin_data"}
            RemplaceNum(db_pat, nomTable, "num_patient", NumPatientOrigine, NumPatientDestination)
        Next
    End Sub

    ''' <summary>
    ''' Relit la fiche du praticien en cours dans tbMedecin : majOptionsPraticienTransCAM en reprend
    ''' ensuite les options de coordination et de parcours.
    ''' </summary>
    Public Sub RecupererDonneesTransmission()
        If tbMedecin Is Nothing Then Exit Sub
        SelEnrTb(Medecin.NumMedecin, tbMedecin, IdErreurSelEnrTbMessageEtEnr0, "")
    End Sub

End Module
