Option Strict Off

''' <summary>
''' Les droits du patient (conventions de sa complémentaire), sa feuille de soins électronique et
''' l'écran Sesam Vitale de l'accueil, dans Teltarex que le Pilote mène jusqu'à l'accueil, sans
''' lecteur de cartes. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class FseTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Dans les droits du patient, onglet AMC : une attestation papier, le n° de l'organisme d'un
    ' contrat que le démarrage inscrit (11111119) ; « Conventions » les liste, Fermer.
    <Test, Order(1)>
    Public Sub ConventionsDeLaComplementaire()
        Assert.That(p.ConventionsListees("MUTUEL", "Jean", "11111119"), [Is].EqualTo("11111119|2"), p.Journal())
    End Sub

    ' La consultation cotée C : sa feuille de soins a la ligne de l'acte et son montant ; « 100 %
    ' AMC » met le reste de l'acte à la mutuelle ; Retour rend la consultation à 25 €.
    <Test, Order(2)>
    Public Sub FeuilleDeSoinsDeLaCotation()
        Dim r() As String = p.FeuilleDeSoins("C")
        Assert.That(r(0), Does.StartWith(Today.ToString("dd/MM/yyyy") & "|C 1|25,00|25,00|"), p.Journal())
        Assert.That(r(1), [Is].EqualTo("25,00"), p.Journal())
        Assert.That(r(2), Does.StartWith("25,00"), p.Journal())
    End Sub

    ' Simulation Sesam Vitale (menu « ? »), puis le bouton « Sesam Vitale » de l'accueil : l'écran
    ' des feuilles de soins reste la fenêtre active et montre son contenu.
    <Test, Order(3)>
    Public Sub SesamVitaleDepuisLAccueil()
        Assert.That(p.SesamVitaleDepuisLAccueil(), [Is].EqualTo("frmcompta_fse|True"), p.Journal())
    End Sub

    ' La feuille de soins en maternité : la nature cochée, sa date saisie, la qualification « G »
    ' et l'entente préalable « 4 » choisies ; Retour rend la date à la consultation.
    <Test, Order(4)>
    Public Sub FeuilleDeSoinsEnMaternite()
        Assert.That(p.FeuilleEnMaternite("01/12/2026", "G"), [Is].EqualTo("True|O|01/12/2026|G|4|01/12/2026"), p.Journal())
    End Sub

    ' Retour arrière dans la formule AMC de la facture : la liste reste sans formule choisie, la
    ' feuille de soins reste utilisable et Retour rend la consultation.
    <Test, Order(5)>
    Public Sub RetourArriereDansLaFormuleAMC()
        Assert.That(p.FormuleAMCEffacee(), [Is].EqualTo("-1|True"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend « Retour permis|matfse|date|qualification|entente|date de maternité du patient ».
    Public Function FeuilleEnMaternite(ByVal jour As String, ByVal qualif As String) As String
        Dim c As frmconsult = Ecran(204, "frmconsult")
        SurLeFil("clic sur b_fse", Function() Cliquer({c.b_fse}))
        AttendreQue("la feuille de soins", Function() Ouverte("frmfse") IsNot Nothing AndAlso CObj(Fenetre("frmfse")).ss_fse.Visible)
        Dim f As frmfse = Fenetre("frmfse")
        Dim lu As String = SurLeFil("maternité", Function()
                                                   f.ss_fse.SelectedIndex = 1
                                                   GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f._nature_1, New Object() {EventArgs.Empty})
                                                   f.ddate(1).Text = jour
                                                   GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.ddate(1), New Object() {EventArgs.Empty})
                                                   For i As Integer = 0 To f.cqualificatif.Items.Count - 1
                                                       If f.cqualificatif.GetItemText(f.cqualificatif.Items(i)).StartsWith(qualif & " ") Then f.cqualificatif.SelectedIndex = i
                                                   Next
                                                   f.centente.SelectedIndex = 2
                                                   Return f.retour.Enabled & "|" & ZenveLio.Strfse.facfse.ident.matfse & "|" & ZenveLio.Strfse.facfse.ident.dateaccmat & "|" &
                                                          ZenveLio.Strfse.facfse.prest(1).qualifdep & "|" & ZenveLio.Strfse.facfse.prest(1).ep
                                               End Function)
        ClicJusquAuBout(f.retour)
        AttendreQue("le retour à la consultation", Function() Not enCours.Contains(c.b_fse))
        Return lu & "|" & SurLeFil("date du patient", Function() interface_generale_TransCAM.preferencesPatient.date_maternite)
    End Function

    ' Rend « formule choisie|Retour permis » après Retour arrière dans la formule AMC de la facture.
    Public Function FormuleAMCEffacee() As String
        Dim c As frmconsult = Ecran(204, "frmconsult")
        SurLeFil("clic sur b_fse", Function() Cliquer({c.b_fse}))
        AttendreQue("la feuille de soins", Function() Ouverte("frmfse") IsNot Nothing AndAlso CObj(Fenetre("frmfse")).ss_fse.Visible)
        Dim f As frmfse = Fenetre("frmfse")
        Dim lu As String = SurLeFil("retour arrière", Function()
                                                          f.ss_fse.SelectedIndex = 1
                                                          GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.CFormuleAMC, New Object() {New KeyEventArgs(Keys.Back)})
                                                          Return f.CFormuleAMC.SelectedIndex & "|" & f.retour.Enabled
                                                      End Function)
        ClicJusquAuBout(f.retour)
        AttendreQue("le retour à la consultation", Function() Not enCours.Contains(c.b_fse))
        Return lu
    End Function

    ' Rend « contrat|nombre de conventions listées ».
    Public Function ConventionsListees(ByVal nom As String, ByVal prenom As String, ByVal organisme As String) As String
        CreerPuisRetrouverPatient(nom, prenom, "01/02/1970")
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Dim fiche As Form = Fenetre("frmfpatient")
        Noter("Clic sur securite")
        SurLeFil("Sécu / Mutuelle", Function() fiche.BeginInvoke(New MethodInvoker(Sub() Cliquer(fiche.Controls.Find("securite", True)))))
        AttendreQue("l'écran des droits", Function() Ouverte("frmiris") IsNot Nothing)
        Dim f As Object = Fenetre("frmiris")
        SurLeFil("AMC", Function()
                            f.tabSesam.SelectedIndex = 2
                            For k As Integer = 0 To f.cpieceAMC.Items.Count - 1
                                If f.cpieceAMC.GetItemText(f.cpieceAMC.Items(k)) = "Attestation AMC papier" Then f.cpieceAMC.SelectedIndex = k
                            Next
                            f.t_ident_mutuelle.Text = organisme
                            Return Nothing
                        End Function)
        Noter("Clic sur bConv")
        SurLeFil("clic sur bConv", Function() Cliquer({f.bConv}))
        AttendreQue("les conventions", Function() Ouverte("fmajcomp") IsNot Nothing OrElse Not enCours.Contains(f.bConv))
        Dim m As Object = Fenetre("fmajcomp")
        If m Is Nothing Then Return "pas de conventions"
        Dim lu As String = SurLeFil("liste", Function() m.Text1.Text & "|" & m.ListView1.Items.Count)
        ClicJusquAuBout(m.Command2)
        AttendreQue("la fin des conventions", Function() Not enCours.Contains(f.bConv))
        ClicJusquAuBout(f.BRetour)
        Return lu
    End Function

    ' Rend la ligne de la facture (Date|Acte|Honoraire|Prix|...), la part AMC de l'acte après
    ' « 100 % AMC », le montant de la consultation après Retour.
    Public Function FeuilleDeSoins(ByVal cotation As String) As String()
        Dim c As frmconsult = Ecran(204, "frmconsult")
        SurLeFil("cotation", Function()
                                 For i As Integer = 0 To c.cnomenclature.Items.Count - 1
                                     If c.cnomenclature.GetItemText(c.cnomenclature.Items(i)).StartsWith(cotation & " ") Then c.cnomenclature.SelectedIndex = i
                                 Next
                                 Return Nothing
                             End Function)
        Noter("Clic sur b_fse")
        SurLeFil("clic sur b_fse", Function() Cliquer({c.b_fse}))
        AttendreQue("la feuille de soins", Function() Ouverte("frmfse") IsNot Nothing AndAlso CObj(Fenetre("frmfse")).ss_fse.Visible)
        Dim f As frmfse = Fenetre("frmfse")
        ClicJusquAuBout(f.Bt100pAMC)
        Dim lu() As String = SurLeFil("facture", Function()
                                                     f.ss_fse.SelectedIndex = 4
                                                     Return New String() {String.Join("|", Enumerable.Range(0, f.GridFse.Cols).Select(Function(k) f.GridFse.get_TextMatrix(1, k))),
                                                                          Format(ZenveLio.Strfse.facfse.prest(1).rembcomp, "0.00")}
                                                 End Function)
        ClicJusquAuBout(f.retour)
        AttendreQue("le retour à la consultation", Function() Not enCours.Contains(c.b_fse))
        Return {lu(0), lu(1), SurLeFil("montant", Function() c.montant.Text)}
    End Function

    ' Rend « fenêtre active|panneau tout visible » après le clic sur « Sesam Vitale ».
    Public Function SesamVitaleDepuisLAccueil() As String
        RepondreAuxMessages()
        SurLeFil("accueil", Function() AppelMenu(112))
        AttendreQue("l'accueil", Function() FenetreActive() = "frmmenu")
        Dim mdi As FrmMdi = Fenetre("FrmMdi")
        SurLeFil("simulation", Function()
                                   mdi.menu_aide_simu.PerformClick()
                                   Return Nothing
                               End Function)
        ClicJusquAuBout(Fenetre("frmmenu").Controls.Find("_Bouton_7", True)(0), 120)
        Return SurLeFil("écran", Function() FenetreActive() & "|" & mdi.ActiveMdiChild.Controls.Find("tout", False).All(Function(t) t.Visible))
    End Function

End Class
