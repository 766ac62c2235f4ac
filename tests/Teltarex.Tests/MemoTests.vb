Option Strict Off

''' <summary>
''' Le mémo du patient (frmpensebete, Outils > Mémo, F11), dans Teltarex que le Pilote mène jusqu'à
''' l'accueil, pour un patient fait à l'écran. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class MemoTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Mémo sur la fiche du patient : la fenêtre se montre ; Mémo à nouveau : elle se cache.
    <Test>
    Public Sub MemoSeMontrePuisSeCache()
        Assert.That(p.MemoMontrePuisCache("MEMO", "Paul"), [Is].EqualTo("True|False"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend « visible après le premier Mémo|visible après le second ».
    Public Function MemoMontrePuisCache(ByVal nom As String, ByVal prenom As String) As String
        CreerPuisRetrouverPatient(nom, prenom, "01/02/1970")
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        SurLeFil("Mémo", Function() AppelMenu(213))
        Dim limite As Date = Now.AddSeconds(15)
        Do Until CBool(SurLeFil("mémo montré", Function() Ouverte("frmpensebete") IsNot Nothing)) Or Now > limite
            Thread.Sleep(200)
        Loop
        Dim montre As Boolean = SurLeFil("mémo montré", Function() Ouverte("frmpensebete") IsNot Nothing)
        SurLeFil("Mémo", Function() AppelMenu(213))
        AttendreQue("le mémo caché", Function() Ouverte("frmpensebete") Is Nothing, 15)
        Return montre & "|" & SurLeFil("mémo", Function() Ouverte("frmpensebete") IsNot Nothing)
    End Function

End Class
