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

    ' Trajet, motif et lieu tapés, Imprimer : la page porte le patient et ce qui a été tapé.
    <Test>
    Public Sub BonDeTransportImprime()
        Dim texte As String = p.BonDeTransport("Domicile - Hopital Nord", "Dialyse", "Lyon")
        Assert.That(texte, Does.Contain("TRANSPORT").And.Contain("Luc").And.Contain("Domicile - Hopital Nord").And.Contain("Dialyse").And.Contain("Lyon"), p.Journal())
    End Sub

    ' Une ordonnance enregistrée vient dans la liste des anciennes, qui se déroule ; Outils >
    ' Administratif ouvre sa fenêtre d'administration, dont la date est écrite dans l'ordonnance.
    <Test>
    Public Sub OrdonnanceAncienneEtAdministratif()
        Dim r As String() = p.OrdonnanceAdministree("PARA", "01/03/2026")
        Assert.That(r(0), [Is].EqualTo("True"), p.Journal())
        Assert.That(r(1), Does.Contain("PARACETAMOL"), p.Journal())
        Assert.That(r(2), [Is].EqualTo("01/03/2026"), p.Journal())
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

    ' L'ordonnance de HandlersA enregistrée ; rend la liste des anciennes déroulée (True/False),
    ' son texte, et la date que l'administration (menu Outils) a écrite dans docu_data.
    Public Function OrdonnanceAdministree(ByVal recherche As String, ByVal nouvelleDate As String) As String()
        RepondreAuxMessages()
        Dim f As FrmOrdonnance = Ecran(300, "FrmOrdonnance")
        SurLeFil("recherche", Function() Fixer(f.TNom, recherche))
        AttendreQue("la liste des médicaments", Function() f.lnom.Items.Count > 0)
        SurLeFil("posologie", Function()
                                  Touche(f.TNom, Keys.Enter)
                                  f.CQuantitePoso.SelectedIndex = 0
                                  f.NbUnitePoso.Text = "1"
                                  f.NbFrequencePoso.Text = "2"
                                  f.CFrequencePoso.SelectedIndex = 0
                                  f.NbDureePoso.Text = "3"
                                  f.CDureePoso.SelectedIndex = 0
                                  Return Touche(f.NbDureePoso, Keys.Enter)
                              End Function)
        ClicJusquAuBout(f.BEnregistrer)
        Dim r(2) As String
        r(0) = CStr(SurLeFil("la liste des anciennes", Function()
                                                         f.COrdoAnc.DroppedDown = True
                                                         Dim ouverte As Boolean = f.COrdoAnc.DroppedDown
                                                         f.COrdoAnc.DroppedDown = False
                                                         Return ouverte
                                                     End Function))
        Dim mdi As FrmMdi = Fenetre("FrmMdi")
        SurLeFil("menu Outils", Function()
                                    mdi.menu_outil.PerformClick()
                                    Return mdi.menu_outil_administratif.Enabled
                                End Function)
        mdi.BeginInvoke(New MethodInvoker(Sub() mdi.menu_outil_administratif.PerformClick()))
        ' Son chargement (qui remplit la date, puis choisit la consultation) fini.
        AttendreQue("l'administration", Function() Ouverte("frmadmin") IsNot Nothing AndAlso CType(Fenetre("frmadmin"), frmadmin).cconsult.SelectedIndex >= 0)
        Dim a As frmadmin = Fenetre("frmadmin")
        SurLeFil("date", Function() Fixer(a.tdate, nouvelleDate))
        ClicJusquAuBout(a.ok)
        AttendreQue("la fin de l'administration", Function() Ouverte("frmadmin") Is Nothing)
        r(1) = CStr(SurLeFil("la liste", Function() String.Join("|", f.COrdoAnc.Items.Cast(Of Object)().Select(Function(o) o.ToString()))))
        r(2) = CStr(SurLeFil("docu_data", Function() Format(SelEnrNum(db_docu, "docu_data", OrdonnanceEnCours.NumOrdo).Fields("date").Value, "dd/MM/yyyy")))
        Return r
    End Function

    Private Shared Function Fixer(ByVal c As Control, ByVal texte As String) As Object
        c.Text = texte
        Return Nothing
    End Function

    Private Shared Function Touche(ByVal c As Control, ByVal k As Keys) As Object
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {New KeyEventArgs(k)})
        Return Nothing
    End Function

    Private Shared Function TextePdf(ByVal pdf As String) As String
        Dim info As New Diagnostics.ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using pr As Diagnostics.Process = Diagnostics.Process.Start(info)
            Dim texte As String = pr.StandardOutput.ReadToEnd()
            pr.WaitForExit()
            Return texte
        End Using
    End Function

End Class
