Option Strict Off

''' <summary>
''' L'écran d'ordonnance dans Teltarex démarré par le Pilote, pour un patient fait à l'écran, hors
''' consultation : la recherche par classe ATC, le renouvellement de l'ordonnance imprimé, le bouton
''' qui fait glisser l'écran, la case Chronique, le chargement des anciennes ordonnances et les
''' détails d'un médicament.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class PrescriptionTests

    Private ecrans As EcransPrescription

    <OneTimeSetUp>
    Public Sub Demarrer()
        Dim install As String = Pilote.Dossier()
        Pilote.Installer(install)
        Dim domaine As AppDomain = AppDomain.CreateDomain("Teltarex", Nothing, New AppDomainSetup With {.ApplicationBase = install})
        ecrans = CType(domaine.CreateInstanceFromAndUnwrap(GetType(EcransPrescription).Assembly.Location, GetType(EcransPrescription).FullName), EcransPrescription)
        ecrans.Demarrer("CLASSE", "Octave")
        ecrans.Ecran()
    End Sub

    <OneTimeTearDown>
    Public Sub Arreter()
        If ecrans IsNot Nothing Then ecrans.Arreter()
    End Sub

    ' Recherche par classe ATC, la classe N choisie dans la première liste : ses médicaments dans
    ' la liste, ses sous-classes dans la suivante.
    <Test>
    Public Sub ClasseChoisieListeSesMedicaments()
        Dim r As String() = ecrans.ClasseAtc("N ")
        Assert.That(r(0), Does.Contain("PARACETAMOL").And.Not.Contain("IBUPROFENE"), ecrans.Journal())
        Assert.That(r(1), Does.StartWith("N02 "), ecrans.Journal())
    End Sub

    ' Une ordonnance enregistrée, Renouvellement cliqué deux fois : l'ordonnance imprimée le dit.
    <Test>
    Public Sub RenouvellementImprime()
        ecrans.Nouvelle()
        ecrans.Ordonnance("AMOX", "1", "2", "3")
        ecrans.Cliquer("BRenouvelementOrdo", 2)
        Assert.That(ecrans.OrdonnanceImprimee("Octave"), Does.Contain("Ordonnance à renouveler 2 fois"), ecrans.Journal())
        ecrans.Nouvelle()
    End Sub

    ' L'écran glissé par « > », un autre écran puis celui-ci de nouveau : le bouton est revenu à « > »,
    ' dans la fenêtre.
    <Test>
    Public Sub BoutonDeGlissementRevient()
        Assert.That(ecrans.GlisseEtRevient(), [Is].EqualTo(">|True"), ecrans.Journal())
    End Sub

    ' Une ordonnance faite la case Chronique décochée, imprimée (l'impression la relit et
    ' l'enregistre), puis rechoisie dans les anciennes : elle n'est pas chronique.
    <Test>
    Public Sub ChroniqueSuitLaCase()
        ecrans.Nouvelle()
        ecrans.Ordonnance("IBU", "1", "2", "3")
        ecrans.OrdonnanceImprimee("Octave")
        Dim r As String() = ecrans.Chronique("IBUPROFENE")
        Assert.That(r(0), Does.Not.StartWith("Chronique"), ecrans.Journal())
        Assert.That(r(1), [Is].EqualTo("False|False"), ecrans.Journal())
        ecrans.Nouvelle()
    End Sub

    ' Trois ordonnances enregistrées : Annuler, qui relit le traitement du patient, et le choix
    ' d'une ancienne rendent la main en quelques secondes.
    <Test>
    Public Sub AnciennesOrdonnancesVite()
        For Each m As String In {"PARA", "AMOX", "IBU"}
            ecrans.Nouvelle()
            ecrans.Ordonnance(m, "1", "2", "3")
        Next
        Dim chrono As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        ecrans.Nouvelle()
        ecrans.Ancienne("AMOXICILLINE")
        Assert.That(chrono.Elapsed.TotalSeconds, [Is].LessThan(8), ecrans.Journal())
        ecrans.Nouvelle()
    End Sub

    ' Le médicament choisi dans la liste, Informations : la fiche nomme le médicament et montre
    ' une de ses pages.
    <Test>
    Public Sub DetailsDuMedicament()
        Dim r As String() = ecrans.Details("N ")
        Assert.That(r(0), Does.Contain("PARACETAMOL"), ecrans.Journal())
        Assert.That(r(1), Does.Contain("PARACETAMOL"), ecrans.Journal())
    End Sub

    ' Recherche par intention thérapeutique, « dou » tapé : l'intention Douleur listée ; choisie,
    ' les médicaments de ses groupes dans la liste.
    <Test>
    Public Sub IntentionChoisieListeSesMedicaments()
        Dim r As String() = ecrans.Intention("dou")
        Assert.That(r(0), [Is].EqualTo("Douleur"), ecrans.Journal())
        Assert.That(r(1), Does.Contain("PARACETAMOL").And.Contain("IBUPROFENE").And.Not.Contain("AMOXICILLINE"), ecrans.Journal())
    End Sub

    ' La liste de biologie du cabinet donne la lettre clé B à la glycémie (coefficient 20) et à la
    ' NFS (35) ; toutes deux double-cliquées sur l'écran de biologie : le total de l'écran, au prix
    ' de l'acte B (0,27 €), après chacune.
    <Test>
    Public Sub BiologieALettreCleChiffree()
        Dim r As String() = ecrans.BiologieChiffree("GLYCEMIE A JEUN", "NUMERATION FORMULE SANGUINE")
        Assert.That(r(0), Does.StartWith("Total : 5,40 €"), ecrans.Journal())
        Assert.That(r(1), Does.StartWith("Total : 14,85 €"), ecrans.Journal())
    End Sub

End Class

''' <summary>
''' Le traitement d'un patient relu par l'écran d'ordonnance, dans une session neuve : les
''' médicaments de ses ordonnances y sont lus pour la première fois.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class TraitementTests

    Private ecrans As EcransPrescription

    <OneTimeSetUp>
    Public Sub Demarrer()
        Dim install As String = Pilote.Dossier()
        Pilote.Installer(install)
        Dim domaine As AppDomain = AppDomain.CreateDomain("Teltarex", Nothing, New AppDomainSetup With {.ApplicationBase = install})
        ecrans = CType(domaine.CreateInstanceFromAndUnwrap(GetType(EcransPrescription).Assembly.Location, GetType(EcransPrescription).FullName), EcransPrescription)
        ecrans.Demarrer("TRAITE", "Ursule")
    End Sub

    <OneTimeTearDown>
    Public Sub Arreter()
        If ecrans IsNot Nothing Then ecrans.Arreter()
    End Sub

    ' Une ordonnance de paracétamol, puis quatre autres dont deux médicaments neufs dans la
    ' session, et le traitement des cinq relu par Annuler : en quelques secondes.
    <Test>
    Public Sub CinqOrdonnancesVite()
        ecrans.Ordonnance("PARA", "1", "2", "3")
        Dim chrono As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        For Each m As String In {"AMOX", "IBU", "PARA", "AMOX"}
            ecrans.Nouvelle()
            ecrans.Ordonnance(m, "1", "2", "3")
        Next
        ecrans.Nouvelle()
        Dim secondes As Double = chrono.Elapsed.TotalSeconds
        Assert.That(ecrans.Ancienne("IBUPROFENE"), [Is].EqualTo(5), ecrans.Journal())
        Assert.That(secondes, [Is].LessThan(20), ecrans.Journal())
    End Sub

End Class

''' <summary>
''' Les écrans de EcransOrdonnance, et ce que ces tests font de plus sur l'écran d'ordonnance.
''' </summary>
Public Class EcransPrescription
    Inherits EcransOrdonnance

    ' L'écran d'ordonnance ouvert, comme par son bouton.
    Public Sub Ecran()
        SurOrdonnance(Function(f)
                          appel_frm_outil(300)
                          Return Nothing
                      End Function)
    End Sub

    Private Shared Sub Clic(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ' Le bouton de ce nom cliqué n fois.
    Public Sub Cliquer(ByVal nom As String, ByVal n As Integer)
        SurOrdonnance(Function(f)
                          For i As Integer = 1 To n
                              Clic(f.Controls.Find(nom, True)(0))
                          Next
                          Return Nothing
                      End Function)
    End Sub

    ' La recherche par classe, la classe dont le texte commence ainsi choisie dans la première
    ' liste : rend la liste des médicaments et celle des sous-classes ; la recherche par nom
    ' reprend ensuite.
    Public Function ClasseAtc(ByVal classe As String) As String()
        Return SurOrdonnance(Function(o)
                                 Dim f As FrmOrdonnance = o
                                 Clic(f._SSRecherche_1)
                                 For i As Integer = 0 To f._CClasse_0.Items.Count - 1
                                     If f._CClasse_0.Items(i).ToString().StartsWith(classe) Then f._CClasse_0.SelectedIndex = i
                                 Next
                                 Dim r As String() = {String.Join("|", f.lnom.Items.Cast(Of Object)()), String.Join("|", f._CClasse_1.Items.Cast(Of Object)())}
                                 Clic(f._SSRecherche_0)
                                 Return r
                             End Function)
    End Function

    ' « > » cliqué, l'état civil puis l'ordonnance ouverts : le texte du bouton, et s'il est dans
    ' la fenêtre.
    Public Function GlisseEtRevient() As String
        Return SurOrdonnance(Function(f)
                                 Clic(f.BDecale4_3)
                                 appel_frm_outil(200)
                                 appel_frm_outil(300)
                                 Dim b As Control = f.BDecale4_3
                                 Return b.Text & "|" & f.ClientRectangle.Contains(f.RectangleToClient(b.RectangleToScreen(b.ClientRectangle)))
                             End Function)
    End Function

    ' L'ordonnance enregistrée : son nom dans docu_data ; puis, rechoisie dans les anciennes, la
    ' case Chronique et le drapeau de l'ordonnance.
    Public Function Chronique(ByVal medicament As String) As String()
        Dim num As Integer = SurOrdonnance(Function(f) OrdonnanceEnCours.NumOrdo)
        Dim nom As String = SurOrdonnance(Function(f) SelEnrNum(db_docu, "docu_data", num).Fields("nom").Value)
        Nouvelle()
        Ancienne(medicament)
        Return {nom, SurOrdonnance(Function(f) f.FlgChronique.Checked & "|" & OrdonnanceEnCours.FlgChronique)}
    End Function

    ' La recherche par intention, le texte tapé, la liste des intentions attendue, la première
    ' choisie : rend les intentions et les médicaments listés ; la recherche par nom reprend.
    Public Function Intention(ByVal texte As String) As String()
        SurOrdonnance(Function(o)
                          Clic(CType(o, FrmOrdonnance)._SSRecherche_3)
                          CType(o, FrmOrdonnance).TNom.Text = texte
                          Return Nothing
                      End Function)
        Dim limite As Date = Now.AddSeconds(60)
        Do Until CBool(SurOrdonnance(Function(o) CType(o, FrmOrdonnance).LRubrique.Items.Count > 0 And Not BBasFrmOrdonnance.FlgRechercheEnCours))
            If Now > limite Then Throw New TimeoutException("la liste des intentions" & vbLf & Journal())
            Thread.Sleep(500)
        Loop
        Return SurOrdonnance(Function(o)
                                 Dim f As FrmOrdonnance = o
                                 f.LRubrique.SelectedIndex = 0
                                 Dim r As String() = {String.Join("|", f.LRubrique.Items.Cast(Of Object)()), String.Join("|", f.lnom.Items.Cast(Of Object)())}
                                 Clic(f._SSRecherche_0)
                                 f.TNom.Text = ""
                                 Return r
                             End Function)
    End Function

    ' La biologie (écran 301), la lettre clé B donnée aux actes 3 (glycémie, coefficient 20) et 2
    ' (NFS, 35) de la liste du cabinet ; chaque acte cherché par son nom puis double-cliqué dans la
    ' liste : rend le total que l'écran affiche après chacun. L'ordonnance est rouverte.
    Public Function BiologieChiffree(ByVal ParamArray actes As String()) As String()
        Dim f As frmdocument = SurOrdonnance(Function(o)
                                                 For Each a As Integer() In {New Integer() {3, 20}, New Integer() {2, 35}}
                                                     basSQL.SqlInit()
                                                     basSQL.SqlAjout("lettre_clef", "B")
                                                     basSQL.SqlAjout("coeff", a(1))
                                                     basSQL.SqlUpdate(BasCommun.db_com, "bio_base", "where num = " & a(0))
                                                 Next
                                                 appel_frm_outil(301)
                                                 Return Application.OpenForms("frmdocument")
                                             End Function)
        Dim r As New List(Of String)
        For Each acte As String In actes
            SurOrdonnance(Function(o)
                              f.tnom.Text = acte
                              f.tnom.SelectionStart = acte.Length
                              GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.tnom, New Object() {New KeyEventArgs(Keys.Y)})
                              Return Nothing
                          End Function)
            Dim limite As Date = Now.AddSeconds(60)
            Do Until CBool(SurOrdonnance(Function(o) f.lnom.Items.Count > 0))
                If Now > limite Then Throw New TimeoutException("la liste des actes" & vbLf & Journal())
                Thread.Sleep(500)
            Loop
            r.Add(SurOrdonnance(Function(o)
                                    f.lnom.SelectedIndex = 0
                                    GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.lnom, New Object() {EventArgs.Empty})
                                    Return f.memo.Text
                                End Function))
        Next
        Ecran()
        Return r.ToArray()
    End Function

    ' Le premier médicament de la classe choisi dans la liste, Informations : le nom et le texte de
    ' la fiche ouverte, qui est refermée.
    Public Function Details(ByVal classe As String) As String()
        ClasseAtc(classe)
        Dim mdi As Form = Application.OpenForms("FrmMdi")
        SurOrdonnance(Function(o)
                          Dim f As FrmOrdonnance = o
                          Clic(f._SSRecherche_1)
                          f.lnom.SelectedIndex = 0
                          mdi.BeginInvoke(New MethodInvoker(Sub() Clic(f.BInformation)))
                          Return Nothing
                      End Function)
        Dim limite As Date = Now.AddSeconds(60)
        Dim r As String() = Nothing
        Do While r Is Nothing
            If Now > limite Then Throw New TimeoutException("la fiche du médicament" & vbLf & Journal())
            Thread.Sleep(500)
            r = SurOrdonnance(Function(o)
                                  Dim a As frmabstract = Application.OpenForms("frmabstract")
                                  If a Is Nothing OrElse Not a.Visible OrElse a.Texte.Text = "" Then Return Nothing
                                  Dim t As String() = {a.nom.Text, a.Texte.Text}
                                  Clic(a.ok)
                                  ' La recherche par nom reprend, sa liste vide : celle des tests suivants se fait attendre.
                                  Clic(CType(o, FrmOrdonnance)._SSRecherche_0)
                                  CType(o, FrmOrdonnance).lnom.Items.Clear()
                                  Return t
                              End Function)
        Loop
        Return r
    End Function

End Class
