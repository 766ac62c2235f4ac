Option Strict Off

''' <summary>
''' L'ordonnance saisie par la posologie, enregistrée puis imprimée par son bouton dans Teltarex
''' démarré par le Pilote : le PDF de la file d'impression, relu, nomme le médicament.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class OrdonnanceTests

    Private ecrans As EcransOrdonnance

    <OneTimeSetUp>
    Public Sub Demarrer()
        Dim install As String = Pilote.Dossier()
        Pilote.Installer(install)
        Dim domaine As AppDomain = AppDomain.CreateDomain("Teltarex", Nothing, New AppDomainSetup With {.ApplicationBase = install})
        ecrans = CType(domaine.CreateInstanceFromAndUnwrap(GetType(EcransOrdonnance).Assembly.Location, GetType(EcransOrdonnance).FullName), EcransOrdonnance)
        ecrans.Demarrer("VERDIER", "Isidore")
    End Sub

    <OneTimeTearDown>
    Public Sub Arreter()
        If ecrans IsNot Nothing Then ecrans.Arreter()
    End Sub

    <Test>
    Public Sub OrdonnanceEnregistreeImprimeeNommeLeMedicament()
        ecrans.Ordonnance("PARA", "2", "3", "5")
        Assert.That(ecrans.OrdonnanceImprimee("Isidore"), Does.Contain("PARACETAMOL"), ecrans.Journal())
    End Sub

    ' La préférence 65 (contrôle des médicaments et confirmation avant l'impression) : l'ordonnance
    ' enregistrée, relue avec les mêmes médicaments, s'imprime.
    <Test>
    Public Sub OrdonnanceControleeAvantImpressionSImprime()
        ecrans.Preference(65, True)
        Try
            ecrans.Ordonnance("PARA", "2", "3", "5")
            Assert.That(ecrans.OrdonnanceImprimee("Isidore"), Does.Contain("PARACETAMOL"), ecrans.Journal())
        Finally
            ecrans.Preference(65, False)
            ecrans.Nouvelle()
        End Try
    End Sub

    ' Deux ordonnances enregistrées, toutes deux dans la liste des anciennes ; la première, choisie
    ' dans la liste, revient à l'écran : c'est elle qu'Imprimer imprime.
    <Test>
    Public Sub AncienneOrdonnanceChoisieRevientEtSImprime()
        ecrans.Ordonnance("PARA", "2", "3", "5")
        ecrans.Nouvelle()
        ecrans.Ordonnance("IBU", "1", "2", "3")
        Assert.That(ecrans.Ancienne("PARACETAMOL"), [Is].EqualTo(2), ecrans.Journal())
        Assert.That(ecrans.OrdonnanceImprimee("Isidore"), Does.Contain("PARACETAMOL").And.Not.Contain("IBUPROFENE"), ecrans.Journal())
        ecrans.Nouvelle()
    End Sub

    ' Une ancienne ordonnance choisie, puis Supprimer (le message confirmé) : elle quitte docu_data.
    <Test>
    Public Sub AncienneOrdonnanceSupprimee()
        ecrans.Ordonnance("PARA", "2", "3", "5")
        ecrans.Nouvelle()
        ecrans.Ancienne("PARACETAMOL")
        Assert.That(ecrans.Supprimer(), [Is].True, ecrans.Journal())
        ecrans.Nouvelle()
    End Sub

    ' La synthèse ouverte : ses boutons sont dans la fenêtre, pas sous son bord bas.
    <Test>
    Public Sub SyntheseBoutonsDansLaFenetre()
        Assert.That(ecrans.Synthese(), Does.Contain("Synthèse du dossier de VERDIER"), ecrans.Journal())
        Assert.That(ecrans.BoutonsSousLaSynthese(), [Is].Empty)
    End Sub

    ' La voie choisie dans la liste des voies du médicament, la ligne posée, l'ordonnance enregistrée :
    ' relue de docu_data, sa ligne garde la voie.
    <Test>
    Public Sub VoieChoisieEstEnregistreeDansLOrdonnance()
        Assert.That(ecrans.OrdonnanceParVoie("PARA", "orale"), [Is].EqualTo("orale"), ecrans.Journal())
    End Sub

    ' La recherche par unité de vente que l'appelant borne à deux lignes : sans texte, sur les trois
    ' médicaments de la base, la liste en garde deux.
    <Test>
    Public Sub RechercheBorneeParLAppelant()
        Assert.That(ecrans.UnitesDeVente("", 2), [Is].EqualTo(2), ecrans.Journal())
    End Sub

    ' L'état civil, puis l'ordonnance ouverte depuis lui : Retour rend l'état civil.
    <Test>
    Public Sub RetourRendLEcranPrecedent()
        Assert.That(ecrans.RetourDeLOrdonnance(), [Is].EqualTo("frmfpatient"), ecrans.Journal())
    End Sub

End Class

''' <summary>
''' Teltarex du médecin 400 démarré, sans dossier ouvert : la base de médicaments de l'accueil
''' (l'ordonnance sur le dossier 1, sans date de naissance) imprime, puis un dossier fait sans
''' date de naissance.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class OrdonnanceSansDateDeNaissanceTests

    Private ecrans As EcransOrdonnance

    <OneTimeSetUp>
    Public Sub Demarrer()
        Dim ini As String = Path.Combine(Pilote.Dossier(), "Teltarex.ini")
        Pilote.Installer(Pilote.Dossier())
        File.WriteAllText(ini, File.ReadAllText(ini).Replace("num_medecin=100", "num_medecin=400"))
        Dim domaine As AppDomain = AppDomain.CreateDomain("Teltarex", Nothing, New AppDomainSetup With {.ApplicationBase = Pilote.Dossier()})
        ecrans = CType(domaine.CreateInstanceFromAndUnwrap(GetType(EcransOrdonnance).Assembly.Location, GetType(EcransOrdonnance).FullName), EcransOrdonnance)
        ecrans.Demarrer("", "")
    End Sub

    <OneTimeTearDown>
    Public Sub Arreter()
        If ecrans IsNot Nothing Then ecrans.Arreter()
    End Sub

    ' Accueil > Base de médicaments avant tout dossier ouvert : l'ordonnance, puis une biologie,
    ' s'impriment.
    <Test, Order(1)>
    Public Sub BaseDeMedicamentsImprime()
        ecrans.BaseDeMedicaments()
        ecrans.Ordonnance("PARA", "2", "3", "5")
        Assert.That(ecrans.OrdonnanceImprimee("PARACETAMOL"), Does.Contain("3 fois par jour"), ecrans.Journal())
        ecrans.Biologie("GLY", "3")
        Assert.That(ecrans.BiologieImprimee("GLYCEMIE"), Does.Contain("GLYCEMIE A JEUN"), ecrans.Journal())
    End Sub

    ' Un dossier fait sans date de naissance : son ordonnance s'imprime.
    <Test, Order(2)>
    Public Sub DossierSansDateDeNaissanceImprime()
        ecrans.NouveauDossier("SANSDATE", "Zoé", "")
        ecrans.Ordonnance("PARA", "2", "3", "5")
        Assert.That(ecrans.OrdonnanceImprimee("Zoé"), Does.Contain("PARACETAMOL"), ecrans.Journal())
    End Sub

End Class

''' <summary>
''' Le Paramétrage enregistré sur le Teltarex.ini du modèle, puis Teltarex démarré sur un dossier
''' neuf qui garde ce Teltarex.ini : la première ordonnance imprimée (son écran prend le zoom de
''' [Ordonnance]) nomme son médicament et sa posologie.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class OrdonnanceApresLeParametrageTests

    <Test>
    Public Sub OrdonnanceImprimee()
        Dim ini As String = Path.Combine(Pilote.Dossier(), "Teltarex.ini")
        Pilote.JusquALAccueil().PolicesEtTaillesDesEtats()
        Dim enregistre As Byte() = File.ReadAllBytes(ini)
        Pilote.Installer(Pilote.Dossier())
        File.WriteAllBytes(ini, enregistre)
        Dim domaine As AppDomain = AppDomain.CreateDomain("Teltarex", Nothing, New AppDomainSetup With {.ApplicationBase = Pilote.Dossier()})
        Dim ecrans As EcransOrdonnance = CType(domaine.CreateInstanceFromAndUnwrap(GetType(EcransOrdonnance).Assembly.Location, GetType(EcransOrdonnance).FullName), EcransOrdonnance)
        Try
            ecrans.Demarrer("VERDIER", "Isidore")
            ecrans.Ordonnance("PARA", "2", "3", "5")
            Assert.That(ecrans.OrdonnanceImprimee("Isidore"), Does.Contain("PARACETAMOL").And.Contain("3 fois par jour"), ecrans.Journal())
        Finally
            ecrans.Arreter()
        End Try
    End Sub

End Class

''' <summary>
''' Les écrans de EcransA, et l'impression de l'ordonnance ouverte.
''' </summary>
Public Class EcransOrdonnance
    Inherits EcransA

    ' Sur le fil des fenêtres de l'écran d'ordonnance ouvert.
    Protected Function SurOrdonnance(ByVal action As Func(Of Object, Object)) As Object
        Dim f As Form = Nothing, mdi As Form = Nothing
        For Each o As Form In Application.OpenForms
            If o.Name = "FrmMdi" Then mdi = o
            If o.Name = "FrmOrdonnance" Then f = o
        Next
        Dim r As IAsyncResult = mdi.BeginInvoke(New Func(Of Object)(Function() action(f)))
        If Not r.AsyncWaitHandle.WaitOne(60000) Then Throw New TimeoutException("l'ordonnance ne rend pas la main" & vbLf & Journal())
        Return mdi.EndInvoke(r)
    End Function

    ' Une ordonnance nouvelle, le médicament cherché, la voie choisie dans sa liste (CVoiePoso), la
    ' ligne posée, Enregistrer : rend la voie de la ligne de l'ordonnance enregistrée, relue de
    ' docu_data par DecompOrdo.
    Public Function OrdonnanceParVoie(ByVal recherche As String, ByVal voie As String) As String
        SurOrdonnance(Function(f)
                          appel_frm_outil(300)
                          Return Nothing
                      End Function)
        Nouvelle()
        Ordonnance(recherche, "2", "3", "5", voie)
        Return SurOrdonnance(Function(f)
                                 Dim relue As New TypeOrdonnance
                                 DecompOrdo(DeCompresseChaine(SelEnrNum(db_docu, "docu_data", OrdonnanceEnCours.NumOrdo).Fields("texte").Value), relue, patient)
                                 Return If(relue.NbMedicament > 0, relue.Medicament(0).Posologie.LibelleVoie, "")
                             End Function)
    End Function

    ' L'état civil (écran 200) puis l'ordonnance (300), Retour : rend l'écran actif ensuite.
    Public Function RetourDeLOrdonnance() As String
        SurOrdonnance(Function(f)
                          appel_frm_outil(200)
                          appel_frm_outil(300)
                          Return Nothing
                      End Function)
        SurOrdonnance(Function(f) GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.BRetour, New Object() {EventArgs.Empty}))
        Thread.Sleep(1000)
        Return SurOrdonnance(Function(f) Application.OpenForms.Cast(Of Form).First(Function(o) o.Name = "FrmMdi").ActiveMdiChild.Name)
    End Function

    ' L'écran d'ordonnance ouvert, la recherche par unité de vente de ce texte, bornée par
    ' l'appelant, comme la lance RechercheMedicament : rend le nombre de lignes de la liste.
    Public Function UnitesDeVente(ByVal texte As String, ByVal borne As Integer) As Integer
        SurOrdonnance(Function(f)
                          appel_frm_outil(300)
                          Return Nothing
                      End Function)
        Return CInt(SurOrdonnance(Function(f)
                                      Dim liste As New List(Of String)
                                      FlgNewRecherche = False
                                      vidal.interface_vidal.RechercheUVParLibelle(texte, liste, 0, False, Nothing, borne, False)
                                      Return liste.Count
                                  End Function))
    End Function

    ' Accueil > Base de médicaments : l'écran d'ordonnance sur le dossier 1.
    Public Sub BaseDeMedicaments()
        SurOrdonnance(Function(f)
                          CType(Application.OpenForms("frmmenu"), frmmenu).bouton_Click(IdBoutondirect_medi)
                          Return Nothing
                      End Function)
    End Sub

    ' Une préférence de Teltarex (bpref) mise ou ôtée.
    Public Sub Preference(ByVal numero As Integer, ByVal valeur As Boolean)
        SurOrdonnance(Function(f)
                          bpref(numero) = valeur
                          Return Nothing
                      End Function)
    End Sub

    ' Annuler : une ordonnance nouvelle, vide.
    Public Sub Nouvelle()
        SurOrdonnance(Function(f) GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.BAnnuler, New Object() {EventArgs.Empty}))
    End Sub

    ' L'ancienne ordonnance dont la ligne nomme ce médicament, choisie dans la liste ; rend le
    ' nombre de lignes de la liste.
    Public Function Ancienne(ByVal medicament As String) As Integer
        Return SurOrdonnance(Function(f)
                                 For i As Integer = 0 To f.COrdoAnc.Items.Count - 1
                                     If f.COrdoAnc.Items(i).ToString().Contains(medicament) Then f.COrdoAnc.SelectedIndex = i
                                 Next
                                 Return f.COrdoAnc.Items.Count
                             End Function)
    End Function

    ' Supprimer sur l'ordonnance choisie : vrai si elle n'est plus dans docu_data.
    Public Function Supprimer() As Boolean
        Dim num As Integer = SurOrdonnance(Function(f) OrdonnanceEnCours.NumOrdo)
        SurOrdonnance(Function(f) GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.BSupprimer, New Object() {EventArgs.Empty}))
        Return num > 1 AndAlso CBool(SurOrdonnance(Function(f) SelEnrNum(db_docu, "docu_data", num).EOF))
    End Function

    ' Les boutons de la synthèse ouverte qui passent sous le bas de sa zone cliente.
    Public Function BoutonsSousLaSynthese() As String()
        Dim f As Form = Nothing, mdi As Form = Nothing
        For Each o As Form In Application.OpenForms
            If o.Name = "FrmMdi" Then mdi = o
            If o.Name = "frmresume" Then f = o
        Next
        Return CType(mdi.Invoke(New Func(Of String())(Function() CType(CObj(f).tout, Control).Controls.OfType(Of Button)().Where(Function(b) b.Visible AndAlso f.RectangleToClient(b.RectangleToScreen(b.ClientRectangle)).Bottom > f.ClientSize.Height).Select(Function(b) b.Name).ToArray())), String())
    End Function

    ' Imprimer (avec consentement) sur l'ordonnance ouverte : le texte du PDF nouveau de ~/PDF qui nomme le patient.
    Public Function OrdonnanceImprimee(ByVal patient As String) As String
        Dim f As Form = Nothing, mdi As Form = Nothing
        For Each o As Form In Application.OpenForms
            If o.Name = "FrmMdi" Then mdi = o
            If o.Name = "FrmOrdonnance" Then f = o
        Next
        Dim dossier As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim avant As New List(Of String)(If(Directory.Exists(dossier), Directory.GetFiles(dossier), New String() {}))
        Dim r As IAsyncResult = mdi.BeginInvoke(New MethodInvoker(Sub()
                                                                      Dim b As Button = CType(f.Controls.Find("BImprimer", True)(0), Button)
                                                                      If Not (b.Visible And b.Enabled) Then Throw New InvalidOperationException("BImprimer ne peut être cliqué")
                                                                      GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(b, New Object() {EventArgs.Empty})
                                                                  End Sub))
        If Not r.AsyncWaitHandle.WaitOne(60000) Then Throw New TimeoutException("Imprimer ne rend pas la main" & vbLf & Journal())
        mdi.EndInvoke(r)
        Dim limite As Date = Now.AddSeconds(60)
        Do Until Now > limite
            For Each pdf As String In If(Directory.Exists(dossier), Directory.GetFiles(dossier, "*.pdf"), New String() {})
                If Not avant.Contains(pdf) Then
                    Thread.Sleep(1000)
                    Dim p As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8})
                    Dim t As String = p.StandardOutput.ReadToEnd()
                    p.WaitForExit()
                    If t.Contains(patient) Then Return t
                    avant.Add(pdf)
                End If
            Next
            Thread.Sleep(500)
        Loop
        Throw New TimeoutException("pas de PDF de l'ordonnance" & vbLf & Journal())
    End Function

End Class

