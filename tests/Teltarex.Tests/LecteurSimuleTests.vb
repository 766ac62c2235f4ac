Option Strict Off

''' <summary>
''' La démonstration au lecteur simulé : au choix de la démonstration, « Simuler la présence d'un
''' lecteur de carte Sesam Vitale » coché ; la connexion ouvre le médecin 300 qu'il choisit, et non
''' celui de la session précédente (Teltarex.ini : 100), dans Teltarex que le Pilote mène jusqu'à
''' l'accueil.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class LecteurSimuleTests

    ' Le médecin 300 ouvert, sa fiche de facturation chargée dans Sesam Vitale (sans « Erreur dans
    ' le chargement manuel du praticien »), son édition (1) : la base de médicaments permise
    ' s'ouvre, la barre d'outils permet la création des variables et des courriers.
    <Test>
    Public Sub LeLecteurSimuleOuvreLeMedecin300()
        Dim p As Pilote = Pilote.JusquALAccueilAuLecteurSimule()
        Assert.That(p.Valeur("BasCommun", "Medecin.NumMedecin") & "|" & p.BaseDeMedicaments(), [Is].EqualTo("300|1|True|11|FrmOrdonnance"), p.Journal())
        Assert.That(p.Journal(), Does.Not.Contain("chargement manuel"))
    End Sub

End Class

Partial Public Class Pilote

    ' JusquALAccueil, la case du lecteur simulé cochée avant que Regarder ne choisisse
    ' « Prescripteur ».
    Public Shared Function JusquALAccueilAuLecteurSimule() As Pilote
        Dim install As String = Dossier()
        Installer(install)
        Dim domaine As AppDomain = AppDomain.CreateDomain("Teltarex", Nothing, New AppDomainSetup With {.ApplicationBase = install, .ConfigurationFile = Path.Combine(install, "Teltarex.exe.config")})
        Dim p As Pilote = CType(domaine.CreateInstanceFromAndUnwrap(GetType(Pilote).Assembly.Location, GetType(Pilote).FullName), Pilote)
        p.LancerAuLecteurSimule()
        Lances.Add(p)
        Dim limite As Date = Now.AddMinutes(4)
        Do Until p.Termine() Or p.Arrete() Or Now > limite
            Thread.Sleep(250)
        Loop
        Assert.That(p.Termine(), [Is].True, "l'accueil n'est pas venu :" & vbLf & p.Journal())
        Assert.That(p.Erreurs(), [Is].EqualTo(0), p.Journal())
        Return p
    End Function

    ' Executer, dont la minuterie coche d'abord la case du choix de la démonstration.
    Public Sub LancerAuLecteurSimule()
        Dim fil As New Thread(Sub()
                                  Dim minuterie As New Windows.Forms.Timer With {.Interval = 200}
                                  AddHandler minuterie.Tick, Sub(s, e)
                                                                 Dim d As Form = Ouverte("frmdialog")
                                                                 If d IsNot Nothing Then CType(Champ(d, "check"), CheckBox).Checked = True
                                                                 Regarder(s, e)
                                                             End Sub
                                  minuterie.Start()
                                  Try
                                      Programme().GetType("Teltarex.Demarrage", True).GetMethod("Main").Invoke(Nothing, Nothing)
                                  Catch ex As Exception
                                      Noter("Sub Main : " & ex.ToString())
                                  End Try
                                  finMain = True
                              End Sub) With {.IsBackground = True}
        fil.SetApartmentState(ApartmentState.STA)
        fil.Start()
    End Sub

End Class
