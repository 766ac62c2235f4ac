Option Strict Off

''' <summary>
''' Le DMP dans Teltarex que le Pilote mène jusqu'à l'accueil, avec ses tables près du lanceur des
''' tests (où le programme les lit), le gestionnaire de la carte CPS où le logiciel des lecteurs le
''' met, et le DMP remplaçant (stubs/ServeurDMP, que test.sh démarre). Sans carte CPS : aucun patient
''' n'est choisi pour le DMP (les travaux qui en ont un sont ceux de DMP.Tests). Chaque attente a sa
''' limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class DmpTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        Pilote.InstallerDmp()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Le démarrage charge les tables du DMP et ses paramètres, lance le gestionnaire de la carte :
    ' aucun message du DMP.
    <Test>
    Public Sub DemarrageSansMessageDuDmp()
        Dim journal As String = p.Journal()
        Assert.That(journal, Does.Not.Contain("tables du dmp").And.Not.Contain("CCM"), journal)
        Assert.That(File.Exists(Path.Combine(Pilote.DossierCCM(), "launched.txt")), [Is].True, journal)
        Assert.That(p.ParametreDmp("AGE_MAJORITE"), [Is].EqualTo("18"), journal)
    End Sub

    ' Sans [logiciel] activationDMP, les entrées du menu DMP ne font rien ; activé, « Liste des DMP
    ' accédés » montre la liste que le DMP donne.
    <Test>
    Public Sub MenusDuDmp()
        Dim avant As Integer = p.Journal().Length
        For Each m As String In {"StatutDMPToolStripMenuItem", "AutorisationsDMPToolStripMenuItem", "VerifierPatientDMPToolStripMenuItem", "AccèsWebToolStripMenuItem",
                                 "RechercherDocumentsDMPToolStripMenuItem", "ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem"}
            p.MenuDuDmp(m)
        Next
        Assert.That(p.Erreurs(), [Is].EqualTo(0), p.Journal())
        Assert.That(p.Journal().Substring(avant), Does.Not.Contain("Message"), p.Journal())
        Assert.That(p.ListeDesDmpAccedes(), [Is].EqualTo("Derniers patients alimentés dans le DMP"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' C:\Program Files\santesocial\CPS
    Public Shared Function DossierCCM() As String
        Return Path.Combine(Path.GetDirectoryName(Dossier()), "Program Files", "santesocial", "CPS")
    End Function

    ' Les tables du DMP près du lanceur des tests, le gestionnaire de la carte comme start.sh le met.
    Public Shared Sub InstallerDmp()
        Dim depot As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(Pilote).Assembly.Location), "..", "..", "..", ".."))
        Copier(Path.Combine(depot, "001_Teltarex", "src", "tables"), Path.Combine(Application.StartupPath, "tables"))
        If Directory.Exists(DossierCCM()) Then Directory.Delete(DossierCCM(), True)
        Directory.CreateDirectory(DossierCCM())
        File.Copy(Path.Combine(depot, "stubs", "CCM", "bin", "Debug", "CCM.exe"), Path.Combine(DossierCCM(), "CCM.exe"))
    End Sub

    Public Function ParametreDmp(ByVal nom As String) As String
        Return SurLeFil("paramètre " & nom, Function() DMP.dmp.getValeurParametreDMP(nom))
    End Function

    ' Une entrée du menu DMP de FrmMdi cliquée sur le fil, jusqu'au bout.
    Public Sub MenuDuDmp(ByVal nom As String)
        Noter("Menu " & nom)
        SurLeFil("menu " & nom, Function()
                                    EntreeDeMenu(nom).PerformClick()
                                    Return Nothing
                                End Function)
    End Sub

    Private Shared Function EntreeDeMenu(ByVal nom As String) As ToolStripMenuItem
        Dim mdi As Form = Fenetre("FrmMdi")
        Return mdi.GetType().GetProperty(nom, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(mdi)
    End Function

    ' Le DMP activé, « Liste des DMP accédés » : rend le titre de la liste ouverte, puis la ferme.
    Public Function ListeDesDmpAccedes() As String
        SurLeFil("DMP activé", Function() EcritureFichierIni(1, "logiciel", "activationDMP"))
        Dim mdi As Form = Fenetre("FrmMdi")
        SurLeFil("menu", Function() mdi.BeginInvoke(New MethodInvoker(Sub() EntreeDeMenu("ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem1").PerformClick())))
        Dim liste As Form = Nothing
        AttendreQue("la liste des DMP", Function()
                                             liste = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is DMP.ListeDerniersPatientsDMP AndAlso f.Visible)
                                             Return liste IsNot Nothing
                                         End Function)
        Dim titre As String = SurLeFil("titre", Function() liste.Text)
        SurLeFil("fermer", Function()
                               liste.Close()
                               Return Nothing
                           End Function)
        Return titre
    End Function

End Class

''' <summary>
''' Le DMP avec la carte CPS de démonstration (stubs/CpsPkcs11, code 1234), sur le DMP remplaçant
''' (stubs/ServeurDMP, que test.sh démarre) et la plateforme de l'INS (stubs/ServeurLPS). Les tests
''' se suivent dans le même programme.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class DmpAvecLaCarteTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        Pilote.InstallerDmp()
        p = TeleservicesLpsTests.AccueilAvecLaCarte()
    End Sub

    <OneTimeTearDown>
    Public Sub RetirerLaCarte()
        TeleservicesLpsTests.RetirerLaCarte()
    End Sub

    ' Administratif > Volet de Synthèse Médicale > Vers DMP Patient, le praticien du modèle sans clé
    ' de facturation avant celui de la carte : le VSM est déposé dans le DMP de la patiente.
    <Test, Order(1)>
    Public Sub VsmDeposeDansLeDmp()
        Assert.That(p.EnvoyerVsmDmp("MARTIN", "JEANNE", "12/03/1975"), Does.Contain("Document Envoyé avec Succès"), p.Journal())
    End Sub

    ' L'auteur du VSM déposé (C:\teltarex\VSM.xml, écrit avant l'envoi) : le praticien de la carte
    ' (son identifiant national), avec le nom et la profession des réglages du DMP.
    <Test, Order(2)>
    Public Sub AuteurDuDocument()
        Dim cda As Xml.Linq.XElement = Xml.Linq.XElement.Load(Path.Combine(Pilote.Dossier(), "VSM.xml"))
        Dim s As String = cda.Descendants().First(Function(x) x.Name.LocalName = "assignedAuthor").ToString()
        Assert.That(s, Does.Contain("extension=""899700000001""").And.Contain("code=""10""").And.Contain(">DEMONSTRATION<").And.Contain(">Docteur<"), s)
    End Sub

    ' Le courrier imprimé par « Maj DMP » (imprCourrier_Pdf) : un PDF sous le nom demandé.
    <Test, Order(3)>
    Public Sub CourrierEnPdf()
        Dim nom As String = p.CourrierEnPdf("Lettre au confrère")
        Assert.That(nom, Does.EndWith("test.pdf"), p.Journal())
        Using f As New StreamReader(Path.Combine(Pilote.Dossier(), "test.pdf"))
            Assert.That(f.ReadLine(), Does.StartWith("%PDF"))
        End Using
    End Sub

    ' Un nouveau dossier enregistré (sans être rouvert) est le patient du DMP.
    <Test, Order(4)>
    Public Sub NouveauDossierPatientDuDmp()
        Assert.That(p.NouveauDossierEnregistre("DURAND", "PAUL", "02/02/1980"), [Is].EqualTo("DURAND"), p.Journal())
    End Sub

    ' Vérifier INS d'une patiente à l'INS gardé, puis d'un nouveau patient sans INS : la réponse est
    ' la sienne, pas celle de la patiente d'avant.
    <Test, Order(5)>
    Public Sub VerifierINSSansINS()
        p.InterrogerINS("MARTIN", "JEANNE", "12/03/1975", True)
        Assert.That(p.VerifierINS(), Does.Contain("(code: 00)"))
        p.NouveauDossierEnregistre("DUPONT", "MARC", "03/03/1983")
        Assert.That(p.VerifierINSSansDialogue(), Does.Contain("Aucun INS stocké"), p.Journal())
    End Sub

    ' Un patient (sexe masculin, comme la plateforme de l'INS le connaît) et son VSM déposé : la
    ' liste des DMP accédés a les deux patients.
    <Test, Order(6)>
    Public Sub DeuxPatientsDesDmpAccedes()
        Assert.That(p.EnvoyerVsmDmp("PETIT", "LOUIS", "14/11/1986", True), Does.Contain("Document Envoyé avec Succès"), p.Journal())
        Assert.That(p.PatientsDesDmpAccedes(), Does.Contain("MARTIN|JEANNE|").And.Contain("PETIT|LOUIS|"), p.Journal())
    End Sub

    ' Un nouveau dossier, son INS trouvé, puis tout de suite « Maj DMP » d'une lettre : le NIR est
    ' celui de l'INS, la lettre est déposée.
    <Test, Order(7)>
    Public Sub CourrierApresINS()
        p.InterrogerINS("MARTIN", "JEANNE", "12/03/1975", True)
        Assert.That(p.CourrierVersDmp(), Does.Contain("Document Envoyé avec Succès"), p.Journal())
    End Sub

    ' La lettre de Documents > Courriers déposée par « Maj DMP » (test d'avant) : Rechercher
    ' Documents DMP la liste avec le VSM, la liste des DMP accédés a la patiente, le tableau de bord
    ' des échanges compte les trois dépôts (deux VSM, la lettre).
    <Test, Order(8)>
    Public Sub CourrierDeposeListeEtCompte()
        Assert.That(p.DocumentsDuDmp(), Does.Contain("|Lettre|").And.Contain("|SYNTH|"), p.Journal())
        Assert.That(p.PatientsDesDmpAccedes(), Does.Contain("MARTIN|JEANNE|"), p.Journal())
        Assert.That(p.DepotsDuTableauDeBord(), [Is].EqualTo(3), p.Journal())
    End Sub

    ' Fermer de la fenêtre que « Maj DMP » a ouverte (test 7) : « Maj DMP » finit et Teltarex prend
    ' les clics.
    <Test, Order(9)>
    Public Sub FermerApresMajDmp()
        Assert.That(p.FermerApresMajDmp(), [Is].True, p.Journal())
    End Sub

    ' Le patient du test 6, son NIR donné, puis l'écran Sesam Vitale de l'accueil ouvert et quitté
    ' (il rouvre les bases) : son dossier rouvert est celui du DMP, Autorisations DMP le nomme.
    <Test, Order(10)>
    Public Sub PatientDuDmpApresSesamVitale()
        Assert.That(p.AutorisationApresSesamVitale("PETIT", "LOUIS", "14/11/1986", "1861169123111"), Does.Contain("M. PETIT"), p.Journal())
    End Sub

    ' Les fenêtres du DMP que Fermer a fermées (tests 9 et 10), libérées là où elles ont été ouvertes
    ' et non laissées au ramasse-miettes : une collecte forcée laisse Teltarex en marche.
    <Test, Order(11)>
    Public Sub CollecteApresFermer()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Assert.That(p.Arrete(), [Is].False, p.Journal())
        Assert.That(p.FenetresLiberees(), [Is].EqualTo("frmNouveauDocumentDmp frmMajAutorisation"), p.Journal())
    End Sub

    ' Une lettre de trois pages d'un type qui porte la mention RGPD du médecin (11488-4), la
    ' mention en RTF : le PDF a la lettre jusqu'à sa dernière ligne, et la mention.
    <Test, Order(12)>
    Public Sub CourrierDePlusieursPagesAvecLaMention()
        Dim texte As String = p.CourrierLongEnPdf(150, "Mention RGPD du cabinet")
        Assert.That(texte, Does.Contain("Ligne 150").And.Contain("Mention RGPD du cabinet"), texte)
    End Sub

End Class

Partial Public Class Pilote

    ' Le DMP activé, la simulation en marche, une patiente faite et son INS trouvé, puis Vers DMP
    ' Patient, le téléphone du cabinet donné quand il est demandé : rend le journal depuis le menu.
    Public Function EnvoyerVsmDmp(ByVal nom As String, ByVal prenom As String, ByVal naissance As String, Optional ByVal masculin As Boolean = False) As String
        PatienteAvecSonINS(nom, prenom, naissance, masculin)
        Dim avant As Integer = Journal().Length
        MenuINS("VersDMPPatientToolStripMenuItem")
        AttendreQue("le dépôt", Function()
                                    DonnerLeTelephone()
                                    Return Journal().IndexOf("Document Envoyé", avant) >= 0 OrElse Journal().IndexOf("Erreur", avant) >= 0 OrElse Journal().IndexOf("Exception", avant) >= 0 OrElse Arrete()
                                End Function, 180)
        Return Journal().Substring(avant)
    End Function

    ' Le DMP activé, la simulation Sesam Vitale (menu ?) en marche, une patiente faite à l'écran et
    ' son INS trouvé ; le praticien 1 sans clé de facturation avant celui de la carte, quand il
    ' n'est pas celui-ci.
    Private Sub PatienteAvecSonINS(ByVal nom As String, ByVal prenom As String, ByVal naissance As String, Optional ByVal masculin As Boolean = False)
        SurLeFil("DMP activé", Function() EcritureFichierIni(1, "logiciel", "activationDMP"))
        If Not CBool(SurLeFil("simulation", Function() Medecin.flg_cps)) Then MenuINS("menu_aide_simu")
        InterrogerINS(nom, prenom, naissance, True, masculin)
        SurLeFil("le praticien du modèle", Function()
                                                ZenveLio.accesbd32.bdd.Execute("UPDATE praticien SET cleidentfac = NULL WHERE idps = 1 AND idps <> " & Teleservices.structures_publiques_cps.identtableprat)
                                                Return Nothing
                                            End Function)
    End Sub

    ' Le téléphone du cabinet donné à la fenêtre qui le demande (sur le fil du programme).
    Private Sub DonnerLeTelephone()
        For Each f As Form In Application.OpenForms
            Dim saisie As TextBox = f.Controls.OfType(Of TextBox)().FirstOrDefault()
            If f.Visible And f.Text = "Teltarex" And saisie IsNot Nothing AndAlso saisie.Text = "" Then
                saisie.Text = "0102030405"
                Dim boutons As New List(Of Control)
                TousLesBoutons(f, boutons)
                Cliquer(boutons.Where(Function(b) b.Text = "OK"))
            End If
        Next
    End Sub

    ' Le courrier imprimé en PDF comme « Maj DMP » l'imprime (C:\teltarex\test.pdf) : rend le nom écrit.
    Public Function CourrierEnPdf(ByVal texte As String) As String
        Return CStr(SurLeFil("le courrier", Function()
                                               Dim imp As New Teleservices.ImprimanteUtil.TypeImprimante
                                               InitImprimante(imp, "frmcourrier")
                                               texteLoc_imprimante = New RichTextBox With {.Text = texte}
                                               Dim nom As String = RepertoireLoocal & "test"
                                               imprCourrier_Pdf(nom, False, imp)
                                               Return nom
                                           End Function))
    End Function

    ' Le courrier de lignes « Ligne 1 » à « Ligne n », d'un type à mention RGPD, la mention du
    ' médecin en RTF, imprimé en PDF comme « Maj DMP » l'imprime : rend le texte du PDF.
    Public Function CourrierLongEnPdf(ByVal n As Integer, ByVal mention As String) As String
        Dim nom As String = CStr(SurLeFil("le courrier", Function()
                                                            Using r As New RichTextBox With {.Text = mention}
                                                                tbMedecin.Edit()
                                                                tbMedecin.Fields("RGPD").Value = r.Rtf
                                                                tbMedecin.Update()
                                                            End Using
                                                            Dim imp As New Teleservices.ImprimanteUtil.TypeImprimante
                                                            InitImprimante(imp, "frmcourrier")
                                                            texteLoc_imprimante = New RichTextBox With {.Text = String.Join(vbLf, Enumerable.Range(1, n).Select(Function(i) "Ligne " & i))}
                                                            Dim fichier As String = RepertoireLoocal & "lettre"
                                                            typeDocImpression = "11488-4"
                                                            Try
                                                                imprCourrier_Pdf(fichier, False, imp)
                                                            Finally
                                                                typeDocImpression = ""
                                                            End Try
                                                            Return fichier
                                                        End Function))
        Return TextePdf(CheminLocal(nom))
    End Function

    ' Depuis la fiche ouverte, « Nouveau », l'état civil saisi et enregistré : rend le nom du
    ' patient du DMP.
    Public Function NouveauDossierEnregistre(ByVal nom As String, ByVal prenom As String, ByVal naissance As String) As String
        Dim f As Form = Fenetre("frmfpatient")
        ClicJusquAuBout(Champ(f, "ajoute"))
        SurLeFil("l'état civil", Function()
                                     Champ(f, "nom").Text = nom
                                     Champ(f, "prenom").Text = prenom
                                     Champ(f, "date_nais").Text = naissance
                                     Return Nothing
                                 End Function)
        ClicJusquAuBout(Champ(f, "enregistre"))
        Return CStr(SurLeFil("le patient du DMP", Function() If(DMP.Mobjet.patient = CObj(f).n_data, DMP.structures_publiques_dmp.nom, "dossier " & DMP.Mobjet.patient)))
    End Function

    ' Vérifier INS du patient ouvert, sans INS gardé : rend le journal depuis le menu.
    Public Function VerifierINSSansDialogue() As String
        Dim avant As Integer = Journal().Length
        MenuINS("VérifierINSToolStripMenuItem")
        AttendreQue("le message", Function() Journal().IndexOf("Message", avant) >= 0 OrElse Application.OpenForms.Cast(Of Form)().Any(Function(g) g.Visible And g.Text = "Vérification de l'INS"))
        Return Journal().Substring(avant)
    End Function

End Class

Partial Public Class Pilote

    ' Une lettre écrite à un correspondant fait par les boutons, choisie dans la liste (le bouton
    ' « Courrier envoyé » pris au clavier la remplit), puis « Maj DMP » et « Envoyer le document » :
    ' rend le journal depuis l'envoi, la fenêtre du DMP laissée ouverte.
    Public Function CourrierVersDmp() As String
        Courrier("Cardiologie", "DURAND", "Lettre", "Cher confrère, voici le bilan.")
        Dim f As frmcourrier = Fenetre("frmcourrier")
        SurLeFil("la lettre", Function()
                                  f.b_courrier_envoye.Focus()
                                  f.lcourrier.SelectedIndex = f.lcourrier.Items.Count - 1
                                  Return Nothing
                              End Function)
        Dim avant As Integer = Journal().Length
        SurLeFil("Maj DMP", Function() Cliquer({f.btEnvoyerDMP}))
        AttendreQue("l'envoi", Function() Ouverte("frmNouveauDocumentDmp") IsNot Nothing)
        Poster(Fenetre("frmNouveauDocumentDmp").Controls.Find("btEnvoyer", True)(0))
        AttendreQue("le dépôt", Function() Journal().IndexOf("Document Envoyé", avant) >= 0 OrElse Journal().IndexOf("Erreur", avant) >= 0 OrElse Arrete(), 120)
        Return Journal().Substring(avant)
    End Function

    ' Les fenêtres du DMP libérées (Dispose), dans l'ordre.
    Private ReadOnly liberees As New List(Of String)

    Public Function FenetresLiberees() As String
        Return CStr(SurLeFil("les fenêtres libérées", Function() String.Join(" ", liberees)))
    End Function

    ' Fermer de la fenêtre du DMP, « Maj DMP » attendu jusqu'au bout : rend si la fenêtre principale
    ' est alors active pour X, puis quitte les courriers.
    Public Function FermerApresMajDmp() As Boolean
        Dim f As frmcourrier = Fenetre("frmcourrier")
        AddHandler Fenetre("frmNouveauDocumentDmp").Disposed, Sub(o, e) liberees.Add(o.GetType().Name)
        ClicJusquAuBout(Fenetre("frmNouveauDocumentDmp").Controls.Find("bt_fermer", True)(0))
        AttendreQue("la fin de Maj DMP", Function() Not enCours.Contains(f.btEnvoyerDMP))
        Dim mdi As Form = Fenetre("FrmMdi")
        Dim active As Boolean = CBool(SurLeFil("la fenêtre principale", Function() GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethod("IsEnabled", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {mdi.Handle})))
        ClicJusquAuBout(f.retour)
        Return active
    End Function

    ' Le NIR des dossiers du nom, l'écran Sesam Vitale de l'accueil ouvert puis quitté par Retour, le
    ' patient fait et rouvert, et Autorisations DMP : rend le texte de la fenêtre, fermée.
    Public Function AutorisationApresSesamVitale(ByVal nom As String, ByVal prenom As String, ByVal naissance As String, ByVal nir As String) As String
        SurLeFil("le NIR", Function()
                               Dim q As DAO.QueryDef = BasCommun.db_pat.CreateQueryDef("", "PARAMETERS pNir Text, pNom Text; UPDATE patient_data SET num_ss = pNir WHERE nom = pNom")
                               q.Parameters("pNir").Value = nir
                               q.Parameters("pNom").Value = nom
                               q.Execute()
                               Return Nothing
                           End Function)
        SurLeFil("Sesam Vitale", Function() AppelMenu(600))
        AttendreQue("l'écran Sesam Vitale", Function() Ouverte("frmcompta_fse") IsNot Nothing, 120)
        ClicJusquAuBout(Champ(Fenetre("frmcompta_fse"), "termine"))
        PatienteAvecSonINS(nom, prenom, naissance, True)
        MenuINS("AutorisationsDMPToolStripMenuItem")
        AttendreQue("les autorisations", Function() Ouverte("frmMajAutorisation") IsNot Nothing)
        Dim a As Form = Fenetre("frmMajAutorisation")
        AddHandler a.Disposed, Sub(o, e) liberees.Add(o.GetType().Name)
        Dim texte As String = CStr(SurLeFil("le texte", Function() a.Controls.Find("TextBox1", True)(0).Text))
        ClicJusquAuBout(a.Controls.Find("bt_fermer", True)(0))
        Return texte
    End Function

    ' Rechercher Documents DMP, la recherche lancée : rend les lignes listées.
    Public Function DocumentsDuDmp() As String
        MenuINS("RechercherDocumentsDMPToolStripMenuItem")
        AttendreQue("la recherche", Function() Ouverte("RechercheDocumentsDMP") IsNot Nothing)
        Dim r As Form = Fenetre("RechercheDocumentsDMP")
        ClicJusquAuBout(r.Controls.Find("btRecherche", True)(0))
        Dim lv As ListView = r.Controls.Find("ListView1", True)(0)
        Dim s As String = CStr(SurLeFil("les lignes", Function() String.Join(vbLf, lv.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(x) x.Text))))))
        SurLeFil("fermer", Function()
                               r.Close()
                               Return Nothing
                           End Function)
        Return s
    End Function

    ' Liste des DMP accédés : rend ses lignes.
    Public Function PatientsDesDmpAccedes() As String
        Dim mdi As Form = Fenetre("FrmMdi")
        SurLeFil("menu", Function() mdi.BeginInvoke(New MethodInvoker(Sub() EntreeDeMenu("ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem1").PerformClick())))
        Dim liste As Form = Nothing
        AttendreQue("la liste des DMP", Function()
                                             liste = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is DMP.ListeDerniersPatientsDMP AndAlso f.Visible)
                                             Return liste IsNot Nothing
                                         End Function)
        Dim lv As ListView = liste.Controls.OfType(Of ListView)().First()
        Dim s As String = CStr(SurLeFil("les lignes", Function() String.Join(vbLf, lv.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(x) x.Text))))))
        SurLeFil("fermer", Function()
                               liste.Close()
                               Return Nothing
                           End Function)
        Return s
    End Function

    ' Le tableau de bord des échanges : rend le nombre de dépôts dans le DMP.
    Public Function DepotsDuTableauDeBord() As Integer
        MenuINS("TableauDeBordToolStripMenuItemToolStripMenuItem")
        AttendreQue("le tableau de bord", Function() Ouverte("TableauDeBordTeltarex") IsNot Nothing)
        Dim t As Form = Fenetre("TableauDeBordTeltarex")
        Dim lv As ListView = t.Controls.Find("ltableau", True)(0)
        Dim s As String = CStr(SurLeFil("dépôts", Function() lv.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "Dépôts dans le DMP").SubItems(1).Text))
        SurLeFil("fermer", Function()
                               t.Close()
                               Return Nothing
                           End Function)
        Return CInt(Val(s))
    End Function

End Class
