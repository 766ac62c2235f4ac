Option Strict Off
Option Explicit On

Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_generales

''' <summary>
''' The cards read by the engine through the SESAM-Vitale engine's stand-in, in the readers the
''' settings name: the CPS (Interface_entree_cps.lire_carte_ps, as Teltarex's start reads it),
''' stubs/CpsPkcs11/carte-cps-demo.p12 (code 1234), and the Vitale card, carte-vitale-demo.txt beside
''' it; the base is the template's sesam32.mdb.
''' </summary>
<TestFixture, NonParallelizable>
Public Class CartesTests
    Inherits BaseEssai

    Private Shared ReadOnly depot As String = Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", ".."))

    Protected Overrides Sub CreerTables()
        db.Close()
        File.Copy(Path.Combine(depot, "001_Teltarex", "data", "bin", "altybase", "sesam32.mdb"), Path.Combine(dossier, "sesam32.mdb"), True)
        db = DAODBEngine_definst.OpenDatabase(Path.Combine(dossier, "sesam32.mdb"))
        ' The practitioner of the card's situation, as a first read left him, with his options.
        Dim rs As DAO.Recordset = db.OpenRecordset("praticien", DAO.RecordsetTypeEnum.dbOpenDynaset)
        rs.AddNew()
        For Each c As String() In {({"nomps", "DEMONSTRATION"}), ({"prenomps", "DOCTEUR"}), ({"typcarteps", "0"}), ({"typidentnat", "8"}),
                                   ({"noidentnat", "99700000001"}), ({"cleidentnat", "1"}), ({"noidentfac", "99100001"}), ({"cleidentfac", "3"}),
                                   ({"specialite", "01"}), ({"zonetarifaire", "00"}), ({"zoneik", "00"}),
                                   ({"caisseexecutant", "751"}), ({"optioncoordination", "N"})}
            rs.Fields(c(0)).Value = c(1)
        Next
        rs.Update()
        rs.Close()
        ' A supplementary insurer of his specialty.
        rs = db.OpenRecordset("mutuelles4", DAO.RecordsetTypeEnum.dbOpenDynaset)
        rs.AddNew()
        rs.Fields("numcontrat").Value = "11111119"
        rs.Fields("specialite").Value = 1
        rs.Update()
        rs.Close()
        Environment.SetEnvironmentVariable("LECTEUR_CPS", "Lecteur CPS")
        Environment.SetEnvironmentVariable("LECTEUR_VITALE", "Lecteur Vitale")
        Environment.SetEnvironmentVariable("CARTE_CPS", Path.Combine(depot, "stubs", "CpsPkcs11", "carte-cps-demo.p12"))
        G_resCPS = "Lecteur CPS"
        G_resVitale = "Lecteur Vitale"
        Vitale_declaration.pasdelecteur = 0
        ' As the start finds the readers' software (VerificationSysteme): a reader of SESAM-Vitale 1.40.
        Vitale_declaration.lecteurunquarante = True
        cpspresente = False
        enlecturecps = False
        structures_publiques_cartevitale.enlecturevit = False
        ' The patients the card fills, as the library's start makes them.
        For i As Integer = 0 To 19
            structures_publiques_cartevitale.patient(i) = New donnpatass
        Next
        nomcps = ""
    End Sub

    <TearDown>
    Public Sub RetirerLaCarte()
        For Each v As String In {"LECTEUR_CPS", "LECTEUR_VITALE", "CARTE_CPS", "CARTE_VITALE"}
            Environment.SetEnvironmentVariable(v, Nothing)
        Next
        codepin = Chr(0)
    End Sub

    ' The right code: the holder and his one situation are loaded, and the practitioner of that
    ' situation takes the card's data.
    <Test>
    Public Sub LaCarteEstLueAvecSonCode()
        codepin = "1234"
        Dim nbSitu As Integer
        Assert.IsTrue(Interface_entree_cps.lire_carte_ps(False, False, nbSitu))
        Assert.AreEqual(2, nbSitu)
        Assert.AreEqual(1, situec)
        Assert.AreEqual("DEMONSTRATION", bloc1cps.Fields(CPS_NOM))
        Assert.AreEqual("99700000001", bloc1cps.Fields(CPS_NUMERO_IDENT))
        Assert.AreEqual("99100001", situcps(1).Fields(CPS_IDENT_FACTURATION))
        Assert.AreEqual("01", situcps(1).Fields(CPS_CODE_SPECIALITE))
        Assert.AreEqual("CABINET DE DEMONSTRATION", Valeur("select raisonsocstruc from praticien where noidentfac = '99100001'"))
    End Sub

    ' "A propos" > "Infos SSV" after the card's read: the practitioner's billing identification, the
    ' reader, and the versions of the referential (SRT) and of the tariff module (STS).
    <Test>
    Public Sub LesInfosSsvDonnentLesVersions()
        codepin = "1234"
        Assert.IsTrue(Interface_entree_cps.lire_carte_ps(False, False, 0))
        Dim infos As List(Of String) = Interface_entree_librairie.getInfos()
        Assert.Contains("[BAL] Identification de facturation : 99100001", infos)
        Assert.Contains("[SSV] Type Lecteur : Lecteur CPS", infos)
        Assert.Contains("[SRT] Version partie logicielle : 04.00", infos)
        Assert.Contains("[STS]     Version module : 0400", infos)
    End Sub

    ' "Infos SSV" with no card read: the template doctor, loaded by name as the demonstration's
    ' login loads him (chargeCPSManuelle), has his billing identification (no error box).
    <Test, Timeout(60000)>
    Public Sub LesInfosSsvSansCarte()
        Assert.IsTrue(Interface_entree_cps.chargeCPSManuelle("DEMONSTRATION", ""))
        Assert.Contains("[BAL] Identification de facturation : 99100001", Interface_entree_librairie.getInfos())
    End Sub

    ' Un praticien absent de la base n'a pas d'index (-1) : ses options ne vont pas au dernier praticien de la table.
    <Test>
    Public Sub UnPraticienAbsentNAPasDIndex()
        Dim info As New infoPraticien()
        info.nomPs = "ABSENT"
        Assert.AreEqual(-1, Interface_entree_cps.getIndexPraticien(info))
    End Sub

    ' The Vitale card read for the FSE (interface_entree_vitale.lectureCarteVitale, the CPS read):
    ' the insured and his two beneficiaries, the card present, the child's mutual insurer.
    <Test>
    Public Sub LaCarteVitaleEtSesBeneficiaires()
        codepin = "1234"
        Assert.IsTrue(Interface_entree_cps.lire_carte_ps(False, False, 0))
        Environment.SetEnvironmentVariable("CARTE_VITALE", Path.Combine(depot, "stubs", "CpsPkcs11", "carte-vitale-demo.txt"))
        Dim minuterie As System.Windows.Forms.Timer = Nothing
        Assert.IsTrue(interface_entree_vitale.lectureCarteVitale(minuterie, Today.ToString("dd/MM/yyyy"), False, False, True))
        Assert.IsTrue(structures_publiques_cartevitale.vitale_presente)
        Assert.AreEqual("1800375123456", structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_NUMERO_IMMAT))
        Dim noms As New List(Of String)
        For Each b As interface_entree_vitale.infosGeneralesBeneficiaire In interface_entree_vitale.getListBeneficiairesVitale()
            noms.Add(b.nom & " " & b.prenom & " " & b.dateNaissance)
        Next
        Assert.AreEqual({"VITALE PIERRE 15/03/1980", "VITALE LUCIE 02/06/2012"}, noms.ToArray())
        Assert.AreEqual("11111119", structures_publiques_cartevitale.VITALE.cbenef(2).mutuelle(1).Fields(0))
    End Sub

    ' Un contrat complémentaire forcé sur la carte lue sans date de début (laissée vide à
    ' l'écran) : le contrat va tout de même au bloc mutuelle de l'enfant.
    <Test>
    Public Sub UnContratForceSansDateDeDebut()
        codepin = "1234"
        Assert.IsTrue(Interface_entree_cps.lire_carte_ps(False, False, 0))
        Environment.SetEnvironmentVariable("CARTE_VITALE", Path.Combine(depot, "stubs", "CpsPkcs11", "carte-vitale-demo.txt"))
        Dim minuterie As System.Windows.Forms.Timer = Nothing
        Assert.IsTrue(interface_entree_vitale.lectureCarteVitale(minuterie, Today.ToString("dd/MM/yyyy"), False, False, True))
        Strfse.facfse.ident.cc.modegestion = 1
        Dim p As New structures_publiques_cartevitale.parametresComplementaireStructure
        p.index_beneficiaire = 2
        p.contrat = "22222228"
        p.finValidite = "31/12/2035"
        p.indicateurDeTraitement = "02"
        vbcartevitale.forcecontratcomp(p, Today, "")
        Assert.AreEqual("22222228", structures_publiques_cartevitale.VITALE.cbenef(2).mutuelle(1).Fields(0))
    End Sub

    ' A care sheet stored by the engine (its groups unsigned) is formatted, encrypted and signed by
    ' the Vitale card and the CPS, its code given at the CPS's read (Stockage.SignerFSEStockee, as
    ' the care sheet's save and the FSE screen sign it): the signed invoice is stored, its lot's
    ' grouping (organism and billing identification) noted, the sheet marked signed.
    <Test>
    Public Sub UneFseSigneeEtStockee()
        UneFseSignee(7)
        Dim signee As String = Valeur("select SFSE_SSVBLOC from stockage_FSE where SFSE_CODE_STOCK = 7 and SFSE_SIGNEE = true")
        Assert.AreEqual(152, InterfaceSSV.SSVBuffer2Bloc(signee).Type)
        Assert.AreEqual("75100019910000130101", Left(Valeur("select SDES_REGROUP_LOT from stockage_DES where SDES_CODE = 7"), 20))
        Assert.IsTrue(CBool(Valeur("select SDES_FSE_SIGNEE from stockage_DES where SDES_CODE = 7")))
    End Sub

    ' La même feuille signée une seconde fois : le bloc signé de la première signature est
    ' supprimé, la signature réussit et un seul bloc signé reste.
    <Test>
    Public Sub UneFseSigneeDeuxFois()
        UneFseSignee(10)
        Assert.AreEqual(0, Stockage.SignerFSEStockee(db, "stockage", 10), Teleservices.Fisisv32.SSV_LibelleDerniereErreur)
        Assert.AreEqual(1, CInt(Valeur("select count(*) from stockage_FSE where SFSE_CODE_STOCK = 10 and SFSE_SIGNEE = true")))
    End Sub

    ' Care sheet no, signed as above.
    Private Sub UneFseSignee(no As Integer)
        codepin = "1234"
        Assert.IsTrue(Interface_entree_cps.lire_carte_ps(False, False, 0))
        codepin = Chr(0)
        Environment.SetEnvironmentVariable("CARTE_VITALE", Path.Combine(depot, "stubs", "CpsPkcs11", "carte-vitale-demo.txt"))
        Dim minuterie As System.Windows.Forms.Timer = Nothing
        interface_entree_vitale.lectureCarteVitale(minuterie, Today.ToString("dd/MM/yyyy"), False, False, True)
        Dim rs As DAO.Recordset = db.OpenRecordset("stockage_DES", DAO.RecordsetTypeEnum.dbOpenDynaset)
        rs.AddNew()
        rs.Fields("SDES_CODE").Value = no
        rs.Fields("SDES_TYPE_FSE").Value = "E"
        rs.Fields("SDES_TYPE_FACTURE").Value = 1
        rs.Fields("SDES_NO_EMETTEUR").Value = "991000013"
        rs.Fields("SDES_NO_LOT").Value = 0
        rs.Update()
        rs.Close()
        Dim groupes(3) As Teleservices.Structures_publiques_services.SSVBloc
        groupes(0).Type = 1110 : groupes(0).Fields = {no.ToString("000000000"), "", Today.ToString("yyyyMMdd") & "0000", Chr(1)} : groupes(0).FieldsCount = 4
        groupes(1).Type = 1120 : groupes(1).Fields = {"99100001", "3", "DEMONSTRATION", "DOCTEUR"} : groupes(1).FieldsCount = 4
        groupes(2).Type = 1310 : groupes(2).Fields = {"01", "751", "0001"} : groupes(2).FieldsCount = 3
        Assert.AreNotEqual(0, Stockage.Stocker(db, "stockage", no, groupes))
        Assert.AreEqual(0, Stockage.SignerFSEStockee(db, "stockage", no), Teleservices.Fisisv32.SSV_LibelleDerniereErreur)
    End Sub

    ' The practitioner's mailbox folders (C:\TransCAM\BAL\99100001), emptied.
    Private Shared Function BoiteVide() As String
        Dim bal As String = "C:\TransCAM\BAL\99100001"
        If Directory.Exists(bal) Then Directory.Delete(bal, True)
        Return bal
    End Function

    ' "Préparer les fact. sélectionnées" (SignFSE.EnvoyerFseSelection, the code typed): the signed
    ' sheet goes in a lot that the engine builds and signs with the CPS; the lot to send, its text
    ' and its file in the practitioner's outbox.
    <Test>
    Public Sub UnLotEtSonFichier()
        Dim bal As String = BoiteVide()
        UneFseSignee(8)
        UnLot()
        Assert.AreEqual(1, Valeur("select ENV_ETAT from ENVOI_LOT where ENV_CODE = 1"))
        Assert.AreEqual(1, Valeur("select SDES_NO_LOT from stockage_DES where SDES_CODE = 8"))
        Dim texte As String = InterfaceSSV.SSVBuffer2Bloc(Valeur("select ENV_BLOC from ENVOI_LOT where ENV_CODE = 1")).Fields(0)
        StringAssert.StartsWith("LOT;PS;00000991000013;000000017510001;1;", texte)
        StringAssert.Contains("FAC;000000008;1;", texte)
        Assert.AreEqual(texte, File.ReadAllText(bal & "\Out\LOT000001.txt", System.Text.Encoding.Default))
    End Sub

    Private Sub UnLot()
        executerRequete(db, "update stockage_DES set SDES_TRANS_EN_COURS = True")
        Dim rs As DAO.Recordset = db.OpenRecordset("SELECT DISTINCTROW * FROM stockage_DES LEFT JOIN stockage_FSE ON stockage_DES.SDES_CODE = stockage_FSE.SFSE_CODE_STOCK Where (((stockage_DES.SDES_NO_LOT) = 0) And ((stockage_DES.SDES_TRANS_EN_COURS) = Yes) And ((stockage_FSE.SFSE_SIGNEE) = Yes)) ORDER BY stockage_DES.SDES_REGROUP_LOT, SDES_ANCIEN_NO_LOT, stockage_DES.SDES_CODE;", DAO.RecordsetTypeEnum.dbOpenDynaset)
        Declarat.codepinFSE = "1234"
        Assert.IsTrue(creationLot.EnvoyerFSE(rs), Teleservices.Fisisv32.SSV_LibelleDerniereErreur)
    End Sub

    ' The organism's acknowledgement of that lot (ARL), put in the mailbox, read by "Retraitement
    ' des fichiers RSP" (Transmit.TransTraiterTousARLetRSP_BALin): the file received, its ARL, the
    ' lot and its sheet accepted.
    <Test>
    Public Sub UnAccuseDeReceptionPourLeLot()
        Dim bal As String = BoiteVide()
        UneFseSignee(9)
        UnLot()
        Directory.CreateDirectory(bal & "\InTMP")
        File.WriteAllText(bal & "\InTMP\ARL000001.txt", "ARL;1;202612170800" & vbCrLf & "LOT;PS;00000991000013;000000017510001;1;202612170800;;;" & vbCrLf)
        Transmit.TransTraiterTousARLetRSP_BALin(True)
        Assert.AreEqual("ARL000001.txt", Valeur("select REC_NOM_FICHIER from RECEPTION_ARL"))
        Assert.AreEqual(1, Valeur("select ARL_NO_LOT from ARL"))
        Assert.AreEqual(CInt(EtatLot.ETATLOT_ARLRECU), CInt(Valeur("select ENV_ETAT from ENVOI_LOT where ENV_CODE = 1")))
        Assert.IsTrue(CBool(Valeur("select SDES_ACCEPTEE from stockage_DES where SDES_CODE = 9")))
        Assert.IsTrue(File.Exists(bal & "\In\ARL000001.txt"))
    End Sub

    ' Le lot préparé, puis envoyé une fois (état 3, comme l'envoi le laisse, sans ARL provisoire) :
    ' la « Corbeille départ » l'ouvre et le liste « Envoyé ».
    <Test>
    Public Sub LaCorbeilleDepartListeUnLotEnvoye()
        UneFseSignee(12)
        UnLot()
        executerRequete(db, "update ENVOI_LOT set ENV_ETAT = 3, NB_TRANS = 1 where ENV_CODE = 1")
        Dim o As New OutBox()
        Try
            o.Show()
            Assert.AreEqual("Corbeille départ [1 lot(s)]", o.Text)
            Assert.AreEqual("Envoyé", o.Listelot.Rows(0).Cells(3).Value)
        Finally
            o.Close()
        End Try
    End Sub

    ' Diagnostic Transmission's reader test (mDiagnostic.DiagLecteur) after the reader's clock was
    ' set a day ahead (majDateLecteur): the readers and that date reported, the test failed.
    <Test>
    Public Sub LaDateDuLecteur()
        Dim demain As Date = Now.AddDays(1)
        Assert.AreEqual("", Interface_entree_librairie.majDateLecteur(demain))
        Dim rapport As String = Path.Combine(dossier, "lecteur.log")
        mDiagnostic.DiagFichier = rapport
        Try
            Assert.IsFalse(mDiagnostic.DiagLecteur())
        Finally
            Interface_entree_librairie.majDateLecteur(Now)
        End Try
        Dim texte As String = File.ReadAllText(rapport, System.Text.Encoding.Default)
        StringAssert.Contains("Type de lecteur : Lecteur Vitale", texte)
        StringAssert.Contains("Lecteur : " & demain.ToString("dd/MM/yyyy"), texte)
    End Sub

    ' The e-mails' compression (SMTPUtil, through the engine's ZLIB functions): gzip and back.
    <Test>
    Public Sub LaCompressionDesMessages()
        Dim donnees As Byte() = System.Text.Encoding.ASCII.GetBytes(New String("L"c, 500) & "OT")
        Dim gz As Byte() = Teleservices.SMTPUtil.CompressZLIB_FisiSV32_data_nom(donnees, "lot.txt")
        Assert.Less(gz.Length, 100)
        Dim retour As Byte() = Teleservices.SMTPUtil.DecompressZLIB_FisiSV32_data(gz)
        Assert.AreEqual(donnees, retour.Take(donnees.Length).ToArray())
    End Sub

    ' A wrong code, then no card: nothing is read.
    <Test>
    Public Sub UnCodeFauxPuisSansCarte()
        codepin = "0000"
        Assert.IsFalse(Interface_entree_cps.lire_carte_ps(False, False, 0))
        StringAssert.Contains("code porteur que vous avez saisi est faux", Teleservices.Fisisv32.SSV_LibelleDerniereErreur)
        Environment.SetEnvironmentVariable("CARTE_CPS", Nothing)
        codepin = "1234"
        Assert.IsFalse(Interface_entree_cps.lire_carte_ps(False, False, 0))
        StringAssert.Contains("absente du lecteur", Teleservices.Fisisv32.SSV_LibelleDerniereErreur)
        Assert.IsFalse(CBool(cpspresente))
    End Sub

    ' Envoi automatique (Transmit.TransmissionAuto) : l'heure enregistrée par l'écran des paramètres
    ' Internet (hh:mm) est passée et le jour est coché, la transmission est lancée.
    <Test>
    Public Sub LEnvoiAutomatiquePartALHeureEnregistree()
        tcecini = Path.Combine(dossier, "tcsoin.ini")
        Try
            For Each cle As String In {"envoiauto", "envoidimanche", "envoilundi", "envoimardi", "envoimercredi", "envoijeudi", "envoivendredi", "envoisamedi"}
                Teleservices.declare32.WritePrivateProfileString("ParamEnv", cle, "1", tcecini)
            Next
            Teleservices.declare32.WritePrivateProfileString("ParamEnv", "heureenvoi", "00:00", tcecini)
            Transmit.TransmissionAuto()
        Finally
            tcecini = "tcsoin.ini"
        End Try
        CollectionAssert.Contains(hote.Appels, "affiche_envoi_auto")
    End Sub

    ' Erreur de traitement d'un lot (Transmit.TransGenererErreurTraitement) : la ligne porte le
    ' numéro de lot transmis (ENV_ARL_NO_LOT) du lot.
    <Test>
    Public Sub LErreurPorteLeNumeroDeLotTransmis()
        executerRequete(db, "insert into ENVOI_LOT (ENV_CODE, ENV_ARL_NO_LOT) values (3, 17)")
        Transmit.TransGenererErreurTraitement(0, 3, "Lot refusé", "Remarque", DBNull.Value, DBNull.Value, DBNull.Value)
        Assert.AreEqual("17", Valeur("select ERSP_NO_LOT_TRANS from ERREURS_RSP where ERSP_NO_LOT = 3"))
    End Sub

    ' Un organisme d'AT de la carte dont le champ porte une date aaaammjj (8 chiffres) : la liste de
    ' la feuille de soins donne cette date, pas un numéro d'accident à la date brouillée.
    <Test>
    Public Sub UneDateDAccidentDeHuitChiffres()
        Dim at As New Structures_publiques_services.SSVBloc
        at.Fields = {"", "", "", "011751234", "", "20240115", "", "", ""}
        at.FieldsCount = 9
        structures_publiques_cartevitale.VITALE.accidenttravail = at
        Try
            Dim o As structures_publiques_cartevitale.organismeAt = interface_entree_vitale.getOrganismesAt()(0)
            Assert.AreEqual("15/01/2024", o.dateAt)
            Assert.AreEqual("", o.numeroAt)
        Finally
            structures_publiques_cartevitale.VITALE.accidenttravail = Nothing
        End Try
    End Sub

    ' Duplicata d'une demande de remboursement (type 2) avec la case s7 à cocher : les titres et la
    ' croix sont écrits sur la page imprimée (modimp.reimpression_d_une_fse_new), qui va à son terme.
    <Test>
    Public Sub LeDuplicataPorteSesTitresEtSesCroix()
        NouvelleFeuille()
        Strfse.facfse.ident.croix_a_imprimer(7) = True
        Dim rs As DAO.Recordset = db.OpenRecordset("stockage_DES", DAO.RecordsetTypeEnum.dbOpenDynaset)
        rs.AddNew()
        rs.Fields("SDES_CODE").Value = 5
        rs.Fields("SDES_TYPE_FACTURE").Value = 2
        rs.Fields("SDES_NOPATIENT").Value = 1
        rs.Fields("sdes_nompatient").Value = "VITALE"
        rs.Fields("sdes_prenompatient").Value = "JEAN"
        rs.Update()
        rs.Close()
        Dim groupes(2) As Teleservices.Structures_publiques_services.SSVBloc
        groupes(0).Type = 1110 : groupes(0).Fields = {"000000005", "", "20240315"} : groupes(0).FieldsCount = 3
        groupes(1).Type = 1610 : groupes(1).Fields = {"", "20240315", "", "G", "", "2500", "", "100", "1", "", "2500"} : groupes(1).FieldsCount = 11
        Assert.AreNotEqual(0, Stockage.Stocker(db, "stockage", 5, groupes))
        ' Le titre « Date Facture » à r34 (9000 twips, soit 600 points) et la croix à s7.
        fisisoinini = Path.Combine(dossier, "transcam.ini")
        tcecini = Path.Combine(dossier, "tcsoin.ini")
        donfds.wsrecto = "recto"
        donfds.wsnouf = "nouf"
        Teleservices.declare32.WritePrivateProfileString("recto", "r34", "9000,9000", fisisoinini)
        Teleservices.declare32.WritePrivateProfileString("recto", "s7", "3000,9000", fisisoinini)
        Try
            Using page As New System.Drawing.Bitmap(1000, 1000), g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(page)
                g.Clear(System.Drawing.Color.White)
                Dim cadre As New System.Drawing.Rectangle(0, 0, 1000, 1000)
                modimp.impnfimp_i = 0
                modimp.reimpression_d_une_fse_new(5, New System.Drawing.Printing.PrintPageEventArgs(g, cadre, cadre, New System.Drawing.Printing.PageSettings()))
                Dim encre = Function(x0 As Integer, y0 As Integer) As Boolean
                                For x As Integer = x0 To x0 + 40
                                    For y As Integer = y0 - 20 To y0 + 20
                                        If page.GetPixel(x, y).R < 128 Then Return True
                                    Next
                                Next
                                Return False
                            End Function
                Assert.IsTrue(encre(600, 590), "titre")
                Assert.IsTrue(encre(200, 600), "croix")
            End Using
        Finally
            fisisoinini = "transcam.ini"
            tcecini = "tcsoin.ini"
        End Try
    End Sub
End Class
