Option Strict Off

''' <summary>
''' L'écran des droits du patient (frmiris), ouvert par le bouton « Sécu / Mutuelle » de la fiche
''' d'un patient fait à l'écran dans Teltarex que le Pilote mène jusqu'à l'accueil, sans lecteur
''' de cartes. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class HandlersDTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Le numéro d'immatriculation tapé, le mode « Papier » choisi, Retour : le numéro est dans la
    ' fiche du patient, la feuille de soins du patient sera sur papier.
    <Test>
    Public Sub DroitsDuPatientEnregistres()
        Dim r() As String = p.DroitsEnregistres("DROITS", "Paul", "1 70 02 75 123 456")
        Assert.That(r(0), Does.Contain(Teleservices.StringUtil.sep0 & "1700275123456" & Teleservices.StringUtil.sep0), p.Journal())
        Assert.That(r(1), [Is].EqualTo(CStr(ZenveLio.structures_publiques_fse.eMode_fse.FSE_Papier)), p.Journal())
    End Sub

    ' L'écran des droits ouvert sur l'onglet confidentiel ne propose que lui ; rouvert sur l'AMO,
    ' il retrouve tous ses onglets.
    <Test>
    Public Sub DroitsOuvertsSurLeConfidentiel()
        Assert.That(p.OngletsDesDroits("CONFIDENTIEL", "Paul"), [Is].EqualTo("Confidentiel/Confidentiel|Sesam Vitale,AMO - ALD,AMC,Parcours de soins,Confidentiel/AMO - ALD"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Un patient fait à l'écran, puis « Sécu / Mutuelle » sur sa fiche : rend l'écran des droits.
    Private Function EcranDesDroits(ByVal nom As String, ByVal prenom As String) As Object
        CreerPuisRetrouverPatient(nom, prenom, "01/02/1970")
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Dim fiche As Form = Fenetre("frmfpatient")
        Noter("Clic sur securite")
        SurLeFil("Sécu / Mutuelle", Function() fiche.BeginInvoke(New MethodInvoker(Sub() Cliquer(fiche.Controls.Find("securite", True)))))
        AttendreQue("l'écran des droits", Function() Ouverte("frmiris") IsNot Nothing)
        Return Fenetre("frmiris")
    End Function

    ' L'écran des droits caché, le clic « Sécu / Mutuelle » de la fiche fini : appelé avant, un
    ' autre écran s'ouvrirait dans sa boucle modale (la consultation, protégée).
    Private Sub RetourALaFiche()
        Dim securite As Control = Fenetre("frmfpatient").Controls.Find("securite", True)(0)
        AttendreQue("le retour à la fiche", Function() Ouverte("frmiris") Is Nothing AndAlso Not enCours.Contains(securite))
    End Sub

    ' Depuis l'accueil, un patient fait à l'écran ; l'écran des droits ouvert par sa fiche sur
    ' « confidentiel » puis sur « amo ». Rend, pour chacun, « onglets proposés/onglet choisi ».
    Public Function OngletsDesDroits(ByVal nom As String, ByVal prenom As String) As String
        SurLeFil("accueil", Function() AppelMenu(112))
        AttendreQue("l'accueil", Function() FenetreActive() = "frmmenu")
        CreerPuisRetrouverPatient(nom, prenom, "01/02/1970")
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Dim fiche As Form = Fenetre("frmfpatient")
        Dim lu As New List(Of String)
        For Each onglet As String In {"confidentiel", "amo"}
            Dim ouverture As IAsyncResult = fiche.BeginInvoke(New MethodInvoker(Sub() CObj(fiche).ModifDansEcranIris(onglet)))
            AttendreQue("l'écran des droits", Function() Ouverte("frmiris") IsNot Nothing)
            Dim f As Object = Fenetre("frmiris")
            lu.Add(CStr(SurLeFil("onglets", Function() String.Join(",", CType(f.tabSesam, TabControl).TabPages.Cast(Of TabPage)().Select(Function(t) t.Text)) & "/" & f.tabSesam.SelectedTab.Text)))
            ClicJusquAuBout(f.BRetour)
            AttendreQue("le retour à la fiche", Function() Ouverte("frmiris") Is Nothing AndAlso ouverture.IsCompleted)
        Next
        Return String.Join("|", lu)
    End Function

    ' Rend la colonne ssv de la fiche relue dans la base et le mode de la feuille de soins.
    Public Function DroitsEnregistres(ByVal nom As String, ByVal prenom As String, ByVal numSS As String) As String()
        Dim f As Object = EcranDesDroits(nom, prenom)
        SurLeFil("saisie", Function()
                               f.t_num_ss.Text = numSS
                               Return Nothing
                           End Function)
        ClicJusquAuBout(f.fse_papier)
        ClicJusquAuBout(f.BRetour)
        RetourALaFiche()
        Return SurLeFil("relecture", Function()
                                         Dim rs As DAO.Recordset = basSQL.SqlSelect(BasCommun.db_pat, "patient_data", "num = " & BasCommun.patient.NumPatient)
                                         Return New String() {CStr(rs.Fields("ssv").Value), CStr(ssv_ecrans.mode_fse_patient)}
                                     End Function)
    End Function

End Class
