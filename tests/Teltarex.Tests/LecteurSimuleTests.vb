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
        Dim p As Pilote = Pilote.JusquALAccueil(auLecteurSimule:=True)
        Assert.That(p.Valeur("BasCommun", "Medecin.NumMedecin") & "|" & p.BaseDeMedicaments(), [Is].EqualTo("300|1|True|11|FrmOrdonnance"), p.Journal())
        Assert.That(p.Journal(), Does.Not.Contain("chargement manuel"))
    End Sub

End Class

Partial Public Class Pilote

    ' Lancer, dont la minuterie coche d'abord la case du choix de la démonstration.
    Public Sub LancerAuLecteurSimule()
        Lancer(Function()
                   Dim d As Form = Ouverte("frmdialog")
                   If d IsNot Nothing Then CType(Champ(d, "check"), CheckBox).Checked = True
                   Return False
               End Function)
    End Sub

End Class
