Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports DMP

''' <summary>
''' Les travaux du DMP tels que les menus de Teltarex les appellent (dmpInterface), la patiente
''' MARTIN Jeanne choisie pour le DMP comme après la lecture de la carte CPS (setCps, puis
''' selectionnerPatientDMP sur sa fiche), son INS récupéré, le DMP remplaçant (stubs/ServeurDMP,
''' que test.sh démarre) joint par les adresses du .config. Un utilisateur (une minuterie du fil des
''' tests) fait les gestes attendus dans les fenêtres qu'ils ouvrent et répond aux messages par leur
''' premier bouton. Les tests suivent l'ordre d'un utilisateur.
''' </summary>
<TestFixture, Apartment(ApartmentState.STA)>
Public Class TravauxDmpTests

    Private dossier As String
    Private ins As String
    Private u As Utilisateur
    Private Shared ReadOnly depot As String = Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", ".."))
    Private Shared ReadOnly ouvertures As String = Path.Combine(Path.GetTempPath(), "dmp-xdg-open.txt")

    <OneTimeSetUp>
    Public Sub Preparer()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR")
        dossier = Path.Combine(Path.GetTempPath(), "dmp-travaux-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dossier)
        ' Les tables du DMP près du programme, sa base (modèle de Teltarex), ses réglages.
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "tables"))
        For Each f As String In Directory.GetFiles(Path.Combine(depot, "001_Teltarex", "src", "tables"))
            File.Copy(f, Path.Combine(Application.StartupPath, "tables", Path.GetFileName(f)), True)
        Next
        File.Copy(Path.Combine(depot, "001_Teltarex", "data", "bin", "altybase", "DMP.mdb"), Path.Combine(dossier, "DMP.mdb"))
        Vitale_declaration.Filenameini = Path.Combine(dossier, "Teltarex.ini")
        structures_publiques_dmp.appnameiniDMP = "DMP"
        structures_publiques_dmp.dbaseDMP = Nothing
        dmpInterface.ouvrirBaseDMP(Path.Combine(dossier, "DMP.mdb"))
        interface_entree_TLSI.initialiser_acces_dmp(New interfaceAccesDmp())
        ' La fiche de la patiente ; son INS (un NIR neuf à chaque passage) récupéré.
        ins = "2750375" & DateTime.Now.ToString("HHmmss")
        ins &= (97 - CLng(ins) Mod 97).ToString("00")
        Dim db As DAO.Database = UpgradeSupport.DAODBEngine_definst.CreateDatabase(Path.Combine(dossier, "patients.mdb"), ";LANGID=0x0409;CP=1252;COUNTRY=0")
        db.Execute("CREATE TABLE patient_data (num LONG, nom TEXT(50), prenom TEXT(50), nom_fille TEXT(50), num_ss TEXT(20), sexe SHORT, date_nais TEXT(10), adr2 TEXT(50), tel_pers TEXT(20), tel_buro TEXT(20), mail TEXT(64), adr_rue TEXT(100), cp TEXT(5), ville TEXT(50), pays_nais TEXT(50))")
        db.Execute("INSERT INTO patient_data (num, nom, prenom, nom_fille, num_ss, sexe, date_nais, adr_rue, cp, ville) VALUES (21, 'MARTIN', 'Jeanne', 'MARTIN', '" & ins & "', 2, '12/03/1975', '2 rue Haute', '75003', 'PARIS')")
        Mobjet.mydb1 = db
        Dim rs As DAO.Recordset = structures_publiques_dmp.dbaseDMP.OpenRecordset("StatutINS", DAO.RecordsetTypeEnum.dbOpenDynaset)
        rs.AddNew()
        rs.Fields("idPatient").Value = 21
        rs.Fields("StatutIns").Value = statutIdentite.Recuperee
        rs.Fields("InsC").Value = ins
        rs.Fields("NirIndividu").Value = ins
        rs.Update()
        rs.Close()
        ' La situation de la carte CPS lue, puis la patiente choisie (communTeltarex).
        Dim champs(19) As String
        champs(3) = "31" : champs(4) = "4" : champs(5) = "99100001" : champs(7) = "CABINET DE DEMONSTRATION" : champs(13) = "01"
        structures_publiques_cps.situcps(1) = New SSVBloc With {.Type = 2, .FieldsCount = 20, .Fields = champs}
        structures_publiques_cps.situec = 1
        dmpInterface.setCps(structures_publiques_cps.situcps, structures_publiques_cps.situec)
        Assert.IsTrue(dmpInterface.selectionnerPatientDMP("21", False))
        ' Un xdg-open qui note la page qu'on lui donne.
        Dim outils As String = Path.Combine(dossier, "outils")
        Directory.CreateDirectory(outils)
        File.WriteAllText(Path.Combine(outils, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & ouvertures & "'" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & Path.Combine(outils, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", outils & ":" & Environment.GetEnvironmentVariable("PATH"))
        File.Delete(ouvertures)
        u = New Utilisateur
    End Sub

    ' Le geste qui attend (10 s au plus) que xdg-open ait noté une page ouverte.
    Private Shared Sub AttendreLOuverture(ByVal f As Form)
        Dim limite As Date = Date.Now.AddSeconds(10)
        Do Until File.Exists(ouvertures) Or Date.Now > limite
            Thread.Sleep(100)
        Loop
    End Sub

    <OneTimeTearDown>
    Public Sub Nettoyer()
        u.Arreter()
        structures_publiques_dmp.dbaseDMP.Close()
        Mobjet.mydb1.Close()
        Try
            Directory.Delete(dossier, True)
        Catch
        End Try
    End Sub

    ' Statut DMP : « statut|autorisation » affichés.
    Private Function Statut() As String
        Dim r As String = ""
        u.Faire("frmStatutDMP", Sub(f) r = Texte(f, "lblStatut") & "|" & Texte(f, "lblAutorisation"), "Button1")
        dmpInterface.AfficheAutorisationsDmpPatient()
        Return r
    End Function

    <Test, Order(1)>
    Public Sub StatutDuDmp()
        Assert.AreEqual("DMP non créé|Sans Objet", Statut(), u.Journal())
    End Sub

    ' Vers DMP Patient : la synthèse en CDA déposée, son uuid gardé avec le document.
    <Test, Order(2)>
    Public Sub SyntheseDeposee()
        Dim maintenant As Date = Date.Now
        dmp.setDMPParameter("idTableDocument", "60")
        dmp.setDMPParameter("idDocumentDansTable", "1212")
        dmp.setDMPParameter("titreDocument", "Synthèse Médicale")
        dmp.verifierDocumentBdd(60, "1212")
        Dim alim As DMPLibrary.ServicesDMP.Alimentation = dmp.initialiserEnvoiDocument(maintenant.ToString("ddMMyyHHmmss"), "SYNTH", Nothing, False, True, True, False, 0, "")
        Assert.AreEqual("DMPOk", alim.initialiserService(dmp.getInfosDocumentLocal).CodeErreur)
        Dim vsm As New Teleservices.CDAReader.clPathologies
        vsm.pointsDeVigilance.Add("Hypertension artérielle")
        Dim cda As Xml.XmlDocument = alim.creerDocumentSynthese(vsm, maintenant.ToUniversalTime, Nothing)
        Assert.AreEqual("DMPOk", dmp.envoyerDocumentCDADansDMP(alim, cda, maintenant).CodeErreur)
        dmp.verifierDocumentBdd(60, "1212")
        Assert.AreEqual(structures_publiques_dmp.etat_dmp.Accessible, dmp.etatDmp)
        StringAssert.StartsWith("urn:uuid:", dmp.getInfosDocumentLocal().uuid)
    End Sub

    ' Rechercher Documents DMP, Recherche : la synthèse déposée est listée.
    <Test, Order(3)>
    Public Sub DocumentsRecherches()
        Dim r As String = ""
        u.Faire("RechercheDocumentsDMP", Nothing, "btRecherche")
        u.Faire("RechercheDocumentsDMP", Sub(f) r = Lignes(f.Controls.Find("ListView1", True)(0)), "btSortir")
        Dim recherche As New RechercheDocumentsDMP
        recherche.Initialize()
        recherche.ShowDialog()
        StringAssert.Contains("|Synthèse Médicale|SYNTH|Validé|", r, u.Journal())
    End Sub

    ' Rechercher Documents DMP, Recherche, la synthèse déjà intégrée au dossier du patient (le
    ' programme le dit par dejaCharge) : elle n'est pas listée et compte parmi les intégrés.
    <Test, Order(3)>
    Public Sub DocumentDejaIntegreNonListe()
        Dim r As String = ""
        u.Faire("RechercheDocumentsDMP", Nothing, "btRecherche")
        u.Faire("RechercheDocumentsDMP", Sub(f) r = Lignes(f.Controls.Find("ListView1", True)(0)) & Texte(f, "lblNonIntegres") & "|" & Texte(f, "LblIntegres"), "btSortir")
        RechercheDocumentsDMP.dejaCharge = Function(titre As String, codeType As String, dateFic As Date) titre = "Synthèse Médicale"
        Try
            Dim recherche As New RechercheDocumentsDMP
            recherche.Initialize()
            recherche.ShowDialog()
        Finally
            RechercheDocumentsDMP.dejaCharge = Nothing
        End Try
        Assert.AreEqual("Documents Non Intégrés : 0|Documents Intégrés : 1", r, u.Journal())
    End Sub

    ' Rechercher Documents DMP, Depuis la dernière connexion, sans date de dernière connexion
    ' gardée pour la patiente (sa première recherche) : la synthèse déposée est listée.
    <Test, Order(3)>
    Public Sub DocumentsDepuisUneDerniereConnexionAbsente()
        Dim r As String = ""
        ' Le clic est fait dans le geste : une erreur qu'il lève est notée au lieu de bloquer.
        u.Faire("RechercheDocumentsDMP", Sub(f)
                                             Try
                                                 CType(f.Controls.Find("btRechDerniereConnexion", True)(0), Button).PerformClick()
                                                 r = Lignes(f.Controls.Find("ListView1", True)(0))
                                             Catch ex As Exception
                                                 r = ex.Message
                                             End Try
                                         End Sub, "btSortir")
        RechercheDocumentsDMP.dateDerniereModif = Function() ""
        Try
            Dim recherche As New RechercheDocumentsDMP
            recherche.setDateDerniereModif = Sub(d As Date)
                                             End Sub
            recherche.Initialize()
            recherche.ShowDialog()
        Finally
            RechercheDocumentsDMP.dateDerniereModif = Nothing
        End Try
        StringAssert.Contains("|Synthèse Médicale|SYNTH|Validé|", r, u.Journal())
    End Sub

    ' Rechercher Documents DMP, la synthèse, CDA : sa page, temp\result.html près du programme, a son
    ' titre, sa patiente et ses sections, et s'ouvre dans le navigateur (xdg-open), sans message.
    <Test, Order(3)>
    Public Sub DocumentVuEnCDA()
        Dim page As String = Path.Combine(TestContext.CurrentContext.TestDirectory, "temp", "result.html")
        File.Delete(page)
        u.Faire("RechercheDocumentsDMP", Nothing, "btRecherche")
        u.Faire("RechercheDocumentsDMP", Sub(f) CType(f.Controls.Find("ListView1", True)(0), ListView).Items(0).Selected = True, "btCDA")
        u.Faire("RechercheDocumentsDMP", AddressOf AttendreLOuverture, "btSortir")
        Dim recherche As New RechercheDocumentsDMP
        recherche.Initialize()
        recherche.ShowDialog()
        Dim ouverte As String = If(File.Exists(ouvertures), File.ReadAllText(ouvertures).Trim(), "")
        File.Delete(ouvertures)
        StringAssert.DoesNotContain("Message :", u.Journal())
        StringAssert.EndsWith("/temp/result.html", ouverte, u.Journal())
        StringAssert.IsMatch("(?s)<h1>Synthèse Médicale</h1>.*Patient : Jeanne MARTIN .*<h2>pointsDeVigilance</h2>\s*<div>\s*<ul>\s*<li>Hypertension artérielle</li>", File.ReadAllText(page), u.Journal())
    End Sub

    ' Liste des DMP accédés : la patiente dont la synthèse a été déposée.
    <Test, Order(4)>
    Public Sub DmpAccedesListes()
        Dim r As String = ""
        u.Faire("ListeDerniersPatientsDMP", Sub(f) r = Lignes(f.Controls.OfType(Of ListView)().First()), "Fermer")
        dmpInterface.afficheListeDerniersPatientsDMP()
        StringAssert.Contains("MARTIN|Jeanne|197503120000|" & ins & "|", r, u.Journal())
    End Sub

    ' Autorisations DMP, la case cochée, Envoyer : le médecin est autorisé.
    <Test, Order(5)>
    Public Sub AutorisationModifiee()
        u.Faire("frmMajAutorisation", Sub(f) CType(f.Controls.Find("cbAutorisationAcces", True)(0), CheckBox).Checked = True, "btEnvoyer")
        u.Faire("frmMajAutorisation", Nothing, "bt_fermer")
        dmpInterface.MajAutorisationDAccesAuDmp()
        StringAssert.Contains("Autorisation modifiée avec Succès", u.Journal())
        Assert.AreEqual("DMP actif|Autorisé", Statut(), u.Journal())
    End Sub

    ' Verifier Patient DMP, sans NIR d'individu : les informations sont valides.
    <Test, Order(6)>
    Public Sub PatientVerifie()
        u.Faire("", Nothing, "OK")
        Assert.IsTrue(dmpInterface.verifierPatientDMP(), u.Journal())
    End Sub

    ' Accès Web, « Documents du Patient » : la page du DMP s'ouvre dans le navigateur (xdg-open).
    <Test, Order(7)>
    Public Sub AccesWebOuvert()
        u.Faire("AccesDirect", Nothing, "btDocuments")
        u.Faire("AccesDirect", AddressOf AttendreLOuverture, "bt_fermer")
        dmpInterface.accesDirectWebPs()
        Assert.AreEqual("http://127.0.0.1:18032/ps/acces-web/AccesDirect/Documents/" & ins & "/1.2.250.1.213.1.4.8", File.ReadAllText(ouvertures).Trim(), u.Journal())
    End Sub

    ' Rechercher Documents DMP, la synthèse, Maj : non visible du patient, « Compte rendu de
    ' consultation », Envoyer : la recherche suivante la montre ainsi.
    <Test, Order(8)>
    Public Sub DocumentModifie()
        Dim r As String = ""
        u.Faire("RechercheDocumentsDMP", Nothing, "btRecherche")
        u.Faire("RechercheDocumentsDMP", Sub(f) CType(f.Controls.Find("ListView1", True)(0), ListView).Items(0).Selected = True, "btMaj")
        u.Faire("frmNouveauDocumentDmp", Sub(f)
                                             CType(f.Controls.Find("CheckBox1", True)(0), CheckBox).Checked = False
                                             Dim cb As ComboBox = f.Controls.Find("cbTypeDoc", True)(0)
                                             cb.SelectedIndex = cb.FindStringExact("Compte rendu de consultation (11488-4)")
                                         End Sub, "btEnvoyer")
        u.Faire("frmNouveauDocumentDmp", Nothing, "bt_fermer")
        u.Faire("RechercheDocumentsDMP", Sub(f) r = Lignes(f.Controls.Find("ListView1", True)(0)), "btSortir")
        Dim recherche As New RechercheDocumentsDMP
        recherche.Initialize()
        recherche.ShowDialog()
        StringAssert.Contains("|Synthèse Médicale|11488-4|Validé|Non visible par le patient|", r, u.Journal())
    End Sub

    ' Sans carte CPS lue (aucune situation donnée au DMP), la patiente choisie : le numéro de
    ' situation reste celui du programme, le dépôt part sans la CPS.
    <Test, Order(9)>
    Public Sub PatienteChoisieSansCarte()
        structures_publiques_cps.situec = 0
        dmpInterface.setCps(New SSVBloc(10) {}, 0)
        Assert.IsTrue(dmpInterface.selectionnerPatientDMP("21", False))
        Assert.AreEqual(0, structures_publiques_cps.situec)
        Assert.IsFalse(dmp.initialiserEnvoiDocument(Date.Now.ToString("ddMMyyHHmmss"), "SYNTH", Nothing, False, True, True).useCPS)
    End Sub

    ' Ajout d'Autorisation, l'accès en urgence (bris de glace) et son motif, Envoyer : le médecin
    ' est autorisé, l'accès n'est pas interdit.
    <Test, Order(10)>
    Public Sub AccesEnUrgenceAutorise()
        u.Faire("frmAjoutAutorisation", Sub(f)
                                            CType(f.Controls.Find("rbBrisDeGlace", True)(0), RadioButton).Checked = True
                                            f.Controls.Find("tbBrisDeGlace", True)(0).Text = "Patiente inconsciente"
                                        End Sub, "btEnvoyer")
        u.Faire("frmAjoutAutorisation", Nothing, "bt_fermer")
        Dim ajout As New frmAjoutAutorisation
        ajout.ShowDialog()
        StringAssert.Contains("Autorisation modifiée avec Succès", u.Journal())
        Assert.AreEqual("DMP actif|Autorisé", Statut(), u.Journal())
    End Sub

    Private Shared Function Texte(ByVal f As Form, ByVal nom As String) As String
        Return f.Controls.Find(nom, True)(0).Text
    End Function

    ' Les lignes d'une liste : les textes de leurs colonnes joints par « | ».
    Private Shared Function Lignes(ByVal lv As ListView) As String
        Return String.Join(vbLf, lv.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text)) & "|"))
    End Function

    ''' <summary>
    ''' L'utilisateur devant les fenêtres : une minuterie du fil des tests, qui tourne dans leurs
    ''' boucles modales. À la fenêtre attendue (par son nom, sa classe, ou "" pour une question),
    ''' il fait le geste puis clique le bouton (nom ou texte) ; un message est noté et reçoit son
    ''' premier bouton. Les clics sont postés : la minuterie n'attend pas leur fin.
    ''' </summary>
    Private Class Utilisateur
        Private ReadOnly gestes As New Queue(Of Tuple(Of String, Action(Of Form), String))
        Private ReadOnly notes As New Text.StringBuilder
        Private WithEvents minuterie As New System.Windows.Forms.Timer With {.Interval = 100}
        Private dernier As Form

        Public Sub New()
            minuterie.Start()
        End Sub

        Public Sub Faire(ByVal fenetre As String, ByVal geste As Action(Of Form), ByVal bouton As String)
            gestes.Enqueue(Tuple.Create(fenetre, geste, bouton))
        End Sub

        Public Function Journal() As String
            Return notes.ToString()
        End Function

        Public Sub Arreter()
            minuterie.Stop()
        End Sub

        Private Sub Regarder(ByVal sender As Object, ByVal e As EventArgs) Handles minuterie.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If Not f.Visible OrElse f Is dernier Then Continue For
                If f.GetType().Name = "MessageBoxForm" Then
                    notes.AppendLine("Message : " & CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                    Cliquer(f, f.Controls.OfType(Of Button)().First())
                    Exit Sub
                End If
                If gestes.Count = 0 Then Exit Sub
                Dim g As Tuple(Of String, Action(Of Form), String) = gestes.Peek()
                If f.Name <> g.Item1 And f.GetType().Name <> g.Item1 And Not (g.Item1 = "" And f.Controls.OfType(Of TextBox).Any()) Then Continue For
                gestes.Dequeue()
                notes.AppendLine("Fenêtre " & f.Text & " : " & g.Item3)
                If g.Item2 IsNot Nothing Then g.Item2.Invoke(f)
                Dim boutons As New List(Of Control)
                Tous(f, boutons)
                Cliquer(f, boutons.First(Function(b) b.Name = g.Item3 Or b.Text = g.Item3))
                Exit Sub
            Next
        End Sub

        Private Sub Cliquer(ByVal f As Form, ByVal b As Control)
            ' La fenêtre n'est plus regardée tant que le clic n'a pas tourné.
            dernier = f
            f.BeginInvoke(New MethodInvoker(Sub()
                                                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b, New Object() {EventArgs.Empty})
                                                dernier = Nothing
                                            End Sub))
        End Sub

        Private Shared Sub Tous(ByVal parent As Control, ByVal l As List(Of Control))
            For Each c As Control In parent.Controls
                If TypeOf c Is Button Then l.Add(c)
                Tous(c, l)
            Next
        End Sub
    End Class

End Class
