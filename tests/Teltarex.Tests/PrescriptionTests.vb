Option Strict Off

''' <summary>
''' L'écran d'ordonnance dans Teltarex démarré par le Pilote, pour un patient fait à l'écran, hors
''' consultation : la recherche par classe ATC, le renouvellement de l'ordonnance imprimé, le bouton
''' qui fait glisser l'écran, la case Chronique, le chargement des anciennes ordonnances et les
''' détails d'un médicament.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class PrescriptionTests

    Private ecrans As EcransPrescription

    <OneTimeSetUp>
    Public Sub Demarrer()
        Dim install As String = Pilote.Dossier()
        Pilote.Installer(install)
        Dim domaine As AppDomain = AppDomain.CreateDomain("Teltarex", Nothing, New AppDomainSetup With {.ApplicationBase = install})
        ecrans = CType(domaine.CreateInstanceFromAndUnwrap(GetType(EcransPrescription).Assembly.Location, GetType(EcransPrescription).FullName), EcransPrescription)
        ecrans.Demarrer("CLASSE", "Octave")
        ecrans.Ecran()
    End Sub

    <OneTimeTearDown>
    Public Sub Arreter()
        If ecrans IsNot Nothing Then ecrans.Arreter()
    End Sub

    ' Trois ordonnances enregistrées : Annuler, qui relit le traitement du patient, et le choix
    ' d'une ancienne rendent la main en quelques secondes.
    <Test>
    Public Sub AnciennesOrdonnancesVite()
        For Each m As String In {"PARA", "AMOX", "IBU"}
            ecrans.Nouvelle()
            ecrans.Ordonnance(m, "1", "2", "3")
        Next
        Dim chrono As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        ecrans.Nouvelle()
        ecrans.Ancienne("AMOXICILLINE")
        Assert.That(chrono.Elapsed.TotalSeconds, [Is].LessThan(8), ecrans.Journal())
        ecrans.Nouvelle()
    End Sub

End Class

''' <summary>
''' Les écrans de EcransOrdonnance, et ce que ces tests font de plus sur l'écran d'ordonnance.
''' </summary>
Public Class EcransPrescription
    Inherits EcransOrdonnance

    ' L'écran d'ordonnance ouvert, comme par son bouton.
    Public Sub Ecran()
        SurOrdonnance(Function(f)
                          appel_frm_outil(300)
                          Return Nothing
                      End Function)
    End Sub

    Private Shared Sub Clic(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

End Class
