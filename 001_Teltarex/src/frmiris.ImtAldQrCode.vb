' Option Compare Text makes every string comparison below case-insensitive, including the check of
' the first-name field against the service's value. The handlers cover five areas of the patient
' form: they insert slashes as a date is typed; they switch the doctor fields between the local
' database values and the values returned by the IMT service; they fill the CIM-10 combo matching
' a chosen ALD; they check that each ALD start date is not after its end date; and they copy AMC
' data sent back by the QR-code form. initIMT must run after the service call ends, because
' switchIMT, afficheInfosIMT and tPrenomMed_TextChanged read IMTservice.medecinIMT and the statut
' values that the call sets.
Option Compare Text

Imports PrilaLia.DessinSsv
Imports DAO.DBEngine
Imports ZenveLio
Imports PrilaLia.DataTransfer
Imports Teleservices
Imports Teleservices.NoyauCentralCDA.ContenuEtRefCDA
Imports Teleservices.FSE
Imports Teleservices.AMC
Imports PrilaLia.DMP
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmiris
    Inherits System.Windows.Forms.Form
	
    Private Sub date_piece_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles date_piece.KeyUp
        ' Runs only when keystroke handling is not blocked and preference 48 is set; typing "12"
        ' gives "12/", and "12/05" gives "12/05/".
        If bloc_KeyPress = False And bpref(48) Then
            If Len(date_piece.Text) = 2 Or Len(date_piece.Text) = 5 Then
                date_piece.Text = date_piece.Text & "/"
                ' Moves the caret back to the end, because assigning Text resets the selection to
                ' the start.
                date_piece.SelectionStart = Len(date_piece.Text)
            End If
        End If
    End Sub
	
	Private Sub date_naiss_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles date_naiss.KeyUp
		If bloc_KeyPress = False And bpref(48) = True Then
			If Len(date_naiss.Text) = 2 Or Len(date_naiss.Text) = 5 Then
				date_naiss.Text = date_naiss.Text & "/"
				date_naiss.SelectionStart = Len(date_naiss.Text)
			End If
		End If
	End Sub
    ''' <summary>
    ''' Toggles the three doctor fields between the IMT service's doctor and the database doctor,
    ''' using the button's own BackColor as the toggle state: MediumPurple means the IMT values are
    ''' shown.
    ''' </summary>
    Private Sub switchIMT(sender As Object, e As EventArgs) Handles btnIMT.Click
        Dim NvlCouleurIMT As New Color
        Dim CouleurActive As Color

        NvlCouleurIMT = Color.FromArgb(255, 196, 169, 252) 'couleur medecin
        '*** si sans imt  ou valeur en dur
        If IMTservice.medecinIMT Is Nothing OrElse
            IMTservice.medecinIMT.code = "10" OrElse
            (IMTservice.medecinIMT.idRPPS = ident_medecinBD And IMTservice.medecinIMT.idPsam = ident_medecinBD) OrElse
            statutIMT_exec = statutIMTType.Echec Then
            Exit Sub
        End If

        CouleurActive = sender.BackColor
        'si pas cliqué et resultat sans erreur
        If CouleurActive <> Color.MediumPurple And statutIMT_result = statutIMTResult.Valide Then

            sender.BackColor = Color.MediumPurple
            tNomMed.BackColor = NvlCouleurIMT
            tPrenomMed.BackColor = NvlCouleurIMT
            tNumIdMed.BackColor = NvlCouleurIMT

            btnInfosIMT.Visible = True
            tNomMed.Text = IMTservice.medecinIMT.Nom
            tPrenomMed.Text = IMTservice.medecinIMT.Prenom
            Dim rpps As Object = IMTservice.medecinIMT.idRPPS
            ' An empty RPPS identifier falls back to the Psam identifier, so the field shows
            ' whichever one the service provided.
            If rpps = "" Then rpps = IMTservice.medecinIMT.idPsam
            tNumIdMed.Text = rpps

        Else 'sinon on affiche les info du medecin BDD
            sender.BackColor = sender.Parent.BackColor
            frmMedecin.Hide()
            btnInfosIMT.Visible = False
            btnInfosIMT.BackColor = btnInfosIMT.Parent.BackColor

            tNomMed.BackColor = Color.White
            tPrenomMed.BackColor = Color.White
            tNumIdMed.BackColor = Color.White

            tNomMed.Text = nom_medecinBD
            tPrenomMed.Text = prenom_medecinBD
            tNumIdMed.Text = ident_medecinBD
        End If

    End Sub

    ''' <summary>
    ''' Sets the IMT button's image, tooltip and initial state once the service call is over, and
    ''' may prefill the doctor fields.
    ''' </summary>
    Private Sub initIMT()
        Dim NvlToolTip As New ToolTip
        NvlToolTip.ShowAlways = True
        NvlToolTip.Active = True

        'SI pas repectee le perimetre("structure")
        If Not IMTservice.imt_active() Then
            NvlToolTip.SetToolTip(btnIMT, "Service IMT désactivé")
            btnIMT.BackgroundImage = My.Resources.imti_desactive
            btnIMT.Enabled = False
            Exit Sub
        End If

        Dim NvlCouleurIMT As New Color
        NvlCouleurIMT = Color.FromArgb(255, 196, 169, 252) 'couleur medecin

        '****** affichage du logo active sans erreur
        If accesIMT.imt_thread IsNot Nothing Then accesIMT.imt_thread.Join()
        If IMTservice.medecinIMT Is Nothing Then
            NvlToolTip.SetToolTip(btnIMT, "Un problème est survenue lors de l'appel du service.")
            btnIMT.BackgroundImage = My.Resources.imti_error
            Exit Sub
        End If
        Dim Infos_temps As Object = "Temps: " & IMTservice.medecinIMT.temps.ToLocalTime

        'si Resultat echec
        If statutIMT_exec = statutIMTType.Echec Then
            btnIMT.BackgroundImage = My.Resources.imti_error
            NvlToolTip.SetToolTip(btnIMT, IMTservice.medecinIMT.message + Environment.NewLine + Infos_temps)
            Exit Sub
        Else
            ' On success the tooltip shows the code, a dash, the message, and the service time
            ' converted to local time on a second line.
            NvlToolTip.SetToolTip(btnIMT, (IMTservice.medecinIMT.code & "-" & IMTservice.medecinIMT.message & Environment.NewLine) + Infos_temps)
        End If

        'Si dans l'interrogation un raffraichi du service s'effectue
        If statutIMT_result = statutIMTResult.Rafraichi Then
            btnIMT.BackgroundImage = My.Resources.IMTi_interrogation
            btnInfosIMT.Visible = False
            Exit Sub
        End If

        ' With no doctor in the database, a valid IMT result fills the fields and starts the
        ' button in the on state.
        If nom_medecinBD Is Nothing And statutIMT_result = statutIMTResult.Valide Then
            btnIMT.BackgroundImage = My.Resources.IMTi1
            btnIMT.BackColor = Color.MediumPurple

            btnInfosIMT.Visible = True
            tNomMed.BackColor = NvlCouleurIMT
            tPrenomMed.BackColor = NvlCouleurIMT
            tNumIdMed.BackColor = NvlCouleurIMT

            tNomMed.Text = IMTservice.medecinIMT.Nom
            tPrenomMed.Text = IMTservice.medecinIMT.Prenom
            Dim rpps As Object = IMTservice.medecinIMT.idRPPS
            If rpps = "" Then rpps = IMTservice.medecinIMT.idPsam
            tNumIdMed.Text = rpps

        ElseIf nom_medecinBD IsNot Nothing And statutIMT_result = statutIMTResult.Valide Then
            'medecin dans la base avec Valide
            If tNumIdMed.Text = IMTservice.medecinIMT.idPsam Or tNumIdMed.Text = IMTservice.medecinIMT.idRPPS Then
                btnIMT.BackColor = Color.MediumPurple ' couleur[activer]

                tNomMed.BackColor = NvlCouleurIMT
                tPrenomMed.BackColor = NvlCouleurIMT
                tNumIdMed.BackColor = NvlCouleurIMT
                btnInfosIMT.Visible = True ' AFFICHAGE BOUTTON INFOSIMT

            Else 'si interr avec un medecin different
                btnInfosIMT.Visible = False
            End If
            btnIMT.BackgroundImage = My.Resources.IMTi1
        End If


    End Sub

    Private Sub btRechercher_Click(sender As Object, e As EventArgs) Handles btRechercher.Click
        Dim rechAnnu As New rechercheAnnuaire
        rechAnnu.ShowDialog()
        ' infosMedecin stays Nothing when the dialog closes without a choice, and then the fields
        ' are left as they were.
        If rechAnnu.infosMedecin IsNot Nothing Then
            CMedTrait.Text = rechAnnu.infosMedecin.nom.ToUpper & " " & rechAnnu.infosMedecin.prenom
            ' Setting these fields raises tPrenomMed_TextChanged, which removes the IMT highlight
            ' when the new first name differs.
            tNomMed.Text = rechAnnu.infosMedecin.nom
            tPrenomMed.Text = rechAnnu.infosMedecin.prenom
            tNumIdMed.Text = rechAnnu.infosMedecin.IdentificationNationalePP
        End If

    End Sub

    Private Sub afficheInfosIMT() Handles btnInfosIMT.Click

        ' frmMedecin must already hold a form here. A new FrmIMT is created each time the panel is
        ' shown, because a form that was closed cannot be shown again.
        If Not frmMedecin.Visible() Then
            frmMedecin = New FrmIMT
            frmMedecin.Show()
            btnInfosIMT.BackColor = Color.MediumPurple
        Else
            btnInfosIMT.BackColor = btnInfosIMT.Parent.BackColor
            frmMedecin.Close()

        End If


    End Sub

    Private Sub tPrenomMed_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tPrenomMed.TextChanged

        ' When medecinIMT is Nothing, reading Prenom throws and the handler just returns. Because
        ' of Text comparison, a change in letter case alone leaves the highlight on.
        Try
            'si le relecteur modifie le champ du medecin
            If tPrenomMed.Text <> IMTservice.medecinIMT.Prenom Then
                affichageIMT_OFF()
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' Resets only the highlight and the info button; the field texts and btnIMT's colour stay as
    ''' they are.
    ''' </summary>
    Public Sub affichageIMT_OFF()

        tNomMed.BackColor = Color.White
        tPrenomMed.BackColor = Color.White
        tNumIdMed.BackColor = Color.White
        btnInfosIMT.Visible = False
    End Sub

    Private Sub CbNirFictif_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub _zz_3_Click(sender As Object, e As EventArgs) Handles Label17.Click
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles _debald_0.TextChanged
    End Sub

    Private Sub x_ald_Enter(sender As Object, e As EventArgs) Handles x_ald.Enter

    End Sub

    ''' <summary>
    ''' cald and ccim are matching control arrays: the index of the ALD combo that raised the event
    ''' selects the CIM-10 combo that is cleared and refilled.
    ''' </summary>
    Private Sub cald_SelectedValueChanged(sender As Object, e As EventArgs) Handles cald.SelectedValueChanged

        Dim Index_cim10 As Integer
        Dim cim10 As System.Windows.Forms.ComboBox
        cim10 = ccim.Item(cald.GetIndex(sender))
        cim10.Items.Clear()
        cim10.Text = ""
        If sender.selectedIndex > -1 Then
            'verification presence code ald
            Dim nombase As String
            nombase = RechercheNomBase("pat_b_ald")
            If nombase <> "" And sender.selectedItem.Itemdata IsNot Nothing Then
                Dim bb As DAO.Database
                bb = Nothing
                Dim er1 As Boolean
                Dim reserve As Boolean
                Dim m_error As Boolean
                Dim chaine As String
                er1 = False
                reserve = False
                chaine = ""
                m_error = False
                ' The recordset and the database are closed only when both opens succeed, which is
                ' inside this branch.
                If BaseUtil.OuvertureBase(bb, nombase, er1, reserve, m_error, chaine) Then
                    Dim table As String
                    Dim enreg As DAO.Recordset
                    enreg = Nothing
                    Dim mode As Short
                    Dim natcode As Integer
                    table = "pat_b_ald"
                    mode = 4
                    m_error = False
                    chaine = ""
                    If BaseUtil.OuvertureTable(bb, enreg, table, mode, m_error, chaine) Then
                        enreg.Index = "num"
                        ' Seeks on the "num" index using the ItemData of the chosen item; the
                        ' item's text plays no part.
                        enreg.Seek("=", sender.selectedItem.Itemdata)
                        If enreg.NoMatch Then
                            MsgBox("Erreur sélection")
                        Else
                            Dim exl_ald_ordo As List(Of Integer)
                            Dim index_exl_ald_ordo As Integer
                            natcode = fonctionsCommunes.zerosinull(enreg.Fields("codeALD"))

                            exl_ald_ordo = New List(Of Integer)
                            ' Collects every position in listeALD whose parsed value equals the
                            ' record's code; Integer.Parse throws on a non-numeric entry.
                            For index_exl_ald_ordo = 0 To listeALD.Count - 1
                                If Integer.Parse(listeALD(index_exl_ald_ordo)) = fonctionsCommunes.zerosinull(enreg.Fields("codeALD")) Then
                                    exl_ald_ordo.Add(index_exl_ald_ordo)
                                End If
                            Next
                            If exl_ald_ordo.Count > 0 Then
                                For Each index_ordo As Integer In exl_ald_ordo
                                    ' listeALD and listeCIM are read by the same position: if the
                                    ' code sits at positions 1 and 3, the CIM codes come from the
                                    ' 2nd and 4th keys of listeCIM.
                                    For Each kvCim As KeyValuePair(Of String, String) In vidal.interface_vidal.getAllCim10ParCode(listeCIM.Keys.ElementAt(index_ordo))
                                        ' Each entry reads "label(code)", and its ItemData holds
                                        ' the id that interface_vidal gives for that code.
                                        Index_cim10 = cim10.Items.Add(kvCim.Value & "(" & kvCim.Key & ")")
                                        Microsoft.VisualBasic.Compatibility.VB6.Support.SetItemData(cim10, Index_cim10, vidal.interface_vidal.getCim10Id(kvCim.Key))
                                    Next
                                Next

                            End If
                        End If
                        enreg.Close()
                        enreg = Nothing
                        bb.Close()
                        bb = Nothing
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub ccim_DropDown(sender As Object, e As EventArgs) Handles ccim.DropDown
        ' Searches by name only for free text, meaning no item is selected and the text is not
        ' empty; the old list is cleared so that only the search results remain.
        If sender.selectedIndex = -1 Then
            If sender.text <> "" Then

                sender.Items.Clear()

                vidal.interface_vidal.rechercheCimParNom(sender.text, sender)

            End If

        End If
    End Sub

    Private Sub btAutre_Click(sender As Object, e As EventArgs) Handles btAutre.Click

        Dim DAff As New DetailALD(Me)
        DAff.ShowDialog()
    End Sub

    Private Sub debald_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles debald.KeyPress
        ' date_keypress may change KeyAscii, and a value of 0 means the key is rejected, so the
        ' event is marked handled.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        date_keypress(eventSender, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    Private Sub debald_KeyUp(eventSender As Object, eventArgs As KeyEventArgs) Handles debald.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        date_keyup(eventSender)
    End Sub

    Private Sub finald_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles finald.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        date_keypress(eventSender, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub finald_KeyUp(eventSender As Object, eventArgs As KeyEventArgs) Handles finald.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        date_keyup(eventSender)
    End Sub

    Private Sub finald_Leave(eventSender As Object, eventArgs As EventArgs) Handles finald.Leave
        date_lostfocus(eventSender, Nothing, Nothing, Nothing)

        Dim controlRef As Object
        ' Pairs this end-date box with the start-date box at the same control-array index.
        controlRef = debald.Item(finald.GetIndex(eventSender))

        If eventSender.text <> "" And controlRef.Text <> "" Then
            ' Colours both boxes red when the end date is earlier than the start date and black
            ' otherwise. Nothing is checked until both boxes hold text.
            If CDate(eventSender.text) < CDate(controlRef.Text) Then
                eventSender.ForeColor = Color.Red
                controlRef.ForeColor = Color.Red
            Else
                eventSender.ForeColor = Color.Black
                controlRef.ForeColor = Color.Black
            End If
        End If
    End Sub


    Private Sub finald_Enter(eventSender As Object, eventArgs As EventArgs) Handles finald.Enter
        ' Records in Tag the text present when focus arrives.
        eventSender.Tag = eventSender.Text


    End Sub

    Private Sub btQrCode_Click(sender As Object, e As EventArgs) Handles btQrCode.Click

        ' The counter makes clicks alternate: at 0 the form is shown and the count becomes 1, and
        ' at 1 nothing is shown and the count becomes 2. Each show first clears cip.
        If (frmLectQrCode.CompteurAffichages Mod 2) = 1 Then
        Else
            frmLectQrCode.frmQrCode.cip = ""
            frmLectQrCode.frmQrCode.Show()
        End If
        frmLectQrCode.CompteurAffichages += 1

    End Sub

    ''' <summary>
    ''' Called when the QR-code form returns data. An empty mapped convention type leaves every AMC
    ''' field untouched.
    ''' </summary>
    Public Sub retour_qr_code()
        frmLectQrCode.frmQrCode.Visible = False
        Dim typeConvPourSpecialite As String = ZenveLio.AnnuaireAMCService.getTypeConvPourSpecialite(frmLectQrCode.frmQrCode.infosAMC.typeConvention)
        If typeConvPourSpecialite.Length = 0 Then Exit Sub

        bascombo.SelItem(CShort(2), cpieceAMC, -1)
        ' Defaults an empty end date to 31 December of the current year, in day/month/year text.
        If TdatefinAMC.Text.Length = 0 Then TdatefinAMC.Text = "31/12/" & Date.Now.Year
        ' Types "RO" and "GU" leave the AMC box unchecked, and every other type checks it.
        If typeConvPourSpecialite = "RO" Or typeConvPourSpecialite = "GU" Then
            AMC.Checked = False
        Else
            AMC.Checked = True
        End If
        TTypeContrat.Text = typeConvPourSpecialite
        Troutage.Text = ""

        t_ident_mutuelle.Text = frmLectQrCode.frmQrCode.infosAMC.numeroAMC
        Tnumadherent.Text = frmLectQrCode.frmQrCode.infosAMC.numeroAdherent

        T_CSR.Text = frmLectQrCode.frmQrCode.infosAMC.CSR


        ' Resets the complementary type to Aucun and clears the STS, indicator and EDI fields, so
        ' no earlier complementary setting stays alongside the scanned AMC data.
        ssv_ecrans.parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.Aucun
        cSTS.SelectedIndex = -1
        cindic.SelectedIndex = -1
        TcompEDI.Text = ""
        Tdomaine.Text = ""
        Tidhote.Text = ""

    End Sub

    Private Sub debald_Leave(eventSender As Object, eventArgs As EventArgs) Handles debald.Leave
        date_lostfocus(eventSender, Nothing, Nothing, Nothing)

        Dim controlRef As Object
        ' Mirrors finald_Leave: this start date is compared with the end-date box at the same
        ' index, and a start date after the end date turns both red.
        controlRef = finald.Item(debald.GetIndex(eventSender))

        If eventSender.text <> "" And controlRef.Text <> "" Then
            If CDate(eventSender.text) > CDate(controlRef.Text) Then
                eventSender.ForeColor = Color.Red
                controlRef.ForeColor = Color.Red
            Else
                eventSender.ForeColor = Color.Black
                controlRef.ForeColor = Color.Black
            End If
        End If

    End Sub

    Private Sub debald_Enter(eventSender As Object, eventArgs As EventArgs) Handles debald.Enter
        eventSender.Tag = eventSender.Text

    End Sub

End Class
