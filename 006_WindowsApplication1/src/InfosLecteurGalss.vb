''' <summary>
''' Finds which galss.ini channels host the CPS and Vitale card readers and keeps the channel
''' numbers and identifiers in the module's public fields. getCanal walks every CANALn section with
''' its PADs and LADs, and reads the protocol library name to tell PCSC channels from the others.
''' For PCSC channels, getNomLecteurPCSC strips trailing numeric words before names are compared;
''' other channels compare NomLAD exactly. The public fields are written only on a match and are
''' never reset, so they keep earlier values for any reader the latest call did not find.
''' </summary>
Module InfosLecteurGalss
    Public identifiantActuelVitale As String
    Public identifiantActuelCPS As String
    Public canal_cps_id As Integer
    Public canal_vitale_id As Integer

    ''' <summary>
    ''' Each call opens the file, appends one line and closes it again, so every message reaches the
    ''' file at once. The fixed file number 69 must not already be open elsewhere, and the relative
    ''' path resolves against the current directory.
    ''' </summary>
    Public Sub log(ByVal msg As String)
        FileOpen(69, "configurationLecteur.log", OpenMode.Append)
        PrintLine(69, msg)
        FileClose(69)
    End Sub


    'GetCanal (lecteur VITALE ou lecteur CPS)
    Function getCanal(ByVal fisiSvIni As String, ByVal showError As Boolean, ByVal resCPS As String, ByVal resVitale As String) As Boolean
        Dim szReturn As String
        Dim nReturn As Integer
        ' One 256-character buffer is reused for every profile read; each read passes 255 as its
        ' size, and the returned count trims the leftover characters.
        szReturn = StrDup(256, " ")
        Dim nbCanaux As Integer
        Dim isFindVitale, isFindCPS, isCPSPCSC As Boolean
        nbCanaux = GetPrivateProfileint("CONFIG", "NbCanaux", 0, "galss.ini")
        If nbCanaux = 0 Then
            If showError Then
                MessageBox.Show("erreur dans le fichier Galls.ini")
            End If
            getCanal = False
            Exit Function
        End If
        isFindVitale = False
        isFindCPS = False

        For index As Integer = 1 To nbCanaux
            Dim section = "CANAL" & index
            Dim isPCSC As Boolean = False
            ' The channel's Protocole number selects a PROTOCOLEn section, e.g. Protocole=2 reads
            ' NomLib from PROTOCOLE2; a NomLib that begins with PCSC marks the channel as PCSC.
            Dim port = GetPrivateProfileint(section, "Protocole", 0, "galss.ini")
            Dim cle = "PROTOCOLE" & port
            nReturn = GetPrivateProfileString(cle, "NomLib", "", szReturn, 255, "galss.ini")
            If Left(Left(szReturn, nReturn), 4) = "PCSC" Then
                isPCSC = True
            End If

            If isPCSC Then
                Dim resultatLecteur As String = ""
                nReturn = GetPrivateProfileString(section, "Caracteristiques", "", szReturn, 255, "galss.ini")
                resultatLecteur = Left(szReturn, nReturn)
                'remove trainning number
                resultatLecteur = getNomLecteurPCSC(resultatLecteur)
                ' CPS is tested first, so if both names strip to the same reader the channel
                ' counts only as CPS. Because both sides are stripped, 'Reader X 0' matches
                ' 'Reader X 1'.
                If resultatLecteur = getNomLecteurPCSC(resCPS) Then ' on a trouvé le lecteur CPS
                    isFindCPS = True
                    canal_cps_id = index
                    identifiantActuelCPS = resultatLecteur
                    isCPSPCSC = True
                ElseIf resultatLecteur = getNomLecteurPCSC(resVitale) Then  ' on a trouvé le lecteur VITALE 
                    isFindVitale = True
                    canal_vitale_id = index
                    identifiantActuelVitale = resultatLecteur
                End If
            End If

            ' Every channel, PCSC or not, must have NbPAD above zero and every PAD must have NbLAD
            ' above zero; a missing or zero count stops the whole search with False.
            Dim nbPAD = GetPrivateProfileint(section, "NbPAD", 0, "galss.ini")
            If nbPAD = 0 Then
                If showError Then
                    MessageBox.Show("erreur dans le fichier Galls.ini")
                End If
                getCanal = False
                Exit Function
            End If

            For padIndex As Integer = 1 To nbPAD

                Dim padSection As String = section & ".PAD" & padIndex
                Dim nbLad = GetPrivateProfileint(padSection, "NbLAD", 0, "galss.ini")
                If nbLad = 0 Then
                    If showError Then
                        MessageBox.Show("erreur dans le fichier Galls.ini")
                    End If
                    getCanal = False
                    Exit Function
                End If

                ' Only non-PCSC channels read their LADs, and the stored identifier comes from the
                ' channel's index key, not from the LAD name.
                If isPCSC = False Then  ' traitement code classique GALSS

                    For ladIndex As Integer = 1 To nbLad

                        Dim ladSection As String = padSection & ".LAD" & ladIndex
                        nReturn = GetPrivateProfileString(ladSection, "NomLAD", "", szReturn, 255, "galss.ini")
                        Dim nomLad As String = Left(szReturn, nReturn)
                        If nomLad = resCPS Then ' on a trouvé le lecteur CPS
                            isFindCPS = True
                            canal_cps_id = index
                            nReturn = GetPrivateProfileString(section, "index", "", szReturn, 255, "galss.ini")
                            identifiantActuelCPS = Left(szReturn, nReturn)
                            isCPSPCSC = False
                        ElseIf nomLad = resVitale Then  ' on a trouvé le lecteur VITALE 
                            isFindVitale = True
                            canal_vitale_id = index
                            nReturn = GetPrivateProfileString(section, "index", "", szReturn, 255, "galss.ini")
                            identifiantActuelVitale = Left(szReturn, nReturn)
                        End If

                    Next ladIndex
                End If

            Next padIndex

            'si on a trouvé Vitale et pas CPS OU CPS et pas Vitale hors PCSC
            If (isFindVitale And Not isFindCPS) Or (isFindCPS And Not isFindVitale And Not isCPSPCSC) Then
                ' The found flags accumulate over channels but are checked after each one. Vitale
                ' on CANAL1 with CPS only on CANAL2 therefore fails at the end of CANAL1, while a
                ' CPS found alone may continue only if its latest match came from a PCSC channel.
                If showError Then
                    MessageBox.Show("cAs non géré dans le fichier Galls.ini")
                End If
                getCanal = False
                Exit Function
            End If
        Next index

        ' Reached when no channel triggered a failure, which includes the case where neither
        ' reader name matched anything.
        getCanal = True
    End Function

    Function getNomLecteurPCSC(ByVal caption As String) As String
        Const separateur As String = " "
        Dim captionTab() As String
        captionTab = caption.Split(separateur)

        ' Walks back from the last word while words are numeric, so 'Reader X 0 1' keeps 'Reader
        ' X'. An all-numeric caption leaves indexStart at -1 and returns an empty string, and an
        ' empty caption also returns empty.
        Dim indexStart As Integer = captionTab.Length - 1
        While indexStart >= 0
            If IsNumeric(captionTab(indexStart)) = False Then
                Exit While
            End If
            indexStart = indexStart - 1
        End While

        ' remonte le nom par dessus les chiffres de trainning number
        Dim resultatLecteur As String = ""
        For i = 0 To indexStart
            If i > 0 Then
                resultatLecteur = resultatLecteur & " "
            End If
            resultatLecteur = resultatLecteur & captionTab(i)
        Next
        getNomLecteurPCSC = resultatLecteur
    End Function


#Region "Structures et interfaces "

    Class lecteur
        Public lecteurId As String
        Public caption As String
        Public isPCSC As Boolean = False

        ''' <summary>
        ''' 'LECTEUR' ou 'VITALE' ou 'CPS'
        ''' </summary>
        Public typeLecteur As String = "LECTEUR"
        ''' <summary>
        ''' Position dans ImageList1
        ''' </summary>
        Public imageLecteurIndex As Integer = 0
        Public portIndex As Int16 = 0
        Public isRealSerial As Boolean = False
        Public multifente As Boolean = True
    End Class

#End Region
End Module
