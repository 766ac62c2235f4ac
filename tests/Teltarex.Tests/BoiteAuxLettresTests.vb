Option Strict Off

''' <summary>
''' La boîte aux lettres (frmtransfert, écran 700), ouverte depuis l'accueil de Teltarex que le
''' Pilote mène jusqu'à l'accueil. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class BoiteAuxLettresTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Retour : l'accueil revient, avec son contenu.
    <Test>
    Public Sub RetourRendLAccueil()
        Assert.That(p.RetourDeLaBoiteAuxLettres(), [Is].EqualTo("frmmenu|True"), p.Journal())
    End Sub

    ' Un texte de la boîte choisi : le double-clic sur son aperçu, celui sur la liste et la loupe
    ' le donnent chacun au bureau (xdg-open), et la boîte reste ouverte.
    <Test>
    Public Sub DocumentDonneAuBureau()
        Dim document As String = Path.Combine(Pilote.Dossier(), "Boite", "note.txt")
        Bureau.Ecouter()
        Assert.That(p.DocumentDeLaBoiteOuvert("note.txt"), [Is].EqualTo("frmtransfert"), p.Journal())
        Assert.That(Bureau.Ouvertures(3), [Is].EqualTo({document, document, document}), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend « fenêtre active|contenu de l'accueil visible ».
    Public Function RetourDeLaBoiteAuxLettres() As String
        RepondreAuxMessages()
        Dim f As frmtransfert = Ecran(700, "frmtransfert")
        ClicJusquAuBout(f.retour)
        Dim accueil As Func(Of Boolean) = Function() FenetreActive() = "frmmenu" AndAlso Fenetre("frmmenu").Controls.Find("tout", False).All(Function(t) t.Visible)
        Dim limite As Date = Now.AddSeconds(15)
        Do Until CBool(SurLeFil("accueil", Function() accueil())) Or Now > limite
            Thread.Sleep(200)
        Loop
        Return SurLeFil("accueil", Function() FenetreActive() & "|" & accueil())
    End Function

    ' Le document mis dans la boîte (C:\teltarex\boite), l'écran ouvert, le document choisi dans
    ' la liste : double-clic sur son aperçu, puis sur la liste, clic sur la loupe. Rend la fenêtre
    ' active ensuite ; Retour la ferme.
    Public Function DocumentDeLaBoiteOuvert(ByVal nom As String) As String
        RepondreAuxMessages()
        File.WriteAllText(RepertoireLoocal & "boite\" & nom, "Compte rendu")
        Dim f As frmtransfert = Ecran(700, "frmtransfert")
        Dim doubleClic As MethodInfo = GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        SurLeFil("double-clics", Function()
                                     f.docu_file(0).SelectedIndex = f.docu_file(0).FindStringExact(nom)
                                     doubleClic.Invoke(f.TextePreview, {EventArgs.Empty})
                                     doubleClic.Invoke(f.docu_file(0), {EventArgs.Empty})
                                     Return Nothing
                                 End Function)
        ClicJusquAuBout(f.btEditeur)
        Dim active As String = SurLeFil("fenêtre", Function() FenetreActive())
        ClicJusquAuBout(f.retour)
        Return active
    End Function

End Class
