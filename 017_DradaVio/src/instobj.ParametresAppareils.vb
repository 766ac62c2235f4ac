' Handles the device-settings part of the instobj form for audiometry and impedance measurement,
' and writes each module's settings to ini files. The two SelectedValueChanged handlers show or
' hide setting controls depending on the chosen device. For the OTOSUITE, AUDIOCONSOLE and
' DIAGNOSTICSUITE software they also pre-fill executable and data paths from the ini file whose
' path is in Text1.Text. The maj* subs later write the same controls back under the same keys.
' Every read and write here targets Text1.Text, except majve2000, which writes to filenameini.
Option Compare Text

Partial Friend Class instobj
    Inherits System.Windows.Forms.Form
	''' <summary>
	''' Holds the audiometry device setting, which majaudiometrie writes as orl03/setting. It is
	''' shown only for serial devices.
	''' </summary>
	Public WithEvents Textevitessea As System.Windows.Forms.TextBox
	''' <summary>
	''' Shown beside Textevitessea for audiometry serial devices. It is cleared only when AUCUN is
	''' chosen.
	''' </summary>
	Public WithEvents Combo1 As System.Windows.Forms.ComboBox
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	''' <summary>
	''' The impedance counterpart of Textevitessea, written as orl01/setting by majimpedancemetrie.
	''' </summary>
	Public WithEvents Textevitessei As System.Windows.Forms.TextBox
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Holds the path of the ini file that every profile read and write in this file uses, except
    ''' majve2000.
    ''' </summary>
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Audiometry executable and data paths, pre-filled by Comboappareils_SelectedValueChanged and
    ''' saved by majaudiometrie.
    ''' </summary>
    Public WithEvents Textcheminexe As System.Windows.Forms.TextBox
    Public WithEvents Textchemindata As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Impedance data and executable paths, the t-prefixed twins of the audiometry path boxes.
    ''' </summary>
    Public WithEvents ttextchemindata As System.Windows.Forms.TextBox
    Public WithEvents tTextcheminexe As System.Windows.Forms.TextBox

    ''' <summary>
    ''' sender is used late-bound. Under Option Compare Text, the Case labels below match the
    ''' selected item regardless of letter case.
    ''' </summary>
    Private Sub Comboappareils_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comboappareils.SelectedValueChanged
        Dim ret As String = ""
        Dim lng As Integer

        Select Case sender.selecteditem
            ' "No device" hides every setting control and also empties Combo1's text. The Case
            ' Else branch hides the same controls but leaves that text as it was.
            Case "AUCUN"
                Combo1.Text = ""
                Label15.Visible = False
                Label6.Visible = False
                Textevitessea.Visible = False
                Combo1.Visible = False
                Labelexe.Text = ""
                Labelexe.Visible = False
                Textcheminexe.Visible = False
                Textchemindata.Visible = False
                Labeldata.Visible = False
            ' Devices set through a speed/setting value and Combo1. The path boxes stay hidden, so
            ' majaudiometrie writes no path keys for them.
            Case "AC40", "AC33", "AD28", "AD27", "AMC2", "AA30", "AM1X7", "AD229", "A321", "ITERA", "AUTRE"
                Label15.Visible = True
                Label6.Visible = True
                Textevitessea.Visible = True
                Combo1.Visible = True
                Labelexe.Text = ""
                Labelexe.Visible = False
                Textcheminexe.Visible = False
                Textchemindata.Visible = False
                Labeldata.Visible = False
            Case "OTOSUITE"
                Label15.Visible = False
                Label6.Visible = False
                Textevitessea.Visible = False
                Combo1.Visible = False
                Labelexe.Text = "Chemin OTOSuite"
                Labelexe.Visible = True
                Textcheminexe.Visible = True
                Labeldata.Visible = True
                Labeldata.Text = "Chemin des données"
                Textchemindata.Visible = True
                ' The buffer is reset to 255 spaces before each call. lng is the number of
                ' characters copied, and Mid keeps only those. When the key is absent, the default
                ' path is returned. When the key exists but is empty, lng is 0 and the text box
                ' keeps its earlier text.
                ret = Space(255)
                ' Audiometry reads its keys from section ORL03. The default executable path is
                ' built under Program Files.
                lng = GetPrivateProfileString("ORL03", "otoexe", My.Computer.FileSystem.SpecialDirectories.ProgramFiles & "\GN Otometrics\OTOsuite\OTOsuite.exe", ret, 255, Text1.Text)
                If lng > 0 Then Textcheminexe.Text = Mid(ret, 1, lng)
                ret = Space(255)
                lng = GetPrivateProfileString("ORL03", "dossierdoc", My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\My Suite", ret, 255, Text1.Text)
                If lng > 0 Then Textchemindata.Text = Mid(ret, 1, lng)
            Case "AUDIOCONSOLE"
                Label15.Visible = False
                Label6.Visible = False
                Textevitessea.Visible = False
                Combo1.Visible = False
                Labelexe.Text = "Chemin AUDIOCONSOLE"
                Labelexe.Visible = True
                Textcheminexe.Visible = True
                Labeldata.Visible = True
                Labeldata.Text = "Chemin des données"
                Textchemindata.Visible = True
                ret = Space(255)
                lng = GetPrivateProfileString("ORL03", "audioconsoleexe", My.Computer.FileSystem.SpecialDirectories.ProgramFiles & "\AudioConsole 3.3.8\AudioConsole.exe", ret, 255, Text1.Text)
                If lng > 0 Then Textcheminexe.Text = Mid(ret, 1, lng)
                ret = Space(255)
                lng = GetPrivateProfileString("ORL03", "dossierdocaudioconsole", My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Audioconsole", ret, 255, Text1.Text)
                If lng > 0 Then Textchemindata.Text = Mid(ret, 1, lng)
            Case "DIAGNOSTICSUITE"
                Label15.Visible = False
                Label6.Visible = False
                Textevitessea.Visible = False
                Combo1.Visible = False
                Labelexe.Text = "Chemin Diagnostic Suite"
                Labelexe.Visible = True
                Textcheminexe.Visible = True
                Labeldata.Visible = True
                Labeldata.Text = "Chemin des données"
                Textchemindata.Visible = True
                ret = Space(255)
                lng = GetPrivateProfileString("ORL03", "diagnosticsuiteexe", My.Computer.FileSystem.SpecialDirectories.ProgramFiles & "\Interacoustics\Diagnostic Suite\DiagnosticSuite.exe", ret, 255, Text1.Text)
                If lng > 0 Then Textcheminexe.Text = Mid(ret, 1, lng)
                ret = Space(255)
                ' The default data folder for Diagnostic Suite is under the all-users application
                ' data folder.
                lng = GetPrivateProfileString("ORL03", "diagnosticsuitedata", System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\Interacoustics\Diagnostic Suite\Data", ret, 255, Text1.Text)
                If lng > 0 Then Textchemindata.Text = Mid(ret, 1, lng)
            ' Any device name not listed above ends with all optional controls hidden, as with
            ' AUCUN.
            Case Else
                Label15.Visible = False
                Label6.Visible = False
                Textevitessea.Visible = False
                Combo1.Visible = False
                Labelexe.Text = ""
                Labelexe.Visible = False
                Textcheminexe.Visible = False
                Textchemindata.Visible = False
                Labeldata.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' This mirrors the audiometry handler for the impedance combo, using Combo2, Label16/Label8,
    ''' Textevitessei and the t-prefixed path controls. The keys are read from section ORL01.
    ''' </summary>
    Private Sub Comboapptymp_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comboapptymp.SelectedValueChanged
        Dim ret As String = ""
        Dim lng As Integer

        Select Case sender.selecteditem
            Case "AUCUN"
                Combo2.Text = ""
                Label16.Visible = False
                Label8.Visible = False
                Textevitessei.Visible = False
                Combo2.Visible = False
                tlabelexe.Text = ""
                tlabelexe.Visible = False
                tTextcheminexe.Visible = False
                ttextchemindata.Visible = False
                tlabeldata.Visible = False
            ' Besides the shared serial models, this list also accepts AT22, AT235 and AT235U.
            Case "AT22", "AT235", "AT235U", "AD28", "AD27", "AMC2", "AA30", "AM1X7", "AD229", "A321", "ITERA", "AUTRE"
                Label16.Visible = True
                Label8.Visible = True
                Textevitessei.Visible = True
                Combo2.Visible = True
                tlabelexe.Text = ""
                tlabelexe.Visible = False
                tTextcheminexe.Visible = False
                ttextchemindata.Visible = False
                tlabeldata.Visible = False
            Case "OTOSUITE"
                Label16.Visible = False
                Label8.Visible = False
                Textevitessei.Visible = False
                Combo2.Visible = False
                tlabelexe.Text = "Chemin OTOSuite"
                tlabelexe.Visible = True
                tTextcheminexe.Visible = True
                tlabeldata.Visible = True
                tlabeldata.Text = "Chemin des données"
                ttextchemindata.Visible = True
                ret = Space(255)
                lng = GetPrivateProfileString("ORL01", "otoexe", My.Computer.FileSystem.SpecialDirectories.ProgramFiles & "\GN Otometrics\OTOsuite\OTOsuite.exe", ret, 255, Text1.Text)
                If lng > 0 Then tTextcheminexe.Text = Mid(ret, 1, lng)
                ret = Space(255)
                lng = GetPrivateProfileString("ORL01", "dossierdoc", My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\My Suite", ret, 255, Text1.Text)
                If lng > 0 Then ttextchemindata.Text = Mid(ret, 1, lng)
            Case "AUDIOCONSOLE"
                Label16.Visible = False
                Label8.Visible = False
                Textevitessei.Visible = False
                Combo2.Visible = False
                tlabelexe.Text = "Chemin AUDIOCONSOLE"
                tlabelexe.Visible = True
                tTextcheminexe.Visible = True
                tlabeldata.Visible = True
                tlabeldata.Text = "Chemin des données"
                ttextchemindata.Visible = True
                ret = Space(255)
                ' AUDIOCONSOLE reads the ORL03 keys, the same ones the audiometry handler reads,
                ' and majimpedancemetrie writes them back there. Both panes therefore share one
                ' AudioConsole path pair.
                lng = GetPrivateProfileString("ORL03", "audioconsoleexe", My.Computer.FileSystem.SpecialDirectories.ProgramFiles & "\AudioConsole 3.3.8\AudioConsole.exe", ret, 255, Text1.Text)
                If lng > 0 Then tTextcheminexe.Text = Mid(ret, 1, lng)
                ret = Space(255)
                lng = GetPrivateProfileString("ORL03", "dossierdocaudioconsole", My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Audioconsole", ret, 255, Text1.Text)
                If lng > 0 Then ttextchemindata.Text = Mid(ret, 1, lng)
            Case "DIAGNOSTICSUITE"
                Label16.Visible = False
                Label8.Visible = False
                Textevitessei.Visible = False
                Combo2.Visible = False
                tlabelexe.Text = "Chemin Diagnostic Suite"
                tlabelexe.Visible = True
                tTextcheminexe.Visible = True
                tlabeldata.Visible = True
                tlabeldata.Text = "Chemin des données"
                ttextchemindata.Visible = True
                ret = Space(255)
                lng = GetPrivateProfileString("ORL01", "diagnosticsuiteexe", My.Computer.FileSystem.SpecialDirectories.ProgramFiles & "\Interacoustics\Diagnostic Suite\DiagnosticSuite.exe", ret, 255, Text1.Text)
                If lng > 0 Then tTextcheminexe.Text = Mid(ret, 1, lng)
                ret = Space(255)
                ' The default data folder here is under the per-user application data folder.
                lng = GetPrivateProfileString("ORL01", "diagnosticsuitedata", System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Interacoustics\Diagnostic Suite\Data", ret, 255, Text1.Text)
                If lng > 0 Then ttextchemindata.Text = Mid(ret, 1, lng)
            Case Else
                Label16.Visible = False
                Label8.Visible = False
                Textevitessei.Visible = False
                Combo2.Visible = False
                tlabelexe.Text = ""
                tlabelexe.Visible = False
                tTextcheminexe.Visible = False
                ttextchemindata.Visible = False
                tlabeldata.Visible = False
        End Select
    End Sub

    ' Step 6: the settings shown at step 4 are written back where step 4 read them.
    Sub majaudiometrie()
        ' Profile section names are not case-sensitive, so orl03 here and ORL03 in the reads refer
        ' to the same section. The same portcom value is written for impedance and for the video
        ' pedal.
        WritePrivateProfileString("orl03", "commport", CStr(portcom), Text1.Text)
        WritePrivateProfileString("orl03", "setting", Textevitessea.Text, Text1.Text)
        WritePrivateProfileString("orl03", "materiel", Comboappareils.Text, Text1.Text)
        ' Path keys are written only for the three software devices. For any other device, earlier
        ' path values stay in the ini file untouched.
        Select Case Comboappareils.Text
            Case "OTOSUITE"
                WritePrivateProfileString("ORL03", "otoexe", Textcheminexe.Text, Text1.Text)
                WritePrivateProfileString("ORL03", "dossierdoc", Textchemindata.Text, Text1.Text)
            Case "AUDIOCONSOLE"
                WritePrivateProfileString("ORL03", "audioconsoleexe", Textcheminexe.Text, Text1.Text)
                WritePrivateProfileString("ORL03", "dossierdocaudioconsole", Textchemindata.Text, Text1.Text)
            Case "DIAGNOSTICSUITE"
                WritePrivateProfileString("ORL03", "diagnosticsuiteexe", Textcheminexe.Text, Text1.Text)
                WritePrivateProfileString("ORL03", "diagnosticsuitedata", Textchemindata.Text, Text1.Text)
        End Select
    End Sub
    Sub majimpedancemetrie()
        ' Writes the impedance port, setting and device name under orl01, mirroring
        ' majaudiometrie.
        WritePrivateProfileString("orl01", "commport", CStr(portcom), Text1.Text)
        WritePrivateProfileString("orl01", "setting", Textevitessei.Text, Text1.Text)
        WritePrivateProfileString("orl01", "materiel", Comboapptymp.Text, Text1.Text)
        Select Case Comboapptymp.Text
            Case "OTOSUITE"
                WritePrivateProfileString("ORL01", "otoexe", tTextcheminexe.Text, Text1.Text)
                WritePrivateProfileString("ORL01", "dossierdoc", ttextchemindata.Text, Text1.Text)
            Case "AUDIOCONSOLE"
                ' Written to ORL03 so that the value matches what
                ' Comboapptymp_SelectedValueChanged reads for AUDIOCONSOLE.
                WritePrivateProfileString("ORL03", "audioconsoleexe", tTextcheminexe.Text, Text1.Text)
                WritePrivateProfileString("ORL03", "dossierdocaudioconsole", ttextchemindata.Text, Text1.Text)
            Case "DIAGNOSTICSUITE"
                WritePrivateProfileString("ORL01", "diagnosticsuiteexe", tTextcheminexe.Text, Text1.Text)
                WritePrivateProfileString("ORL01", "diagnosticsuitedata", ttextchemindata.Text, Text1.Text)
        End Select
    End Sub
    Sub majvideo()
        WritePrivateProfileString("video01", "compedale", CStr(portcom), Text1.Text)
        ' Each checkbox is stored as "1" or "0". Option1(11) is one element of a control array
        ' whose state is saved as optpedale.
        WritePrivateProfileString("video01", "pedale", IIf(Check2.Checked, "1", "0"), Text1.Text)
        WritePrivateProfileString("video01", "inversionpedale", IIf(Check3.Checked, "1", "0"), Text1.Text)
        WritePrivateProfileString("video01", "optpedale", IIf(Option1(11).Checked, "1", "0"), Text1.Text)
        WritePrivateProfileString("video01", "pascap", IIf(Check4.Checked, "1", "0"), Text1.Text)
    End Sub
    Sub majcardio()
        ' Text5.Text is stored as the mdb key of section objsai1.
        WritePrivateProfileString("objsai1", "mdb", Text5.Text, Text1.Text)
    End Sub
    Sub majve2000()
        ' This is the only sub here that writes to filenameini instead of the file named in
        ' Text1.Text.
        WritePrivateProfileString("veo2000", "nommedic", Text6.Text, filenameini)
        WritePrivateProfileString("veo2000", "examinateur", Text7.Text, filenameini)
        WritePrivateProfileString("veo2000", "cabmedic", Text8.Text, filenameini)
        WritePrivateProfileString("veo2000", "ad1medic", Text9.Text, filenameini)
        WritePrivateProfileString("veo2000", "ad2medic", Text10.Text, filenameini)
    End Sub
    Sub majmetris()
        ' Text6 to Text8 are the same boxes majve2000 saves. Here they are stored under different
        ' METRIS keys in the Text1.Text file.
        WritePrivateProfileString("METRIS", "nomConsultant", Text6.Text, Text1.Text)
        WritePrivateProfileString("METRIS", "prenomconsultant", Text7.Text, Text1.Text)
        WritePrivateProfileString("METRIS", "idconsultant", Text8.Text, Text1.Text)
    End Sub
    Sub majlGDT()
        ' Each lGDT text box is written as typed to its own key. Empty boxes write empty values.
        WritePrivateProfileString("lGDT", "repexe", lGDTrepexe.Text, Text1.Text)
        WritePrivateProfileString("lGDT", "repdata", lGDTREPDATA.Text, Text1.Text)
        WritePrivateProfileString("lGDT", "pw", lgdtpw.Text, Text1.Text)
        WritePrivateProfileString("lGDT", "usr", lgdtusr.Text, Text1.Text)
        WritePrivateProfileString("lGDT", "pdata", lGDTpdata.Text, Text1.Text)
        WritePrivateProfileString("lGDT", "fichierretour", lGDTfichierretour.Text, Text1.Text)
    End Sub
    ' These modules show no settings at step 4 (LOFFMED's devices are written by updbasemajobj):
    ' their screens in typeobjet are all the update does.
    Sub majsaisie()
    End Sub
    Sub majgrossesse()
    End Sub
    Sub majvaccins()
    End Sub
    Sub majprevention()
    End Sub
    Sub majintegrat()
    End Sub
    Sub majallergo()
    End Sub
    Sub majanesth()
    End Sub
    Sub majmhtml()
    End Sub
    Sub majloffmed()
    End Sub
End Class
