' Groups independent helpers: opening addresses through the shell, starting programs, and
' restarting a remote-assistance executable after asking to close running copies. It also copies a
' folder tree, posts a message over HTTP, appends identity-status changes to a log, builds an HL7
' v2 patient-update message, and lists top-level windows through user32. The helpers share only
' the module constants and global values such as nomApplication and siteinternet.
' lancerTeleassistance falls back on SiteDALNERIA, so both need a form whose window handle can be
' passed to the shell.
Option Compare Text
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO
Imports System.Net
Imports DMPLibrary
Imports Structures_publiques_services

Public Module mOutils
    Private Const CPT_CLASSNAMESIZE As Integer = 256
    Private Const CPT_CAPTIONSIZE As Integer = 256
    ''' <summary>
    ''' Written before every class name and every caption and once after the last one, so the list
    ''' reads &lt;#F&gt;class&lt;#F&gt;caption...&lt;#F&gt;.
    ''' </summary>
    Private Const CPT_SEPAR As String = "<#F>"

    ''' <summary>
    ''' With a zero parent, FindWindowEx searches top-level windows and returns the one after
    ''' hwndChildAfter, or the first one when that is zero.
    ''' </summary>
    <DllImport("user32.dll", SetLastError:=False, CharSet:=CharSet.Auto)> _
     Private Function FindWindowEx(ByVal hwndParent As IntPtr, _
       ByVal hwndChildAfter As IntPtr, _
       ByVal lpszClass As String, _
       ByVal lpszWindow As String) As IntPtr

    End Function

    <DllImport("user32.dll", SetLastError:=False, CharSet:=CharSet.Auto)> _
    Private Function GetClassName(ByVal hwnd As IntPtr, _
      ByVal lpClassName As StringBuilder, ByVal nMaxCount As Integer) As Integer

    End Function

    <DllImport("user32.dll", SetLastError:=False, CharSet:=CharSet.Auto)> _
    Private Function GetWindowText(ByVal hwnd As IntPtr, _
     ByVal lpWindowText As StringBuilder, ByVal nMaxCount As Integer) As Integer

    End Function

    ''' <summary>
    ''' For a top-level window this returns its owner, so zero means the window has neither a parent
    ''' nor an owner.
    ''' </summary>
    <DllImport("user32.dll", SetLastError:=False, CharSet:=CharSet.Auto)> _
    Private Function GetParent(ByVal hwnd As IntPtr) As IntPtr

    End Function

    ''' <summary>
    ''' ANSI entry point; a result above 32 means success, and the helpers below only store it in
    ''' rep.
    ''' </summary>
    Friend Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Private Const SW_NORMAL As Integer = 1

    Public Sub SiteDALNERIA(ByRef frm As Form)
        Dim rep As Integer = 0
        ' siteinternet is opened with its default handler, using the form's window as owner.
        rep = ShellExecute(frm.Handle.ToInt32, "Open", siteinternet, vbNullString, vbNullString, SW_NORMAL)
    End Sub

    Public Sub Plangoogle(ByRef frm As System.Windows.Forms.Form, ByRef chaine As String)
        Dim rep As Integer = 0
        ' chaine is appended as given to the map search query.
        rep = ShellExecute(frm.Handle.ToInt32, "Open", "http://maps.google.fr/maps?f=q&hl=fr&geocode=&q=" & chaine, vbNullString, vbNullString, SW_NORMAL)
    End Sub

    ''' <summary>
    ''' An empty WorkingDirectory leaves the current directory in use.
    ''' </summary>
    Public Sub LancerProcessSimple(processName As String, Optional arguments As String = "", Optional WorkingDirectory As String = "")
        Dim clickOnceProcess As New Process
        clickOnceProcess.StartInfo.FileName = processName
        clickOnceProcess.StartInfo.Arguments = arguments
        clickOnceProcess.StartInfo.WorkingDirectory = WorkingDirectory
        clickOnceProcess.EnableRaisingEvents = False
        Dim started As Boolean = clickOnceProcess.Start()
        If started = False Then
        End If
    End Sub

    Public Sub lancerTeleassistance(ByVal processTeleAssistance As String, ByRef frmSync As Form)
        Try
            Dim aProcess() As Process
            Dim i As Integer
            ' The exact name is tried first, then with " (32 bits)" and then " (64 bits)"
            ' appended, stopping at the first name that finds processes.
            aProcess = System.Diagnostics.Process.GetProcessesByName(processTeleAssistance)
            If aProcess.Count = 0 Then
                aProcess = System.Diagnostics.Process.GetProcessesByName(processTeleAssistance & " (32 bits)")
            End If
            If aProcess.Count = 0 Then
                aProcess = System.Diagnostics.Process.GetProcessesByName(processTeleAssistance & " (64 bits)")
            End If

            If aProcess.Count > 0 Then

                ' OK kills every process found before launching; Cancel returns without launching
                ' anything.
                If DialogResult.OK = MessageBox.Show("D'autres instances de " & processTeleAssistance & " sont en cours d'execution, celles -ci vont être fermées?", "", MessageBoxButtons.OKCancel) Then
                    For i = 0 To aProcess.Count - 1
                        aProcess(i).Kill()
                    Next
                Else
                    Exit Sub
                End If
            End If
            Dim clickOnceProcess As New Process
            ' Under Option Compare Text this match ignores case. That one name starts an
            ' executable with a different file name; any other name starts "<name>.exe" from the
            ' application folder.
            If processTeleAssistance = "Teamviewer" Then
                clickOnceProcess.StartInfo.FileName = Application.StartupPath & "/Tele_Assistance_Teltarex" & ".exe"
            Else
                clickOnceProcess.StartInfo.FileName = Application.StartupPath & "/" & processTeleAssistance & ".exe"
            End If

            clickOnceProcess.StartInfo.Arguments = ""
            clickOnceProcess.EnableRaisingEvents = False
            Dim started As Boolean = clickOnceProcess.Start()
            ' Start returning False and any exception both end the same way: a plain message for
            ' one application name, otherwise an offer to open the site.
            If started = False Then
                If nomApplication = "TELTAREX" Then
                    MessageBox.Show("Impossible de Lancer la Teleassistance")
                Else
                    If MessageBox.Show("Impossible de Lancer la Teleassistance, veuillez la télécharger sur le site Web de DALNERIA" & ControlChars.CrLf & "Voulez vous ouvrir le Site Web ?", "Lancement Impossible", MessageBoxButtons.YesNo) = vbYes Then
                        SiteDALNERIA(frmSync)
                    End If
                End If
            End If
        Catch ex As Exception
            If nomApplication = "TELTAREX" Then
                MessageBox.Show("Impossible de Lancer la Teleassistance")
            Else
                If MessageBox.Show("Impossible de Lancer la Teleassistance, veuillez la télécharger sur le site Web de DALNERIA" & ControlChars.CrLf & "Voulez vous ouvrir le Site Web ?", "Lancement Impossible", MessageBoxButtons.YesNo) = vbYes Then
                    SiteDALNERIA(frmSync)
                End If
            End If
        End Try
    End Sub


    '
    ' Recopier un dossier et tous ses sous-dossiers dans un autre dossier
    '
    Public Sub CopyAllFolder(ByVal source As DirectoryInfo, ByVal target As DirectoryInfo)
        ' Creates the target (no error if it already exists) and copies every file with overwrite.
        ' It then recurses depth-first into each subfolder, and CreateSubdirectory returns the
        ' existing folder when one is already there.
        Directory.CreateDirectory(target.FullName)

        ' Copie de tous les fichiers
        Dim fi As FileInfo
        For Each fi In source.GetFiles()
            fi.CopyTo(Path.Combine(target.FullName, fi.Name), True)
        Next

        ' Copie de tous sous-répertoires
        Dim di As DirectoryInfo, nextTargetSubDir As DirectoryInfo
        For Each di In source.GetDirectories()
            nextTargetSubDir = target.CreateSubdirectory(di.Name)
            CopyAllFolder(di, nextTargetSubDir)
        Next
    End Sub

    Public Sub sendHL7Message(ByVal message As String)
        ' URL du serveur MLLP
        Dim url As String = ServiceCommon.adresseService("https://203.0.113.10:10011")

        ' Créer une requête HTTP
        Dim request As HttpWebRequest = WebRequest.Create(url)
        ' ContentLength must be the UTF-8 byte count and must be set before the request stream is
        ' opened. With "é" in the message, the byte count exceeds the character count.
        request.Method = "POST"
        request.ContentType = "application/hl7-v2"

        ' Convertir le message en tableau d'octets
        Dim data As Byte() = Encoding.UTF8.GetBytes(message)
        request.ContentLength = data.Length

        ' Écrire le message dans le flux de la requête
        Using stream = request.GetRequestStream()
            stream.Write(data, 0, data.Length)
        End Using

        ' Lire la réponse du serveur
        Using response As HttpWebResponse = request.GetResponse()
            Using responseStream = response.GetResponseStream()
                Using reader = New StreamReader(responseStream)
                    Dim result = reader.ReadToEnd()
                    Console.WriteLine("Response: " & result)
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Records a change of a patient's identity status (the status of his first identity before
    ''' and after) in TLSI/FisiINS.log, in the ';' fields frmTracesINS reads: date;time;operation;
    ''' before;after;practitioner;patient;mode.
    ''' </summary>
    Public Sub logChangementStatut(ByVal avant As INDIVIDU_INS, ByVal apres As INDIVIDU_INS, ByVal idPatient As String)
        ' A missing identity or an empty history counts as Provisoire, both before and after.
        Dim statutAvant As statutIdentite = If(avant IsNot Nothing AndAlso avant.ins_histo.Count > 0, avant.ins_histo(0).statut, statutIdentite.Provisoire)
        Dim statutApres As statutIdentite = If(apres IsNot Nothing AndAlso apres.ins_histo.Count > 0, apres.ins_histo(0).statut, statutIdentite.Provisoire)
        ' Invariant culture keeps the separators fixed; "ff" adds hundredths of a second after a
        ' colon. The fields follow, then a trailing ";" and a new line.
        Dim ligne As String = Date.Now.ToString("dd/MM/yyyy;HH:mm:ss:ff", Globalization.CultureInfo.InvariantCulture) & ";CHANGEMENT STATUT;" & statutAvant.ToString() & ";" &
            statutApres.ToString() & ";PRATICIEN : " & ServiceCommon.id_National & ";PATIENT : " & idPatient & ";MODE : Manuel;" & vbNewLine
        ' Creating the folder is a no-op if it exists, and the line is appended to the file, never
        ' overwriting it.
        Directory.CreateDirectory(Application.StartupPath & "/TLSI/")
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiINS.log", ligne, True)
    End Sub

    ''' <summary>
    ''' Returns "" when the base has no patient record or any step throws. Otherwise it returns MSH,
    ''' EVN, PID and PV1 segments, each ended by CRLF.
    ''' </summary>
    Public Function getLogModificationHL7(ByVal idPatient As String, ByVal new_statut As statutIdentite) As String
        Dim hl7Message As String = ""
        Dim maintenant As Date = DateTime.Now

        'getInfosINSPatient
        Try
            Dim infoINS As INDIVIDU_INS = teleservices_lib_dmp.getInfosINSPatient(idPatient)
            Dim info As structures_publiques_cartevitale.donnpatass = teleservices_librairie.getInfosPatientBaseIdent(idPatient)
            If info Is Nothing Then
                Return ""
            End If
            ' MSH (Message Header Segment)
            hl7Message = "MSH|^~\&|" & nomApplication & "|" & situcps(situec).Fields(CPS_RAISON_SOCIALE_STRUCTURE) & "|" & _
                    nomApplication & "|" & situcps(situec).Fields(CPS_RAISON_SOCIALE_STRUCTURE) & "|" & _
                    maintenant.ToString("yyyyMMddHHmmss") & "||"
            ' Message type ADT^A31^ADT_A05, control ID "M" plus a timestamp, processing ID P and
            ' version 2.5.
            hl7Message += "ADT^A31^ADT_A05|M" & DateTime.Now.ToString("yyMMddHHmmss") & "|P|2.5^FRA^2.4|" & vbCrLf

            ' EVN (Event Type Segment)
            hl7Message += "EVN|A31|" & maintenant.ToString("yyyyMMddHHmmss") & "||" & vbCrLf

            ' PID (Patient Identification Segment)
            Dim dateAnnif As Date
            Dim tDateAnnif As String = ""
            ' A birth date that does not parse as dd/MM/yyyy leaves PID-7 empty.
            If Date.TryParseExact(info.datenais, "dd/MM/yyyy", Nothing, System.Globalization.DateTimeStyles.None, dateAnnif) Then
                tDateAnnif = dateAnnif.ToString("yyyyMMdd")
            End If
            Dim listeINS As String = ""
            ' PID-3 comes from the first history entry: number^^ISO^OID^NH^^ followed by dates.
            ' Qualifiee adds only entry 0's verification date. Any other status adds a start and
            ' an end: the start is entry 1's date when present, else entry 0's, and the end is
            ' entry 0's. So entries dated d0 and d1 give ...^NH^^d1^d0.
            If infoINS.ins_histo.Count > 0 Then
                listeINS = infoINS.ins_histo(0).num_identifiant & "^^ISO^" & infoINS.ins_histo(0).OID & "^NH^^"
                If new_statut = statutIdentite.Qualifiee Then
                    listeINS += infoINS.ins_histo(0).dateVerif.ToString("yyyyMMdd")
                Else
                    Dim dateStatuéProvisoire As String = infoINS.ins_histo(0).dateVerif.ToString("yyyyMMdd")
                    If infoINS.ins_histo.Count > 1 Then
                        dateStatuéProvisoire = infoINS.ins_histo(1).dateVerif.ToString("yyyyMMdd")
                    End If
                    listeINS += dateStatuéProvisoire & "^" & infoINS.ins_histo(0).dateVerif.ToString("yyyyMMdd")
                End If
            End If

            Dim champADR As String = ""
            ' CRLF inside the address becomes the HL7 escape \X0D\, and any lone LF left over is
            ' dropped.
            champADR = info.adresse.Replace(vbCrLf, "\X0D\")
            champADR = champADR.Replace(vbLf, "")
            ' Birth name and first name come first, with name type L. A different, non-empty used
            ' name is added as a "~" repetition typed D. Its first name defaults to the first
            ' name, and that default is written back into info.
            Dim tNomPrenom As String = info.nomNaissance & "^" & info.prenom & "^^^^^L"
            If info.nom <> info.nomNaissance And info.nom.Length > 0 Then
                If info.prenomUtilise.Length = 0 Then info.prenomUtilise = info.prenom
                tNomPrenom += "~" & info.nom & "^" & info.prenomUtilise & "^^^^^D"
            End If

            Dim champTel As String = ""
            ' Field positions are PID-3 identifiers, PID-5 names, PID-7 birth date and PID-8 sex,
            ' with "H" mapped to "M" and other values passed as given. PID-11 is
            ' address^^city^^postcode^FRANCE, PID-13 an empty phone, PID-16 U and PID-18 the
            ' patient's base identifier.
            hl7Message += "PID|1||" & listeINS & "||" & tNomPrenom & "||" & tDateAnnif & "|" & IIf(info.sexe = "H", "M", info.sexe) & "|||" & champADR & "^^" & info.ville & "^^" & info.cp & "^FRANCE" & "||" & champTel & "|||U||" & info.identPatient & "|||" & vbCrLf
            hl7Message += "PV1|1|N||||||||||||||||||||" & vbCrLf


        Catch
            Return ""
        End Try
        Return hl7Message
    End Function


    'API corrigé pour IPC
    Public Function fisuti32_ListeFenetres(ByRef pBuf As String, _
                           ByVal lBuf As Integer, _
                           ByVal lWithCaptionOnly As Integer, _
                           ByVal lAppOnly As Integer) As Integer


        ' Returns the list's length and sets pBuf. It returns -1 without touching pBuf when lBuf
        ' is not positive or the list is longer than lBuf. With no window kept, it returns 0 and
        ' pBuf becomes "". Example: if only class A with caption x is kept, pBuf is <#F>A<#F>x<#F>
        ' and the result is 14.
        Dim hWindow As IntPtr
        Dim hParent As IntPtr
        Dim hPrec As IntPtr
        Dim sClassName As New StringBuilder(CPT_CLASSNAMESIZE + 1)
        Dim sCaption As New StringBuilder(CPT_CAPTIONSIZE + 1)
        Dim lTemp As Integer
        Dim sListe As New StringBuilder()

        If lBuf <= 0 Then Return -1

        hWindow = IntPtr.Zero
        hPrec = IntPtr.Zero
        hParent = IntPtr.Zero
        Trace.WriteLine("-------------------------------------")

        Do
            ' Passing the previous handle walks all top-level windows one by one; the loop ends
            ' when FindWindowEx returns zero.
            hWindow = FindWindowEx(IntPtr.Zero, hPrec, Nothing, Nothing)

            ' Both builders are reused on each pass, and each call overwrites their content,
            ' capped at 256 characters including the terminator.
            If Not hWindow.Equals(IntPtr.Zero) Then

                ' Nom de classe (non utilisé ici)
                lTemp = GetClassName(hWindow, sClassName, CPT_CLASSNAMESIZE)

                ' Titre de la fenêtre
                lTemp = GetWindowText(hWindow, sCaption, CPT_CAPTIONSIZE)

                ' Fenêtre parente
                hParent = GetParent(hWindow)

                ' Test si critères présents
                If (lWithCaptionOnly <> 0 AndAlso _
                  sCaption.Length > 0) OrElse (lWithCaptionOnly = 0) Then
                    ' A zero flag disables its filter. A non-zero lWithCaptionOnly keeps only
                    ' windows with a caption, and a non-zero lAppOnly keeps only windows with no
                    ' parent or owner.
                    If (lAppOnly <> 0 AndAlso _
                      hParent.Equals(IntPtr.Zero)) OrElse (lAppOnly = 0) Then
                        Trace.WriteLine( _
                          String.Format("WindowClass={0}     Caption={1}", _
                          sClassName.ToString(), sCaption.ToString()))
                        sListe.Append(CPT_SEPAR)
                        sListe.Append(sClassName.ToString())
                        sListe.Append(CPT_SEPAR)
                        sListe.Append(sCaption.ToString())
                    End If
                End If

                ' Save previous
                hPrec = hWindow
            End If
        Loop While Not hWindow.Equals(IntPtr.Zero)

        ' The closing separator is added only when something was listed.
        If sListe.Length > 0 Then
            sListe.Append(CPT_SEPAR)
        End If

        ' lBuf is compared with the character count, not a byte count.
        If sListe.Length > lBuf Then Return -1

        pBuf = sListe.ToString()
        Return sListe.Length

    End Function

End Module
