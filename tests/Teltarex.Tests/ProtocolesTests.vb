Option Strict Off

''' <summary>
''' La création des protocoles (frmmaquette ouvert comme écran 105, « Création des protocoles »),
''' dans Teltarex que le Pilote mène jusqu'à l'accueil. Chaque attente a sa limite et échoue avec le
''' journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class ProtocolesTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Création des protocoles : le protocole vierge (fiche 1) à l'écran, Enregistrer, le nom du
    ' nouveau protocole donné : le protocole est dans la base.
    <Test>
    Public Sub ProtocoleCree()
        Assert.That(p.ProtocoleCree("Suivi tension"), [Is].EqualTo(1), p.Journal())
    End Sub

    ' Un protocole dont la première case suit le Poids, enregistré ; pour un patient, ajouté par les
    ' Protocoles de son dossier, le poids tapé, Enregistrer : le poids est dans var_data, et le
    ' protocole choisi à nouveau le remontre (l'écriture de « unique » en retour d'enr_variable
    ' arrêtait le programme : erreur 3020).
    <Test>
    Public Sub ProtocoleAvecPoidsEnregistreEtRepris()
        Assert.That(p.ProtocoleCree("Suivi poids", True), [Is].EqualTo(1), p.Journal())
        Assert.That(p.PoidsDuProtocole("Suivi poids", "PESEE", "72"), [Is].EqualTo("72|72"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend le nombre de protocoles de ce nom dans maquette_base ; poids : la première case suit
    ' le Poids (clic sur son libellé, le Poids choisi parmi les variables générales, Retour).
    Public Function ProtocoleCree(ByVal nom As String, Optional ByVal poids As Boolean = False) As Integer
        RepondreAuxMessages()
        Dim f As frmmaquette = Ecran(105, "frmmaquette")
        If poids Then
            Fenetre("FrmMdi").BeginInvoke(New MethodInvoker(Sub() GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.libelle(0), New Object() {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})))
            AttendreQue("le choix de la variable", Function() Ouverte("frmdefvar1") IsNot Nothing)
            Dim v As frmdefvar1 = Fenetre("frmdefvar1")
            SurLeFil("Poids", Function()
                                  v.cnom.SelectedIndex = v.cnom.FindStringExact("Poids")
                                  Return Cliquer({v.retour})
                              End Function)
            AttendreQue("la case du Poids", Function() Ouverte("frmdefvar1") Is Nothing)
        End If
        SurLeFil("clic sur enregistre", Function() Cliquer({f.enregistre}))
        Dim saisie As Form = Nothing
        AttendreQue("le nom du protocole", Function()
                                               saisie = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(g) g.GetType() Is GetType(Form) AndAlso g.Visible)
                                               Return saisie IsNot Nothing Or Not enCours.Contains(f.enregistre)
                                           End Function)
        If saisie IsNot Nothing Then
            SurLeFil("nom", Function()
                                saisie.Controls.OfType(Of TextBox).First().Text = nom
                                Return Cliquer({saisie.AcceptButton})
                            End Function)
        End If
        AttendreQue("la fin de l'enregistrement", Function() Not enCours.Contains(f.enregistre))
        Return SurLeFil("relecture", Function() basSQL.SqlSelect(BasCommun.db_com, "maquette_base", "nom = '" & nom & "'").RecordCount)
    End Function

    ' Pour un patient fait à l'écran, les Protocoles (écran 205), Inser : ce protocole choisi, OK ;
    ' le poids tapé dans la première case, Enregistrer. Rend « poids de var_data|case après que le
    ' protocole a été choisi à nouveau ».
    Public Function PoidsDuProtocole(ByVal protocole As String, ByVal nom As String, ByVal poids As String) As String
        CreerPuisRetrouverPatient(nom, "Marc", "05/06/1975")
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Dim f As frmmaquette = Ecran(205, "frmmaquette")
        Fenetre("FrmMdi").BeginInvoke(New MethodInvoker(Sub() GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.cnom, New Object() {New KeyEventArgs(Keys.Insert)})))
        AttendreQue("le choix du protocole", Function() Ouverte("frmseldossier") IsNot Nothing)
        Dim s As frmseldossier = Fenetre("frmseldossier")
        SurLeFil("protocole", Function()
                                  s.cdossier.SelectedIndex = s.cdossier.FindStringExact(protocole)
                                  Return Cliquer({s.ok})
                              End Function)
        AttendreQue("le protocole du patient", Function() Ouverte("frmseldossier") Is Nothing AndAlso f.cnom.SelectedIndex > -1)
        SurLeFil("poids", Function()
                              f.saisie(0).Text = poids
                              Return Nothing
                          End Function)
        ClicJusquAuBout(f.enregistre)
        Dim lu As String = SurLeFil("var_data", Function()
                                                    Dim rs As DAO.Recordset = basSQL.SqlSelect(BasCommun.db_var, "var_data", "num_patient = " & BasCommun.patient.NumPatient & " and num_var = " & BasCommun.calcul_num_var_ext(9, 2))
                                                    Return If(rs.EOF, "", CStr(rs.Fields("valeur").Value))
                                                End Function)
        Return lu & "|" & SurLeFil("protocole repris", Function()
                                                          f.CNom_SelectionChangeCommitted(f.cnom, EventArgs.Empty)
                                                          Return f.saisie(0).Text
                                                      End Function)
    End Function

End Class
