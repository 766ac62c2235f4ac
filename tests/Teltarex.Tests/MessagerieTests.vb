Option Strict Off

''' <summary>
''' Le diagnostic de la transmission (menu Sesam Vitale) avec le serveur de messagerie de ce poste
''' (stubs/mail/setup-mail.sh, lancé par test.sh) et la boîte aux lettres du modèle (fisisv32.ini
''' [ToutPraticien]) ; l'annuaire santé de l'exemple (altybase\annuaire) depuis la fiche d'un
''' correspondant ; dans Teltarex que le Pilote mène jusqu'à l'accueil.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class MessagerieTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' « Tester la Boite aux lettres (POP3) » puis « Tester le serveur d'envoi (SMTP) » : leurs
    ' voyants passent au vert.
    <Test>
    Public Sub DiagnosticDeLaBoiteEtDuServeurDEnvoi()
        Assert.That(p.DiagnosticTransmission(), [Is].EqualTo("True|True"), p.Journal())
    End Sub

    ' « Rechercher » sur la fiche d'un correspondant nommé MARTIN Jean : l'annuaire le trouve, et
    ' son choix porte son identifiant national sur la fiche.
    <Test>
    Public Sub CorrespondantTrouveDansLAnnuaire()
        Assert.That(p.CorrespondantDeLAnnuaire("MARTIN", "Jean"), [Is].EqualTo("MARTIN Jean 810000000025|810000000025"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend « voyant vert du POP3|voyant vert du SMTP » après leurs deux tests.
    Public Function DiagnosticTransmission() As String
        RepondreAuxMessages()
        Dim mdi As FrmMdi = Fenetre("FrmMdi")
        mdi.BeginInvoke(New MethodInvoker(Sub() mdi.DiagnosticTransmissionToolStripMenuItem.PerformClick()))
        AttendreQue("le diagnostic", Function() Ouverte("FormDiag") IsNot Nothing)
        Dim f As Form = Fenetre("FormDiag")
        ClicJusquAuBout(f.Controls.Find("_btnTest_0", True)(0), 120)
        ClicJusquAuBout(f.Controls.Find("_btnTest_1", True)(0), 120)
        Dim r As String = CStr(SurLeFil("voyants", Function() f.Controls.Find("_vert_0", True)(0).Visible & "|" & f.Controls.Find("_vert_1", True)(0).Visible))
        SurLeFil("fermer", Function()
                               f.Close()
                               Return Nothing
                           End Function)
        Return r
    End Function

    ' Rend « lignes de l'annuaire (nom prénom identifiant)|identifiant de la fiche après le choix ».
    Public Function CorrespondantDeLAnnuaire(ByVal nom As String, ByVal prenom As String) As String
        RepondreAuxMessages()
        Dim f As frmcourrier = Ecran(207, "frmcourrier")
        SurLeFil("spécialité", Function()
                                   f.lrubrique.SelectedIndex = f.lrubrique.FindStringExact("Autres")
                                   Return Nothing
                               End Function)
        Poster(f.b_correspondant)
        AttendreQue("les correspondants", Function() Ouverte("frmdefdesti") IsNot Nothing)
        Dim d As frmdefdesti = Fenetre("frmdefdesti")
        SurLeFil("nom", Function()
                            d.tnom.Text = nom
                            d.tprenom.Text = prenom
                            Return Nothing
                        End Function)
        Poster(d.btRechercher)
        Dim annuaire = Function() Application.OpenForms.OfType(Of Teleservices.rechercheAnnuaire)().FirstOrDefault()
        AttendreQue("l'annuaire", Function() annuaire() IsNot Nothing AndAlso annuaire().lvResultats.Items.Count > 0)
        Dim a As Teleservices.rechercheAnnuaire = SurLeFil("l'annuaire", annuaire)
        Dim lignes As String = SurLeFil("résultats", Function() String.Join(" / ", a.lvResultats.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & " " & i.SubItems(1).Text & " " & i.SubItems(5).Text)))
        SurLeFil("choix", Function()
                              a.lvResultats.Items(0).Selected = True
                              Return Nothing
                          End Function)
        ClicJusquAuBout(a.Controls.OfType(Of Button)().First(Function(b) b.Text = "Choisir"))
        AttendreQue("la fiche remplie", Function() annuaire() Is Nothing AndAlso d.tbRPPS.Text <> "")
        Return lignes & "|" & CStr(SurLeFil("identifiant", Function() d.tbRPPS.Text))
    End Function

End Class
