Option Strict Off

''' <summary>
''' Les informations de la carte CPS (bouton « CPS » de la fiche du médecin, comme Outils > Sésam
''' Vitale > Carte CPS), dans Teltarex que le Pilote mène jusqu'à l'accueil, sans lecteur de cartes.
''' Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class CarteCpsTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Les informations mémorisées du médecin s'affichent, avec son type d'identification et sa civilité.
    <Test>
    Public Sub InformationsDeLaCarteAffichees()
        Assert.That(p.InformationsCps(), Does.Contain("Type Identification").And.Contain("Code civilite"), p.Journal())
    End Sub

    ' La situation de la carte, gardée dans la fiche du médecin comme le démarrage avec la carte
    ' l'y écrit, se relit à l'ouverture de sa session.
    <Test>
    Public Sub SituationGardeeDeLaCarte()
        p.CarteCpsGardee()
        Assert.That(p.InformationsCps(), Does.Contain("Num Ident. factur....... 99100001/3"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' La carte et sa situation 1 dans medecin_base (chargeCPS), puis le médecin 100 réinitialisé.
    Public Sub CarteCpsGardee()
        SurLeFil("carte gardée", Function()
                                     Dim m As BasCommun.TypeMedecin = BasCommun.RazMedecin()
                                     m.nom_titulaire = "DEMONSTRATION" : m.num_situation_ps = "1"
                                     m.num_identification_ps = "99100001" : m.cle_num_identification_ps = "3"
                                     basSQL.SqlInit()
                                     basSQL.SqlAjout("carte_cps", BasCommun.CompCarteCpsMedecin(m, Teleservices.StringUtil.sep0))
                                     basSQL.SqlUpdate(BasCommun.db_com, "medecin_base", "where num = 100")
                                     ssv_ecrans.InitMedecin(100)
                                     Return Nothing
                                 End Function)
    End Sub

    ' Rend le texte affiché, fermé ensuite par OK.
    Public Function InformationsCps() As String
        RepondreAuxMessages()
        Dim d As frmdefmedecin = Ecran(100, "frmdefmedecin")
        SurLeFil("clic sur b_carte_cps", Function() Cliquer({d.b_carte_cps}))
        AttendreQue("les informations", Function() Ouverte("frmtexte") IsNot Nothing Or Not enCours.Contains(d.b_carte_cps))
        Dim t As frmtexte = Ouverte("frmtexte")
        If t Is Nothing Then Return ""
        Dim texte As String = SurLeFil("texte", Function() t.Texte.Text)
        ClicJusquAuBout(t.ok)
        Return texte
    End Function

End Class
