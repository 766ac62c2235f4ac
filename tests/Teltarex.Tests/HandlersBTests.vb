Option Strict Off

''' <summary>
''' Les écrans des médecins, de la recherche multicritère et de la réparation des bases, utilisés
''' par leurs contrôles dans Teltarex que le Pilote mène jusqu'à l'accueil ; chaque écran est
''' ouvert par l'aiguillage (appel_frm_menu), comme ses menus le font. Chaque attente a sa limite
''' et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class HandlersBTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' La fiche du médecin 100 déverrouillée, son nom, son prénom et sa caisse tapés, Enregistrer ;
    ' la fiche relue par l'écran rouvert et dans la base.
    <Test, Order(1)>
    Public Sub MedecinEnregistrePuisRelu()
        Dim r() As String = p.MedecinEnregistre("MARTIN", "Paul", "691")
        Assert.That(r(0), [Is].EqualTo("MARTIN|Paul|691"), p.Journal())
        Assert.That(r(1), [Is].EqualTo("MARTIN|Paul|691"), p.Journal())
    End Sub

    ' Un critère d'état civil (sexe féminin) enregistré sous un nom, choisi dans la question, puis
    ' « Les réponses » : les patientes seules sont trouvées.
    <Test, Order(2)>
    Public Sub RechercheTrouveLesPatientes()
        Dim r() As String = p.RechercheFemmes({"RECHERCHE|Marie|2", "RECHERCHE|Julie|2", "RECHERCHE|Paul|1"})
        Assert.That(r(1), Does.Contain("RECHERCHE Marie").And.Contain("RECHERCHE Julie").And.Not.Contain("RECHERCHE Paul"), p.Journal())
        Assert.That(r(0), [Is].EqualTo("2"), p.Journal())
    End Sub

    ' Une base des patients abîmée (un nom entouré de blancs, la consultation d'un patient absent) :
    ' le chaînage reconstruit la base, répare le nom, recrée le patient et garde l'ancienne en .old.
    <Test, Order(7)>
    Public Sub ChainageRepareUneBaseAbimee()
        Dim r() As String = p.ChainageBaseAbimee("  BLANC  ", 987654)
        Assert.That(r(0), [Is].EqualTo("BLANC"), p.Journal())
        Assert.That(r(1), [Is].EqualTo("@Patient récupéré"), p.Journal())
        Assert.That(r(2), Does.Contain("Champ nom avec des blancs"), p.Journal())
        Assert.That(File.Exists(r(3)), [Is].True, r(3))
    End Sub

    ' Le second médecin (200, de la démonstration) renommé, la fiche déverrouillée : « < » montre le second médecin,
    ' « >> » le premier (l'enregistrement fait avant de changer ne reprend pas l'ancien choix).
    <Test, Order(3)>
    Public Sub NavigationEntreMedecins()
        Dim r() As String = p.NavigationMedecins("SECOND")
        Assert.That(r(0), [Is].EqualTo("200|SECOND"), p.Journal())
        Assert.That(r(1), Does.StartWith("100|"), p.Journal())
    End Sub

    ' Le nom de la question tapé dans sa liste, le critère « Femmes » choisi, Enregistrer : la
    ' question est dans la base sous ce nom.
    <Test, Order(4)>
    Public Sub QuestionEnregistreeSousSonNom()
        Dim r As String = p.QuestionEnregistree("Question des femmes", "Femmes")
        Assert.That(r, Does.StartWith(Teleservices.StringUtil.sep0 & "0" & Teleservices.StringUtil.sep0), p.Journal())
    End Sub

    ' L'onglet Consultation choisi : la page de l'état civil n'est plus montrée par-dessus.
    <Test, Order(5)>
    Public Sub OngletMontreSaSeulePage()
        Assert.That(p.PagesVisiblesApres(2), [Is].EqualTo("2"), p.Journal())
    End Sub

    ' Les bases cochées la dernière fois (Teltarex.ini) le sont de nouveau à l'ouverture de la
    ' réparation.
    <Test, Order(6)>
    Public Sub ReparationRetrouveSesBases()
        Assert.That(p.BasesCochees(), [Is].EqualTo("5"), p.Journal())
    End Sub

    ' La consultation séparatrice (1), faite sous une fiche de médecin qui porte le numéro national
    ' du médecin connecté : son effacement reste refusé.
    <Test, Order(0)>
    Public Sub ConsultationSeparatriceNonEffacable()
        Assert.That(p.EffacementPermis(1), [Is].EqualTo("False"), p.Journal())
    End Sub

    ' La fiche du médecin déverrouillée, une convention sans zone tarifaire dans la base choisie :
    ' la liste des zones reste vide, sans erreur.
    <Test, Order(8)>
    Public Sub ConventionSansZoneTarifaire()
        Assert.That(p.ZonesDeLaConvention(), [Is].EqualTo("0|-1"), p.Journal())
    End Sub

End Class

''' <summary>
''' Ce que le Pilote fait sur ces écrans, dans le domaine du programme, sur son fil des fenêtres.
''' </summary>
Partial Public Class Pilote

    ' Un dossier ouvert, rend la réponse de ctrl_efface_consult pour la consultation n, la fiche du
    ' médecin qui l'a faite portant le numéro national du médecin connecté.
    Public Function EffacementPermis(ByVal n As Integer) As String
        CreerPuisRetrouverPatient("EFFACEMENT", "Paul", "01/02/1970", True)
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        RepondreAuxMessages()
        Return CStr(SurLeFil("contrôle de l'effacement", Function()
                                                          Dim rs As DAO.Recordset = basSQL.SqlSelect(BasCommun.db_consult, "consult_data", "where num = " & n)
                                                          Dim numMed As Integer = CInt(rs.Fields("num_medecin").Value)
                                                          rs.Close()
                                                          basSQL.SqlInit()
                                                          basSQL.SqlAjout("NumIdentification", BasCommun.Medecin.num_identification_national & BasCommun.Medecin.cle_num_identification_national)
                                                          basSQL.SqlUpdate(BasCommun.db_com, "medecin_base", "where num = " & numMed)
                                                          Return communTeltarex.ctrl_efface_consult(n)
                                                      End Function))
    End Function

    ' Rend « nom|prénom|caisse » lus dans la base puis à l'écran rouvert.
    Public Function MedecinEnregistre(ByVal nom As String, ByVal prenom As String, ByVal caisse As String) As String()
        RepondreAuxMessages()
        Dim f As frmdefmedecin = Ecran(100, "frmdefmedecin")
        SurLeFil("fiche du médecin", Function()
                                         f.nom.Text = nom
                                         f.prenom.Text = prenom
                                         f.TCaisse.Text = caisse
                                         Return Nothing
                                     End Function)
        Deverrouiller(f.protection)
        ClicJusquAuBout(f.enregistre)
        Dim base As String = SurLeFil("relecture", Function()
                                                       Dim rs As DAO.Recordset = basSQL.SqlSelect(BasCommun.db_com, "medecin_base", "num = 100")
                                                       Return rs.Fields("nom").Value & "|" & rs.Fields("prenom").Value & "|" & rs.Fields("caisse_PS").Value
                                                   End Function)
        SurLeFil("retour", Function() AppelMenu(112))
        AttendreQue("l'accueil", Function() FenetreActive() = "frmmenu")
        f = Ecran(100, "frmdefmedecin")
        Return {base, SurLeFil("écran", Function() f.nom.Text & "|" & f.prenom.Text & "|" & f.TCaisse.Text)}
    End Function

    ' Les patients « nom|prénom|sexe » écrits dans la base ; onglet « Etat Civil » : le critère
    ' « Femmes » enregistré ; onglet de la question : les réponses. Rend le nombre affiché et le
    ' texte des réponses.
    Public Function RechercheFemmes(ByVal patients() As String) As String()
        RepondreAuxMessages()
        SurLeFil("patients", Function()
                                 For Each pat As String In patients
                                     Dim c() As String = pat.Split("|"c)
                                     basSQL.SqlInit()
                                     basSQL.SqlAjout("nom", c(0))
                                     basSQL.SqlAjout("prenom", c(1))
                                     basSQL.SqlAjout("sexe", CShort(c(2)))
                                     basSQL.SqlAjout("annule", False)
                                     basSQL.SqlAjout("num_medecin", BasCommun.Medecin.NumMedecin)
                                     basSQL.SqlInsert(BasCommun.db_pat, "patient_data")
                                 Next
                                 Return Nothing
                             End Function)
        Dim f As frmrecherche = Ecran(111, "frmrecherche")
        SurLeFil("critère", Function()
                                f.onglet.SelectedIndex = 1
                                f.nom(1).Text = "Femmes"
                                f.sexe(1).Checked = False
                                f.sexe(2).Checked = True
                                Return Nothing
                            End Function)
        ClicJusquAuBout(f.enregistre)
        Noter("Critère choisi : " & SurLeFil("question", Function()
                                                              f.onglet.SelectedIndex = 0
                                                              f.critere(1).SelectedIndex = f.critere(1).FindStringExact("Femmes")
                                                              Return f.critere(1).Text
                                                          End Function))
        ClicJusquAuBout(f.b_recherche)
        Return SurLeFil("réponses", Function() New String() {f.lab_nb_pat.Text, f.texte.Text})
    End Function

    ' Un patient au nom entouré de blancs et une consultation d'un numéro de patient absent, puis
    ' « Base patient » cochée et « Chaînage ». Rend, lus dans la base reconstruite, le nom du
    ' patient et celui du patient recréé, puis les avertissements et le nom de la base gardée.
    Public Function ChainageBaseAbimee(ByVal nom As String, ByVal numAbsent As Integer) As String()
        RepondreAuxMessages()
        Dim num As Integer = SurLeFil("base abîmée", Function()
                                                         basSQL.SqlInit()
                                                         basSQL.SqlAjout("num_patient", numAbsent)
                                                         basSQL.SqlAjout("num_medecin", BasCommun.Medecin.NumMedecin)
                                                         basSQL.SqlAjout("nom", "Consultation")
                                                         basSQL.SqlInsert(BasCommun.db_consult, "consult_data")
                                                         basSQL.SqlInit()
                                                         basSQL.SqlAjout("nom", nom)
                                                         basSQL.SqlAjout("prenom", "Anne")
                                                         basSQL.SqlAjout("sexe", 2S)
                                                         basSQL.SqlAjout("annule", False)
                                                         basSQL.SqlAjout("num_medecin", BasCommun.Medecin.NumMedecin)
                                                         Return basSQL.SqlInsert(BasCommun.db_pat, "patient_data")
                                                     End Function)
        Dim f As frmreparation = Ecran(102, "frmreparation")
        SurLeFil("base patient", Function()
                                     f.r_base(0).Checked = True
                                     Return Nothing
                                 End Function)
        ClicJusquAuBout(f.BChainage, 300)
        ' La base reconstruite relue dans une copie du fichier : des bases ouvertes au démarrage et
        ' jamais refermées tiennent encore l'ancien fichier sous son nom.
        Dim copie As String = Path.Combine(Path.GetTempPath(), "chainage_" & Guid.NewGuid().ToString("N") & ".mdb")
        File.Copy(CheminLocal(SurLeFil("nom de la base", Function() BasCommun.NomCompletBasePat)), copie)
        Return SurLeFil("relecture", Function()
                                         Noter("Réparation : " & f.TMessage.Text)
                                         Dim db As DAO.Database = Nothing
                                         Teleservices.BaseUtil.OuvertureBase(db, copie)
                                         Dim lu() As String = {NomPatient(db, num), NomPatient(db, numAbsent), f.T_warning.Text,
                                                               CheminLocal(Left(BasCommun.NomCompletBasePat, Len(BasCommun.NomCompletBasePat) - 3) & "old")}
                                         db.Close()
                                         Return lu
                                     End Function)
    End Function

    ' Le médecin 200 renommé ; « < » puis « >> ». Rend « numéro|nom » affichés après
    ' chacun.
    Public Function NavigationMedecins(ByVal nom As String) As String()
        RepondreAuxMessages()
        SurLeFil("second médecin", Function()
                                       basSQL.SqlInit()
                                       basSQL.SqlAjout("nom", nom)
                                       basSQL.SqlUpdate(BasCommun.db_com, "medecin_base", "where num = 200", 0, False)
                                       Return Nothing
                                   End Function)
        Dim f As frmdefmedecin = Ecran(100, "frmdefmedecin")
        Deverrouiller(f.protection)
        ClicJusquAuBout(f.bouton_doc_precedent)
        Dim second As String = SurLeFil("second", Function() f.n_data & "|" & f.nom.Text)
        ClicJusquAuBout(f.bouton_doc_fin)
        Return {second, SurLeFil("premier", Function() f.n_data & "|" & f.nom.Text)}
    End Function

    ' Onglet de la question : son nom tapé dans CNom, le critère d'état civil choisi, Enregistrer.
    ' Rend le texte de la question lu dans la base ("" si elle n'y est pas).
    Public Function QuestionEnregistree(ByVal nom As String, ByVal critere As String) As String
        RepondreAuxMessages()
        Dim f As frmrecherche = Ecran(111, "frmrecherche")
        SurLeFil("question", Function()
                                 f.onglet.SelectedIndex = 0
                                 f.CNom.SelectedIndex = -1
                                 f.CNom.Text = nom
                                 f.critere(1).SelectedIndex = f.critere(1).FindStringExact(critere)
                                 Return Nothing
                             End Function)
        ClicJusquAuBout(f.enregistre)
        Return SurLeFil("relecture", Function()
                                         Dim rs As DAO.Recordset = basSQL.SqlSelect(BasCommun.db_com, "recherche_critere", "nom = '" & nom & "'")
                                         Return If(rs.EOF, "", CStr(rs.Fields("texte").Value))
                                     End Function)
    End Function

    ' L'onglet numéro choisi sur la recherche : les numéros des pages visibles.
    Public Function PagesVisiblesApres(ByVal onglet As Integer) As String
        Dim f As frmrecherche = Fenetre("frmrecherche")
        Return SurLeFil("onglet", Function()
                                      f.onglet.SelectedIndex = onglet
                                      Dim vues As New List(Of String)
                                      For i As Integer = 0 To f.onglet.TabCount - 1
                                          If CType(f.onglet.TabPages(i), Control).Visible Then vues.Add(CStr(i))
                                      Next
                                      Return String.Join(",", vues)
                                  End Function)
    End Function

    ' Teltarex.ini : base des consultations cochée, base des variables non ; la réparation
    ' ouverte. Rend les numéros des cases cochées parmi celles des consultations et des variables.
    Public Function BasesCochees() As String
        RepondreAuxMessages()
        SurLeFil("choix enregistré", Function()
                                         BasSysteme.EcritureFichierIni(True, "reparation", "base_consult")
                                         BasSysteme.EcritureFichierIni(False, "reparation", "base_var")
                                         Return Nothing
                                     End Function)
        Dim f As frmreparation = Ecran(102, "frmreparation")
        Return SurLeFil("cases", Function() If(f.r_base(5).Checked, "5", "") & If(f.r_base(7).Checked, "7", ""))
    End Function

    ' Les zones de la convention 3 (son numéro est sa place dans la liste) mises sous une autre le
    ' temps de la choisir. Rend « zones listées|zone choisie ».
    Public Function ZonesDeLaConvention() As String
        RepondreAuxMessages()
        Dim f As frmdefmedecin = Ecran(100, "frmdefmedecin")
        Deverrouiller(f.protection)
        Return CStr(SurLeFil("convention", Function()
                                               BasCommun.db_com.Execute("UPDATE ssv_zone_tarif_base SET code_convention = 99 WHERE code_convention = 3")
                                               Try
                                                   f.Cconvention.SelectedIndex = 3
                                                   Return f.ctarif.Items.Count & "|" & f.ctarif.SelectedIndex
                                               Finally
                                                   BasCommun.db_com.Execute("UPDATE ssv_zone_tarif_base SET code_convention = 3 WHERE code_convention = 99")
                                               End Try
                                           End Function))
    End Function

    ' ---------------------------------------------------------------- outils
    ' Regarder répond aux messages tant qu'une étape est en cours : 99 n'en est aucune, et les
    ' messages venus après l'accueil reçoivent aussi leur premier bouton.
    Private Sub RepondreAuxMessages()
        If etape = 0 Then etape = 99
    End Sub

    ' Une fonction sur le fil des fenêtres du programme, dans une limite de temps ; au-delà, échec
    ' avec le journal.
    Private Function SurLeFil(ByVal quoi As String, ByVal fonction As Func(Of Object), Optional ByVal secondes As Integer = 60) As Object
        Dim mdi As Form = Fenetre("FrmMdi")
        If mdi Is Nothing Then Throw New InvalidOperationException(quoi & " : Teltarex fermé" & vbLf & Journal())
        Dim r As IAsyncResult = mdi.BeginInvoke(fonction)
        If Not r.AsyncWaitHandle.WaitOne(secondes * 1000) Then Throw New TimeoutException(quoi & " : plus de " & secondes & " s" & vbLf & Journal())
        Return mdi.EndInvoke(r)
    End Function

    Private Sub AttendreQue(ByVal quoi As String, ByVal condition As Func(Of Boolean), Optional ByVal secondes As Integer = 60)
        Dim limite As Date = Now.AddSeconds(secondes)
        Do Until CBool(SurLeFil(quoi, Function() condition()))
            If Now > limite Or finMain Then Throw New TimeoutException(quoi & " : pas venu en " & secondes & " s" & vbLf & Journal())
            Thread.Sleep(200)
        Loop
    End Sub

    ' Posté sur le fil, comme un clic de menu : ses messages ne bloquent pas l'attente.
    Private Function AppelMenu(ByVal numero As Short) As Object
        Fenetre("FrmMdi").BeginInvoke(New MethodInvoker(Sub() basaltyse.appel_frm_menu(numero, True)))
        Return Nothing
    End Function

    ' L'écran d'un numéro, rendu quand il est la fenêtre active et que son contenu est affiché.
    Private Function Ecran(ByVal numero As Short, ByVal nom As String) As Form
        SurLeFil("menu " & numero, Function() AppelMenu(numero))
        AttendreQue("l'écran " & nom, Function()
                                          Dim f As Form = Fenetre(nom)
                                          Return FenetreActive() = nom AndAlso f.Controls.Find("tout", False).All(Function(t) t.Visible)
                                      End Function)
        Return Fenetre(nom)
    End Function

    ' Un clic de la souris (Cliquer), attendu jusqu'à la fin de son code ; une exception échoue.
    Private Sub ClicJusquAuBout(ByVal b As Control, Optional ByVal secondes As Integer = 60)
        Dim n As Integer = nbErreurs
        Noter("Clic sur " & b.Name)
        SurLeFil("clic sur " & b.Name, Function() Cliquer({b}))
        AttendreQue("la fin du clic sur " & b.Name, Function() Not enCours.Contains(b), secondes)
        If nbErreurs > n Then Throw New Exception("clic sur " & b.Name & vbLf & Journal())
    End Sub

    ' Le bouton de protection d'une fiche cliqué si elle est protégée. Aucun type de Teltarex dans
    ' les signatures : le Pilote est chargé avant le programme, pris dans le dossier d'installation.
    Private Sub Deverrouiller(ByVal protection As Control)
        If CInt(SurLeFil("protection", Function() CObj(protection).value)) <> 0 Then ClicJusquAuBout(protection.Controls.Find("btFermer", True)(0))
    End Sub

    Private Shared Function NomPatient(ByVal db As DAO.Database, ByVal num As Integer) As String
        Dim rs As DAO.Recordset = basSQL.SqlSelect(db, "patient_data", "num = " & num)
        If rs.EOF Then Return "(pas de patient " & num & ")"
        Return rs.Fields("nom").Value
    End Function

    ' Le chemin de ce système d'un nom Windows de C:\ (WIN_DRIVE_ROOT).
    Private Shared Function CheminLocal(ByVal nom As String) As String
        Return Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "c", nom.Substring(3).Replace("\", "/"))
    End Function

End Class
