''' <summary>
''' What licence_interface reads and writes: the licences in flic32c.ini ([Licences], one key a
''' product), the first uses in flic32f.ini, both in the Windows folder, and the serial number of
''' this machine. A licence holds the serial number in its first 8 characters, the granted modules
''' as 8 hexadecimal digits from character 12 and its end date YYMM from character 21.
''' </summary>
Module licence_outils
    Public chemin_flic32c As String = "flic32c.ini"
    Public chemin_flic32f As String = "flic32f.ini"

    ''' <summary>The INI file of that name in the Windows folder.</summary>
    Function recupererCheminIni(ByVal sChemin As String) As String
        Dim sDossier As String = Space(260)
        Dim n As Integer = GetWindowsDirectory(sDossier, 260)
        Return Left(sDossier, n) & "\" & Mid(sChemin, InStrRev(sChemin, "\") + 1)
    End Function

    ''' <summary>
    ''' The serial number of this machine: the first 8 digits of its identifier, in capitals.
    ''' Callers pass False; no other form is asked for.
    ''' </summary>
    Function GetProtectString(ByVal bForme As Boolean) As String
        Return UCase(Left(IO.File.ReadAllText("/etc/machine-id").Trim(), 8))
    End Function

    ''' <summary>The licence of a product, "" when it has none.</summary>
    Function getLicence(ByVal lProduit As Integer) As String
        Dim sLicence As String = Space(256)
        Dim n As Integer = GetPrivateProfileString("Licences", CStr(lProduit), "", sLicence, 256, chemin_flic32c)
        Return Left(sLicence, n)
    End Function

    ''' <summary>
    ''' Asks the user for the licence of the product, giving the serial number of this machine, and
    ''' stores it. True when one was entered, so that it is checked again. Nothing is asked when
    ''' bDemander is 0, nor, with bPremiereExecUniquement, after the first use of the module.
    ''' </summary>
    Function DemanderLicence(ByVal sNumeroSerie As String, ByVal lProduit As Integer, ByVal lModule As Integer, ByVal bDemander As Integer, ByVal bPremiereExecUniquement As Integer) As Boolean
        If bDemander = 0 Then Return False
        If bPremiereExecUniquement <> 0 And GetPrivateProfileint("Produit" & lProduit, "Module" & lModule, 0, chemin_flic32f) <> 0 Then Return False
        Dim sLicence As String = InputBox("Numéro de série du poste : " & sNumeroSerie & vbCrLf & "Saisissez la licence du produit " & lProduit & " (module " & lModule & ") :", "Licence")
        If sLicence = "" Then Return False
        WritePrivateProfileString("Licences", CStr(lProduit), sLicence, chemin_flic32c)
        Return True
    End Function

    ''' <summary>
    ''' How the maker builds and controls its keys is not in this code, so no key can be verified
    ''' here: every key is refused.
    ''' </summary>
    Function ControleCle(ByVal sLicence As String) As Boolean
        Return False
    End Function

    ''' <summary>The bits of hexadecimal digits, 4 a digit, the highest first.</summary>
    Function ToBits(ByVal sHexa As String) As String
        ToBits = ""
        For Each c As Char In sHexa
            ToBits &= Convert.ToString(CInt(Val("&H" & c)), 2).PadLeft(4, "0"c)
        Next
    End Function

    ''' <summary>The bits in module order: module 1 is the lowest bit.</summary>
    Function CodeBits(ByVal sBits As String) As String
        Return StrReverse(sBits)
    End Function

    ''' <summary>Notes the date of the first use of a module of a product.</summary>
    Sub EcrirePremiereUtil(ByVal lProduit As Integer, ByVal lModule As Integer)
        If GetPrivateProfileint("Produit" & lProduit, "Module" & lModule, 0, chemin_flic32f) = 0 Then
            WritePrivateProfileString("Produit" & lProduit, "Module" & lModule, Format(Now, "yyyyMMdd"), chemin_flic32f)
        End If
    End Sub

    ''' <summary>Empties the licence of a product (its number as text).</summary>
    Function SupprimerLicence(ByVal sProduit As String) As Integer
        Return WritePrivateProfileString("Licences", sProduit, "", chemin_flic32c)
    End Function

    Function replaceCharacter(ByVal s As String, ByVal index As Integer, ByVal c As Char) As String
        Return s.Remove(index, 1).Insert(index, c)
    End Function
End Module
