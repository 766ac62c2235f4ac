' Loads and checks a signed opposition list file whose list part is a bitmap of card serial
' numbers, requests delta files by mail, and merges a delta into the stored list.
' charger_Fichier_LOI parses the file and keeps the list only if verifier_signature_loi accepts
' the control certificate. verifier_carte_vitale and mettre_a_jour_LOI both work on donnees_LOI,
' so charger_LOI must run first. Option Compare Text makes every string comparison here
' case-insensitive, including the label, the extension and the CN tests.
Option Compare Text
Imports Teleservices
Imports System.Xml
Imports System.Windows.Forms


Namespace ZenveLio
Module LOI


    Dim LOI_NB_JOUR_MAX As Short = 7
    Dim Adresse_distributeur As String = "oppv-loi@opposition.sesam-vitale.rss.fr"
    Dim bal_opposition As String = "bal-opposition@mail.example"
    ''' <summary>
    ''' Used both as the CN a control certificate must carry and as the destination server for delta
    ''' requests.
    ''' </summary>
    Public serveur_distribution As String = "opposition-loi.sesam-vitale.fr"
    Dim Adresse_distributeur_cnda As String = "cnda.loi@opposition.cnda.rss.fr"
    ''' <summary>
    ''' Sent as the result code of the previous delta request; it starts at "0".
    ''' </summary>
    Dim code_resultat As String = "0"

    ''' <summary>
    ''' Bitmap of card serial numbers, one bit per number. While it is Nothing,
    ''' verifier_carte_vitale accepts every card.
    ''' </summary>
    Dim donnees_LOI As Byte() = Nothing
    ''' <summary>
    ''' These two references and the signature are set only when a DLOI file is loaded;
    ''' reference_loi_actuelle is then sent in the next delta request.
    ''' </summary>
    Dim reference_loi_precedente As String = ""
    Dim reference_loi_actuelle As String = ""
    Dim signature_loi As Byte() = Nothing

    ''' <summary>
    ''' Loads the fixed list file into donnees_LOI. If the check fails the field becomes Nothing.
    ''' </summary>
    Sub charger_LOI()
        Dim path_loi As String = "200804111007.loi"

        Call charger_Fichier_LOI(path_loi, donnees_LOI)

    End Sub


    ''' <summary>
    ''' Layout read in order: 4-digit version, 20-char label, 2-digit type, 12-char reference and
    ''' 4-char date (42 header bytes when chars are single-byte), then for DLOI only two 12-char
    ''' references and a length-prefixed signature, then an 8-digit list length and the list, then a
    ''' 4-digit length, a length-prefixed control signature and a length-prefixed certificate.
    ''' Numeric fields are ASCII digits parsed with Convert, so a non-digit field throws.
    ''' </summary>
    Sub charger_Fichier_LOI(ByVal pathLoi As String, ByRef donnees_chargees As Byte())
        Dim loiFIS As IO.FileStream
        loiFIS = IO.File.Open(pathLoi, IO.FileMode.Open)
        Try
        Dim reader As IO.BinaryReader
        Dim extension As String = IO.Path.GetExtension(pathLoi)

        ' A .gz file is read through a decompressing stream over the same file stream, so the
        ' Finally block still closes the underlying file.
        If extension = ".gz" Then
            Dim zipStream As System.IO.Compression.GZipStream = New System.IO.Compression.GZipStream(loiFIS, IO.Compression.CompressionMode.Decompress)
            reader = New IO.BinaryReader(zipStream)
        Else
            reader = New IO.BinaryReader(loiFIS)
        End If

        Dim num_version As Integer = Convert.ToInt32(New String(reader.ReadChars(4)))
        Dim tableau_de_car As Char() = reader.ReadChars(20)

        Dim aStr As String = tableau_de_car.ToString
        aStr = New String(tableau_de_car)
        Dim libelle_doc As String = Trim(aStr)
        Dim loi_type_dloi As Boolean = False

        Select Case libelle_doc
            Case "LOI"
                loi_type_dloi = False
            Case "DLOI"
                loi_type_dloi = True
            ' For an unknown label the method leaves donnees_chargees as it was passed in.
            Case Else
                loiFIS.Close()
                Exit Sub
        End Select

        Dim num_type_fich As Short = Convert.ToInt16(New String(reader.ReadChars(2)))

        Dim ref As String = reader.ReadChars(12).ToString
        Dim date_version As String = reader.ReadChars(4).ToString

        If loi_type_dloi = True Then
            reference_loi_precedente = New String(reader.ReadChars(12))
            reference_loi_actuelle = New String(reader.ReadChars(12))

            Dim longueur_signature As Integer = Convert.ToInt32(New String(reader.ReadChars(4)))
            signature_loi = reader.ReadBytes(longueur_signature)
        End If

        Dim longueur_LR As Long = Convert.ToInt64(New String(reader.ReadChars(8)))
        donnees_chargees = reader.ReadBytes(CInt(longueur_LR))

        Dim longueur_controle As Integer = Convert.ToInt32(New String(reader.ReadChars(4)))
        Dim longueur_signature_controle As Integer = Convert.ToInt32(New String(reader.ReadChars(4)))
        Dim signature_controle As Byte() = reader.ReadBytes(longueur_signature_controle)
        Dim longueur_certif_controle As Integer = Convert.ToInt32(New String(reader.ReadChars(4)))
        Dim certificat_controle As Byte() = reader.ReadBytes(longueur_certif_controle)

        ' If the control certificate is rejected the caller receives Nothing rather than the list.
        If Not verifier_signature_loi(signature_controle, certificat_controle) Then
            donnees_chargees = Nothing
        End If

        Finally
        loiFIS.Close()
        End Try

    End Sub
    ''' <summary>
    ''' The result depends on the certificate alone. The subject is split on commas and each
    ''' "key=value" pair is checked. For "CN=abc, O=x" this gives CN "abc". The certificate passes
    ''' only if this CN equals serveur_distribution and the current time falls within its validity
    ''' dates.
    ''' </summary>
    Private Function verifier_signature_loi(ByRef controle_signature As Byte(), ByRef controle_certificat As Byte()) As Boolean
        Dim cert_controle As New Security.Cryptography.X509Certificates.X509Certificate2(controle_certificat)
        Dim date_expiration As String = cert_controle.GetExpirationDateString()
        Dim date_effet As String = cert_controle.GetEffectiveDateString()

        ' The date strings are produced and then parsed in local time and the current culture.
        Dim date_expi As Date = CDate(date_expiration)
        Dim date_effe As Date = CDate(date_effet)

        Dim CN As String = ""

        Dim le_subjectName As String = cert_controle.Subject

        Dim unTableau_chaine As String()

        Dim uneLigne As String

        Dim unEnsembleDeChamps As String() = le_subjectName.Split(","c)

        For Each uneLigne In unEnsembleDeChamps
            unTableau_chaine = Trim(uneLigne).Split("="c)
            If unTableau_chaine.Length = 2 Then
                If unTableau_chaine(0) = "CN" Then
                    CN = unTableau_chaine(1)
                    Exit For
                End If
            End If
        Next


        If CN <> serveur_distribution Or Now < date_effe Or Now > date_expi Then
            Return False
        End If
        Return True


    End Function
    ''' <summary>
    ''' Serial number n maps to byte n \ 8, bit n Mod 8. For 19 that is byte 2 and mask 8. A set bit
    ''' returns True and a clear bit returns False. With no list loaded, or a number beyond the
    ''' list, the card is accepted.
    ''' </summary>
    Function verifier_carte_vitale(ByVal num_serie_vitale As Integer) As Boolean

        Dim index_du_numero As Integer = num_serie_vitale \ 8
        If donnees_LOI Is Nothing OrElse index_du_numero >= donnees_LOI.Length Then Return True
        Dim droit_acces As Short = donnees_LOI(index_du_numero) And (1 << (num_serie_vitale Mod 8))
        If droit_acces = 0 Then Return False

        Return True

    End Function


    ''' <summary>
    ''' Polls the opposition mailbox for incoming deltas.
    ''' </summary>
    Sub reception_dloi()

        Dim retour As Integer
        Dim INIFile As String = ""
        retour = FISISV_INTERNETreceive(bal_opposition, INIFile, "")
    End Sub

    Sub envoi_demande_dloi()
        Dim docLOI As New XmlDocument
        ' The document is still empty, so this is Nothing. InsertBefore then appends the
        ' declaration, which places it before the root added next.
        Dim racine As XmlElement = docLOI.DocumentElement

        'creer en-tete xml
        Dim xmlDecl As XmlDeclaration = docLOI.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
        docLOI.InsertBefore(xmlDecl, racine)

        'creer la racine demande_dLOI
        Dim demande_dLOI As XmlElement = docLOI.CreateElement([String].Empty, "demande_dLOI", [String].Empty)
        docLOI.AppendChild(demande_dLOI)

        'creer element date_envoi
        Dim date_envoi As XmlElement = docLOI.CreateElement([String].Empty, "date_envoi", [String].Empty)
        Dim date_envoi_time As XmlText = docLOI.CreateTextNode(Date.Today.ToShortDateString)
        date_envoi.AppendChild(date_envoi_time)
        demande_dLOI.AppendChild(date_envoi)

        'creer element heure_envoi
        Dim heure_Envoi As XmlElement = docLOI.CreateElement([String].Empty, "heure_envoi", [String].Empty)
        ' Hour and minute are not zero-padded, so 9:05 is sent as "9:5".
        Dim heure_envoi_time As XmlText = docLOI.CreateTextNode(Date.Now.Hour & ":" & Date.Now.Minute)
        heure_Envoi.AppendChild(heure_envoi_time)
        demande_dLOI.AppendChild(heure_Envoi)


        Dim ref_LOI As XmlElement = docLOI.CreateElement([String].Empty, "ref_LOI", [String].Empty)
        Dim ref_LOI_corps As XmlText = docLOI.CreateTextNode(reference_loi_actuelle)
        ref_LOI.AppendChild(ref_LOI_corps)
        demande_dLOI.AppendChild(ref_LOI)

        Dim bal_LOI As XmlElement = docLOI.CreateElement([String].Empty, "bal_LOI", [String].Empty)
        Dim bal_LOI_corps As XmlText = docLOI.CreateTextNode(bal_opposition)
        bal_LOI.AppendChild(bal_LOI_corps)
        demande_dLOI.AppendChild(bal_LOI)

        Dim code_resultat_incr_prec As XmlElement = docLOI.CreateElement([String].Empty, "code_resultat_incr_prec", [String].Empty)
        Dim code_resultat_incr_precedente_corps As XmlText = docLOI.CreateTextNode(code_resultat)
        code_resultat_incr_prec.AppendChild(code_resultat_incr_precedente_corps)
        demande_dLOI.AppendChild(code_resultat_incr_prec)

        ' The XML is written to memory and its bytes are read back as ASCII to form the text
        ' payload.
        Dim monMemoryStream As New IO.MemoryStream
        Dim monEcrivain As New IO.StreamWriter(monMemoryStream)

        docLOI.Save(monEcrivain)

        Dim monTableau As Byte() = monMemoryStream.ToArray()
        Dim tableauChars As Char() = System.Text.Encoding.ASCII.GetChars(monTableau)
        Dim fichierLOi As String = New String(tableauChars)

        Dim retour As Integer
        Dim INIFile As String = "DEMANDE/dLOI"
        ' The sender mailbox comes from the identity number and key read from the card fields.
        Dim RSS_distributeur As String = Teleservices.structures_publiques_cps.bloc1cps.Fields(CPS_NUMERO_IDENT) & Teleservices.structures_publiques_cps.bloc1cps.Fields(CPS_CLE_IDENT)
        Dim bal As String = RSS.RecupRSSid(RSS_distributeur)

        retour = FISISV_INTERNETsend(bal, serveur_distribution, "dLOI/compostage", INIFile, fichierLOi)

    End Sub

    ''' <summary>
    ''' Merges a delta into the loaded list and rewrites the list file. It does nothing when no list
    ''' is loaded or when the delta fails to load or verify.
    ''' </summary>
    Sub mettre_a_jour_LOI()

        If donnees_LOI Is Nothing Then
            MessageBox.Show("Erreur, pas de LOI chargée!")
            Exit Sub

        End If

        Dim path_dloi As String = "200804111007.loi"
        Dim path_loi As String = "190001011000_200804101001.dloi"

        Dim donnees_dLOI As Byte() = Nothing

        charger_Fichier_LOI(path_loi, donnees_dLOI)
        If donnees_dLOI Is Nothing Then
            Exit Sub
        End If

        ' Each output byte is the list byte Xor the delta byte, with the shorter array padded with
        ' zeros. For lengths 3 and 5 the result has 5 bytes, and its last two bytes equal those of
        ' the longer array.
        Dim longueur_max As Long = System.Math.Max(donnees_LOI.Length, donnees_dLOI.Length)
        Dim donnees_LOI_mis_a_jour(CInt(longueur_max) - 1) As Byte
        For position As Long = 0 To longueur_max - 1
            Dim octet_loi As Byte = If(position < donnees_LOI.Length, donnees_LOI(CInt(position)), CByte(0))
            Dim octet_dloi As Byte = If(position < donnees_dLOI.Length, donnees_dLOI(CInt(position)), CByte(0))
            donnees_LOI_mis_a_jour(CInt(position)) = octet_loi Xor octet_dloi
        Next


        ' The list file keeps its 42-byte header and its control part; the list and its 8-digit
        ' length in between are replaced.
        Dim contenu As Byte() = IO.File.ReadAllBytes(path_dloi)
        ' The old length locates the control part. If it was 100, the control part starts at byte
        ' 150, after the 42-byte header, the 8 digits and the list.
        Dim longueur_LR As Integer = CInt(System.Text.Encoding.ASCII.GetString(contenu, 42, 8))
        Dim fichierLOIS As IO.FileStream
        fichierLOIS = IO.File.Open(path_dloi, IO.FileMode.Create)
        fichierLOIS.Write(contenu, 0, 42)
        ' The new length is written as 8 zero-padded digits; 1234 becomes "00001234".
        fichierLOIS.Write(System.Text.Encoding.ASCII.GetBytes(donnees_LOI_mis_a_jour.Length.ToString("D8")), 0, 8)
        fichierLOIS.Write(donnees_LOI_mis_a_jour, 0, donnees_LOI_mis_a_jour.Length)
        fichierLOIS.Write(contenu, 50 + longueur_LR, contenu.Length - 50 - longueur_LR)
        fichierLOIS.Close()
        ' The merged list replaces the in-memory list only after the file has been rewritten.
        donnees_LOI = donnees_LOI_mis_a_jour
    End Sub


End Module
End Namespace
