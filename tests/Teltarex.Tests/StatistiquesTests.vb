Option Strict Off

''' <summary>
''' Les statistiques (frmstat), dans Teltarex que le Pilote mène jusqu'à l'accueil, après une
''' consultation cotée. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class StatistiquesTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Une consultation cotée C enregistrée ; « Nb d'actes » de l'année, Calculer : le total en
    ' compte une.
    <Test, Order(1)>
    Public Sub NombreDActesCompteLaConsultation()
        p.ConsultationEnregistree("ACTES", "Luc", "Toux", "Angine", "C")
        Assert.That(p.NombreDActes(), [Is].EqualTo("1"), p.Journal())
    End Sub

    ' Une seconde consultation C, qualifiée « G » dans sa feuille de soins ; « Nb d'actes » sur la
    ' qualification G : chaque consultation est lue avec ses propres actes, le total en compte une.
    <Test, Order(2)>
    Public Sub NombreDActesSurUneQualification()
        p.ConsultationQualifiee("GRATUIT", "Paul", "C", "G")
        Assert.That(p.NombreDActes("G"), [Is].EqualTo("1"), p.Journal())
    End Sub

    ' Le R.I.A.P. de l'année sur les deux mêmes consultations : chacune est lue avec ses
    ' propres actes, une seule est un acte gratuit.
    <Test, Order(3)>
    Public Sub ActiviteCompteLesActesGratuits()
        Assert.That(p.LigneDeLActivite(" NB ACTES GRATUITS"), [Is].EqualTo("1"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend la valeur de la ligne donnée du R.I.A.P. de l'année.
    Public Function LigneDeLActivite(ByVal ligne As String) As String
        Dim f As frmstat = Ecran(109, "frmstat")
        SurLeFil("activité", Function()
                                 For i As Integer = 0 To f.cnom.Items.Count - 1
                                     If f.cnom.GetItemText(f.cnom.Items(i)) = "R.I.A.P. de l'année" Then f.cnom.SelectedIndex = i
                                 Next
                                 Return Nothing
                             End Function)
        ClicJusquAuBout(f.bcalculer)
        Return SurLeFil("ligne", Function()
                                     For r As Integer = 0 To f.tableau.Rows - 1
                                         If f.tableau.get_TextMatrix(r, 0) = ligne Then Return Trim(f.tableau.get_TextMatrix(r, 1))
                                     Next
                                     Return "pas de ligne"
                                 End Function)
    End Function

    ' Une consultation cotée, la qualification choisie dans sa feuille de soins, Retour, Enregistrer.
    Public Sub ConsultationQualifiee(ByVal nom As String, ByVal prenom As String, ByVal cotation As String, ByVal qualif As String)
        SurLeFil("accueil", Function() AppelMenu(112))
        AttendreQue("l'accueil", Function() FenetreActive() = "frmmenu")
        CreerPuisRetrouverPatient(nom, prenom, "03/04/1980")
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Dim c As frmconsult = Ecran(204, "frmconsult")
        SurLeFil("cotation", Function()
                                 For i As Integer = 0 To c.cnomenclature.Items.Count - 1
                                     If c.cnomenclature.GetItemText(c.cnomenclature.Items(i)).StartsWith(cotation & " ") Then c.cnomenclature.SelectedIndex = i
                                 Next
                                 Return Nothing
                             End Function)
        SurLeFil("clic sur b_fse", Function() Cliquer({c.b_fse}))
        AttendreQue("la feuille de soins", Function() Ouverte("frmfse") IsNot Nothing AndAlso CObj(Fenetre("frmfse")).ss_fse.Visible)
        Dim f As frmfse = Fenetre("frmfse")
        SurLeFil("qualification", Function()
                                      f.ss_fse.SelectedIndex = 1
                                      For i As Integer = 0 To f.cqualificatif.Items.Count - 1
                                          If f.cqualificatif.GetItemText(f.cqualificatif.Items(i)).StartsWith(qualif & " ") Then f.cqualificatif.SelectedIndex = i
                                      Next
                                      Return Nothing
                                  End Function)
        ClicJusquAuBout(f.retour)
        AttendreQue("le retour à la consultation", Function() Not enCours.Contains(c.b_fse))
        ClicJusquAuBout(c.enregistre)
    End Sub

    ' Rend le total de l'année du tableau de « Nb d'actes », sur la qualification donnée s'il y en a une.
    Public Function NombreDActes(Optional ByVal qualif As String = "") As String
        RepondreAuxMessages()
        Dim f As frmstat = Ecran(109, "frmstat")
        SurLeFil("Nb d'actes", Function()
                                   For i As Integer = 0 To f.cnom.Items.Count - 1
                                       If f.cnom.GetItemText(f.cnom.Items(i)) = "Nb d'actes" Then f.cnom.SelectedIndex = i
                                   Next
                                   f.SSTab1.SelectedIndex = 0
                                   For i As Integer = 0 To f.Cqualif.Items.Count - 1
                                       If qualif <> "" AndAlso f.Cqualif.GetItemText(f.Cqualif.Items(i)).StartsWith(qualif & " ") Then f.Cqualif.SelectedIndex = i
                                   Next
                                   Return Nothing
                               End Function)
        If qualif <> "" Then ClicJusquAuBout(f.baddacte)
        ClicJusquAuBout(f.bcalculer)
        Return SurLeFil("total", Function() f.tableau.get_TextMatrix(1, f.tableau.Cols - 1))
    End Function

End Class
