''' <summary>
''' Exemple d'hôte du module de communication : il ouvre la base Jalnozo, se déclare comme
''' Communication_librairie, analyse le dossier de réception (general.rep), relève les boîtes MSSanté
''' et montre les paramètres. Argument : le fichier fhprim.ini (c:\Ixranix\fhprim.ini par défaut).
''' Kermyse.ini et l'annuaire santé sont dans c:\Ixranix. Au premier démarrage, il crée les bases
''' d'exemple (jalnozo.sql, ixranix.sql : un patient connu), fhprim.ini, Kermyse.ini (la boîte du
''' praticien de démonstration sur le serveur de ce poste), charge l'annuaire et dépose exemple.hpr
''' dans le dossier surveillé.
''' </summary>
Public Module Hote

    Public Sub Main(ByVal args() As String)
        Vitale_declaration.Filenameini = If(args.Length > 0, args(0), "c:\Ixranix\fhprim.ini")
        ModuleIni.cheminMainIni = Vitale_declaration.Filenameini
        modJalnozo.ixranixini = "c:\Ixranix\ixranix.ini"
        accesMSSante.RepertoireKermyse = "c:\Ixranix"
        ePrescription.basePath = "c:\Ixranix"
        If Not IO.File.Exists(Vitale_declaration.Filenameini) Then PreparerExemple()
        Application.Run(New FenetreHote)
    End Sub

    Private Sub PreparerExemple()
        Dim source As String = Application.StartupPath & "\"
        For Each dossier As String In {"c:\Ixranix\bd", "c:\Ixranix\data", "c:\Ixranix\recus"}
            IO.Directory.CreateDirectory(dossier)
        Next
        CreerBase("c:\Ixranix\bd\jalnozo.mdb", source & "jalnozo.sql")
        CreerBase("c:\Ixranix\bd\ixranix.mdb", source & "ixranix.sql")
        Outils.WritePrivateProfileString("database", "chemin", "c:\Ixranix\bd\jalnozo.mdb", Vitale_declaration.Filenameini)
        Outils.WritePrivateProfileString("path", "mdb", "c:\Ixranix\bd\ixranix.mdb", modJalnozo.ixranixini)
        Outils.WritePrivateProfileString("MsSante", "active", "1", accesMSSante.getConfigIniMsSante())
        Outils.WritePrivateProfileString("MsSante", "emails", "docteur.demonstration@medecin.mssante.fr:1", accesMSSante.getConfigIniMsSante())
        Outils.WritePrivateProfileString("MsSante", "certificat", "810000000017", accesMSSante.getConfigIniMsSante())
        Outils.WritePrivateProfileString("MsSante", "motdepasse", "demo", accesMSSante.getConfigIniMsSante())
        ePrescription.chargerFichierAnnuaire(False)
        IO.File.Copy(source & "exemple.hpr", "c:\Ixranix\recus\exemple.hpr")
    End Sub

    ''' <summary>
    ''' Une base créée par les instructions Jet (séparées par ";") du fichier.
    ''' </summary>
    Private Sub CreerBase(ByVal base As String, ByVal fichierSql As String)
        Dim db As DAO.Database = DAODBEngine_definst.CreateDatabase(base, DAO.LanguageConstants.dbLangGeneral)
        For Each instruction As String In IO.File.ReadAllText(fichierSql).Split(";"c)
            If instruction.Trim() <> "" Then db.Execute(instruction)
        Next
        db.Close()
    End Sub

End Module

''' <summary>
''' La fenêtre de l'hôte : le journal du module et ses rappels.
''' </summary>
Public Class FenetreHote
    Inherits Form
    Implements Communication_Interface

    Private ReadOnly journal As New ListBox With {.Dock = DockStyle.Fill, .HorizontalScrollbar = True}

    Public Sub New()
        Text = "Hôte du module de communication"
        StartPosition = FormStartPosition.Manual
        Bounds = New Rectangle(0, 790, 1100, 230)
        Controls.Add(journal)
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        Outils.Communication_librairie = Me
        InitRepertoires()
        OuvrirBaseJalnozo()
        OF_ReadTab()
        AnalyseRepertoire()
        ReceptionMSSante()
        showParam()
    End Sub

    Public Sub addLog(ByVal chaine As String) Implements Communication_Interface.addLog
        journal.Items.Add(chaine)
        journal.TopIndex = journal.Items.Count - 1
    End Sub

    Public Sub showParam() Implements Communication_Interface.showParam
        Dim f As New param
        f.Show(Me)
    End Sub

    Public Sub fermerApplication() Implements Communication_Interface.fermerApplication
        Close()
    End Sub

    Public Sub infoTransmission(ByVal chaine As String) Implements Communication_Interface.infoTransmission
        Text = "Hôte du module de communication - " & chaine
    End Sub

    Public Sub importationPatientDebut(ByVal nombreDePatients As Integer) Implements Communication_Interface.importationPatientDebut
        addLog("Importation de " & nombreDePatients & " patient(s)")
    End Sub

    Public Sub importationPatientNum(ByVal numeroDuPatient As Integer) Implements Communication_Interface.importationPatientNum
        addLog("Patient " & numeroDuPatient)
    End Sub

    Public Sub importationPatientFin() Implements Communication_Interface.importationPatientFin
        addLog("Fin de l'importation")
    End Sub

    Public Sub majHistoriqueDocument(ByVal identifiantDocumentDansBase As String) Implements Communication_Interface.majHistoriqueDocument
        addLog("Document " & identifiantDocumentDansBase)
    End Sub

    Public Sub setMedecin(ByVal identMedecin As String) Implements Communication_Interface.setMedecin
        addLog("Médecin " & identMedecin)
    End Sub

    ''' <summary>
    ''' L'exemple n'a pas de dossier patient où charger un CDA : le message est arrêté.
    ''' </summary>
    Public Function chargerFichierCDA(ByVal memPJ As IO.MemoryStream, ByVal folderOrigine As String, ByVal emetteur As String, ByRef annule As Boolean) As String Implements Communication_Interface.chargerFichierCDA
        addLog("CDA reçu de " & emetteur & " : non chargé")
        annule = True
        Return ""
    End Function

    Public Function ajouterPiecesJointesDossierPatient(ByVal avecCDA As Boolean, ByVal cheminFichier As String, ByVal num_medecin_entete As String, ByVal titre As String, ByVal nompatient As String, ByVal prenomPatient As String, ByVal datePatient As String) As Boolean Implements Communication_Interface.ajouterPiecesJointesDossierPatient
        addLog("Pièce jointe " & cheminFichier & " pour " & nompatient & " " & prenomPatient & " : non ajoutée")
        Return False
    End Function

    Public Sub ajouteHistoriqueCDAPatientInconnu(ByVal cheminDossier As String, ByVal splEntete() As String) Implements Communication_Interface.ajouteHistoriqueCDAPatientInconnu
        addLog("Message " & cheminDossier & " : patient inconnu")
    End Sub

End Class
