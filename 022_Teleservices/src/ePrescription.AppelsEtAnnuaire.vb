Option Compare Text
Option Strict Off

Imports System.IO
Imports System.Threading
Imports Teleservices.ePrescriptionService

''' <summary>
''' The electronic prescription as the prescription screens use it: its identifier and QR code,
''' its sending while the paper is printed, the consultation and search of the patient's
''' prescriptions, and the health directory (annuaire santé) the prescribers and pharmacies are
''' taken from.
''' </summary>
Partial Public Module ePrescription

    ''' <summary>
    ''' Where the sending of the prescription being printed stands (TRAITE = 3: acknowledged).
    ''' </summary>
    Public Enum statutEPrescType
        statutUnknown = 0
        PAS_EP = 1
        EN_COURS = 2
        TRAITE = 3
        ERREUR = 4
    End Enum

    Public statutEPresc As statutEPrescType = statutEPrescType.statutUnknown
    Public identifiantUniqueEPrescription As String = ""
    ''' <summary>
    ''' Number of the prescription row (docu_data) the identifier is written to once acknowledged.
    ''' </summary>
    Public identifiantBase As Integer
    Public ePrescThread As Thread = Nothing
    Public dateDemandeEPresc As Date
    Public dateRequeteEPresc As Date
    Public dateReponseEPresc As Date

    ''' <summary>
    ''' Local data folder of the program; the directory extractions go to its "annuaire" folder.
    ''' </summary>
    Public basePath As String = ""

    ''' <summary>
    ''' The patient's prescriptions last found, and those of the health products kept for the same
    ''' patient (numPatientEnCoursEPrescriptionMed) so that they are not asked for again.
    ''' </summary>
    Public ePrescriptionsPatientEnCours As INFOPRESCRIPTION_SE_ARCONSEPRESCR() = {}
    Public ePrescriptionsPatientEnCoursMed As INFOPRESCRIPTION_SE_ARCONSEPRESCR() = Nothing
    Public numPatientEnCoursEPrescriptionMed As Integer = -1

    ''' <summary>
    ''' The pharmacies of the directory by "name - town" (chargerPharmacies).
    ''' </summary>
    Public listeAdressesPharmacies As Dictionary(Of String, CDAReader.annuaireSante) = Nothing

    Public Delegate Sub chargerEPrescriptionDelegue(ByRef infoPrescription As INFOPRESCRIPTION_SE_ARCONSEPRESCR, ByRef INFOMODIFICATION() As INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF, ByRef INFOEXECUTION() As INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC)

    Public Class TypeExecutant
        Public nomExecutant As String = ""
        Public prenomExecutant As String = ""
        Public rppsExecutant As String = ""
        Public specialiteExecutant As String = ""
    End Class

    ''' <summary>
    ''' A line the pharmacist modified: when, why, by whom, and the medicine given instead.
    ''' </summary>
    Public Class TypeModificationMedicament
        Public dateModification As Date
        Public motif As String = ""
        Public sousMotif As String = ""
        Public note As String = Nothing
        Public executant As TypeExecutant = Nothing
        Public medCip As String = ""
        Public libelle As String = ""
    End Class

    Public Class TypeExecutionMedicament
        Public dateExecution As Date
        Public note As String = Nothing
        Public executant As TypeExecutant = Nothing
        Public libelleMed As String = ""
        Public posologie As String = ""
    End Class

    ''' <summary>
    ''' The 18-character identifier of a prescription made at d: its date and time to the
    ''' millisecond (yyyyMMddHHmmssfff) and a Luhn check digit.
    ''' </summary>
    Public Function creerIdentifiantUniquePrescription(ByVal d As Date) As String
        Dim chiffres As String = d.ToString("yyyyMMddHHmmssfff")
        Dim somme As Integer = 0
        For i As Integer = 0 To chiffres.Length - 1
            Dim c As Integer = Val(chiffres.Chars(chiffres.Length - 1 - i))
            If i Mod 2 = 0 Then c = If(c * 2 > 9, c * 2 - 9, c * 2)
            somme += c
        Next
        Return chiffres & ((10 - somme Mod 10) Mod 10).ToString()
    End Function

    ''' <summary>
    ''' The date an identifier was made at; Date.MinValue when it was not made by
    ''' creerIdentifiantUniquePrescription.
    ''' </summary>
    Public Function getDateDeIdentifiantEPrescription(ByVal identifiant As String) As Date
        Dim d As Date
        If identifiant IsNot Nothing AndAlso identifiant.Length = 18 AndAlso Date.TryParseExact(Left(identifiant, 17), "yyyyMMddHHmmssfff", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
        Return Date.MinValue
    End Function

    ''' <summary>
    ''' The text of the QR code printed on the prescription, as the pharmacy's reader takes it
    ''' (frmLectQrCode): version 2, the identifier, the patient's names on 90 characters and the
    ''' birth date (aaaa-mm-jj).
    ''' </summary>
    Public Function creerQrCodeEPrescription(ByVal identifiant As String, ByVal nom As String, ByVal prenom As String, ByVal dateNaissance As String) As String
        Return "{""S"":{""V"":2,""ID"":""" & identifiant & """,""N"":""" & nomQrCode(nom) & """,""P"":""" & nomQrCode(prenom) & """,""D"":""" & dateNaissance & """}}"
    End Function

    ''' <summary>
    ''' A name as the reader takes it: letters, digits, spaces and hyphens (any other sign becomes a
    ''' space), on at least 90 characters.
    ''' </summary>
    Private Function nomQrCode(ByVal nom As String) As String
        Return Text.RegularExpressions.Regex.Replace(If(nom, ""), "[^\p{L}\p{Nd} \-]", " ").PadRight(90)
    End Function

    ''' <summary>
    ''' A client of the service with the contexts of a call, the CPS card giving the assertion and
    ''' the patient's card (when read) the BAM context; Nothing when the card cannot be used.
    ''' </summary>
    Private Function clientEPrescription(ByRef ctx As ContexteLPS, ByRef bam As ContexteBAM) As ePrescriptionPortTypeClient
        If structures_publiques_cartevitale.vitale_presente Then initialiserServiceDeStructure(initialiserStructureTeleservice(structures_publiques_cartevitale.benec, True))
        Dim client As New ePrescriptionPortTypeClient()
        If Not common_service_initialization(client.Endpoint, False, identifiant_Type & cle_Identifiant_Type, code_specialite, type_Id_National & id_National, numserie.TrimStart("0"c).PadLeft(12, "0"c), compteur, G_resCPS, G_resVitale, "", False) Then Return Nothing
        If encoursagrement = 1 Or carte_de_test Then
            ctx = createContexteLPS(type_Id_National & id_National, "TELTAREX", "LTS07NF19AW0", "9.02")
        Else
            ctx = createContexteLPS(type_Id_National & id_National, "TELTAREX", "LTS07NF19EW1", "9.04")
        End If
        bam = Create_Bam(type_Id_National & id_National, False)
        Return client
    End Function

    ''' <summary>
    ''' Sends the prescription in the background while it is printed: EN_COURS, then TRAITE once
    ''' the service acknowledged it, ERREUR otherwise (the printing waits for it, see
    ''' basImprimante).
    ''' </summary>
    Public Sub AppelerCreerEPrescription(ByVal dateDemande As Date, ByVal frm As Form, ByVal requete As SE_CREEREPRESCR_SE_CREEREPRESCR)
        dateDemandeEPresc = dateDemande
        identifiantUniqueEPrescription = requete.PRESCRIPTION(0).Numero
        statutEPresc = statutEPrescType.EN_COURS
        ePrescThread = New Thread(Sub() creerEPrescriptionThread(requete))
        ePrescThread.IsBackground = True
        ePrescThread.Start()
    End Sub

    Private Sub creerEPrescriptionThread(ByVal requete As SE_CREEREPRESCR_SE_CREEREPRESCR)
        Try
            Dim ctx As ContexteLPS = Nothing, bam As ContexteBAM = Nothing
            Dim client = clientEPrescription(ctx, bam)
            If client Is Nothing Then
                statutEPresc = statutEPrescType.ERREUR
                logEPrescription("Carte CPS inutilisable", requete.PRESCRIPTION(0).Type, "creer", "PR_CPS")
                Exit Sub
            End If
            dateRequeteEPresc = Date.Now
            client.creerEPrescription(New creerEPrescriptionRequest With {.ContexteLPS = ctx, .ContexteBAM = bam, .MessageID = createMessageID(), .SE_CREEREPRESCR = requete})
            dateReponseEPresc = Date.Now
            statutEPresc = statutEPrescType.TRAITE
        Catch ex As ThreadAbortException
        Catch ex As Exception
            statutEPresc = statutEPrescType.ERREUR
            logEPrescription(ex.Message, requete.PRESCRIPTION(0).Type, "creer", "PR_ERR")
        End Try
    End Sub

    ''' <summary>
    ''' The prescriptions of the given type of the patient whose card was read; Nothing when the
    ''' service could not be asked.
    ''' </summary>
    Public Function rechercherEPrescriptions(ByVal typePrescription As String) As INFOPRESCRIPTION_SE_ARCONSEPRESCR()
        Try
            Dim ctx As ContexteLPS = Nothing, bam As ContexteBAM = Nothing
            Dim client = clientEPrescription(ctx, bam)
            If client Is Nothing Then Return Nothing
            Dim rep = client.rechercherEPrescriptions(New rechercherEPrescriptionsRequest With {.ContexteLPS = ctx, .ContexteBAM = bam, .MessageID = createMessageID(), .Type = typePrescription})
            Return If(rep.INFOPRESCRIPTION, New INFOPRESCRIPTION_SE_ARCONSEPRESCR() {})
        Catch ex As Exception
            logEPrescription(ex.Message, typePrescription, "rechercher", "PR_ERR")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Looks for the patient's prescriptions of that type in the background; once found they are
    ''' added to the list of old prescriptions of the form (its ajouterEPrescriptionOrdoAnc).
    ''' </summary>
    Public Sub AppelerRechercheEPrescription(ByVal frm As Form, ByVal typePrescription As String)
        Dim t As New Thread(Sub()
                                Dim liste = rechercherEPrescriptions(typePrescription)
                                If liste Is Nothing Then Exit Sub
                                ePrescriptionsPatientEnCours = liste
                                If typePrescription = "PRODUITS_SANTE" Then ePrescriptionsPatientEnCoursMed = liste
                                If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
                                frm.BeginInvoke(Sub()
                                                    Try
                                                        CallByName(frm, "ajouterEPrescriptionOrdoAnc", CallType.Method)
                                                    Catch ex As Exception
                                                        interneTeleservice.Log("ePrescription : " & ex.Message)
                                                    End Try
                                                End Sub)
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    ''' <summary>
    ''' Asks the service for a prescription with what the pharmacists did of it, and hands it to
    ''' methode; False (and a message) when the service could not give it.
    ''' </summary>
    Public Function ouvrirEPrescription(ByVal numero As String, ByVal methode As chargerEPrescriptionDelegue) As Boolean
        Try
            Dim ctx As ContexteLPS = Nothing, bam As ContexteBAM = Nothing
            Dim client = clientEPrescription(ctx, bam)
            If client Is Nothing Then Return False
            Dim rep = client.consulterEPrescription(New consulterEPrescriptionRequest With {.ContexteLPS = ctx, .ContexteBAM = bam, .MessageID = createMessageID(), .Numero = numero})
            If rep.INFOPRESCRIPTION Is Nothing Then Return False
            Dim modifications = If(rep.INFOMODIFICATION, New INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF() {})
            Dim executions = If(rep.INFOEXECUTION, New INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC() {})
            If methode IsNot Nothing Then methode(rep.INFOPRESCRIPTION, modifications, executions)
            Return True
        Catch ex As Exception
            logEPrescription(ex.Message, "", "consulter", "PR_ERR")
            MsgBox("ePrescription " & numero & " : " & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function

    ' ---- Health directory: the extractions of the annuaire santé (pipe-separated, one header line)

    Private Function dossierAnnuaire() As String
        Return Path.Combine(basePath, "annuaire")
    End Function

    ''' <summary>
    ''' Downloads the directory extractions (practitioners, MSSanté boxes) into the annuaire folder,
    ''' replacing the previous ones. False when one could not be had.
    ''' </summary>
    Public Function chargerFichierAnnuaire(Optional ByVal afficherMessage As Boolean = True) As Boolean
        Try
            Directory.CreateDirectory(dossierAnnuaire())
            For Each extraction As String In {"PS_LibreAcces", "Extraction_Correspondance_MSSante"}
                Using web As New Net.WebClient()
                    Dim contenu() As Byte = web.DownloadData(ServiceCommon.adresseService("https://service.annuaire.sante.fr/annuaire-sante-webservices/V300/services/extraction/" & extraction))
                    For Each ancien As String In Directory.GetFiles(dossierAnnuaire(), extraction & "*.txt")
                        File.Delete(ancien)
                    Next
                    Using archive As New Compression.ZipArchive(New MemoryStream(contenu))
                        For Each entree As Compression.ZipArchiveEntry In archive.Entries
                            Using source = entree.Open(), cible = File.Create(Path.Combine(dossierAnnuaire(), entree.Name))
                                source.CopyTo(cible)
                            End Using
                        Next
                    End Using
                End Using
            Next
            If afficherMessage Then MsgBox("Annuaire santé mis à jour", MsgBoxStyle.Information)
            Return True
        Catch ex As Exception
            interneTeleservice.Log("chargerFichierAnnuaire : " & ex.Message)
            If afficherMessage Then MsgBox("Mise à jour de l'annuaire santé impossible : " & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The rows of an extraction whose line holds filtre (all when filtre is ""), each as its
    ''' values by column name.
    ''' </summary>
    Friend Iterator Function lireAnnuaire(ByVal extraction As String, ByVal filtre As String) As IEnumerable(Of Dictionary(Of String, String))
        If Not Directory.Exists(dossierAnnuaire()) Then Return
        For Each fichier As String In Directory.GetFiles(dossierAnnuaire(), extraction & "*.txt")
            Using lecteur As New StreamReader(fichier, Text.Encoding.UTF8)
                Dim entetes() As String = lecteur.ReadLine().Split("|"c)
                Dim ligne As String = lecteur.ReadLine()
                While ligne IsNot Nothing
                    If filtre.Length = 0 OrElse ligne.IndexOf(filtre, StringComparison.OrdinalIgnoreCase) >= 0 Then
                        Dim valeurs() As String = ligne.Split("|"c)
                        Dim rangee As New Dictionary(Of String, String)
                        For i As Integer = 0 To Math.Min(entetes.Length, valeurs.Length) - 1
                            rangee(Trim(entetes(i))) = Trim(valeurs(i))
                        Next
                        Yield rangee
                    End If
                    ligne = lecteur.ReadLine()
                End While
            End Using
        Next
    End Function

    ''' <summary>
    ''' The value of the first column whose name starts with debut ("" when none).
    ''' </summary>
    Friend Function champ(ByVal rangee As Dictionary(Of String, String), ByVal debut As String) As String
        For Each c In rangee
            If c.Key.StartsWith(debut, StringComparison.OrdinalIgnoreCase) Then Return c.Value
        Next
        Return ""
    End Function

    Friend Function versAnnuaireSante(ByVal r As Dictionary(Of String, String)) As CDAReader.annuaireSante
        Return New CDAReader.annuaireSante With {
            .IdentificationNationalePP = champ(r, "Identification nationale PP"),
            .nom = champ(r, "Nom d'exercice"), .prenom = champ(r, "Prénom d'exercice"),
            .raisonSociale = champ(r, "Raison sociale site"), .siret = champ(r, "Numéro SIRET site"),
            .adresse = Trim(champ(r, "Numéro Voie") & " " & champ(r, "Libellé type de voie") & " " & champ(r, "Libellé Voie")),
            .cp = champ(r, "Code postal"), .ville = champ(r, "Libellé commune"),
            .tel = champ(r, "Téléphone (coord"), .tel2 = champ(r, "Téléphone 2"), .telecopie = champ(r, "Télécopie"),
            .mail = champ(r, "Adresse e-mail"), .mailMsSante = champ(r, "Adresse BAL")}
    End Function

    ''' <summary>
    ''' True when the row is the practitioner ident (RPPS, or its national identifier "8" + RPPS).
    ''' </summary>
    Friend Function estPraticien(ByVal r As Dictionary(Of String, String), ByVal ident As String) As Boolean
        Return ident.Length > 0 AndAlso (champ(r, "Identification nationale PP") = ident OrElse champ(r, "Identifiant PP") = ident)
    End Function

    ''' <summary>
    ''' The practitioner of the directory with that identifier, with his first MSSanté box;
    ''' Nothing when unknown.
    ''' </summary>
    Public Function getInfosPSIdent(ByVal ident As String) As CDAReader.annuaireSante
        ident = Trim(ident)
        If ident.Length = 0 Then Return Nothing
        For Each r In lireAnnuaire("PS_LibreAcces_Personne_activite", "|" & ident & "|")
            If estPraticien(r, ident) Then
                Dim infos As CDAReader.annuaireSante = versAnnuaireSante(r)
                Dim boites = accesMSSante.rechercherMailsMedecinParId(ident)
                If boites.Count > 0 Then infos.mailMsSante = boites(0).mailMsSante
                Return infos
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The practitioners whose name (and first name) start with those given, at most 500.
    ''' </summary>
    Public Function rechercherAnnuaire(ByVal nom As String, ByVal prenom As String) As List(Of CDAReader.annuaireSante)
        Dim liste As New List(Of CDAReader.annuaireSante)
        For Each r In lireAnnuaire("PS_LibreAcces_Personne_activite", Trim(nom))
            If champ(r, "Nom d'exercice").StartsWith(Trim(nom), StringComparison.OrdinalIgnoreCase) AndAlso champ(r, "Prénom d'exercice").StartsWith(Trim(prenom), StringComparison.OrdinalIgnoreCase) Then
                liste.Add(versAnnuaireSante(r))
                If liste.Count >= 500 Then Exit For
            End If
        Next
        Return liste
    End Function

    ''' <summary>
    ''' The pharmacies of the directory by "name - town"; Nothing when the directory is not there.
    ''' </summary>
    Public Function chargerPharmacies() As Dictionary(Of String, CDAReader.annuaireSante)
        Dim liste As New Dictionary(Of String, CDAReader.annuaireSante)
        For Each r In lireAnnuaire("PS_LibreAcces_Personne_activite", "Pharmacien")
            Dim p As CDAReader.annuaireSante = versAnnuaireSante(r)
            If champ(r, "Libellé profession") = "Pharmacien" AndAlso p.raisonSociale.Length > 0 AndAlso Not liste.ContainsKey(p.raisonSociale & " - " & p.ville) Then liste.Add(p.raisonSociale & " - " & p.ville, p)
        Next
        Return If(liste.Count = 0, Nothing, liste)
    End Function

End Module
