Option Strict Off

''' <summary>
''' L'ordonnance, les éditions des recettes et la synthèse, utilisées par leurs contrôles dans
''' Teltarex démarré par le Pilote jusqu'à l'accueil, pour un patient fait à l'écran. Chaque attente
''' a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class HandlersATests

    Private ecrans As EcransA

    <OneTimeSetUp>
    Public Sub Demarrer()
        Dim install As String = Pilote.Dossier()
        Pilote.Installer(install)
        Dim domaine As AppDomain = AppDomain.CreateDomain("Teltarex", Nothing, New AppDomainSetup With {.ApplicationBase = install})
        ecrans = CType(domaine.CreateInstanceFromAndUnwrap(GetType(EcransA).Assembly.Location, GetType(EcransA).FullName), EcransA)
        ecrans.Demarrer("ESSAI", "Anne")
    End Sub

    ' Le programme quitte son fil de fenêtres (son domaine reste : sous Mono, le décharger casse
    ' les assemblages que le domaine des tests partage avec lui).
    <OneTimeTearDown>
    Public Sub Arreter()
        If ecrans IsNot Nothing Then ecrans.Arreter()
    End Sub

    ' Un médicament cherché par son nom, choisi par Entrée, sa posologie donnée par les champs de
    ' posologie, posé sur la feuille par Entrée, puis l'ordonnance enregistrée.
    <Test>
    Public Sub OrdonnanceSaisieParLaPosologieEstEnregistree()
        Dim nom As String = ecrans.Ordonnance("PARA", "2", "3", "5")
        Assert.That(nom, Does.Contain("PARACETAMOL").And.Contain("3 fois par jour").And.Contain("5 jours"), ecrans.Journal())
    End Sub

    ' Biologie : un acte cherché par son nom, choisi par Entrée, une fréquence tapée sans son unité,
    ' l'acte posé sur la feuille par Entrée (la feuille se dessine), puis le document enregistré.
    <Test>
    Public Sub BiologiePrescriteEstEnregistree()
        Assert.That(ecrans.Biologie("GLY", "3"), Does.Contain("GLYCEMIE A JEUN"), ecrans.Journal())
    End Sub

    ' Les deux éditions des recettes : tiers payants non pointés, vérification des impayés.
    <Test>
    Public Sub RecettesTiersPayantsNonPointesEtImpayes()
        Dim r As String() = ecrans.Recettes()
        Assert.That(r(0), Does.Contain("Edition des tiers payants non pointés du"), ecrans.Journal())
        Assert.That(r(1), Does.Contain("Vérification des impayés du").And.Contain("consultation(s) vérifiée(s)"), ecrans.Journal())
    End Sub

    ' Fichier > Quitter des recettes : elles se ferment (en se désactivant), le programme reste
    ' ouvert sur l'accueil.
    <Test>
    Public Sub RecettesQuitteesPourLAccueil()
        Assert.That(ecrans.AccueilDepuisRecettes(), [Is].EqualTo("frmmenu"), ecrans.Journal())
    End Sub

    ' Recettes > Listings > Dépots des chèques, Imprimer : le bordereau, une ligne un paragraphe, dans
    ' le PDF (le texte inséré garde le CR de ses CRLF, que la copie relue du RTF n'a pas).
    <Test>
    Public Sub DepotDesChequesImprime()
        Dim lignes As String() = ecrans.RecettesImprimees("dépot des chèques").Split(ChrW(10))
        Assert.That(lignes, Has.Some.Match("^ *[0-9]+ chèques pour un total de : +[0-9 ,]+ €$"), ecrans.Journal())
        Assert.That(lignes, Has.Some.Match("^ *Observation: dépot des chèques du "), ecrans.Journal())
    End Sub

    ' Recettes > Listings > Modes de règlement, Imprimer à la taille de l'état Recette : l'en-tête
    ' des huit colonnes et la ligne des totaux tiennent chacune sur une ligne du PDF.
    <Test>
    Public Sub ModesDeReglementImprimesALaTailleDesRecettes()
        Dim imprime As String = ecrans.RecettesImprimees("Modes de règlement", "_bouton_1")
        Dim lignes As String() = imprime.Split(ChrW(10))
        Assert.That(lignes, Has.Some.Match("Espèces +Chèques +C\. B\. +1/3 Sécu\. +1/3 Mut\. +Impayés +Total *$"), imprime)
        Assert.That(lignes, Has.Some.Match("^ *Total( +[0-9]+,[0-9]+){7} *$"), imprime)
    End Sub

    ' La synthèse du dossier du patient ouvert, puis imprimée par son bouton : son titre, qui court
    ' jusqu'à la date, se relit entier dans le PDF, et aucun mot ne passe la marge droite (le texte
    ' est dessiné à l'échelle où il est mesuré).
    <Test>
    Public Sub SyntheseDuPatientImprimee()
        Assert.That(ecrans.Synthese(), Does.Contain("Synthèse du dossier de ESSAI Anne"), ecrans.Journal())
        Dim imprime As String = ecrans.SyntheseImprimee("ESSAI Anne")
        Dim texte As String = Text.RegularExpressions.Regex.Replace(imprime, "\s+", " ")
        Assert.That(texte, Does.Contain("Synthèse du dossier de ESSAI Anne au " & Today.ToString("dd/MM/yyyy")), ecrans.Journal())
        Dim mots As String = ""
        For Each pdf As String In Directory.GetFiles(Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF"), "*.pdf").OrderByDescending(Function(f) File.GetLastWriteTime(f))
            Dim p As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", "-bbox """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8})
            mots = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            If mots.Contains(">ESSAI<") Then Exit For
        Next
        ' La page A4 fait 595 points de large, sa marge droite 72 (un pouce).
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(mots, "xMax=""([0-9.]+)"".*>(.*)</word>")
            Assert.That(Double.Parse(m.Groups(1).Value, Globalization.CultureInfo.InvariantCulture), [Is].LessThanOrEqualTo(595 - 72), m.Groups(2).Value)
        Next
        ' Chaque paragraphe de l'écran commence une ligne du PDF.
        Dim lignes As String() = imprime.Split(ChrW(10)).Select(Function(l) l.Trim()).ToArray()
        For Each paragraphe As String In ecrans.Synthese().Split(ChrW(10)).Where(Function(l) l.Trim() <> "")
            Assert.That(lignes, Has.Some.StartsWith(Left(paragraphe.Trim(), 20)), imprime)
        Next
        ' Retour quitte la synthèse pour l'écran d'où elle a été ouverte.
        Assert.That(ecrans.SyntheseRetour(), [Is].Not.EqualTo("frmresume"), ecrans.Journal())
    End Sub

    ' Une biologie imprimée : la mention du bas de page (« Membre d'une association agréée... »)
    ' finit au-dessus du bas de la page de 297 mm (16840 twips, la marge basse de l'ordonnance
    ' étant nulle), que l'impression met à 808 points (15 twips le point d'écran, compté pour un
    ' centième de pouce).
    <Test>
    Public Sub MentionDuBasDePageFinitAvantLeBasDeLaPage()
        ecrans.Biologie("GLY", "3")
        Dim bbox As String = ecrans.BiologieImprimee("Membre", "-bbox")
        Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(bbox, "yMax=""([0-9.]+)"">Membre</word>")
        Assert.That(Val(m.Groups(1).Value), [Is].LessThanOrEqualTo(16840 * 0.72 / 15), bbox)
    End Sub

    ' Une imprimante d'un numéro hors de la liste des imprimantes : son initialisation, après le
    ' message, est un échec.
    <Test>
    Public Sub ImprimanteHorsDeLaListeEnEchec()
        Assert.That(ecrans.InitPrinterHorsDeLaListe(), [Is].False, ecrans.Journal())
    End Sub

    ' Une imprimante d'un nom inconnu alors que l'imprimante par défaut n'est plus dans la liste
    ' (ôtée depuis le démarrage) : aucune imprimante n'est rendue.
    <Test>
    Public Sub ImprimanteInconnueSansImprimanteParDefaut()
        Assert.That(ecrans.ImprimanteInconnueSansDefaut(), [Is].True, ecrans.Journal())
    End Sub

End Class

''' <summary>
''' Sur un dossier neuf, les marges de l'état Recette données au Paramétrage : le listing des
''' recettes imprimé ensuite (son écran n'a pas d'imprimante à lui) les prend, chacune à son bord.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class MargesDesRecettesTests

    ' Le bordereau des chèques, premier imprimé d'un dossier neuf, sans puis avec les marges
    ' 15 (haut), 15 (gauche), 10 (droite) : ses lignes, alignées à droite, descendent de la marge
    ' haute moins les 475 twips qu'ôte l'impression des recettes, et leur bout vient 10 mm à gauche.
    <Test>
    Public Sub DepotDesChequesImprimeDansLesMarges()
        Dim positions As New List(Of Double())
        For Each marges As Boolean In {False, True}
            Pilote.Installer(Pilote.Dossier())
            Dim domaine As AppDomain = AppDomain.CreateDomain("Teltarex", Nothing, New AppDomainSetup With {.ApplicationBase = Pilote.Dossier()})
            Dim ecrans As EcransA = CType(domaine.CreateInstanceFromAndUnwrap(GetType(EcransA).Assembly.Location, GetType(EcransA).FullName), EcransA)
            Try
                ecrans.Demarrer("", "")
                If marges Then ecrans.MargesDesRecettes("15", "15", "10")
                positions.Add(Position(ecrans.RecettesImprimees("Observation:", "_bouton_0", "-bbox")))
            Finally
                ecrans.Arreter()
            End Try
        Next
        ' En points, à 2 près : l'impression donne ses marges en pixels arrondis de 15 twips pour des centièmes de pouce.
        Assert.That(positions(1)(0) - positions(0)(0), [Is].EqualTo((850 - 475) / 20).Within(2))
        Assert.That(positions(0)(1) - positions(1)(1), [Is].EqualTo(10 * 72 / 25.4).Within(2))
    End Sub

    ' Dans le texte de pdftotext -bbox : le haut du mot « Observation: » et le bout droit des lignes, en points.
    Private Shared Function Position(ByVal bbox As String) As Double()
        Dim mots = Text.RegularExpressions.Regex.Matches(bbox, "yMin=""([0-9.]+)"" xMax=""([0-9.]+)"".*>(.*)</word>").Cast(Of Text.RegularExpressions.Match)()
        Return {Val(mots.First(Function(m) m.Groups(3).Value = "Observation:").Groups(1).Value), mots.Max(Function(m) Val(m.Groups(2).Value))}
    End Function

End Class

''' <summary>
''' Dans le domaine du programme : le Pilote mène jusqu'à l'accueil et fait le patient, puis
''' répond aux messages ; chaque action passe sur le fil des fenêtres, avec une limite de temps.
''' </summary>
Public Class EcransA
    Inherits MarshalByRefObject

    Private pilote As Pilote
    Private mdi As Form
    Private ReadOnly notes As New Text.StringBuilder

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    ' Les notes, celles du Pilote, puis la fin du journal que Teltarex tient (ses erreurs rattrapées).
    Public Function Journal() As String
        Dim fichier As String = RepertoireLoocal & "journal.txt"
        SyncLock notes
            Return notes.ToString() & pilote.Journal() & If(File.Exists(fichier), "Journal de Teltarex :" & vbLf & Right(File.ReadAllText(fichier), 4000), "")
        End SyncLock
    End Function

    Private Sub Noter(ByVal s As String)
        SyncLock notes
            notes.AppendLine(s)
        End SyncLock
    End Sub

    ' L'accueil, puis le dossier du patient (aucun sans nom).
    Public Sub Demarrer(ByVal nom As String, ByVal prenom As String)
        pilote = New Pilote
        pilote.Lancer()
        Attendre(Function() pilote.Termine() Or pilote.Arrete(), "l'accueil", 240, False)
        If Not pilote.Termine() Or pilote.Erreurs() > 0 Then Throw New Exception("l'accueil n'est pas venu :" & vbLf & Journal())
        For Each f As Form In Application.OpenForms
            If f.Name = "FrmMdi" Then mdi = f
        Next
        Sur(Sub() FlgJournal = True)
        If nom = "" Then Exit Sub
        pilote.CreerPuisRetrouverPatient(nom, prenom, "01/02/1970")
        Attendre(Function() pilote.PatientFait() Or pilote.Arrete(), "le dossier du patient", 120, False)
    End Sub

    ' Retour à l'accueil, puis un dossier fait à l'écran et retrouvé.
    Public Sub NouveauDossier(ByVal nom As String, ByVal prenom As String, ByVal naissance As String)
        Sur(Sub() appel_frm_menu(112))
        pilote.CreerPuisRetrouverPatient(nom, prenom, naissance)
        Attendre(Function() pilote.PatientFait() Or pilote.Arrete(), "le dossier du patient", 120, False)
    End Sub

    Public Sub Arreter()
        If mdi Is Nothing OrElse mdi.IsDisposed Then Exit Sub
        Try
            mdi.BeginInvoke(New MethodInvoker(Sub() Application.ExitThread()))
            Attendre(Function() pilote.Arrete(), "la fin du programme", 20, False)
        Catch ex As Exception
        End Try
    End Sub

    ' L'ordonnance : le nom tapé, Entrée choisit le premier médicament ; quantité, fréquence par
    ' jour, durée en jours (et la voie, si elle est donnée) ; Entrée le pose sur la feuille, Enregistrer.
    ' Rend le nom enregistré.
    Public Function Ordonnance(ByVal recherche As String, ByVal quantite As String, ByVal frequence As String, ByVal duree As String, Optional ByVal voie As String = "") As String
        Dim f As FrmOrdonnance = Ouvrir(300, "FrmOrdonnance")
        Sur(Sub() f.TNom.Text = recherche)
        Attendre(Function() f.lnom.Items.Count > 0 And Not BBasFrmOrdonnance.FlgRechercheEnCours, "la liste des médicaments")
        Sur(Sub() Touche(f.TNom, Keys.Enter))
        Attendre(Function() f.CQuantitePoso.Items.Count > 0 And f.CFrequencePoso.Items.Count > 0 And f.CDureePoso.Items.Count > 0, "la posologie du médicament")
        Sur(Sub()
                ' Une voie seule est montrée d'office (son numéro, sans son nom) : la choisir, c'est
                ' passer d'aucune voie à elle.
                If voie <> "" Then f.CVoiePoso.SelectedIndex = -1 : f.CVoiePoso.SelectedIndex = f.CVoiePoso.FindStringExact(voie)
                f.CQuantitePoso.SelectedIndex = 0
                f.NbUnitePoso.Text = quantite
                f.NbFrequencePoso.Text = frequence
                f.CFrequencePoso.SelectedIndex = 0
                f.NbDureePoso.Text = duree
                f.CDureePoso.SelectedIndex = 0
                Touche(f.NbDureePoso, Keys.Enter)
                Noter("Lignes sur la feuille : " & OrdonnanceEnCours.NbMedicament)
                Cliquer(f.BEnregistrer)
            End Sub)
        Return Sur(Function()
                       Dim rs As DAO.Recordset = SelEnrNum(db_docu, "docu_data", OrdonnanceEnCours.NumOrdo)
                       Return If(rs.EOF, "", CStr(rs.Fields("nom").Value))
                   End Function)
    End Function

    ' Biologie (écran 301) : le nom tapé, la liste attendue, Entrée ; la fréquence ; Entrée pose
    ' l'acte ; Enregistrer. Rend le nom du dernier document de biologie du patient.
    Public Function Biologie(ByVal recherche As String, ByVal frequence As String) As String
        Dim f As Form = Ouvrir(301, "frmdocument")
        Dim c As Func(Of String, Control) = Function(n) f.Controls.Find(n, True)(0)
        Sur(Sub()
                c("tnom").Text = recherche
                CType(c("tnom"), TextBox).SelectionStart = recherche.Length
                GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c("tnom"), New Object() {New KeyEventArgs(Keys.Y)})
            End Sub)
        Attendre(Function() CType(c("lnom"), ListBox).Items.Count > 0, "la liste des actes")
        Sur(Sub()
                Touche(c("tnom"), Keys.Enter)
                c("nb_frequence_poso").Text = frequence
                Touche(c("nb_frequence_poso"), Keys.Enter)
                c("feuille").Refresh()
                Cliquer(CType(c("enregistre"), Button))
            End Sub)
        Return Sur(Function()
                       Dim rs As DAO.Recordset = db_docu.OpenRecordset("SELECT nom FROM docu_data WHERE classe = 13 AND num_patient = " & patient.NumPatient & " ORDER BY num DESC")
                       Return If(rs.EOF, "", CStr(rs.Fields("nom").Value))
                   End Function)
    End Function

    ' Recettes : « Tiers payants non pointés » puis « Vérification des impayés » ; rend chaque texte.
    Public Function Recettes() As String()
        Dim f As frmcompta = Ouvrir(400, "frmcompta")
        Dim r(1) As String
        Sur(Sub()
                Cliquer(f._bouton_8)
                r(0) = f.TexteRTF.Text
                Cliquer(f._bouton_9)
                r(1) = f.TexteRTF.Text
            End Sub)
        Return r
    End Function

    ' Les recettes, écran actif, puis Fichier > Quitter.
    Public Function AccueilDepuisRecettes() As String
        Ouvrir(400, "frmcompta")
        Attendre(Function() mdi.ActiveMdiChild.Name = "frmcompta", "les recettes actives")
        Return pilote.AccueilParQuitter("frmcompta")
    End Function

    Public Function Synthese() As String
        Dim f As frmresume = Ouvrir(203, "frmresume")
        Attendre(Function() f.lDossierRTF.TextLength > 0, "le texte de la synthèse")
        Return Sur(Function() f.lDossierRTF.Text)
    End Function

    ' Imprimer : le texte du PDF nouveau (dans ~/PDF, par la file d'impression) qui nomme le patient.
    Public Function SyntheseImprimee(ByVal patient As String) As String
        Dim f As frmresume = Ouvrir(203, "frmresume")
        Return Imprime(f.imprime, patient, "de la synthèse")
    End Function

    ' Recettes > Listings > Dépots des chèques (ou le listing de ce bouton), puis Imprimer : le
    ' texte du PDF qui porte ce mot.
    Public Function RecettesImprimees(ByVal mot As String, Optional ByVal bouton As String = "_bouton_0", Optional ByVal options As String = "-layout") As String
        Dim f As frmcompta = Ouvrir(400, "frmcompta")
        Sur(Sub() Cliquer(CType(f.Controls.Find(bouton, True)(0), Button)))
        Return Imprime(f.imprime, mot, "du bordereau", options)
    End Function

    ' Paramétrage, onglet Documents, cadre Recettes : les marges haute, gauche et droite (en mm), Enregistrer.
    Public Sub MargesDesRecettes(ByVal haut As String, ByVal gauche As String, ByVal droite As String)
        Dim f As Frmparametre = Ouvrir(101, "Frmparametre")
        Sur(Sub()
                f._marge_haut_4.Text = haut
                f._marge_gauche_4.Text = gauche
                f._marge_droite_4.Text = droite
                Cliquer(f.enregistre)
            End Sub)
    End Sub

    ' La biologie ouverte, Imprimer : le texte (pdftotext -layout, ou ces options) du PDF qui
    ' porte ce mot.
    Public Function BiologieImprimee(ByVal mot As String, Optional ByVal options As String = "-layout") As String
        Return Imprime(CType(Ouvrir(301, "frmdocument"), frmdocument).imprime, mot, "de la biologie", options)
    End Function

    ' InitPrinter d'une imprimante au numéro qui suit la liste des imprimantes (le message reçoit
    ' sa réponse du Pilote) : rend son résultat.
    Public Function InitPrinterHorsDeLaListe() As Boolean
        Return Sur(Function()
                       Dim imp As New Teleservices.ImprimanteUtil.TypeImprimante
                       InitImprimante(imp, "frmdocument")
                       imp.num = Drawing.Printing.PrinterSettings.InstalledPrinters.Count
                       Return InitPrinter(basImprimante.Printer, imp)
                   End Function)
    End Function

    ' getImprimanteStr d'un nom inconnu, le numéro de l'imprimante par défaut mis après la liste
    ' puis remis : rend True quand aucune imprimante n'est rendue.
    Public Function ImprimanteInconnueSansDefaut() As Boolean
        Return Sur(Function()
                       Dim num As Short = NumImprimanteParDefaut
                       NumImprimanteParDefaut = Drawing.Printing.PrinterSettings.InstalledPrinters.Count
                       Try
                           Return getImprimanteStr("Imprimante ôtée") Is Nothing
                       Finally
                           NumImprimanteParDefaut = num
                       End Try
                   End Function)
    End Function

    ' Le bouton cliqué : le texte (pdftotext -layout, ou ces options) du PDF nouveau qui porte ce mot.
    Private Function Imprime(ByVal b As Button, ByVal mot As String, ByVal quoi As String, Optional ByVal options As String = "-layout") As String
        Dim dossier As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim avant As New List(Of String)(If(Directory.Exists(dossier), Directory.GetFiles(dossier), New String() {}))
        Sur(Sub() Cliquer(b))
        Dim texte As String = ""
        Attendre(Function()
                     For Each pdf As String In If(Directory.Exists(dossier), Directory.GetFiles(dossier, "*.pdf"), New String() {})
                         If Not avant.Contains(pdf) Then
                             Dim p As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", options & " """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8})
                             Dim t As String = p.StandardOutput.ReadToEnd()
                             p.WaitForExit()
                             If t.Contains(mot) Then texte = t
                         End If
                     Next
                     Return texte <> ""
                 End Function, "le PDF " & quoi, 60, False)
        Return texte
    End Function

    ' Retour sur la synthèse ouverte : rend le nom de l'écran actif ensuite.
    Public Function SyntheseRetour() As String
        Dim f As frmresume = Ouvrir(203, "frmresume")
        Sur(Sub() Cliquer(f.retour))
        Thread.Sleep(1000)
        Return Sur(Function() mdi.ActiveMdiChild.Name)
    End Function

    ' L'écran d'un numéro ouvert comme par son bouton de la barre d'outils, rendu une fois visible.
    Private Function Ouvrir(ByVal numero As Short, ByVal nom As String) As Form
        mdi.BeginInvoke(New MethodInvoker(Sub()
                                              Try
                                                  appel_frm_outil(numero)
                                              Catch ex As Exception
                                                  Noter("Ecran " & numero & " : " & ex.ToString())
                                              End Try
                                          End Sub))
        Dim f As Form = Nothing
        Attendre(Function()
                     f = Nothing
                     For Each o As Form In Application.OpenForms
                         If String.Compare(o.Name, nom, True) = 0 AndAlso o.Visible AndAlso Array.TrueForAll(o.Controls.Find("tout", False), Function(t) t.Visible) Then f = o
                     Next
                     Return f IsNot Nothing
                 End Function, nom)
        Return f
    End Function

    ' Sur le fil des fenêtres (les messages ouverts entre-temps reçoivent leur réponse du Pilote).
    Private Function Sur(ByVal fonction As Func(Of Object), Optional ByVal secondes As Integer = 60) As Object
        Dim r As IAsyncResult = mdi.BeginInvoke(fonction)
        If Not r.AsyncWaitHandle.WaitOne(secondes * 1000) Then Throw New TimeoutException("le fil des fenêtres ne répond plus" & vbLf & Journal())
        Return mdi.EndInvoke(r)
    End Function

    Private Sub Sur(ByVal action As Action)
        Sur(Function()
                action()
                Return Nothing
            End Function)
    End Sub

    Private Sub Attendre(ByVal condition As Func(Of Boolean), ByVal quoi As String, Optional ByVal secondes As Integer = 60, Optional ByVal SurLeFil As Boolean = True)
        Dim limite As Date = Now.AddSeconds(secondes)
        Do Until If(SurLeFil, CBool(Sur(Function() condition())), condition())
            If Now > limite Then Throw New TimeoutException("pas venu : " & quoi & vbLf & Journal())
            Thread.Sleep(200)
        Loop
    End Sub

    ' Un clic de la souris sur un bouton actif, son onglet choisi d'abord.
    Private Shared Sub Cliquer(ByVal b As Button)
        If TypeOf b.Parent Is TabPage Then CType(b.Parent.Parent, TabControl).SelectedTab = CType(b.Parent, TabPage)
        If Not (b.Visible And b.Enabled) Then Throw New InvalidOperationException(b.Name & " ne peut être cliqué")
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(b, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Sub Touche(ByVal c As Control, ByVal k As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {New KeyEventArgs(k)})
    End Sub

End Class
