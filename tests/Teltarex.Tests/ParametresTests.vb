Option Strict Off

''' <summary>
''' L'écran des paramètres (Personnalisation > Paramétrage, écran 101) dans Teltarex que le Pilote
''' mène jusqu'à l'accueil. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class ParametresTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Les licences listent les médecins de numéro multiple de 100 (num MOD(100) = 0), sans message.
    <Test>
    Public Sub LicencesListees()
        Dim licences As String = p.LicencesListees()
        Assert.That(licences, Does.StartWith("DEMONSTRATION Docteur"), p.Journal())
        Assert.That(p.Journal(), Does.Not.Contain("init_txt_licences"))
    End Sub

    ' Onglet Editions : les réglages de la feuille de soins (en mm) tapés, Enregistrer ; Teltarex.ini
    ' les garde là où l'impression de la feuille les lit, et l'écran rouvert les montre.
    <Test>
    Public Sub ReglagesDeLaFeuilleDeSoinsRelus()
        Assert.That(p.ReglagesFeuilleDeSoins("12", "7"), [Is].EqualTo("12|7|12|7"), p.Journal())
    End Sub

    ' Onglet Options Sesam-Vitale : tiers payant AMO coché, le 2e choix du reçu, le 2e de
    ' l'éditeur, le 1er parcours par défaut, Enregistrer ; tcsoin.ini les garde et l'écran rouvert
    ' les montre.
    <Test>
    Public Sub OptionsSesamVitaleRelues()
        Assert.That(p.OptionsSesamVitale(), [Is].EqualTo("1|1|1|1|True|True|True|0"), p.Journal())
    End Sub

    ' Enregistrer : chaque état imprimé garde la police et la taille du modèle de Teltarex.ini (une
    ' taille 0 arrête l'impression sur New Font).
    <Test>
    Public Sub PolicesEtTaillesDesEtatsGardees()
        Assert.That(p.PolicesEtTaillesDesEtats(), [Is].EqualTo("DejaVu Sans 12|DejaVu Sans Mono 10|DejaVu Sans 12|DejaVu Sans 10"), p.Journal())
    End Sub

    ' Onglet Options Sesam-Vitale, sans carte lue : « En gestion AMC avec Contrat » choisi,
    ' Enregistrer, l'autre choix pris, l'écran rouvert : tcsoin.ini garde le choix (optionTPACS,
    ' sans situation devant) et l'écran le montre.
    <Test>
    Public Sub TiersPayantAcsRelu()
        Assert.That(p.TiersPayantAcs(), [Is].EqualTo("1|True|False"), p.Journal())
    End Sub

    ' Onglet Options Sesam-Vitale : « SESAM Vitale autorisé » coché, Enregistrer, puis décoché,
    ' Enregistrer ; Teltarex.ini garde chaque fois validation_ssv, que le démarrage lit.
    <Test>
    Public Sub SesamVitaleAutoriseEnregistre()
        Assert.That(p.SesamVitaleAutorise(), [Is].EqualTo("True|False"), p.Journal())
    End Sub

    ' Cadre Reçu : chacun des quatre choix est dans le cadre, et le point de sa case est le sien, non
    ' celui d'un autre choix posé dessus.
    <Test>
    Public Sub ChoixDuRecuAtteignables()
        Assert.That(p.ChoixDuRecuAtteignables(), [Is].EqualTo("0|1|2|3"), p.Journal())
    End Sub

    ' Cadre Reçu : la liste montre les imprimantes installées ; « PDF » choisi, Enregistrer ;
    ' tcsoin.ini le garde en printerrecu, que l'impression du reçu lit, et l'écran rouvert le montre.
    <Test>
    Public Sub ImprimanteDuRecuRelue()
        Assert.That(p.ImprimanteDuRecu("PDF"), [Is].EqualTo("PDF|PDF"), p.Journal())
    End Sub

    ' Une base illisible (un fichier qui n'est pas une base) donnée à CompacteBase : le compactage
    ' échoue (message), et le fichier reste en place, intact.
    <Test>
    Public Sub CompactageRateGardeLaBase()
        Assert.That(p.BaseIllisibleApresCompactage(), [Is].EqualTo("pas une base"), p.Journal())
    End Sub

End Class

''' <summary>
''' Le programme Paramétrage, que le Pilote mène jusqu'à l'écran des paramètres : le lecteur de
''' carte y est présent (paslect=0 du tcsoin.ini que la bibliothèque lit ici) et Sesam Vitale non
''' autorisé, sa connexion se fait donc sans code de carte.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class ProgrammeParametrageTests

    ' OK à la connexion la ferme, sans erreur, et l'écran des paramètres s'ouvre.
    <Test>
    Public Sub ConnexionSansCodeJusquAuxParametres()
        Dim p As Pilote = Pilote.JusquALAccueil(parametrage:=True)
        Assert.That(p.FenetreActive(), [Is].EqualTo("Frmparametre"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend le contenu d'une base illisible après CompacteBase, "" si elle n'existe plus.
    Public Function BaseIllisibleApresCompactage() As String
        RepondreAuxMessages()
        Dim base As String = Path.Combine(Dossier(), "altybase", "illisible.mdb")
        File.WriteAllText(base, "pas une base")
        SurLeFil("compactage", Function()
                                   BasBase.CompacteBase(base)
                                   Return Nothing
                               End Function)
        Return If(File.Exists(base), File.ReadAllText(base), "")
    End Function

    ' Enregistrer : rend police et taille de [Ordonnance], [Recette], [Courrier] et [etiquette].
    Public Function PolicesEtTaillesDesEtats() As String
        RepondreAuxMessages()
        ClicJusquAuBout(CType(Ecran(101, "Frmparametre"), Frmparametre).enregistre)
        Return SurLeFil("relecture", Function() String.Join("|", From s In {"Ordonnance", "Recette", "Courrier", "etiquette"} Select BasSysteme.LecIniString(s, "police") & " " & BasSysteme.LecIniVal(s, "taille")))
    End Function

    Public Function LicencesListees() As String
        RepondreAuxMessages()
        Dim f As Form = Ecran(101, "Frmparametre")
        Return SurLeFil("licences", Function() f.Controls.Find("txt_licence", True)(0).Text)
    End Function

    ' Les réglages tapés, Enregistrer, les cases vidées, l'écran rouvert : rend les valeurs de
    ' [Feuille_de_soins] xoff et yoff, puis celles de l'écran.
    Public Function ReglagesFeuilleDeSoins(ByVal x As String, ByVal y As String) As String
        RepondreAuxMessages()
        Dim f As Frmparametre = Ecran(101, "Frmparametre")
        SurLeFil("réglages", Function()
                                 f.xoff_feuille_soins.Text = x
                                 f.yoff_feuille_soins.Text = y
                                 Return Nothing
                             End Function)
        ClicJusquAuBout(f.enregistre)
        SurLeFil("cases vidées", Function()
                                     f.xoff_feuille_soins.Text = ""
                                     f.yoff_feuille_soins.Text = ""
                                     Return Nothing
                                 End Function)
        Ecran(101, "Frmparametre")
        Return SurLeFil("relecture", Function() BasSysteme.LecIniVal("Feuille_de_soins", "xoff") & "|" & BasSysteme.LecIniVal("Feuille_de_soins", "yoff") & "|" & f.xoff_feuille_soins.Text & "|" & f.yoff_feuille_soins.Text)
    End Function

    ' Les options choisies, Enregistrer, d'autres choisies, l'écran rouvert : rend tiersPayantAMO,
    ' oprecu, utittx et parcoursParDefaut de tcsoin.ini, puis les choix de l'écran.
    Public Function OptionsSesamVitale() As String
        RepondreAuxMessages()
        ' La bibliothèque a pris pour tcsoin.ini la ligne de commande du lanceur : celui de
        ' C:\teltarex, comme quand Teltarex est lancé sans argument.
        SurLeFil("tcsoin.ini", Function()
                                   Teleservices.structures_publiques_generales.tcecini = Path.Combine(Dossier(), "tcsoin.ini")
                                   Return Nothing
                               End Function)
        Dim f As Frmparametre = Ecran(101, "Frmparametre")
        SurLeFil("options", Function() Choisir(f, True, 1, 1, 0))
        ClicJusquAuBout(f.enregistre)
        SurLeFil("autres options", Function() Choisir(f, False, 3, 0, 2))
        Ecran(101, "Frmparametre")
        Return SurLeFil("relecture", Function()
                                         Dim ini As String = Teleservices.structures_publiques_generales.tcecini
                                         Dim l As New List(Of String)
                                         For Each c As String() In {({"options", "tiersPayantAMO"}), ({"options", "oprecu"}), ({"options", "utittx"}), ({"options", "parcoursParDefaut"})}
                                             l.Add(CStr(Teleservices.declare32.GetPrivateProfileint(c(0), c(1), -1, ini)))
                                         Next
                                         Return String.Join("|", l) & "|" & f.tpamo.Checked & "|" & f.Option1(1).Checked & "|" & f.optttx(1).Checked & "|" & f.cbParcoursDefaut.SelectedIndex
                                     End Function)
    End Function

    ' Sans situation de carte chargée, comme dans le programme Paramétrage, qui ne lit pas la
    ' carte : « En gestion AMC avec Contrat » choisi, Enregistrer, « En TP Coordonné » pris,
    ' l'écran rouvert : rend optionTPACS de tcsoin.ini, puis les deux choix de l'écran.
    Public Function TiersPayantAcs() As String
        RepondreAuxMessages()
        Dim situation As Short = Teleservices.structures_publiques_cps.situec
        SurLeFil("tcsoin.ini", Function()
                                   Teleservices.structures_publiques_generales.tcecini = Path.Combine(Dossier(), "tcsoin.ini")
                                   Teleservices.structures_publiques_cps.situec = 0
                                   Return Nothing
                               End Function)
        Dim f As Frmparametre = Ecran(101, "Frmparametre")
        SurLeFil("contrat", Function()
                                f.rbtpContrat.Checked = True
                                Return Nothing
                            End Function)
        ClicJusquAuBout(f.enregistre)
        SurLeFil("coordonné", Function()
                                  f.rbtpCoord.Checked = True
                                  Return Nothing
                              End Function)
        Ecran(101, "Frmparametre")
        Return SurLeFil("relecture", Function()
                                         Teleservices.structures_publiques_cps.situec = situation
                                         Return Teleservices.declare32.GetPrivateProfileint("options", "optionTPACS", -1, Teleservices.structures_publiques_generales.tcecini) & "|" & f.rbtpContrat.Checked & "|" & f.rbtpCoord.Checked
                                     End Function)
    End Function

    Public Sub LancerLeParametrage()
        nomProgramme = "Paramétrage"
        ecranFinal = "Frmparametre"
        Lancer()
    End Sub

    ' Rend validation_ssv de Teltarex.ini après chacun des deux enregistrements.
    Public Function SesamVitaleAutorise() As String
        RepondreAuxMessages()
        Dim f As Frmparametre = Ecran(101, "Frmparametre")
        Dim l As New List(Of String)
        For Each coche As Boolean In {True, False}
            SurLeFil("case", Function()
                                 f.CheckBox1.Checked = coche
                                 Return Nothing
                             End Function)
            ClicJusquAuBout(f.enregistre)
            l.Add(SurLeFil("relecture", Function() CStr(BasSysteme.LecIniBool("ssv", "validation_ssv"))))
        Next
        Return String.Join("|", l)
    End Function

    ' Rend les indices des choix du reçu atteignables au point de leur case.
    Public Function ChoixDuRecuAtteignables() As String
        RepondreAuxMessages()
        Dim f As Frmparametre = Ecran(101, "Frmparametre")
        Return SurLeFil("choix", Function()
                                     Dim l As New List(Of String)
                                     For j As Integer = 0 To 3
                                         Dim o As RadioButton = f.Option1(j)
                                         Dim pt As New Drawing.Point(o.Left + 4, o.Top + o.Height \ 2)
                                         If f.frame2.ClientRectangle.Contains(pt) AndAlso f.frame2.GetChildAtPoint(pt) Is o Then l.Add(CStr(j))
                                     Next
                                     Return String.Join("|", l)
                                 End Function)
    End Function

    ' L'imprimante choisie, Enregistrer, une autre prise, l'écran rouvert : rend printerrecu de
    ' tcsoin.ini, puis l'imprimante que la liste montre.
    Public Function ImprimanteDuRecu(ByVal imprimante As String) As String
        RepondreAuxMessages()
        SurLeFil("tcsoin.ini", Function()
                                   Teleservices.structures_publiques_generales.tcecini = Path.Combine(Dossier(), "tcsoin.ini")
                                   Return Nothing
                               End Function)
        Dim f As Frmparametre = Ecran(101, "Frmparametre")
        SurLeFil("imprimante", Function()
                                   f.List4.SelectedItem = imprimante
                                   Return Nothing
                               End Function)
        ClicJusquAuBout(f.enregistre)
        SurLeFil("autre imprimante", Function()
                                         f.List4.SelectedIndex = -1
                                         Return Nothing
                                     End Function)
        Ecran(101, "Frmparametre")
        Return SurLeFil("relecture", Function()
                                         Dim lu As String = Space(255)
                                         Dim n As Integer = Teleservices.declare32.GetPrivateProfileString("options", "printerrecu", "", lu, 255, Teleservices.structures_publiques_generales.tcecini)
                                         Return Left(lu, n) & "|" & f.List4.Text
                                     End Function)
    End Function

    Private Shared Function Choisir(ByVal f As Object, ByVal amo As Boolean, ByVal recu As Integer, ByVal editeur As Integer, ByVal parcours As Integer) As Object
        f.tpamo.Checked = amo
        f.Option1(recu).Checked = True
        f.optttx(editeur).Checked = True
        CType(f.Controls.Find("cbParcoursDefaut", True)(0), ComboBox).SelectedIndex = parcours
        Return Nothing
    End Function

End Class
