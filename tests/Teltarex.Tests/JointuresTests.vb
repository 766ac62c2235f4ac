Option Strict Off

''' <summary>
''' Le code de Teltarex joint aux autres parties, sans fenêtre, sur des copies des bases modèles
''' (001_Teltarex/data/bin) : requêtes de basSQL, positionnement de BasBase et BaseUtil, recherche dans
''' la base médicaments, libellé de posologie, mode de démonstration, erreur d'initialisation du VIDAL.
''' </summary>
<TestFixture>
Public Class JointuresTests

    Private dossier As String
    Private ouvertes As New List(Of DAO.Database)

    <SetUp>
    Public Sub Preparer()
        Dim depot As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(JointuresTests).Assembly.Location), "..", "..", "..", ".."))
        Dim modeles As String = Path.Combine(depot, "001_Teltarex", "data", "bin")
        dossier = Path.Combine(Path.GetTempPath(), "jointures_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dossier)
        For Each f As String In Directory.GetFiles(modeles, "*.mdb", SearchOption.AllDirectories)
            File.Copy(f, Path.Combine(dossier, Path.GetFileName(f)))
        Next
    End Sub

    <TearDown>
    Public Sub Ranger()
        For Each db As DAO.Database In ouvertes
            Try
                db.Close()
            Catch ex As Exception
            End Try
        Next
        ouvertes.Clear()
        Directory.Delete(dossier, True)
    End Sub

    Private Function Ouvrir(ByVal nom As String) As DAO.Database
        Dim db As DAO.Database = Nothing
        Assert.That(Teleservices.BaseUtil.OuvertureBase(db, Path.Combine(dossier, nom)), [Is].True, nom)
        ouvertes.Add(db)
        Return db
    End Function

    ' Un patient écrit, relu et modifié par SqlInsert, SqlSelect et SqlUpdate : son num suit le plus
    ' grand de la table (100 dans le modèle), les valeurs passent en paramètres.
    <Test>
    Public Sub PatientInsereLuEtModifieParBasSQL()
        Dim db As DAO.Database = Ouvrir("basepat.mdb")
        Teltarex.basSQL.SqlInit()
        Teltarex.basSQL.SqlAjout("nom", "D'AUBIGNE")
        Teltarex.basSQL.SqlAjout("prenom", "Paul")
        Teltarex.basSQL.SqlAjout("date_nais", #5/12/1970#)
        Dim num As Integer = Teltarex.basSQL.SqlInsert(db, "patient_data")
        Assert.That(num, [Is].EqualTo(101))

        Teltarex.basSQL.SqlInit()
        Teltarex.basSQL.SqlAjout("ville", "Lyon")
        Teltarex.basSQL.SqlUpdate(db, "patient_data", "where num = " & num)

        Dim rs As DAO.Recordset = Teltarex.basSQL.SqlSelect(db, "patient_data", "nom = 'D''AUBIGNE'")
        Assert.That(rs.RecordCount, [Is].EqualTo(1))
        Assert.That(rs.Fields("num").Value, [Is].EqualTo(num))
        Assert.That(rs.Fields("prenom").Value, [Is].EqualTo("Paul"))
        Assert.That(CDate(rs.Fields("date_nais").Value), [Is].EqualTo(#5/12/1970#))
        Assert.That(rs.Fields("ville").Value, [Is].EqualTo("Lyon"))
        rs.Close()
    End Sub

    ' Une consultation retrouvée par son numéro (SelEnrTb), la dernière d'un patient par l'index
    ' num_patient-date-num comme init_consult la cherche, et un numéro absent qui ramène sur la fiche 0.
    <Test>
    Public Sub ConsultationRetrouveeParSonIndex()
        Dim db As DAO.Database = Ouvrir("baseconsult.mdb")
        Dim nums As New List(Of Integer)
        For Each c As Object() In {New Object() {200, #1/10/2024#}, New Object() {200, #3/5/2024#}, New Object() {201, #6/1/2024#}}
            Teltarex.basSQL.SqlInit()
            Teltarex.basSQL.SqlAjout("num_patient", c(0))
            Teltarex.basSQL.SqlAjout("date", c(1))
            Teltarex.basSQL.SqlAjout("nom", "Consultation")
            nums.Add(Teltarex.basSQL.SqlInsert(db, "consult_data"))
        Next
        Dim consult As DAO.Recordset = Nothing
        Assert.That(Teleservices.BaseUtil.OuvertureTable(db, consult, "consult_data"), [Is].True)

        Assert.That(Teltarex.BasBase.SelEnrTb(nums(0), consult, Teltarex.BasBase.IdErreurSelEnrTbEnr0), [Is].True)
        Assert.That(CDate(consult.Fields("date").Value), [Is].EqualTo(#1/10/2024#))

        Teleservices.BaseUtil.IndexEnr(consult, "num_patient-date-num")
        Teleservices.BaseUtil.SeekEnr(consult, "<=", 200, "1/1/3000", 1)
        Assert.That(consult.NoMatch, [Is].False)
        Assert.That(consult.Fields("num").Value, [Is].EqualTo(nums(1)))

        Assert.That(Teltarex.BasBase.SelEnrTb(9999, consult, Teltarex.BasBase.IdErreurSelEnrTbEnr0), [Is].False)
        Assert.That(consult.Fields("num").Value, [Is].EqualTo(0))
        consult.Close()
    End Sub

    ' La recherche d'un médicament par son nom (RechercheMedicament, type 2) menée par
    ' VidalOrdonnanceIntegre dans la base médicaments : le nom et le numéro de la spécialité.
    <Test>
    Public Sub MedicamentTrouveParSonNomDansLaBaseMedicaments()
        OuvrirBaseMedicaments()
        Teltarex.BBasFrmOrdonnance.FlgClasseSemp(0) = True
        Dim liste As New System.Windows.Forms.ListBox()
        Dim nb As Integer = Teltarex.BBasFrmOrdonnance.RechercheMedicament("amox", liste, 2, False)
        Assert.That(liste.Items.Count, [Is].EqualTo(1))
        Assert.That(liste.Items(0).ToString(), [Is].EqualTo("AMOXICILLINE 1 g, comprimé dispersible"))
        Assert.That(Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemData(liste, 0), [Is].EqualTo(2))
        Assert.That(nb, [Is].EqualTo(1))
    End Sub

    ' Le libellé d'une ligne d'ordonnance remplie à la main (2 comprimés matin, midi et soir,
    ' pendant 5 jours), fait par MajPosologie avec les listes de la base médicaments ; la durée
    ' y est écrite comme les libellés d'édition l'attendent, ¤ marquant la place du nombre.
    <Test>
    Public Sub LibelleDeLaPosologieDUneLigne()
        OuvrirBaseMedicaments()
        Teltarex.basSQL.SqlInit()
        Teltarex.basSQL.SqlAjout("nom_edition", "pendant ¤ jour(s)")
        Teltarex.basSQL.SqlUpdate(Teltarex.BasCommun.db_med, "PosoDuree", "where num = 1")
        Dim posologie As Teltarex.BBasFrmOrdonnance.TypePosologie = Teltarex.BBasFrmOrdonnance.RazPosologie()
        posologie.NbPoso = 1
        posologie.NuumVoie = 1
        ReDim posologie.poso(0)
        posologie.poso(0) = Teltarex.BBasFrmOrdonnance.RazPoso()
        With posologie.poso(0)
            .NbPrise = 1
            ReDim .Prise(0)
            .Prise(0).QuantitePrise = 2
            .Prise(0).LibelleQuantitePriseSaisie = "2"
            .Prise(0).NumUniteQuantite = 1
            .Prise(0).NumUniteFrequence = 103
            .Duree.NbDuree = 5
            .Duree.NumUniteDuree = 1
        End With
        Teltarex.BBasFrmOrdonnance.MajPosologie(posologie)
        Assert.That(posologie.LibellePosologie, [Is].EqualTo("2 comprimés (cp) , le matin, le midi et le soir , pendant 5 jours"))
        Assert.That(posologie.QuantiteTotalPosologie, [Is].EqualTo(30))
        Assert.That(posologie.FlgValide, [Is].True)
    End Sub

    ' La fiche du médecin sans clé de licence (code_key vide) : quelle que soit la version notée dans
    ' num_radiation, Teltarex passe en démonstration.
    <Test>
    Public Sub MedecinSansLicenceMetLaDemonstration()
        Dim db As DAO.Database = Ouvrir("basecom.mdb")
        Teltarex.basSQL.SqlInit()
        Teltarex.basSQL.SqlAjout("num_radiation", "2")
        Teltarex.basSQL.SqlUpdate(db, "medecin_base", "where num = 100")
        Dim tb As DAO.Recordset = Nothing
        Assert.That(Teleservices.BaseUtil.OuvertureTable(db, tb, "medecin_base"), [Is].True)
        Teltarex.BasCommun.NomExe = Teltarex.BasCommun.NomExeTeltarex
        Teltarex.BasCommun.Medecin.NumMedecin = 100
        Teltarex.BasSysteme.flg_demo = False
        Teltarex.BasCommun.maj_numero_teltarex(100, tb)
        Assert.That(Teltarex.BasCommun.VersionTeltarex, [Is].EqualTo(2))
        Assert.That(Teltarex.BasSysteme.flg_demo, [Is].True)
        Assert.That(Teltarex.BasCommun.nom_Version_Teltarex, [Is].EqualTo("Version de démonstration"))
        tb.Close()
    End Sub

    ' Le moteur VIDAL (011) refuse de s'ouvrir : initDorroRo le note au journal et laisse la base
    ' médicaments intégrée en place.
    <Test>
    Public Sub VidalQuiNeSOuvrePasLaisseLaBaseIntegree()
        Dim ini As String = Path.Combine(dossier, "Teltarex.ini")
        File.WriteAllText(ini, "[vidal]" & vbCrLf & "StaticMessage=0" & vbCrLf & "temps_init=0" & vbCrLf)
        Teltarex.BasSysteme.NomCompletAppIni = ini
        Teltarex.BasSysteme.FlgJournal = True
        Teltarex.BasSysteme.NomCompletJournal = Path.Combine(dossier, "journal.txt")
        Teltarex.vidal.testVidal()
        Teltarex.vidal.initDorroRo()
        Assert.That(Teltarex.vidal.VidalLibrary, [Is].False)
        Assert.That(Teltarex.vidal.vapi, [Is].Null)
        Assert.That(TypeOf Teltarex.vidal.interface_vidal Is Teltarex.VidalOrdonnanceIntegre, [Is].True)
        Assert.That(File.ReadAllText(Teltarex.BasSysteme.NomCompletJournal), Does.Contain("Erreur d'initialisation du VIDAL"))
    End Sub

    ' Un paragraphe SGML suivi d'un retour à la ligne hors balise : ConvSgmlTxt rend le titre et la
    ' valeur, et rend la main.
    <Test>
    Public Sub TexteSgmlSuiviDUnRetourALaLigneEstConverti()
        Dim sgml As String = "{P TITRE=""Dose""}2 mg{/P}" & vbCrLf
        Dim resultat As String = Nothing
        Dim fil As New Thread(Sub() resultat = Teltarex.BBasFrmOrdonnance.ConvSgmlTxt(sgml))
        fil.IsBackground = True
        fil.Start()
        Dim fini As Boolean = fil.Join(10000)
        If Not fini Then fil.Abort()
        Assert.That(fini, [Is].True, "ConvSgmlTxt ne rend pas la main")
        Assert.That(resultat, [Is].EqualTo("Dose: 2 mg"))
    End Sub

    ' Le remboursement d'un médicament dont le mode de calcul est 4 (forfait plus pourcentage du prix
    ' public) : 65 % de 2,18 € plus un forfait nul font 1,42 €, non cent fois plus.
    <Test>
    Public Sub RemboursementEnMode4EnPourcentageDuPrixPublic()
        OuvrirBaseMedicaments()
        Teltarex.basSQL.SqlInit()
        Teltarex.basSQL.SqlAjout("f2", "4")
        Teltarex.basSQL.SqlUpdate(Teltarex.BasCommun.db_med, "t1d", "where f0 = '1'")
        Dim med As Teltarex.BBasFrmOrdonnance.TypeMedicament = Teltarex.BBasFrmOrdonnance.RazMedicament()
        med.NumMed = 10010
        Teltarex.vidal.interface_vidal.MajUvDansMedicament(med, 2)
        Assert.That(med.ModeCalcul, [Is].EqualTo(4))
        Assert.That(med.PrixRmbt, [Is].EqualTo(1.42F).Within(0.001F))
    End Sub

    ' La base médicaments du modèle ouverte par VidalOrdonnanceIntegre, l'interface que vidal.testVidal
    ' met en place.
    Private Sub OuvrirBaseMedicaments()
        Teltarex.BasCommun.NomCompletBaseMed = Path.Combine(dossier, "basesemp.mdb")
        Teltarex.BasCommun.NomCompletBaseMedAbstract = Path.Combine(dossier, "BaseSempAbstract.mdb")
        Teltarex.BasCommun.f_cache = "fCache1"
        Teltarex.vidal.testVidal()
        Teltarex.vidal.interface_vidal.initialiserVidal()
        ouvertes.Add(Teltarex.BasCommun.db_med)
        ouvertes.Add(Teltarex.BasCommun.db_med_abs)
    End Sub

End Class
