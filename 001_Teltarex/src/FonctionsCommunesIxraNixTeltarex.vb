Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' Ce que le code commun (Teleservices : CommunBiologie, Vitale_declaration) attend de la base et
''' des réglages du programme hôte.
''' </summary>
Module FonctionsCommunesIxraNixTeltarex

    ''' <summary>
    ''' Le fichier ini que le code commun lit pour le dossier patient (Vitale_declaration.Filenameini :
    ''' messagerie, prescriptions MSSanté...) est celui du programme.
    ''' </summary>
    Public Sub initialiserDossierPatient(ByVal NomCompletIni As String)
        Teleservices.Vitale_declaration.Filenameini = NomCompletIni
    End Sub

    ''' <summary>
    ''' Met dans la base patients les champs et la table que CommunBiologie écrit : les dates de
    ''' prescription et de résultat de BioLigneExamen, les unités préférées par code LOINC.
    ''' </summary>
    Public Sub checkChampsCommunsTeltarexIxraNix(ByRef db As DAO.Database)
        If TestPresenceTable(db, "BioLigneExamen") Then
            For Each nomChamp As String In {"presc_lign_ex", "result_lign_ex"}
                If Not TestPresenceChamp(db, "BioLigneExamen", nomChamp, Nothing, Nothing) Then AjouteChamp(db, "BioLigneExamen", nomChamp, DAO.DataTypeEnum.dbDate, Nothing, Nothing)
            Next
        End If
        If Not TestPresenceTable(db, "BioPreferencesVariables") Then
            Dim t As DAO.TableDef = db.CreateTableDef("BioPreferencesVariables")
            t.Fields.Append(t.CreateField("loinc_code", DAO.DataTypeEnum.dbText, 8))
            t.Fields.Append(t.CreateField("unite_lign_ex", DAO.DataTypeEnum.dbText, 50))
            db.TableDefs.Append(t)
        End If
    End Sub

End Module
