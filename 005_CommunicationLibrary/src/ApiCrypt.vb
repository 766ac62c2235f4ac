' Wraps a native decryption DLL and a POP3 mailbox reader, with the text comparisons in this file
' made case-insensitive by Option Compare Text. Connection settings are held in private fields,
' which lecture_param_ini fills from the shared INI file and enregistre_param_ini writes back.
' ctrl_parametres reloads those settings and checks connectivity. reception_messages then opens a
' progressionReception window, runs reception_messages_loc on a background thread and pumps UI
' events until the thread ends. The worker walks the mailbox, decrypts bodies that contain
' "APICRYPT" through APICdecrypter2, and saves decrypted text containing "*LAB*" as a results
' file. It updates the window only through delegates passed to pr.Invoke.
Option Compare Text

Imports System.Drawing
Imports System.IO
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms
Imports OpenPop.Pop3
Imports Teleservices.Structures_publiques_services
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class ApiCrypt

    ' Encapsulation de la DLL de decryptage APICRYPT et reception des messages par POP3

    Private Const sUnlockCodeMail As String = "YOUR_UNLOCK_CODE"

    ' Recupere l'etat de la connexion internet
    Private Declare Function GetTickCount Lib "kernel32.dll" () As Integer

    ''' <summary>
    ''' Returns nonzero when the machine reports a connection. ctrl_parametres passes an empty name
    ''' buffer with length 0, so only the result is used and flags is ignored.
    ''' </summary>
    Private Declare Function InternetGetConnectedStateEx Lib "wininet.dll" (ByRef lpSFlags As Integer, ByVal lpszConnectionName As String, ByVal dwNameLen As Integer, ByVal dwReserved As Integer) As Integer

    ' Declaration de l'API de decryptage 
    Private Declare Function APICdecrypter2 Lib "dllapi.dll" (ByVal FileName As String, ByVal KeyFolderPath As String, ByVal verbose As Integer) As Integer

    'Renvoie l'adresse email de l'emetteur
    Public ReadOnly Property EMail() As String
        Get
            Return m_varEmail
        End Get
    End Property
    'Renvoie le user_name (pour la connexion au serveur Pop3)
    Public ReadOnly Property User_name() As String
        Get
            Return m_varUser_name
        End Get
    End Property
    'Renvoie le Mot_de_passe (pour la connexion au serveur Pop3)
    Public ReadOnly Property Mot_de_passe() As String
        Get
            Return m_varMot_de_passe
        End Get
    End Property
    'Renvoie le chemin du serveur Pop3
    Public ReadOnly Property Serveur_pop() As String
        Get
            Return m_varServeur_pop
        End Get
    End Property
    'Renvoie le chemin du serveur Smtp
    Public ReadOnly Property Serveur_smtp() As String
        Get
            Return m_varServeur_smtp
        End Get
    End Property
    'Renvoie le chemin du repertoire d'appel apicrypt
    Public ReadOnly Property Chemin_apicrypt() As String
        Get
            Return m_varChemin_apicrypt
        End Get
    End Property

    ' Attributs lies aux proprietes
    Private m_varEmail As String
    ''' <summary>
    ''' These fields are written only by maj_attributs and lecture_param_ini. The properties above
    ''' expose them read-only, and reception_messages_loc reads them from its worker thread.
    ''' </summary>
    Private m_varUser_name As String
    Private m_varMot_de_passe As String
    Private m_varServeur_pop As String
    Private m_varServeur_smtp As String
    Private m_varChemin_apicrypt As String

    ''' <summary>
    ''' Used when the INI key chemin_apicrypt is empty. decrypter_fichier appends "\" to whichever
    ''' path is in effect, giving for example "c:\apicrypt\" as the key folder.
    ''' </summary>
    Private Const sCheminAPICryptDefaut As String = "c:\apicrypt"

    Private TypErr As Integer

    ' Codes retour de l'API de decryptage
    Private Const kNoErr As Integer = 0
    ''' <summary>
    ''' These are compared with the result of APICdecrypter2. Some names share a value (-4, -11 and
    ''' -12 each appear twice), so only the number decides which Case in decrypter_fichier matches.
    ''' </summary>
    Private Const kFNFErr As Integer = -43
    Private Const kFileClosed As Integer = -2
    Private Const kCRCErr As Integer = -3
    Private Const kPbErr As Integer = -4
    Private Const kFrameTooShort As Integer = -4
    Private Const KeyNotFoundErr As Integer = -5
    Private Const kBadKeyHeader As Integer = -6
    Private Const kMemErr As Integer = -7
    Private Const kOffsetOutOfRangeErr As Integer = -8
    Private Const kFrameTooLong As Integer = -9
    Private Const kAttachmentToBig As Integer = -10
    Private Const kHdlNil As Integer = -11
    Private Const kEncapsulationFailed As Integer = -12
    Private Const kOtherErr As Integer = -1
    Private Const kNonApicryptedAttachement As Integer = -11
    Private Const kDEJATRANSITE As Integer = -12
    Private Const kErrFileCantBeCreated As Integer = -13
    Private Const kErrLZOCompress As Integer = -14
    Private Const kErrLZOInit As Integer = -15
    Private Const kFormatNonDisponible As Integer = -16

    ' Fenetre de progression et methodes de rappel
    Private pr As progressionReception
    Private incrementeMethode As BasicCallbackMethode
    Private erreurMethode As StringCallbackMethode
    Private initProgressMethode As IntCallbackMethode

    'Mis a jours les attributs
    Sub maj_attributs(ByRef EMail As String, ByRef User_name As String, ByRef Mot_de_passe As String, ByRef Serveur_pop As String, ByRef Serveur_smtp As String, ByRef Chemin_apicrypt As String)
        ' The arguments are only read, although they are passed ByRef. Nothing is persisted, and
        ' ctrl_parametres reloads every field from the INI file, so these values are lost unless
        ' enregistre_param_ini runs first.
        m_varEmail = EMail
        m_varUser_name = User_name
        m_varMot_de_passe = Mot_de_passe
        m_varServeur_pop = Serveur_pop
        m_varServeur_smtp = Serveur_smtp
        m_varChemin_apicrypt = Chemin_apicrypt
    End Sub

    'Controle que tous les parametres sont renseignes et que la connexion internet est active
    Public Function ctrl_parametres() As Boolean
        ' Returns True only when all six settings are non-empty and InternetGetConnectedStateEx
        ' returns nonzero; the Integer result converts to Boolean, so any nonzero value counts.
        ' When a setting is missing, a message box is shown and False is returned without any
        ' connectivity check.
        Dim retConnexion As Boolean
        retConnexion = False
        lecture_param_ini()

        ' After lecture_param_ini, m_varChemin_apicrypt always holds at least the default path, so
        ' in practice only the other five settings can fail this test.
        If m_varEmail <> "" And m_varUser_name <> "" And m_varMot_de_passe <> "" And m_varServeur_pop <> "" And m_varServeur_smtp <> "" And m_varChemin_apicrypt <> "" Then

            ' Connexion
            Dim flags As Integer
            Dim strConnectionName As String = ""
            retConnexion = InternetGetConnectedStateEx(flags, strConnectionName, 0, 0)

        Else
            MsgBox("Vous n'avez pas renseigné tous les paramètres de connexion !", MsgBoxStyle.Critical)
        End If

        Return retConnexion

    End Function

    'Lecture des paramètres dans le fichier de config commun
    Sub lecture_param_ini()

        ' Each key is read from the APICRYPT section of the file at cheminMainIni, replacing
        ' whatever maj_attributs set earlier.
        m_varEmail = GetIni("APICRYPT", "email", cheminMainIni)
        m_varUser_name = GetIni("APICRYPT", "user_name", cheminMainIni)
        m_varMot_de_passe = GetIni("APICRYPT", "mot_de_passe", cheminMainIni)
        m_varServeur_pop = GetIni("APICRYPT", "serveur_pop", cheminMainIni)
        m_varServeur_smtp = GetIni("APICRYPT", "serveur_smtp", cheminMainIni)
        m_varChemin_apicrypt = GetIni("APICRYPT", "chemin_apicrypt", cheminMainIni)

        ' Only the APICRYPT path gets a fallback. Any other key left empty stays empty, which
        ' makes ctrl_parametres refuse to connect.
        If m_varChemin_apicrypt = "" Then
            m_varChemin_apicrypt = sCheminAPICryptDefaut
        End If

    End Sub

    'Enregistre les paramètres dans le fichier de config commun
    Sub enregistre_param_ini()

        ' The key names must match those in lecture_param_ini so that saved values round-trip. The
        ' password is written as it is held in the field.
        AddToINI("APICRYPT", "email", m_varEmail, cheminMainIni)
        AddToINI("APICRYPT", "user_name", m_varUser_name, cheminMainIni)
        AddToINI("APICRYPT", "mot_de_passe", m_varMot_de_passe, cheminMainIni)
        AddToINI("APICRYPT", "serveur_pop", m_varServeur_pop, cheminMainIni)
        AddToINI("APICRYPT", "serveur_smtp", m_varServeur_smtp, cheminMainIni)
        AddToINI("APICRYPT", "chemin_apicrypt", m_varChemin_apicrypt, cheminMainIni)

    End Sub

    ' Validation du certificat du serveur
    Function ValidateServerCertificate(sender As Object, certificate As X509Certificate, chain As X509Chain, sslPolicyErrors As SslPolicyErrors) As Boolean
        ' This is the certificate callback given to Pop3Client.Connect. Any reported SSL policy
        ' error rejects the server, so Connect throws into the outer Catch of
        ' reception_messages_loc.
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    Public Sub initProgress(ByVal param As Integer)
        ' Receives the mailbox message count. With zero messages, Maximum becomes 0 and no step
        ' follows.
        pr.ProgressBar1.Maximum = param
    End Sub

    Public Sub incrementeProgress()
        ' Step is set to 1 in reception_messages. The third of ten messages therefore shows
        ' "Chargement Message 3 / 10".
        pr.ProgressBar1.PerformStep()
        pr.LblProgress.Text = " Chargement Message " & pr.ProgressBar1.Value & " / " & pr.ProgressBar1.Maximum
    End Sub

    Public Sub afficheErreur(ByVal param As String)
        ' Switches the window into error mode. The visible btAnnuler, relabelled "OK", is the
        ' signal reception_messages checks after the worker ends, so it leaves the window open
        ' until the user closes it.
        pr.PictureBox1.Visible = False
        pr.ProgressBar1.Enabled = False
        pr.Top = 100
        pr.LblProgress.ForeColor = Color.Red
        pr.LblProgress.Text = param
        pr.btAnnuler.Visible = True
        pr.btAnnuler.Text = "OK"
    End Sub

    ''' <summary>
    ''' These signatures match initProgress and afficheErreur so that pr.Invoke can marshal those
    ''' calls with their argument onto the window's thread.
    ''' </summary>
    Public Delegate Sub IntCallbackMethode(ByVal param As Integer)
    Public Delegate Sub StringCallbackMethode(ByVal param As String)


    ''' <summary>
    ''' Decodes each 4-character group into 3 characters, keeping 3 minus the number of "=" signs.
    ''' For "TWE=" the value is 19*262144 + 22*4096 + 4*64 + 0 = 5071104, which is hex 4D6100,
    ''' giving "Ma" (2 kept). Because the parameter is ByRef, the caller's string loses its line
    ''' breaks, tabs and spaces.
    ''' </summary>
    Private Function Base64Decode(ByRef base64String As String)
        Dim double1 As Double
        Dim str_res As String = ""
        Dim int_ptr As Double
        Dim object1 As Object
        Dim object2 As Object
        Dim bs64 As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(1)
        Dim str_tmp As String = ""
        Dim str_out As String = ""
        On Error GoTo Erreur

        base64String = Replace(base64String, vbCrLf, "")
        base64String = Replace(base64String, vbTab, "")
        base64String = Replace(base64String, " ", "")

        double1 = Len(base64String)

        ' Lengths that are not multiples of 4 are rejected before any decoding, returning an empty
        ' string.
        If double1 Mod 4 <> 0 Then
            Return ""
        End If

        Dim byt_count As Byte
        Dim hex_num As Byte
        Dim int_time As Double
        Dim The_Lines() As String
        ' ReDim with n as the bound gives indices 0..n. UBound therefore returns n, and the loop
        ' to int_i - 1 visits exactly the n groups.
        ReDim The_Lines(double1 / 4)
        Dim int_i As Integer
        Dim int_j As Integer
        Dim int_time1 As Integer

        'assigne les valeur au tableau string
        For int_j = 0 To (double1 / 4) - 1
            The_Lines(int_j) = Mid(base64String, (int_j * 4) + 1, 4)
        Next int_j

        'trouve la taille du tableau
        int_i = UBound(The_Lines)

        For int_ptr = 0 To (int_i - 1)
            object1 = 3
            object2 = 0

            For byt_count = 0 To 3

                bs64.Value = Mid(The_Lines(int_ptr), byt_count + 1, 1)

                If bs64.Value = "=" Then
                    object1 = object1 - 1
                    hex_num = 0
                Else
                    ' Binary comparison is needed because Option Compare Text would match
                    ' lowercase letters at uppercase positions. A character outside the alphabet
                    ' yields -1, which overflows the Byte, and On Error then returns "".
                    hex_num = InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", bs64.Value, CompareMethod.Binary) - 1
                End If
                object2 = ((64 * object2) + hex_num)
            Next byt_count

            object2 = Hex(object2)
            ' Pads to six hex digits so that the three Mid calls each take one byte. For example,
            ' "ABCD" becomes "00ABCD".
            object2 = New String("0"c, 6 - Len(object2)) & object2

            ' Whenever a conversion step takes more than 1 ms, the pending text is moved to
            ' str_out and DoEvents lets the UI respond. The final concatenation of str_res,
            ' str_out and str_tmp keeps the output in its original order, whatever flushes
            ' happened.
            int_time = GetTickCount()

            str_tmp = str_tmp & Left(Chr(CByte("&H" & Mid(object2, 1, 2))) & Chr(CByte("&H" & Mid(object2, 3, 2))) & Chr(CByte("&H" & Mid(object2, 5, 2))), object1)

            If GetTickCount() - int_time > 1 Then

                int_time1 = GetTickCount()

                str_out = str_out & str_tmp
                If GetTickCount() - int_time1 > 1 Then
                    str_res = str_res & str_out
                    str_out = ""
                End If

                str_tmp = ""
                System.Windows.Forms.Application.DoEvents()
            End If
        Next int_ptr

        Return str_res & str_out & str_tmp

Erreur:
        Return ""

    End Function


    ' ------------------------------------------------------------------------------
    ' Decrypte le fichier
    ' ------------------------------------------------------------------------------
    Private Function decrypter_fichier(ByRef sNomfichier As String, ByRef sDataFile As String) As Boolean
        ' Returns True only when a file name is given and APICdecrypter2 returns 0. Otherwise it
        ' shows the text for the returned code and returns False. reception_messages_loc then
        ' reads the DLL's output from the same path plus ".txt".
        Dim bRet As Boolean
        Dim iRetour_api As Int32
        Dim msgerreur As String = ""

        bRet = False
        If sNomfichier <> "" Then

            iRetour_api = APICdecrypter2(sNomfichier, m_varChemin_apicrypt & "\", 0)
            bRet = iRetour_api = kNoErr

            If Not bRet Then
                ' The match is made on the numeric code. For example, -11 shows the null-handle
                ' text, whichever constant name produced that value.
                Select Case iRetour_api
                    Case kFrameTooShort
                        msgerreur = "Erreur de décryptage : un paquet est inférieur à la taille minimum."
                    Case KeyNotFoundErr
                        msgerreur = "Erreur de décryptage : clé introuvable."
                    Case kBadKeyHeader
                        msgerreur = "Entête de clé corrompue."
                    Case kMemErr
                        msgerreur = "Problème de mémoire ou de clé en lecture seule."
                    Case kOffsetOutOfRangeErr
                        msgerreur = "Offset de la clé en dehors de la plage."
                    Case kFrameTooLong
                        msgerreur = "Erreur de décryptage : Paquet supérieur à la taille maximum."
                    Case kAttachmentToBig
                        msgerreur = "La pièce jointe dépasse la taille maximum pour être traitée."
                    Case kNonApicryptedAttachement
                        msgerreur = "Handle à décrypter null."
                    Case kEncapsulationFailed
                        msgerreur = "L'encapsulation d'une pièce jointe en format transport apicrypt a échouée."
                    Case kOtherErr
                        msgerreur = "Erreur indéterminée."
                    Case kErrFileCantBeCreated
                        msgerreur = "Impossible de créer le fichier : Tentative de ré adressage d'un email crypté reçu."
                    Case kErrLZOCompress
                        msgerreur = "Erreur de compression."
                    Case kErrLZOInit
                        msgerreur = "Erreur d'initialisation du systeme de compression."
                    Case kFormatNonDisponible
                        msgerreur = "Un format n'est pas actif dans les sources apicrypt utilisés."
                End Select
                bRet = False
                MsgBox(msgerreur, MsgBoxStyle.Critical)
            End If

        End If
        decrypter_fichier = bRet
    End Function


    ' ------------------------------------------------------------------------------
    ' Cree le fichier FileName contenant le texte textCrypt
    ' ------------------------------------------------------------------------------
    Private Sub CreateFile(ByVal textCrypt As String, ByVal FileName As String)
        ' Arguments
        '	textCrypt: string   texte a ecrire dans le fichier
        '	FileName : string   nom du fichier
        Dim iNFich As Int16

        ' FreeFile returns an unused VB file number. Output mode creates or truncates the file,
        ' and PrintLine adds a line end after textCrypt.
        iNFich = FreeFile()
        FileOpen(iNFich, FileName, OpenMode.Output)
        PrintLine(iNFich, textCrypt)
        FileClose(iNFich)
    End Sub

    ' ------------------------------------------------------------------------------
    ' Retourne le contenu du fichier FileName
    ' ------------------------------------------------------------------------------
    Private Function LectureFile(ByVal FileName As String) As String
        ' Argument
        '	FileName : string nom du fichier

        Dim sRetour As String = ""
        Dim iNFich As Int16
        iNFich = FreeFile()
        ' Opening a missing file throws. In reception_messages_loc, that lands in the per-message
        ' Catch, so the remaining messages are still processed.
        FileOpen(iNFich, FileName, OpenMode.Input)
        ' Reads one character at a time until EOF. An empty file returns "".
        While Not EOF(iNFich)
            sRetour = sRetour & InputString(iNFich, 1)
        End While
        FileClose(iNFich)

        Return sRetour
    End Function

    'Affiche la progression et lance la reception des messages dans un thread
    Public Function reception_messages() As Boolean

        ' The delegates and the window must exist before the thread starts, because the worker
        ' immediately calls pr.Invoke with them.
        incrementeMethode = AddressOf Me.incrementeProgress
        initProgressMethode = AddressOf Me.initProgress
        erreurMethode = AddressOf Me.afficheErreur

        pr = New progressionReception
        pr.LblTitre.Text = "Récupération des résultats API Crypt en cours . . . ."

        pr.LblProgress.Text = "Connection au Serveur Pop"

        pr.StartPosition = FormStartPosition.CenterScreen
        pr.Show()
        System.Windows.Forms.Application.DoEvents()

        pr.ProgressBar1.Step = 1

        ' The thread is stored in the shared transfertsThread field. Marking it as a background
        ' thread keeps it from holding the process open.
        Teleservices.accesMSSante.transfertsThread = New Threading.Thread(AddressOf Me.reception_messages_loc)
        Teleservices.accesMSSante.transfertsThread.IsBackground = True
        Teleservices.accesMSSante.transfertsThread.Start()

        ' This loop keeps pumping messages while the worker runs. pr.Invoke blocks until this UI
        ' thread processes the call, so a plain Join here would stop the worker at its first
        ' Invoke.
        While Teleservices.accesMSSante.transfertsThread.IsAlive
            System.Windows.Forms.Application.DoEvents()
        End While

        ' A hidden btAnnuler means afficheErreur never ran, so the window closes at once.
        ' Otherwise the window stays up and is polled every 100 ms until the user closes it and it
        ' is disposed.
        If Not pr.btAnnuler.Visible Then
            pr.Close()
        Else
            While Not pr.IsDisposed
                Threading.Thread.Sleep(100)
                System.Windows.Forms.Application.DoEvents()
            End While
        End If


    End Function

    'Recupere les messages du serveur Pop, decrypte les resultats APICRYPT et les enregistre
    Public Function reception_messages_loc() As Boolean

        Dim NumMessage As Short
        Dim nb_message As Short

        Dim retour_apicrypt As Boolean

        Dim email_destinataire As String
        Dim email_cc As String

        Dim sujet As String
        Dim message As String
        Dim fichier_apicrypt As String


        Dim fichier_resultat As String
        Dim datedepot As String

        Dim InReplyToRef As String

        Dim ContentType As String
        Dim ContentDescription As String
        Dim Expediteur As String

        Dim ServPOP As OpenPop.Pop3.Pop3Client = Nothing

        Try
            ' An empty server name returns before any connection attempt, and the window then
            ' closes normally.
            If Serveur_pop.Length = 0 Then
                Return False
            End If

            Dim Msg As OpenPop.Mime.Message
            ServPOP = New Pop3Client()

            ' Uses implicit SSL on port 995 with 60-second send and receive timeouts, and
            ' validates the certificate with ValidateServerCertificate.
            ServPOP.Connect(Serveur_pop, 995, True, 60000, 60000, AddressOf ValidateServerCertificate)

            ServPOP.Authenticate(m_varUser_name, Mot_de_passe, OpenPop.Pop3.AuthenticationMethod.Auto)

            'Compte le nombre de messages sur le serveur
            nb_message = ServPOP.GetMessageCount()
            ' The progress maximum is set before the loop so that each PerformStep has a defined
            ' range.
            pr.Invoke(initProgressMethode, CInt(nb_message))

            MsgBox("nb_message = " & nb_message)
            If nb_message = 0 Then
                MsgBox("Aucun message reçu dans votre boite aux lettres.", MsgBoxStyle.Exclamation)
            End If

            'Lit un par un les messages sur le serveur
            For NumMessage = 1 To nb_message
                ' The step comes before the message is read, so the label shows the message
                ' currently being loaded. Message numbers are 1-based.
                pr.Invoke(incrementeMethode)
                Try
                    Dim os As OpenPop.Mime.Header.MessageHeader = ServPOP.GetMessageHeaders(NumMessage)
                    Msg = ServPOP.GetMessage(NumMessage)
                    sujet = os.Subject
                    Expediteur = os.From.Address
                    ' Only the first To, Cc and In-Reply-To entries are kept. Absent entries
                    ' become empty strings.
                    If os.To.Count > 0 Then
                        email_destinataire = os.To(0).Address
                    Else
                        email_destinataire = ""
                    End If
                    If os.Cc.Count > 0 Then
                        email_cc = os.Cc(0).Address
                    Else
                        email_cc = ""
                    End If
                    datedepot = os.Date
                    If os.InReplyTo.Count > 0 Then
                        InReplyToRef = os.InReplyTo.Item(0)
                    Else
                        InReplyToRef = ""
                    End If
                    ContentType = os.ContentType.ToString
                    ContentDescription = os.ContentDescription

                    ' When the top-level part has no body, the whole raw message is decoded as
                    ' UTF-8 instead. In that case the marker search covers the headers and every
                    ' part.
                    If Msg.MessagePart.Body Is Nothing Then
                        message = System.Text.Encoding.UTF8.GetString(ServPOP.GetMessageAsBytes(NumMessage))
                    Else
                        message = System.Text.Encoding.UTF8.GetString(Msg.MessagePart.Body)
                    End If

                    'Si c'est un résultat d'APICRYPT
                    If InStr(1, message, "APICRYPT", vbTextCompare) > 0 Then
                        ' The temporary file sits next to the main INI file. The DLL's decrypted
                        ' output is expected at the same name plus ".txt".
                        fichier_apicrypt = Path.GetDirectoryName(ModuleIni.cheminMainIni) & "\temp.api"

                        'Supprime les fichiers temporaires s'ils existent
                        If Dir$(fichier_apicrypt) <> "" Then Kill(fichier_apicrypt)
                        ' Both the input file and the ".txt" output left from an earlier message
                        ' are removed first, so LectureFile cannot pick up a previous result.
                        If Dir$(fichier_apicrypt + ".txt") <> "" Then Kill(fichier_apicrypt + ".txt")
                        CreateFile(message, fichier_apicrypt)
                        retour_apicrypt = decrypter_fichier(fichier_apicrypt, message)
                        If retour_apicrypt Then

                            message = LectureFile(fichier_apicrypt + ".txt")

                            ' Only decrypted text containing "*LAB*" is saved and removed from the
                            ' server. For any other text, the message and both temporary files
                            ' stay in place.
                            If InStr(1, message, "*LAB*", vbTextCompare) > 0 Then

                                Do
                                    ' The name follows the pattern resutextYYYYMMDD_HHhMMhSS.hpr,
                                    ' with each ":" of the time replaced by "h". Since the name
                                    ' only changes each second, the loop spins until the clock
                                    ' produces a name that is not already taken.
                                    fichier_resultat = cheminResults & "\resutext" & VB6.Format(Year(Today), "00") & VB6.Format(Month(Today), "00") & VB6.Format(DateAndTime.Day(Today), "00") & "_" & Replace(TimeOfDay, ":", "h") & ".hpr"
                                    System.Windows.Forms.Application.DoEvents()
                                Loop While Dir$(fichier_resultat) <> ""

                                CreateFile(message, fichier_resultat)
                                Kill(fichier_apicrypt)
                                Kill(fichier_apicrypt + ".txt")
                                ' Under POP3, DELE only marks the message. The server removes it
                                ' when the session ends properly.
                                ServPOP.DeleteMessage(NumMessage)
                            End If
                        End If
                    Else
                        If Trim(message).Length = 0 Then
                            ' The raw message is written to testMessage.txt in the application
                            ' folder so that a blank body can be inspected.
                            Teleservices.StreamUtil.exporterDataDansFichier(ServPOP.GetMessageAsBytes(NumMessage), My.Application.Info.DirectoryPath + "/testMessage.txt")
                        End If
                        MsgBox("Vous avez reçu un message qui n'est pas un résultat APICrypt ! (Body sans APICRYPT)" &
                               vbCrLf & vbCrLf &
                           " Sujet : " & sujet &
                           vbCrLf & " Expéditeur : " & Expediteur &
                           vbCrLf & " Contenu : " & message, MsgBoxStyle.Exclamation)
                        ' DefaultButton2 makes No the default answer, so pressing Enter keeps the
                        ' message.
                        If MsgBox("Voulez-vous supprimer ce message de votre boite aux lettres ?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                            ServPOP.DeleteMessage(NumMessage)
                        End If
                    End If

                Catch ex As Exception

                    ' A failure on one message is reported and the loop continues. If
                    ' GetMessageAsBytes throws here, the error escapes to the outer Catch and ends
                    ' the session.
                    Teleservices.StreamUtil.exporterDataDansFichier(ServPOP.GetMessageAsBytes(NumMessage), My.Application.Info.DirectoryPath + "/testMessage.txt")

                    MsgBox(ex.Message + vbCrLf + ex.StackTrace)
                End Try
            Next NumMessage

            ' Dispose runs here when the loop completes; an exception thrown outside the
            ' per-message Try is disposed in the Finally block.
            If ServPOP IsNot Nothing Then
                ' Pop3Client is disposed through OpenPop's Disposable base. Setting it to Nothing
                ' keeps the Finally block from disposing it a second time.
                CType(ServPOP, OpenPop.Pop3.Disposable).Dispose()
                ServPOP = Nothing
            End If

        Catch ex As Exception
            ' Connection, authentication and count failures land here. The full detail goes to the
            ' log, while only ex.Message reaches the window through afficheErreur, which keeps the
            ' window open.
            Dim messageErreur As String = ex.Message
            Dim messageLog As String = messageErreur
            If ex.InnerException IsNot Nothing Then
                messageLog &= vbNewLine & ex.InnerException.Message
            End If
            messageLog &= vbNewLine & ex.StackTrace
            Outils.Log(messageLog)
            pr.Invoke(erreurMethode, messageErreur)
        Finally
            ' This disposes the client only when an exception skipped the disposal after the loop;
            ' on the normal path ServPOP is already Nothing.
            If ServPOP IsNot Nothing Then
                CType(ServPOP, OpenPop.Pop3.Disposable).Dispose()
                ServPOP = Nothing
            End If
        End Try
    End Function

End Class
