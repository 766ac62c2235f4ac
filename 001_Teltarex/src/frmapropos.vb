' Builds the "about" window, which shows the program, database, billing-library and screen details
' and opens related documents and detail windows from its buttons. factivate fills the labels; the
' load handler calls it once, and it is wrapped by the shared DebutFormActivate/FinFormActivate
' calls. The two version buttons pass their text to the document form through slots 0 to 2 of the
' shared tampon array and clear them afterwards. Option Compare Text makes every "=" and "<>"
' string test here case-insensitive, including the NomExe check and the typed-key sequence.
Option Compare Text
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports CTRLTeltarex
Imports Teleservices


Partial Friend Class frmapropos
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' The single As clause applies to both names, so both fields are Double.
    ''' </summary>
    Public KEcran, KEcranHorizontal As Double 'R922

    ''' <summary>
    ''' Does nothing when the current card situation has no Fields. Otherwise it joins the library's
    ''' info lines into one text and shows it in the document form through tampon.
    ''' </summary>
    Private Sub bversionSRT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bversionSRT.Click
        Dim i As Integer

        If Teleservices.structures_publiques_cps.situcps(structures_publiques_cps.situec).Fields Is Nothing Then Exit Sub

        Dim Printer As List(Of String) = ZenveLio.Interface_entree_librairie.getInfosSrt()

        Dim st As String = ""
        ' Each line gets its own CRLF, so ["A","B"] becomes "A"+CRLF+"B"+CRLF. An empty list
        ' leaves st as "".
        For i = 0 To Printer.Count - 1
            st = st & Printer(i) & vbCrLf
        Next i


        tampon(0) = st
        tampon(1) = "SRT Version"
        tampon(2) = "Référentiel SRT"
        AffichageFrm(FrmNomDocu)

        ' The slots are cleared after the display call, so later users of tampon do not pick up
        ' this text.
        tampon(0) = ""
        tampon(2) = ""
        tampon(1) = ""
    End Sub
    ''' <summary>
    ''' Same as the other version button, without the Fields guard.
    ''' </summary>
    Private Sub bversionSTS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bversionSTS.Click
        Dim i As Integer

        Dim Printer As List(Of String) = ZenveLio.Interface_entree_librairie.getInfos()

        Dim st As String = ""
        For i = 0 To Printer.Count - 1
            st = st + Printer(i) + vbCrLf
        Next i


        tampon(0) = st
        tampon(1) = "Infos SSV"
        tampon(2) = "Infos SSV"
        AffichageFrm(FrmNomDocu)

        tampon(0) = ""
        tampon(2) = ""
        tampon(1) = ""
    End Sub
    Public Sub frmapropos_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

    End Sub
    Public Sub frmapropos_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        DebutFormLoad(Me)

        z.Font = VB6.FontChangeName(z.Font, "arial")

        ' The detail text box can only be edited when FlgDev is set.
        Texte.Enabled = FlgDev
        ' Fills every label once at load time. The Activated handler is empty.
        factivate()

    End Sub
    Public Sub frmapropos_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FinFormUnload(Me)
    End Sub
    Private Sub Label4_Click()

    End Sub
    Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
        Me.Close()
    End Sub
    Private Sub sysinfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sysinfo.Click
        AffichageFrm(frmsysinfo)
    End Sub
    Private Sub BConvention_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BConvention.Click
        Dim idfacturation, s As String
        ' The mailbox path depends on the billing identity, so that identity is fetched first.
        idfacturation = ZenveLio.Transmit.TransRecupererIdentFacturation()
        s = "Répertoire de stockage des fichiers de conventions et de regroupements normés : " & ZenveLio.Transmit.TransRecupererCheminBAL(idfacturation, ZenveLio.Transmit.eBAL.conv_) & vbCrLf
        s = s & "[AMC] Table des conventions : " & ZenveLio.interface_entree_generale_librairie.LireParametre(ZenveLio.accesbd32.bdd, "VER_CONVENTIONS", "") & vbCrLf
        s = s & "[AMC] Table des correspondances : " & ZenveLio.interface_entree_generale_librairie.LireParametre(ZenveLio.accesbd32.bdd, "VER_CORRESPONDANCE", "") & vbCrLf
        s = s & "[AMC] Table des regroupements : " & ZenveLio.interface_entree_generale_librairie.LireParametre(ZenveLio.accesbd32.bdd, "VER_REGROUPEMENTS", "") & vbCrLf

        If s <> "" Then
            MsgBox(s)
        Else
            MsgBox("Aucune information à afficher !", MsgBoxStyle.Exclamation)
        End If

    End Sub
    ''' <summary>
    ''' Clicking this control shows or hides the detailed screen text filled by factivate.
    ''' </summary>
    Private Sub z_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles z.Click
        Texte.Visible = Not (Texte.Visible)
    End Sub
    Public Sub frmapropos_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        FinFormDeactivate(Me)
    End Sub
    Public Sub factivate()
        Dim Rs As DAO.Recordset
        DebutFormActivate(Me)


        ' Because of Option Compare Text, names such as "COMPTA" also select the accounting title.
        If (NomExe = "Compta") Or (NomExe = "Comptabilite") Then
            lab_version.Text = "Logiciel Comptabilité ( " & nom_version_compta & " )"
        Else
            lab_version.Text = "Logiciel Teltarex ( " & nom_Version_Teltarex & " )"
        End If

        lab_num_version.Text = "Version logiciel : " & My.Application.Info.Version.Major & "." & Format(My.Application.Info.Version.Minor, "00") & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision & "  du  " & sDateSoft
        lab_nom.Text = "Nom : " & nom_serie
        lab_num_serie.Text = "Numéro de série : " & num_serie

        If VidalLibrary Then
            lab_version_medi.Text = "Version de la Base Médicament API Vidal : " & BasCommun.VersionBaseSemp & "  du  " & BasCommun.DateBaseSemp
        Else
            lab_version_medi.Text = "Version de la Base Médicament SEMP Vidal : " & BasCommun.VersionBaseSemp & "  du  " & BasCommun.DateBaseSemp
        End If

        Label1.Text = "Version Sesam Vitale (" & ZenveLio.interface_entree_generale_librairie.getInfosLibrairie.versionSTR & ")"


        ' No option gives an empty label. TLA alone gives "Option TLA". Stock alone gives "Option
        ' Gestion de Stock". Both give "Option TLA et Gestion de Stock".
        If option_tla Then
            LOption.Text = "Option TLA"
        Else
            LOption.Text = ""
        End If
        If option_stock Then
            If LOption.Text <> "" Then
                LOption.Text = LOption.Text + " et Gestion de Stock"
            Else
                LOption.Text = "Option Gestion de Stock"
            End If
        End If


        lab_disque.Text = "Numéro du disque dur : " & NumSerieDisqueDur

        If FlgVersionPrescripteur Then
            Label_famille.Text = "Prescripteurs"
        Else
            Label_famille.Text = "Auxiliaires Médicaux"
        End If


        LabOrg.Text = ZenveLio.Interface_entree_librairie.getVersionOrgadest()


        ' Called without an argument for the one-line label, and with True for the longer text in
        ' Texte.
        LDefinitionEcran.Text = "Définition de l'écran: " & DetailsEcran()

        Texte.Text = DetailsEcran(True)

        sysinfo.Enabled = True
        FinFormActivate(Me)
    End Sub

    ''' <summary>
    ''' Loads the certification RTF template, replaces its placeholders in the raw RTF, saves the
    ''' result as a separate final file and opens that file. Any exception ends the handler without
    ''' a message.
    ''' </summary>
    Private Sub Text3_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text3.MouseDoubleClick
        Try
            Dim myrch As New RichTextBoxPrintCtrl()
            myrch.LoadFile(BasSysteme.RepertoireLoocal & "clientDeCertification.rtf")
            Dim s As String = myrch.Rtf
            ' String.Replace is ordinal and case-sensitive, and Option Compare Text does not
            ' change that. So "%version" does not match the "%VersionBaseSemp" placeholder.
            s = s.Replace("%version", My.Application.Info.Version.Major & "." & Format(My.Application.Info.Version.Minor, "00") & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision & ".""  du  " & BasCommun.sDateSoft)
            If VidalLibrary Then
                s = s.Replace("%VersionBaseSemp", "API Vidal Version " & BasCommun.VersionBaseSemp)
            Else
                s = s.Replace("%VersionBaseSemp", "SEMP Vidal Version " & BasCommun.VersionBaseSemp)
            End If

            s = s.Replace("%DateBaseSemp", BasCommun.DateBaseSemp)
            myrch.Rtf = s
            ' The template is never overwritten, so the placeholders are still there the next
            ' time.
            myrch.SaveFile(BasSysteme.RepertoireLoocal & "clientDeCertificationFinal.rtf")

            Dim odc As New Process
            odc.StartInfo.FileName = BasSysteme.RepertoireLoocal & "clientDeCertificationFinal.rtf"
            odc.StartInfo.Arguments = ""
            odc.EnableRaisingEvents = False
            Dim succeeded As Boolean = odc.Start
            If Not (succeeded) Then

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the terms-of-use PDF from the local directory. Failures are caught silently.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim odc As New Process
            odc.StartInfo.FileName = BasSysteme.RepertoireLoocal & "Conditions générales d'utilisation d'Teltarex_RGPD.pdf"
            odc.StartInfo.Arguments = ""
            odc.EnableRaisingEvents = False
            Dim succeeded As Boolean = odc.Start
            If Not (succeeded) Then

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Holds the keys typed so far on the OK button, kept between key presses.
    ''' </summary>
    Dim ag As String
    Private Sub ok_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ok.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ag = ag & Chr(KeyAscii)

        ' The buffer is kept while it is still a prefix of "agrement" and cleared as soon as it is
        ' not. Typing "agx" clears it on the "x", and that key does not start a new attempt.
        ' Because of Option Compare Text, upper case also matches.
        If ag = Strings.Left("agrement", Len(ag)) Then
            If ag = "agrement" Then
                MsgBox("[SYS] Numéro d'agrément : ATSW1G0I0904")
                ag = ""
            End If
        Else
            ag = ""
        End If

        ' The character is written back unchanged. Only a null character is marked as handled.
        e.KeyChar = Chr(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If
    End Sub
End Class
