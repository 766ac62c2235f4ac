Option Strict Off

''' <summary>
''' La version auxiliaire (infirmière) : le cabinet auxiliaire coché dans la fiche du médecin, lu
''' par la connexion ; puis, pour un patient fait à l'écran, « Série et séances » (201) : une série
''' de séances planifiée, enregistrée, une séance pointée, le prescripteur ouvert et enregistré.
''' Teltarex est mené par le Pilote ; chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class SeanceTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    <Test, Order(1)>
    Public Sub SerieDeSeancesEnregistreeEtPointee()
        Dim r() As String = p.SerieDeSeances("SOINS", "Rose", "DURAND", 3)
        Assert.That(r(0), [Is].EqualTo("True"), p.Journal())
        Assert.That(r(1), [Is].EqualTo("3"), p.Journal())
        Assert.That(r(2), [Is].EqualTo("X"), p.Journal())
        Assert.That(r(3), [Is].EqualTo("DURAND|751234567"), p.Journal())
    End Sub

    ' Personnalisation, médecins, « Ajouter » : le médecin 700 (après ceux de la démonstration) écrit, affiché, sa base locale faite
    ' du modèle ; sa convention (0) a ses zones de tarif.
    <Test, Order(2)>
    Public Sub MedecinAjoute()
        Assert.That(p.MedecinAjoute(), [Is].EqualTo("1|700|True"), p.Journal())
    End Sub

    ' « Suivi » d'une séance de la série : la note tapée dans sa fenêtre, la fenêtre de nouveau
    ' active avant OK ; la note est écrite sur la séance.
    <Test, Order(3)>
    Public Sub NoteDeSuiviGardeeApresRetourDansLaFenetre()
        Assert.That(p.NoteDeSuiviDeSeance("Pansement refait"), [Is].EqualTo("Pansement refait"), p.Journal())
    End Sub

    ' Une tournée du patient de la série et d'une de ses séances, à 09:00, imprimée : la ligne du
    ' patient porte son nom, celle de la séance son heure.
    <Test, Order(4)>
    Public Sub TourneeImprimeeAvecSonPatient()
        Dim texte As String = p.TourneeImprimee()
        Assert.That(texte, Does.Contain("SOINS Rose"), p.Journal())
        Assert.That(texte, Does.Contain("09:00"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend « lignes du médecin 700|médecin affiché|sa base locale existe ».
    Public Function MedecinAjoute() As String
        RepondreAuxMessages()
        Dim d As frmdefmedecin = Ecran(100, "frmdefmedecin")
        Deverrouiller(d.protection)
        ClicJusquAuBout(d.ajoute)
        Return SurLeFil("nouveau", Function()
                                       Dim rs As DAO.Recordset = basSQL.SqlSelect(BasCommun.db_com, "medecin_base", "where num = 700")
                                       Return rs.RecordCount & "|" & d.n_data & "|" & File.Exists(CheminLocal(RepertoireAltybaseServeur & "baseloc7.mdb"))
                                   End Function)
    End Function

    ' Une tournée faite dans la base, du patient de la série et de sa première séance mise à
    ' 09:00, imprimée comme par le bouton de la feuille de tournée : rend le texte du PDF.
    Public Function TourneeImprimee() As String
        RepondreAuxMessages()
        Dim avant As HashSet(Of String) = PdfsImprimes()
        SurLeFil("tournée imprimée", Function()
                                         Dim seance As Integer = basSQL.SqlSelect(BasCommun.db_pat, "seance_data", "where num_patient = " & numCree).Fields("num").Value
                                         basSQL.SqlInit()
                                         basSQL.SqlAjout("heure_seance", "09:00")
                                         basSQL.SqlUpdate(BasCommun.db_pat, "seance_data", "where num = " & seance)
                                         basSQL.SqlInit()
                                         basSQL.SqlAjout("num_medecin", BasCommun.Medecin.NumMedecin)
                                         basSQL.SqlAjout("comp_seance", "¤" & seance & "¤")
                                         basSQL.SqlAjout("comp_pat", "¤" & numCree & "¤")
                                         basSQL.SqlAjout("comp_pat_tla", "")
                                         Dim tournee As Integer = basSQL.SqlInsert(BasCommun.db_pat, "tournee_data")
                                         Dim imp As New Teleservices.ImprimanteUtil.TypeImprimante
                                         InitImprimante(imp, "frmTournee")
                                         ImprimeTournee(tournee, imp)
                                         Return Nothing
                                     End Function)
        Return PdfNouveau(avant, "SOINS", "de la tournée")
    End Function

    ' Rend le suivi relu sur la première séance de la série.
    Public Function NoteDeSuiviDeSeance(ByVal note As String) As String
        RepondreAuxMessages()
        ' La version auxiliaire du médecin de la série, relue comme à la connexion.
        SurLeFil("connexion", Function()
                                  BasCommun.init_version_aux(BasCommun.Medecin.NumMedecin)
                                  Return Nothing
                              End Function)
        Dim f As frmSeance = Ecran(201, "frmSeance")
        Dim num As Integer = SurLeFil("séance choisie", Function()
                                                            If f.cserie.SelectedIndex < 0 Then f.cserie.SelectedIndex = 0
                                                            f.lSeances.Row = 1
                                                            f.lSeances.RowSel = 1
                                                            Return CInt(Val(f.lSeances.get_TextMatrix(1, 0)))
                                                        End Function)
        ' La fenêtre du suivi : modale, fermée par OK.
        SurLeFil("suivi", Function() Cliquer({f.BSuivi}))
        AttendreQue("la fenêtre du suivi", Function() Ouverte("frmSuiviSeance") IsNot Nothing)
        Dim d As frmSuiviSeance = Fenetre("frmSuiviSeance")
        SurLeFil("note", Function()
                             d.TSuivi.Text = note
                             d.frmSuiviSeance_Activated(d, EventArgs.Empty)
                             Return Nothing
                         End Function)
        ClicJusquAuBout(d.Bok)
        AttendreQue("le retour à la série", Function() Not enCours.Contains(f.BSuivi))
        Return SurLeFil("relecture", Function() "" & basSQL.SqlSelect(BasCommun.db_pat, "seance_data", "where num = " & num).Fields("suivi").Value)
    End Function

    ' Rend : la version auxiliaire lue à la connexion, le nombre de séances de la série écrites
    ' dans la base, le pointage relu de la première, « nom|numéro » : le nom du prescripteur écrit
    ' par sa fiche, son numéro affiché au retour dans la série.
    Public Function SerieDeSeances(ByVal nom As String, ByVal prenom As String, ByVal prescripteur As String, ByVal nb As Integer) As String()
        RepondreAuxMessages()
        Dim d As frmdefmedecin = Ecran(100, "frmdefmedecin")
        Deverrouiller(d.protection)
        SurLeFil("cabinet auxiliaire", Function()
                                           d.CheckAux.Checked = True
                                           bascombo.SelItem(24, d.Cspecialite, -1)
                                           Return Nothing
                                       End Function)
        ClicJusquAuBout(d.enregistre)
        ' La connexion suivante lit la fiche.
        Dim aux As String = SurLeFil("connexion", Function()
                                                      BasCommun.init_version_aux(BasCommun.Medecin.NumMedecin)
                                                      Return CStr(BasCommun.FlgVersionAuxiliaire)
                                                  End Function)
        CreerPuisRetrouverPatient(nom, prenom, "05/06/1940")
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        Dim f As frmSeance = Ecran(201, "frmSeance")
        Noter("Série : " & SurLeFil("série", Function()
                                                 f.cMedecin.Text = prescripteur
                                                 f.tNumIdMed.Text = "751234567"
                                                 f.tDateP.Text = Today.ToString("dd/MM/yyyy")
                                                 f.tDateDeb.Text = Today.ToString("dd/MM/yyyy")
                                                 f.tNbSeance.Text = CStr(nb)
                                                 f.cnomenclature.SelectedIndex = 0
                                                 f.Filtre(2).Checked = True
                                                 Return f.cserie.Text & " / " & f.cnomenclature.Text & " / " & f.LabInfo.Text
                                             End Function))
        ' « Ajout » est un bouton d'option (un bouton graphique de VB6).
        SurLeFil("ajout des séances", Function()
                                          f.BAjoutSeance.PerformClick()
                                          Return Nothing
                                      End Function)
        ClicJusquAuBout(f.enregistre)
        Dim serie As Integer = SurLeFil("la série", Function() Microsoft.VisualBasic.Compatibility.VB6.GetItemData(f.cserie, f.cserie.SelectedIndex))
        SurLeFil("séance choisie", Function()
                                       f.lSeances.Row = 1
                                       f.lSeances.RowSel = 1
                                       Return Nothing
                                   End Function)
        ClicJusquAuBout(f.BPointe)
        ' La fiche du prescripteur : modale, enregistrée par son bouton.
        SurLeFil("détails", Function() Cliquer({f.BDetailsMed}))
        AttendreQue("la fiche du prescripteur", Function() Ouverte("frmfprescripteur") IsNot Nothing)
        ClicJusquAuBout(CType(Fenetre("frmfprescripteur"), frmfprescripteur).enregistre)
        AttendreQue("le retour à la série", Function() Not enCours.Contains(f.BDetailsMed))
        Return SurLeFil("relecture", Function()
                                         Dim rs As DAO.Recordset = basSQL.SqlSelect(BasCommun.db_pat, "seance_data", "where num_serie = " & serie, "order by num")
                                         Dim n As Integer = 0
                                         Dim pointage As String = ""
                                         Do While Not rs.EOF
                                             If n = 0 Then pointage = CStr(rs.Fields("pointage").Value)
                                             n += 1
                                             rs.MoveNext()
                                         Loop
                                         rs.Close()
                                         Dim pr As DAO.Recordset = basSQL.SqlSelect(BasCommun.db_com, "prescripteur_base", "where nom = '" & prescripteur & "'")
                                         Return New String() {aux, CStr(n), pointage, If(pr.EOF, "", CStr(pr.Fields("nom").Value)) & "|" & f.tNumIdMed.Text}
                                     End Function)
    End Function

End Class
