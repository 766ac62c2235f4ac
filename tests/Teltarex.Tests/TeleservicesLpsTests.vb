Option Strict Off

''' <summary>
''' Les téléservices de l'assurance maladie (INSi, ADR, ePrescription) dans Teltarex que le Pilote
''' mène jusqu'à l'accueil, avec la carte CPS de démonstration (stubs/CpsPkcs11, code 1234) lue
''' comme au démarrage, sur la plateforme remplaçante stubs/ServeurLPS (que test.sh lance) et ses
''' assurés (assures.xml). Les tests se suivent dans le même programme.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class TeleservicesLpsTests

    Private p As Pilote
    Private Shared ReadOnly lecteurs As String(,) = {{"LECTEUR_CPS", "Lecteur CPS"}, {"LECTEUR_VITALE", "Lecteur Vitale"}, {"CARTE_CPS", ""}}

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = AccueilAvecLaCarte()
    End Sub

    ' L'accueil, puis la carte de démonstration lue avec son code ; les réponses des téléservices
    ' relues où elles sont écrites.
    Public Shared Function AccueilAvecLaCarte() As Pilote
        Dim depot As String = Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", ".."))
        lecteurs(2, 1) = Path.Combine(depot, "stubs", "CpsPkcs11", "carte-cps-demo.p12")
        Dim p As Pilote = Pilote.JusquALAccueil()
        ' Les téléservices écrivent leurs réponses près du programme lancé, ici le lanceur des tests,
        ' et les relisent dans le dossier de Teleservices.dll, celui du programme ou, quand Mono la
        ' charge d'abord pour le Pilote, celui des tests : c'est le même dossier.
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "TLSI"))
        For Each d As String In {Pilote.Dossier(), TestContext.CurrentContext.TestDirectory}
            Dim tlsi As String = Path.Combine(d, "TLSI")
            If Directory.Exists(tlsi) AndAlso (File.GetAttributes(tlsi) And FileAttributes.ReparsePoint) = 0 Then Directory.Delete(tlsi, True)
            Process.Start("ln", "-sfn """ & Path.Combine(Application.StartupPath, "TLSI") & """ """ & tlsi & """").WaitForExit()
        Next
        ' La carte mise dans son lecteur une fois l'accueil venu.
        For i As Integer = 0 To 2
            Environment.SetEnvironmentVariable(lecteurs(i, 0), lecteurs(i, 1))
        Next
        Assert.That(p.LireLaCarteCps("1234"), [Is].True, p.Journal())
        Return p
    End Function

    <OneTimeTearDown>
    Public Shared Sub RetirerLaCarte()
        For i As Integer = 0 To 2
            Environment.SetEnvironmentVariable(lecteurs(i, 0), Nothing)
        Next
    End Sub

    ' Interroger INS d'une assurée de la plateforme : son INS affiché, gardé dans StatutINS ; puis
    ' Vérifier INS confirme l'INS gardé.
    <Test, Order(1)>
    Public Sub InterrogerPuisVerifierINS()
        Dim r() As String = p.InterrogerINS("MARTIN", "JEANNE", "12/03/1975", True)
        Assert.That(r(0), Does.Contain("INS : 2750375056123 11"), p.Journal())
        Assert.That(r(1), [Is].EqualTo("275037505612311"), p.Journal())
        Assert.That(p.VerifierINS(), Does.Contain("Identité confirmée (code: 00)"))
    End Sub

    ' Une patiente que la plateforme ne connaît pas : « Aucune identité trouvée », et la liste de
    ' travail la montre avec sa date de naissance (sa fiche ne porte pas de nom de naissance).
    <Test, Order(2)>
    Public Sub InconnueDansLaListeDeTravail()
        Dim r() As String = p.InterrogerINS("INCONNUE", "MARIE", "05/06/1990", False)
        Assert.That(r(0), Does.Contain("Aucune identité trouvée (code: 01)"), p.Journal())
        Assert.That(p.ListeINS("ListeDeTravailToolStripMenuItem", "frmListeDeTravailINS"), Does.Contain("|MARIE|05/06/1990|"), p.Journal())
    End Sub

    ' Les traces INS du jour : le changement de statut de la patiente trouvée.
    <Test, Order(3)>
    Public Sub TracesDuJour()
        Assert.That(p.ListeINS("TracesINSToolStripMenuItem", "frmTracesINS"), Does.Contain("Le " & Today.ToString("dd/MM/yyyy")).And.Contain("Recuperee|MARTIN|JEANNE"), p.Journal())
    End Sub

    ' Droits (ADR) d'un patient dont la fiche porte le NIR : les droits que la plateforme rend.
    <Test, Order(4)>
    Public Sub DroitsADR()
        Assert.That(p.DroitsADR("PETIT", "LOUIS", "14/11/1986", "1 86 11 69 123 111", "45"), Does.Contain("caisse gestionnaire : 691").And.Contain("droits du 01/01/2026 au 30/06/2027"))
    End Sub

    ' Une ePrescription de la plateforme ouverte par son numéro dans l'écran des prescriptions.
    <Test, Order(5)>
    Public Sub EPrescriptionOuverte()
        Assert.That(p.OuvrirEPrescription("202612010930150009"), [Is].EqualTo("1|3400900000011|1 comprimé 3 fois par jour"), p.Journal())
    End Sub

    ' Une ePrescription d'un dispositif sans code LPP de la base, à laquelle le pharmacien a ajouté
    ' un dispositif : l'ordonnance chargée porte les deux lignes, l'ajoutée marquée comme telle.
    <Test, Order(6)>
    Public Sub EPrescriptionAvecDispositifAjoute()
        Assert.That(p.EPrescriptionAvecDispositifAjoute("FAUTEUIL ROULANT", "CANNE ANGLAISE"), [Is].EqualTo("2|FAUTEUIL ROULANT|False|CANNE ANGLAISE|True"), p.Journal())
    End Sub

    ' Une ordonnance de deux médicaments imprimée avec consentement : la plateforme l'enregistre, le
    ' PDF porte son numéro ; de l'accueil, « Recherche de ePrescriptions » la trouve et l'ouvre avec
    ' ses lignes sur l'écran des prescriptions, prête à imprimer.
    <Test, Order(7)>
    Public Sub EPrescriptionCreeePuisRetrouvee()
        Dim r() As String = p.EPrescriptionImprimeePuisRetrouvee("ROUSSEAU", "Claire", "14/03/1968", {"PARA", "IBU"})
        Assert.That(r(0), Does.Match("e-prescription N\D*\d{18}"), p.Journal())
        Assert.That(r(1), [Is].EqualTo("2|True|3400900000011|3400900000035"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' La carte CPS lue comme au démarrage : le moteur Sesam Vitale lit le porteur et ses
    ' situations, la fenêtre du code ouvre la carte pour signer. Les choix du premier passage de la
    ' carte (options du praticien, sa caisse) reçoivent leur premier bouton.
    Public Function LireLaCarteCps(ByVal code As String) As Boolean
        Dim lue As Object = Nothing
        RepondreAuxMessages()
        Fenetre("FrmMdi").BeginInvoke(New MethodInvoker(
            Sub()
              Try
                ' Les lecteurs que tcsoin.ini nomme (la bibliothèque lit ici celui du lanceur des tests).
                Teleservices.structures_publiques_generales.G_resCPS = "Lecteur CPS"
                Teleservices.structures_publiques_generales.G_resVitale = "Lecteur Vitale"
                Teleservices.Vitale_declaration.pasdelecteur = 0
                Teleservices.structures_publiques_cps.codepin = code
                Dim carte As Boolean = ZenveLio.Interface_entree_cps.lire_carte_ps(False, False, 0)
                Dim signature As Boolean = Teleservices.ServiceCommon.lireCartePS_CodePin(code, Nothing)
                Noter("Carte CPS : lue " & carte & ", ouverte " & signature & ", présente " & Teleservices.structures_publiques_cps.cpspresente & " (" & Teleservices.structures_publiques_generales.G_resCPS & ")")
                lue = carte And signature
              Catch ex As Exception
                Noter("Carte CPS : " & ex.ToString())
                lue = False
              End Try
            End Sub))
        Dim limite As Date = Now.AddMinutes(2)
        Do While lue Is Nothing And Now < limite
            Thread.Sleep(500)
            SurLeFil("les choix", Function()
                                      For Each f As Form In Application.OpenForms
                                          If f.Modal And f.Visible And f.GetType().Name <> "MessageBoxForm" Then
                                              Dim boutons As New List(Of Control)
                                              TousLesBoutons(f, boutons)
                                              boutons.Sort(Function(x, y) x.Left.CompareTo(y.Left))
                                              Noter("Choix « " & f.Text & " »")
                                              Cliquer(boutons)
                                          End If
                                      Next
                                      Return Nothing
                                  End Function)
        Loop
        Return CBool(lue)
    End Function

    ' Un patient fait à l'écran, puis Administratif > Fonction INS > Interroger INS et OK : rend le
    ' texte de l'identité trouvée (ou du message) et l'INS gardé dans StatutINS.
    Public Function InterrogerINS(ByVal nom As String, ByVal prenom As String, ByVal naissance As String, ByVal trouve As Boolean, Optional ByVal masculin As Boolean = False) As String()
        If FenetreActive() <> "frmmenu" Then
            SurLeFil("l'accueil", Function() AppelMenu(112))
            AttendreQue("l'accueil", Function() FenetreActive() = "frmmenu")
        End If
        CreerPuisRetrouverPatient(nom, prenom, naissance, masculin)
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Dim avant As Integer = Journal().Length
        MenuINS("InterrogerINSToolStripMenuItem")
        Bouton(Dialogue("Recherche de l'INS"), "OK")
        Dim texte As String
        If trouve Then
            Dim resultat As Form = Dialogue("Identité nationale de santé")
            texte = CStr(SurLeFil("l'identité", Function() resultat.Controls.OfType(Of Label)().First().Text))
            Bouton(resultat, "OK")
        Else
            AttendreQue("le message", Function() Journal().IndexOf("Message", avant) >= 0)
            texte = Journal().Substring(avant)
        End If
        Return {texte, CStr(SurLeFil("StatutINS", Function()
                                                      Dim rs As DAO.Recordset = basSQL.SqlSelect(DMP.structures_publiques_dmp.dbaseDMP, "StatutINS", "idPatient = " & BasCommun.patient.NumPatient & " and StatutIns = 1")
                                                      Return If(rs.EOF, "", CStr(rs.Fields("NirIndividu").Value))
                                                  End Function))}
    End Function

    ' Vérifier INS du patient ouvert et OK : rend le message du service.
    Public Function VerifierINS() As String
        Dim avant As Integer = Journal().Length
        MenuINS("VérifierINSToolStripMenuItem")
        Bouton(Dialogue("Vérification de l'INS"), "OK")
        AttendreQue("le message", Function() Journal().IndexOf("Message", avant) >= 0)
        Return Journal().Substring(avant)
    End Function

    ' La liste d'une fenêtre de la Fonction INS, une ligne par élément (colonnes séparées par |).
    Public Function ListeINS(ByVal menu As String, ByVal nom As String) As String
        MenuINS(menu)
        AttendreQue("la fenêtre " & nom, Function() Ouverte(nom) IsNot Nothing)
        Dim f As Form = Fenetre(nom)
        Dim lignes As String = CStr(SurLeFil("la liste", Function()
                                                            Dim l As New List(Of String)
                                                            For Each i As ListViewItem In CType(f.Controls.Find("ListView1", True)(0), ListView).Items
                                                                l.Add(String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text)))
                                                            Next
                                                            Return String.Join(vbLf, l)
                                                        End Function))
        Bouton(f, "OK")
        Noter(nom & " :" & vbLf & lignes)
        Return lignes
    End Function

    ' Un patient fait à l'écran, son NIR donné dans l'écran des droits, puis « Droits (ADR) » :
    ' rend le message des droits.
    Public Function DroitsADR(ByVal nom As String, ByVal prenom As String, ByVal naissance As String, ByVal nir As String, ByVal cle As String) As String
        SurLeFil("l'accueil", Function() AppelMenu(112))
        AttendreQue("l'accueil", Function() FenetreActive() = "frmmenu")
        Dim f As Object = EcranDesDroits(nom, prenom)
        SurLeFil("saisie", Function()
                               f.t_num_ss.Text = nir
                               f.t_num_ss_cle.Text = cle
                               f.date_naiss.Text = naissance
                               f.t_rang.Text = "1"
                               Return Nothing
                           End Function)
        ClicJusquAuBout(f.BRetour)
        RetourALaFiche()
        Dim avant As Integer = Journal().Length
        ClicJusquAuBout(Fenetre("frmfpatient").Controls.Find("bADR", True)(0))
        AttendreQue("les droits", Function() Journal().IndexOf("Message « Droits (ADR) »", avant) >= 0)
        Return Journal().Substring(Journal().IndexOf("Message « Droits (ADR) »", avant))
    End Function

    ' L'écran des prescriptions du patient ouvert, puis Prescriptions > ePrescriptions, le numéro et
    ' Ouvrir : rend « nombre de lignes|CIP|posologie » de la première ligne de l'ordonnance en cours.
    Public Function OuvrirEPrescription(ByVal numero As String) As String
        Ecran(300, "FrmOrdonnance")
        MenuINS("EPrescriptionsToolStripMenuItem")
        Dim d As Form = Dialogue("ePrescription")
        SurLeFil("le numéro", Function()
                                  d.Controls.OfType(Of TextBox)().First().Text = numero
                                  Return Nothing
                              End Function)
        Bouton(d, "Ouvrir")
        AttendreQue("l'ePrescription", Function() Not d.Visible)
        Return CStr(SurLeFil("l'ordonnance", Function()
                                                 With BBasFrmOrdonnance.OrdonnanceEnCours
                                                     Return .NbMedicament & "|" & .Medicament(0).CIP & "|" & .Medicament(0).Posologie.LibellePosologie
                                                 End With
                                             End Function))
    End Function

    ' Une ePrescription d'un dispositif de ce libellé, dont une modification ajoute une seconde ligne
    ' de dispositif, chargée comme l'ouvre l'écran des prescriptions : rend « nombre de lignes », puis
    ' « libellé|ajoutée » de chaque ligne.
    Public Function EPrescriptionAvecDispositifAjoute(ByVal prescrit As String, ByVal ajoute As String) As String
        Return CStr(SurLeFil("l'ePrescription", Function()
                                                    Dim info As New Teleservices.ePrescriptionService.INFOPRESCRIPTION_SE_ARCONSEPRESCR With {.PRESCRIPTION = New Teleservices.ePrescriptionService.PRESCRIPTION_SE_CREEREPRESCR With {.NbLignes = 1, .CONTENUPRESCRIPTION = New Teleservices.ePrescriptionService.CONTENUEPRESCRIPTION With {.LIGDISPOSITIFMEDICAL = {New Teleservices.ePrescriptionService.LIGDISPOSITIFMEDICAL_SE_CREEREPRESCR With {.NumLigne = 1, .LibelleLPPLibre = prescrit}}}}}
                                                    Dim ligne As New Teleservices.ePrescriptionService.LIGMODIFICATION_SE_ARCONSEPRESCR With {.LIGDISPOSITIFMEDICAL = New Teleservices.ePrescriptionService.LIGDISPOSITIFMEDICAL_SE_CREEREPRESCR With {.Id = 2, .LibelleLPPLibre = ajoute}}
                                                    Dim modifications() As Teleservices.ePrescriptionService.INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF = {New Teleservices.ePrescriptionService.INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF With {.EXECUTANT = New Teleservices.ePrescriptionService.EXECUTANT_SE_CREEREPRESCR, .MODIFICATION = {New Teleservices.ePrescriptionService.MODIFICATION_SE_ARCONSEPRESCR With {.LIGMODIFICATION = {ligne}}}}}
                                                    Dim executions() As Teleservices.ePrescriptionService.INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC = {}
                                                    Dim o As TypeOrdonnance = BBasFrmOrdonnance.chargerEPrescription(info, modifications, executions)
                                                    Dim r As String = CStr(o.NbMedicament)
                                                    For i As Integer = 0 To o.NbMedicament - 1
                                                        r &= "|" & o.Medicament(i).LibellePublicMed & "|" & o.Medicament(i).ligneAjoutee
                                                    Next
                                                    Return r
                                                End Function))
    End Function

    ' Un dossier fait à l'écran, une ordonnance des premiers médicaments cherchés, Imprimer avec
    ' consentement ; puis de l'accueil Recherche de ePrescriptions, le numéro imprimé et Ouvrir. Rend
    ' le texte du PDF et « nombre de lignes|Imprimer permis|CIP|CIP » de l'écran ouvert.
    Public Function EPrescriptionImprimeePuisRetrouvee(ByVal nom As String, ByVal prenom As String, ByVal naissance As String, ByVal medicaments As String()) As String()
        SurLeFil("l'accueil", Function() AppelMenu(112))
        AttendreQue("l'accueil", Function() FenetreActive() = "frmmenu")
        CreerPuisRetrouverPatient(nom, prenom, naissance)
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Dim f As FrmOrdonnance = Ecran(300, "FrmOrdonnance")
        For Each m As String In medicaments
            SurLeFil("recherche", Function() Fixer(f.TNom, m))
            AttendreQue("la liste des médicaments", Function() f.lnom.Items.Count > 0 AndAlso Not BBasFrmOrdonnance.FlgRechercheEnCours AndAlso f.lnom.GetItemText(f.lnom.Items(0)).StartsWith(m))
            SurLeFil("le médicament", Function() Touche(f.TNom, Keys.Enter))
            Posologie()
        Next
        Dim avant As HashSet(Of String) = PdfsImprimes()
        ClicJusquAuBout(f.BImprimer)
        Dim r(1) As String
        r(0) = PdfNouveau(avant, prenom, "de l'ordonnance")
        Dim numero As String = Text.RegularExpressions.Regex.Match(r(0), "e-prescription N\D*(\d{18})").Groups(1).Value
        If numero = "" Then Return r
        SurLeFil("l'accueil", Function() AppelMenu(112))
        AttendreQue("l'accueil", Function() FenetreActive() = "frmmenu")
        MenuINS("RechercheDeEPrescriptionsToolStripMenuItem")
        Dim d As Teleservices.frmRechercheEPrescription = Dialogue("Recherche d'ePrescriptions")
        AttendreQue("le numéro " & numero & " dans la liste", Function()
                                                                   d.lbPrescriptions.SelectedIndex = Array.FindIndex(d.lbPrescriptions.Items.Cast(Of Object)().ToArray(), Function(o) o.ToString().EndsWith(numero))
                                                                   Return d.lbPrescriptions.SelectedIndex >= 0
                                                               End Function)
        Bouton(d, "Ouvrir")
        AttendreQue("l'écran des prescriptions", Function() Not d.Visible AndAlso FenetreActive() = "FrmOrdonnance" AndAlso Fenetre("FrmOrdonnance").Controls.Find("tout", False).All(Function(t) t.Visible))
        f = Fenetre("FrmOrdonnance")
        r(1) = CStr(SurLeFil("l'ordonnance", Function()
                                                 With BBasFrmOrdonnance.OrdonnanceEnCours
                                                     Return .NbMedicament & "|" & f.BImprimer.Enabled & If(.NbMedicament > 1, "|" & .Medicament(0).CIP & "|" & .Medicament(1).CIP, "")
                                                 End With
                                             End Function))
        Return r
    End Function

    ' Un article de menu de la fenêtre principale, cliqué sur le fil des fenêtres.
    Private Sub MenuINS(ByVal article As String)
        Dim mdi As Object = Fenetre("FrmMdi")
        Noter("Menu " & article)
        Dim item As Object = mdi.GetType().GetProperty(article, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(mdi)
        mdi.BeginInvoke(New MethodInvoker(Sub()
                                              Try
                                                  GetType(ToolStripItem).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(item, New Object() {EventArgs.Empty})
                                              Catch ex As Exception
                                                  Noter("Menu " & article & " : " & ex.ToString())
                                              End Try
                                          End Sub))
    End Sub

    ' La fenêtre visible de ce titre, attendue.
    Private Function Dialogue(ByVal titre As String) As Form
        Dim f As Form = Nothing
        AttendreQue("la fenêtre « " & titre & " »", Function()
                                                       For Each g As Form In Application.OpenForms
                                                           If g.Text = titre And g.Visible Then f = g
                                                       Next
                                                       Return f IsNot Nothing
                                                   End Function)
        Return f
    End Function

    Private Sub Bouton(ByVal f As Form, ByVal texte As String)
        Dim boutons As New List(Of Control)
        TousLesBoutons(f, boutons)
        Noter("Clic sur " & texte & " de « " & f.Text & " »")
        SurLeFil("clic sur " & texte, Function() Cliquer(boutons.Where(Function(b) b.Text = texte)))
    End Sub

End Class

''' <summary>
''' Pro Santé Connect au démarrage de Teltarex, Pro Santé Connect et Sesam Vitale activés, la session
''' précédente celle du médecin 200 : à l'écran du code de la carte CPS, le logo des conditions puis
''' le bouton Pro Santé Connect donnent leur adresse au bureau (un xdg-open qui la note), et
''' l'adresse d'identification est suivie comme le navigateur la suivrait, sur le service remplaçant
''' stubs/ServeurPSC (que test.sh lance).
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class ProSanteConnectTests

    ' Les deux boutons sont entiers dans l'écran ; Teltarex s'ouvre sur le médecin que nomme le
    ' jeton (100, connu par son RPPS), dont la fiche garde le sub ; à la fin du programme,
    ' l'adresse de déconnexion va au bureau.
    <Test>
    Public Sub IdentificationAuDemarrage()
        Bureau.Ecouter()
        ' Le navigateur : l'adresse d'identification notée, suivie jusqu'au retour chez Teltarex.
        Dim navigateur As New Thread(Sub()
                                         Dim limite As Date = Now.AddMinutes(4)
                                         Do Until Now > limite
                                             Dim adresse As String = Array.Find(Bureau.Ouvertures(0), Function(l) l.Contains("/auth?"))
                                             If adresse IsNot Nothing Then
                                                 Call New Net.WebClient().DownloadString(adresse)
                                                 Exit Do
                                             End If
                                             Thread.Sleep(200)
                                         Loop
                                     End Sub) With {.IsBackground = True}
        navigateur.Start()
        Dim p As Pilote = Pilote.JusquALAccueil(200, parPSC:=True)
        Assert.That(p.Journal(), Does.Contain("btCGU_PSC entier").And.Contain("btPSC entier"))
        Assert.That(p.MedecinEtSubPSC(), [Is].EqualTo("100|3f9c07a2e1"), p.Journal())
        Dim ouvertes() As String = Bureau.Ouvertures(3)
        Assert.That(ouvertes(0), [Is].EqualTo("https://editeur.example/PSC/CGU_teltarex.pdf"))
        Assert.That(ouvertes(1), Does.StartWith("http://127.0.0.1:18034/auth?response_type=code&"))
        Assert.That(ouvertes, Has.Length.EqualTo(3).And.Contains("http://127.0.0.1:18034/logout"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Lancer, Pro Santé Connect et Sesam Vitale activés (Teltarex.ini), le médecin 100 connu par
    ' son RPPS (numidentification, que la lecture de sa carte écrit) ; la minuterie clique, à
    ' l'écran du code de la carte, le logo des conditions puis le bouton Pro Santé Connect.
    Public Sub LancerParPSC()
        Dim ini As String = Path.Combine(Dossier(), "Teltarex.ini")
        File.WriteAllText(ini, File.ReadAllText(ini).Replace("validation_ssv=0", "validation_ssv=1") & "[logiciel]" & vbCrLf & "PSC=1" & vbCrLf)
        Dim db As DAO.Database = Teleservices.UpgradeSupport.DAODBEngine_definst.OpenDatabase(Path.Combine(Dossier(), "altybase", "basecom.mdb"))
        Dim q As DAO.QueryDef = db.CreateQueryDef("", "PARAMETERS pNum Long, pRpps Text; UPDATE medecin_base SET numidentification = pRpps WHERE num = pNum")
        q.Parameters("pNum").Value = 100
        q.Parameters("pRpps").Value = "997000000011"
        q.Execute()
        db.Close()
        Dim boutons() As String = {"btCGU_PSC", "btPSC"}
        Dim n As Integer = 0
        Lancer(Function()
                   Dim f As Form = Ouverte("frmcodecps")
                   If f Is Nothing Then Return False
                   If n < 2 And enCours.Count = 0 Then
                       Dim b As Control = f.Controls.Find(boutons(n), True)(0)
                       Noter("Code de la carte : " & boutons(n) & If(f.ClientRectangle.Contains(b.Bounds), " entier", " coupé"))
                       Cliquer({b})
                       n += 1
                   End If
                   Return True
               End Function)
    End Sub

    ' « médecin ouvert|sub de sa fiche » ; puis FermePSC, que la fin du programme appelle (Quitter :
    ' FinPgm, qui finirait ici le processus des tests).
    Public Function MedecinEtSubPSC() As String
        Return CStr(SurLeFil("le médecin", Function()
                                               Dim rs As DAO.Recordset = basSQL.SelEnrNum(BasCommun.db_com, "medecin_base", NumMedecinSaisie)
                                               Dim r As String = NumMedecinSaisie & "|" & CStr(rs.Fields("subPSC").Value)
                                               rs.Close()
                                               communTeltarex.FermePSC()
                                               Return r
                                           End Function))
    End Function

End Class
