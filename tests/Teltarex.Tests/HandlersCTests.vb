Option Strict Off

''' <summary>
''' L'écran de consultation, utilisé par ses contrôles dans Teltarex que le Pilote mène jusqu'à
''' l'accueil, pour un patient fait à l'écran ; l'écran est ouvert par l'aiguillage comme le fait
''' le menu Médical, Consultations. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class HandlersCTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' L'observation, la conclusion et le post-it tapés, la cotation choisie dans la liste (le
    ' montant la suit), Enregistrer : la consultation du jour du patient relue dans la base, le
    ' post-it toujours à l'écran.
    <Test, Order(1)>
    Public Sub ConsultationEnregistree()
        Dim r As String = p.ConsultationEnregistree("CONSULTE", "Luc", "Toux depuis trois jours", "Bronchite aigue", "C")
        Assert.That(r, Does.StartWith("Bronchite aigue|C|2500|").And.Contain("Toux depuis trois jours").And.EndWith("|Allergie"), p.Journal())
    End Sub

    ' Une nouvelle consultation : un code posé dans la liste des codes (Inser) et la conclusion
    ' font le titre enregistré ; la consultation précédente affichée puis la suivante, les codes
    ' et la conclusion sont relus du titre.
    <Test, Order(2)>
    Public Sub TitreFaitDesCodesEtDeLaConclusion()
        Dim r() As String = p.ConsultationAvecCode("J20", "Angine")
        Assert.That(r(0), [Is].EqualTo("J20 - Angine"), p.Journal())
        Assert.That(r(1), [Is].EqualTo("J20|Angine"), p.Journal())
    End Sub

    ' La caisse du médecin tapée dans sa fiche, la gestion CCAM (préférence 41) cochée dans le
    ' paramétrage ; dans la consultation, « Liste CCAM » : un jeu créé (son nom, l'acte tapé dans
    ' la recherche), enregistré, OK ; la case CCAM cliquée, le jeu choisi (le montant le suit),
    ' Enregistrer : la cotation CCAM relue dans la base.
    <Test, Order(3)>
    Public Sub ActeCCAMChoisi()
        Assert.That(p.ActeCCAMChoisi("751", "ECG", "DEQP003"), [Is].EqualTo("ECG|True|1426"), p.Journal())
    End Sub

    ' Antériorité (la courbe fermée par OK), Protocoles, puis Retour des protocoles : la
    ' consultation revient à l'écran.
    <Test, Order(4)>
    Public Sub RetourDesProtocolesApresAnteriorite()
        Assert.That(p.RetourDesProtocoles(), [Is].EqualTo("frmconsult"), p.Journal())
    End Sub

    ' Le poids tapé au mini protocole, Enregistrer : le patient relu a sa ligne de poids (le dossier
    ' rouvert avait une date de prescription « // », et CriterePatient arrêtait le programme).
    <Test, Order(5)>
    Public Sub PoidsDuMiniProtocoleEnregistre()
        Assert.That(p.PoidsEnregistre("80"), Does.Contain("Poids = 80Kg"), p.Journal())
    End Sub

    ' Le jeu CCAM du test 3 rouvert dans « Liste CCAM » et enregistré sans changement : les deux
    ' codes du supplément de charges de son acte, relus dans son détail, sont ceux d'avant.
    <Test, Order(6)>
    Public Sub JeuCCAMReenregistreGardeLeSupplement()
        Dim r() As String = p.JeuCCAMReenregistre("ECG")
        Dim supplement As Func(Of String, String) = Function(d)
                                                        Dim champs() As String = d.Split(ChrW(2))
                                                        Dim i As Integer = Array.IndexOf(champs, "DEQP003")
                                                        Return If(i < 0, "pas d'acte", champs(i + 11) & "|" & champs(i + 12))
                                                    End Function
        Assert.That(supplement(r(1)), [Is].EqualTo(supplement(r(0))), r(0) & vbLf & r(1))
    End Sub

    ' La recherche d'actes, DEQP003 tapé (l'acte du référentiel et celui hors cabinet) : la
    ' seconde ligne choisie, puis Maj+Haut ; les deux lignes sont retenues.
    <Test, Order(7)>
    Public Sub ActesChoisisEnRemontant()
        Assert.That(p.ActesChoisisEnRemontant("DEQP003"), [Is].EqualTo("0|1"), p.Journal())
    End Sub

    ' Le jeu CCAM du test 3 rouvert dans « Liste CCAM » : le code d'exonération 3 sur la ligne de
    ' son acte est accepté.
    <Test, Order(8)>
    Public Sub CodeExonerationAccepte()
        Assert.That(p.CodeExonerationAccepte("ECG", "3"), [Is].EqualTo("True"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend la réponse du contrôle du code d'exonération sur la première ligne du jeu, puis ferme la
    ' liste CCAM.
    Public Function CodeExonerationAccepte(ByVal jeu As String, ByVal code As String) As String
        RepondreAuxMessages()
        Dim f As frmconsult = Ecran(204, "frmconsult")
        SurLeFil("clic sur b_nomenCCAM", Function() Cliquer({f.b_nomenCCAM}))
        AttendreQue("la liste CCAM", Function() Fenetre("frmNomenCCAM") IsNot Nothing AndAlso Fenetre("frmNomenCCAM").Visible AndAlso Not basnomen_frm.protect)
        Dim l As frmNomenCCAM = Fenetre("frmNomenCCAM")
        Dim lu As String = CStr(SurLeFil("code d'exonération", Function()
                                                                   For i As Integer = 0 To l.Cnom.Items.Count - 1
                                                                       If l.Cnom.GetItemText(l.Cnom.Items(i)) = jeu Then l.Cnom.SelectedIndex = i
                                                                   Next
                                                                   Return ssv_ecrans.ctrl_exo(1, code)
                                                               End Function))
        ClicJusquAuBout(l.ok)
        AttendreQue("le retour de la liste CCAM", Function() Not enCours.Contains(f.b_nomenCCAM))
        Return lu
    End Function

    ' La recherche d'actes ouverte comme le fait « Ajouter » de la liste CCAM, l'acte tapé. Rend
    ' les lignes retenues, puis la referme.
    Public Function ActesChoisisEnRemontant(ByVal acte As String) As String
        RepondreAuxMessages()
        Fenetre("FrmMdi").BeginInvoke(New MethodInvoker(Sub() bascommun_frm.AffichageFrm(Global.Teltarex.My.MyProject.Forms.frmractes, Nothing, False)))
        AttendreQue("la recherche d'actes", Function() Ouverte("frmractes") IsNot Nothing)
        Dim r As frmractes = Fenetre("frmractes")
        SurLeFil("acte tapé", Function()
                                  r.tacte.Text = acte
                                  GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(r.tacte, New Object() {New KeyEventArgs(Keys.D3)})
                                  Return Nothing
                              End Function)
        AttendreQue("les actes trouvés", Function() r.Gridresults.Rows = 2)
        Dim lu As String = CStr(SurLeFil("sélection", Function()
                                                          r.Gridresults.Row = 1
                                                          Touche(r.Gridresults, Keys.Up Or Keys.Shift)
                                                          Return String.Join("|", r.actes_select, 1, r.actes_select.Length - 1)
                                                      End Function))
        SurLeFil("fermeture", Function()
                                  r.Hide()
                                  Return Nothing
                              End Function)
        AttendreQue("la fin de la recherche", Function() Ouverte("frmractes") Is Nothing)
        Return lu
    End Function

    ' Rend « titre|cotation|montant en centimes|texte » de la consultation enregistrée, puis le post-it affiché.
    Public Function ConsultationEnregistree(ByVal nom As String, ByVal prenom As String, ByVal observation As String, ByVal conclusion As String, ByVal cotation As String) As String
        CreerPuisRetrouverPatient(nom, prenom, "03/04/1980")
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Dim f As frmconsult = Ecran(204, "frmconsult")
        SurLeFil("saisie", Function()
                               f.observation.Text = observation
                               f.diagnostics.Text = conclusion
                               f.post_it.Text = "Allergie"
                               For i As Integer = 0 To f.cnomenclature.Items.Count - 1
                                   If f.cnomenclature.GetItemText(f.cnomenclature.Items(i)).StartsWith(cotation & " ") Then f.cnomenclature.SelectedIndex = i
                               Next
                               Return Nothing
                           End Function)
        ClicJusquAuBout(f.enregistre)
        Return SurLeFil("relecture", Function()
                                         Dim rs As DAO.Recordset = basSQL.SqlSelect(BasCommun.db_consult, "consult_data", "num = " & f.n_data)
                                         Return rs.Fields("nom").Value & "|" & rs.Fields("nomenclature").Value & "|" & rs.Fields("montant").Value & "|" & rs.Fields("texte").Value & "|" & f.post_it.Text
                                     End Function)
    End Function

    ' Ajouter, le code et la conclusion, Enregistrer ; rend le titre lu dans la base, puis
    ' « codes|conclusion » de l'écran après « précédente » et « suivante ».
    Public Function ConsultationAvecCode(ByVal code As String, ByVal conclusion As String) As String()
        Dim f As frmconsult = Fenetre("frmconsult")
        Dim avant As Integer = SurLeFil("consultation", Function() f.n_data)
        ClicJusquAuBout(f.ajoute)
        AttendreQue("la nouvelle consultation", Function() f.n_data > avant)
        SurLeFil("code", Function()
                             f.b_code.Text = code
                             GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.lcode, New Object() {New KeyEventArgs(Keys.Insert)})
                             f.diagnostics.Text = conclusion
                             Return Nothing
                         End Function)
        ClicJusquAuBout(f.enregistre)
        Dim n As Integer = SurLeFil("numéro", Function() f.n_data)
        Dim titre As String = SurLeFil("titre", Function() basSQL.SqlSelect(BasCommun.db_consult, "consult_data", "num = " & n).Fields("nom").Value)
        ClicJusquAuBout(f.bouton_doc_precedent)
        ClicJusquAuBout(f.bouton_doc_suivant)
        Return {titre, SurLeFil("écran", Function() If(f.n_data = n, "", "consultation " & f.n_data & " ") & String.Join(",", f.lcode.Items.Cast(Of Object).Select(Function(o) f.lcode.GetItemText(o))) & "|" & f.diagnostics.Text)}
    End Function

    ' Rend le nom de l'écran actif au retour des protocoles.
    Public Function RetourDesProtocoles() As String
        Dim f As frmconsult = Fenetre("frmconsult")
        SurLeFil("clic sur Anteriorite", Function() Cliquer({f.Anteriorite}))
        AttendreQue("la courbe", Function() Fenetre("frmcourbe1") IsNot Nothing AndAlso Fenetre("frmcourbe1").Visible)
        ClicJusquAuBout(CType(Fenetre("frmcourbe1"), frmcourbe1).ok)
        AttendreQue("la fin d'Antériorité", Function() Not enCours.Contains(f.Anteriorite))
        ClicJusquAuBout(f.protocole)
        AttendreQue("les protocoles", Function() FenetreActive() = "frmmaquette")
        ClicJusquAuBout(CType(Fenetre("frmmaquette"), frmmaquette).retour)
        Return SurLeFil("écran actif", Function() FenetreActive())
    End Function

    ' Rend la ligne des critères du patient relu à l'enregistrement (InitPatientOrdo).
    Public Function PoidsEnregistre(ByVal poids As String) As String
        Dim f As frmconsult = Ecran(204, "frmconsult")
        SurLeFil("poids", Function()
                              f.v(0).Text = poids
                              Return Nothing
                          End Function)
        ClicJusquAuBout(f.enregistre)
        Return SurLeFil("critères", Function() BasCommun.patient.CriterePatient)
    End Function

    ' Rend le détail du jeu relu avant puis après son enregistrement dans « Liste CCAM ».
    Public Function JeuCCAMReenregistre(ByVal jeu As String) As String()
        RepondreAuxMessages()
        Dim f As frmconsult = Ecran(204, "frmconsult")
        SurLeFil("clic sur b_nomenCCAM", Function() Cliquer({f.b_nomenCCAM}))
        AttendreQue("la liste CCAM", Function() Fenetre("frmNomenCCAM") IsNot Nothing AndAlso Fenetre("frmNomenCCAM").Visible AndAlso Not basnomen_frm.protect)
        Dim l As frmNomenCCAM = Fenetre("frmNomenCCAM")
        Dim detail As Func(Of Object) = Function() CStr(basSQL.SelEnrNum(BasCommun.db_loc, "nomen_base", basnomen_frm.n_data).Fields("detail").Value)
        Dim avant As String = SurLeFil("jeu choisi", Function()
                                                         For i As Integer = 0 To l.Cnom.Items.Count - 1
                                                             If l.Cnom.GetItemText(l.Cnom.Items(i)) = jeu Then l.Cnom.SelectedIndex = i
                                                         Next
                                                         Return detail()
                                                     End Function)
        ClicJusquAuBout(l.enregistre)
        Dim apres As String = SurLeFil("relecture", detail)
        ClicJusquAuBout(l.ok)
        AttendreQue("le retour de la liste CCAM", Function() Not enCours.Contains(f.b_nomenCCAM))
        Return {avant, apres}
    End Function

    ' Rend « cotation|ccam|montant en centimes » de la consultation enregistrée.
    Public Function ActeCCAMChoisi(ByVal caisse As String, ByVal jeu As String, ByVal acte As String) As String
        RepondreAuxMessages()
        Dim m As frmdefmedecin = Ecran(100, "frmdefmedecin")
        SurLeFil("caisse", Function()
                               m.TCaisse.Text = caisse
                               Return Nothing
                           End Function)
        Deverrouiller(m.protection)
        ClicJusquAuBout(m.enregistre)
        Dim prm As Frmparametre = Ecran(101, "Frmparametre")
        SurLeFil("préférence CCAM", Function()
                                       prm.c(41).Checked = True
                                       Return Nothing
                                   End Function)
        ClicJusquAuBout(prm.enregistre)
        Dim f As frmconsult = Ecran(204, "frmconsult")
        Dim avant As Integer = SurLeFil("consultation", Function() f.n_data)
        ClicJusquAuBout(f.ajoute)
        AttendreQue("la nouvelle consultation", Function() f.n_data > avant)
        SurLeFil("clic sur b_nomenCCAM", Function() Cliquer({f.b_nomenCCAM}))
        AttendreQue("la liste CCAM", Function() Fenetre("frmNomenCCAM") IsNot Nothing AndAlso Fenetre("frmNomenCCAM").Visible AndAlso Not basnomen_frm.protect)
        Dim l As frmNomenCCAM = Fenetre("frmNomenCCAM")
        SurLeFil("clic sur ajoute", Function() Cliquer({l.ajoute}))
        Dim saisie As Form = Nothing
        AttendreQue("la saisie du nom du jeu", Function()
                                                   saisie = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(g) g.GetType() Is GetType(Form) AndAlso g.Visible)
                                                   Return saisie IsNot Nothing
                                               End Function)
        SurLeFil("nom du jeu", Function()
                                   saisie.Controls.OfType(Of TextBox).First().Text = jeu
                                   Return Cliquer({saisie.AcceptButton})
                               End Function)
        AttendreQue("la recherche d'actes", Function() Fenetre("frmractes") IsNot Nothing AndAlso Fenetre("frmractes").Visible)
        Dim r As frmractes = Fenetre("frmractes")
        SurLeFil("acte tapé", Function()
                                  r.tacte.Text = acte
                                  GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(r.tacte, New Object() {New KeyEventArgs(Keys.D3)})
                                  Return Nothing
                              End Function)
        AttendreQue("l'acte trouvé", Function() r.Gridresults.Rows > 0)
        ClicJusquAuBout(r.retour)
        AttendreQue("la fin de l'ajout du jeu", Function() Not enCours.Contains(l.ajoute))
        ClicJusquAuBout(l.enregistre)
        ClicJusquAuBout(l.ok)
        AttendreQue("le retour de la liste CCAM", Function() Not enCours.Contains(f.b_nomenCCAM))
        SurLeFil("jeu choisi", Function()
                                   GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.SSccam, New Object() {EventArgs.Empty})
                                   For i As Integer = 0 To f.cnomenCCAM.Items.Count - 1
                                       If f.cnomenCCAM.GetItemText(f.cnomenCCAM.Items(i)) = jeu Then f.cnomenCCAM.SelectedIndex = i
                                   Next
                                   Return Nothing
                               End Function)
        ClicJusquAuBout(f.enregistre)
        Return SurLeFil("relecture", Function()
                                         Dim rs As DAO.Recordset = basSQL.SqlSelect(BasCommun.db_consult, "consult_data", "num = " & f.n_data)
                                         Return rs.Fields("nomenclature").Value & "|" & rs.Fields("ccam").Value & "|" & rs.Fields("montant").Value
                                     End Function)
    End Function

End Class
