''' <summary>
''' L'écran des paramètres (param) tel que l'hôte le montre, sur les bases d'exemple de l'hôte que
''' ReceptionTests prépare : ses boutons enregistrent là où le module relit.
''' </summary>
<TestFixture>
Public Class ParametresTests

    ''' <summary>
    ''' Shares ReceptionTests' bases and ini preparation, driven from this fixture's SetUp and
    ''' TearDown.
    ''' </summary>
    Private ReadOnly reception As New ReceptionTests
    Private ecran As param

    <SetUp>
    Public Sub Preparer()
        reception.Preparer()
        accesMSSante.RepertoireKermyse = reception.racine
        ' The screen is opened only after the module points at this test's folder.
        Ouvrir()
    End Sub

    <TearDown>
    Public Sub Fermer()
        ecran.Close()
        reception.Fermer()
    End Sub

    ''' <summary>
    ''' Un nouvel écran, comme au redémarrage de l'hôte ; un bouton ne répond que sur l'onglet montré.
    ''' </summary>
    Private Sub Ouvrir()
        ' The previous screen is closed first, so each reopen has to load its values again rather
        ' than show a form that was left open.
        If ecran IsNot Nothing Then ecran.Close()
        ecran = New param
        ecran.Show()
    End Sub

    Private Sub Onglet(ByVal texte As String)
        ' Finds the form's only TabControl and selects a page by its caption; Single throws unless
        ' exactly one of each matches.
        Dim onglets As Windows.Forms.TabControl = ecran.Controls.OfType(Of Windows.Forms.TabControl).Single()
        onglets.SelectedTab = onglets.TabPages.Cast(Of Windows.Forms.TabPage).Single(Function(t) t.Text = texte)
    End Sub

    ''' <summary>
    ''' Collects the first column of every row, in the order the query returns them, and closes the
    ''' recordset before returning.
    ''' </summary>
    Private Shared Function Noms(ByVal requete As String) As List(Of String)
        Dim liste As New List(Of String)
        Dim rs As DAO.Recordset = Outils.JalnozoDb.OpenRecordset(requete)
        Do While Not rs.EOF
            liste.Add(rs.Fields(0).Value)
            rs.MoveNext()
        Loop
        rs.Close()
        Return liste
    End Function

    <Test>
    Public Sub Appliquer_enregistre_ce_qu_un_nouvel_ecran_et_Annuler_remontrent()
        ecran.Text6.Text = "secret"
        ecran.bsuser.Text = "cabinet"
        ecran.bspass.Text = "motdepasse"
        ecran._obAC_Messagerie_0.Checked = True
        ' Applying must update modJalnozo.motpass right away, before any reopen.
        ecran.btnvalidation.PerformClick()
        Assert.AreEqual("secret", modJalnozo.motpass)

        ' A new screen must show all four values again, which shows they were saved where the form
        ' loads them from.
        Ouvrir()
        Assert.AreEqual("secret", ecran.Text6.Text)
        Assert.AreEqual("cabinet", ecran.bsuser.Text)
        Assert.AreEqual("motdepasse", ecran.bspass.Text)
        Assert.IsTrue(ecran._obAC_Messagerie_0.Checked)

        Onglet("Bioserveur")
        ecran.bsuser.Text = "autre"
        ' Command26 must throw away the unsaved 'autre' and put back the saved 'cabinet'.
        ecran.Command26.PerformClick()
        Assert.AreEqual("cabinet", ecran.bsuser.Text)
    End Sub

    <Test>
    Public Sub Un_emetteur_Nouveau_puis_Valide_est_ajoute_et_Supprimer_le_retire()
        Onglet("Emetteurs")
        ecran.Command1.PerformClick()
        ecran.Text1.Text = "LABO DU CENTRE"
        ecran.Command2.PerformClick()
        ' The new emitter must appear both in List1 and in the laboratoire table, ordered before
        ' the existing LABOFISI; the validate button is then hidden.
        CollectionAssert.AreEqual({"LABO DU CENTRE", "LABOFISI"}, ecran.List1.Items)
        CollectionAssert.AreEqual({"LABO DU CENTRE", "LABOFISI"}, Noms("select nomlabo from laboratoire order by nomlabo"))
        Assert.IsFalse(ecran.Command2.Visible)

        ecran.List1.SelectedItem = "LABO DU CENTRE"
        ecran.Command4.PerformClick()
        CollectionAssert.AreEqual({"LABOFISI"}, Noms("select nomlabo from laboratoire"))
    End Sub

    <Test>
    Public Sub Une_association_creee_prend_les_parametres_de_LABOFISI_et_Appliquer_garde_les_siens()
        Outils.JalnozoDb.Execute("INSERT INTO laboratoire VALUES ('LABO DU CENTRE')")
        Onglet("Associations")
        ecran.List2.SelectedItem = "LABO DU CENTRE"
        ecran.List3.SelectedItem = "CABFISI"
        ecran.List4.SelectedItem = "FISI"
        ecran.Command16.PerformClick()
        ' Creating the association copies LABOFISI's base path, which CreerBase rewrote to lie
        ' inside this test's folder.
        Assert.AreEqual(reception.racine & "\bd\ixranix.mdb", ecran.Text5.Text)

        ecran.Text2.Text = "abc"
        ecran.Combo7.SelectedIndex = 2
        ecran.Check6.Checked = True
        ' Command5 must save this association's own password, check box and mode (Combo7 index 2,
        ' stored as "2"), while chemdata stays the value copied from LABOFISI.
        ecran.Command5.PerformClick()

        Dim rs As DAO.Recordset = Outils.JalnozoDb.OpenRecordset("select * from parametres where laboratoire = 'LABO DU CENTRE'")
        Assert.AreEqual("abc", rs.Fields("motpas").Value)
        Assert.AreEqual(reception.racine & "\data\", rs.Fields("chemdata").Value)
        Assert.AreEqual(True, rs.Fields("genererBio").Value)
        rs.Close()
        Assert.AreEqual("2", Outils.LireParametreLCM("LABO DU CENTRE", "CABFISI", "FISI", "ModeObjetConsult", "0"))
    End Sub

End Class
