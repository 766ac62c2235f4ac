Imports System.IO
Imports Teleservices

''' <summary>
''' Outils communs du module de communication : chemins, identifiants, dossiers de travail,
''' affichage de l'erreur en cours et attente.
''' </summary>
Public Class TLB_Outils

    ''' <summary>
    ''' "c:\dir\fichier.txt" donne chemin "c:\dir\", nom "fichier" et extension "txt" (sans point).
    ''' </summary>
    Public Sub DecomposerChemin(ByVal cheminComplet As String, ByRef chemin As String, ByRef nom As String, ByRef extension As String)
        Dim posChemin As Integer = InStrRev(cheminComplet, "\")
        Dim posPoint As Integer = InStrRev(cheminComplet, ".")
        chemin = Left(cheminComplet, posChemin)
        If posPoint <= posChemin Then posPoint = Len(cheminComplet) + 1
        nom = Mid(cheminComplet, posChemin + 1, posPoint - posChemin - 1)
        extension = Mid(cheminComplet, posPoint + 1)
    End Sub

    ''' <summary>
    ''' Plus grande valeur du champ dans la table, 0 pour une table vide. avecOptions ouvre la
    ''' lecture avec les options de la base en cours (dbSeeChanges en SQL).
    ''' </summary>
    Public Function RécupererIdentMax(ByVal db As DAO.Database, ByVal table As String, ByVal champ As String, ByVal avecOptions As Boolean) As Integer
        Dim rs As DAO.Recordset
        rs = db.OpenRecordset("SELECT MAX([" & champ & "]) AS identmax FROM [" & table & "]", DAO.RecordsetTypeEnum.dbOpenSnapshot, If(avecOptions, structures_publiques_generales.dbOptions, 0))
        RécupererIdentMax = zerosinull(rs.Fields("identmax"))
        rs.Close()
    End Function

    ''' <summary>
    ''' Supprime le dossier et tout son contenu ; un dossier absent est ignoré.
    ''' </summary>
    Public Sub SuppressionDossier(ByVal dossier As String)
        If Directory.Exists(dossier) Then Directory.Delete(dossier, True)
    End Sub

    ''' <summary>
    ''' Affiche l'erreur en cours (objet Err).
    ''' </summary>
    Public Sub AfficherErreur()
        MsgBox("Erreur " & Err.Number & " : " & Err.Description, MsgBoxStyle.Critical, Outils.titre)
    End Sub

    Public Function VideSiNull(ByVal champ As Object) As String
        Return fonctionsCommunes.videsinull(champ)
    End Function

    ''' <summary>
    ''' Attend le nombre de secondes donné en laissant les fenêtres se dessiner.
    ''' </summary>
    Public Sub Attendre(ByVal secondes As Integer)
        Dim fin As Date = Now.AddSeconds(secondes)
        Do While Now < fin
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

End Class
