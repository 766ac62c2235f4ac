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
    <Test>
    Public Sub ParametrageSesamVitaleEtCreationDActe()
        Assert.That(p.ParametrageSesamVitale(), [Is].EqualTo("7|5|4|6#Consultation|25#TST|Acte d'essai|12"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend « onglets|prestations|spécialités|régimes » du paramétrage, puis « libellé|prix » de
    ' l'acte C chargé et « code|libellé|prix » de l'acte créé, relus dans le référentiel.
    Public Function ParametrageSesamVitale() As String
        RepondreAuxMessages()
        Dim d As frmdefssv = Ecran(110, "frmdefssv")
        Dim lu As String = SurLeFil("listes", Function() d.ssv.TabPages.Count & "|" & d.lprestation.Items.Count & "|" & d.cspecialite.Items.Count & "|" & d.Cregime.Items.Count)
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

End Class
