Option Strict Off

''' <summary>
''' L'export des recettes vers la comptabilité CIEL (Compta, Export vers > Comptabilité Ciel,
''' frmtrf_cpt) dans Teltarex que le Pilote mène jusqu'à l'accueil. Chaque attente a sa limite et
''' échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class ExportComptaTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Une recette du jour du médecin de démonstration, les codes CIEL tapés, Lister puis
    ' Transferer : le fichier a la ligne de la recette, et les numéros de médecin absents après le
    ' sien sont passés sans message.
    <Test>
    Public Sub ExportCielEcritSonFichier()
        Dim fichier As String = p.ExportCiel("CIEL", "Anne")
        Assert.That(fichier, Does.Contain(vbTab & "706000" & vbTab & "CIEL Anne" & vbTab).And.Contain(vbTab & "411000" & vbTab & "ANA" & vbTab), p.Journal())
        Assert.That(p.Journal(), Does.Not.Contain("introuvable"))
    End Sub

    ' Une recette de 25 € payée 20 € : l'écart, que seul le format AG2035 écrit, est passé ;
    ' l'export Ciel va au bout et la recette est marquée transférée.
    <Test>
    Public Sub ExportCielPasseLEcartDeLaRecette()
        Dim fichier As String = p.ExportCiel("ECART", "Paul", 2000)
        Assert.That(fichier, Does.Contain(vbTab & "ECART Paul" & vbTab), p.Journal())
        Assert.That(p.RecetteTransferee(), [Is].True, p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    Private derniereRecette As Integer

    ' Un patient, sa recette du jour (25 €) et son paiement en espèces (paye, en centimes) écrits
    ' dans la base ; l'écran Compta, son export Ciel : les codes, Lister, Transferer. Rend le
    ' fichier écrit.
    Public Function ExportCiel(ByVal nom As String, ByVal prenom As String, Optional ByVal paye As Integer = 2500) As String
        RepondreAuxMessages()
        SurLeFil("recette", Function()
                                basSQL.SqlInit()
                                basSQL.SqlAjout("nom", nom)
                                basSQL.SqlAjout("prenom", prenom)
                                Dim numPatient As Integer = basSQL.SqlInsert(BasCommun.db_pat, "patient_data")
                                basSQL.SqlInit()
                                For Each c As Object() In {({"num_patient", numPatient}), ({"num_medecin", BasCommun.Medecin.NumMedecin}), ({"date", Today}), ({"montant", 2500}), ({"nom", nom}), ({"prenom", prenom})}
                                    basSQL.SqlAjout(c(0), c(1))
                                Next
                                Dim numRecette As Integer = basSQL.SqlInsert(BasCommun.db_pat, "rec_data")
                                derniereRecette = numRecette
                                basSQL.SqlInit()
                                For Each c As Object() In {({"num_recette", numRecette}), ({"num_patient", numPatient}), ({"num_medecin", BasCommun.Medecin.NumMedecin}), ({"montant", paye}), ({"mode", 1}), ({"date_depot", Today}), ({"paye", True})}
                                    basSQL.SqlAjout(c(0), c(1))
                                Next
                                Return basSQL.SqlInsert(BasCommun.db_pat, "paiement_data")
                            End Function)
        Dim compta As Form = Ecran(400, "frmcompta")
        compta.BeginInvoke(New MethodInvoker(Sub() CObj(compta).export_ciel()))
        AttendreQue("l'export", Function() Ouverte("frmtrf_cpt") IsNot Nothing)
        Dim f As frmtrf_cpt = Fenetre("frmtrf_cpt")
        SurLeFil("codes", Function()
                              f.code_compta.Text = "706000"
                              f.code_tiers.Text = "411000"
                              f.code_analytique.Text = "ANA"
                              Return Nothing
                          End Function)
        ClicJusquAuBout(f.liste)
        ClicJusquAuBout(f.transfere)
        Return SurLeFil("fichier", Function() File.ReadAllText(BasCommun.RepertoireAltybaseServeur & f.nom_fichier.Text))
    End Function

    ' Vrai quand la dernière recette d'ExportCiel est marquée transférée en comptabilité.
    Public Function RecetteTransferee() As Boolean
        Return SurLeFil("compta", Function() CBool(basSQL.SelChampAvecNum(BasCommun.db_pat, "rec_data", "compta", derniereRecette)))
    End Function

End Class
