' Tests for the DMP library's patient-identity handling. They cover INS-C computation from first
' name, birth date and NIR, recorded and journalled identity status changes, demotion of a
' qualified identity, parameter storage, and preparing an identity for verification. Each test
' gets a fresh temporary Access base that is opened through dmpInterface.ouvrirBaseDMP, and both
' INS journals under the application's TLSI folder are deleted before and after. Patient traits
' and the base handle live in the library's shared modules, so each test sets them directly before
' calling dmp.
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports DMP

<TestFixture>
Public Class DmpTests

    Private dossier As String
    Private journalINS As String
    Private journalHisto As String

    <SetUp>
    Public Sub Preparer()
        ' The practice works in French: dates are written dd/MM/yyyy.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR")
        ' A GUID-named folder keeps each test's base apart from the others.
        dossier = Path.Combine(Path.GetTempPath(), "dmp-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dossier)
        journalINS = Path.Combine(Application.StartupPath, "TLSI", "FisiINS.log")
        journalHisto = Path.Combine(Application.StartupPath, "TLSI", "FisiINS_HISTO.log")
        ' The journals are removed first, so each test reads only the lines it caused.
        File.Delete(journalINS)
        File.Delete(journalHisto)

        ' The DMP base as the practice has it before the DMP part adds its INS fields.
        Dim nomBase As String = Path.Combine(dossier, "dmp.mdb")
        Dim db As DAO.Database = UpgradeSupport.DAODBEngine_definst.CreateDatabase(nomBase, ";LANGID=0x0409;CP=1252;COUNTRY=0")
        db.Execute("CREATE TABLE parametres (nom TEXT(50), valeur TEXT(255))")
        db.Execute("CREATE TABLE StatutINS (idPatient LONG, StatutIns SHORT, InsC TEXT(50))")
        db.Close()
        ' Cleared so that no base handle from an earlier test is left in place when this test's
        ' base is opened.
        structures_publiques_dmp.dbaseDMP = Nothing
        dmpInterface.ouvrirBaseDMP(nomBase)
        ' Gives the library its DMP access object before any dmp call.
        interface_entree_TLSI.initialiser_acces_dmp(New interfaceAccesDmp())
    End Sub

    <TearDown>
    Public Sub Nettoyer()
        ' The base is closed before its folder is deleted; any error from that delete is ignored.
        structures_publiques_dmp.dbaseDMP.Close()
        File.Delete(journalINS)
        File.Delete(journalHisto)
        Try
            Directory.Delete(dossier, True)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Adds one StatutINS row with fixed name, first names and OID; the same INS value goes into
    ''' both InsC and NirIndividu. The dynaset type is what allows AddNew and Update.
    ''' </summary>
    Private Sub ajouterIdentite(idPatient As Integer, statut As statutIdentite, ins As String, dateVerif As Date)
        Dim rs As DAO.Recordset = structures_publiques_dmp.dbaseDMP.OpenRecordset("StatutINS", DAO.RecordsetTypeEnum.dbOpenDynaset)
        rs.AddNew()
        rs.Fields("idPatient").Value = idPatient
        rs.Fields("StatutIns").Value = statut
        rs.Fields("InsC").Value = ins
        rs.Fields("NirIndividu").Value = ins
        rs.Fields("OID").Value = "1.2.250.1.213.1.4.8"
        rs.Fields("Nom").Value = "DURAND"
        rs.Fields("Prenoms").Value = "HELENE MARIE"
        rs.Fields("DateVerif").Value = dateVerif
        rs.Update()
        rs.Close()
    End Sub

    <Test>
    Public Sub L_INS_C_du_patient_est_calcule_de_son_prenom_de_sa_naissance_et_de_son_NIR()
        ' recupererINSC reads the patient and traits from these shared fields, not from arguments.
        Mobjet.patient = 12
        structures_publiques_dmp.prenom = "Hélène-Marie"
        structures_publiques_dmp.date_naissance = "23/05/1985"
        structures_publiques_dmp.nir = "185057512345673"

        dmp.recupererINSC()

        Assert.IsTrue(dmp.calc)
        ' SHA-256 of "HELENEMARI" & "850523" & "1850575123456": its first 16 hex digits as a
        ' 20-digit number, and 97 minus that number modulo 97.
        Assert.AreEqual("12584003513929729006", dmp.insc_old)
        Assert.AreEqual("57", dmp.cle_insc_old)
    End Sub

    <Test>
    Public Sub Un_NIR_dont_la_cle_est_fausse_ne_donne_pas_d_INS_C_et_la_Corse_est_comptee()
        Mobjet.patient = 12
        structures_publiques_dmp.prenom = "Paul"
        structures_publiques_dmp.date_naissance = "19/05/1985"
        ' 2A counts as 19 in the key: 97 - (2850519123456 mod 97) = 80.
        structures_publiques_dmp.nir = "285052A12345680"
        dmp.recupererINSC()
        Assert.IsTrue(dmp.calc)

        ' Same NIR with its last digit changed: the key no longer matches, so calc is False and
        ' insc_old is empty.
        structures_publiques_dmp.nir = "285052A12345681"
        dmp.recupererINSC()
        Assert.IsFalse(dmp.calc)
        Assert.AreEqual("", dmp.insc_old)
    End Sub

    <Test>
    Public Sub Un_changement_de_statut_d_identite_est_enregistre_et_journalise()
        ' Starts from a provisional identity with no INS, verified a day ago.
        ajouterIdentite(12, statutIdentite.Provisoire, "", Date.Now.AddDays(-1))

        ' The last argument is read back as Item2 of the stored status.
        Assert.IsTrue(dmp.setIdentitePatient(statutIdentite.ValideOrdreI, "12", "Passeport"))

        Dim statut As Tuple(Of statutIdentite, String) = teleservices_lib_dmp.getStatutIdentite("12")
        Assert.AreEqual(statutIdentite.ValideOrdreI, statut.Item1)
        Assert.AreEqual("Passeport", statut.Item2)
        ' The journal line must carry the old and new status names between semicolons, together
        ' with the patient number.
        Dim ligne As String = File.ReadAllText(journalINS)
        StringAssert.Contains(";" & statutIdentite.Provisoire.ToString() & ";" & statutIdentite.ValideOrdreI.ToString() & ";", ligne)
        StringAssert.Contains(";PATIENT : 12;", ligne)
    End Sub

    <Test>
    Public Sub Des_traits_modifies_retrogradent_une_identite_qualifiee_qui_perd_son_INS()
        ' A qualified identity holding an INS, verified a year ago.
        ajouterIdentite(12, statutIdentite.Qualifiee, "185057512345673", Date.Now.AddYears(-1))

        Assert.IsTrue(dmp.retrograderINSSuiteModificationTraitsIdentite("12"))

        Dim individu As INDIVIDU_INS = teleservices_lib_dmp.getInfosINSPatient("12")
        ' Entry 0 of ins_histo is the new state: ValideOrdreI, with empty identifier and key.
        ' Entry 1 keeps the lost INS, holding the first 13 of the stored 15 digits, 1850575123456.
        Assert.AreEqual(statutIdentite.ValideOrdreI, individu.ins_histo(0).statut)
        Assert.AreEqual("", individu.ins_histo(0).num_identifiant & individu.ins_histo(0).cle)
        Assert.AreEqual("1850575123456", individu.ins_histo(1).num_identifiant)
    End Sub

    <Test>
    Public Sub La_modification_des_traits_du_patient_est_journalisee()
        ' A separate patient base, from which the host hands the current patient to the library.
        Dim nomBase As String = Path.Combine(dossier, "patients.mdb")
        Dim db As DAO.Database = UpgradeSupport.DAODBEngine_definst.CreateDatabase(nomBase, ";LANGID=0x0409;CP=1252;COUNTRY=0")
        db.Execute("CREATE TABLE patient_data (num LONG, nom TEXT(50), prenom TEXT(50), nom_fille TEXT(50), date_nais DATETIME, lieu_nais TEXT(50), sexe TEXT(1))")
        ' Jet reads the #..# literal month first, whatever the thread culture.
        db.Execute("INSERT INTO patient_data VALUES (12, 'DURAND', 'HELENE', 'MARTIN', #05/23/1985#, '75056', 'F')")
        structures_publiques_generales.nomApplication = "TELTAREX"
        ' The library reaches the current patient through this host, whose two patient getters are
        ' the only members implemented.
        interface_entree_TLSI.initialiser_librairie(New Hote(db))

        ' Identical traits log nothing and return False; a changed name returns True and writes an
        ' old->new entry to the history journal.
        Assert.IsFalse(dmp.logModificationIdentite(12, "DURAND", "HELENE", "MARTIN", "23/05/1985", "75056", "F"))
        Assert.IsTrue(dmp.logModificationIdentite(12, "DUPONT", "HELENE", "MARTIN", "23/05/1985", "75056", "F"))

        StringAssert.Contains(";MODIF IDENTITE : nom utilisé : DURAND->DUPONT , ", File.ReadAllText(journalHisto))
        db.Close()
    End Sub

    <Test>
    Public Sub Les_parametres_DMP_sont_ecrits_relus_et_charges()
        ' Loading fails while the base holds no parameter rows.
        Assert.IsFalse(dmp.chargerParametres())

        dmp.setValeurParametreDMP("AGE_MAJORITE", "16")
        dmp.setValeurParametreDMP("GESTION_MINEURS", "1")
        dmp.setValeurParametreDMP("CUMUL_INV_PATIENT_MASQUE_PS", "0")
        dmp.setValeurParametreDMP("HR_MAX_MOIS", "12")
        ' Writing AGE_MAJORITE a second time replaces its value, so 15 reads back, not 16.
        dmp.setValeurParametreDMP("AGE_MAJORITE", "15")

        Assert.AreEqual("15", dmp.getValeurParametreDMP("AGE_MAJORITE"))
        ' chargerParametres turns the stored strings into typed fields: '15' and '12' become
        ' numbers, '1' becomes True and '0' becomes False.
        Assert.IsTrue(dmp.chargerParametres())
        Assert.AreEqual(15, dmp.age_majorite)
        Assert.IsTrue(dmp.gestion_mineurs)
        Assert.IsFalse(dmp.cumul_invisible_patient_masque_ps)
        Assert.AreEqual(12, dmp.hr_max_mois)
    End Sub

    <Test>
    Public Sub Un_parametre_absent_de_la_base_se_lit_vide()
        ' The base as the practice has it holds no parameter rows yet: the DMP's start reads them
        ' empty and falls back to its defaults.
        Assert.AreEqual("", dmp.getValeurParametreDMP("DATE_MAJ_PARAMETRES"))
        Assert.AreEqual("", dmp.getValeurParametreDMP("INSTANCE_LOGICIEL"))
    End Sub

    <Test>
    Public Sub Une_identite_sans_nom_de_naissance_est_reprise_pour_la_verification()
        ajouterIdentite(12, statutIdentite.Recuperee, "185057512345673", Date.Now)
        Dim rs As DAO.Recordset = structures_publiques_dmp.dbaseDMP.OpenRecordset("StatutINS", DAO.RecordsetTypeEnum.dbOpenDynaset)
        ' Edit works on the first row, the one just added, and clears its Nom.
        rs.Edit()
        rs.Fields("Nom").Value = DBNull.Value
        rs.Update()
        rs.Close()
        ' A fresh verification object, which initPatientVerifINS fills in.
        INSservice.ins_verif = New ServiceIDIR.Individu

        dmp.initPatientVerifINS("12")

        ' Its first names and its INS are checked all the same.
        Assert.AreEqual("HELENE MARIE", INSservice.ins_verif.TraitsIdentiteIndividu.ListePrenom)
        Assert.AreEqual("1850575123456", INSservice.ins_verif.INSFourni.IdIndividu.NumIdentifiant)
        ' The last two digits of the stored 15-digit value, 73, become the key, and the first 13
        ' digits become the identifier.
        Assert.AreEqual("73", INSservice.ins_verif.INSFourni.IdIndividu.Cle)
    End Sub

    ''' <summary>
    ''' The host program as the DMP part sees it: its current patient (row 12 of patient_data).
    ''' </summary>
    Private Class Hote
        Implements Teleservices_interface
        Private ReadOnly db As DAO.Database
        Public Sub New(db As DAO.Database)
            Me.db = db
        End Sub
        Public Function getRecordsetPatientCourant() As DAO.Recordset Implements Teleservices_interface.getRecordsetPatientCourant
            ' A read-only snapshot limited to row 12.
            Return db.OpenRecordset("SELECT * FROM patient_data WHERE num = 12", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        End Function
        Public Function getInfosPatientCourant() As structures_publiques_cartevitale.donnpatass Implements Teleservices_interface.getInfosPatientCourant
            ' The current patient's traits as fixed values that match row 12.
            Return New structures_publiques_cartevitale.donnpatass With {.identPatient = 12, .nom = "DURAND", .nomNaissance = "MARTIN", .prenom = "HELENE", .numeroimm = ""}
        End Function
        Public Function getIdentifiantPraticienCourant(identtableprat As Integer) As String Implements Teleservices_interface.getIdentifiantPraticienCourant
            ' The members the library does not need for these tests throw, so any call to them
            ' fails the test.
            Throw New NotImplementedException()
        End Function
        Public Function getIdentifiantPatientCourant() As Integer Implements Teleservices_interface.getIdentifiantPatientCourant
            Throw New NotImplementedException()
        End Function
        Public Function getPieceJustificativeAMC() As String Implements Teleservices_interface.getPieceJustificativeAMC
            Throw New NotImplementedException()
        End Function
        Public Function codeAldEtSituationConnus(codeAldEtSituation As String) As Boolean Implements Teleservices_interface.codeAldEtSituationConnus
            Throw New NotImplementedException()
        End Function
        Public Function getInfosPatientBaseSelection(numSecu As String, dateNaissance As String, rang As String) As structures_publiques_cartevitale.donnpatass Implements Teleservices_interface.getInfosPatientBaseSelection
            Throw New NotImplementedException()
        End Function
        Public Function getMessageRecu(numMess As Integer) As structures_publiques_generales.messageRecuCommun Implements Teleservices_interface.getMessageRecu
            Throw New NotImplementedException()
        End Function
        Public Function trtNIRChange(nir As String) As String Implements Teleservices_interface.trtNIRChange
            Throw New NotImplementedException()
        End Function
        Public Function getSesam32() As DAO.Database Implements Teleservices_interface.getSesam32
            Throw New NotImplementedException()
        End Function
        Public Function appliquerLigneNGAP(ligne As String) As Boolean Implements Teleservices_interface.appliquerLigneNGAP
            Throw New NotImplementedException()
        End Function
        Public Function GetLibelleSpecialite(codespecia As Integer) As String Implements Teleservices_interface.GetLibelleSpecialite
            Throw New NotImplementedException()
        End Function
        Public Function getListePraticiens() As List(Of structures_publiques_generales.infoPraticien) Implements Teleservices_interface.getListePraticiens
            Throw New NotImplementedException()
        End Function
        Public Function getInfosPraticien(idPraticien As String) As structures_publiques_generales.infoPraticien Implements Teleservices_interface.getInfosPraticien
            Throw New NotImplementedException()
        End Function
        Public Function getInfosPraticienCourant() As structures_publiques_generales.infoPraticien Implements Teleservices_interface.getInfosPraticienCourant
            Throw New NotImplementedException()
        End Function
        Public Function getInfosPatientBaseIdent(identPatient As Integer) As structures_publiques_cartevitale.donnpatass Implements Teleservices_interface.getInfosPatientBaseIdent
            Throw New NotImplementedException()
        End Function
        Public Sub afficherPopUp(message As String, Optional type As popupErreurType = popupErreurType.erreur) Implements Teleservices_interface.afficherPopUp
            Throw New NotImplementedException()
        End Sub
        Public Sub fermerApplication() Implements Teleservices_interface.fermerApplication
            Throw New NotImplementedException()
        End Sub
        Public Sub ajouteLogApplication(message As String) Implements Teleservices_interface.ajouteLogApplication
            Throw New NotImplementedException()
        End Sub
        Public Function getSerialNumber() As String Implements Teleservices_interface.getSerialNumber
            Throw New NotImplementedException()
        End Function
    End Class

End Class
