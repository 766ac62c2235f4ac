Option Strict Off

''' <summary>
''' L'écran Sesam Vitale et la cotation, dans Teltarex que le Pilote mène jusqu'à l'accueil, sans
''' lecteur de cartes. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class SesamVitaleTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' « Etats des LOTS » s'ouvre à sa taille par défaut (629 × 404 pixels, gardés en twips dans
    ' tcsoin.ini [inbox]), non sur une ligne de quelques pixels.
    <Test, Order(1)>
    Public Sub FenetreDesLotsASaTaille()
        Assert.That(p.SesamVitaleDepuisLAccueil(), [Is].EqualTo("frmcompta_fse|True"), p.Journal())
        Assert.That(p.TailleDesLots(), [Is].EqualTo("629x404"), p.Journal())
    End Sub

End Class

''' <summary>
''' La cotation CCAM dans Teltarex que le Pilote mène jusqu'à l'accueil avec la carte CPS de
''' démonstration lue (sa situation donne au référentiel le contexte tarifaire de l'acte).
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class CotationCcamTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = TeleservicesLpsTests.AccueilAvecLaCarte()
    End Sub

    <OneTimeTearDown>
    Public Sub RetirerLaCarte()
        TeleservicesLpsTests.RetirerLaCarte()
    End Sub

    ' La gestion CCAM cochée dans les préférences, rien d'autre changé aux données des modèles :
    ' dans la consultation d'un patient, « Liste CCAM », une nomenclature nouvelle où l'acte
    ' JKHD001 est cherché par son code ; trouvé dans le référentiel, il est pris avec son libellé et
    ' son prix, puis la nomenclature enregistrée est choisie en CCAM et la consultation enregistrée
    ' avec elle et son montant.
    <Test>
    Public Sub ActeCcamCoteEtEnregistre()
        Assert.That(p.ActeCcamCote("CCAM", "JKHD001", "Frottis"), [Is].EqualTo("JKHD001|Prélèvement cervicovaginal|12,46#Frottis|True|1246|True"), p.Journal())
    End Sub

End Class

''' <summary>
''' La feuille de soins d'un patient sans carte Vitale, dans Teltarex que le Pilote mène jusqu'à
''' l'accueil, sans lecteur de cartes.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class TarifSecuSansCarteTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Sans carte Vitale, la Sécu de la patiente saisie dans ses droits (immatriculation, clé,
    ' régime général, caisse 751) : la feuille de soins de sa consultation cotée C a le tarif S.S.
    ' de l'acte, son taux et le remboursement S.S. ; sans mutuelle, rien à la part complémentaire.
    <Test>
    Public Sub TarifSecuSansCarteVitale()
        Assert.That(p.TarifSecuSansCarte("SECU", "Marie", "2750575123456", "28", "C"), [Is].EqualTo("25,00|70|17,50|0,00"), p.Journal())
    End Sub

End Class

''' <summary>
''' La suite des feuilles sécurisées (FseSecuriseeTests.vb), une fois ses feuilles faites.
''' </summary>
Partial Public Class FseSecuriseeTests

    ' Sesam Vitale > « Gestion des FSE », « Imprimer » : le PDF de la liste a, pour chaque feuille
    ' listée, une ligne avec son numéro de facture, son patient et son montant, et l'en-tête de la
    ' dernière colonne.
    <Test, Order(20)>
    Public Sub ListeDesFseImprimee()
        Assert.That(p.ListeDesFseImprimee(), Does.Match("^(\d+)\|\1\|True$"), p.Journal())
    End Sub

    ' Une feuille de Pierre en tiers payant S.S. enregistrée, Sesam Vitale > « Suivi des Tiers
    ' Payant » : la fenêtre s'ouvre et liste son paiement attendu, la part S.S. de la feuille.
    <Test, Order(21)>
    Public Sub TiersPayantAttenduListe()
        p.AccueilDepuisSesamVitale()
        p.FeuilleSecurisee("VITALE", "Pierre", "15/03/1980", "C", True)
        Assert.That(p.TiersPayantsAttendus(), [Is].EqualTo("1 paiement(s) attendu(s), reste dû : 17,50"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Sesam Vitale > « Gestion des FSE », « Imprimer » : rend « lignes listées|lignes du PDF qui portent
    ' la facture, le patient et le montant de l'une d'elles|l'en-tête de la dernière colonne imprimé ».
    Public Function ListeDesFseImprimee() As String
        FermerEtatDesFse()
        If Ouverte("frmcompta_fse") Is Nothing Then SurLeFil("Sesam Vitale", Function() AppelMenu(600))
        AttendreQue("l'écran Sesam Vitale", Function() Ouverte("frmcompta_fse") IsNot Nothing, 120)
        Dim bouton As Control = Fenetre("frmcompta_fse").Controls.Find("_bouton_6", True)(0)
        SurLeFil("clic sur _bouton_6", Function() Cliquer({bouton}))
        AttendreQue("Gestion des FSE", Function() Ouverte("gestionFSE") IsNot Nothing)
        Dim f As Form = Fenetre("gestionFSE")
        Dim g As DataGridView = Champ(f, "ListeFS")
        ' Les feuilles transmises aussi.
        SurLeFil("Transmises / Traitées", Function()
                                              ControlesDe(f).OfType(Of CheckBox).First(Function(k) k.Text = "Transmises / Traitées").Checked = True
                                              Return Nothing
                                          End Function)
        ClicJusquAuBout(Champ(f, "bRecherche"))
        Dim avant As HashSet(Of String) = PdfsImprimes()
        ClicJusquAuBout(Champ(f, "bImprimer"))
        Dim lignes() As String = PdfNouveau(avant, "Gestion des feuilles de soins", "de la liste").Split(CChar(vbLf))
        Dim lu As String = SurLeFil("lignes", Function() g.Rows.Count & "|" & g.Rows.Cast(Of DataGridViewRow).Count(Function(r) lignes.Any(Function(l) {1, 4, 8}.All(Function(k) l.Contains(CStr(r.Cells(k).Value).Trim())))) & "|" &
                                                         lignes.Any(Function(l) l.Contains("Facture") AndAlso l.TrimEnd().EndsWith(g.Columns(g.Columns.Count - 1).HeaderText.Trim())))
        ClicJusquAuBout(Champ(f, "btok"))
        AttendreQue("la fin de Gestion des FSE", Function() Not enCours.Contains(bouton))
        Return lu
    End Function

    ' Sesam Vitale > « Suivi des Tiers Payant » depuis l'accueil : rend la ligne qui compte les paiements attendus.
    Public Function TiersPayantsAttendus() As String
        RepondreAuxMessages()
        SurLeFil("accueil", Function() AppelMenu(112))
        AttendreQue("l'accueil", Function() FenetreActive() = "frmmenu")
        SurLeFil("Sesam Vitale", Function() AppelMenu(600))
        AttendreQue("l'écran Sesam Vitale", Function() Ouverte("frmcompta_fse") IsNot Nothing, 120)
        Return ListesSesamVitale().Split("|"c)(1)
    End Function

    ' Rend « code|libellé|prix » de l'acte pris, puis « nomenclature|ccam|montant|acte
    ' dans le détail » de la consultation enregistrée.
    Public Function ActeCcamCote(ByVal patient As String, ByVal code As String, ByVal nom As String) As String
        RepondreAuxMessages()
        Dim prm As Frmparametre = Ecran(101, "Frmparametre")
        SurLeFil("gestion CCAM", Function()
                                     prm.c(41).Checked = True
                                     Return Nothing
                                 End Function)
        ClicJusquAuBout(prm.enregistre)
        SurLeFil("retour", Function() AppelMenu(112))
        AttendreQue("l'accueil", Function() FenetreActive() = "frmmenu")
        CreerPuisRetrouverPatient(patient, "Paul", "01/02/1970")
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Dim c As frmconsult = Ecran(204, "frmconsult")
        SurLeFil("clic sur b_nomenCCAM", Function() Cliquer({c.b_nomenCCAM}))
        AttendreQue("la liste CCAM", Function() Ouverte("frmNomenCCAM") IsNot Nothing AndAlso Valeur("basnomen_frm", "protect") = "False")
        Dim n As frmNomenCCAM = Fenetre("frmNomenCCAM")
        SurLeFil("clic sur ajoute", Function() Cliquer({n.ajoute}))
        ' La question du nom (InputBox) est sous Mono une fenêtre sans classe propre, prise par son titre.
        Dim q As Form = Nothing
        AttendreQue("le nom de la nomenclature", Function()
                                                     q = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(g) g.Text = "Création d'une nomenclature CCAM" AndAlso g.Visible)
                                                     Return q IsNot Nothing
                                                 End Function)
        SurLeFil("nom", Function()
                            ControlesDe(q).OfType(Of TextBox).First().Text = nom
                            Return Cliquer(ControlesDe(q).OfType(Of Button).Where(Function(b) b.Text.Contains("OK")).ToList())
                        End Function)
        AttendreQue("la recherche d'actes", Function() Ouverte("frmractes") IsNot Nothing)
        Dim r As Object = Fenetre("frmractes")
        SurLeFil("code", Function()
                             r.tacte.Text = code
                             Return Cliquer({r.retour})
                         End Function)
        AttendreQue("la fin de la recherche", Function() Ouverte("frmractes") Is Nothing, 30)
        ' L'ajout rafraîchit l'écran (protect levé) après la recherche : l'enregistrer avant serait sans effet.
        AttendreQue("la fin de l'ajout", Function() Not enCours.Contains(n.ajoute), 60)
        Dim lu As String = SurLeFil("acte", Function()
                                                Dim pr = ZenveLio.Strfse.facfse.prest.FirstOrDefault(Function(x) x.presta_Renamed = code)
                                                Return code & "|" & ZenveLio.interface_entree_CCAM.CCAM_RecupLibelle(False, code) & "|" & pr.montantpaye.ToString("0.00")
                                            End Function)
        ClicJusquAuBout(n.enregistre)
        ClicJusquAuBout(n.ok)
        AttendreQue("la fin de la liste CCAM", Function() Not enCours.Contains(c.b_nomenCCAM))
        SurLeFil("consultation CCAM", Function()
                                          GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c.SSccam, New Object() {EventArgs.Empty})
                                          For i As Integer = 0 To c.cnomenCCAM.Items.Count - 1
                                              If c.cnomenCCAM.GetItemText(c.cnomenCCAM.Items(i)).StartsWith(nom) Then c.cnomenCCAM.SelectedIndex = i
                                          Next
                                          Return Nothing
                                      End Function)
        ClicJusquAuBout(c.enregistre)
        Return lu & "#" & SurLeFil("consult_data", Function()
                                                        Dim rs As DAO.Recordset = BasCommun.db_consult.OpenRecordset("select * from consult_data where num_patient = " & CObj(Fenetre("frmfpatient")).n_data)
                                                        Return rs.Fields("nomenclature").Value & "|" & rs.Fields("ccam").Value & "|" & rs.Fields("montant").Value & "|" & CStr(rs.Fields("detail_nomenclature").Value).Contains(code)
                                                    End Function)
    End Function

    ' Rend « tarif S.S.|taux|remboursement S.S.|part de la mutuelle » de l'acte de la feuille de soins.
    Public Function TarifSecuSansCarte(ByVal nom As String, ByVal prenom As String, ByVal immat As String, ByVal cle As String, ByVal cotation As String) As String
        CreerPuisRetrouverPatient(nom, prenom, "12/05/1975")
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Dim fiche As Form = Fenetre("frmfpatient")
        SurLeFil("Sécu / Mutuelle", Function() fiche.BeginInvoke(New MethodInvoker(Sub() Cliquer(fiche.Controls.Find("securite", True)))))
        AttendreQue("l'écran des droits", Function() Ouverte("frmiris") IsNot Nothing)
        Dim d As Object = Fenetre("frmiris")
        Dim choisir As Func(Of Object, String, Object) = Function(liste, debut)
                                                            For k As Integer = 0 To liste.Items.Count - 1
                                                                If liste.GetItemText(liste.Items(k)).StartsWith(debut) Then liste.SelectedIndex = k
                                                            Next
                                                            Return Nothing
                                                        End Function
        SurLeFil("Sécu", Function()
                             d.tabSesam.SelectedIndex = 0
                             d.t_num_ss.Text = immat
                             d.t_num_ss_cle.Text = cle
                             choisir(d.cregime, "01")
                             Return choisir(d.ccaisse, "751")
                         End Function)
        ClicJusquAuBout(d.BRetour)
        Dim c As frmconsult = Ecran(204, "frmconsult")
        SurLeFil("cotation", Function() choisir(c.cnomenclature, cotation & " "))
        SurLeFil("clic sur b_fse", Function() Cliquer({c.b_fse}))
        AttendreQue("la feuille de soins", Function() Ouverte("frmfse") IsNot Nothing AndAlso CObj(Fenetre("frmfse")).ss_fse.Visible)
        Dim f As frmfse = Fenetre("frmfse")
        Dim lu As String = SurLeFil("acte", Function()
                                               With ZenveLio.Strfse.facfse.prest(1)
                                                   Return Format(.baseremb, "0.00") & "|" & .tauxremb & "|" & Format(.rembamo, "0.00") & "|" & Format(.rembcomp, "0.00")
                                               End With
                                           End Function)
        ClicJusquAuBout(f.retour)
        AttendreQue("le retour à la consultation", Function() Not enCours.Contains(c.b_fse))
        Return lu
    End Function

    ' Rend « largeur x hauteur » de la fenêtre des lots ouverte de l'écran Sesam Vitale, puis la ferme.
    Public Function TailleDesLots() As String
        Dim bouton As Control = Fenetre("frmcompta_fse").Controls.Find("_bouton_1", True)(0)
        SurLeFil("clic sur _bouton_1", Function() Cliquer({bouton}))
        Dim f As Form = Nothing
        AttendreQue("OutBox", Function()
                                  f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(g) g.GetType().Name = "OutBox" AndAlso g.Visible)
                                  Return f IsNot Nothing
                              End Function)
        Dim lu As String = SurLeFil("taille", Function() f.Width & "x" & f.Height)
        ClicJusquAuBout(ControlesDe(f).First(Function(c) TypeOf c Is Button And c.Text = "&Fermer"))
        AttendreQue("la fin du clic sur _bouton_1", Function() Not enCours.Contains(bouton))
        Return lu
    End Function

End Class
