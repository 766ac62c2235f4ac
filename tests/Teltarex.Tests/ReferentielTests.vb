Option Strict Off

''' <summary>
''' Les données Sesam Vitale des modèles (tarifs, organismes, médecins de la démonstration),
''' dans Teltarex que le Pilote mène jusqu'à l'accueil, sans lecteur de cartes. Chaque attente a sa
''' limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class ReferentielTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Le paramétrage Sesam Vitale (écran 110) : ses onglets et ses listes lues des tables ; la
    ' création express d'un acte NGAP ouverte de là : l'acte C chargé en quittant son code, puis
    ' un nouvel acte enregistré dans le référentiel avec son prix.
    <Test, Order(1)>
    Public Sub ParametrageSesamVitaleEtCreationDActe()
        Assert.That(p.ParametrageSesamVitale(), [Is].EqualTo("7|5|4|6#Consultation|25#TST|Acte d'essai|12"), p.Journal())
    End Sub

    ' L'écran Sesam Vitale de l'accueil : « Etats des LOTS », « Suivi des Tiers Payant » et « Etat
    ' des messages de service » s'ouvrent sur leurs listes vides (lots, paiements, erreurs de
    ' traitement de la base de facturation) et se ferment.
    <Test, Order(2)>
    Public Sub ListesDeLEcranSesamVitale()
        Assert.That(p.SesamVitaleDepuisLAccueil(), [Is].EqualTo("frmcompta_fse|True"), p.Journal())
        Assert.That(p.ListesSesamVitale(), [Is].EqualTo("Corbeille départ [aucun lot]|0 paiement(s) attendu(s), reste dû : 0,00|Aucune erreur de traitement"), p.Journal())
    End Sub

    ' « Message vers organisme » : le régime 01 choisi liste ses organismes, le premier montré.
    <Test, Order(3)>
    Public Sub MessageVersUnOrganisme()
        Assert.That(p.MessageVersOrganisme("01"), [Is].EqualTo("CPAM de Paris - Caisse: 751|751|2"), p.Journal())
    End Sub

    ' Le régime 03, sans organisme, puis le régime 01 : rien à enregistrer en quittant le 03, et
    ' les organismes du 01 listés.
    <Test, Order(4)>
    Public Sub MessageVersUnOrganismeApresUnRegimeSansOrganisme()
        Assert.That(p.MessageVersOrganisme("01", "03"), [Is].EqualTo("CPAM de Paris - Caisse: 751|751|2"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend « onglets|prestations|spécialités|régimes » du paramétrage, puis « libellé|prix » de
    ' l'acte C chargé et « code|libellé|prix » de l'acte créé, relus dans le référentiel.
    Public Function ParametrageSesamVitale() As String
        RepondreAuxMessages()
        Dim d As frmdefssv = Ecran(110, "frmdefssv")
        Dim lu As String = SurLeFil("listes", Function() d.ssv.TabPages.Count & "|" & d.lprestation.Items.Count & "|" & d.cspecialite.Items.Count & "|" & d.Cregime.Items.Count)
        For i As Integer = 1 To 6
            Dim k As Integer = i
            SurLeFil("onglet " & k, Function()
                                        d.ssv.SelectedIndex = k
                                        Return Nothing
                                    End Function)
        Next
        SurLeFil("clic sur Button9", Function() Cliquer({d.Button9}))
        ' La fenêtre de la bibliothèque n'a pas de nom : elle est trouvée par sa classe.
        Dim f As Form = Nothing
        AttendreQue("la création express", Function()
                                                f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(g) g.GetType().Name = "Formcreateacte" AndAlso g.Visible)
                                                Return f IsNot Nothing
                                            End Function)
        ' Ses contrôles n'ont pas de nom non plus : ils sont pris par les champs de la classe.
        Dim champ As Func(Of String, Control) = Function(n) CType(f.GetType().GetProperty(n, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Control)
        Dim quitter As Action(Of Control) = Sub(c) GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
        lu &= "#" & SurLeFil("acte C", Function()
                                             champ("Text1").Text = "C"
                                             quitter(champ("Text1"))
                                             Return champ("Text2").Text & "|" & champ("Text3").Text
                                         End Function)
        ClicJusquAuBout(champ("Command3"))
        SurLeFil("nouvel acte", Function()
                                    champ("Text1").Text = "TST"
                                    quitter(champ("Text1"))
                                    champ("Text2").Text = "Acte d'essai"
                                    champ("Text3").Text = "12"
                                    Return Nothing
                                End Function)
        ClicJusquAuBout(champ("Command1"))
        lu &= "#" & SurLeFil("relecture", Function()
                                              Dim rs As DAO.Recordset = ZenveLio.accesbd32.bdd.OpenRecordset("select * from prestations where code = 'TST'")
                                              Dim r As String = If(rs.EOF, "", rs.Fields("code").Value & "|" & rs.Fields("libelle").Value)
                                              rs = ZenveLio.accesbd32.bdd.OpenRecordset("select * from prixpreste where prestation = 'TST'")
                                              Return r & "|" & If(rs.EOF, "", CStr(rs.Fields("prixconv").Value))
                                          End Function)
        ClicJusquAuBout(champ("Command2"))
        AttendreQue("la fin de la création express", Function() Not enCours.Contains(d.Button9))
        Return lu
    End Function

    ' Rend, pour les lots, les tiers payants et les messages de service de l'écran Sesam Vitale, le
    ' titre ou la ligne de la fenêtre qui dit ce qu'elle liste, puis la ferme (« Fermer »). Les
    ' fenêtres de la bibliothèque sont trouvées par leur classe.
    Public Function ListesSesamVitale() As String
        Dim ecran As Form = Fenetre("frmcompta_fse")
        Dim l As New List(Of String)
        For Each b As KeyValuePair(Of String, String) In {New KeyValuePair(Of String, String)("_bouton_1", "OutBox"),
                                                          New KeyValuePair(Of String, String)("_bouton_7", "ftableausuivitierspayants"),
                                                          New KeyValuePair(Of String, String)("_bouton_10", "ErreursTrans")}
            Dim bouton As Control = ecran.Controls.Find(b.Key, True)(0)
            SurLeFil("clic sur " & b.Key, Function() Cliquer({bouton}))
            Dim f As Form = Nothing
            AttendreQue(b.Value, Function()
                                     f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(g) g.GetType().Name = b.Value AndAlso g.Visible)
                                     Return f IsNot Nothing
                                 End Function)
            l.Add(SurLeFil("liste", Function() If(b.Value = "ftableausuivitierspayants", TextesDe(f).First(Function(t) t.Contains("attendu")), f.Text)))
            ClicJusquAuBout(ControlesDe(f).First(Function(c) TypeOf c Is Button And c.Text = "&Fermer"))
            AttendreQue("la fin du clic sur " & b.Key, Function() Not enCours.Contains(bouton))
        Next
        Return String.Join("|", l)
    End Function

    ' Rend « organisme choisi|caisse|organismes listés » du message vers un organisme du régime,
    ' choisi après le régime « avant » quand il est donné.
    Public Function MessageVersOrganisme(ByVal regime As String, Optional ByVal avant As String = "") As String
        Dim mdi As FrmMdi = Fenetre("FrmMdi")
        ' Rouverte, la fenêtre attend la fin de sa boucle modale précédente.
        AttendreQue("la fin du message précédent", Function() Fenetre("frmcpsmessage") Is Nothing OrElse Not Fenetre("frmcpsmessage").Modal)
        ' Posté comme un clic : la fenêtre s'ouvre en modal.
        SurLeFil("menu", Function() mdi.BeginInvoke(New MethodInvoker(Sub() mdi.menu_sesam_organisme.PerformClick())))
        AttendreQue("le message vers un organisme", Function() Ouverte("frmcpsmessage") IsNot Nothing)
        Dim f As frmcpsmessage = Fenetre("frmcpsmessage")
        Dim lu As String = SurLeFil("organismes", Function()
                                                      For Each r As String In {avant, regime}
                                                          For i As Integer = 0 To f.cregime.Items.Count - 1
                                                              If r <> "" AndAlso f.cregime.GetItemText(f.cregime.Items(i)).StartsWith(r) Then f.cregime.SelectedIndex = i
                                                          Next
                                                      Next
                                                      Return f.Corganisme.Text & "|" & f.caisse.Text & "|" & f.Corganisme.Items.Count
                                                  End Function)
        ClicJusquAuBout(f.annule_frm)
        Return lu
    End Function

    Private Shared Function ControlesDe(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(ControlesDe(c)))
    End Function

    Private Shared Function TextesDe(ByVal parent As Control) As IEnumerable(Of String)
        Return ControlesDe(parent).Select(Function(c) c.Text)
    End Function

End Class
