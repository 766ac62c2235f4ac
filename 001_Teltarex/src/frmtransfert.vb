' Lets the user pick a file from one of two local folders ("boite" and "bibliotheque" under
' RepertoireLoocal), preview it, find a patient by typing the start of a name, and file the
' document under that patient. Picking a file in either docu_file list sets nomFichier and shows a
' preview. Picking a row in lnom sets NumPatientSaisie. transfert_Click joins the two: it inserts
' a dessin_data row, copies the file into RepertoireBaseDoc under the new row number, and removes
' it from "boite". frmtransfert_Load must create both folders before maj_ecran points the lists at
' them. maj_ecran resets every view and relies on flg_maj_ecran to keep maj_bouton from running
' until the reset is done.
Option Compare Text
Imports Teleservices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmtransfert
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Set to 0 on load and not otherwise read or changed here.
    ''' </summary>
    Public n_data As Integer
    Public ModeForm As Short
    ''' <summary>
    ''' Cleared by each key press in tnom and set again at the end of Tnom_TextChanged, so the
    ''' patient search runs only after a key went down in tnom; other text changes skip the query.
    ''' </summary>
    Public f_key As Boolean

    Private Const frm_efface As Boolean = True
    ''' <summary>
    ''' Return form number given by FrmMdi.maj_frm in factivate and passed to appel_frm_menu when
    ''' the form is left or closed.
    ''' </summary>
    Private NumFrmRetour As Short
    Private mem_session As Short

    Public KEcran As Double
    Public KEcranHorizontal As Double
    Private NumClasseDoc As Short
    ''' <summary>
    ''' Full path of the file last picked in either list (list path, a backslash, then file name);
    ''' preview, opening and transfer all read it.
    ''' </summary>
    Private nomFichier As String
    ''' <summary>
    ''' Re-entrancy guard for Tnom_TextChanged, which rewrites tnom.Text itself and would otherwise
    ''' fire again.
    ''' </summary>
    Private bloqueTNom As Boolean = False


    ''' <summary>
    ''' Attaches the form as an MDI child of FrmMdi and makes sure that parent is shown.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Me.MdiParent = FrmMdi
        FrmMdi.Show()
    End Sub

    ''' <summary>
    ''' docu_file is a two-item control array. Picking in one list clears the other, so at most one
    ''' file is selected. The picked file is copied to a scratch name under RepertoireLoocal; images
    ''' and PDFs are shown from that copy, text and RTF from the original.
    ''' </summary>
    Private Sub docu_file_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles docu_file.SelectedIndexChanged
        Dim Index As Short = docu_file.GetIndex(eventSender)
        Dim cc As System.Windows.Forms.Cursor
        cc = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        olepreview.Visible = False
        ImagePreview.Visible = False
        TextePreview.Visible = False
        ' Clearing the other list below raises this handler again for that list with index -1;
        ' this exit ends that second call at once.
        If docu_file(Index).SelectedIndex = -1 Then Exit Sub

        If Index = 0 Then
            docu_file(1).SelectedIndex = -1
        Else
            docu_file(0).SelectedIndex = -1
        End If

        docu_nom.Text = docu_file(Index).FileName
        Try
            If docu_nom.Text <> "" Then
                If ImagePreview.Image IsNot Nothing Then ImagePreview.Image.Dispose()
                nomFichier = docu_file(Index).Path & "\" & docu_nom.Text
                ' Resetting the attributes clears read-only, which File.Delete would otherwise
                ' refuse when the file is later removed.
                SetAttr(nomFichier, FileAttribute.Normal)


                Dim rtio As Double
                Dim rori As Double
                Dim nomImage As String = "img" & IO.Path.GetExtension(nomFichier)
                Dim nomImg As String = RepertoireLoocal & nomImage
                Dim nFich As Long = 0
                Dim REP_OK As Boolean = False
                Dim nEssai As Short = 0
                ' Deletes the previous scratch copy, which may still be held by a preview. On each
                ' failure the next name is tried: img.ext, then img0.ext to img3.ext; the fifth
                ' failure shows the error and leaves the loop with the last name.
                Do Until REP_OK
                    Try
                        If System.IO.File.Exists(nomImg) Then
                            System.IO.File.Delete(nomImg)
                        End If
                        REP_OK = True
                    Catch ex As Exception
                        If nEssai > 3 Then
                            MessageBox.Show("erreur dessin : " & ex.Message)
                            Exit Do
                        End If
                        nomImage = "img" & nFich & IO.Path.GetExtension(nomFichier)
                        nFich += 1
                        nomImg = RepertoireLoocal & nomImage
                        nEssai += 1
                    End Try
                Loop
                Try
                    ' A failed copy is ignored here; loading from nomImg then throws, and the
                    ' outer Catch leaves the preview hidden.
                    System.IO.File.Copy(nomFichier, nomImg)
                Catch ex As Exception

                End Try

                ' Strips the dot and lowercases, so "Scan.JPG" gives "jpg"; a file with no
                ' extension gives "" and gets no preview.
                Dim sExt As String = System.IO.Path.GetExtension(nomFichier)
                If sExt.Length > 1 Then
                    sExt = LCase(Microsoft.VisualBasic.Right(sExt, sExt.Length - 1))
                End If
                Select Case sExt
                    Case "bmp", "jpg", "jpeg", "png"
                        ImagePreview.SizeMode = PictureBoxSizeMode.Normal
                        ImagePreview.Image = Image.FromFile(nomImg)
                        ImagePreview.SizeMode = PictureBoxSizeMode.StretchImage
                        ' The ratios compare the picture box's current size, not the image's pixel
                        ' size, with the olepreview area. The twips conversions cancel out.
                        ' Example: box 200 wide by 400 high, area 400 by 400: rori 1 and rtio 0.5,
                        ' so the box becomes 400 high and 200 wide, keeping its shape inside the
                        ' area.
                        rori = ImprimanteUtil._PixelsToTwipsY(ImagePreview.Height) / ImprimanteUtil._PixelsToTwipsY(olepreview.Height)
                        rtio = ImprimanteUtil._PixelsToTwipsX(ImagePreview.Width) / ImprimanteUtil._PixelsToTwipsX(olepreview.Width)
                        If rori > rtio Then
                            ImagePreview.Height = olepreview.Height
                            ImagePreview.Width = ImprimanteUtil._TwipsToPixelsX(ImprimanteUtil._PixelsToTwipsX(olepreview.Width) * rtio / rori)
                        Else
                            ImagePreview.Height = ImprimanteUtil._TwipsToPixelsY(ImprimanteUtil._PixelsToTwipsY(olepreview.Height) * rori / rtio)
                            ImagePreview.Width = olepreview.Width
                        End If

                        ImagePreview.Visible = True
                    Case "txt"
                        TextePreview.BringToFront()
                        Try
                            TextePreview.LoadFile(nomFichier, RichTextBoxStreamType.PlainText)
                            TextePreview.Visible = True
                        Catch ex As Exception
                            MsgBox("Erreur : " & ex.Message & "  Document : " & nomFichier & CrLf, , "Lecture d'un document dans la boite aux lettres")
                        End Try
                    Case "rtf"
                        TextePreview.BringToFront()
                        Try
                            TextePreview.LoadFile(nomFichier)
                            TextePreview.Visible = True
                        Catch ex As Exception
                            MsgBox("Erreur : " & ex.Message & "  Document : " & nomFichier & CrLf, , "Lecture d'un document dans la boite aux lettres")
                        End Try

                    Case Else
                        ' The Acrobat executable path is read once from the registry key's default
                        ' value and cached in the shared field; if the key is absent GetValue
                        ' returns Nothing and the lookup is repeated next time.
                        If adobePath Is Nothing Then adobePath = Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\Software\Adobe\Acrobat\Exe", String.Empty, String.Empty)

                        ' PDFs are shown in the embedded browser only when that path is non-empty;
                        ' any other extension gets no preview.
                        If sExt = "pdf" And fonctionsCommunes.videsinothing(adobePath).Length > 0 Then
                            Try
                                olepreview.BringToFront()
                                olepreview.Navigate(nomImg)
                            Catch ex As Exception
                                AjouteJournal("Erreur : " & ex.Message & "  Document : " & nomFichier & CrLf, True)
                            End Try
                            olepreview.Refresh()
                            olepreview.Visible = True
                        End If

                End Select
            End If
        Catch
        End Try
        System.Windows.Forms.Cursor.Current = cc

    End Sub

    ''' <summary>
    ''' Same list synchronisation as a selection change, then opens the file with its associated
    ''' application. ShellExecute returns a value of 32 or less on failure.
    ''' </summary>
    Private Sub docu_file_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles docu_file.DoubleClick
        Dim Index As Short = docu_file.GetIndex(eventSender)

        If docu_file(Index).SelectedIndex = -1 Then Exit Sub

        If Index = 0 Then
            docu_file(1).SelectedIndex = -1
        Else
            docu_file(0).SelectedIndex = -1
        End If

        docu_nom.Text = docu_file(Index).FileName
        If docu_nom.Text <> "" Then nomFichier = docu_file(Index).Path & "\" & docu_nom.Text

        If docu_nom.Text = "" Or nomFichier.Length = 0 Then Exit Sub

        Try
            If ShellExecute(Me.Handle.ToInt32, "open", nomFichier, 0, 0, SW_SHOWNORMAL) <= 32 Then
                MessageBox.Show("Impossible d'ouvrir le fichier " & nomFichier)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub docu_nom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles docu_nom.TextChanged
        Call maj_bouton()
    End Sub

    ''' <summary>
    ''' Deletes the file named by each list when its FileName is non-empty. Each deletion has its
    ''' own Try so one failure does not stop the other. maj_ecran then reloads both lists.
    ''' </summary>
    Private Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click

        If MsgBox("Confirmez vous la suppression de ce document ?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Try

                If docu_file(0).FileName.Length > 0 Then
                    System.IO.File.Delete(docu_file(0).Path & "\" & docu_file(0).FileName)

                End If

            Catch ex As System.Exception
                MessageBox.Show(ex.Message)
            End Try
            Try
                If docu_file(1).FileName.Length > 0 Then
                    System.IO.File.Delete(docu_file(1).Path & "\" & docu_file(1).FileName)

                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            Call maj_ecran()
        End If
    End Sub

    Private Sub Imagepreview_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ImagePreview.DoubleClick
        ExecFichier(nomFichier, False, "")
    End Sub

    Private Sub lnom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lnom.SelectedIndexChanged
        ' patient_nom shows the padded row text; the patient number kept as item data goes to
        ' NumPatientSaisie, which transfert_Click stores with the document.
        patient_nom.Text = VB6.GetItemString(lnom, lnom.SelectedIndex)
        NumPatientSaisie = VB6.GetItemData(lnom, lnom.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Typing while lnom has focus adds the character to tnom and moves focus back there. A large
    ''' SelectionStart puts the caret at the end, and marking the key handled stops the list from
    ''' using it for its own search.
    ''' </summary>
    Private Sub lnom_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles lnom.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        tnom.Text = tnom.Text & Chr(KeyAscii)
        KeyAscii = 0
        tnom.Focus()
        tnom.SelectionStart = 9999
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub OlePreview_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
    End Sub

    Private Sub patient_nom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles patient_nom.TextChanged
        Call maj_bouton()
    End Sub
    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        commun_aide_keydown(KeyCode)
    End Sub
    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        Call maj_ecran()
    End Sub
    ''' <summary>
    ''' Called from outside to activate the form. The order is DebutFormActivate, registering with
    ''' FrmMdi to get the return form number, a full screen reset, then FinFormActivate. Any error
    ''' is only logged.
    ''' </summary>
    Public Sub factivate()

        bloqueTNom = False

        Try
            Call DebutFormActivate(CType(Me, System.Windows.Forms.Form))

            'si rentre d'un autre form considéré comme frere
            NumFrmRetour = FrmMdi.maj_frm(Me, -1, CStr(FrmMdi.menu_document_bio.Enabled), True)

            Call AjouteJournal("avt maj_ecran", True)
            Call maj_ecran()

            Call AjouteJournal("apr maj_ecran", True)

            Call FinFormActivate(Me, False)

        Catch excep As Exception
            AjouteJournal("Erreur fActivate transfert " & excep.Message & vbCrLf & excep.StackTrace, True)
        End Try




    End Sub
    ''''''''''''''''''''called when the window is Deactivated
    Public Sub frmtransfert_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate

    End Sub
    Private Sub frmtransfert_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Key codes are passed to the shared keyboard handler with this form.
        gestion_clavier(KeyCode, Me)

    End Sub
    ''' <summary>
    ''' Creates the two folders that maj_ecran later points the file lists at.
    ''' </summary>
    Public Sub frmtransfert_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call DebutFormLoad(Me, False)

        NumClasseDoc = 23
        Dim rep As String
        rep = RepertoireLoocal & "boite\"
        Call CreeRepertoire(rep)

        rep = RepertoireLoocal & "bibliotheque\"
        Call CreeRepertoire(rep)
        mem_session = 0
        ModeForm = 0
        n_data = 0

    End Sub
    ''' <summary>
    ''' Reloads both folders and resets the previews. Each list keeps its previous selection index
    ''' when still in range, else takes its last item. Example: index 5 with only 3 files left
    ''' selects index 2; an empty folder gives Count - 1 = -1.
    ''' </summary>
    Public Sub maj_ecran()
        bloqueTNom = False
        flg_maj_ecran = True
        docu_nom.Text = ""
        Dim temp As Integer

        ' Each SelectedIndex assignment can raise docu_file_SelectedIndexChanged, which clears the
        ' other list and opens a preview; those previews are hidden again below.
        temp = docu_file(0).SelectedIndex
        docu_file(0).Pattern = "*.*"

        docu_file(0).Path = RepertoireLoocal & "boite\"
        docu_file(0).Refresh()
        If temp < docu_file(0).Items.Count Then
            docu_file(0).SelectedIndex = temp
        Else
            docu_file(0).SelectedIndex = docu_file(0).Items.Count - 1
        End If

        temp = docu_file(1).SelectedIndex
        docu_file(1).Pattern = "*.*"

        docu_file(1).Path = RepertoireLoocal & "bibliotheque\"
        docu_file(1).Refresh()
        If temp < docu_file(1).Items.Count Then
            docu_file(1).SelectedIndex = temp
        Else
            docu_file(1).SelectedIndex = docu_file(1).Items.Count - 1
        End If
        olepreview.Visible = False

        ' Both preview controls are stacked over olepreview. The text box takes its full size,
        ' while the picture box is sized by the preview handler.
        With ImagePreview
            .Visible = False
            .Image = Nothing
            .Top = olepreview.Top
            .Left = olepreview.Left
        End With

        With TextePreview
            .Visible = False
            .Clear()
            .Top = olepreview.Top
            .Left = olepreview.Left
            .Height = olepreview.Height
            .Width = olepreview.Width
        End With

        ' Falls back to the first file of "boite" when nothing is selected there; this too goes
        ' through the selection handler.
        If docu_file(0).Items.Count > 0 And docu_file(0).SelectedIndex = -1 Then docu_file(0).SelectedIndex = 0
        ' Clearing tnom runs Tnom_TextChanged, which empties lnom and patient_nom while
        ' flg_maj_ecran still keeps maj_bouton quiet; maj_bouton is then run once after the flag
        ' drops.
        tnom.Text = ""
        flg_maj_ecran = False
        Call AjouteJournal("avt bouton", True)
        Call maj_bouton()

    End Sub
    ''' <summary>
    ''' Does nothing during maj_ecran. Transfer needs both a document name and a chosen patient.
    ''' ajoute and imprime are forced off after the common update. Delete needs a selection in
    ''' either list.
    ''' </summary>
    Private Sub maj_bouton()
        If flg_maj_ecran = True Then Exit Sub

        CommunMajBoutonsFrm(Me)

        If docu_nom.Text <> "" And patient_nom.Text <> "" Then
            transfert.Enabled = True
        Else
            transfert.Enabled = False
        End If

        ajoute.Enabled = False

        imprime.Enabled = False

        If docu_file(0).SelectedIndex > -1 Or docu_file(1).SelectedIndex > -1 Then
            efface.Enabled = True
        Else
            efface.Enabled = False
        End If


    End Sub
    Private Sub t_aide_LostFocus()
        t_aide.Visible = False
    End Sub
    ''' <summary>
    ''' Leaves the form: disables transfer, runs the shared deactivate and reload helpers, returns
    ''' to the form recorded in NumFrmRetour, then closes.
    ''' </summary>
    Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        transfert.Enabled = False
        FinFormDeactivate(Me, CStr(FrmMdi.menu_document_bio.Enabled))
        InitTablesEtMedecin(False)
        appel_frm_menu(NumFrmRetour, False)
        Me.Close()

    End Sub
    Private Sub TextePreview_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextePreview.DoubleClick
        ExecFichier(nomFichier, False, "")
    End Sub

    ''' <summary>
    ''' Incremental patient search. The typed text is normalised by Reduc and written back with the
    ''' caret kept in place, under bloqueTNom so the write does not re-enter. Then matching patients
    ''' are listed, sorted by name.
    ''' </summary>
    Private Sub Tnom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tnom.TextChanged
        If bloqueTNom Then Exit Sub
        Dim n_nom_raz As Short 'cpt de noms pour les noms "razibus"
        Dim n_nom As Short 'cpt de patients trouves
        Dim trs_patient As DAO.Recordset
        Dim nouv_nom As String
        Dim New_element As String
        Dim nom_pat As New VB6.FixedLengthString(25)
        Dim md_pat As New VB6.FixedLengthString(20)
        Dim prenom_pat As New VB6.FixedLengthString(15)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        bloqueTNom = True
        Dim pos As Short = tnom.SelectionStart
        patient_nom.Text = ""
        Me.lnom.Items.Clear()
        Me.lnom.Font = VB6.FontChangeName(Me.lnom.Font, "Courier new")


        nouv_nom = Reduc(tnom.Text, 21)
        tnom.Text = nouv_nom
        tnom.SelectionStart = pos

        Me.Refresh()
        ' Lets the cleared list and the rewritten text repaint before the query.
        System.Windows.Forms.Application.DoEvents()
        bloqueTNom = False

        n_nom_raz = 0
        n_nom = 150


        If f_key = True Then Exit Sub


        If nouv_nom <> "" Then
            ' Prefix search: DAO's LIKE uses * as wildcard, so "DUP" matches every name starting
            ' with it. Patient numbers 1 and below and number 100 are left out.
            trs_patient = SqlSelect(db_pat, "patient_data", "where nom LIKE '" & SqlStr(nouv_nom) & "*' and num > 1 and num <> 100", "order by nom", "num, nom, prenom, date_nais", "", "", 0, False)
            If trs_patient.RecordCount > 0 Then
                Do Until trs_patient.EOF
                    ' The fixed-length strings pad or cut the name to 25 and the first name to 15
                    ' characters, so with Courier New the columns line up.
                    nom_pat.Value = ChaineCadreGauche(trs_patient.Fields("nom").Value, 20, " ", 0, 0)
                    prenom_pat.Value = ChaineCadreGauche(trs_patient.Fields("prenom").Value, 20, " ", 0, 0)
                    New_element = nom_pat.Value & prenom_pat.Value & Reduc(trs_patient.Fields("date_nais").Value, 0)
                    Me.lnom.Items.Add(New VB6.ListBoxItem(New_element, trs_patient.Fields("num").Value))

                    n_nom_raz = n_nom_raz + 1
                    trs_patient.MoveNext()
                Loop

            End If
            trs_patient.Close()
        End If

        f_key = True

        ' The first match is auto-selected only when there are at least two; a single match must
        ' be clicked or reached by key.
        If lnom.SelectedIndex = -1 And lnom.Items.Count > 1 Then
            lnom.SelectedIndex = 0
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub tnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tnom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        f_key = False

        ' PageUp 33 / PageDown 34 / Home 36 / End 35 / Del 46 / Altgr 0 / arrow 37-40 / down 40 / up 38 / ctrl 17 / alt 18 / shift 16 / enter 13 /backspace 8 / esc 27/ tab 9

        Select Case KeyCode
            ' Up or Down in tnom jumps to the second list item, when there is one.
            Case Keys.Up, Keys.Down
                If lnom.Items.Count > 0 Then
                    If lnom.Items.Count > 1 Then lnom.SelectedIndex = 1
                End If
            Case Else
                Exit Sub
        End Select


    End Sub
    ''' <summary>
    ''' Moves the lnom selection from tnom: Home and End go to the ends, Page Up and Page Down move
    ''' by 18 and clamp. Example: at 5, Page Up gives -13, clamped to 0. Delete clears the search
    ''' and Enter runs the transfer if allowed.
    ''' </summary>
    Private Sub tnom_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tnom.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim index_list As Short

        index_list = lnom.SelectedIndex

        Select Case KeyCode
            Case Keys.Home 'Home 
                index_list = 0
            Case Keys.End 'End
                index_list = lnom.Items.Count - 1
            Case Keys.PageUp 'Page Up
                index_list = index_list - 18
                If index_list < 0 Then index_list = 0
            Case Keys.PageDown 'Page Down
                index_list = index_list + 18
                If index_list > lnom.Items.Count - 1 Then index_list = lnom.Items.Count - 1
            Case Keys.Delete 'del
                tnom.Text = ""
            Case Keys.Return 'enter
                If transfert.Enabled = True Then
                    transfert_Click(transfert, New System.EventArgs())
                    Exit Sub
                End If
        End Select
        ' The range check skips selection on an empty list, where End gives -1.
        If index_list >= 0 And index_list < lnom.Items.Count Then lnom.SetSelected(index_list, True)

    End Sub
    ''' <summary>
    ''' Asks for the document title, with the current name as default; a cancelled or empty answer
    ''' files nothing.
    ''' </summary>
    Private Sub transfert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles transfert.Click
        docu_nom.Text = InputBox("Veuillez saisir l'intitulé du document :", "Titre document", docu_nom.Text)


        If docu_nom.Text <> "" Then
            ' Releases the image and text previews, and the DoEvents loop lets pending messages
            ' run before the file is copied and possibly deleted.
            If ImagePreview.Image IsNot Nothing Then
                ImagePreview.Image.Dispose()
                ImagePreview.Image = Nothing
            End If
            If TextePreview.Text IsNot Nothing Then
                TextePreview.Text = Nothing
            End If
            Dim i As Integer
            For i = 1 To 100
                System.Windows.Forms.Application.DoEvents()
            Next i
            Dim nu As Integer
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            SqlInit()


            SqlAjout("num_patient", NumPatientSaisie, False)
            SqlAjout("num_medecin", CShort(Medecin.NumMedecin), False)
            SqlAjout("num_consult", 1, False)
            SqlAjout("date", CDate(sDateJour), False)
            SqlAjout("nom", docu_nom.Text, False)
            Dim sExt As String = System.IO.Path.GetExtension(nomFichier)
            If sExt.Length > 1 Then
                sExt = LCase(Microsoft.VisualBasic.Right(sExt, sExt.Length - 1))
            End If
            SqlAjout("extension", sExt, False)
            ' The new dessin_data row number names the stored copy: row 345 with extension "pdf"
            ' is copied to RepertoireBaseDoc & "345.pdf".
            nu = SqlInsert(db_pat, "dessin_data", 0)
            CopieFichier(nomFichier, RepertoireBaseDoc & nu & "." & sExt, True)
            ' Only files under the "boite" folder are removed after copying (case-insensitive
            ' prefix test); files from "bibliotheque" stay where they are.
            If BaseUtil.TestPresenceFichier(nomFichier, "", Nothing) And InStr(nomFichier, RepertoireLoocal & "boite", CompareMethod.Text) = 1 Then
                Try
                    System.IO.File.Delete(nomFichier)
                Catch ex As System.Exception
                    MessageBox.Show("Suppression du fichier de la boite" & vbCrLf & vbCrLf & ex.Message, "transfert_Click")
                End Try

            End If
            Call maj_ecran()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        End If

    End Sub
    ''' <summary>
    ''' Runs the shared unload helper and returns to the recorded form.
    ''' </summary>
    Public Sub frmtransfert_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        FinFormUnload(Me)
        appel_frm_menu(NumFrmRetour, False)
    End Sub
    ''' <summary>
    ''' Opens the last picked file with its associated application, using nomFichier as set by the
    ''' list handlers.
    ''' </summary>
    Private Sub btEditeur_Click(sender As Object, e As EventArgs) Handles btEditeur.Click
        If docu_nom.Text = "" OrElse nomFichier.Length = 0 Then Exit Sub

        Try
            If ShellExecute(Me.Handle.ToInt32, "open", nomFichier, 0, 0, SW_SHOWNORMAL) <= 32 Then
                MessageBox.Show("Impossible d'ouvrir le fichier " & nomFichier)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shared by all instances, so the registry lookup is not repeated once a path is found.
    ''' </summary>
    Private Shared adobePath As String = Nothing
End Class
