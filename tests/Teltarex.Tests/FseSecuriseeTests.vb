Option Strict Off

''' <summary>
''' La feuille de soins sécurisée et sa suite (lot, retour), dans Teltarex que le Pilote mène
''' jusqu'à l'accueil avec la carte CPS de démonstration lue au démarrage et la carte Vitale de
''' démonstration (stubs/CpsPkcs11) dans son lecteur. Les tests se suivent dans le même programme.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class FseSecuriseeTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        Dim depot As String = Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", ".."))
        Environment.SetEnvironmentVariable("CARTE_VITALE", Path.Combine(depot, "stubs", "CpsPkcs11", "carte-vitale-demo.txt"))
        ' Les boîtes d'envoi et d'arrivée d'un passage précédent ôtées : la base des lots repart de son modèle.
        Dim bal As String = Path.Combine(Path.GetDirectoryName(Pilote.Dossier()), "transcam", "BAL")
        If Directory.Exists(bal) Then Directory.Delete(bal, True)
        p = TeleservicesLpsTests.AccueilAvecLaCarte()
    End Sub

    <OneTimeTearDown>
    Public Sub RetirerLesCartes()
        Environment.SetEnvironmentVariable("CARTE_VITALE", Nothing)
        TeleservicesLpsTests.RetirerLaCarte()
    End Sub

    ' « Sécu / Mutuelle » d'un dossier montré avant la carte Vitale lue : le mode Sécurisé n'y est pas
    ' permis ; l'écran, caché par Retour, montré de nouveau une fois la carte lue : il l'est.
    <Test, Order(0)>
    Public Sub SecuriseOffertApresLaCarte()
        Assert.That(p.SecuriseApresLaCarte("VITALE", "Pierre"), [Is].EqualTo("False|True|"), p.Journal())
    End Sub

    ' Le mode Sécurisé choisi sur l'onglet Sesam Vitale du patient de la carte, sa consultation
    ' cotée C : la feuille de soins a le tarif, le taux du régime général et le remboursement ;
    ' enregistrée, elle est signée (stockage_DES, ses groupes signés, ses groupes STS) et la
    ' consultation la porte.
    <Test, Order(1)>
    Public Sub FeuilleSecuriseeSigneeALEnregistrement()
        Assert.That(p.FeuilleSecurisee("VITALE", "Pierre", "15/03/1980", "C"), [Is].EqualTo("25,00|70|17,50#E|True|True|True|True"), p.Journal())
    End Sub

    ' L'enfant de la carte sur son propre dossier : sa feuille, signée et portée par sa consultation,
    ' est la sienne (son nom, sa date de naissance, son rang et sa qualité d'enfant signés).
    <Test, Order(2)>
    Public Sub FeuilleDeLEnfantSigneeASonNom()
        Assert.That(p.FeuilleSecurisee("VITALE", "Lucie", "02/06/2012", "C"), [Is].EqualTo("25,00|70|17,50#E|True|True|True|True"), p.Journal())
        Assert.That(p.BeneficiaireDeLaFeuille(), [Is].EqualTo("VITALE|LUCIE|True"), p.Journal())
    End Sub

    ' Sesam Vitale > « Etat des FSE/DRE » : les deux feuilles signées sont listées ; la ligne cliquée est
    ' sélectionnée et les boutons suivent la feuille (préparer, télétransmettre, l'annuler).
    <Test, Order(3)>
    Public Sub FeuilleListeeEtSelectionnee()
        Assert.That(p.EtatDesFse(), [Is].EqualTo("2|1|True|True|Annuler la facture"), p.Journal())
    End Sub

    ' « Préparer les fact. sélectionnées », le code de la carte CPS donné : le lot des deux feuilles
    ' (ENVOI_LOT, les feuilles dans leur lot) et son fichier dans la boîte d'envoi du praticien.
    <Test, Order(4)>
    Public Sub LotPrepare()
        Assert.That(p.LotPrepare("1234"), [Is].EqualTo("1|2|1"), p.Journal())
    End Sub

    ' L'accusé de réception (ARL) du lot posé dans la boîte d'arrivée (InTMP), « Retraitement des
    ' fichiers RSP » : le lot et sa feuille acceptés, le fichier rangé dans In.
    ' « Transmission vers le centre » de l'écran Sesam Vitale, l'état des FSE fermé : sans licence,
    ' le message du mode démonstration, sans connexion.
    <Test, Order(5)>
    Public Sub TransmissionJusquAuModeDemonstration()
        Assert.That(p.TransmissionVersLeCentre(), Does.Contain("pas de connexion vers le centre").And.Not.Contain("impossible"))
    End Sub

    <Test, Order(6)>
    Public Sub RetourDuLotAccepte()
        Assert.That(p.RetourDuLot(), [Is].EqualTo("True|True|True|True"), p.Journal())
    End Sub

    ' « Etat des FSE/DRE », une feuille du lot accepté sélectionnée : « Imprimer l'accusé de réception »
    ' puis « Visualiser l'accusé de réception » montrent chacun dans le bloc-notes le compte-rendu de
    ' l'ARL de la feuille, qui nomme son lot et « Accepté ».
    <Test, Order(7)>
    Public Sub AccuseDeReceptionMontre()
        Assert.That(p.AccuseDeReception(), [Is].EqualTo("True|True|True#True|True|True"), p.Journal())
    End Sub

    ' « Etat des FSE/DRE » fermé, Fichier > Quitter de l'écran Sesam Vitale : l'accueil, l'écran
    ' Sesam Vitale fermé (en se désactivant) et le programme toujours ouvert.
    <Test, Order(8)>
    Public Sub RetourALAccueil()
        Assert.That(p.AccueilDepuisSesamVitale(), [Is].EqualTo("frmmenu"), p.Journal())
    End Sub

    ' Une troisième feuille, de Pierre (G) : sur « Détails fse/dre » avant son enregistrement, le « Prix »
    ' de la ligne Total est ce qu'elle a réglé, en euros : rien encore, pas les 7,50 de la feuille d'avant.
    <Test, Order(9)>
    Public Sub PrixTotalEnEuros()
        p.FeuilleSecurisee("VITALE", "Pierre", "15/03/1980", "G")
        Assert.That(p.PrixTotal, [Is].EqualTo("0,00 €"), p.Journal())
    End Sub

    ' La consultation précédente de Pierre rouverte (sa feuille C), après la feuille G : son montant et
    ' son reste à payer sont les siens, ceux de sa consultation, pas ceux de la dernière feuille faite.
    <Test, Order(10)>
    Public Sub ConsultationRouverteASonMontant()
        Assert.That(p.ConsultationPrecedente(), Does.StartWith("25,00 €|").And.Contain("Reste à payer: 25,00 €"), p.Journal())
    End Sub

    ' « Etat des FSE/DRE », la troisième feuille, dans aucun lot, sélectionnée : « Visualiser l'accusé de
    ' réception » dit dans une boîte qu'elle n'a pas d'ARL, au lieu d'un compte-rendu « Accepté ».
    <Test, Order(11)>
    Public Sub FeuilleSansArlDite()
        p.EtatDesFse()
        Assert.That(p.VisualiserLAccuse(), Does.Contain("n'a pas d'accusé de réception (ARL)"), p.Journal())
    End Sub

    ' Outils > Sésam Vitale > « Fiche Patient » sur le dossier de Pierre, puis sur celui de Lucie (sa
    ' mutuelle a une période de droits) : le texte de la carte pour chacun, son code ALD compris, et le
    ' programme toujours ouvert.
    <Test, Order(12)>
    Public Sub FichePatientMontree()
        For Each b As String() In {({"Pierre", "15/03/1980"}), ({"Lucie", "02/06/2012"})}
            Assert.That(p.FichePatient("VITALE", b(0), b(1)), Does.Contain(" Prenom.................. " & b(0).ToUpper()).And.Contain(" Code ald................ "), p.Journal())
        Next
    End Sub

    ' Une feuille de Pierre en tiers payant S.S. (la consultation reste à 0, non réglée) : rouverte par
    ' « Précédente » puis « Suivante », son montant est celui de sa consultation, pas celui de la
    ' feuille en mémoire, remise à zéro après l'enregistrement.
    <Test, Order(13)>
    Public Sub FeuilleEnTiersPayantRouverteASonMontant()
        p.FeuilleSecurisee("VITALE", "Pierre", "15/03/1980", "C", True)
        p.ConsultationPrecedente()
        Assert.That(p.ConsultationPrecedente("bouton_doc_suivant"), Does.StartWith("25,00 €|"), p.Journal())
    End Sub

    ' L'écran Sesam Vitale quitté, le reçu d'honoraires d'une feuille de Lucie (G) enregistrée, à l'option
    ' par défaut (fait sans être édité) : recu.rtf, rempli du modèle modlrecu.rtf près des programmes (ici
    ' près de la bibliothèque, dans le dossier des tests), porte son nom, son acte et son montant.
    <Test, Order(22)>
    Public Sub RecuDeLaFeuille()
        Dim recu As String = Path.Combine(TestContext.CurrentContext.TestDirectory, "recu.rtf")
        File.Delete(recu)
        p.AccueilDepuisSesamVitale()
        p.FeuilleSecurisee("VITALE", "Lucie", "02/06/2012", "G")
        Dim texte As String = File.ReadAllText(recu)
        Assert.That(texte, Does.Contain("Patient : LUCIE VITALE").And.Contain("Actes : G").And.Contain("Montant total : 30,00"), texte & p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    Public Function TransmissionVersLeCentre() As String
        FermerEtatDesFse()
        AttendreQue("l'écran Sesam Vitale", Function() FenetreActive() = "frmcompta_fse")
        Dim b As Control = Fenetre("frmcompta_fse").Controls.Find("_bouton_4", True)(0)
        ' Le journal depuis le clic : les messages du démarrage n'en sont pas.
        Dim debut As Integer = Journal().Length
        SurLeFil("clic sur _bouton_4", Function() Cliquer({b}))
        ' Le code de la carte CPS, s'il est demandé pour signer un lot.
        AttendreQue("la fin de la transmission", Function()
                                                     Dim c As Object = Ouverte("frmcodecps")
                                                     If c IsNot Nothing AndAlso c.Visible AndAlso c.code.Text = "" Then
                                                         c.code.Text = "1234"
                                                         Cliquer({c.ok})
                                                     End If
                                                     Return Not enCours.Contains(b)
                                                 End Function, 180)
        Return Journal().Substring(debut)
    End Function

    ' Les messages répondus puis, s'il est ouvert, « Etat des FSE/DRE » fermé par OK, jusqu'à la fin du
    ' clic qui l'a ouvert : rien d'autre n'est fait sur le fil tant que sa fenêtre modale n'a pas rendu la main.
    Private Sub FermerEtatDesFse()
        RepondreAuxMessages()
        Dim s As Form = Ouverte("SignFSE")
        If s Is Nothing Then Exit Sub
        Dim e As Control = Fenetre("frmcompta_fse").Controls.Find("_bouton_2", True)(0)
        ClicJusquAuBout(Champ(s, "btok"))
        AttendreQue("la fin du clic sur _bouton_2", Function() Not enCours.Contains(e))
    End Sub

    ' L'écran « Etat des FSE/DRE » ouvert depuis l'écran Sesam Vitale de l'accueil.
    Private Function EcranEtatDesFse() As Form
        RepondreAuxMessages()
        SurLeFil("accueil", Function() AppelMenu(112))
        AttendreQue("l'accueil", Function() FenetreActive() = "frmmenu")
        ' L'action du bouton Sesam Vitale (écran 600) : le bouton, lui, attend le lecteur lu au démarrage.
        SurLeFil("Sesam Vitale", Function() AppelMenu(600))
        AttendreQue("l'écran Sesam Vitale", Function() Ouverte("frmcompta_fse") IsNot Nothing, 120)
        Dim bouton As Control = Fenetre("frmcompta_fse").Controls.Find("_bouton_2", True)(0)
        SurLeFil("clic sur _bouton_2", Function() Cliquer({bouton}))
        AttendreQue("Etat des FSE/DRE", Function() Ouverte("SignFSE") IsNot Nothing AndAlso CType(Champ(Fenetre("SignFSE"), "ListeFS"), DataGridView).Rows.Count > 0)
        Return Fenetre("SignFSE")
    End Function

    ' Rend « lignes listées|lignes sélectionnées|préparer permis|préparer et télétransmettre permis »
    ' après un clic de la souris sur la première ligne.
    Public Function EtatDesFse() As String
        Dim f As Form = EcranEtatDesFse()
        Return SurLeFil("clic sur la ligne", Function()
                                                 Dim g As DataGridView = Champ(f, "ListeFS")
                                                 ' Le clic de la souris au milieu de la deuxième cellule, comme Mono le reçoit.
                                                 Dim r As Drawing.Rectangle = g.GetCellDisplayRectangle(1, 0, False)
                                                 Dim souris As New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
                                                 For Each m As String In {"OnMouseDown", "OnMouseUp"}
                                                     GetType(Control).GetMethod(m, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, New Object() {souris})
                                                 Next
                                                 Return g.Rows.Count & "|" & g.SelectedRows.Count & "|" & Champ(f, "bEnvoi").Enabled & "|" & Champ(f, "bTrans").Enabled & "|" & Champ(f, "bDelete").Text
                                             End Function)
    End Function

    ' Rend « tarif S.S.|taux|remboursement S.S. » de l'acte de la feuille de soins, puis « type|signée
    ' (stockage_DES)|groupes signés|groupes STS|numéro porté par la consultation » de la feuille enregistrée,
    ' « Tiers Payant S.S. » coché sur la feuille si tiersPayant.
    Public Function FeuilleSecurisee(ByVal nom As String, ByVal prenom As String, ByVal naissance As String, ByVal cotation As String, Optional ByVal tiersPayant As Boolean = False) As String
        ' La carte Vitale lue, puis le dossier de son bénéficiaire.
        LireLaCarteVitale()
        CreerPuisRetrouverPatient(nom, prenom, naissance)
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Dim fiche As Form = Fenetre("frmfpatient")
        SurLeFil("Sécu / Mutuelle", Function() fiche.BeginInvoke(New MethodInvoker(Sub() Cliquer(fiche.Controls.Find("securite", True)))))
        AttendreQue("l'écran des droits", Function() Ouverte("frmiris") IsNot Nothing)
        Dim d As Object = Fenetre("frmiris")
        SurLeFil("onglet Sesam Vitale", Function()
                                            d.tabSesam.SelectedIndex = 0
                                            Return Nothing
                                        End Function)
        AttendreQue("le mode sécurisé permis", Function() d.fse_secu.Enabled)
        ClicJusquAuBout(d.fse_secu)
        ClicJusquAuBout(d.BRetour)
        RetourALaFiche()
        Dim c As frmconsult = Ecran(204, "frmconsult")
        SurLeFil("cotation", Function()
                                 For i As Integer = 0 To c.cnomenclature.Items.Count - 1
                                     If c.cnomenclature.GetItemText(c.cnomenclature.Items(i)).StartsWith(cotation & " ") Then c.cnomenclature.SelectedIndex = i
                                 Next
                                 Return Nothing
                             End Function)
        SurLeFil("clic sur b_fse", Function() Cliquer({c.b_fse}))
        AttendreQue("la feuille de soins", Function() Ouverte("frmfse") IsNot Nothing AndAlso CObj(Fenetre("frmfse")).ss_fse.Visible, 120)
        Dim f As frmfse = Fenetre("frmfse")
        Dim lu As String = SurLeFil("acte", Function()
                                               PrixTotal = Trim(f._prix_unit_11.Text)
                                               With ZenveLio.Strfse.facfse.prest(1)
                                                   Return Format(.baseremb, "0.00") & "|" & .tauxremb & "|" & Format(.rembamo, "0.00")
                                               End With
                                           End Function)
        ' Pas d'accident de droit commun : la case cochée puis décochée répond à la question.
        SurLeFil("accident", Function()
                                 For k As Integer = 1 To 2
                                     GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.accident_droit, New Object() {EventArgs.Empty})
                                 Next
                                 f._choix_4.Checked = tiersPayant
                                 Return Nothing
                             End Function)
        ClicJusquAuBout(f.retour)
        AttendreQue("le retour à la consultation", Function() Not enCours.Contains(c.b_fse))
        ClicJusquAuBout(c.enregistre, 180)
        Return lu & "#" & SurLeFil("feuille enregistrée", Function()
                                                               Dim s As DAO.Database = ZenveLio.accesbd32.bdd
                                                               Dim rs As DAO.Recordset = s.OpenRecordset("select * from stockage_DES order by SDES_CODE desc")
                                                               Dim code As Integer = rs.Fields("SDES_CODE").Value
                                                               Dim r As String = rs.Fields("SDES_TYPE_FSE").Value & "|" & CBool(rs.Fields("SDES_FSE_SIGNEE").Value)
                                                               rs = s.OpenRecordset("select count(*) from stockage_FSE where SFSE_SIGNEE = True and SFSE_CODE_STOCK = " & code)
                                                               r &= "|" & (rs.Fields(0).Value > 0)
                                                               rs = s.OpenRecordset("select count(*) from stockage_STS where SSTS_CODE_STOCK = " & code)
                                                               r &= "|" & (rs.Fields(0).Value > 0)
                                                               rs = BasCommun.db_consult.OpenRecordset("select num_fse from consult_data where num_patient = " & BasCommun.patient.NumPatient)
                                                               Return r & "|" & (rs.Fields(0).Value = code)
                                                           End Function)
    End Function

    ' L'accueil, puis la carte Vitale lue (Outils > Sésam Vitale > Carte Vitale), la liste de ses bénéficiaires fermée.
    Private Sub LireLaCarteVitale()
        RepondreAuxMessages()
        SurLeFil("accueil", Function() AppelMenu(112))
        AttendreQue("l'accueil", Function() FenetreActive() = "frmmenu")
        Dim mdi As FrmMdi = Fenetre("FrmMdi")
        SurLeFil("carte Vitale", Function() mdi.BeginInvoke(New MethodInvoker(Sub() mdi.menu_outil_sesam_vitale.PerformClick())))
        AttendreQue("les bénéficiaires", Function() Ouverte("frmtexte") IsNot Nothing)
        SurLeFil("fermer", Function()
                               Noter("Carte Vitale : " & Teleservices.structures_publiques_cartevitale.vitale_presente)
                               Fenetre("frmtexte").Close()
                               Return Nothing
                           End Function)
    End Sub

    ' « Sécu / Mutuelle » d'un dossier avant la carte Vitale lue, Retour, puis d'un autre dossier, la
    ' carte lue : rend « mode Sécurisé permis la première fois|la seconde| ».
    Public Function SecuriseApresLaCarte(ByVal nom As String, ByVal prenom As String) As String
        Dim r As String = ""
        For k As Integer = 1 To 2
            If k = 2 Then LireLaCarteVitale()
            Dim d As Object = EcranDesDroits(nom, prenom)
            r &= SurLeFil("mode Sécurisé", Function() d.fse_secu.Enabled) & "|"
            ClicJusquAuBout(d.BRetour)
            RetourALaFiche()
        Next
        Return r
    End Function

    ' Outils > Sésam Vitale > « Fiche Patient » sur le dossier fait à l'accueil : rend le texte montré, la fenêtre fermée ensuite.
    Public Function FichePatient(ByVal nom As String, ByVal prenom As String, ByVal naissance As String) As String
        ' L'écran Sesam Vitale quitté par Fichier > Quitter s'il est ouvert : laissé derrière l'accueil, sa
        ' désactivation à l'ouverture de la recherche relit les tables, et Mono, sous charge, y a fini Teltarex.
        If Ouverte("frmcompta_fse") IsNot Nothing Then AccueilDepuisSesamVitale() Else SurLeFil("accueil", Function() AppelMenu(112))
        AttendreQue("l'accueil", Function() FenetreActive() = "frmmenu")
        CreerPuisRetrouverPatient(nom, prenom, naissance)
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Dim mdi As FrmMdi = Fenetre("FrmMdi")
        SurLeFil("Fiche Patient", Function() mdi.BeginInvoke(New MethodInvoker(Sub() mdi.menu_outil_sesam_patient.PerformClick())))
        AttendreQue("la fiche", Function() Ouverte("frmtexte") IsNot Nothing)
        Return SurLeFil("texte", Function()
                                     Dim t As frmtexte = Fenetre("frmtexte")
                                     t.Close()
                                     Return t.Texte.Text
                                 End Function)
    End Function

    ' Le « Prix » de la ligne Total de la dernière feuille ouverte par FeuilleSecurisee.
    Public Property PrixTotal As String

    ' « Précédente » (ou le bouton nommé) sur la consultation : rend « montant|état de la feuille » de l'écran.
    Public Function ConsultationPrecedente(Optional ByVal bouton As String = "bouton_doc_precedent") As String
        Dim f As frmconsult = Fenetre("frmconsult")
        ClicJusquAuBout(Champ(f, bouton))
        Return SurLeFil("montant", Function() Trim(f.montant.Text) & "|" & f.lfse.Text)
    End Function

    ' « Visualiser l'accusé de réception » de la feuille sélectionnée : rend le journal depuis le clic.
    Public Function VisualiserLAccuse() As String
        ClicJusquAuBout(Champ(Fenetre("SignFSE"), "bARL"))
        Dim j As String = Journal()
        Return j.Substring(j.LastIndexOf("Clic sur bARL"))
    End Function

    ' Rend « nom|prénom|naissance, rang et qualité d'enfant signés » de la dernière feuille.
    Public Function BeneficiaireDeLaFeuille() As String
        Return SurLeFil("bénéficiaire de la feuille", Function()
                                                          Dim s As DAO.Database = ZenveLio.accesbd32.bdd
                                                          Dim rs As DAO.Recordset = s.OpenRecordset("select * from stockage_DES order by SDES_CODE desc")
                                                          Dim r As String = rs.Fields("SDES_NOMPATIENT").Value & "|" & rs.Fields("SDES_PRENOMPATIENT").Value
                                                          Dim g As String = ""
                                                          Dim b As DAO.Recordset = s.OpenRecordset("select SFSE_SSVBLOC from stockage_FSE where SFSE_SIGNEE = True and SFSE_CODE_STOCK = " & rs.Fields("SDES_CODE").Value)
                                                          Do Until b.EOF
                                                              g &= Text.Encoding.Default.GetString(Convert.FromBase64String(CStr(b.Fields(0).Value).Split({"<#F>"}, StringSplitOptions.None)(5)))
                                                              b.MoveNext()
                                                          Loop
                                                          ' Le groupe du bénéficiaire (001130) : naissance, rang, qualité.
                                                          Return r & "|" & g.Contains("201206020000<#F>1<#F>06<#F>")
                                                      End Function)
    End Function

    ' Rend « lots|feuilles dans le lot|fichiers LOT de la boîte d'envoi » après le clic.
    Public Function LotPrepare(ByVal code As String) As String
        Dim f As Form = Fenetre("SignFSE")
        Dim be As Control = Champ(f, "bEnvoi")
        SurLeFil("clic sur bEnvoi", Function() Cliquer({be}))
        ' Le code de la carte CPS demandé pour signer le lot.
        AttendreQue("le code de la carte", Function() Ouverte("fcodepinFSE") IsNot Nothing, 120)
        Dim saisie As Form = Fenetre("fcodepinFSE")
        SurLeFil("code", Function()
                             Champ(saisie, "Text1").Text = code
                             Return Cliquer({Champ(saisie, "Command1")})
                         End Function)
        AttendreQue("la fin du clic sur bEnvoi", Function() Not enCours.Contains(be), 120)
        Dim s As DAO.Database = ZenveLio.accesbd32.bdd
        Dim lot As Integer = Val(SurLeFil("lot", Function() s.OpenRecordset("select max(ENV_CODE) from ENVOI_LOT").Fields(0).Value).ToString())
        Dim dans As Integer = SurLeFil("feuilles", Function() s.OpenRecordset("select count(*) from stockage_DES where SDES_NO_LOT = " & lot).Fields(0).Value)
        Dim bal As String = Path.Combine(Path.GetDirectoryName(Dossier()), "TransCAM", "BAL")
        Dim n As Integer = If(Directory.Exists(bal), Directory.GetFiles(bal, "LOT*.txt", SearchOption.AllDirectories).Length, 0)
        Noter("Lot " & lot & " : " & String.Join(" ", If(Directory.Exists(bal), Directory.GetFiles(bal, "*", SearchOption.AllDirectories), New String() {})))
        Return SurLeFil("lots", Function() s.OpenRecordset("select count(*) from ENVOI_LOT").Fields(0).Value) & "|" & dans & "|" & n
    End Function

    ' « Etat des FSE/DRE » de l'écran Sesam Vitale resté ouvert, les feuilles « Transmises / Traitées »
    ' affichées, la première sélectionnée : rend, pour « Imprimer l'accusé de réception » puis
    ' « Visualiser l'accusé de réception », « le compte-rendu de sa feuille|son lot nommé|Accepté », lus
    ' dans le fichier que le bloc-notes a reçu.
    Public Function AccuseDeReception() As String
        RepondreAuxMessages()
        Dim e As Control = Fenetre("frmcompta_fse").Controls.Find("_bouton_2", True)(0)
        SurLeFil("clic sur _bouton_2", Function() Cliquer({e}))
        AttendreQue("Etat des FSE/DRE", Function() Ouverte("SignFSE") IsNot Nothing)
        Dim f As Form = Fenetre("SignFSE")
        Dim g As DataGridView = Champ(f, "ListeFS")
        SurLeFil("Transmises / Traitées", Function()
                                              CType(Champ(f, "CkFS8"), CheckBox).Checked = True
                                              Return Nothing
                                          End Function)
        AttendreQue("les feuilles traitées", Function() g.Rows.Count > 0)
        Dim code As Integer = SurLeFil("feuille", Function()
                                                      g.Rows(0).Selected = True
                                                      Return Val(g.Rows(0).Cells(0).Value)
                                                  End Function)
        Dim notes As String = Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "notepad.txt")
        Dim lot As Integer = SurLeFil("lot", Function() ZenveLio.accesbd32.bdd.OpenRecordset("select max(ENV_CODE) from ENVOI_LOT").Fields(0).Value)
        Dim r As New List(Of String)
        For Each b As String In {"bImpARL", "bARL"}
            File.Delete(notes)
            ClicJusquAuBout(Champ(f, b))
            AttendreQue("le bloc-notes", Function() File.Exists(notes))
            Dim montre As String = Split(File.ReadAllLines(notes)(0), " ", 3)(2)
            Dim texte As String = File.ReadAllText(montre)
            Noter(b & " : " & montre & vbLf & texte)
            r.Add((Path.GetFileName(montre) = "ARL_" & code.ToString("00000000") & ".log") & "|" & texte.Contains("Numéro de lot TransCAM : " & lot) & "|" & texte.Contains("Etat : Accepté"))
        Next
        Return String.Join("#", r)
    End Function

    ' « Etat des FSE/DRE » fermé, l'écran Sesam Vitale quitté par Fichier > Quitter (AccueilParQuitter).
    Public Function AccueilDepuisSesamVitale() As String
        FermerEtatDesFse()
        AttendreQue("l'écran Sesam Vitale", Function() FenetreActive() = "frmcompta_fse")
        Return AccueilParQuitter("frmcompta_fse")
    End Function

    ' Rend « lot accepté|feuille avec son ARL|feuille acceptée|fichier rangé dans In ».
    Public Function RetourDuLot() As String
        Dim sortie As String = Directory.GetFiles(Path.Combine(Path.GetDirectoryName(Dossier()), "transcam", "BAL"), "LOT*.txt", SearchOption.AllDirectories)(0)
        Dim lot() As String = File.ReadAllLines(sortie)(0).Split(";"c)
        Dim arrivee As String = Path.Combine(Path.GetDirectoryName(Path.GetDirectoryName(sortie)), "InTMP")
        Directory.CreateDirectory(arrivee)
        File.WriteAllText(Path.Combine(arrivee, "ARL000001.txt"), "ARL;1;" & Now.ToString("yyyyMMddHHmm") & vbCrLf &
                          String.Join(";", lot.Take(5)) & ";" & Now.ToString("yyyyMMddHHmm") & ";;;" & vbCrLf)
        Dim mdi As FrmMdi = Fenetre("FrmMdi")
        SurLeFil("Retraitement des fichiers RSP", Function() mdi.BeginInvoke(New MethodInvoker(Sub() mdi.RetraitementDesFichiersRSPToolStripMenuItem.PerformClick())))
        AttendreQue("l'ARL traité", Function() Not File.Exists(Path.Combine(arrivee, "ARL000001.txt")), 120)
        Dim s As DAO.Database = ZenveLio.accesbd32.bdd
        Return SurLeFil("lot", Function()
                                   Dim rs As DAO.Recordset = s.OpenRecordset("select ENV_ACCEPTE from ENVOI_LOT where ENV_CODE = " & Val(lot(4)))
                                   Dim d As DAO.Recordset = s.OpenRecordset("select SDES_ARL, SDES_ACCEPTEE from stockage_DES where SDES_NO_LOT = " & Val(lot(4)))
                                   Return CBool(rs.Fields(0).Value) & "|" & CBool(d.Fields(0).Value) & "|" & CBool(d.Fields(1).Value) & "|" & File.Exists(Path.Combine(Path.GetDirectoryName(arrivee), "In", "ARL000001.txt"))
                               End Function)
    End Function

End Class
