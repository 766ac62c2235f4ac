' Exported licence entry points that read licence strings, compare them with the machine's
' protection string and ask for a licence when the check fails. Every public call first refreshes
' the two shared INI path variables through recupererCheminIni, because the helpers it calls rely
' on them. Flic32c_VerifLicence is the core: it checks, in order, a stored code, the serial match,
' the key check, the module bit and the year/month expiry, and reports the outcome as a signed
' code.
Imports System.Windows.Forms

Public Module licence_interface
    Public Function Flic32c_Version() As Integer
        Return 100
    End Function

    ''' <summary>
    ''' Always returns 0, whatever the INI write returned. Exactly btChaine.Length bytes are copied
    ''' and no terminating zero is added, so the caller's buffer must be at least that long.
    ''' </summary>
    Public Function Flic32c_GetSerialNumber(ByVal pBuf As IntPtr) As Integer
        chemin_flic32c = recupererCheminIni(chemin_flic32c)
        chemin_flic32f = recupererCheminIni(chemin_flic32f)
        Dim ret As Integer
        Dim sNumeroSerie As String
        sNumeroSerie = GetProtectString(False)
        ret = WritePrivateProfileString("Licences", "NumeroSerie", sNumeroSerie, chemin_flic32c)
        Dim btChaine() As Byte
        btChaine = System.Text.Encoding.ASCII.GetBytes(sNumeroSerie)
        Runtime.InteropServices.Marshal.Copy(btChaine, 0, pBuf, btChaine.Length)
        Return 0
    End Function

    Public Function Flic32c_ReinitialiserClePoste() As Boolean
        chemin_flic32c = recupererCheminIni(chemin_flic32c)
        chemin_flic32f = recupererCheminIni(chemin_flic32f)

        Dim registre As Microsoft.Win32.RegistryKey
        ' Write access is tried first. If that open throws, the key is reopened read-only so the
        ' SetValue below still has an object, and any failure of that write is swallowed.
        Try
            registre = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software", True)
            Flic32c_ReinitialiserClePoste = True
        Catch ex As Exception
            registre = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software", False)
            Flic32c_ReinitialiserClePoste = False
        End Try

        Try
            registre.SetValue("LocalClass", "")
        Catch ex As Exception

        End Try
        Return True
    End Function

    Public Function Flic32c_SupprimerLicence(ByVal pBuf As String) As Integer
        chemin_flic32c = recupererCheminIni(chemin_flic32c)
        chemin_flic32f = recupererCheminIni(chemin_flic32f)
        Return SupprimerLicence(pBuf)
    End Function

    ''' <summary>
    ''' Returns 3 for a matching stored code, 1 or 2 for an accepted licence with no expiry or a
    ''' first-run module, YYYYMM for a dated licence that is still valid, and -1 to -4 or -YYYYMM
    ''' for failures. Example: a licence whose characters 21–24 are "2606" returns 202606 until June
    ''' 2026 and -202606 after it.
    ''' </summary>
    Public Function Flic32c_VerifLicence(ByVal lProduit As Integer, ByVal lModule As Integer, ByVal bDemander As Integer, ByVal bPremiereExecUniquement As Integer) As Integer
        chemin_flic32c = recupererCheminIni(chemin_flic32c)
        chemin_flic32f = recupererCheminIni(chemin_flic32f)

        Dim retour As Long
        Dim pBuf As String
        Dim sSoftware As String
        Dim res As Boolean
        Dim pSoftware As String
        Dim sNumeroLicence As String
        Dim aaLCL As Long
        Dim dte As String
        Dim moisEXP As Long
        Dim aaaa As String
        Dim mm As String
        Dim dtD As Date
        Dim aaD As Long
        Dim mmD As Long
        Dim premiereExecLocal As Boolean = False
        retour = 0
        res = True
        ' Codes compared against fixed positions of the licence strings. Each is built by
        ' successive replaceCharacter calls on a placeholder of the right length.
        Dim cdePremiereUtilLocal As String = New String("0000")
        cdePremiereUtilLocal = replaceCharacter(cdePremiereUtilLocal, 0, "6"c)
        cdePremiereUtilLocal = replaceCharacter(cdePremiereUtilLocal, 1, "3"c)
        cdePremiereUtilLocal = replaceCharacter(cdePremiereUtilLocal, 2, "0"c)
        cdePremiereUtilLocal = replaceCharacter(cdePremiereUtilLocal, 3, "1"c)

        Dim cdePremiereUtilDate As String = New String("0000")
        cdePremiereUtilDate = replaceCharacter(cdePremiereUtilDate, 0, "1"c)
        cdePremiereUtilDate = replaceCharacter(cdePremiereUtilDate, 1, "0"c)
        cdePremiereUtilDate = replaceCharacter(cdePremiereUtilDate, 2, "1"c)
        cdePremiereUtilDate = replaceCharacter(cdePremiereUtilDate, 3, "9"c)

        ' Its 21 characters are compared with characters 9–29 of licence 0.
        Dim cdePremiereUtilNS As String = New String(" "c, 21)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 0, "0"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 1, "0"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 2, "0"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 3, "7"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 4, "3"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 5, "4"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 6, "4"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 7, "5"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 8, "1"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 9, "0"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 10, "8"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 11, "-"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 12, "7"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 13, "4"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 14, "2"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 15, "2"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 16, "-"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 17, "1"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 18, "2"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 19, "2"c)
        cdePremiereUtilNS = replaceCharacter(cdePremiereUtilNS, 20, "1"c)

        pSoftware = GetProtectString(False)
        Dim nboucle As Integer
        nboucle = 0
        ' At most two passes. A pass that accepts a licence sets res to False and ends the loop.
        ' Otherwise res takes DemanderLicence's result, so a True answer rereads the licence once
        ' more, and after the second pass retour keeps the last failure code.
        While ((res) And nboucle < 2)
            nboucle = nboucle + 1
            sSoftware = getLicence(lProduit)
            pBuf = getLicence(0)
            ' The length test guards Substring(9, 21), which needs all 30 characters. A match wins
            ' over every product check and returns 3.
            If (pBuf.Length = 30) Then
                If (cdePremiereUtilNS = pBuf.Substring(9, 21)) Then
                    retour = 3
                    res = False
                    Continue While
                End If
            End If
            ' Requires 30 characters before reading positions 21–29. Once premiereExecLocal is set
            ' it is never cleared, so it persists into a second pass.
            If (sSoftware.Length >= 30) Then
                If (sSoftware.Substring(26, 4) = cdePremiereUtilDate And sSoftware.Substring(21, 4) = cdePremiereUtilLocal) Then
                    premiereExecLocal = True
                End If

            End If

            ' Shorter than 30 characters counts as no licence: returns -1.
            If sSoftware.Length < 30 Then
                'Pas de cle = 25
                res = DemanderLicence(pSoftware, lProduit, lModule, bDemander, bPremiereExecUniquement)
                retour = -1
            Else
                sNumeroLicence = Microsoft.VisualBasic.Left(sSoftware, 8)
                ' A first-run licence skips both the serial comparison and ControleCle.
                If Not premiereExecLocal Then
                    'Le numéro de série est différent
                    If (sNumeroLicence <> pSoftware) Then
                        'C’est une licence pour un autre poste
                        res = DemanderLicence(pSoftware, lProduit, lModule, bDemander, bPremiereExecUniquement)
                        retour = -2
                        Continue While
                    Else
                        If Not ControleCle(sSoftware) Then
                            res = DemanderLicence(pSoftware, lProduit, lModule, bDemander, bPremiereExecUniquement)
                            retour = -3
                            Continue While
                        End If
                    End If
                End If
                ' lModule is 1-based: module 3 tests character index 2 of the bit string decoded
                ' from licence characters 12–19. Module 0 skips this check.
                If lModule <> 0 Then
                    Dim sBin As String
                    sBin = CodeBits(ToBits(sSoftware.Substring(12, 8)))
                    If sBin(lModule - 1) <> "1" Then
                        res = DemanderLicence(pSoftware, lProduit, lModule, bDemander, bPremiereExecUniquement)
                        retour = -4
                        Continue While
                    End If
                End If
                'Licence
                dte = sSoftware.Substring(21, 4)
                ' "0000" means no expiry. Any other value is read as two-digit year then two-digit
                ' month.
                If dte = "0000" Or dte.Length = 0 Then
                    If premiereExecLocal Then
                        retour = 2 'module 1 mois
                    Else
                        retour = 1 'licence permanente valable pendant une annuité
                    End If
                    res = False
                Else
                    aaaa = Microsoft.VisualBasic.Left(dte, 2)
                    aaLCL = Convert.ToInt32(aaaa)
                    ' Two-digit years below 70 map to 20xx and the rest to 19xx: "69" gives 2069
                    ' and "70" gives 1970.
                    If (aaLCL < 70) Then
                        aaLCL = aaLCL + 2000
                    Else
                        aaLCL = aaLCL + 1900
                    End If
                    mm = Microsoft.VisualBasic.Right(dte, 2)
                    moisEXP = Convert.ToInt32(mm)

                    dtD = Date.Now()
                    aaD = dtD.Year
                    mmD = dtD.Month
                    ' The expiry month is inclusive: in June 2026, an expiry month of 2606 is
                    ' accepted and 2605 is refused.
                    If aaD < aaLCL Or (aaD = aaLCL And mmD <= moisEXP) Then
                        'On l'accepte
                        If premiereExecLocal Then
                            retour = 2
                        Else
                            retour = aaLCL * 100 + moisEXP
                            'licence périodique valable jusqu'à aaLCL/moisEXP
                        End If
                        res = False

                    Else
                        'C’est une licence périmée
                        res = DemanderLicence(pSoftware, lProduit, lModule, bDemander, bPremiereExecUniquement)
                        ' The negated YYYYMM tells the caller which expiry was exceeded.
                        retour = 0 - (aaLCL * 100 + moisEXP)
                    End If
                End If
            End If
        End While
        ' Runs after the loop whatever the outcome, including failures.
        EcrirePremiereUtil(lProduit, lModule)
        ' retour is a Long, but every value produced here, such as ±YYYYMM, fits in an Integer.
        Return CInt(retour)
    End Function

    Public Sub Flic32c_Test()
        ' Uses product 999 and module 0, so the module-bit check is skipped. -1 is VB's True for
        ' bDemander, and the result is discarded.
        Flic32c_VerifLicence(999, 0, -1, 0)
    End Sub
End Module
