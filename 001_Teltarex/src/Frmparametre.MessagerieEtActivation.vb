' Edits and saves the settings shown on this parameters form: SMTP/POP mail settings, the external
' Word template, preference check boxes, the doctor list with license labels, and the MSSanté
' email list. Values are written to INI files through the declare32 and EcritureFichierIni
' helpers. factivate prepares the form each time it is shown: it sizes it to the MDI client,
' closes other child forms, reloads settings and fills the system-information fields. The MSSanté
' list goes round the "emails" key of Kermyse.ini: afficheMSSante and chargerMailsMedecins read it
' into ListView1, and enregistreMSSante writes it back in the same colon/comma format.
Option Compare Text

Imports System.Data.SqlClient
Imports Teleservices
Imports Teleservices.BaseUtil
Imports Teleservices.DateUtil
Imports Teleservices.structures_publiques_generales
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.StringUtil
Imports Teleservices.declare32
Imports Teleservices.Fisisv32
Imports ZenveLio
Imports System.Windows.Forms

Partial Friend Class Frmparametre
    Inherits System.Windows.Forms.Form
#Region "Código_generado_por_el_Diseñador_de_Windows_Forms"


    ''' <summary>
    ''' Writes the mail settings under section pcode of fisisv32ini, one key per call, and ignores
    ''' every return code. The login and password are stored twice: Base64-encoded under the Smtp
    ''' keys and as typed under the Pop3 keys.
    ''' </summary>
    Sub sauverParametresFacture(pcode As String)
        Dim ret As Integer
        Dim Valeur As String


        Dim Postefic As String
        Valeur = Trim(TServerSmtp.Text)
        Postefic = "SmtpServer"
        ret = declare32.WritePrivateProfileString(pcode, Postefic, Valeur, fisisv32ini)

        Valeur = Trim(TServerPOP.Text)
        Postefic = "Pop3Server"
        ret = declare32.WritePrivateProfileString(pcode, Postefic, Valeur, fisisv32ini)

        Valeur = Trim(TSmtpPort.Text)
        Postefic = "Smtpport"
        ret = declare32.WritePrivateProfileString(pcode, Postefic, Valeur, fisisv32ini)

        ' Trim on a Boolean turns it into the text "False", so Smtplogin is always written as that
        ' string whatever the form shows.
        Valeur = Trim(False)
        Postefic = "Smtplogin"
        ret = declare32.WritePrivateProfileString(pcode, Postefic, Valeur, fisisv32ini)

        Dim SmtpLoginEncodeBase64 As String
        SmtpLoginEncodeBase64 = Interface_entree_librairie.Base64EncodeSMTP(TUser.Text)
        Valeur = Trim(SmtpLoginEncodeBase64)
        Postefic = "Smtpuser"
        ret = declare32.WritePrivateProfileString(pcode, Postefic, Valeur, fisisv32ini)

        Dim SmtppasswordEncodeBase64 As String
        SmtppasswordEncodeBase64 = Interface_entree_librairie.Base64EncodeSMTP(TMDP.Text)
        Valeur = Trim(SmtppasswordEncodeBase64)
        Postefic = "Smtppassword"
        ret = declare32.WritePrivateProfileString(pcode, Postefic, Valeur, fisisv32ini)

        Valeur = Trim(TEMail.Text)
        Postefic = "MailAddr"
        ret = declare32.WritePrivateProfileString(pcode, Postefic, Valeur, fisisv32ini)

        Valeur = Trim(TUser.Text)
        Postefic = "Pop3Login"
        ret = declare32.WritePrivateProfileString(pcode, Postefic, Valeur, fisisv32ini)

        Valeur = Trim(TMDP.Text)
        Postefic = "Pop3Password"
        ret = declare32.WritePrivateProfileString(pcode, Postefic, Valeur, fisisv32ini)
    End Sub

    ''' <summary>
    ''' Saves the external Word option. When it is on, the chosen template is first copied next to
    ''' the current base as "_modele.&lt;extension&gt;".
    ''' </summary>
    Private Sub enr_word()

        ' en remplacement de la feuille modèle TAG_FEUILLE
        Dim pType As String
        Dim pCartouche As String
        Dim pNumero As String
        Dim fichier As String
        Dim path_cour As String
        Dim ecraser As Boolean
        Dim Valeur As Object
        Dim Cformidentifie As String

        ' CheckState is converted to a Boolean, so both Checked and Indeterminate start the copy.
        ' An empty version skips it.
        If (word_extern.CheckState And version_word.Text <> "") Then
            'copier le fichier word utilisé en modèle
            fichier = RepertoireLoocal & "Modeles\" & version_word.Text & "." & extension_word.Text
            If TestPresenceFichier(fichier, "", Nothing) Then
                path_cour = RepertoireLoocal & "Modeles\" & version_word.Text & "." & extension_word.Text
                fichier = RepertoireBaseCour & "_modele." & extension_word.Text
                ecraser = True
                ' ecraser is True, so an existing _modele file is replaced.
                CopieFichier(path_cour, fichier, ecraser)
            Else
                MsgBox("Impossile d'identifier le modèle : " & fichier, MsgBoxStyle.Exclamation)
                ' Unchecking here means the flag written just below is False, so the option is not
                ' saved as active without a template.
                word_extern.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
        Valeur = word_extern.Checked
        Cformidentifie = "word"
        pType = "active"
        EcritureFichierIni(Valeur, Cformidentifie, pType, Nothing)
        Valeur = extension_word.Text
        pType = "word"
        Cformidentifie = "extension"
        EcritureFichierIni(Valeur, pType, Cformidentifie, Nothing)
        ' Valeur is written back to the box after the call, so the box shows Valeur as it stands
        ' once the call returns.
        extension_word.Text = Valeur
    End Sub

    ''' <summary>
    ''' Writes every preference box to section "preference" under key "pref N", for N from 0 to the
    ''' upper bound of bpref. With On Error Resume Next a failing write or a missing box is skipped
    ''' and the loop goes on.
    ''' </summary>
    Private Sub Check_modifs_dat_para()
        On Error Resume Next
        Dim i As Short
        Dim ret As Short
        Dim redemarrer As Boolean
        redemarrer = False
        ' sheerpa on verifie si les prferences à cocher ont eté
        ' modifié
        For i = 0 To UBound(bpref)
            Dim Valeur As Object
            Dim Cformidentifie As String
            Dim pnomparam As String
            ' Index 66 reads and writes the separate control _c_66 instead of c(66).
            If i = 66 Then
                Valeur = _c_66.Checked
                Cformidentifie = "preference"
                pnomparam = "pref " & CStr(i)
                ret = EcritureFichierIni(Valeur, Cformidentifie, pnomparam, Nothing)
                _c_66.Checked = CBool(Valeur)
            Else
                Valeur = c(i).Checked
                Cformidentifie = "preference"
                pnomparam = "pref " & CStr(i)
                ret = EcritureFichierIni(Valeur, Cformidentifie, pnomparam, Nothing)
                c(i).Checked = CBool(Valeur)
            End If

        Next i
        ' A checked WinSocket box always ends the program after the message, so the new network
        ' settings take effect only on restart.
        If WinSocket.Checked Then
            MsgBox("Vous avez modifié les paramètres réseaux, vous devez relancer Teltarex", MsgBoxStyle.Exclamation, "Atlyse")
            FinPgm()
        End If
        If redemarrer Then
            MsgBox("Vous avez modifié des paramètres nécessitant un redémarrage d'Teltarex.", MsgBoxStyle.Exclamation, "Atlyse")
            FinPgm()
        End If
    End Sub

    ''' <summary>
    ''' Blocks all typing in the connection box: the key is replaced by 0 and marked handled, and
    ''' the user is sent to the list instead.
    ''' </summary>
    Private Sub TConnexion_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TConnexion.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyAscii = 0
        MsgBox("Veuillez choisir une connexion dans la liste à droite puis cliquer sur 'Choisir cette connexion'", MsgBoxStyle.Exclamation)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' num_keypress may set KeyAscii to 0; in that case the key is cancelled through Handled. The
    ''' next two handlers work the same way.
    ''' </summary>
    Private Sub TPopPort_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TPopPort.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        num_keypress(TPopPort, KeyAscii, Nothing)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TSmtpPort_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TSmtpPort.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        num_keypress(TSmtpPort, KeyAscii, Nothing)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txt_time_out_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txt_time_out.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        num_keypress(txt_time_out, KeyAscii, Nothing)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only the entry "Word" is recognised and sets the extension to "doc"; any other selection
    ''' keeps the old extension and shows a warning.
    ''' </summary>
    Private Sub Version_word_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles version_word.SelectedIndexChanged
        If version_word.Text = "Word" Then
            extension_word.Text = "doc"
        Else
            MsgBox("Impossible d'identifier la version du traitement de texte !", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Shows the Word frame when the box is checked or indeterminate, and picks the first version
    ''' when none is chosen yet.
    ''' </summary>
    Private Sub word_extern_Click(ByRef Value As Short)
        fr_word.Visible = word_extern.CheckState
        If fr_word.Visible Then
            If version_word.Text = "" Then version_word.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' cnt_saisie rewrites the typed text. Setting SelectionStart to 9999 puts the caret at the
    ''' end, because the TextBox clamps the value to the text length.
    ''' </summary>
    Private Sub xoff_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles xoff.TextChanged
        Dim Index As Short = xoff.GetIndex(eventSender)
        xoff(Index).Text = cnt_saisie(xoff(Index).Text)
        xoff(Index).SelectionStart = 9999
    End Sub

    Private Sub xoff_feuille_soins_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles xoff_feuille_soins.TextChanged
        xoff_feuille_soins.Text = cnt_saisie(xoff_feuille_soins.Text)
        xoff_feuille_soins.SelectionStart = 9999
    End Sub

    Private Sub yoff_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles yoff.TextChanged
        Dim Index As Short = yoff.GetIndex(eventSender)
        yoff(Index).Text = cnt_saisie(yoff(Index).Text)
        yoff(Index).SelectionStart = 9999
    End Sub

    Private Sub yoff_feuille_soins_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles yoff_feuille_soins.TextChanged
        yoff_feuille_soins.Text = cnt_saisie(yoff_feuille_soins.Text)
        yoff_feuille_soins.SelectionStart = 9999
    End Sub

    ''' <summary>
    ''' Fills ListC with the available connections. When there is exactly one, it is copied into the
    ''' current-connection box so the user does not have to pick it.
    ''' </summary>
    Private Sub maj_list_connexion(ByRef ListC As ListBox, ByRef TCurConnexion As TextBox)
        'prise en compte d'une seule connexion pour LIV_CAR
        On Error GoTo L0
        rempli_List_Connexion(ListC)
        If ListC.Items.Count = 1 Then
            TCurConnexion.Text = Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemString(ListC, 0)
        End If
        Exit Sub
L0:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "maj_list_connexion")
    End Sub

    ''' <summary>
    ''' Lists non-cancelled doctors whose num is a multiple of 100, one line each as "nom prenom :
    ''' license label". ok records that this method opened db_com, so it closes only a connection it
    ''' opened itself.
    ''' </summary>
    Private Sub init_txt_licences()
        On Error GoTo L0
        Dim ok As Boolean
        Dim rs As DAO.Recordset
        Dim chaine_e As String
        chaine_e = ""
        If IsNothing_Renamed(db_com) Then
            OuvertureBase(db_com, NomCompletBaseCom, False, False, False, "")
            ok = True
        End If
        rs = SqlSelect(db_com, "medecin_base", "where num MOD(100) = 0 and annule = False", "", "nom, prenom, num_radiation", "", "", 0, False)
        ' On an empty result chaine_e stays "", which clears the text box.
        If rs.RecordCount > 0 Then
            Do Until rs.EOF
                chaine_e = chaine_e & rs.Fields("nom").Value & _
                " " & rs.Fields("prenom").Value & _
                " : " & decomp_num_radiation(rs.Fields("num_radiation").Value) & _
                CrLf
                rs.MoveNext()
            Loop
        End If
        rs.Close()
        rs = Nothing
        If ok Then
            db_com.Close()
            db_com = Nothing
        End If
        txt_licence.Text = chaine_e
        Exit Sub
L0:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "init_txt_licences")
    End Sub

    ''' <summary>
    ''' Turns a stored num_radiation into a readable label. When the value starts with sep0, the
    ''' edition, the accounting flag and the TLA flag are read one after the other by
    ''' ExtrNum/ExtrBool. Otherwise the whole value is taken as the edition number, and accounting
    ''' and TLA are off.
    ''' </summary>
    Private Function decomp_num_radiation(ByVal radiation As String) As String
        On Error GoTo L0
        Dim chaine_radiat As String
        Dim libelle As String
        Dim num1 As Short
        Dim num2 As Short
        Dim tla As Boolean
        chaine_radiat = ""

        If Mid(radiation, 1, 1) = sep0 Then
            num1 = ExtrNum(radiation, 0)
            num2 = ExtrNum(radiation, 0)
            tla = ExtrBool(radiation, 0)
        Else
            num1 = Val(radiation)
            num2 = -1
        End If

        ' Example: "2" gives num1 = 2, num2 = -1, so the result is "Version Major " with a
        ' trailing space. A sep0-prefixed value with edition 1, accounting 1 and TLA True gives
        ' "Version Standard avec comptabilité et TLA".
        Select Case num1
            Case -1 : libelle = "Version de Démonstration"
            Case 4 : libelle = "Version Micro"
            Case 3 : libelle = "Version Express"
            Case 0 : libelle = "Version Secrétaire"
            Case 1 : libelle = "Version Standard"
            Case 2 : libelle = "Version Major"
            Case Else : libelle = "Version inconnue"
        End Select
        If num2 = 1 Or tla Then
            If num2 = 1 Then chaine_radiat = chaine_radiat & "comptabilité"
            If tla Then
                If chaine_radiat <> "" Then chaine_radiat = chaine_radiat & " et "
                chaine_radiat = chaine_radiat & "TLA"
            End If
            chaine_radiat = "avec " & chaine_radiat
        End If
        decomp_num_radiation = libelle & " " & chaine_radiat
        Exit Function
L0:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "decomp_num_radiation")
    End Function

    ''' <summary>
    ''' Builds a four-character code that depends only on the current day. It takes the last four
    ''' digits of today's OLE date serial and combines their character codes with those of the fixed
    ''' string in the loop below.
    ''' </summary>
    Private Function calcul_code() As String
        On Error GoTo L0
        Dim chaine_date As String
        Dim xor_code As String
        Dim chaine As String
        Dim resultat As String
        Dim i As Short
        chaine_date = Microsoft.VisualBasic.Right(CStr(CLng(Today.ToOADate)), 4)
        chaine = "epX5"
        xor_code = ""

        For i = 1 To 4
            xor_code = xor_code & Asc(Mid(chaine_date, i, 1)) Xor Asc(Mid(chaine, i, 1))
        Next

        resultat = ""
        ' Keeps the characters at even positions only. For example, if xor_code were "2173100",
        ' positions 2, 4 and 6 give "130", which the format then pads to "0130".
        For i = 1 To Len(xor_code)
            If i Mod 2 = 0 Then resultat = resultat & Mid(xor_code, i, 1)
        Next
        resultat = Microsoft.VisualBasic.Compatibility.VB6.Support.Format(resultat, "0000")
        calcul_code = resultat
        Exit Function
L0:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "calcul_code")
    End Function

    Private Sub Frmparametre_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
    End Sub

    ''' <summary>
    ''' Runs the activation sequence. If the MDI parent is minimized, it only records this form in
    ''' childToShow so it can be shown later. Otherwise it lays the form out over the parent's
    ''' client area and loads all the fields.
    ''' </summary>
    Sub factivate()

        If (Me.MdiParent.WindowState = System.Windows.Forms.FormWindowState.Minimized) Then
            FrmMdi.childToShow = Name
        Else
            FrmMdi.childToShow = ""
            DebutFormActivate(Me)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Top = 0
            Left = 0
            Width = Me.Parent.ClientRectangle.Width
            Height = Me.Parent.ClientRectangle.Height
            tout.Height = Height
            Call centre_controle(tout, Me, Nothing)
            sstab1.Visible = False
            tout.Visible = True
            Me.Refresh()
            fermeForms = True
            Try
                Call FermerForms("FrmMdi", "frmvide", "frmparametre", "frmagenda", "frmmenu")
            Catch e As Exception
            End Try

            sstab1.TabPages(sstab1.TabPages.Count - 1).Enabled = True
            ' Tab page 4 is removed from the tab control on every activation.
            sstab1.Controls.Remove(_sstab1_TabPage4)
            lec_teltarex_dat_para()
            'initialisation des infos système
            t_chemin.Text = RepertoireLoocalSansSlash
            t_pgm.Text = NomCompletAppExe
            t_date.Text = sDateSoft
            t_version.Text = edit_version(Version_soft_complet, 0)
            If flg_demo Then
                BtnEnvoiPerso.Enabled = False
            Else
                BtnEnvoiPerso.Enabled = True
            End If
            t_mem_min.Text = mem_min
            If flg_sherpa Then
                bmajOrg.Visible = True
            End If
            If NomExe <> "Paramétrage" Then
                Dim retour As Integer = FrmMdi.maj_frm(Me, -1, FrmMdi.menu_vide.Name, True)
                ' A return of 101 leaves NumFrmRetour unchanged.
                If Not retour = 101 Then NumFrmRetour = retour
                FinFormActivate(Me, False)
            End If
            fermeForms = False
            ' The code is always computed, but it is shown in code_ftp only when flg_sherpa is
            ' set.
            calcul_code_ftp = calcul_code()
            code_ftp.Text = ""

            If flg_sherpa Then
                code_ftp.Text = calcul_code_ftp
            End If

            ' The date of the last backup comes from the modification time of teltarex.zip in the
            ' local folder.
            If Teleservices.BaseUtil.testPresenceFichier(RepertoireLoocal & "teltarex.zip", "", Nothing) Then
                last_sauve.Text = ("Dernière sauvegarde d'Teltarex du " + CStr(FileDateTime(RepertoireLoocal & "teltarex.zip")))
            Else
                last_sauve.Text = "Aucune sauvegarde en mémoire"
                last_sauve.Enabled = False
            End If
            sstab1.Visible = True

            message.Visible = False
            enregistre.Enabled = True
            Use_OCT.Visible = True
            ConfigOct.Visible = True
            Label21.Visible = True
            cbFreqMajAutoAnnuaire.Visible = True
            Label22.Visible = True
            tbAdresseRetourMsSante.Visible = True
            lblFreqVSM.Visible = True
            cbFreqVSM.Visible = True
            lblPatientsVSM.Visible = True
            cbPatientsVSM.Visible = True
            lblAffMajAutoVSM.Visible = True
            cbAffMajAutoVSM.Visible = True
            Me.BringToFront()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub Frmparametre_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Leave

    End Sub

    ''' <summary>
    ''' ConfigOct follows the Use_OCT check state only while Use_OCT is enabled. A disabled Use_OCT
    ''' leaves ConfigOct as it is.
    ''' </summary>
    Private Sub Use_OCT_CheckedChanged(sender As Object, e As EventArgs) Handles Use_OCT.CheckedChanged
        If Use_OCT.Enabled = True Then
            ConfigOct.Enabled = Use_OCT.Checked
        End If
    End Sub

    Private Sub ConfigOct_Click(sender As Object, e As EventArgs) Handles ConfigOct.Click
        configOCTForm.ShowDialog()
    End Sub

    Private Sub regionBt_Click(sender As Object, e As EventArgs) Handles regionBt.Click
        Interface_entree_librairie.afficherChoixRegion()
    End Sub

    ''' <summary>
    ''' Accepts backspace (8) and the digits 0–9 (ASCII 48–57). Any other key beeps and is cancelled
    ''' by turning it into character 0 and setting Handled.
    ''' </summary>
    Private Sub tb_moisTP_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim touche As Short = Asc(e.KeyChar)

        'Touche retour arriere (8)
        If touche = 8 Then

        Else
            'touche numerique
            If touche < 48 Or touche > 57 Then
                touche = 0
                sp_beep()
            End If
        End If

        e.KeyChar = Chr(touche)
        If touche = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Walks every row of patient_data and sends the VSM/DMP for each row where voirald does not
    ''' return "0". The Finally block closes the recordset even if a send throws.
    ''' </summary>
    Private Sub btMAJTousVSM_Click(sender As Object, e As EventArgs) Handles btMAJTousVSM.Click

        Dim SQL_Selection As String

        SQL_Selection = "SELECT num_patient FROM patient_data"
        Dim rss = db_pat.OpenRecordset(SQL_Selection)
        Try
        Do While Not rss.EOF
            Dim afficherVSM = True
            If interface_entree_vitale.voirald(benec, date_de_reference_AMO, date_de_reference_AMO) = "0" Then
                afficherVSM = False
            Else
                mCommunication.EnvoyerVSM_DMP_Patient(rss)
            End If

            rss.MoveNext()
        Loop
        Finally
            rss.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the comma-separated "emails" entry of the MsSante section into ListView1. Each entry
    ''' has the form "email[:flag[:praticien]]". A flag of "1" checks the item, any other flag
    ''' leaves it unchecked, and a missing flag checks it. Example: "a@x:0:3, b@y" gives an
    ''' unchecked row for a@x with praticien 3 and a checked row for b@y.
    ''' </summary>
    Public Sub chargerMailsMedecins(exclureMedecin As Integer)
        Dim tString As String = Space(5000)
        ' The value is read into a 5000-character buffer and cut to the returned length, so longer
        ' content is truncated.
        Dim nbChar As Integer = GetPrivateProfileString("MsSante", "emails", "", tString, tString.Length, Teleservices.accesMSSante.RepertoireKermyse & "\Kermyse.ini")
        tString = Strings.Left(tString, nbChar)
        Dim tempMails() As String = tString.Split(New Char() {","c})

        For i As Integer = 0 To tempMails.Length - 1
            tempMails(i) = Trim(tempMails(i))
            If tempMails(i).Length > 0 Then
                Dim tsplit() As String = tempMails(i).Split(New Char() {":"c})
                If tsplit(0).Length > 0 Then

                    ' A new ListViewItem already has one subitem for its own text, so the email
                    ' becomes SubItems(1) and the praticien SubItems(2). enregistreMSSante relies
                    ' on these positions.
                    Dim itm As ListViewItem = New ListViewItem()
                    itm.SubItems.Add(tsplit(0))
                    If tsplit.Length > 1 Then
                        If tsplit(1) = "1" Then
                            itm.Checked = True
                        Else
                            itm.Checked = False
                        End If

                        If tsplit.Length > 2 Then
                            ' An entry is skipped only when it has a third field equal to
                            ' exclureMedecin. With -1, as passed by afficheMSSante, no real entry
                            ' matches.
                            If tsplit(2) = exclureMedecin Then Continue For
                            itm.SubItems.Add(tsplit(2))
                        End If
                    Else
                        itm.Checked = True
                    End If


                    ListView1.Items.Add(itm)
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Clear removes both the columns and the items, so the three columns are rebuilt before the
    ''' list is reloaded. The widths are then reset to 15, 70 and 25 percent of the list width.
    ''' </summary>
    Public Sub afficheMSSante()
        ListView1.Clear()
        ListView1.Font = New Font("Arial", 12, FontStyle.Regular)
        ListView1.Columns.Add("Activé", 15, HorizontalAlignment.Center)
        ListView1.Columns.Add("Email", 70, HorizontalAlignment.Left)
        ListView1.Columns.Add("Praticien", 25, HorizontalAlignment.Left)
        ListView1.View = View.Details

        Dim res As Integer = GetPrivateProfileInt("MsSante", "active", 0, Teleservices.accesMSSante.RepertoireKermyse & "\Kermyse.ini")

        ' Only an "active" value of exactly 1 checks the box; a missing key defaults to 0.
        cbMSSanté.Checked = IIf(res = 1, True, False)

        chargerMailsMedecins(-1)


        ListView1.Columns(0).Width = ListView1.Width * 15 / 100
        ListView1.Columns(1).Width = ListView1.Width * 70 / 100
        ListView1.Columns(2).Width = ListView1.Width * 25 / 100

    End Sub

    ''' <summary>
    ''' Writes the active flag as 1 or 0. It then rebuilds the emails value in the format
    ''' chargerMailsMedecins reads: "email:1" or "email:0", plus ":praticien" when that subitem
    ''' exists, with entries joined by commas. An empty list writes an empty value.
    ''' </summary>
    Public Sub enregistreMSSante()

        WritePrivateProfileString("MsSante", "active", IIf(cbMSSanté.Checked = True, 1, 0), Teleservices.accesMSSante.RepertoireKermyse & "\Kermyse.ini")
        Dim tString As String = ""
        For i As Integer = 0 To ListView1.Items.Count - 1
            If i > 0 Then tString = tString & ","
            Dim itm As ListViewItem = ListView1.Items(i)
            If itm.Checked Then
                tString = tString & itm.SubItems(1).Text & ":1"
            Else
                tString = tString & itm.SubItems(1).Text & ":0"
            End If
            If itm.SubItems.Count > 2 Then
                tString = tString & ":" & itm.SubItems(2).Text
            End If
        Next
        WritePrivateProfileString("MsSante", "emails", tString, Teleservices.accesMSSante.RepertoireKermyse & "\Kermyse.ini")

    End Sub
#End Region
End Class
