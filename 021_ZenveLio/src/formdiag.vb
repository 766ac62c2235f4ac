' Runs four client diagnostics (the POP3 server, the SMTP server, the card reader and the
' application's disk folder) and shows each result as an orange, red or green icon. On load the
' form groups the buttons and icons into four indexed lists, wires one shared handler per list,
' and reads the practitioner identifiers used to name the log files. Each test writes to its own
' log in a Diag folder under the application folder, and clicking any of the icons opens that log.
' Another button reruns every test and packs the logs and configuration files into a cabinet
' archive with an external compression tool.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices
Namespace ZenveLio
Partial Public Class FormDiag
	' @@@ Projet        : TI Évolution - Projet TCS Transmission vers eTCS
	' @@@ Module        : FormDiag
	' @@@ Fonction      : Boite de dialogue de diagnostic du poste client - Version 32 bits
	' @@@ Creation      : 05/04/2009
	' @@@ Modifications : 26/07/2013 : Intégration du client eTCS pour le diagnostic
	' @@@               : 07/03/2006 : Suppression des composants OCX qui ralentissent l'ouverture de la boite de diagnostic
	' @@@               : 04/11/2015 : Intégration du diagnostic des erreurs SMIME
	' @@@               : 21/07/2016 : Amélioration des messages d'aide au test de la boite POP3 et du SMTP (Incident Mantis FE 845)

    Public DiagNoCps As String
	''' <summary>
	''' Both identifier fields are filled on load and concatenated into every log and archive file
	''' name, so the load handler must run before any test or viewer click.
	''' </summary>
	Public DiagCleCps As String

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	
    ''' <summary>
    ''' lancement du test associé au bouton cliqué
    ''' </summary>
	Private Sub btnTest_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' Shared Click handler for the four test buttons: finds which test was clicked, marks it
		' pending, points the diagnostic log at that test's file, runs the test and shows the red
		' or green icon for its Boolean result.
		Dim Cur_Btn As Short
        Dim retourtestOK As Boolean
		Dim TmpFile As String
        Dim i As Short

		' The index is the last character of the control's name, so "_btnTest_2" gives 2; this
		' only works while indices stay within 0 to 9.
		Cur_Btn = CShort(Mid(eventSender.name, Len(eventSender.name), 1))

		' The loop is bounded by the red icon count; the four lists are filled in step on load, so
		' the same count covers the buttons.
		For i = 0 To rouge.Count - 1
			btnTest.Item(i).Enabled = False
		Next i
		
        ' Orange means pending; it stays visible while the test runs.
        orange.Item(Cur_Btn).Visible = True
        rouge.Item(Cur_Btn).Visible = False
        vert.Item(Cur_Btn).Visible = False
		
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
        TmpFile = My.Application.Info.DirectoryPath()
        ' The application path may or may not end with a backslash, so one is added before the
        ' folder name is appended.
        If Strings.Right(TmpFile, 1) <> "\" Then TmpFile = TmpFile & "\"
		TmpFile = TmpFile & "Diag\"
        ' The Diag folder is created on first use, because the log files below are written into
        ' it.
        If Dir(TmpFile, Microsoft.VisualBasic.FileAttribute.Directory) = "" Then MkDir(TmpFile)

		' Lets the form repaint the orange icon and the wait cursor before the test blocks the UI
		' thread.
		System.Windows.Forms.Application.DoEvents()

        Select Case Cur_Btn
            'Test du serveur POP3
            Case 0
                ' The log name joins the untrimmed identifier fields while the test receives
                ' trimmed copies; with "ABCD" and "7" this gives Diag\DiagABCD7POP.log.
                ' rouge_Click rebuilds these same names, so both places must change together.
                setFichierDiagnostic(TmpFile & "Diag" & DiagNoCps & DiagCleCps & "POP.log")
                retourtestOK = DiagPOP(Trim(DiagNoCps), Trim(DiagCleCps))
                'Test du serveur SMTP
            Case 1
                setFichierDiagnostic(TmpFile & "Diag" & DiagNoCps & DiagCleCps & "SMTP.log")
                retourtestOK = DiagSMTP(Trim(DiagNoCps), Trim(DiagCleCps))
                'Test du lecteur SESAM-VITALE
            Case 2
                setFichierDiagnostic(TmpFile & "Diag" & DiagNoCps & DiagCleCps & "LECTEUR.log")
                retourtestOK = DiagLecteur()
                'Test du répertoire de TransCAM
            Case 3
                setFichierDiagnostic(TmpFile & "Diag" & DiagNoCps & DiagCleCps & "DISQUE.log")
                retourtestOK = DiagDisque
                ' Clears the progress text that the disk test may leave in the label through the
                ' callback registered on load.
                Label1.Text = ""
        End Select

        ' Any index other than 0 to 3 matches no case and leaves the result False, which shows
        ' red.
        If (retourtestOK = True) Then
            rouge.Item(Cur_Btn).Visible = False
            orange.Item(Cur_Btn).Visible = False
            vert.Item(Cur_Btn).Visible = True
        Else
            rouge.Item(Cur_Btn).Visible = True
            orange.Item(Cur_Btn).Visible = False
            vert.Item(Cur_Btn).Visible = False
        End If

		' Buttons are re-enabled only after the result icons are set.
		For i = 0 To rouge.Count - 1
            btnTest.Item(i).Enabled = True
		Next i
		
        Cursor.Current = declare32.vbnormal
	End Sub

    ''' <summary>
    ''' tester toutes les boites
    ''' </summary>
    Private Sub btnTestAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnTestAll.Click
        ' Runs all four tests in order, first resetting every icon to pending and disabling every
        ' button so the whole batch shows as in progress.
        Dim i As Short
        For i = 0 To rouge.Count - 1
            orange.Item(i).Visible = True
            rouge.Item(i).Visible = False
            vert.Item(i).Visible = False
            btnTest.Item(i).Enabled = False
            System.Windows.Forms.Application.DoEvents()
        Next i
        For i = 0 To rouge.Count - 1
            ' Calls the shared handler directly with the real button as sender, because that
            ' handler reads the test index from the sender's name.
            btnTest_Click(btnTest.Item(i), New System.EventArgs())
            System.Windows.Forms.Application.DoEvents()
        Next i
        ' Each single test re-enables every button when it ends, so this final pass leaves all
        ' buttons enabled after the last test.
        For i = 0 To rouge.Count - 1
            btnTest.Item(i).Enabled = True
            System.Windows.Forms.Application.DoEvents()
        Next i
    End Sub

    ''' <summary>
    ''' fermeture de la fenetre
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub
	
    ''' <summary>
    ''' fonction de generation du dossier de diagnostic
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' With On Error Resume Next, any runtime error in the steps below is skipped and execution
        ' continues with the next statement.
        On Error Resume Next
        Dim Dir_Windows As String
        Dim Dir_tmp, Dir_tmp2 As String
        Dim RepEntrant As String
        Dim Fichier_Cab As String
        Dim Fichier_Log As String = ""
        Dim Exe_Compress As String
        Dim CtrlPath As Integer
        Dim cabpath As String = Space(255)

        ' Every test is run again first, so the archive holds fresh logs.
        btnTestAll_Click(btnTestAll, New System.EventArgs())

        Dir_Windows = GetWindowsDir()
        If Strings.Right(Dir_Windows, 1) <> "\" Then Dir_Windows = Dir_Windows & "\"
        Dir_tmp2 = GetWindowsSystemDir()
        If Strings.Right(Dir_Windows, 1) <> "\" Then Dir_Windows = Dir_Windows & "\"

        Dir_tmp = My.Application.Info.DirectoryPath()
        If Strings.Right(Dir_tmp, 1) <> "\" Then Dir_tmp = Dir_tmp & "\"

        ' Reads balpath from the general section of the ini file named by tcecini, falling back to
        ' the given default; the call returns the number of characters copied, and Left cuts the
        ' 255-space buffer down to that length.
        CtrlPath = GetPrivateProfileString("general", "balpath", "C:\TransCAM\BAL\", cabpath, 255, tcecini)
        RepEntrant = Strings.Left(cabpath, CtrlPath)

        If Strings.Right(RepEntrant, 1) <> "\" Then RepEntrant = RepEntrant & "\"

        ' The archive is written next to the logs and named from the same identifiers, for example
        ' Diag\DiagABCD7.CAB.
        Fichier_Cab = Dir_tmp & "Diag\Diag" & DiagNoCps & DiagCleCps & ".CAB"
        Exe_Compress = Dir_tmp & "CABARC.EXE"

        ' Older archives in the Diag folder are deleted first.
        If Dir(Dir_tmp & "Diag\*.cab") <> "" Then
            Kill(Dir_tmp & "Diag\*.cab")
        End If

        'fichiers de log
        Fichier_Log = Fichier_Log & """" & Dir_tmp & "Diag\*.log"" "

        'fichier incapsulateur : fisisoin.ini
        If Dir(fisisoinini) <> "" Then Fichier_Log = Fichier_Log & """" & fisisoinini & """ "

        'fichiers d'options de la configuration TSO : tcsoin.ini
        If UCase(tcecini) = "TCSOIN.INI" Then
            ' When tcecini is just the bare file name, the Windows folder is prefixed and the file
            ' is added without checking that it exists; any other value is treated as a full path
            ' and added only if found.
            Fichier_Log = Fichier_Log & """" & Dir_Windows & tcecini & """ "
        Else
            If Dir(tcecini) <> "" Then Fichier_Log = Fichier_Log & """" & tcecini & """ "
        End If

        'fichiers d'options des connecteurs GALSS et GALS-RSS : galss.ini et rss.ini
        If Dir(Dir_Windows & "galss.ini") <> "" Then Fichier_Log = Fichier_Log & """" & Dir_Windows & "galss.ini"" "
        If Dir(Dir_Windows & "rss.ini") <> "" Then Fichier_Log = Fichier_Log & """" & Dir_Windows & "rss.ini"" "

        'fichiers de log du moniteur TransCAM
        If Dir(Dir_tmp & "transcam.log") <> "" Then Fichier_Log = Fichier_Log & """" & Dir_tmp & "transcam.log"" "
        If Dir(Dir_tmp & "DradaVio.log") <> "" Then Fichier_Log = Fichier_Log & """" & Dir_tmp & "DradaVio.log"" "
        If Dir(Dir_tmp & "FISImaj.log") <> "" Then Fichier_Log = Fichier_Log & """" & Dir_tmp & "FISImaj.log"" "

        'fichiers de paramètres :  fisisv32.ini
        If UCase(fisisv32ini) = "FISISV32.INI" Then
            If Dir(Dir_Windows & fisisv32ini) <> "" Then Fichier_Log = Fichier_Log & """" & Dir_Windows & fisisv32ini & """ "
        End If
        'flic32c.ini
        If Dir(Dir_Windows & "flic32c.ini") <> "" Then Fichier_Log = Fichier_Log & """" & Dir_Windows & "flic32c.ini"" "

        ' The mailbox folder is added only if the user answers Yes; DefaultButton2 makes No the
        ' default.
        If MsgBox("Désirez-vous inclure le répertoire des boites aux lettres TransCAM (" & RepEntrant & ") ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "TransCAM") = MsgBoxResult.Yes Then
            Fichier_Log = Fichier_Log & """" & RepEntrant & "*.*"" "
        End If

        'execute CABARC
        If Dir(Exe_Compress) = "" Then
            ' The archive cannot be built without the tool, so the routine stops here and nothing
            ' is compressed.
            MsgBox("Impossible de générer le dossier : outil de compression " & Exe_Compress & " non trouvé", MsgBoxStyle.Critical, "TransCAM")
            Exit Sub
        End If

        ' Shell returns without waiting for the tool, so the message below may appear before the
        ' archive is complete.
        Call Shell("""" & Exe_Compress & """ -p -r n """ & Fichier_Cab & """ " & Fichier_Log, AppWinStyle.NormalFocus)
        MsgBox("Le Dossier de diagnostic est stocké dans le fichier compressé suivant : " & vbCrLf & vbCrLf & _
                    Fichier_Cab & vbCrLf & vbCrLf & vbCrLf & _
                    "Vous pouvez transmettre ce fichier au Support Technique Norvane " & vbCrLf & _
                    "par le moyen de votre choix (Message électronique à 'support@norvane.example', " & vbCrLf & _
                    "disquettes, disque ZIP, CD-ROM, ...)" & vbCrLf & vbCrLf, MsgBoxStyle.Information, "TransCAM")

    End Sub

    ''' <summary>
    ''' fonction de mise à jour du message de progression
    ''' </summary>
    Public Sub miseAJourProgression(ByVal texte As String)
        ' Registered on load as the progress callback, so code elsewhere can write status text
        ' into Label1.
        Me.Label1.Text = texte
    End Sub

    ''' <summary>
    ''' mise en place des callBack
    ''' </summary>
	Private Sub FormDiag_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Short
		Dim Rs As DAO.Recordset

        ' Clearing before adding keeps each list at exactly four entries, in index order 0 to 3,
        ' which the name-based index lookup depends on.
        btnTest.Clear()
        btnTest.Add(_btnTest_0)
        btnTest.Add(_btnTest_1)
        btnTest.Add(_btnTest_2)
        btnTest.Add(_btnTest_3)
        ' Ajoute un gestionnaire à l'événement Click de tous les boutons
        AddHandler _btnTest_0.Click, AddressOf Me.btnTest_Click
        AddHandler _btnTest_1.Click, AddressOf Me.btnTest_Click
        AddHandler _btnTest_2.Click, AddressOf Me.btnTest_Click
        AddHandler _btnTest_3.Click, AddressOf Me.btnTest_Click

        orange.Clear()
        orange.Add(_orange_0)
        orange.Add(_orange_1)
        orange.Add(_orange_2)
        orange.Add(_orange_3)
        ' Ajoute un gestionnaire à l'événement Click de tous les boutons
        AddHandler _orange_0.Click, AddressOf Me.orange_Click
        AddHandler _orange_1.Click, AddressOf Me.orange_Click
        AddHandler _orange_2.Click, AddressOf Me.orange_Click
        AddHandler _orange_3.Click, AddressOf Me.orange_Click

        rouge.Clear()
        rouge.Add(_rouge_0)
        rouge.Add(_rouge_1)
        rouge.Add(_rouge_2)
        rouge.Add(_rouge_3)
        ' Ajoute un gestionnaire à l'événement Click de tous les boutons
        AddHandler _rouge_0.Click, AddressOf Me.rouge_Click
        AddHandler _rouge_1.Click, AddressOf Me.rouge_Click
        AddHandler _rouge_2.Click, AddressOf Me.rouge_Click
        AddHandler _rouge_3.Click, AddressOf Me.rouge_Click

        vert.Clear()
        vert.Add(_vert_0)
        vert.Add(_vert_1)
        vert.Add(_vert_2)
        vert.Add(_vert_3)
        ' Ajoute un gestionnaire à l'événement Click de tous les boutons
        AddHandler _vert_0.Click, AddressOf Me.vert_Click
        AddHandler _vert_1.Click, AddressOf Me.vert_Click
        AddHandler _vert_2.Click, AddressOf Me.vert_Click
        AddHandler _vert_3.Click, AddressOf Me.vert_Click

        ' Passes this form's label updater as the progress callback for the diagnostic routines.
        setTexteProgressionMethode(AddressOf Me.miseAJourProgression)

        ' The filter requires the billing number and key to be present even when protocol 1 later
        ' reads the national number fields instead.
        Rs = bdd.OpenRecordset("select * from praticien where idps = " & identtableprat & " and noidentfac is not null and cleidentfac is not null", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If Not Rs.EOF Then
            If iprotocole = 1 Then
                ' Under protocol 1 the last character of the national number is dropped, so
                ' "ABCDE" becomes "ABCD", and the national key is used instead.
                DiagNoCps = Strings.Left(Rs.Fields("noidentnat").Value, Len(Rs.Fields("noidentnat").Value) - 1)
                DiagCleCps = Rs.Fields("cleidentnat").Value
                '' ( noidentnat, rpps non pris en compte)
            Else
                DiagNoCps = Rs.Fields("noidentfac").Value
                DiagCleCps = Rs.Fields("cleidentfac").Value
                '' ( noidentfac, adeli non pris en compte)
            End If
        Else
            ' With no matching row both identifiers are set blank.
            DiagNoCps = ""
            DiagCleCps = ""
        End If

        ' Rend un contrôle transparent
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.Label1.BackColor = Color.Transparent
		
		For i = 0 To rouge.Count - 1
			' All orange and green icons take the left position of red icon 1, so the three states
			' of every row line up in one column.
			orange.Item(i).Left = rouge.Item(1).Left
            vert.Item(i).Left = rouge.Item(1).Left
            orange.Item(i).Visible = True
            vert.Item(i).Visible = False
            rouge.Item(i).Visible = False
            ToolTip1.SetToolTip(btnTest.Item(i), "Cliquez sur ce bouton pour démarrer les tests")
			ToolTip1.SetToolTip(vert.Item(i), "Tests OK : Cliquez sur ce bouton pour visualiser le rapport de tests")
			ToolTip1.SetToolTip(rouge.Item(i), "ERREURS : Cliquez sur ce bouton pour visualiser le rapport de tests")
			ToolTip1.SetToolTip(orange.Item(i), "Cliquez sur ce bouton pour visualiser le dernier rapport de tests")
        Next i
        Rs.Close()
        Rs = Nothing
    End Sub

    ''' <summary>
    ''' traduction de l'icone orange en rouge
    ''' </summary>
    Private Sub orange_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Cur_Btn As Short
        ' Clicking the pending icon opens the same log as the red icon of that row.
        Cur_Btn = CShort(Mid(eventSender.name, Len(eventSender.name), 1))
        rouge_Click(rouge.Item(Cur_Btn), New System.EventArgs())
    End Sub

    ''' <summary>
    ''' cliquer sur l'icone rouge ouvre une visionneuse
    ''' </summary>
    Private Sub rouge_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Cur_Btn As Short
        Dim Dir_Trace, Dir_log As String
        Dim Fichier_Log As String
        ' The same last-character rule maps the icon name to the test index, and the file names
        ' below must match those written by btnTest_Click.
        Cur_Btn = CShort(Mid(eventSender.name, Len(eventSender.name), 1))

        Dir_Trace = My.Application.Info.DirectoryPath()
        If Strings.Right(Dir_Trace, 1) <> "\" Then Dir_Trace = Dir_Trace & "\"
        Dir_Trace = Dir_Trace & "FISIpad.exe"
        Dir_log = My.Application.Info.DirectoryPath()
        If Strings.Right(Dir_log, 1) <> "\" Then Dir_log = Dir_log & "\"
        Dir_log = Dir_log & "Diag\"

        Fichier_Log = ""
        Select Case Cur_Btn
            Case 0
                Fichier_Log = Dir_log & "Diag" & DiagNoCps & DiagCleCps & "POP.log"
            Case 1
                Fichier_Log = Dir_log & "Diag" & DiagNoCps & DiagCleCps & "SMTP.log"
            Case 2
                Fichier_Log = Dir_log & "Diag" & DiagNoCps & DiagCleCps & "LECTEUR.log"
            Case 3
                Fichier_Log = Dir_log & "Diag" & DiagNoCps & DiagCleCps & "DISQUE.log"
        End Select

        ' The viewer is chosen in order: the executable in the application folder, then a fixed
        ' path on drive C, then Notepad.
        If Dir(Dir_Trace) <> "" Then
            'utilisation de fisipad.exe
            If Dir(Fichier_Log) <> "" Then Call Shell("""" & Dir_Trace & """ """ & Fichier_Log & """", AppWinStyle.MaximizedFocus)
        Else
            'tentative au niveau du lecteur c:
            If Dir("c:\transCAM\fisipad.exe") <> "" Then
                If Dir(Fichier_Log) <> "" Then Call Shell("c:\transCAM\fisipad.exe " + """" + Fichier_Log + """", AppWinStyle.MaximizedFocus)
            Else
                'utilisation du log par defaut
                Dim Proc As New Process()
                ' Notepad is started whether or not the log exists.
                Proc.StartInfo.FileName = "notepad"
                Proc.StartInfo.Arguments = Fichier_Log
                Proc.EnableRaisingEvents = False 'indique que le processus ne retournera pas d'evenement à la fermeture
                Proc.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' traduction de l'icone verte en rouge
    ''' </summary>
    Private Sub vert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Cur_Btn As Short
        ' Clicking a green icon opens the same log as the red icon of that row.
        Cur_Btn = CShort(Mid(eventSender.name, Len(eventSender.name), 1))
        rouge_Click(rouge.Item(Cur_Btn), New System.EventArgs())
    End Sub
End Class
End Namespace
