Option Strict Off

''' <summary>
''' Le bénéficiaire de la carte Vitale de démonstration (stubs/CpsPkcs11/carte-vitale-demo.txt :
''' PIERRE et sa fille LUCIE) que prend le dossier d'un patient, dans Teltarex que le Pilote mène
''' jusqu'à l'accueil avec la carte CPS de démonstration lue.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class BeneficiaireTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = TeleservicesLpsTests.AccueilAvecLaCarte()
        Environment.SetEnvironmentVariable("CARTE_VITALE", Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "stubs", "CpsPkcs11", "carte-vitale-demo.txt"))
    End Sub

    <OneTimeTearDown>
    Public Sub RetirerLesCartes()
        Environment.SetEnvironmentVariable("CARTE_VITALE", Nothing)
        TeleservicesLpsTests.RetirerLaCarte()
    End Sub

    ' La carte lue (Outils > Sésam Vitale > Carte Vitale), le dossier de l'enfant créé puis rouvert
    ' prend l'enfant, non l'assuré.
    <Test>
    Public Sub LeDossierDeLEnfantPrendLEnfant()
        Assert.That(p.BeneficiaireDuDossier("VITALE", "Lucie", "02/06/2012"), Does.StartWith("LUCIE 20120602"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend « prénom date de naissance » du bénéficiaire de la carte pris par le dossier.
    Public Function BeneficiaireDuDossier(ByVal nom As String, ByVal prenom As String, ByVal naissance As String) As String
        Dim lue As Object = SurLeFil("lecture de la carte Vitale", Function() ZenveLio.interface_entree_vitale.lectureCarteVitale(Nothing, Today.ToString("dd/MM/yyyy"), False, False, True))
        Assert.That(lue, [Is].True, Journal())
        CreerPuisRetrouverPatient(nom, prenom, naissance)
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Return SurLeFil("bénéficiaire", Function()
                                            With Teleservices.structures_publiques_cartevitale.VITALE.benef(Teleservices.structures_publiques_cartevitale.benec)
                                                Return .Fields(Teleservices.structures_publiques_cartevitale.VITALE_PRENOM) & " " & .Fields(Teleservices.structures_publiques_cartevitale.VITALE_DATE_NAISSANCE)
                                            End With
                                        End Function)
    End Function

End Class
