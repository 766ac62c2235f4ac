Option Strict Off

''' <summary>
''' La prescription de transport (frmedition), ouverte comme ses appelants l'ouvrent, remplie et
''' imprimée pour un patient fait à l'écran, dans Teltarex que le Pilote mène jusqu'à l'accueil ;
''' la page imprimée se relit dans le PDF de la file d'impression.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class EcransTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
        p.CreerPuisRetrouverPatient("TRANSPORT", "Luc", "03/04/1950")
        Dim limite As Date = Now.AddSeconds(120)
        Do Until p.PatientFait()
            If Now > limite Then Assert.Fail("le dossier du patient" & vbLf & p.Journal())
            Thread.Sleep(200)
        Loop
    End Sub

    ' Le programme quitte son fil de fenêtres, comme à la fin des tests des recettes.
    <OneTimeTearDown>
    Public Sub Arreter()
        If p IsNot Nothing Then p.QuitterLeFil()
    End Sub

    ' Trajet, motif et lieu tapés, Imprimer : la page porte le patient et ce qui a été tapé.
    <Test>
    Public Sub BonDeTransportImprime()
        Dim texte As String = p.BonDeTransport("Domicile - Hopital Nord", "Dialyse", "Lyon")
        Assert.That(texte, Does.Contain("TRANSPORT").And.Contain("Luc").And.Contain("Domicile - Hopital Nord").And.Contain("Dialyse").And.Contain("Lyon"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Le bon ouvert par AffichageFrm comme le font le bouton Editions des règlements et celui de la
    ' consultation ; rend le texte (pdftotext) du PDF nouveau qui porte le nom du patient.
    Public Function BonDeTransport(ByVal trajet As String, ByVal motif As String, ByVal ville As String) As String
        RepondreAuxMessages()
        Dim dossier As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim avant As New HashSet(Of String)(If(Directory.Exists(dossier), Directory.GetFiles(dossier), New String() {}))
        Fenetre("FrmMdi").BeginInvoke(New MethodInvoker(Sub() bascommun_frm.AffichageFrm(Global.Teltarex.My.MyProject.Forms.frmedition)))
        AttendreQue("le bon de transport", Function() Ouverte("frmedition") IsNot Nothing)
        Dim f As frmedition = Fenetre("frmedition")
        SurLeFil("saisie", Function()
                               f.t_TTrajet.Text = trajet
                               f.t_TMedical.Text = motif
                               f.t_TVille.Text = ville
                               Return Nothing
                           End Function)
        ClicJusquAuBout(f.imprime)
        ClicJusquAuBout(f.retour)
        Dim limite As Date = Now.AddSeconds(60)
        Do
            For Each pdf As String In If(Directory.Exists(dossier), Directory.GetFiles(dossier), New String() {})
                If avant.Contains(pdf) Then Continue For
                Dim texte As String = TextePdf(pdf)
                If texte.Contains(patientNom) Then Return texte
            Next
            If Now > limite Then Throw New TimeoutException("pas de PDF du bon dans " & dossier & vbLf & Journal())
            Thread.Sleep(500)
        Loop
    End Function

    Public Sub QuitterLeFil()
        Dim mdi As Form = Fenetre("FrmMdi")
        If mdi Is Nothing OrElse mdi.IsDisposed Then Exit Sub
        mdi.BeginInvoke(New MethodInvoker(Sub() Application.ExitThread()))
        Dim limite As Date = Now.AddSeconds(20)
        Do Until finMain Or Now > limite
            Thread.Sleep(200)
        Loop
    End Sub

    Private Shared Function TextePdf(ByVal pdf As String) As String
        Dim info As New Diagnostics.ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using pr As Diagnostics.Process = Diagnostics.Process.Start(info)
            Dim texte As String = pr.StandardOutput.ReadToEnd()
            pr.WaitForExit()
            Return texte
        End Using
    End Function

End Class
