''' <summary>
''' Réception des résultats comme un hôte la mène : bases d'exemple de l'hôte (un patient connu,
''' DUPONT Jean), fhprim.ini, OuvrirBaseJalnozo puis AnalyseRepertoire sur le dossier surveillé.
''' </summary>
<TestFixture>
Public Class ReceptionTests

    ''' <summary>
    ''' Chaque test a son dossier (c:\Ixranix-n) : le module laisse des bases ouvertes.
    ''' </summary>
    Private Shared numero As Integer
    ''' <summary>
    ''' racine is the test's root in the module's Windows form, for example c:\Ixranix-4242-3. Recus
    ''' is its watched recus folder with a trailing backslash, so file names can be appended to it
    ''' directly.
    ''' </summary>
    Friend racine, Recus As String

    ''' <summary>
    ''' Host for the tests. It records every log line in Journal, fails the test if the module asks
    ''' to close the application, refuses every CDA by setting annule, and returns False when asked
    ''' to add attachments to a patient's file.
    ''' </summary>
    Friend Class HoteDeTest
        Implements Communication_Interface
        Public ReadOnly Journal As New List(Of String)
        Public Sub addLog(chaine As String) Implements Communication_Interface.addLog
            Journal.Add(chaine)
        End Sub
        Public Sub fermerApplication() Implements Communication_Interface.fermerApplication
            ' A call here means the module wanted to quit, which no test expects.
            Assert.Fail("fermerApplication")
        End Sub
        Public Sub showParam() Implements Communication_Interface.showParam
        End Sub
        Public Sub infoTransmission(chaine As String) Implements Communication_Interface.infoTransmission
        End Sub
        Public Sub importationPatientDebut(nombreDePatients As Integer) Implements Communication_Interface.importationPatientDebut
        End Sub
        Public Sub importationPatientNum(numeroDuPatient As Integer) Implements Communication_Interface.importationPatientNum
        End Sub
        Public Sub importationPatientFin() Implements Communication_Interface.importationPatientFin
        End Sub
        Public Sub majHistoriqueDocument(identifiantDocumentDansBase As String) Implements Communication_Interface.majHistoriqueDocument
        End Sub
        Public Sub setMedecin(identMedecin As String) Implements Communication_Interface.setMedecin
        End Sub
        Public Function chargerFichierCDA(memPJ As MemoryStream, folderOrigine As String, emetteur As String, ByRef annule As Boolean) As String Implements Communication_Interface.chargerFichierCDA
            ' Marks every CDA as cancelled and returns an empty string.
            annule = True
            Return ""
        End Function
        Public Function ajouterPiecesJointesDossierPatient(avecCDA As Boolean, cheminFichier As String, num_medecin_entete As String, titre As String, nompatient As String, prenomPatient As String, datePatient As String) As Boolean Implements Communication_Interface.ajouterPiecesJointesDossierPatient
            Return False
        End Function
        Public Sub ajouteHistoriqueCDAPatientInconnu(cheminDossier As String, splEntete() As String) Implements Communication_Interface.ajouteHistoriqueCDAPatientInconnu
        End Sub
    End Class

    Friend hote As HoteDeTest

    <SetUp>
    Public Sub Preparer()
        ' French culture, so dates read and write as dd/MM/yyyy and decimal values use a comma, as
        ' in the sample data.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        ' A counter shared by the fixture's tests, combined with the process id, gives each test
        ' its own folder: for example, the third test of process 4242 uses c:\Ixranix-4242-3.
        numero += 1
        racine = "c:\Ixranix-" & Process.GetCurrentProcess().Id & "-" & numero
        Recus = racine & "\recus\"
        For Each d As String In {"bd", "data", "recus"}
            ' The folders are created through Dossier, which maps the module's c:\ path to this
            ' machine's file system.
            Directory.CreateDirectory(Dossier(d))
        Next
        ' The host's sample SQL scripts, four levels above the test output folder.
        Dim sources As String = Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "005_CommunicationLibrary", "host")
        CreerBase("jalnozo", sources)
        CreerBase("ixranix", sources)
        ' fhprim.ini and the main ini are the same file inside the test folder. The database path
        ' and the F1Actif switch are written into it before the module is set up below.
        Vitale_declaration.Filenameini = racine & "\fhprim.ini"
        ModuleIni.cheminMainIni = Vitale_declaration.Filenameini
        modJalnozo.ixranixini = racine & "\ixranix.ini"
        Outils.WritePrivateProfileString("database", "chemin", racine & "\bd\jalnozo.mdb", Vitale_declaration.Filenameini)
        Outils.WritePrivateProfileString("AutresFormats", "F1Actif", "1", Vitale_declaration.Filenameini)
        hote = New HoteDeTest
        ' The module reports through this host, so Journal collects everything it logs.
        Outils.Communication_librairie = hote
        ' Folders first, then the Jalnozo base, then the other-format tables, in the order a host
        ' runs them.
        InitRepertoires()
        OuvrirBaseJalnozo()
        OF_ReadTab()
    End Sub

    <TearDown>
    Public Sub Fermer()
        ' Only the Jalnozo base is closed; the test folder and its files stay on disk.
        Outils.JalnozoDb.Close()
    End Sub

    ''' <summary>
    ''' Le dossier de ce nom dans celui du test, en chemin de cette machine.
    ''' </summary>
    Private Function Dossier(ByVal nom As String) As String
        ' WIN_DRIVE_ROOT names the directory under which drive c appears as a subfolder.
        ' Substring(3) drops "c:\", so 'c:\Ixranix-42-1' with nom 'bd' gives
        ' <root>/c/Ixranix-42-1/bd.
        Return Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "c", racine.Substring(3), nom)
    End Function

    ''' <summary>
    ''' La base d'exemple de l'hôte (host/nom.sql), ses chemins dans le dossier du test.
    ''' </summary>
    Private Sub CreerBase(ByVal nom As String, ByVal sources As String)
        ' Creates an empty Access base with general sort order, then runs the script one statement
        ' at a time. The script is split at ';', blank pieces are skipped, and every 'c:\Ixranix'
        ' in it is first rewritten to this test's root.
        Dim db As DAO.Database = UpgradeSupport.DAODBEngine_definst.CreateDatabase(racine & "\bd\" & nom & ".mdb", DAO.LanguageConstants.dbLangGeneral)
        For Each instruction As String In File.ReadAllText(Path.Combine(sources, nom & ".sql")).Replace("c:\Ixranix", racine).Split(";"c)
            If instruction.Trim() <> "" Then db.Execute(instruction)
        Next
        db.Close()
    End Sub

    Private Shared Function Patient(ByVal nom As String, ByVal prenom As String, ByVal dnaiss As String, ByVal secu As String, ParamArray resultats() As String) As String
        ' Builds one patient block: a fixed 12-line header, with name, first name, birth date and
        ' social-security number at positions 2, 3, 7 and 8, followed by the result lines. Each
        ' block ends with ****FIN****; callers add ****FINFICHIER**** after the last one.
        Return String.Join(vbCrLf, {"0001", nom, prenom, "1 rue des Lilas", "", "75001 PARIS", dnaiss, secu, "D0001", "15/03/2024", "Dr BERNARD", "Dr BERNARD"}.Concat(resultats)) & vbCrLf & "****FIN****" & vbCrLf
    End Function

    ''' <summary>
    ''' Les lignes de l'historique Jalnozo, par numéro.
    ''' </summary>
    Friend Shared Function Historique() As List(Of Dictionary(Of String, Object))
        Dim lignes As New List(Of Dictionary(Of String, Object))
        Dim rs As DAO.Recordset = Outils.JalnozoDb.OpenRecordset("select * from historique order by numero")
        Do While Not rs.EOF
            ' Keys ignore case, so a field can be read whatever case the base gives its name.
            Dim l As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For Each f As DAO.Field In rs.Fields
                l(f.Name) = f.Value
            Next
            lignes.Add(l)
            rs.MoveNext()
        Loop
        rs.Close()
        Return lignes
    End Function

    <Test>
    Public Sub Un_resultat_HPRIM_est_classe_pour_le_patient_connu_et_journalise_inconnu_pour_l_autre()
        ' Two blocks in one file: the patient known to the sample base, and one the base does not
        ' hold.
        File.WriteAllText(Recus & "resultats.hpr", Patient("DUPONT", "Jean", "01/02/1960", "1600275123456", "Glycemie : 0,95 g/l") &
                                                  Patient("MARTIN", "Paul", "03/04/1970", "1700475123456", "Glycemie : 1,20 g/l") &
                                                  "****FINFICHIER****" & vbCrLf)

        AnalyseRepertoire()

        Dim h = Historique()
        Assert.AreEqual(2, h.Count)
        Assert.AreEqual("DUPONT", h(0)("nompatient"))
        Assert.AreEqual("OK (Correspondances)", h(0)("statut"))
        ' patient holds the matched patient's id, 1 for the known patient; 0 marks a result with
        ' no match.
        Assert.AreEqual(1, h(0)("patient"))
        Assert.AreEqual("MARTIN", h(1)("nompatient"))
        Assert.AreEqual("Patient non trouvé", h(1)("statut"))
        Assert.AreEqual(0, h(1)("patient"))
        ' The unmatched result is still kept, in the file named by its history row.
        StringAssert.Contains("Glycemie : 1,20 g/l", File.ReadAllText(h(1)("fichier")))

        ' The known patient's result is recorded in ixranix's correspondance table as a single
        ' row, whose file holds only that patient's block.
        Dim ixranix As DAO.Database = UpgradeSupport.DAODBEngine_definst.OpenDatabase(racine & "\bd\ixranix.mdb")
        Dim rs As DAO.Recordset = ixranix.OpenRecordset("select * from correspondance")
        Assert.AreEqual(1, rs.Fields("identifiant").Value)
        Dim classe As String = File.ReadAllText(rs.Fields("nomfichier").Value)
        StringAssert.Contains("Glycemie : 0,95 g/l", classe)
        StringAssert.DoesNotContain("MARTIN", classe)
        rs.MoveNext()
        Assert.IsTrue(rs.EOF)
        rs.Close()
        ixranix.Close()

        ' The processed file must be gone from the watched folder.
        Assert.IsFalse(File.Exists(Recus & "resultats.hpr"))
        Assert.IsTrue(hote.Journal.Any(Function(l) l.EndsWith("Résultat de l'intégration dans IxraNix : Patient non trouvé")))
    End Sub

    <Test>
    Public Sub Un_fichier_HealthOne_est_reconnu_converti_et_classe()
        Dim f As String = Recus & "labo.hh5"
        File.WriteAllText(f, "A1\P1\LABO DU CENTRE\" & vbCrLf &
                             "A2\0001\DUPONT\Jean\M\01021960\" & vbCrLf &
                             "L1\0001\GLU\Glycemie\g/l\\\0.95\" & vbCrLf)
        ' Detection is checked before the run: the A1, A2 and L1 records make this .hh5 file
        ' HealthOne.
        Assert.AreEqual(AutresFormats.OF_FORMAT.HEALTHONE, AutresFormats.OF_AnalyserFichier(f))

        AnalyseRepertoire()

        Dim h = Historique()
        Assert.AreEqual(1, h.Count)
        Assert.AreEqual("DUPONT", h(0)("nompatient"))
        Assert.AreEqual("OK (Correspondances)", h(0)("statut"))
        ' The converted text shows label, unit in brackets and value, taken from the L1 fields
        ' Glycemie, g/l and 0.95.
        StringAssert.Contains("Glycemie (g/l) : 0.95", File.ReadAllText(h(0)("fichier")))
        Assert.IsEmpty(Directory.GetFiles(Dossier("recus")))
    End Sub

    <Test>
    Public Sub Un_fichier_de_l_extension_HealthOne_sans_ses_enregistrements_n_est_pas_reconnu()
        Dim f As String = Recus & "autre.hh5"
        File.WriteAllText(f, "DUPONT Jean" & vbCrLf)
        ' The .hh5 extension alone is not enough without those records.
        Assert.AreEqual(AutresFormats.OF_FORMAT.NON_RECONNU, AutresFormats.OF_AnalyserFichier(f))
    End Sub

    <Test>
    Public Sub Un_dossier_a_synchroniser_sans_licence_est_seulement_journalise()
        ' A .cab file with its .id companion, which gives the subject and sender. Without a
        ' licence, it must only be recorded in history with etat 3, moved out of recus, and leave
        ' no TempDossiersXML folder.
        File.WriteAllText(Recus & "dossier.cab", "MSCF")
        File.WriteAllText(Recus & "dossier.cab.id", "[Message]" & vbCrLf & "sujet=Dossier DUPONT" & vbCrLf & "from=cabinet@exemple.fr" & vbCrLf)

        AnalyseRepertoire()

        Dim h = Historique()
        Assert.AreEqual(1, h.Count)
        Assert.AreEqual("Pas de licence d'utilisation", h(0)("statut"))
        Assert.AreEqual(3, h(0)("etat"))
        Assert.AreEqual(False, h(0)("DansFM"))
        Assert.AreEqual("Dossier DUPONT", h(0)("sujetmessage"))
        Assert.IsTrue(File.Exists(h(0)("fichier")))
        Assert.IsFalse(File.Exists(Recus & "dossier.cab"))
        Assert.IsFalse(Directory.Exists(Path.Combine(TestContext.CurrentContext.TestDirectory, "TempDossiersXML")))
    End Sub

    <Test>
    Public Sub Un_resultat_recu_de_Wanadoo_Sante_est_classe()
        Directory.CreateDirectory(Dossier("wanadoo"))
        Directory.CreateDirectory(Dossier("boite"))
        File.WriteAllText(Path.Combine(Dossier("boite"), "message1"), Patient("DUPONT", "Jean", "01/02/1960", "1600275123456", "Glycemie : 0,95 g/l") & "****FINFICHIER****" & vbCrLf)
        ' The mailbox folder comes from an environment variable and the temporary folder from
        ' FISImail.ini; both must be empty after reception.
        Environment.SetEnvironmentVariable("BOITE_HPRIM_WANADOO", Dossier("boite"))
        Outils.WritePrivateProfileString("HPRIM_Wanadoo", "TempDir", racine & "\wanadoo\", "FISImail.ini")

        ReceptionWanadooSante()

        Dim h = Historique()
        Assert.AreEqual(1, h.Count)
        Assert.AreEqual("OK (Correspondances)", h(0)("statut"))
        Assert.AreEqual(1, h(0)("patient"))
        Assert.IsEmpty(Directory.GetFiles(Dossier("boite")))
        Assert.IsEmpty(Directory.GetFiles(Dossier("wanadoo")))
    End Sub

    <Test>
    Public Sub L_ecran_des_parametres_montre_ceux_de_fhprim_ini_et_de_la_base()
        ' The link flag is written before the form opens, so the check box shows it.
        Outils.WritePrivateProfileString("BioServeur", "LienActif", "1", Vitale_declaration.Filenameini)
        Dim f As New param
        f.Show()
        Assert.AreEqual(racine & "\recus", f.repauto.Text)
        Assert.AreEqual("Com1", f.Combo1.Text)
        Assert.AreEqual("&F", f._chinit_0.Text)
        CollectionAssert.AreEqual({"LABOFISI"}, f.List1.Items)
        Assert.IsTrue(f.lienbs.Checked)
        Assert.AreEqual(2, f.ListOF.Items.Count)
        f.Close()
        ' The port shown on the form must also be in modJalnozo.port once the form is closed.
        Assert.AreEqual("Com1", modJalnozo.port)
    End Sub

End Class
