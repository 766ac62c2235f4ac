' Lets the user pick a card reader among the serial and PC/SC devices reported by WMI, and records
' that choice in an application INI file and in a channel INI file made of CANALn sections. On
' load the form stops two named processes, decides which application INI to use, reads the current
' reader ids and resource names, and fills ListView2 through refreshDevicesList. The refresh
' button and the serial checkbox rebuild the list in the same way. Right-clicks move the C, V and
' C/V roles between rows, and the Use button writes the selected reader's id and resource names.
' Helper functions add, find, delete and renumber CANAL sections, and the lecteurs list must stay
' in the same order as the ListView rows.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.IO
Imports System.IO.File
Imports System.Data
Imports System.Text
Public Class frmChoixLecteur
    ''' <summary>
    ''' Full path of the application INI, set only in Load. Every later read or write of the general
    ''' section uses it, so Load must run before any handler writes.
    ''' </summary>
    Private filenameIni As String
    ''' <summary>
    ''' Reader ids taken from the application INI or from InfosLecteurGalss. A serial device whose
    ''' DeviceID equals one of them is kept even when its vendor is unknown. The list shows C/V only
    ''' when both ids are equal and match the row.
    ''' </summary>
    Private lecteurActuelVitale As String
    Private lecteurActuelCPS As String
    ''' <summary>
    ''' Readers found by the last refresh, added in the same order as the ListView2 rows. Handlers
    ''' index it with ListView row indices, so it must never be rebuilt without rebuilding the list.
    ''' </summary>
    Private lecteurs As List(Of lecteur)
    Public Const WM_CLOSE As Integer = &H10
    ''' <summary>
    ''' ANSI SendMessage, with lParam marshalled by reference as an ANSI BSTR. The window handle and
    ''' the result are typed as Integer.
    ''' </summary>
    <DllImport("user32", EntryPoint:="SendMessageA", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)>
    Public Shared Function SendMessage(ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer,
    <MarshalAs(UnmanagedType.AnsiBStr)> ByRef lParam As String) As Integer
    End Function
    ''' <summary>
    ''' ANSI FindWindow, with both strings passed as VB by-reference strings. It returns the
    ''' matching window handle as an Integer, or zero when no window matches.
    ''' </summary>
    <DllImport("user32", EntryPoint:="FindWindowA", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)>
    Public Shared Function FindWindow(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpClassName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpWindowName As String) As Integer
    End Function
    ''' <summary>
    ''' Protocol values written as the Protocole key when channels are built: the PSS one for serial
    ''' channels, the PCSC one by ajouteCanalPCSC. Both start at -1, and the shown code writes them
    ''' as they stand.
    ''' </summary>
    Dim indexProtocolePSS As Int16 = -1
    Dim indexProtocolePCSC As Int16 = -1
    ''' <summary>
    ''' Kills every running process with the given name (GetProcessesByName expects no extension);
    ''' an empty name does nothing. When MessageIfKillOK is not blank, it waits for each killed
    ''' process and shows the message if the exit code is nonzero. With a blank message it does not
    ''' wait. Any exception, such as access denied on one process, is swallowed and ends the loop
    ''' silently.
    ''' </summary>
    Sub KillProcess(ByRef NameProcess As String, ByRef ExeToShellIfCantKill As String, ByRef MessageIfKillOK As String)
        Dim proc() As Process
        Dim Index As Integer
        Try
            If NameProcess <> "" Then
                proc = Process.GetProcessesByName(NameProcess)
                For Index = 0 To proc.Count - 1
                    proc(Index).Kill()
                    If Len(Trim(MessageIfKillOK)) > 0 Then
                        ' ExitCode can only be read after the process has exited, so the wait must
                        ' come first.
                        proc(Index).WaitForExit()
                        If proc(Index).ExitCode <> 0 Then
                            MsgBox(Trim(MessageIfKillOK), MsgBoxStyle.Information)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: the processes are stopped first, then the INI path is resolved, then the
    ''' ids are read, getCanal is checked, and only then is the list filled. If getCanal fails, the
    ''' form stays open with an empty list.
    ''' </summary>
    Private Sub frmChoixLecteur_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim configFullPath As String
        Dim productvalue As String
        Dim resEM As String, resPCSC As String
        Dim longueur As Int32
        KillProcess("Galsvw32", "", "")
        KillProcess("Galsvw64", "", "")
        ' A non-empty command line is taken whole as the INI path. Otherwise the first folder that
        ' holds the file wins: c:\FISI, then the startup folder. If neither does, the Windows
        ' folder is used even when the file is missing there.
        If Command() = "" Then
            filenameIni = "valdelia.ini"
            If (File.Exists("c:\FISI\" & filenameIni) = False) Then
                Try
                    Dim WinPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Windows)
                    If Not File.Exists(Application.StartupPath & "\" & filenameIni) Then
                        filenameIni = WinPath & "\" & filenameIni
                    Else
                        filenameIni = Application.StartupPath & "\" & filenameIni
                    End If
                Catch ex As Exception
                End Try
            Else
                filenameIni = "c:\FISI\" & filenameIni
            End If
        Else
            filenameIni = Command()
        End If

        ' A per-user VirtualStore copy of the channel INI means writes to the Windows folder copy
        ' could be redirected there, so the form closes instead of editing settings.
        If (File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\VirtualStore\Windows" + "\galss.ini") = True) Then
            MessageBox.Show("Attention galls.ini dans le virtual store! Impossible de modifier les paramètres")
            Close()
            Exit Sub
        End If
        ListView2.View = View.Details
        ListView2.FullRowSelect = True
        ListView2.SmallImageList = ImageList1

        ' The buffer is reused by every read, and 255 is passed as its size.
        ' GetPrivateProfileString returns the number of characters copied, so Left(productvalue,
        ' longueur) drops the padding and any leftovers from an earlier, longer value. For
        ' example, reading "ABC" returns 3 and yields "ABC".
        productvalue = New String(" "c, 256)
        longueur = GetPrivateProfileString("general", "lecteurId", "", productvalue, 255, filenameIni)
        lecteurActuelVitale = Microsoft.VisualBasic.Left(productvalue, longueur)
        ' lecteurId is the default for both roles. The role-specific keys below override it only
        ' when they are present and non-empty.
        lecteurActuelCPS = lecteurActuelVitale
        longueur = GetPrivateProfileString("general", "lecteurVitaleId", "", productvalue, 255, filenameIni)
        If longueur > 0 Then
            lecteurActuelVitale = Microsoft.VisualBasic.Left(productvalue, longueur)
        End If
        longueur = GetPrivateProfileString("general", "lecteurCPSId", "", productvalue, 255, filenameIni)
        If longueur > 0 Then
            lecteurActuelCPS = Microsoft.VisualBasic.Left(productvalue, longueur)
        End If
        ' When the keys are absent, the resource names default to "CPS" and "Log_SV". They are
        ' passed to InfosLecteurGalss.getCanal together with the INI path.
        longueur = GetPrivateProfileString("general", "resCPS", "CPS", productvalue, 255, filenameIni)
        resPCSC = Microsoft.VisualBasic.Left(productvalue, longueur)
        longueur = GetPrivateProfileString("general", "resvitale", "Log_SV", productvalue, 255, filenameIni)
        resEM = Microsoft.VisualBasic.Left(productvalue, longueur)
        If InfosLecteurGalss.getCanal(filenameIni, True, resPCSC, resEM) = False Then
            MessageBox.Show("canal non trouve dans le fichier Galls.ini")
            Exit Sub
        End If
        ' Falls back to the identifiers held by InfosLecteurGalss only when the application INI
        ' gave nothing for that role.
        If lecteurActuelVitale.Length = 0 Then lecteurActuelVitale = InfosLecteurGalss.identifiantActuelVitale
        If lecteurActuelCPS.Length = 0 Then lecteurActuelCPS = InfosLecteurGalss.identifiantActuelCPS
        refreshDevicesList()

    End Sub
    ''' <summary>
    ''' Returns the WMI DeviceID of the first PnP entity whose caption ends in "(COMn)" with n equal
    ''' to index. It returns "" when no such entity exists, or when the match is a plain
    ''' communications port. Captions without a number, or any parsing error, are skipped by the
    ''' per-device catch.
    ''' </summary>
    Private Function getDeviceId(ByVal index As Integer) As String
        Dim search As New ManagementObjectSearcher("Select * From Win32_PnPEntity")
        Dim collection As ManagementObjectCollection = search.Get
        For Each device As ManagementObject In collection
            Try
                Dim caption As Object = device("Caption")
                If caption Is Nothing Then Continue For

                Dim strCaption As String = caption.ToString()

                If strCaption.Contains("COM") Then
                    'Checks if index needs to be the same as the COM. Change == into <= to check that COM higher than tested index won't be selected
                    Dim indexTested As Integer = -1
                    Dim portId As String = ""
                    ' Example: "USB Serial Device (COM3)" gives "(COM3)", then "COM3" once the
                    ' parentheses are removed. Substring(3) then yields 3.
                    Dim idText As String = strCaption.Substring(strCaption.LastIndexOf("(COM")).Replace("(", String.Empty).Replace(")", String.Empty)
                    If idText.Length > 3 Then indexTested = Convert.ToInt32(idText.Substring(3))
                    If indexTested = index Then
                        ' A matching "Communications Port" entry returns the empty portId rather
                        ' than continuing the search.
                        If Not strCaption.Contains("Communications Port") Then
                            portId = device.GetPropertyValue("DeviceID")
                        End If
                        Return portId
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Rebuilds lecteurs and ListView2 from scratch. First it classifies every WMI PnP entity as a
    ''' COM port, a PC/SC reader or neither, and derives a type label and image index for it. Then
    ''' it adds one list row per recorded reader and marks the current CPS/Vitale roles.
    ''' </summary>
    Private Sub refreshDevicesList()
        Dim i As Integer
        Dim hContext As Integer
        Dim ret As Integer
        Dim nbReaders As Integer
        Dim readerslist As String
        Dim readersBuffer() As Byte

        Dim ReaderName As String
        Dim readerTelium As Boolean
        Dim deviceId As String
        Dim res As Boolean
        Dim BufferLen As Integer
        Dim Buffer() As Byte
        Dim readerId As String

        ' Clear also removes the columns, which is why the four headings are added again on every
        ' refresh.
        ListView2.Clear()

        ' Add the column headings
        ListView2.Columns.Add("Lecteur", 40, HorizontalAlignment.Center)
        ListView2.Columns.Add("Nom", 70, HorizontalAlignment.Left)
        ListView2.Columns.Add("Port", 30, HorizontalAlignment.Center)
        ListView2.Columns.Add("Res", 30, HorizontalAlignment.Center)

        lecteurs = New List(Of lecteur)
        ListView2.Select()

        Dim searcher As New ManagementObjectSearcher("Select * From Win32_PnPEntity")
        Dim moc As ManagementObjectCollection = searcher.Get
        For Each mo As ManagementBaseObject In moc
            Try
                Dim t As String = mo.ToString
                Dim caption As String = ""
                ' An entity without a caption keeps an empty caption, so it can only be classified
                ' through its deviceId.
                Try
                    caption = mo("Caption").ToString()
                Catch ex As Exception
                End Try
                Dim isCOM As Boolean = False
                Dim isPCSC As Boolean = False

                Dim deviceId_s As String = ""
                Dim typeLect As String = ""
                Dim image_index As Integer = 0
                ' Any caption containing the uppercase text COM counts as a port. Only other
                ' entities have their deviceId checked for the smart card enumerator.
                If caption.Contains("COM") Then
                    isCOM = True
                Else
                    deviceId_s = mo("deviceId")
                    ' A deviceId containing SCDEVICEENUM, but not the bus variant SCDEVICEENUMBUS,
                    ' marks a PC/SC reader device.
                    If deviceId_s.Contains("SCDEVICEENUM") And (Not deviceId_s.Contains("SCDEVICEENUMBUS")) Then
                        isPCSC = True
                    End If
                End If
                ' A smart card context is opened and released for each entity. A failure only
                ' shows the error code, and the calls below still run with whatever handle was
                ' returned.
                ret = WinSCard.SCardEstablishContext(WinSCard.SCARD_SCOPE_USER, IntPtr.Zero, IntPtr.Zero, hContext)
                If (ret <> WinSCard.SCARD_S_SUCCESS) Then
                    MsgBox("Error returned by SCardEstablishContext() " & ret)
                End If
                ReDim readersBuffer(500)
                ret = WinSCard.SCardListReaders(hContext, Nothing, readersBuffer, nbReaders)
                readerslist = ASCIIEncoding.ASCII.GetString(readersBuffer)
                BufferLen = -1
                ' Two calls are made: the first, with a Nothing buffer, asks for the required
                ' length in BufferLen; the second fills a buffer of that size. The caption is used
                ' as the reader name.
                WinSCard.SCardGetReaderDeviceInstanceId(hContext, caption, Nothing, BufferLen)
                ReDim Buffer(BufferLen)
                WinSCard.SCardGetReaderDeviceInstanceId(hContext, caption, Buffer, BufferLen)
                readerId = ASCIIEncoding.ASCII.GetString(Buffer)
                WinSCard.SCardReleaseContext(hContext)
                If isCOM Or isPCSC Then
                    typeLect = "LECTEUR"
                    image_index = 0
                    Dim portIndex As Integer = 0
                    Dim isMulti As Boolean = False
                    Dim strCom As String = ""
                    If isPCSC Then
                        typeLect = "PC/SC"
                        image_index = 6
                        ' Finds the last word that is not numeric by walking backwards. Example:
                        ' "Prim34 CPS 1" splits into three words; "1" is numeric and "CPS" is not,
                        ' so indexCarLect is 1.
                        Dim tabCaption() As String = caption.Split(" ")
                        Dim indexCarLect As Integer
                        For indexCarLect = tabCaption.Length - 1 To 0 Step -1
                            If IsNumeric(tabCaption(indexCarLect)) = False Then
                                Exit For
                            End If
                        Next
                        Dim xcaption As String = caption
                        ' If indexCarLect is 0 (a single leading word) or -1 (all words numeric),
                        ' the caption is kept whole. No type refinement or duplicate check is done
                        ' in that case.
                        If indexCarLect > 0 Then
                            Dim ch As String = tabCaption(indexCarLect)
                            ' The device instance id test is made before the checks on the last
                            ' word, so it takes precedence over them.
                            If readerId.Contains("USB\VID_0B00&PID_0091") Then
                                typeLect = "Vitalact3S(PCSC)"
                                image_index = 2
                            ElseIf (ch = "TELIUM") Then
                                typeLect = "Prium4 (PCSC)"
                                image_index = 3
                            ElseIf (ch = "XIRING") Then
                                typeLect = "Set2 (PCSC)"
                                image_index = 1
                            End If
                            ' Rebuilds the caption from words 0 through indexCarLect, which drops
                            ' the trailing numbers. "Prim34 CPS 1" becomes "Prim34 CPS".
                            xcaption = ""
                            For j As Integer = 0 To indexCarLect
                                If j > 0 Then xcaption = xcaption & " "
                                xcaption = xcaption & tabCaption(j)
                            Next

                            'la caption est de la forme xxxx nombre nombre. Dans ce cas, on considere qu'on a un lecteur multi fente.
                            'donc on ne teste pas la caption (s'il est different que quand on a un lecteur simple fente
                            'ex: Prim34 CPS, Prium42 CPS, Prium43 CPS... qui ont respectivement un id different
                            Dim isAlreadyRecorded As Boolean = False

                            ' Several slot entities can share one base caption. Only the first one
                            ' is recorded; later matches just flag that entry as multi-slot.
                            For j As Integer = 0 To lecteurs.Count - 1
                                'ex: xcaption= Prim34 CPS 1
                                If lecteurs(j).caption = xcaption And Not lecteurs(j).caption.Contains("Smart Card Reader") Then
                                    isAlreadyRecorded = True 'xcaption deja vu le a l'index j ==> on positionne un aouv el objet lecteurs[j] pour le lecteur multi fente
                                    lecteurs(j).multifente = True
                                    Exit For
                                End If
                            Next

                            ' Skips to the next WMI entity, so no second lecteur is added for
                            ' another slot of the same reader.
                            If isAlreadyRecorded Then Continue For
                        End If

                        ' PC/SC readers keep the PnP deviceId as their id and always get port
                        ' index 0. Later code relies on that 0 in the Port column.
                        Dim lect As New lecteur
                        lect.caption = xcaption
                        lect.multifente = False
                        lect.lecteurId = deviceId_s
                        lect.typeLecteur = typeLect
                        lect.isPCSC = True
                        lect.imageLecteurIndex = image_index
                        lect.portIndex = 0
                        lecteurs.Add(lect)
                    End If
                    If isCOM Then
                        ' The port number comes from the last "(COMn)" in the caption. A caption
                        ' without it throws, and the error is reported by the outer catch.
                        Dim idText As String = caption.Substring(caption.LastIndexOf("(COM")).Replace("(", String.Empty).Replace(")", String.Empty)
                        If idText.Length > 3 Then portIndex = Convert.ToInt32(idText.Substring(3))
                        ' Plain serial ports are recognised by English or French wording. They are
                        ' listed only while serialCb is checked, and always use image 5.
                        If caption.Contains("Communications Port") Or caption.Contains("Port de communication") Then
                            If serialCb.Checked Then
                                Dim lect As New lecteur
                                lect.lecteurId = deviceId_s
                                lect.caption = caption
                                lect.typeLecteur = "Port Serie"
                                lect.isPCSC = False
                                lect.imageLecteurIndex = 5
                                lect.portIndex = portIndex
                                lecteurs.Add(lect)
                            End If
                        Else
                            Dim isEM = False
                            ' Example: a DeviceID of "USB\VID_1234&PID_ABCD\..." gives vid "1234"
                            ' and productId "ABCD". The +4 skips "VID_" or "PID_", and the next
                            ' four characters are taken.
                            deviceId_s = mo.GetPropertyValue("DeviceID")
                            Dim indexVID As Integer = deviceId_s.LastIndexOf("VID")
                            Dim vid As String = deviceId_s.Substring(indexVID + 4, 4)
                            Dim indexPID As Integer = deviceId_s.LastIndexOf("PID")
                            Dim productId As String = deviceId_s.Substring(indexPID + 4, 4)
                            ' A device that is already configured is kept even when its vendor is
                            ' not in the table below. It then keeps the generic type "LECTEUR" and
                            ' image 0.
                            If lecteurActuelCPS = deviceId_s Or lecteurActuelVitale = deviceId_s Then isEM = True
                            ' Each listed vendor id marks the device as a reader. Known product
                            ' ids get a specific label and image, and any other product keeps
                            ' image 0 with the vendor's generic label.
                            If vid = "0F14" Then
                                isEM = True
                                Select Case productId
                                    Case "0005"
                                        typeLect = "VITAL'ACT"
                                        image_index = 2
                                    Case "000B"
                                        typeLect = "PRIUM3S"
                                        image_index = 3
                                    Case "0012"
                                        typeLect = "VITAL'ACT3S"
                                        image_index = 2
                                    Case "0014"
                                        typeLect = "SET2"
                                        image_index = 1
                                    Case Else
                                        typeLect = "INGENICO"
                                End Select
                            ElseIf vid = "0B00" Then
                                isEM = True
                                If productId = "0077" Then
                                    typeLect = "PRIUM4/ICT250/IWL250"
                                    image_index = 3
                                Else
                                    typeLect = "INGENICO"
                                End If
                            ElseIf vid = "079B" Then
                                isEM = True
                                If productId = "0028" Then
                                    typeLect = "EFT930/TWIN31"
                                    image_index = 4
                                Else
                                    typeLect = "SAGEM"
                                End If
                            End If
                            If isEM Then
                                Dim lect As New lecteur
                                lect.lecteurId = deviceId_s
                                lect.caption = caption
                                lect.typeLecteur = typeLect
                                lect.isPCSC = False
                                lect.imageLecteurIndex = image_index
                                lect.portIndex = portIndex
                                lecteurs.Add(lect)
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception

                ' An error on one entity is shown, and the scan moves on to the next entity.
                MsgBox(ex.Message)
            End Try
        Next

        ' Each row shows the type, the port number and a role label. Any exception while filling
        ' ends the loop without a message, leaving the rows added so far.
        Try
            For i = 0 To lecteurs.Count - 1 'index
                Dim lvItem As New ListViewItem

                lvItem.UseItemStyleForSubItems = False
                lvItem.ImageIndex = lecteurs(i).imageLecteurIndex
                lvItem.SubItems.Add(lecteurs(i).typeLecteur)
                ' The Port column holds portIndex, which is 0 for every PC/SC reader. The
                ' right-click and Use handlers read it back from this column.
                lvItem.SubItems.Add(lecteurs(i).portIndex)

                Dim idLectr As String = ""
                ' A row is matched against the configured ids by port number text for serial
                ' readers and by caption for PC/SC readers.
                If Not lecteurs(i).isPCSC Then
                    idLectr = Convert.ToString(lecteurs(i).portIndex)
                Else
                    idLectr = lecteurs(i).caption
                End If
                ' C/V needs the application INI ids to be equal and to match the row. Single roles
                ' are compared against InfosLecteurGalss instead.
                If (lecteurActuelVitale = lecteurActuelCPS) And (lecteurActuelVitale = idLectr) Then
                    lvItem.SubItems.Add("C/V", Color.Black, Color.Violet, Form.DefaultFont)
                ElseIf InfosLecteurGalss.identifiantActuelVitale = idLectr Then
                    lvItem.SubItems.Add("V", Color.Black, Color.Green, Form.DefaultFont)
                ElseIf InfosLecteurGalss.identifiantActuelCPS = idLectr Then
                    lvItem.SubItems.Add("C", Color.Black, Color.Red, Form.DefaultFont)
                Else
                    lvItem.SubItems.Add("")
                End If
                ' Rows holding either role are checked and selected. This preselects them, so the
                ' Use button acts on them without a click.
                If (InfosLecteurGalss.identifiantActuelVitale = idLectr) Or (InfosLecteurGalss.identifiantActuelCPS = idLectr) Then
                    lvItem.Checked = True
                    lvItem.Selected = True
                End If
                ListView2.Items.Add(lvItem)
            Next
            ' The widths add up to 99.5 percent of the control. For example, a width of 400 gives
            ' 100, 180, 58 and 60 pixels.
            ListView2.Columns(0).Width = ListView2.Width * 25 / 100
            ListView2.Columns(1).Width = ListView2.Width * 45 / 100
            ListView2.Columns(2).Width = ListView2.Width * 14.5 / 100
            ListView2.Columns(3).Width = ListView2.Width * 15 / 100
        Catch e As Exception
        End Try

    End Sub

    Private Sub RefreshButton_Click(sender As Object, e As EventArgs) Handles RefreshButton.Click
        refreshDevicesList()
    End Sub

    ''' <summary>
    ''' Deletes channel indexCanal and all its PAD and LAD subsections from the channel INI. It
    ''' returns False without touching anything when the channel has no NbPAD (or NbPAD is 0). The
    ''' bare file name is resolved by the profile API in the Windows folder.
    ''' </summary>
    Private Function nettoyerCanal(ByVal indexCanal As Int16) As Boolean
        Dim longueur, i, j, m, nbPad, nbLad As Int32, maval, productvalue, canal, padi, ladi, sectionpad, sectionlad, configini As String

        canal = "CANAL" & indexCanal
        nbPad = GetPrivateProfileint(canal, "NbPAD", 0, "galss.ini")
        If nbPad = 0 Then
            Return False
        End If
        '---------- Supprime la sous-section [section:] de la section [secteur] ----------
        maval = "CANAL" & indexCanal
        ' Passing a null section string to WritePrivateProfileSection deletes the whole section.
        i = WritePrivateProfileSection(maval, IntPtr.Zero, "galss.ini")
        For i = 1 To nbPad
            padi = ".PAD" & i
            sectionpad = maval & padi
            ' NbLAD is read before the PAD section is deleted, because the delete also removes
            ' that key.
            nbLad = GetPrivateProfileint(sectionpad, "NbLAD", 0, "galss.ini")
            m = WritePrivateProfileSection(sectionpad, IntPtr.Zero, "galss.ini")
            For j = 1 To nbLad
                ladi = ".LAD" & j
                sectionlad = sectionpad & ladi
                m = WritePrivateProfileSection(sectionlad, IntPtr.Zero, "galss.ini")
            Next
        Next
        Return True
    End Function
    ''' <summary>
    ''' Renumbers channels 0 to 50 so that the used ones (NbPAD &gt; 0) become CANAL1..CANALn in
    ''' their original order, then deletes what lies beyond n and stores n as NbCanaux. Example: if
    ''' only CANAL1 and CANAL4 are used, CANAL1 stays, CANAL4 is copied to CANAL2, channels 3 to 50
    ''' are cleaned, and NbCanaux becomes 2. The function always returns True.
    ''' </summary>
    Private Function recalerCanaux() As Boolean
        Dim longueur, i, j, k, nbPad, nbLad As Int32, maval, productvalue, canal, curCanal, padi, ladi, sectionpad, sectionlad, sectionclad, lecteurId, _section, item, value, Index As String, compteur As Int16, curCompteur As Int16
        compteur = 0
        productvalue = New String(" "c, 256)
        For curCompteur = 0 To 50
            curCanal = "CANAL" & curCompteur
            _section = "NbPAD"
            nbPad = GetPrivateProfileint(curCanal, _section, 0, "galss.ini")
            If nbPad > 0 Then
                compteur = compteur + 1
                ' A channel is copied only when its position changes. The source section is not
                ' deleted here; the cleanup loop after the scan removes it.
                If curCompteur <> compteur Then
                    'deplacer le canal curComteur vers canal compteur
                    maval = "CANAL" & curCompteur
                    item = "Caracteristiques"
                    value = ""
                    ' Only the keys named in these blocks are copied, each trimmed to its returned
                    ' length. A key missing in the source is written as an empty string.
                    longueur = GetPrivateProfileString(maval, item, value, productvalue, 255, "galss.ini")
                    sectionclad = "CANAL" & compteur
                    maval = "Caracteristiques"
                    item = Microsoft.VisualBasic.Left(productvalue, longueur)
                    WritePrivateProfileString(sectionclad, maval, item, "galss.ini")
                    maval = "CANAL" & curCompteur
                    item = "TCanal"
                    value = ""
                    longueur = GetPrivateProfileString(maval, item, value, productvalue, 255, "galss.ini")
                    sectionclad = "CANAL" & compteur
                    maval = "TCanal"
                    item = Microsoft.VisualBasic.Left(productvalue, longueur)
                    WritePrivateProfileString(sectionclad, maval, item, "galss.ini")
                    maval = "CANAL" & curCompteur
                    item = "Index"
                    value = ""
                    longueur = GetPrivateProfileString(maval, item, value, productvalue, 255, "galss.ini")
                    sectionclad = "CANAL" & compteur
                    maval = "Index"
                    item = Microsoft.VisualBasic.Left(productvalue, longueur)
                    WritePrivateProfileString(sectionclad, maval, item, "galss.ini")
                    maval = "CANAL" & curCompteur
                    item = "Protocole"
                    value = ""
                    longueur = GetPrivateProfileString(maval, item, value, productvalue, 255, "galss.ini")
                    sectionclad = "CANAL" & compteur
                    maval = "Protocole"
                    item = Microsoft.VisualBasic.Left(productvalue, longueur)
                    WritePrivateProfileString(sectionclad, maval, item, "galss.ini")
                    maval = "CANAL" & curCompteur
                    item = "NbPAD"
                    value = ""
                    longueur = GetPrivateProfileString(maval, item, value, productvalue, 255, "galss.ini")
                    sectionclad = "CANAL" & compteur
                    maval = "NbPAD"
                    item = Microsoft.VisualBasic.Left(productvalue, longueur)
                    WritePrivateProfileString(sectionclad, maval, item, "galss.ini")
                    For i = 1 To nbPad
                        maval = "CANAL" & curCompteur & ".PAD" & i
                        item = "NbLAD"
                        ' The source NbLAD gives the loop bound for copying that PAD's LAD
                        ' subsections.
                        nbLad = GetPrivateProfileint(maval, item, 0, "galss.ini")
                        maval = "CANAL" & curCompteur & ".PAD" & i
                        item = "PAD"
                        value = ""
                        longueur = GetPrivateProfileString(maval, item, value, productvalue, 255, "galss.ini")
                        sectionclad = "CANAL" & compteur & ".PAD" & i
                        maval = "PAD"
                        item = Microsoft.VisualBasic.Left(productvalue, longueur)
                        WritePrivateProfileString(sectionclad, maval, item, "galss.ini")
                        maval = "CANAL" & curCompteur & ".PAD" & i
                        item = "NbLAD"
                        value = ""
                        longueur = GetPrivateProfileString(maval, item, value, productvalue, 255, "galss.ini")
                        sectionclad = "CANAL" & compteur & ".PAD" & i
                        maval = "NbLAD"
                        item = Microsoft.VisualBasic.Left(productvalue, longueur)
                        WritePrivateProfileString(sectionclad, maval, item, "galss.ini")
                        For j = 1 To nbLad
                            maval = "CANAL" & curCompteur & ".PAD" & i & ".LAD" & j
                            item = "LAD"
                            value = ""
                            longueur = GetPrivateProfileString(maval, item, value, productvalue, 255, "galss.ini")
                            sectionclad = "CANAL" & compteur & ".PAD" & i & ".LAD" & j
                            maval = "LAD"
                            item = Microsoft.VisualBasic.Left(productvalue, longueur)
                            WritePrivateProfileString(sectionclad, maval, item, "galss.ini")
                            maval = "CANAL" & curCompteur & ".PAD" & i & ".LAD" & j
                            item = "NomLAD"
                            value = ""
                            longueur = GetPrivateProfileString(maval, item, value, productvalue, 255, "galss.ini")
                            sectionclad = "CANAL" & compteur & ".PAD" & i & ".LAD" & j
                            maval = "NomLAD"
                            item = Microsoft.VisualBasic.Left(productvalue, longueur)
                            WritePrivateProfileString(sectionclad, maval, item, "galss.ini")
                            maval = "CANAL" & curCompteur & ".PAD" & i & ".LAD" & j
                            item = "NbAlias"
                            value = ""
                            longueur = GetPrivateProfileString(maval, item, value, productvalue, 255, "galss.ini")
                            sectionclad = "CANAL" & compteur & ".PAD" & i & ".LAD" & j
                            maval = "NbAlias"
                            item = Microsoft.VisualBasic.Left(productvalue, longueur)
                            WritePrivateProfileString(sectionclad, maval, item, "galss.ini")
                            maval = "CANAL" & curCompteur & ".PAD" & i & ".LAD" & j
                            item = "NomAlias1"
                            value = ""
                            longueur = GetPrivateProfileString(maval, item, value, productvalue, 255, "galss.ini")
                            sectionclad = "CANAL" & compteur & ".PAD" & i & ".LAD" & j
                            maval = "NomAlias1"
                            item = Microsoft.VisualBasic.Left(productvalue, longueur)
                            WritePrivateProfileString(sectionclad, maval, item, "galss.ini")
                        Next
                    Next
                End If
            End If
        Next
        'supprimer les canaux  restants
        For k = compteur + 1 To 50
            ' Channels past compteur that are already empty make nettoyerCanal return False and
            ' stay as they are.
            nettoyerCanal(k)
        Next
        'mettre a jour la section config : nbCanau = compteur
        WritePrivateProfileString("CONFIG", "NbCanaux", compteur, "galss.ini")

        Return True
    End Function
    ''' <summary>
    ''' Returns the number of the first channel, scanning 0 to 50, whose Caracteristiques value or
    ''' any LAD NomLAD equals ressource exactly. It returns -1 when none does.
    ''' </summary>
    Private Function getCanalDeResource(ByVal ressource As String) As Integer
        Dim longueur, i, j, k, l, nbPad, nbLad As Int32, maval, productvalue, canal, curCanal, padi, ladi, sectionpad, sectionlad, sectionclad, lecteurId, _section, item, value, Index As String, compteur As Int16, curCompteur As Int16
        productvalue = New String(" "c, 256)
        For curCompteur = 0 To 50
            curCanal = "CANAL" & curCompteur
            item = "Caracteristiques"
            value = ""
            longueur = GetPrivateProfileString(curCanal, item, value, productvalue, 255, "galss.ini")
            ' Channel level is checked before the LAD names, so a Caracteristiques match wins
            ' within the same channel.
            If Microsoft.VisualBasic.Left(productvalue, longueur) = ressource Then
                Return curCompteur
            End If
            'rechercher dans les sous-section  lad 
            _section = "NbPAD"
            ' A channel without NbPAD has no LADs to search, so the inner loops do not run.
            nbPad = GetPrivateProfileint(curCanal, _section, 0, "galss.ini")
            For i = 1 To nbPad
                padi = ".PAD" & i
                sectionpad = curCanal & padi
                nbLad = GetPrivateProfileint(sectionpad, "NbLAD", 0, "galss.ini")
                For j = 1 To nbLad
                    ladi = ".LAD" & j
                    sectionlad = sectionpad & ladi
                    item = "NomLAD"
                    value = ""
                    longueur = GetPrivateProfileString(sectionlad, item, value, productvalue, 255, "galss.ini")
                    If Microsoft.VisualBasic.Left(productvalue, longueur) = ressource Then
                        Return curCompteur
                    End If
                Next
            Next
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Writes a PC/SC channel numbered nbCanal, with one PAD and one LAD, whose Caracteristiques
    ''' holds the reader resource string. Nothing is written when any existing channel already uses
    ''' that string, which prevents duplicates when the same reader is added again.
    ''' </summary>
    Private Sub ajouteCanalPCSC(ByVal nbCanal As Int16, ByVal caracteristique As String, ByVal lect As lecteur)
        Dim canal As String
        Dim canalDejaUtilise As Integer = getCanalDeResource(caracteristique)
        If canalDejaUtilise >= 0 Then
            Exit Sub
        End If

        canal = "CANAL" & nbCanal
        ' TCanal 3 marks a PC/SC channel; the serial channels built in ajouterCanauxLecteur use 1.
        WritePrivateProfileString(canal, "TCanal", "3", "galss.ini")
        canal = "CANAL" & nbCanal
        WritePrivateProfileString(canal, "Caracteristiques", caracteristique, "galss.ini")

        canal = "CANAL" & nbCanal
        WritePrivateProfileString(canal, "Protocole", indexProtocolePCSC, "galss.ini")

        canal = "CANAL" & nbCanal
        WritePrivateProfileString(canal, "NbPAD", "1", "galss.ini")

        canal = "CANAL" & nbCanal
        ' portIndex is 0 for PC/SC readers, so Index is 0 here unless the caller overwrites it
        ' afterwards.
        WritePrivateProfileString(canal, "Index", lect.portIndex, "galss.ini")
        canal = "CANAL" & nbCanal & ".PAD1"
        WritePrivateProfileString(canal, "PAD", "0", "galss.ini")
        canal = "CANAL" & nbCanal & ".PAD1"
        WritePrivateProfileString(canal, "NbLad", "1", "galss.ini")
        canal = "CANAL" & nbCanal & ".PAD1.LAD1"
        WritePrivateProfileString(canal, "LAD", "1", "galss.ini")
        canal = "CANAL" & nbCanal & ".PAD1.LAD1"
        WritePrivateProfileString(canal, "NbAlias", "0", "galss.ini")

    End Sub

    ''' <summary>
    ''' Adds channels for lect after the last counted channel and points the application INI
    ''' resources at them. PC/SC readers get one channel per slot, named caption plus " n 0". A
    ''' serial reader gets one channel with three LADs, and NbCanaux is updated to include it.
    ''' </summary>
    Private Function ajouterCanauxLecteur(ByVal lect As lecteur) As Boolean
        Dim canal As String
        Dim nbCanal As Int16
        ' Example: with NbCanaux = 2, the first new channel is CANAL3.
        nbCanal = GetPrivateProfileint("CONFIG", "NbCanaux", 0, "galss.ini")
        nbCanal = nbCanal + 1

        If lect.isPCSC Then
            ' This type gets three channels, for slots 1, 2 and 3. Each one has its Index
            ' overwritten with the slot number and its LAD given a fixed NomLAD.
            If lect.typeLecteur = "Prium4 (PCSC)" Then
                ajouteCanalPCSC(nbCanal, lect.caption & " 1 0", lect)
                canal = "CANAL" & nbCanal
                WritePrivateProfileString(canal, "Index", "1", "galss.ini")
                canal = "CANAL" & nbCanal & ".PAD1.LAD1"
                WritePrivateProfileString(canal, "NomLAD", "CPS", "galss.ini")
                nbCanal = nbCanal + 1
                ajouteCanalPCSC(nbCanal, lect.caption & " 2 0", lect)
                canal = "CANAL" & nbCanal
                WritePrivateProfileString(canal, "Index", "2", "galss.ini")
                canal = "CANAL" & nbCanal & ".PAD1.LAD1"
                WritePrivateProfileString(canal, "NomLAD", "Vitale1", "galss.ini")
                nbCanal = nbCanal + 1
                ajouteCanalPCSC(nbCanal, lect.caption & " 3 0", lect)
                canal = "CANAL" & nbCanal
                WritePrivateProfileString(canal, "Index", "3", "galss.ini")
                canal = "CANAL" & nbCanal & ".PAD1.LAD1"
                WritePrivateProfileString(canal, "NomLAD", "CPS2", "galss.ini")
            ElseIf lect.typeLecteur = "Set2 (PCSC)" Then
                ajouteCanalPCSC(nbCanal, lect.caption & " 1 0", lect)
                nbCanal = nbCanal + 1
                ajouteCanalPCSC(nbCanal, lect.caption & " 2 0", lect)
            Else
                ajouteCanalPCSC(nbCanal, lect.caption & " 1 0", lect)
                nbCanal = nbCanal + 1
                ajouteCanalPCSC(nbCanal, lect.caption & " 2 0", lect)
            End If
            ' Slot 1 becomes the CPS resource and slot 2 the Vitale resource, whatever the reader
            ' type.
            WritePrivateProfileString("general", "resCPS", lect.caption & " 1 0", filenameIni)
            WritePrivateProfileString("general", "resvitale", lect.caption & " 2 0", filenameIni)
            Return True
        End If

        ' The serial channel stores the port number as Index and holds one PAD (2) with LADs 1, 0
        ' and 2 in that order.
        canal = "CANAL" & nbCanal
        WritePrivateProfileString(canal, "Caracteristiques", "9600,1,8,0,0", "galss.ini")

        canal = "CANAL" & nbCanal
        WritePrivateProfileString(canal, "Protocole", indexProtocolePSS, "galss.ini")
        canal = "CANAL" & nbCanal
        WritePrivateProfileString(canal, "Index", lect.portIndex, "galss.ini")
        canal = "CANAL" & nbCanal
        WritePrivateProfileString(canal, "TCanal", "1", "galss.ini")
        canal = "CANAL" & nbCanal
        WritePrivateProfileString(canal, "NbPad", "1", "galss.ini")
        canal = "CANAL" & nbCanal & ".PAD1"
        WritePrivateProfileString(canal, "PAD", "2", "galss.ini")
        canal = "CANAL" & nbCanal & ".PAD1"
        WritePrivateProfileString(canal, "NbLad", "3", "galss.ini")
        canal = "CANAL" & nbCanal & ".PAD1.LAD1"
        WritePrivateProfileString(canal, "LAD", "1", "galss.ini")
        canal = "CANAL" & nbCanal & ".PAD1.LAD1"
        ' LAD names carry the channel number. With NbCanaux = 2 they are CPS3, Log_SV3 and
        ' Vitale3, and resCPS/resvitale become CPS3 and Log_SV3.
        WritePrivateProfileString(canal, "NomLAD", "CPS" & nbCanal, "galss.ini")
        canal = "CANAL" & nbCanal & ".PAD1.LAD1"
        WritePrivateProfileString(canal, "NbAlias", "0", "galss.ini")
        canal = "CANAL" & nbCanal & ".PAD1.LAD2"
        WritePrivateProfileString(canal, "LAD", "0", "galss.ini")
        canal = "CANAL" & nbCanal & ".PAD1.LAD2"
        WritePrivateProfileString(canal, "NomLAD", "Log_SV" & nbCanal, "galss.ini")
        canal = "CANAL" & nbCanal & ".PAD1.LAD2"
        WritePrivateProfileString(canal, "NbAlias", "0", "galss.ini")
        canal = "CANAL" & nbCanal & ".PAD1.LAD3"
        WritePrivateProfileString(canal, "LAD", "2", "galss.ini")
        canal = "CANAL" & nbCanal & ".PAD1.LAD3"
        WritePrivateProfileString(canal, "NomLAD", "Vitale" & nbCanal, "galss.ini")
        canal = "CANAL" & nbCanal & ".PAD1.LAD3"
        WritePrivateProfileString(canal, "NbAlias", "0", "galss.ini")
        'mettre a jour la section config : nbCanau = compteur
        WritePrivateProfileString("CONFIG", "NbCanaux", nbCanal, "galss.ini")

        WritePrivateProfileString("general", "resCPS", "CPS" & nbCanal, filenameIni)
        WritePrivateProfileString("general", "resvitale", "Log_SV" & nbCanal, filenameIni)
        Return True
    End Function
    ''' <summary>
    ''' Writes the selected reader into the application INI: its device id as lecteurId, plus
    ''' resource names that depend on its kind. For a serial reader sharing one channel for both
    ''' roles, it also writes the port number as that channel's index key. The form closes
    ''' afterwards.
    ''' </summary>
    Private Sub Utiliser_Click(sender As Object, e As EventArgs) Handles Utiliser.Click
        Dim i, longueur, index1 As Int32
        Dim productvalue As String
        Dim curSubItem As ListViewItem.ListViewSubItem, item As ListViewItem.ListViewSubItem
        Dim sdeviceId As String
        Dim canal As String
        productvalue = New String(" "c, 256)
        Dim nbCanal As Int32
        ' NbCanaux is read once, before the loop. The serial resource names written below use it
        ' as their suffix.
        nbCanal = GetPrivateProfileint("CONFIG", "NbCanaux", 0, "galss.ini")
        For i = 0 To ListView2.SelectedItems.Count - 1
            Try
                index1 = 0
                Dim newdeviceId As Boolean = False
                curSubItem = ListView2.SelectedItems(i).SubItems(2)
                item = ListView2.SelectedItems(i).SubItems(3)
                ' SelectedIndices(i) is a row index, and it indexes lecteurs because rows and
                ' lecteurs were built in the same order.
                sdeviceId = lecteurs(ListView2.SelectedIndices(i)).lecteurId
                WritePrivateProfileString("general", "lecteurId", sdeviceId, filenameIni)

                Dim idCanal As Integer
                ' The Port column text is converted back to a number; PC/SC rows show 0.
                ' Non-numeric text throws, and the error is swallowed by the catch.
                idCanal = CInt(curSubItem.Text)
                ' A serial row with port 0 only updates lecteurId.
                If idCanal > 0 Or lecteurs(ListView2.SelectedIndices(i)).isPCSC Then
                    If lecteurs(ListView2.SelectedIndices(i)).isPCSC Then
                        WritePrivateProfileString("general", "resCPS", lecteurs(ListView2.SelectedIndices(i)).caption & " 1 0", filenameIni)
                        WritePrivateProfileString("general", "resvitale", lecteurs(ListView2.SelectedIndices(i)).caption & " 2 0", filenameIni)
                    Else
                        ' The port is written only when the CPS and Vitale channel ids from
                        ' InfosLecteurGalss are equal.
                        If InfosLecteurGalss.canal_cps_id = InfosLecteurGalss.canal_vitale_id Then
                            canal = "CANAL" & InfosLecteurGalss.canal_cps_id
                            WritePrivateProfileString(canal, "index", idCanal, "galss.ini")
                        End If
                        ' Example: with NbCanaux = 3, resCPS becomes CPS3 and resvitale becomes
                        ' Log_SV3.
                        WritePrivateProfileString("general", "resCPS", "CPS" & nbCanal, filenameIni)
                        WritePrivateProfileString("general", "resvitale", "Log_SV" & nbCanal, filenameIni)
                    End If
                End If
                Me.Close()
            Catch ex As Exception

            End Try

        Next
        Close()
    End Sub

    Private Sub AnnulerBt_Click(sender As Object, e As EventArgs) Handles AnnulerBt.Click
        Close()
    End Sub

    ''' <summary>
    ''' Toggling the checkbox rebuilds the list, so plain serial ports appear or disappear at once.
    ''' </summary>
    Private Sub serialCb_CheckedChanged(sender As Object, e As EventArgs) Handles serialCb.CheckedChanged
        refreshDevicesList()
    End Sub

    ''' <summary>
    ''' Removes the C and/or V roles from every row except index_A_Ignorer. Only the role labels and
    ''' colours change. For example, with supprimerC alone, a C/V row becomes V and a C row becomes
    ''' empty.
    ''' </summary>
    Private Sub nettoyerAutres(ByVal index_A_Ignorer As Integer, ByVal supprimerC As Boolean, ByVal supprimerV As Boolean)
        'supprimer C dans tous les autres sauf celui choisi
        For i As Integer = 0 To ListView2.Items.Count - 1
            If i <> index_A_Ignorer Then
                Dim curSubItem As ListViewItem.ListViewSubItem
                curSubItem = ListView2.Items(i).SubItems(3)

                If curSubItem.Text = "C/V" Then
                    If supprimerC And supprimerV Then
                        curSubItem.Text = ""
                        curSubItem.BackColor = Color.Transparent
                    ElseIf supprimerC Then
                        curSubItem.Text = "V"
                        curSubItem.BackColor = Color.Green
                    ElseIf supprimerV Then
                        curSubItem.Text = "C"
                        curSubItem.BackColor = Color.Red
                    End If
                ElseIf curSubItem.Text = "C" And supprimerC Then
                    curSubItem.Text = ""
                    curSubItem.BackColor = Color.Transparent
                ElseIf curSubItem.Text = "V" And supprimerV Then
                    curSubItem.Text = ""
                    curSubItem.BackColor = Color.Transparent
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' A right-click cycles the focused row's role: C goes to V, V goes to C, and C/V is cleared.
    ''' An empty row becomes C when its port is 0 and C/V otherwise. Whatever role the row now holds
    ''' is then removed from all other rows, so each role stays on at most one row.
    ''' </summary>
    Private Sub ListView2_MouseClick(sender As Object, e As MouseEventArgs) Handles ListView2.MouseClick
        Dim index As Integer
        Dim isCdejaUtilise = False
        Dim isVdejaUtilise = False
        If e.Button = MouseButtons.Right Then
            Dim curSubItem As ListViewItem.ListViewSubItem, item As ListViewItem.ListViewSubItem
            ' FocusedItem is the row under the last click. The Port text in SubItems(2) decides
            ' the empty-row case.
            curSubItem = ListView2.FocusedItem.SubItems(2)
            item = ListView2.FocusedItem.SubItems(3)
            index = ListView2.FocusedItem.Index
            If item.Text = "C" Then 'C utilise par exemple
                item.Text = "V"
                item.BackColor = Color.Green
                isVdejaUtilise = True
            ElseIf item.Text = "V" Then  'V utilise par exemple
                item.Text = "C"
                item.BackColor = Color.Red
                isCdejaUtilise = True
            ElseIf item.Text = "C/V" Then
                item.Text = ""
                item.BackColor = Color.Transparent
            ElseIf item.Text = "" And curSubItem.Text = "0" Then
                item.Text = "C"
                item.BackColor = Color.Red
                isCdejaUtilise = True
            ElseIf item.Text = "" Then
                item.Text = "C/V"
                item.BackColor = Color.Violet
                isCdejaUtilise = True
                isVdejaUtilise = True
            End If
            nettoyerAutres(index, isCdejaUtilise, isVdejaUtilise)
        End If

    End Sub

    ''' <summary>
    ''' Deletes the channel INI, ignoring any failure, then asks WMI to reinstall the installed
    ''' product whose name contains the given text.
    ''' </summary>
    Private Sub ViderGalls_Click(sender As Object, e As EventArgs) Handles ViderGalls.Click
        Dim i As Integer
        Try
            Delete(" C:\Windows\galss.ini")
        Catch ex As Exception
        End Try
        repairProgram("GALSS")
    End Sub
    ''' <summary>
    ''' Returns True when a product whose uppercased name contains ProgramName reinstalls with
    ''' return code 0. Only the product name is uppercased, so ProgramName must be uppercase to
    ''' match.
    ''' </summary>
    Private Function repairProgram(ByVal ProgramName As String) As Boolean
        Try
            Dim obj As New ManagementObjectSearcher("SELECT * FROM Win32_Product")
            For Each prog As ManagementObject In obj.Get()
                If prog("name") IsNot Nothing AndAlso prog("name").ToString.ToUpper.Contains(ProgramName) Then
                    Try
                        ' Reinstall is invoked with the argument "1". If it throws, the search
                        ' moves on to the next matching product; if no call returns 0, the
                        ' function returns False.
                        Return Convert.ToUInt32(prog.InvokeMethod("Reinstall", New String() {"1", Nothing})) = 0
                    Catch ex As Exception
                        ' Le reinstall génère une erreur alors que le programme est bien réinstallé. 
                    End Try
                End If
            Next
        Catch ex As Exception
            ' A failure of the WMI query itself is shown, and False is returned.
            MsgBox(ex.Message)
        End Try
        Return False
    End Function

    Private Function PID(ByVal pcsc_context As Integer) As String
        Dim deviceID As String
        Dim search As New ManagementObjectSearcher("Select * From Win32_PnPEntity")
        Dim collection As ManagementObjectCollection = search.Get
        For Each device As ManagementBaseObject In collection

            Try
                Dim caption As String = ""
                caption = device("Caption")
            Catch ex As Exception

            End Try

        Next


        Return ""
    End Function

    ''' <summary>
    ''' Applies the same percentages as refreshDevicesList. Exceptions, for example when the columns
    ''' do not exist yet, are ignored.
    ''' </summary>
    Private Sub ListView2_Resize(sender As Object, e As EventArgs) Handles ListView2.Resize
        Try
            ListView2.Columns(0).Width = ListView2.Width * 25 / 100
            ListView2.Columns(1).Width = ListView2.Width * 45 / 100
            ListView2.Columns(2).Width = ListView2.Width * 14.5 / 100
            ListView2.Columns(3).Width = ListView2.Width * 15 / 100
        Catch ex As Exception
        End Try
    End Sub
End Class
