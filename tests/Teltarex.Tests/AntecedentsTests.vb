Option Strict Off

''' <summary>
''' Les antécédents du patient (frmantecedent), dans Teltarex que le Pilote mène jusqu'à l'accueil,
''' pour un patient fait à l'écran. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class AntecedentsTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Deux lignes tapées dans les antécédents médicaux (séparées par LF, comme la TextBox de Mono),
    ' Enregistrer : la fiche du patient les garde en deux lignes.
    <Test>
    Public Sub DeuxLignesRestentDeuxLignes()
        Assert.That(p.AntecedentsEnregistres("ANTE", "Paul", "Asthme" & vbLf & "Diabete"), [Is].EqualTo("Asthme" & vbCrLf & "Diabete"), p.Journal())
    End Sub

    ' Fichier > Quitter des antécédents : ils se ferment (en se désactivant), le programme reste
    ' ouvert sur l'accueil.
    <Test>
    Public Sub RetourALAccueil()
        Assert.That(p.AccueilDepuisAntecedents("QUIT", "Anne"), [Is].EqualTo("frmmenu"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend patient_data.ant_med relu après l'enregistrement.
    Public Function AntecedentsEnregistres(ByVal nom As String, ByVal prenom As String, ByVal texte As String) As String
        CreerPuisRetrouverPatient(nom, prenom, "01/02/1970")
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Dim f As frmantecedent = Ecran(201, "frmantecedent")
        SurLeFil("saisie", Function()
                               f._ant_0.Text = texte
                               Return Nothing
                           End Function)
        ClicJusquAuBout(f.enregistre)
        Return SurLeFil("relecture", Function() basSQL.SqlSelect(BasCommun.db_pat, "patient_data", "num = " & BasCommun.patient.NumPatient).Fields("ant_med").Value)
    End Function

    ' Les antécédents du patient ouvert (fait d'abord s'il n'y en a pas), puis Fichier > Quitter.
    Public Function AccueilDepuisAntecedents(ByVal nom As String, ByVal prenom As String) As String
        If Not PatientFait() Then CreerPuisRetrouverPatient(nom, prenom, "01/02/1970")
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Ecran(201, "frmantecedent")
        Return AccueilParQuitter("frmantecedent")
    End Function

    ' L'écran actif quitté par Fichier > Quitter : rend l'écran actif une fois cet écran fermé.
    Public Function AccueilParQuitter(ByVal nom As String) As String
        Dim mdi As FrmMdi = Fenetre("FrmMdi")
        SurLeFil("Fichier > Quitter", Function() mdi.BeginInvoke(New MethodInvoker(Sub() mdi.menu_fichier_quitter.PerformClick())))
        AttendreQue("la fermeture de " & nom, Function() Fenetre(nom) Is Nothing)
        Return SurLeFil("l'écran actif", Function() FenetreActive())
    End Function

End Class
