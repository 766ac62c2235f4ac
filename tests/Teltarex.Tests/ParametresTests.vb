Option Strict Off

''' <summary>
''' L'écran des paramètres (Personnalisation > Paramétrage, écran 101) dans Teltarex que le Pilote
''' mène jusqu'à l'accueil. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class ParametresTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Les licences listent les médecins de numéro multiple de 100 (num MOD(100) = 0), sans message.
    <Test>
    Public Sub LicencesListees()
        Dim licences As String = p.LicencesListees()
        Assert.That(licences, Does.StartWith("DEMONSTRATION Docteur"), p.Journal())
        Assert.That(p.Journal(), Does.Not.Contain("init_txt_licences"))
    End Sub

End Class

Partial Public Class Pilote

    Public Function LicencesListees() As String
        RepondreAuxMessages()
        Dim f As Form = Ecran(101, "Frmparametre")
        Return SurLeFil("licences", Function() f.Controls.Find("txt_licence", True)(0).Text)
    End Function

End Class
