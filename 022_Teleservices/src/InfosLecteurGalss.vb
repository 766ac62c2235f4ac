' Finds which reader channels hold the CPS and Vitale card resources, first from the GALSS ini
' file and then from the PC/SC reader list, and stores the channel numbers and identifiers in
' module-level fields. getCanal walks the ini hierarchy CONFIG, then CANALn, then PADn, then LADn,
' reading values with the Win32 profile functions into one shared buffer. It then lists readers
' through NFCReader. Results are side effects, so callers read the public fields after getCanal
' returns True. Text comparison mode makes every match against resCPS and resVitale
' case-insensitive.
Option Compare Text
Imports TLSi_AssertionLibrary2
Module InfosLecteurGalss
    ''' <summary>
    ''' Set only when a matching entry is found and never cleared at the start of getCanal, so an
    ''' unmatched call leaves the values from an earlier call.
    ''' </summary>
    Public identifiantActuelVitale As String
    Public identifiantActuelCPS As String
    Public canal_cps_id As Integer
    Public canal_vitale_id As Integer
    Public Function getCanal(fisiSvIni As String, showError As Boolean, resCPS As String, resVitale As String) As Boolean
        ' One 256-space buffer is reused for every profile read; each read passes 255 as its size,
        ' and Left with the returned character count drops leftovers from longer earlier values.
        Dim ReturnedString As New String(" ", 256)
        Dim permFormLunch As Boolean
        Dim cps_id As Integer
        Dim canalCPSGalssOk As Boolean
        Dim cps As Boolean
        Dim vitaleDansGalsIni As Boolean
        ' When this file is absent, the whole ini walk is skipped and only the reader-list search
        ' below runs.
        If (System.IO.File.Exists("galls.ini")) Then
            Const StrGallsIniFile As String = "galss.ini"
            'on lit le nombre de canaux
            Dim intNbCanaux As Integer
            ' A missing or zero NbCanaux falls back to 0, which is treated as a malformed file and
            ' returns False before any channel is read.
            intNbCanaux = GetPrivateProfileint("CONFIG", "NbCanaux", 0, StrGallsIniFile)
            If intNbCanaux = 0 Then
                If showError Then Structures_publiques_services.teleservices_librairie.afficherPopUp("erreur dans le fichier Galls.ini", popupErreurType.erreur)
                Return False
            End If
            Dim numeroCanal As Integer
            'on parcourt les canaux
            For numeroCanal = 1 To intNbCanaux
                'on lit les valeurs du galss.ini
                Dim strCanal As String = "CANAL" & numeroCanal.ToString
                Dim idProtocole As Integer
                idProtocole = GetPrivateProfileint(strCanal, "Protocole", 0, StrGallsIniFile)
                ' The channel's Protocole number selects the section to read; for example,
                ' Protocole=1 reads NomLib from section PROTOCOLE1.
                Dim lpLib As Integer = GetPrivateProfileString("PROTOCOLE" & idProtocole.ToString, "NomLib", "", ReturnedString, 255, StrGallsIniFile)
                Dim res As String = Microsoft.VisualBasic.Left(ReturnedString, lpLib)
                'si le canal utilise un lecteur pcsc
                If Microsoft.VisualBasic.Left(res, 4) = "PCSC" Then
                    canalCPSGalssOk = True ' présence d'un lecteur PCSC
                    permFormLunch = True
                End If
                If canalCPSGalssOk Then
                    Dim carac As Integer = GetPrivateProfileString(strCanal, "Caracteristiques", "", ReturnedString, 255, StrGallsIniFile)
                    res = Microsoft.VisualBasic.Left(ReturnedString, carac)
                    If res = resCPS Then
                        cps = True
                        canal_cps_id = numeroCanal
                        identifiantActuelVitale = res
                    ElseIf res = resVitale Then
                        vitaleDansGalsIni = True
                        canal_vitale_id = numeroCanal
                        identifiantActuelCPS = res
                    End If
                End If
                ''PAD nécéssaires pour la carte vitale
                'on lit le nombre de pads
                Dim intNbPads As Integer
                intNbPads = GetPrivateProfileint(strCanal, "NbPAD", 0, StrGallsIniFile)
                ' Each channel must declare at least one PAD; zero returns False even after
                ' earlier matches, and the fields already set keep those values.
                If intNbPads = 0 Then
                    If showError Then Structures_publiques_services.teleservices_librairie.afficherPopUp("erreur dans le fichier Galls.ini", popupErreurType.erreur)
                    Return False
                End If
                'on parcourt les PADs
                For numeroPad = 1 To intNbPads
                    ' Section names nest; for example, channel 1, PAD 2 gives "CANAL1.PAD2", and
                    ' its LAD 3 gives "CANAL1.PAD2.LAD3".
                    Dim strPAD As String = strCanal & ".PAD" & numeroPad.ToString
                    Dim intNbLADs As Integer
                    intNbLADs = GetPrivateProfileint(strPAD, "NbLAD", 0, StrGallsIniFile)
                    If intNbLADs = 0 Then
                        If showError Then Structures_publiques_services.teleservices_librairie.afficherPopUp("erreur dans le fichier Galls.ini", popupErreurType.erreur)
                        Return False
                    End If
                    'on parcourt les LADs
                    If Not canalCPSGalssOk Then
                        For numeroLAD = 1 To intNbLADs

                            'on lit les valeurs du galss.ini
                            Dim strLAD As String = strPAD & ".LAD" & numeroLAD.ToString
                            Dim nomLAD As String
                            Dim nomLAD2 As Integer = GetPrivateProfileString(strLAD, "NomLAD", "", ReturnedString, 255, StrGallsIniFile)
                            nomLAD = Microsoft.VisualBasic.Left(ReturnedString, nomLAD2)
                            'si la ressource cps est dans le galls.ini
                            If nomLAD = resCPS Then
                                cps = True
                                canal_cps_id = numeroCanal
                                ' The identifier comes from the channel's index key, not from the
                                ' LAD; a later matching LAD overwrites it, so the last match wins.
                                Dim identifiantCanal As Integer = GetPrivateProfileString(strCanal, "index", "", ReturnedString, 255, StrGallsIniFile)
                                identifiantActuelCPS = Microsoft.VisualBasic.Left(ReturnedString, identifiantCanal)
                            ElseIf nomLAD = resVitale Then
                                vitaleDansGalsIni = True
                                canal_vitale_id = numeroCanal
                                Dim identifiantCanal As Integer = GetPrivateProfileString(strCanal, "index", "", ReturnedString, 255, StrGallsIniFile)
                                identifiantActuelVitale = Microsoft.VisualBasic.Left(ReturnedString, identifiantCanal)
                            End If
                        Next
                    End If
                Next
            Next
        End If

        ' This runs whether or not the ini file was found; any exception from NFCReader is
        ' swallowed, and the results gathered so far are kept.
        Try
            ' Matches are numbered in reader-list order from 1, and readers that don't match don't
            ' advance the count. For readers [X, resVitale, resCPS], canal_cps_id becomes 1 and
            ' canal_vitale_id becomes 2.
            cps_id = 1
            Dim Rf As NFCReader = New NFCReader()
            Dim r As List(Of System.String) = Rf.GetReadersList()
            For Each elm As String In r
                If elm = resVitale Then
                    cps = True
                    permFormLunch = True
                    canal_cps_id = cps_id
                    cps_id += 1
                ElseIf elm = resCPS Then
                    vitaleDansGalsIni = True
                    permFormLunch = True
                    canal_vitale_id = cps_id
                    cps_id += 1

                End If
            Next
        Catch mdpEx As Exception
        End Try
        ' False is returned only when the Vitale resource was found, CPS wasn't, and no PCSC
        ' channel appeared in the ini; every other case, including neither being found, returns
        ' True.
        If vitaleDansGalsIni And Not cps Then
            If Not canalCPSGalssOk Then
                If showError Then Structures_publiques_services.teleservices_librairie.afficherPopUp("cas non géré dans le fichier Galls.ini", popupErreurType.erreur)
                Return False
            End If
        End If

        Return True
    End Function
End Module
