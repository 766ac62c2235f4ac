' The IxraNix installation dialog: its first panel (IxraNix already there) chooses the kind of post.
<TestFixture>
Public Class FrmmajTests
    Private Function Ouvrir(posteEnregistre As String) As Frmmaj
        gstrposte = posteEnregistre
        gstrTitle = "Mise à jour de IxraNix"
        vtypeinstall = 2
        Dim f As New Frmmaj()
        f.Show()
        Return f
    End Function

    <Test>
    Public Sub ChoisitLeMonoPoste()
        Dim f As Frmmaj = Ouvrir("A")
        f.Command1.PerformClick()
        Assert.AreEqual(-1, vtypeinstall)
        Assert.IsTrue(f.IsDisposed)
    End Sub

    <Test>
    Public Sub DemandeConfirmationSurUnPosteReseau()
        Dim f As Frmmaj = Ouvrir("C")
        Using New Boites("No")
            f.Command1.PerformClick()
        End Using
        Assert.AreEqual(2, vtypeinstall)
        Assert.IsTrue(f.Visible)
        Using New Boites("Yes")
            f.Command1.PerformClick()
        End Using
        Assert.AreEqual(-1, vtypeinstall)
    End Sub

    ' Un mono-poste enregistré ("A") puis le choix confirmé d'un poste réseau : aucune lettre de la
    ' liste ne correspond, la liste revient sur "B" (la lecture après la dernière lettre s'arrêtait
    ' hors des limites).
    <Test>
    Public Sub ChoisitUnPosteReseauApresUnMonoPoste()
        Dim f As Frmmaj = Ouvrir("A")
        Try
            Using New Boites("Yes")
                f.Command3.PerformClick()
            End Using
            Assert.AreEqual(0, vtypeinstall)
            Assert.AreEqual("B", f.Combo1.Text)
        Finally
            ' La fenêtre reste ouverte sur le panneau du poste réseau : fermée sans passer par End.
            f.Dispose()
        End Try
    End Sub

    ' La recherche du fichier d'initialisation (findpath) refermée par sa case de fermeture, sans
    ' choix, rend un nom vide (l'abandon) et non le fichier choisi à la recherche précédente.
    <Test>
    Public Sub RechercheFermeeSansChoixRendUnNomVide()
        Dim dossier As String = Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "c", "recherche")
        Directory.CreateDirectory(dossier)
        File.WriteAllText(Path.Combine(dossier, "fisim32.ini"), "")
        Dim choisir As Boolean = True
        Using minuteur As New Timer With {.Interval = 200}
            AddHandler minuteur.Tick, Sub()
                                          Dim f As WinSeek = Application.OpenForms.OfType(Of WinSeek)().FirstOrDefault(Function(x) x.Visible)
                                          If f Is Nothing Then Exit Sub
                                          If choisir Then f.filList.SelectedIndex = 0 : f.Command2.PerformClick() Else f.Close()
                                      End Sub
            minuteur.Start()
            StringAssert.EndsWith("\fisim32.ini", findpath("C:\recherche", "fisim32.ini"))
            choisir = False
            Assert.AreEqual("", findpath("C:\recherche", "fisim32.ini"))
        End Using
    End Sub

    ' Un fichier surligné dans la recherche, puis la fenêtre refermée par sa case de fermeture sans
    ' appuyer sur Ok : c'est un abandon, le nom rendu est vide.
    <Test>
    Public Sub RechercheFermeeApresUnFichierSurligneRendUnNomVide()
        Dim dossier As String = Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "c", "recherche")
        Directory.CreateDirectory(dossier)
        File.WriteAllText(Path.Combine(dossier, "fisim32.ini"), "")
        Using minuteur As New Timer With {.Interval = 200}
            AddHandler minuteur.Tick, Sub()
                                          Dim f As WinSeek = Application.OpenForms.OfType(Of WinSeek)().FirstOrDefault(Function(x) x.Visible)
                                          If f Is Nothing Then Exit Sub
                                          f.filList.SelectedIndex = 0
                                          f.Close()
                                      End Sub
            minuteur.Start()
            Assert.AreEqual("", findpath("C:\recherche", "fisim32.ini"))
        End Using
    End Sub

    ' Un fichier surligné, puis un autre motif de recherche qui recharge la liste sans choix : Ok ne
    ' tombe plus en erreur, la recherche rend un nom vide.
    <Test>
    Public Sub OkApresUnNouveauMotifSansChoixRendUnNomVide()
        Dim dossier As String = Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "c", "recherche")
        Directory.CreateDirectory(dossier)
        File.WriteAllText(Path.Combine(dossier, "fisim32.ini"), "")
        Dim erreur As Exception = Nothing
        Using minuteur As New Timer With {.Interval = 200}
            AddHandler minuteur.Tick, Sub()
                                          Dim f As WinSeek = Application.OpenForms.OfType(Of WinSeek)().FirstOrDefault(Function(x) x.Visible)
                                          If f Is Nothing Then Exit Sub
                                          f.filList.SelectedIndex = 0
                                          f.txtSearchSpec.Text = "*.ini"
                                          Try
                                              f.Command2.PerformClick()
                                          Catch ex As Exception
                                              erreur = ex
                                              f.Close()
                                          End Try
                                      End Sub
            minuteur.Start()
            Assert.AreEqual("", findpath("C:\recherche", "fisim32.ini"))
        End Using
        Assert.IsNull(erreur)
    End Sub
End Class
