Option Strict Off

''' <summary>
''' La création des variables (Outils > Création de variables, écran 104, frmdefvar1) ouverte par
''' l'aiguillage comme le fait le menu, dans Teltarex que le Pilote mène jusqu'à l'accueil.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class VariablesTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Depuis le menu, l'écran offre toutes les classes, se place sur les variables générales et
    ' les liste (celles de la base modèle), sur une nouvelle variable : sans message
    ' « Enregistrement introuvable ».
    <Test>
    Public Sub EcranDesVariablesDepuisLeMenu()
        Assert.That(p.VariablesDuMenu(), [Is].EqualTo("True|True|True|Poids,Taille"), p.Journal())
        Assert.That(p.Erreurs(), [Is].EqualTo(0), p.Journal())
        Assert.That(p.Journal(), Does.Not.Contain("introuvable"))
    End Sub

    ' Une variable unique enregistrée deux fois le même jour pour un patient : la seconde valeur
    ' remplace la première, sans nouvelle ligne.
    <Test>
    Public Sub VariableUniqueModifieeLeMemeJour()
        Assert.That(p.VariableUniqueDeuxFois("71", "74"), [Is].EqualTo("74"), p.Journal())
    End Sub

    ' Une variable liste dont la base garde deux choix, la Taille puis le Poids, choisie dans
    ' l'écran : les choix montent en tête de la liste dans cet ordre, chacun sous son nom.
    <Test>
    Public Sub ListeRelueDansSonOrdre()
        Assert.That(p.ChoixDeLaListe("Mensurations"), [Is].EqualTo("Taille,Poids"), p.Journal())
    End Sub

    ' Une variable de biologie nouvelle, de type nombre, enregistrée sans coefficient : elle est
    ' dans la base, avec un coefficient nul.
    <Test>
    Public Sub BiologieSansCoefficientEnregistree()
        Assert.That(p.BiologieEnregistree("Ferritine"), [Is].EqualTo("0"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend les valeurs de var_data pour ce patient et cette variable, séparées par « | ».
    Public Function VariableUniqueDeuxFois(ByVal premier As String, ByVal second As String) As String
        CreerPuisRetrouverPatient("VARUNIQUE", "Marc", "05/06/1975")
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Return SurLeFil("var_data", Function()
                                        Dim num As Integer = BasCommun.calcul_num_var_ext(9, 2)
                                        Dim jour As Object = CDate(BasSysteme.sDateJour)
                                        BasCommun.enr_variable(num, 0, True, jour, premier)
                                        BasCommun.enr_variable(num, 0, True, jour, second)
                                        Dim rs As DAO.Recordset = basSQL.SqlSelect(BasCommun.db_var, "var_data", "num_patient = " & BasCommun.patient.NumPatient & " and num_var = " & num)
                                        Dim l As New List(Of String)
                                        Do While Not rs.EOF
                                            l.Add(CStr(rs.Fields("valeur").Value))
                                            rs.MoveNext()
                                        Loop
                                        rs.Close()
                                        Return String.Join("|", l)
                                    End Function)
    End Function

    ' Crée la variable liste nom (Taille puis Poids choisis), la choisit dans l'écran ouvert par le
    ' menu et rend les noms des éléments choisis de la liste, dans son ordre, puis ferme par Retour.
    Public Function ChoixDeLaListe(ByVal nom As String) As String
        RepondreAuxMessages()
        SurLeFil("variable liste", Function()
                                      Dim sep As String = Teleservices.StringUtil.sep0
                                      Dim num As Func(Of String, Integer) = Function(n) basSQL.SqlSelect(BasCommun.db_com, "var_base", "nom = '" & n & "'").Fields("num").Value
                                      basSQL.SqlInit()
                                      basSQL.SqlAjout("num", 1500)
                                      basSQL.SqlAjout("nom", nom)
                                      basSQL.SqlAjout("num_forme", 1)
                                      basSQL.SqlAjout("param1", sep & "2" & sep & num("Taille") & sep & num("Poids") & sep)
                                      Return basSQL.SqlInsert(BasCommun.db_com, "var_base")
                                  End Function)
        SurLeFil("menu 104", Function() AppelMenu(104))
        AttendreQue("l'écran des variables", Function() Ouverte("frmdefvar1") IsNot Nothing AndAlso Not enCours.Any())
        Dim f As frmdefvar1 = Fenetre("frmdefvar1")
        Dim r As String = SurLeFil("liste", Function()
                                                f.cnom.SelectedIndex = f.cnom.FindStringExact(nom)
                                                Dim noms As New List(Of String)
                                                For k As Integer = 0 To f.liste.Items.Count - 1
                                                    If f.liste.GetSelected(k) Then noms.Add(f.liste.GetItemText(f.liste.Items(k)))
                                                Next
                                                Return String.Join(",", noms)
                                            End Function)
        ClicJusquAuBout(f.retour)
        Return r
    End Function

    ' Classe biologie choisie, nouvelle variable nom de type nombre, coefficient vide, enregistrée ;
    ' rend le coefficient lu dans bio_base ("" si elle n'y est pas), puis ferme par Retour.
    Public Function BiologieEnregistree(ByVal nom As String) As String
        RepondreAuxMessages()
        SurLeFil("menu 104", Function() AppelMenu(104))
        AttendreQue("l'écran des variables", Function() Ouverte("frmdefvar1") IsNot Nothing AndAlso Not enCours.Any())
        Dim f As frmdefvar1 = Fenetre("frmdefvar1")
        SurLeFil("biologie", Function()
                                 f._classe_4.Checked = True
                                 f.nom.Text = nom
                                 f._stype_2.Checked = True
                                 f.coef.Text = ""
                                 Return Nothing
                             End Function)
        ' La démonstration laisse Enregistrer éteint : ce qu'il fait, maj_enr, est appelé.
        SurLeFil("enregistrement", Function()
                                       f.maj_enr()
                                       Return Nothing
                                   End Function)
        Dim r As String = SurLeFil("relecture", Function()
                                                    Dim rs As DAO.Recordset = basSQL.SqlSelect(BasCommun.db_com, "bio_base", "nom = '" & nom & "'")
                                                    Return If(rs.EOF, "", CStr(rs.Fields("coeff").Value))
                                                End Function)
        ClicJusquAuBout(f.retour)
        Return r
    End Function

    ' Rend « biologie offerte|générales offertes|générales choisies|Poids et Taille s'ils sont
    ' listés », puis ferme l'écran par Retour.
    Public Function VariablesDuMenu() As String
        RepondreAuxMessages()
        SurLeFil("menu 104", Function() AppelMenu(104))
        AttendreQue("l'écran des variables", Function() Ouverte("frmdefvar1") IsNot Nothing AndAlso Not enCours.Any())
        Dim f As frmdefvar1 = Fenetre("frmdefvar1")
        Dim r As String = SurLeFil("classes", Function()
                                                   Dim noms As New List(Of String)
                                                   For Each o As Object In f.cnom.Items
                                                       If {"Poids", "Taille"}.Contains(f.cnom.GetItemText(o)) Then noms.Add(f.cnom.GetItemText(o))
                                                   Next
                                                   Return f._classe_4.Enabled & "|" & f._classe_9.Enabled & "|" & f._classe_9.Checked & "|" & String.Join(",", noms)
                                               End Function)
        ClicJusquAuBout(f.retour)
        Return r
    End Function

End Class
