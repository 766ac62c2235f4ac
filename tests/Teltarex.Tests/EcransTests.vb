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

    ' Courriers : une spécialité et un correspondant faits par leurs boutons, listés par l'écran
    ' (« Ca » tapé dans la liste choisit la spécialité) ; une lettre écrite d'un modèle, enregistrée
    ' et imprimée.
    <Test>
    Public Sub CourrierEcritEtImprime()
        Dim r As String() = p.Courrier("Cardiologie", "DURAND", "Avis", "Cher ami, je vous adresse ce patient.")
        Assert.That(r(0), [Is].EqualTo("Cardiologie"), p.Journal())
        Assert.That(r(1), Does.Contain("DURAND Jean"), p.Journal())
        Assert.That(r(2), Does.Contain("je vous adresse ce patient"), p.Journal())
        Assert.That(r(3), Does.Contain("je vous adresse ce patient"), p.Journal())
    End Sub

    ' Un correspondant livré dans la base, un autre enregistré à l'écran, tous deux de la
    ' démonstration (sep_demo de la table au-delà d'eux) : Alt tenue, « Masquer » masque aussi le
    ' premier, un second clic le rend.
    <Test>
    Public Sub CorrespondantsDeLaDemonstrationMasquesAvecAlt()
        Assert.That(p.CorrespondantMasqueAvecAlt(), [Is].EqualTo("True|False"), p.Journal())
    End Sub

    ' Un correspondant déjà dans la base, sans titre (Null), la table interdisant l'effacement :
    ' choisi, il s'affiche avec un titre vide ; enregistré puis relu (Annuler), « Effacer » reste
    ' interdit.
    <Test>
    Public Sub CorrespondantExistantSansTitreEnregistre()
        Assert.That(p.CorrespondantExistantEnregistre(), [Is].EqualTo("|False|False"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend « masqué après le premier clic|après le second » du correspondant livré LIVRE, lu dans la base.
    Public Function CorrespondantMasqueAvecAlt() As String
        RepondreAuxMessages()
        SurLeFil("correspondant livré", Function()
                                            basSQL.SqlInit()
                                            basSQL.SqlAjout("nom", "LIVRE")
                                            Return basSQL.SqlInsert(BasCommun.db_com, "repertoire_base")
                                        End Function)
        Dim f As frmcourrier = Ecran(207, "frmcourrier")
        Poster(f.b_correspondant)
        AttendreQue("les correspondants", Function() Ouverte("frmdefdesti") IsNot Nothing)
        Dim d As frmdefdesti = Fenetre("frmdefdesti")
        SurLeFil("correspondant", Function()
                                      d.tnom.Text = "MASQUE"
                                      d.tprenom.Text = "Jean"
                                      Return Nothing
                                  End Function)
        ClicJusquAuBout(d.enregistre)
        SurLeFil("correspondants de la démonstration", Function() SepDemo(1000000))
        Dim lu As New List(Of String)
        For k As Integer = 1 To 2
            lu.Add(CStr(SurLeFil("Alt et Masquer", Function()
                                                      AltTenue(True)
                                                      Try
                                                          GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d.masque, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                                                      Finally
                                                          AltTenue(False)
                                                      End Try
                                                      Return basSQL.SqlSelect(BasCommun.db_com, "repertoire_base", "nom = 'LIVRE'").Fields("annule").Value
                                                  End Function)))
        Next
        SurLeFil("sep_demo rendu", Function() SepDemo(0))
        ClicJusquAuBout(d.retour)
        AttendreQue("le retour aux courriers", Function() Ouverte("frmdefdesti") Is Nothing AndAlso Not enCours.Contains(f.b_correspondant))
        Return String.Join("|", lu)
    End Function

    ' Rend « titre affiché|Effacer permis avant|après l'enregistrement et Annuler » du correspondant
    ' EXISTANT.
    Public Function CorrespondantExistantEnregistre() As String
        RepondreAuxMessages()
        SurLeFil("correspondant existant", Function()
                                               basSQL.SqlInit()
                                               basSQL.SqlAjout("nom", "EXISTANT")
                                               basSQL.SqlInsert(BasCommun.db_com, "repertoire_base")
                                               BasCommun.db_com.Execute("UPDATE repertoire_base SET titre = Null WHERE nom = 'EXISTANT'")
                                               BasCommun.db_com.TableDefs("repertoire_base").Properties("delete").Value = 0
                                               Return Nothing
                                           End Function)
        Dim f As frmcourrier = Ecran(207, "frmcourrier")
        Poster(f.b_correspondant)
        AttendreQue("les correspondants", Function() Ouverte("frmdefdesti") IsNot Nothing)
        Dim d As frmdefdesti = Fenetre("frmdefdesti")
        Dim lu As New List(Of String)
        Try
            lu.Add(CStr(SurLeFil("choix", Function()
                                             d.cnom.SelectedIndex = d.cnom.FindStringExact("EXISTANT")
                                             Return d.ctitre.Text
                                         End Function)))
            lu.Add(CStr(SurLeFil("avant", Function() d.efface.Enabled)))
            ClicJusquAuBout(d.enregistre)
            ClicJusquAuBout(d.annule)
            lu.Add(CStr(SurLeFil("après", Function() d.efface.Enabled)))
        Finally
            SurLeFil("effacement rendu", Function()
                                             BasCommun.db_com.TableDefs("repertoire_base").Properties("delete").Value = -1
                                             Return Nothing
                                         End Function)
        End Try
        ClicJusquAuBout(d.retour)
        AttendreQue("le retour aux courriers", Function() Ouverte("frmdefdesti") Is Nothing AndAlso Not enCours.Contains(f.b_correspondant))
        Return String.Join("|", lu)
    End Function

    Private Shared Function SepDemo(ByVal n As Integer) As Object
        BasCommun.db_com.TableDefs("repertoire_base").Properties("sep_demo").Value = n
        Return Nothing
    End Function

    ' La touche Alt tenue ou lâchée, dans l'état du clavier que Mono tient pour X11 (ModifierKeys).
    Private Shared Sub AltTenue(ByVal tenue As Boolean)
        Dim x11 As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11")
        Dim clavier As Object = x11.GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim etat() As Byte = clavier.GetType().GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(clavier)
        etat(Keys.Menu) = If(tenue, CByte(&H80), CByte(0))
    End Sub

    ' Rend la spécialité choisie en tapant ses deux premières lettres, les correspondants listés, le
    ' texte de la lettre lu dans docu_data et celui du PDF imprimé.
    Public Function Courrier(ByVal rubrique As String, ByVal nom As String, ByVal modele As String, ByVal texte As String) As String()
        RepondreAuxMessages()
        SurLeFil("modèle", Function()
                               basSQL.SqlInit()
                               basSQL.SqlAjout("nom", modele)
                               Return basSQL.SqlInsert(BasCommun.db_com, "cour_base")
                           End Function)
        Dim f As frmcourrier = Ecran(207, "frmcourrier")
        SurLeFil("clic sur b_specialite", Function() Cliquer({f.b_specialite}))
        AttendreQue("les spécialités", Function() Ouverte("frmdefrub") IsNot Nothing)
        Dim s As frmdefrub = Fenetre("frmdefrub")
        ClicJusquAuBout(s.ajoute)
        SurLeFil("spécialité", Function() Fixer(s.tnom, rubrique))
        ClicJusquAuBout(s.enregistre)
        ClicJusquAuBout(s.retour)
        ' Le clic qui a ouvert les spécialités finit après leur retour : il remplit alors la liste.
        AttendreQue("le retour des spécialités", Function() Ouverte("frmdefrub") Is Nothing AndAlso Not enCours.Contains(f.b_specialite))
        SurLeFil("clic sur b_correspondant", Function() Cliquer({f.b_correspondant}))
        AttendreQue("les correspondants", Function() Ouverte("frmdefdesti") IsNot Nothing)
        Dim d As frmdefdesti = Fenetre("frmdefdesti")
        AttendreQue("la spécialité dans la liste", Function() d.lrubrique.FindStringExact(rubrique) >= 0)
        SurLeFil("correspondant", Function()
                                      d.tnom.Text = nom
                                      d.tprenom.Text = "Jean"
                                      d.lrubrique.SetSelected(d.lrubrique.FindStringExact(rubrique), True)
                                      Return Nothing
                                  End Function)
        ClicJusquAuBout(d.enregistre)
        ClicJusquAuBout(d.retour)
        AttendreQue("le retour aux courriers", Function() Ouverte("frmdefdesti") Is Nothing AndAlso Not enCours.Contains(f.b_correspondant))
        Dim r(3) As String
        r(0) = CStr(SurLeFil("saisie dans la liste", Function()
                                                        f.lrubrique.SelectedIndex = f.lrubrique.FindStringExact("Autres")
                                                        For Each c As Char In Left(rubrique, 2)
                                                            GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.lrubrique, New Object() {New KeyPressEventArgs(c)})
                                                        Next
                                                        Return f.lrubrique.Text
                                                    End Function))
        AttendreQue("les correspondants listés", Function() f.ldestinataire.Items.Count > 0)
        r(1) = CStr(SurLeFil("correspondants", Function() String.Join("|", f.ldestinataire.Items.Cast(Of Object)().Select(Function(o) f.ldestinataire.GetItemText(o)))))
        SurLeFil("modèle", Function()
                               f.ldestinataire.SetSelected(0, True)
                               f.lmodele.SelectedIndex = f.lmodele.FindStringExact(modele)
                               Return Nothing
                           End Function)
        Poster(f.b_courrier_envoye)
        AttendreQue("la lettre", Function() Ouverte("EDITRTF") IsNot Nothing)
        Dim e As EDITRTF = Fenetre("EDITRTF")
        Dim n As Integer = CInt(SurLeFil("la lettre", Function() f.n_data))
        SurLeFil("texte", Function() Fixer(e.texte, texte))
        ClicJusquAuBout(e.enregistre)
        r(2) = CStr(SurLeFil("docu_data", Function() BasChaine.DeCompresseChaine(SelEnrNum(db_docu, "docu_data", n).Fields("texte").Value)))
        Dim avant As HashSet(Of String) = PdfsImprimes()
        ClicJusquAuBout(e.imprime)
        ClicJusquAuBout(e.retour)
        r(3) = PdfNouveau(avant, Left(texte, 10), "de la lettre")
        Return r
    End Function

    ' Le bon ouvert par AffichageFrm comme le font le bouton Editions des règlements et celui de la
    ' consultation ; rend le texte (pdftotext) du PDF nouveau qui porte le nom du patient.
    Public Function BonDeTransport(ByVal trajet As String, ByVal motif As String, ByVal ville As String) As String
        RepondreAuxMessages()
        Dim avant As HashSet(Of String) = PdfsImprimes()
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
        Return PdfNouveau(avant, patientNom, "du bon")
    End Function

    ' La posologie du médicament choisi à l'ordonnance : la première quantité, 1 unité 2 fois de
    ' la première fréquence, pendant 3 de la première durée.
    Private Sub Posologie()
        Dim f As FrmOrdonnance = Fenetre("FrmOrdonnance")
        AttendreQue("la posologie du médicament", Function() f.CQuantitePoso.Items.Count > 0 And f.CFrequencePoso.Items.Count > 0 And f.CDureePoso.Items.Count > 0)
        SurLeFil("posologie", Function()
                                  f.CQuantitePoso.SelectedIndex = 0
                                  f.NbUnitePoso.Text = "1"
                                  f.NbFrequencePoso.Text = "2"
                                  f.CFrequencePoso.SelectedIndex = 0
                                  f.NbDureePoso.Text = "3"
                                  f.CDureePoso.SelectedIndex = 0
                                  Return Touche(f.NbDureePoso, Keys.Enter)
                              End Function)
    End Sub

    ' L'ordonnance de HandlersA enregistrée ; rend la liste des anciennes déroulée (True/False),
    ' son texte, et la date que l'administration (menu Outils) a écrite dans docu_data.
    Public Function OrdonnanceAdministree(ByVal recherche As String, ByVal nouvelleDate As String) As String()
        RepondreAuxMessages()
        Dim f As FrmOrdonnance = Ecran(300, "FrmOrdonnance")
        SurLeFil("recherche", Function() Fixer(f.TNom, recherche))
        AttendreQue("la liste des médicaments", Function() f.lnom.Items.Count > 0 And Not BBasFrmOrdonnance.FlgRechercheEnCours)
        SurLeFil("le médicament", Function() Touche(f.TNom, Keys.Enter))
        Posologie()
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
        Dim menu As IAsyncResult = mdi.BeginInvoke(New MethodInvoker(Sub() mdi.menu_outil_administratif.PerformClick()))
        ' Son chargement (qui remplit la date, puis choisit la consultation) fini.
        AttendreQue("l'administration", Function() Ouverte("frmadmin") IsNot Nothing AndAlso CType(Fenetre("frmadmin"), frmadmin).cconsult.SelectedIndex >= 0)
        Dim a As frmadmin = Fenetre("frmadmin")
        SurLeFil("date", Function() Fixer(a.tdate, nouvelleDate))
        ClicJusquAuBout(a.ok)
        ' La fenêtre fermée, l'écran écrit encore la date : le clic du menu fini.
        AttendreQue("la fin de l'administration", Function() menu.IsCompleted)
        r(1) = CStr(SurLeFil("la liste", Function() String.Join("|", f.COrdoAnc.Items.Cast(Of Object)().Select(Function(o) o.ToString()))))
        r(2) = CStr(SurLeFil("docu_data", Function() Format(SelEnrNum(db_docu, "docu_data", OrdonnanceEnCours.NumOrdo).Fields("date").Value, "dd/MM/yyyy")))
        Return r
    End Function

    ' Un clic posté sur le fil, qui rend la main pendant qu'il ouvre une fenêtre modale.
    Private Shared Sub Poster(ByVal b As Control)
        Fenetre("FrmMdi").BeginInvoke(New MethodInvoker(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(b, New Object() {EventArgs.Empty})))
    End Sub

    Private Shared Function Fixer(ByVal c As Control, ByVal texte As String) As Object
        c.Text = texte
        Return Nothing
    End Function

    Private Shared Function Touche(ByVal c As Control, ByVal k As Keys) As Object
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {New KeyEventArgs(k)})
        Return Nothing
    End Function

    ' Les PDF imprimés jusqu'ici (~/PDF, la file PDF).
    Private Shared Function PdfsImprimes() As HashSet(Of String)
        Dim dossier As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Return New HashSet(Of String)(If(Directory.Exists(dossier), Directory.GetFiles(dossier), New String() {}))
    End Function

    ' Le texte du premier PDF imprimé après ceux d'avant qui porte ce texte, attendu une minute.
    Private Function PdfNouveau(ByVal avant As HashSet(Of String), ByVal portant As String, ByVal quoi As String) As String
        Dim limite As Date = Now.AddSeconds(60)
        Do
            For Each pdf As String In PdfsImprimes()
                If avant.Contains(pdf) Then Continue For
                Dim texte As String = TextePdf(pdf)
                If texte.Contains(portant) Then Return texte
            Next
            If Now > limite Then Throw New TimeoutException("pas de PDF " & quoi & vbLf & Journal())
            Thread.Sleep(500)
        Loop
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
