' Checks and repairs an installation on the local machine, writing a French status line for each
' finding. The checks cover the .NET Framework release in the registry, tcsoin.ini and
' fisisv32.ini in the Windows and VirtualStore folders, and folder access rules. The last check
' covers a fixed list of files under <dossier>\fsv\<ssvVersion>. Some routines append to
' frmVerification.TextBox1 directly while others append to the TextBox passed in. Paths come from
' DossierSpecial and dossierx86santesocial plus the module fields dossiertranscam and ssvVersion.
' voirdroits and donnerdroits share the module-level dinfo, dsecurity and drule fields, so the two
' must not run at the same time.
Imports Microsoft.Win32
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl
Imports System.Security.Permissions
Imports System.Security.Principal
Module Verifications
    ''' <summary>
    ''' Folder that changefichierlog requires before it touches fisisv32.ini; the log path it writes
    ''' is this folder plus "\fisisv32.log".
    ''' </summary>
    Public dossiertranscam As String = "c:\Teltarex"
    ''' <summary>
    ''' Version segment of every fsv path built here, so e.g. the lib folder becomes
    ''' &lt;dossier&gt;\fsv\1.40.13\lib; changing it moves all file, rights and Repdll checks
    ''' together.
    ''' </summary>
    Public ssvVersion As String = "1.40.13"
    ''' <summary>
    ''' ANSI profile read: copies at most lSize characters into the caller's pre-filled buffer and
    ''' returns how many were copied, or 0 when the key is absent or empty, so callers cut the
    ''' buffer to that length.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal lSize As Int32, ByVal lpFilename As String) As Int32
    ''' <summary>
    ''' ANSI profile write of one key in one section; the returned status is stored by callers but
    ''' not examined.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lplFilename As String) As Int32

    ''' <summary>
    ''' Reads the Release DWORD from the 32-bit registry view and returns True only when it is at
    ''' least 393295, the threshold CheckFor45PlusVersion maps to "4.6"; a missing key or value
    ''' returns False with no report line.
    ''' </summary>
    Public Function TesterVersionFramework() As Boolean
        Dim framework45 As String
        Dim maligne1 As String
        framework45 = "SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full\"
        Using baseKey As RegistryKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, RegistryView.Registry32)
        Using regKey As RegistryKey = baseKey.OpenSubKey(framework45)
        ' Both the subkey and the value must exist; otherwise the Else branch returns False
        ' silently.
        If Not (regKey Is Nothing) AndAlso Not (regKey.GetValue("Release") Is Nothing) Then
            Dim txtf As String = CheckFor45PlusVersion(CInt(regKey.GetValue("Release")))
            ' The value is read and converted again here, so e.g. Release 394802 gives text
            ' "4.6.2" and passes, while 379893 gives "4.5.2" and fails with the download prompt.
            If CInt(regKey.GetValue("Release")) >= 393295 Then
                maligne1 = "Version OK  Framework Version " & txtf & vbCrLf
                frmVerification.TextBox1.Text = frmVerification.TextBox1.Text & maligne1
                Return True
            Else
                maligne1 = "Version  Pas OK  Framework Version est " & txtf & vbCrLf & "Cliquez ici pour télécharger la version 4.6 " & vbCrLf
                frmVerification.TextBox1.Text = frmVerification.TextBox1.Text & maligne1
                Return False
            End If
        Else
            Return False
        End If
        End Using
        End Using

    End Function

    ''' <summary>
    ''' Maps a Release number to a version label by testing thresholds from highest to lowest and
    ''' returning the first match, e.g. 394801 falls below 394802 and yields "4.6.1"; anything under
    ''' 378389 gets the fallback text.
    ''' </summary>
    Private Function CheckFor45PlusVersion(ByVal releaseKey As Integer) As String
        If (releaseKey >= 528040) Then
            Return "4.8 Or later"
        ElseIf (releaseKey >= 461808) Then
            Return "4.7.2"
        ElseIf (releaseKey >= 461308) Then
            Return "4.7.1"
        ElseIf (releaseKey >= 460798) Then
            Return "4.7"
        ElseIf (releaseKey >= 394802) Then
            Return "4.6.2"
        ElseIf (releaseKey >= 394254) Then
            Return "4.6.1"
        ElseIf (releaseKey >= 393295) Then
            Return "4.6"
        ElseIf (releaseKey >= 379893) Then
            Return "4.5.2"
        ElseIf (releaseKey >= 378675) Then
            Return "4.5.1"
        ElseIf (releaseKey >= 378389) Then
            Return "4.5"
        End If
        ' This line should never execute. A non-null release key should mean
        ' that 4.5 or later is installed.
        Return "No 4.5 Or later version detected"
    End Function

    ''' <summary>
    ''' Results are appended to frmVerification.TextBox1, not to tb.
    ''' </summary>
    Public Sub TCfl(ByRef tb As TextBox)
        Dim ombre1, ombre2, maligne1 As String

        ' Roaming AppData, e.g. C:\Users\x\AppData\Roaming, is cut at its last backslash to
        ' C:\Users\x\AppData so the Local\VirtualStore copy can be built from it; a path with no
        ' backslash makes Substring throw.
        ombre1 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
        ombre1 = ombre1.Substring(0, ombre1.LastIndexOf("\"))
        ombre2 = ombre1 & "\Local\VirtualStore\windows\tcsoin.ini"

        If File.Exists("C:\FISI\tcsoin.ini") Then
            maligne1 = "Fichier OK  C:\FISI\tcsoin.ini" & vbCrLf
            frmVerification.TextBox1.Text = frmVerification.TextBox1.Text & maligne1
        Else
            maligne1 = "Manque Fichier tcsoin C:\FISI\" & vbCrLf
            frmVerification.TextBox1.Text = frmVerification.TextBox1.Text & maligne1
        End If
        ' The test uses the resolved Windows folder, while the report lines print C:\Windows
        ' literally whatever folder was tested.
        If File.Exists(DossierSpecial(System.Environment.SpecialFolder.Windows) & "\tcsoin.ini") Then
            maligne1 = "Fichier OK  C:\Windows\tcsoin.ini" & vbCrLf
            frmVerification.TextBox1.Text = frmVerification.TextBox1.Text & maligne1
        Else
            maligne1 = "Manque Fichier tcsoin C:\Windows\" & vbCrLf
            frmVerification.TextBox1.Text = frmVerification.TextBox1.Text & maligne1
        End If
        If File.Exists(ombre2) Then
            maligne1 = "Fichier OK " & ombre2 & vbCrLf
            frmVerification.TextBox1.Text = frmVerification.TextBox1.Text & maligne1
        Else
            maligne1 = "Manque Fichier tcsoin  " & ombre1 & "\Local\VirtualStore\windows\" & vbCrLf
            frmVerification.TextBox1.Text = frmVerification.TextBox1.Text & maligne1
        End If

    End Sub


    ''' <summary>
    ''' Repairs two keys in the [options] section of fisisv32.ini: fisisv32log is set to
    ''' dossiertranscam\fisisv32.log only when it is missing or empty, and Repdll is rewritten
    ''' whenever it differs from the expected lib folder. The Windows copy is always processed, and
    ''' the VirtualStore copy only when that file exists. Nothing happens if the Windows copy is
    ''' absent.
    ''' </summary>
    Public Sub changefichierlog(ByRef tb As TextBox)
        Dim ligneini1, section, cle, val1 As String
        Dim resultat1 As Int32
        If File.Exists(DossierSpecial(System.Environment.SpecialFolder.Windows) & "\fisisv32.ini") Then
            ' fisisv32.ini de Windows
            ligneini1 = Space(255)
            ' This exit also skips the Repdll correction below, so a missing dossiertranscam
            ' leaves both keys untouched.
            If Not Directory.Exists(dossiertranscam) Then
                tb.Text = tb.Text & "Pas de dossier " & dossiertranscam & " le log ne sera pas corrigé" & vbCrLf
                Exit Sub
            End If
            section = "options"
            cle = "fisisv32log"
            val1 = ""
            ' The default is empty, so a return of 0 means the key is absent or has an empty
            ' value; both cases are treated as needing the fix.
            resultat1 = GetPrivateProfileString(section, cle, val1, ligneini1, 255, DossierSpecial(System.Environment.SpecialFolder.Windows) & "\fisisv32.ini")
            If resultat1 = 0 Then
                ' La vache on a un pb on change le log vers Transcam dans fin de la loi
                cle = dossiertranscam & "\fisisv32.log"
                section = "options"
                ' Here cle holds the value to write and val1 the key name, the reverse of their
                ' roles in the read above.
                val1 = "fisisv32log"

                resultat1 = WritePrivateProfileString(section, val1, cle, DossierSpecial(System.Environment.SpecialFolder.Windows) & "\fisisv32.ini")
                tb.Text = tb.Text & "Correction du log de fisisv32 de windows avec " & dossiertranscam & "\fisisv32.log" & vbCrLf
            Else
                ' Mid keeps only the resultat1 characters the API copied, dropping the space
                ' padding from Space(255).
                tb.Text = tb.Text & "Log de fisisv32 de windows défini vers " & Mid(ligneini1, 1, resultat1) & vbCrLf
            End If
            ' fisisv32.ini de VirtualStore
            ligneini1 = Space(255)
            ' This copy is looked up under the local AppData folder. Its absence is silent, with
            ' no report line.
            If File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\VirtualStore\windows\fisisv32.ini") Then
                section = "options"
                cle = "fisisv32log"
                val1 = ""
                ' The buffer was reset to 255 spaces just above, because the previous read may
                ' have written into it.
                resultat1 = GetPrivateProfileString(section, cle, val1, ligneini1, 255, System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\VirtualStore\windows\fisisv32.ini")
                If resultat1 = 0 Then
                    ' La vache on a un pb on change le log vers Transcam dans fin de la loi
                    cle = dossiertranscam & "\fisisv32.log"
                    section = "options"
                    val1 = "fisisv32log"

                    resultat1 = WritePrivateProfileString(section, val1, cle, System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\VirtualStore\windows\fisisv32.ini")
                    tb.Text = tb.Text & "Correction du log de fisisv32 de Virtualstore avec " & dossiertranscam & "\fisisv32.log" & vbCrLf
                Else
                    tb.Text = tb.Text & "Log de fisisv32 de virtualstore défini vers " & Mid(ligneini1, 1, resultat1) & vbCrLf
                End If
            End If
            ' The Repdll check runs even when the log key was already set; each read starts from a
            ' fresh space-filled buffer.
            ligneini1 = Space(255)
            section = "options"
            cle = "Repdll"
            val1 = ""
            resultat1 = GetPrivateProfileString(section, cle, val1, ligneini1, 255, DossierSpecial(System.Environment.SpecialFolder.Windows) & "\fisisv32.ini")
            ' Left with the returned length gives the stored value exactly, so any difference at
            ' all, including case or a trailing backslash, triggers a rewrite. An absent key
            ' yields "" and is rewritten too.
            If Left(ligneini1, resultat1) <> dossierx86santesocial() & "\fsv\" & ssvVersion & "\lib" Then
                '  change le repertoire des librairies def pour fisisv32
                val1 = dossierx86santesocial() & "\fsv\" & ssvVersion & "\lib"
                cle = "Repdll"
                section = "options"

                ' On a 64-bit system the value written is e.g. the Program Files (x86) folder
                ' followed by \santesocial\fsv\1.40.13\lib.
                resultat1 = WritePrivateProfileString(section, cle, val1, DossierSpecial(System.Environment.SpecialFolder.Windows) & "\fisisv32.ini")
                tb.Text = tb.Text & "Correction du repertoire des librairies fisisv32 de windows avec " & dossierx86santesocial() & "\fsv\" & ssvVersion & "\lib" & vbCrLf
            End If
            ' fisisv32.ini de VirtualStore
            ligneini1 = Space(255)
            ' The VirtualStore copy is handled the same way; if it is absent there is no read,
            ' write or report line.
            If File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\VirtualStore\windows\fisisv32.ini") Then
                section = "options"
                cle = "Repdll"
                val1 = ""
                resultat1 = GetPrivateProfileString(section, cle, val1, ligneini1, 255, System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\VirtualStore\windows\fisisv32.ini")
                If Left(ligneini1, resultat1) <> dossierx86santesocial() & "\fsv\" & ssvVersion & "\lib" Then
                    '  change le repertoire des librairies def pour fisisv32
                    val1 = dossierx86santesocial() & "\fsv\" & ssvVersion & "\lib"
                    cle = "Repdll"
                    section = "options"

                    resultat1 = WritePrivateProfileString(section, cle, val1, System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\VirtualStore\windows\fisisv32.ini")
                    tb.Text = tb.Text & "Correction du repertoire des librairies fisisv32 de Virtualstore avec " & dossierx86santesocial() & "\fsv\" & ssvVersion & "\lib" & vbCrLf

                End If

            End If
        End If
    End Sub
    Public dirsec As DirectorySecurity
    ''' <summary>
    ''' Shared scratch fields: voirdroits and donnerdroits overwrite them on each folder and rule,
    ''' and voirdroits uses drule as its loop variable.
    ''' </summary>
    Private dinfo As DirectoryInfo
    Private dsecurity As DirectorySecurity
    Private drule As FileSystemAccessRule
    ''' <summary>
    ''' Reports the access rules for "Tout le monde" on each direct subfolder of dossier and then on
    ''' each direct subfolder of dossier\fsv\&lt;ssvVersion&gt;. Lines go to
    ''' frmVerification.TextBox1, and the function returns False in every path shown.
    ''' </summary>
    Public Function voirdroits(ByVal dossier As String) As Boolean
        Dim d, maligne1 As String
        Dim remplisterdossiers As Boolean = False
        ' Enumeration is not guarded here, so a missing or unreadable dossier throws out of the
        ' function before the fsv pass.
        For Each d In Directory.EnumerateDirectories(dossier)
            Dim droittranscam As Boolean
            dinfo = New DirectoryInfo(d)
            droittranscam = True
            dsecurity = dinfo.GetAccessControl()
            ' Explicit and inherited rules are both listed, with identities translated to account
            ' names so they can be compared as text.
            For Each drule In dsecurity.GetAccessRules(True, True, GetType(System.Security.Principal.NTAccount))
                ' The match is on the account's display text; one subfolder with several such
                ' rules gets one line per rule.
                If drule.IdentityReference.ToString = "Tout le monde" Then
                    droittranscam = False
                    ' The comparison is on the exact flag value, so Modify or ReadAndExecute
                    ' combined with Synchronize counts as not full control and is listed with its
                    ' rights.
                    If drule.FileSystemRights <> FileSystemRights.FullControl Then
                        maligne1 = "Droits "
                        maligne1 = maligne1 & drule.IdentityReference.ToString & " "
                        ' Concatenating the enum directly writes its numeric value, whereas the
                        ' second pass below uses ToString and writes flag names such as "Modify,
                        ' Synchronize".
                        maligne1 = maligne1 & drule.FileSystemRights & " "
                        maligne1 = maligne1 & d
                        maligne1 = maligne1 & vbCrLf
                        frmVerification.TextBox1.Text = frmVerification.TextBox1.Text & maligne1
                    Else
                        maligne1 = "Droits Controle Total pour le dossier " & d & vbCrLf
                        frmVerification.TextBox1.Text = frmVerification.TextBox1.Text & maligne1
                    End If
                End If
            Next
            ' Still True means no rule for that account was found on the folder at all.
            If droittranscam Then
                maligne1 = "Pas de droits pour le dossier " & d & vbCrLf
                frmVerification.TextBox1.Text = frmVerification.TextBox1.Text & maligne1
            End If
        Next
        Try
            ' Same scan one level deeper, e.g. dossier\fsv\1.40.13\lib; if that version folder
            ' does not exist, the exception is caught and reported instead of ending the function.
            For Each d In Directory.EnumerateDirectories(dossier & "\fsv\" & ssvVersion)
                Dim droittranscam As Boolean
                dinfo = New DirectoryInfo(d)
                droittranscam = True
                dsecurity = dinfo.GetAccessControl()
                For Each drule In dsecurity.GetAccessRules(True, True, GetType(System.Security.Principal.NTAccount))
                    If drule.IdentityReference.ToString = "Tout le monde" Then
                        droittranscam = False
                        If drule.FileSystemRights <> FileSystemRights.FullControl Then
                            maligne1 = "Droits "
                            maligne1 = maligne1 & drule.IdentityReference.ToString & " "
                            maligne1 = maligne1 & drule.FileSystemRights.ToString & " "
                            maligne1 = maligne1 & d
                            maligne1 = maligne1 & vbCrLf
                            frmVerification.TextBox1.Text = frmVerification.TextBox1.Text & maligne1
                        Else
                            maligne1 = "Droits Controle Total pour le dossier " & d & vbCrLf
                            frmVerification.TextBox1.Text = frmVerification.TextBox1.Text & maligne1
                        End If
                    End If
                Next
                If droittranscam Then
                    maligne1 = "Pas de droits pour le dossier " & d & vbCrLf
                    frmVerification.TextBox1.Text = frmVerification.TextBox1.Text & maligne1
                End If
            Next
        Catch ex As Exception
            ' The exception message is appended directly after the version, with no separator
            ' between them.
            maligne1 = "Problème d'accès au dossier fsv\" & ssvVersion & ex.Message & vbCrLf
            frmVerification.TextBox1.Text = frmVerification.TextBox1.Text & maligne1
        End Try
        Return remplisterdossiers

    End Function

    ''' <summary>
    ''' Returns the santesocial folder under Program Files (x86) on a 64-bit system and under
    ''' Program Files otherwise, both resolved through DossierSpecial.
    ''' </summary>
    Public Function dossierx86santesocial() As String

        If Environment.Is64BitOperatingSystem Then
            '  est-ce que c'est du 64 bits
            dossierx86santesocial = DossierSpecial(System.Environment.SpecialFolder.ProgramFilesX86) & "\santesocial"
        Else
            dossierx86santesocial = DossierSpecial(System.Environment.SpecialFolder.ProgramFiles) & "\santesocial"
        End If
    End Function
    Public Function dossierprogdatasantesocial() As String
        ' Keeps the first three characters of the Windows folder, the drive root, so "C:\Windows"
        ' gives "C:\programdata\santesocial".
        dossierprogdatasantesocial = Mid(DossierSpecial(System.Environment.SpecialFolder.Windows), 1, 3) & "programdata\santesocial"

    End Function
    ''' <summary>
    ''' Adds Modify allow rules for "Tout le monde" and then "Utilisateurs" to an existing folder.
    ''' It returns True in every case, including when the folder is missing or a rule fails.
    ''' </summary>
    Public Function donnerdroits(ByVal dins As String) As Boolean
        Dim result As Boolean = True
        If Directory.Exists(dins) Then
            ' Appends a trailing backslash only when the path lacks one, e.g. "D:\data" becomes
            ' "D:\data\".
            dinfo = New DirectoryInfo(dins & CStr(IIf(Mid(dins, Len(dins), 1) = "\", "", "\")))
            dsecurity = dinfo.GetAccessControl
            Try
                ' The container and object inheritance flags with InheritOnly make the rule apply
                ' to subfolders and files but not to the folder itself.
                drule = New FileSystemAccessRule("Tout le monde", FileSystemRights.Modify, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.InheritOnly, AccessControlType.Allow)

                dsecurity.AddAccessRule(drule)
                drule = Nothing
                dinfo.SetAccessControl(dsecurity)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            ' The ACL is read again after the first write, so the second rule is added to what was
            ' actually stored, not to a stale copy.
            dsecurity = dinfo.GetAccessControl()
            Try
                ' A failure on either rule is shown in a message box and does not stop the other
                ' rule from being attempted.
                drule = New FileSystemAccessRule("Utilisateurs", FileSystemRights.Modify, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.InheritOnly, AccessControlType.Allow)

                dsecurity.AddAccessRule(drule)
                drule = Nothing
                dinfo.SetAccessControl(dsecurity)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If

        Return result
    End Function
    ' --------------------------------------------------
    ' Add file security permissions.
    ' --------------------------------------------------
    Public Sub AddFileSecurity(ByVal fileName As String, ByVal account As String, ByVal rights As FileSystemRights, ByVal controlType As AccessControlType)
        ' Get a FileSecurity object that represents the 
        ' current security settings.
        Dim fSecurity As FileSecurity = File.GetAccessControl(fileName)

        ' Add the FileSystemAccessRule to the security settings.
        Dim fsAceRule As New FileSystemAccessRule(account, rights, controlType)

        ' The rule is added without inheritance flags, so it applies only to this file; the change
        ' takes effect only at the SetAccessControl call below.
        fSecurity.AddAccessRule(fsAceRule)

        ' Set the new access settings.
        File.SetAccessControl(fileName, fSecurity)
    End Sub
    ''' <summary>
    ''' Same read-modify-write pattern in reverse: the given rights are removed from that account's
    ''' rules of the given control type, and the ACL is written back.
    ''' </summary>
    Public Sub RemoveFileSecurity(ByVal fileName As String, ByVal account As String, ByVal rights As FileSystemRights, ByVal controlType As AccessControlType)
        ' Get a FileSecurity object that represents the  
        ' current security settings.
        Dim fSecurity As FileSecurity = File.GetAccessControl(fileName)

        ' Remove the FileSystemAccessRule from the security settings.
        fSecurity.RemoveAccessRule(New FileSystemAccessRule(account, rights, controlType))

        ' Set the new access settings.
        File.SetAccessControl(fileName, fSecurity)
    End Sub
    ''' <summary>
    ''' Appends one line per file to tb: missing, present, or present with its last-write date
    ''' checked against datref given as day/month/year.
    ''' </summary>
    Public Sub controlerunfichier(ByVal nom As String, ByRef tb As TextBox, Optional ByVal datref As String = "")
        If Not File.Exists(nom) Then
            tb.Text = tb.Text & "Manque fichier " & nom & vbCrLf
            Exit Sub
        End If
        If datref = "" Then
            tb.Text = tb.Text & "Fichier OK " & nom & vbCrLf
        ElseIf Format(File.GetLastWriteTime(nom), "dd/MM/yyyy") = datref Then
            tb.Text = tb.Text & "Fichier OK " & nom & " Date contrôlée : " & datref & vbCrLf
        Else
            tb.Text = tb.Text & "Date invalide pour Fichier " & nom & " attendue : " & datref & " date du fichier : " & Format(File.GetLastWriteTime(nom), "dd/MM/yyyy") & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Runs controlerunfichier over a fixed list of files under dossier\fsv\&lt;ssvVersion&gt;,
    ''' giving one report line per entry; only three entries also get a date check.
    ''' </summary>
    Public Sub controlerfichiers(ByVal dossier As String, ByRef tb As TextBox)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\dradavio.txt", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\adm\dradavio.txt", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\dradavio.txt", tb)
        ' The date string must be in dd/MM/yyyy form, here 9 December 2008, to match the formatted
        ' last-write time.
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\libEAY32.dll", tb, "09/12/2008")
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\sgdw32.dll", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\sgdw32.dll.sig", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\sjsw32.dll", tb, "02/05/2016")
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\sjsw32.dll.sig", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\smcw32.dll", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\smcw32.dll.sig", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\smsw32.dll", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\smsw32.dll.sig", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\srtw32.dll", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\srtw32.dll.sig", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\ssvw32.dll", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\ssvw32.dll.sig", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\sts4w32.dll", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\sts4w32.dll.sig", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\sts8w32.dll", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\sts8w32.dll.sig", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\stsmw32.dll", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\stsmw32.dll.sig", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\stsrw32.dll", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\stsrw32.dll.sig", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\stsuw32.dll", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\stsuw32.dll.sig", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\stsw32.dll", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\lib\stsw32.dll.sig", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\srt\dradavio.txt", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\srt\Table_v2.srt", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\dradavio.txt", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\acint.pem", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\certamcr.pem", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\certamct.pem", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\certamoamcr.pem", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\certamoamct.pem", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\certamor.pem", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\certamot.pem", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\certbabusr.pem", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\certbabust.pem", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\certgier.pem", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\certgiet.pem", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\crl.pem", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\scripts.sms", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\scripts.ssv", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\tablebin.smc", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\tablebin.ssp", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\ssv\tablebin.ssv", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\dradavio.txt", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\scriptsi.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\scriptsm.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\tables4.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\tables8.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\tablesi.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\tablesm.sts", tb, "28/09/2017")
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\tablesr.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\tablesra.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\tablesrc.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\tablesrd.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\tablesrf.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\tablesrl.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\tablesrm.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\tablesro.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\tablesrp.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\tablesrt.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\sts\tablesu.sts", tb)
        controlerunfichier(dossier & "\fsv\" & ssvVersion & "\dradavio.txt", tb)
    End Sub
    ' Mono answers "" for the Windows and program folders: they are then the ones the environment names.
    Public Function DossierSpecial(ByVal dossier As System.Environment.SpecialFolder) As String
        DossierSpecial = System.Environment.GetFolderPath(dossier)
        ' Any folder other than Windows or ProgramFiles falls back to the ProgramFiles(x86)
        ' variable; if that variable is also unset the result is Nothing.
        If DossierSpecial = "" Then DossierSpecial = System.Environment.GetEnvironmentVariable(If(dossier = System.Environment.SpecialFolder.Windows, "windir", If(dossier = System.Environment.SpecialFolder.ProgramFiles, "ProgramFiles", "ProgramFiles(x86)")))
    End Function
End Module
