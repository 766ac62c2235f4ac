Option Strict Off

''' <summary>
''' Le médecin 300 de la démonstration, celui que choisit « Simuler la présence d'un lecteur de
''' carte Sesam Vitale » (son édition est la 1), médecin de la session précédente : la connexion
''' ouvre son édition, dans Teltarex que le Pilote mène jusqu'à l'accueil.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class EditionTests

    ' L'accueil permet la base de médicaments, qui s'ouvre ; la barre d'outils permet la création
    ' des variables et des courriers.
    <Test>
    Public Sub BaseDeMedicamentsDuMedecin300()
        Dim p As Pilote = Pilote.JusquALAccueil(300)
        Assert.That(p.BaseDeMedicaments(), [Is].EqualTo("1|True|11|FrmOrdonnance"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend « édition|bouton de la base de médicaments permis|variables et courriers de la
    ' barre d'outils (1 : permis)|écran ouvert par le bouton ».
    Public Function BaseDeMedicaments() As String
        RepondreAuxMessages()
        Dim m As frmmenu = Fenetre("frmmenu")
        Dim lu As String = SurLeFil("accueil", Function() BasCommun.VersionTeltarex & "|" & m._Bouton_9.Enabled & "|" &
                                                            Left(bascommun_frm.defoutil(0, 4, 2), 1) & Left(bascommun_frm.defoutil(0, 6, 2), 1))
        ClicJusquAuBout(m._Bouton_9)
        AttendreQue("la base de médicaments", Function() FenetreActive() <> "frmmenu")
        Return lu & "|" & SurLeFil("écran", Function() FenetreActive())
    End Function

End Class
