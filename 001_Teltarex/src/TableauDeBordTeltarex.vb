Option Compare Text
Option Strict Off
Option Explicit On
''' <summary>
''' Tableau de bord du médecin connecté : dossiers actifs, consultations du jour et du mois,
''' impayés en cours, échanges avec le DMP et par MSSanté.
''' </summary>
Public Class TableauDeBordTeltarex

    Private Sub TableauDeBordTeltarex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim jour As Date = CDate(sDateJour)
        Dim debutMois As New Date(jour.Year, jour.Month, 1)
        ltableau.Items.Clear()
        Ligne("Médecin", Trim(Medecin.nom & " " & Medecin.prenom))
        Ligne("Dossiers patients actifs", Compte(db_pat, "SELECT Count(*) FROM patient_data WHERE annule = False AND num > 1 AND num_medecin = pMedecin", Medecin.NumMedecin))
        Ligne("Consultations du jour", Compte(db_consult, "SELECT Count(*) FROM consult_data WHERE num_medecin = pMedecin AND [date] >= pDebut AND [date] < pFin", Medecin.NumMedecin, jour, jour.AddDays(1)))
        Ligne("Consultations du mois", Compte(db_consult, "SELECT Count(*) FROM consult_data WHERE num_medecin = pMedecin AND [date] >= pDebut AND [date] < pFin", Medecin.NumMedecin, debutMois, jour.AddDays(1)))
        Ligne("Impayés en cours", Compte(db_pat, "SELECT Count(*) FROM impaye_data WHERE num_medecin = pMedecin AND montant <> 0", Medecin.NumMedecin))
        ' Les échanges de la base du DMP : les dépôts accessibles dans le DMP (un par instance, ses
        ' lignes de documents partageant sa date) et les messages MSSanté.
        Ligne("Dépôts dans le DMP", CompteDmp("SELECT Count(*) FROM (SELECT DISTINCT identifiant_dmp FROM Elements_Dmp WHERE etat_document_dmp = 1)"))
        Ligne("Messages MSSanté envoyés", CompteDmp("SELECT Count(*) FROM Historique_MsSante"))
    End Sub

    Private Function CompteDmp(ByVal sql As String) As String
        Try
            Dim rs As DAO.Recordset = DMP.structures_publiques_dmp.dbaseDMP.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenSnapshot)
            CompteDmp = CStr(RemplaceNull(rs.Fields(0).Value, 0))
            rs.Close()
        Catch ex As Exception
            AjouteJournal("TableauDeBordTeltarex : " & ex.Message, True)
            CompteDmp = "?"
        End Try
    End Function

    Private Sub Ligne(ByVal Libelle As String, ByVal Valeur As String)
        ltableau.Items.Add(New ListViewItem(New String() {Libelle, Valeur}))
    End Sub

    ' Nombre rendu par une requête de comptage, les valeurs passant en paramètres (pMedecin,
    ' pDebut, pFin) ; "?" quand la base ou le champ manque.
    Private Function Compte(ByVal db As DAO.Database, ByVal sql As String, ByVal NumMedecin As Integer, Optional ByVal Debut As Object = Nothing, Optional ByVal Fin As Object = Nothing) As String
        Try
            Dim entete As String = "PARAMETERS pMedecin Long" & If(Debut Is Nothing, "", ", pDebut DateTime, pFin DateTime") & "; "
            Dim qd As DAO.QueryDef = db.CreateQueryDef("", entete & sql)
            qd.Parameters("pMedecin").Value = NumMedecin
            If Debut IsNot Nothing Then
                qd.Parameters("pDebut").Value = Debut
                qd.Parameters("pFin").Value = Fin
            End If
            Dim rs As DAO.Recordset = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenSnapshot)
            Compte = CStr(RemplaceNull(rs.Fields(0).Value, 0))
            rs.Close()
        Catch ex As Exception
            AjouteJournal("TableauDeBordTeltarex : " & ex.Message, True)
            Compte = "?"
        End Try
    End Function

End Class
