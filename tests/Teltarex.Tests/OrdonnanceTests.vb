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

End Class

''' <summary>
''' Les écrans de EcransA, et l'impression de l'ordonnance ouverte.
''' </summary>
Public Class EcransOrdonnance
    Inherits EcransA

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
