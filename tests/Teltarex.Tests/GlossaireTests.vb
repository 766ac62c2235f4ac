Option Strict Off

''' <summary>
''' L'abrégé-glossaire (frmglossaire) et la fiche d'un abrégé (frminsertglossaire), dans Teltarex
''' que le Pilote mène jusqu'à l'accueil. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class GlossaireTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Un abrégé du glossaire 1 choisi dans la liste du glossaire, « Modifier » : sa fiche s'ouvre
    ' sur son nom et son texte.
    <Test>
    Public Sub AbregeModifieOuvreSaFiche()
        Assert.That(p.FicheDeLAbrege("ABDO", "Abdomen souple"), [Is].EqualTo("ABDO|Abdomen souple"), p.Journal())
    End Sub

    ' Le dernier abrégé écrit (le dernier de la table), sa fiche ouverte par « Modifier », puis
    ' « Suivant » : la fiche reste sur lui, « Suivant » éteint ; puis « >> » : le dernier du
    ' glossaire, lui encore.
    <Test>
    Public Sub SuivantSurLeDernierAbrege()
        Assert.That(p.FicheDeLAbrege("ZYGO", "Zygoma", True), [Is].EqualTo("ZYGO|Zygoma|ZYGO|False|ZYGO"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' L'abrégé écrit dans le glossaire 1, le glossaire affiché, l'abrégé choisi et « Modifier » :
    ' rend « nom|texte » de la fiche ouverte (avec suivant, « Suivant » puis « >> » cliqués : puis
    ' « |nom|Suivant permis|nom »), puis la ferme par Annuler.
    Public Function FicheDeLAbrege(ByVal nom As String, ByVal texte As String, Optional ByVal suivant As Boolean = False) As String
        RepondreAuxMessages()
        Dim g As frmglossaire = Global.Teltarex.My.MyProject.Forms.frmglossaire
        SurLeFil("abrégé et glossaire", Function()
                                           NumGlossaireMem = 1
                                           NumSousGlossaireMem = 0
                                           basSQL.SqlInit()
                                           basSQL.SqlAjout("num_glossaire", 1)
                                           basSQL.SqlAjout("num_sous_glossaire", 0)
                                           basSQL.SqlAjout("nom", nom)
                                           basSQL.SqlAjout("texte", texte)
                                           basSQL.SqlInsert(BasCommun.db_loc, "glossaire")
                                           g.maj_glossaire(-2, 0)
                                           For i As Integer = 0 To g.liste.Items.Count - 1
                                               If g.liste.Items(i).ToString() = nom Then g.liste.SelectedIndex = i
                                           Next
                                           Return Nothing
                                       End Function)
        SurLeFil("clic sur modifier", Function() Cliquer({g.modifier}))
        AttendreQue("la fiche de l'abrégé", Function() Ouverte("frminsertglossaire") IsNot Nothing OrElse Not enCours.Contains(g.modifier))
        Dim f As frminsertglossaire = Fenetre("frminsertglossaire")
        If f Is Nothing OrElse Not f.Visible Then Return "pas de fiche"
        ' La fiche se remplit à son activation (sans gestionnaire de fenêtres, donnée ici).
        Dim lu As String = SurLeFil("fiche", Function()
                                                 f.frminsertglossaire_Activated(f, EventArgs.Empty)
                                                 Return f.nom.Text & "|" & f.texte.Text
                                             End Function)
        If suivant Then
            ClicJusquAuBout(f.bouton_doc_suivant)
            lu &= "|" & CStr(SurLeFil("suivant", Function() f.nom.Text & "|" & f.bouton_doc_suivant.Enabled))
            ClicJusquAuBout(f.bouton_doc_fin)
            lu &= "|" & CStr(SurLeFil("dernier", Function() f.nom.Text))
        End If
        ClicJusquAuBout(f.annule_frm)
        AttendreQue("la fin de Modifier", Function() Not enCours.Contains(g.modifier))
        Return lu
    End Function

End Class
