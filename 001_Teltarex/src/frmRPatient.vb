Option Compare Text
Option Strict Off
Option Explicit On
''' <summary>
''' Recherche d'un patient de patient_data par le début du nom (ou, en recherche étendue, par
''' nom de naissance, prénom, date de naissance et n° de sécurité sociale). Rend son numéro dans
''' NumPatientSaisie ; 0 quand rien n'est choisi. « Nouveau patient » rend 0 avec FlgNouveau.
''' </summary>
Friend Class frmRPatient

    ''' <summary>
    ''' Nom cherché à l'ouverture (par exemple celui d'une carte lue).
    ''' </summary>
    Public NomRecherche As String = ""
    Public FlgNouveau As Boolean

    Private Const NbMaxListe As Integer = 300

    Private Sub frmRPatient_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NumPatientSaisie = 0
        FlgNouveau = False
        ' Pas de nouveau patient pendant un transfert de dossier (FrmMdi le signale en bloquant
        ' l'enregistrement de l'état civil).
        nouveau.Enabled = Not flg_not_init_var_debut
        tnom.Text = NomRecherche
        NomRecherche = ""
        Recherche()
    End Sub

    Private Sub tnom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tnom.TextChanged
        Recherche()
    End Sub

    Private Sub tnom_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tnom.KeyDown
        ' Les flèches passent dans la liste sans quitter la saisie.
        If e.KeyCode = Keys.Down And lnom.SelectedIndex < lnom.Items.Count - 1 Then
            lnom.SelectedIndex += 1
            e.Handled = True
        ElseIf e.KeyCode = Keys.Up And lnom.SelectedIndex > 0 Then
            lnom.SelectedIndex -= 1
            e.Handled = True
        End If
    End Sub

    Private Sub Recherche()
        Dim sql As String = "PARAMETERS pNom Text (255); SELECT TOP " & NbMaxListe & " num, nom, prenom, date_nais FROM patient_data WHERE annule = False AND num > 1 AND (nom LIKE pNom & '*' OR nom_fille LIKE pNom & '*') ORDER BY nom, prenom"
        Remplir(sql, New Object() {SqlCtrlLike(Trim(tnom.Text), False)})
    End Sub

    ' Remplit la liste avec les patients de la requête ; les valeurs passent en paramètres.
    Private Sub Remplir(ByVal sql As String, ByVal valeurs() As Object)
        Dim qd As DAO.QueryDef = db_pat.CreateQueryDef("", sql)
        For i As Integer = 0 To valeurs.Length - 1
            qd.Parameters(i).Value = valeurs(i)
        Next
        Dim rs As DAO.Recordset = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenSnapshot)
        lnom.BeginUpdate()
        lnom.Items.Clear()
        Do While Not rs.EOF
            Dim i As Integer = lnom.Items.Add(BasChaine.Reduc(rs.Fields("nom").Value, 0) & " " & BasChaine.Reduc(rs.Fields("prenom").Value, 0) & "   " & BasChaine.Reduc(rs.Fields("date_nais").Value, 0))
            Microsoft.VisualBasic.Compatibility.VB6.SetItemData(lnom, i, rs.Fields("num").Value)
            rs.MoveNext()
        Loop
        rs.Close()
        lnom.EndUpdate()
        If lnom.Items.Count > 0 Then lnom.SelectedIndex = 0
        ok.Enabled = lnom.Items.Count > 0
    End Sub

    Private Sub ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ok.Click, lnom.DoubleClick
        If lnom.SelectedIndex < 0 Then Exit Sub
        NumPatientSaisie = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(lnom, lnom.SelectedIndex)
        Me.Close()
    End Sub

    Private Sub nouveau_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles nouveau.Click
        NumPatientSaisie = 0
        FlgNouveau = True
        Me.Close()
    End Sub

    Private Sub annule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles annule.Click
        NumPatientSaisie = 0
        Me.Close()
    End Sub

    Private Sub etendue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles etendue.Click
        Using f As New RPatient_Etendu
            f.tbNomNaiss.Text = Trim(tnom.Text)
            f.ShowDialog()
            If Not f.valide Then Exit Sub
            Dim nomNaiss As String = SqlCtrlLike(Trim(f.tbNomNaiss.Text), False)
            Dim prenom As String = SqlCtrlLike(Trim(f.tbPrenom1.Text), False)
            Dim dateNais As String = Trim(f.DateNaissanceTextBox.Text)
            Dim numSS As String = SqlCtrlLike(Replace(f.NumAssureTextBox.Text, " ", ""), False)
            ' Un critère vide ne filtre pas.
            Remplir("PARAMETERS pNom Text (255), pPrenom Text (255), pNais Text (255), pSS Text (255); " &
                    "SELECT TOP " & NbMaxListe & " num, nom, prenom, date_nais FROM patient_data WHERE annule = False AND num > 1" &
                    " AND (pNom = '' OR nom_fille LIKE pNom & '*' OR nom LIKE pNom & '*')" &
                    " AND (pPrenom = '' OR prenom LIKE pPrenom & '*')" &
                    " AND (pNais = '' OR date_nais = pNais)" &
                    " AND (pSS = '' OR num_ss LIKE pSS & '*')" &
                    " ORDER BY nom, prenom", New Object() {nomNaiss, prenom, dateNais, numSS})
        End Using
    End Sub

End Class
