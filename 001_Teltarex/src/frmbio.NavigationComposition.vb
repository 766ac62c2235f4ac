' Manages the records of a results form: it checks and deletes a record together with its attached
' variable rows, and lets the user move between documents in cnom and between three pages of 33
' entry slots. It serialises the BioTab slots into a coded composition string or a readable
' summary, and routes comment-box keyboard and mouse events to the glossary handler. An empty
' sample date or a set protection flag blocks typing in the comment and entry fields. The shared
' array tampon carries values into and out of frmdefvar1 and frmcourbe1, and num_page sets which
' page calcul_index addresses.
Option Compare Text

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Imports System.Math
Imports ATBarre
Imports Teleservices.SQLDMPUtil
Imports Teleservices.GestionDesErreurs
Imports Teleservices.CMemoryStream
Imports Teleservices.CCommunicationRS232
Imports Teleservices.CCommunicationIP
Imports Teleservices.ClassImprimante
Imports Teleservices.UtilDAO
Imports Teleservices.PrintFax
Imports Teleservices.ImprimanteUtil
Imports Teleservices.FenetreUtil
Imports Teleservices.CCommunicationConst
Imports Teleservices.CCOMCommun
Imports Teleservices.ExtractionMessage
Imports Teleservices.ExtractionMessageImpl
Imports Teleservices.ExtractionMessageBiologie
Imports Teleservices.CalculPath
Imports Teleservices.DocumentModeleUtil
Imports Teleservices.DocumentModeleAdamUtil
Imports Teleservices.TableDef
Imports Teleservices.CHL7Message
Imports Teleservices.CCommunicationCOM
Imports Teleservices.ParamUtil
Imports Teleservices.GestionModeleLDV
Imports Teleservices.GestionModeleLDV.cGestionFenetreModele
Imports Teleservices.MenuContextuel
Imports Teleservices.CIntervenantDMP
Imports Teleservices.CCommuniPostImpl
Imports Teleservices.BaseAppli
Imports Teleservices.BaseUtil
Imports Teleservices.ShowMsg
Imports Teleservices.ADODB
Imports Teleservices.ParamCIS
Imports Teleservices.ParamNature
Imports Teleservices.CFeedAdl
Imports Teleservices.Langue
Imports Teleservices.CGestionDMP
Imports Teleservices.CGestionReconnaissanceCMD
Imports Teleservices.CMVS
Imports Teleservices.DMPMotCle
Imports Teleservices.CCommunicationTCP
Imports Teleservices.ExtractionMessageIHE
Imports CTRLTeltarex.CTRLGenerique
Imports Teleservices.frmglossaire
Imports Teleservices.OcxCommun
Imports Teleservices.FenetreMere
Imports Teleservices.ShellUtil
Imports Teleservices.CDocumentLie
Imports CTRLTeltarexDotnet

Partial Class frmbio

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when record n is found in a clone of bio and ctrl_medecin accepts it.
    ''' Record numbers at or below 1, and the number held in the table's sep_demo property, are
    ''' refused whatever ctrl_medecin returned.
    ''' </summary>
    Public Function ctrl_eff_enr(ByRef n As Integer) As Boolean
        Dim rs As DAO.Recordset = Nothing
        OuvertureTableClone(rs, bio)
        If SelEnrTb(n, rs) Then ctrl_eff_enr = ctrl_medecin(rs, n, True)
        If n <= 1 Or n = rs.Properties("sep_demo").Value Then ctrl_eff_enr = False
        rs.Close()
        rs = Nothing
    End Function
    'UPGRADE_WARNING: The parameter n has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1CC96C39-365B-40EB-8A62-A24C320A7A6D"'
    Public Function eff_enr(ByRef n As Integer) As Boolean

        'int -> integer
        Dim fin As Integer
        Dim rs As DAO.Recordset = Nothing
        OuvertureTableClone(rs, bio)
        If SelEnrTb(n, rs) Then eff_enr = ctrl_eff_enr(n)

        If eff_enr Then
            ' The external document number derived from n is the key that links the record's rows
            ' in the Variable table through their num_origine index.
            fin = calcul_num_doc_ext(13, n)
            OuvertureTableClone(rs, Variable)
            IndexEnr(rs, "num_origine")
            ' The index is searched again after each deletion, so every Variable row whose
            ' num_origine equals fin is removed; the loop stops at the first search that finds
            ' nothing.
            Do
                SeekEnr(rs, "=", fin)
                If NoMatch(rs) Then Exit Do
                DeleteEnr(rs)
            Loop
            ' The bio record itself is deleted only after its variable rows, by reopening the
            ' clone on bio and selecting n again.
            OuvertureTableClone(rs, bio)
            If SelEnrTb(n, rs) Then DeleteEnr(rs)
        End If
        rs.Close()
        rs = Nothing
    End Function

    Private Sub b_variable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_variable.Click
        If Not b_variable.Enabled Then Exit Sub
        ' Sends Alt+Insert to cvariable so the button takes the same path as the keyboard shortcut
        ' for defining a variable.
        cvariable_KeyDown(cvariable, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Insert Or System.Windows.Forms.Keys.Alt))
    End Sub
    Private Sub bio_com_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles bio_com.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Every keystroke is dropped while the record is protected or has no sample date, so the
        ' comment cannot be typed before a date exists.
        If protection.value Or date_preleve.Text = "" Then KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub cvariable_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cvariable.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 leaves the modifier bits: Shift is 1, Control is 2 and Alt
        ' is 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim i As Short

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Insert
                ' Alt+Insert opens frmdefvar1 with "bio" and an external variable number in
                ' tampon. The number comes from the selected item's ItemData, or from 1 when
                ' nothing is selected. tampon(0) set to "ok" on return means the list must be
                ' reloaded from tampon(1).
                If (Shift And 4) > 0 Then
                    tampon(0) = "bio"
                    If cvariable.SelectedIndex > -1 Then
                        tampon(1) = calcul_num_var_ext(4, VB6.GetItemData(cvariable, cvariable.SelectedIndex))
                    Else
                        tampon(1) = calcul_num_var_ext(4, 1)
                    End If
                    AffichageFrm(frmdefvar1)
                    If tampon(0) = "ok" Then
                        rbionom(tampon(1), cvariable)
                        cvariable.ForeColor = ColorTranslator.FromOle(0)
                        If cvariable.SelectedIndex > -1 Then cvariable.SelectedIndex = 0
                    End If
                Else
                    ' Plain Insert looks for the first BioTab slot with no variable type (IdExType
                    ' 0). When no slot is free, i ends at BioTab.Count.
                    For i = 0 To BioTab.Count - 1
                        If BioTab.Item(i).IdExType = 0 Then
                            Exit For
                        End If
                    Next
                    If i < nb_var_total Then libelleClick(i)
                End If
                KeyCode = 0
            Case System.Windows.Forms.Keys.Delete
                cvariable.SelectedIndex = -1
                KeyCode = 0
            Case System.Windows.Forms.Keys.Right
                ' The Right arrow moves focus to the next control as Tab would.
                SendKeys.Send("{tab}")
                KeyCode = 0
            Case System.Windows.Forms.Keys.Enter
                KeyCode = 0
        End Select
    End Sub
    Public Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
        commun_efface_click(Me)
    End Sub
    Public Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
        commun_ajoute_click(Me)
        maj_bouton()
    End Sub
    Private Sub saisie_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles saisie.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim numVar As Short
        numVar = saisie.GetIndex(eventSender)
        ' Entry fields are locked under the same condition as the comment box, and the user is
        ' shown message_bio instead.
        If protection.value Or date_preleve.Text = "" Then
            message_bio()
            KeyCode = 0
        End If
    End Sub

    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        commun_aide_keydown(KeyCode)
    End Sub
    ''' <summary>
    ''' The combo text shows the sample date when one is set. When the date is empty or equals the
    ''' placeholder 01/01/1900, it shows the prescription date marked "Prescrit" and indented. Debug
    ''' mode appends the record number.
    ''' </summary>
    Public Function item_combo(ByRef c As ComboBox) As String
        If reduc(bio.Fields("date_preleve").Value) = "" Or bio.Fields("date_preleve").Value = "01/01/1900" Then
            item_combo = "   (Prescrit : " & VB6.Format(bio.Fields("date").Value, "dd/mm/yy") & ")  " & reduc(bio.Fields("nom").Value)
        Else
            item_combo = VB6.Format(bio.Fields("date_preleve").Value, "dd/mm/yy") & "  " & reduc(bio.Fields("nom").Value)
        End If
        If flg_debug Then item_combo = item_combo & bio.Fields("num").Value
    End Function
    Public Sub administration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Administration.Click
        If Not Administration.Enabled Then Exit Sub
        ' Pending input is saved before frmbio_adm opens, and the screen is rebuilt afterwards so
        ' it reflects any changes made there.
        enregistre_Click()
        AffichageFrm(frmbio_adm)
        maj_ecran()
    End Sub
    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        maj_ecran()
    End Sub
    Private Sub annule_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles annule.MouseUp
        ' A Shift-click on annule re-enables enregistre, provided a sample date is present.
        If System.Windows.Forms.Control.ModifierKeys = Keys.Shift And date_preleve.Text <> "" Then
            enregistre.Enabled = True
        End If
    End Sub
    Private Sub bio_com_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
        frmglossaire.GestionGlossaire(bio_com, KeyCode, 0, 3, , , frmglossaire.ebaseOrigine.User)
    End Sub
    Private Sub bio_com_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bio_com.Enter
        ' Each glossary call passes a different mode number for the event: 3 on drop, 8/1/7 on
        ' enter, 1 on key down, 2 on key up, 6 on leave and 5 on mouse up.
        bio_com.Tag = 4
        frmglossaire.GestionGlossaire(bio_com, 8, 1, 7, , , frmglossaire.ebaseOrigine.User)
    End Sub
    Private Sub bio_com_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles bio_com.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        frmglossaire.GestionGlossaire(bio_com, KeyCode, Shift, 1, , , frmglossaire.ebaseOrigine.User)
        ' A KeyCode of 0 after the glossary call marks the key as handled, so the text box does
        ' not process it.
        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub bio_com_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles bio_com.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If protection.value Or date_preleve.Text = "" Then
            message_bio()
        Else
            frmglossaire.GestionGlossaire(bio_com, KeyCode, Shift, 2, , , frmglossaire.ebaseOrigine.User)
        End If
    End Sub
    Private Sub bio_com_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bio_com.Leave
        frmglossaire.GestionGlossaire(bio_com, KeyCode, Button, 6, , , frmglossaire.ebaseOrigine.User)
    End Sub
    Private Sub bio_com_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles bio_com.MouseDown
        ' Dividing by &H100000 turns MouseButtons into 1 for left, 2 for right and 4 for middle.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = _PixelsToTwipsX(eventArgs.X)
        Dim y As Single = _PixelsToTwipsY(eventArgs.Y)
    End Sub
    Private Sub bio_com_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles bio_com.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = _PixelsToTwipsX(eventArgs.X)
        Dim y As Single = _PixelsToTwipsY(eventArgs.Y)
        frmglossaire.GestionGlossaire(bio_com, KeyCode, Button, 5, , , frmglossaire.ebaseOrigine.User)
    End Sub
    Private Sub bouton_doc_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_debut.Click
        ' cnom is walked backwards: the first document is its last item, and "previous" raises the
        ' index. Each change fires CNom_SelectedIndexChanged.
        cnom.SelectedIndex = cnom.Items.Count - 1
    End Sub
    Private Sub bouton_doc_fin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_fin.Click
        cnom.SelectedIndex = 0
    End Sub
    Private Sub bouton_doc_precedent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_precedent.Click
        cnom.SelectedIndex = cnom.SelectedIndex + 1
    End Sub
    Private Sub bouton_doc_suivant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_suivant.Click
        cnom.SelectedIndex = cnom.SelectedIndex - 1
    End Sub
    Private Sub bouton_page_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_page_debut.Click
        ' num_page ranges over 0 to 2, giving three pages. Every page change redraws the mask and
        ' then the input values.
        num_page = 0
        maj_masque()
        maj_saisie()
    End Sub
    Private Sub bouton_page_fin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_page_fin.Click
        num_page = 2
        maj_masque()
        maj_saisie()
    End Sub
    Private Sub bouton_page_precedente_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_page_precedente.Click
        If num_page > 0 Then num_page = num_page - 1
        maj_masque()
        maj_saisie()
    End Sub
    Private Sub bouton_page_suivante_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_page_suivante.Click
        If num_page < 2 Then num_page = num_page + 1
        maj_masque()
        maj_saisie()
    End Sub

    Private Function calcul_index(ByRef i As Short) As Short
        ' Maps an on-screen field to its BioTab slot. For example, field 5 on page 2 gives 5 + 2 ×
        ' 33 = 71, so the three pages cover slots 0 to 98.
        calcul_index = i + num_page * 33
    End Function
    Public Sub CNom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnom.SelectedIndexChanged
        ' Resets id_courbe so courbe_Click reads BioTab entry 0 until another entry is chosen.
        id_courbe = 0
        commun_cnom_click(Me)
        maj_ecran()
    End Sub
    Private Sub cnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        commun_cnom_keydown(Me, KeyCode)
    End Sub
    Sub sauvegardeComposition(ByVal n_data As Long)
        ' When n_data is 1, the composition string is always stored through SqlAjout. For any
        ' other id, it is stored the same way only if BioLigneExamen has no lines for that exam;
        ' otherwise the lines are saved through sauvegardeBiologie.
        If (n_data = 1) Then
            SqlAjout("composition", comp("composition"))
        Else
            Dim Myrs As DAO.Recordset
            Myrs = db_pat.OpenRecordset("SELECT * FROM BioLigneExamen WHERE id_exam = " & n_data)
            If (Myrs.EOF = True) Then
                SqlAjout("composition", comp("composition"))
            Else
                ' Idem - mise en documentaire des biologies saisies en manuel -> sauvegarde de la composition
                Teleservices.CommunBiologie.sauvegardeBiologie(db_pat, BioTab, nb_var_total, n_data)
            End If
            Myrs.Close()
        End If
    End Sub
    ''' <summary>
    ''' Selects the output by s: "composition" returns the coded storage string, "nom" returns the
    ''' readable summary, and any other value goes to gestion_arret.
    ''' </summary>
    Private Function comp(ByRef s As String) As String
        Dim p As Short
        Dim i As Short
        Dim comp_bio As String
        Dim maxBio As Short

        comp = ""
        Select Case s
            Case "composition"
                comp_bio = sep0
                maxBio = 0

                ' Flag pour indiquer si une biologie est multiligne.
                Dim bMultiLignes As New System.Collections.BitArray(99)

                For p = 0 To BioTab.Count - 1
                    If (BioTab(p).IdExType > 0) Then
                        Dim ld As CDAReader.uneUniteVariable
                        ld = BioTab(p).variable.uniteVariable(BioTab(p).indexParcoursLie)

                        maxBio = maxBio + 1
                        ' Each used slot is written as 2-digit slot, 4-digit type, 1-digit colour
                        ' and 2-digit iIndex, followed by the value only when iIndex is 0 or
                        ' below, then sep0. For example, slot 7, type 152, colour 3, iIndex 0 and
                        ' value 4.2 give "0701523004.2".
                        comp_bio = comp_bio & Format(p, "00")
                        comp_bio = comp_bio & Format(Val(BioTab(p).IdExType), "0000")
                        comp_bio = comp_bio & Format(Val(BioTab(p).couleur), "0")
                        comp_bio = comp_bio & Format(BioTab(p).iIndex, "00")

                        If (BioTab(p).iIndex <= 0) Then
                            comp_bio = comp_bio & ld.valeurVariable
                        End If

                        comp_bio = comp_bio & sep0

                        '' Gestion des biologies multiligne.
                        bMultiLignes.Set(p, (BioTab(p).variable.uniteVariable.Count > 1))
                    End If
                Next


                ' On convertit le tableau des 99 biologies multilignes dans une base de 64 puis on le passe à la suite.
                Dim baMultiLignes((bMultiLignes.Length / 8)) As Byte
                bMultiLignes.CopyTo(baMultiLignes, 0)
                Dim b64MultiLignes As String = Convert.ToBase64String(baMultiLignes)

                ' On ajoute devant le nombre de lignes + ou - pour choisir la méthode de décodage (ancienne ou nouvelle).
                comp = (sep0 & maxBio) & comp_bio & b64MultiLignes

            Case "nom"
                comp_bio = ""
                For p = 0 To BioTab.Count - 1
                    Dim ld As CDAReader.uneUniteVariable
                    ld = BioTab(p).variable.uniteVariable(BioTab(p).indexParcoursLie)

                    ' Only used slots whose current unit line has numForme other than 1 and a
                    ' non-empty value appear. The unit comes from the bio_var row for the type
                    ' only when the variable has no code or an empty one.
                    If ((BioTab(p).IdExType > 0) And (ld.numForme <> 1)) Then
                        If BioTab(p).variable.codeVariable Is Nothing Then
                            SelEnrTb(BioTab(p).IdExType, bio_var)
                            If ld.valeurVariable <> "" Then
                                comp_bio = comp_bio & BioTab(p).variable.libelleVariable & " : " & ld.valeurVariable & " " & bio_var.Fields("unite").Value & "  -  "
                            End If
                        Else
                            If (BioTab(p).variable.codeVariable.Length = 0) Then
                                SelEnrTb(BioTab(p).IdExType, bio_var)
                                If ld.valeurVariable <> "" Then
                                    comp_bio = comp_bio & BioTab(p).variable.libelleVariable & " : " & ld.valeurVariable & " " & bio_var.Fields("unite").Value & "  -  "
                                End If
                            Else
                                If ld.valeurVariable <> "" Then
                                    comp_bio = comp_bio & BioTab(p).variable.libelleVariable & " : " & ld.valeurVariable & "  -  "
                                End If
                            End If
                        End If
                    End If
                Next
                ' Removes the trailing five-character "  -  " separator. For example, two entries
                ' produce "A : 1 g  -  B : 2 g".
                If Len(comp_bio) > 4 Then
                    comp_bio = VB.Left(comp_bio, Len(comp_bio) - 5)
                End If
                comp = comp_bio
            Case Else
                gestion_arret(Form.ActiveForm.Name, "comp", s)
        End Select
    End Function
    Private Sub courbe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles courbe.Click
        ' A num_var_ext of 0 means the selected slot has no variable, so no curve is shown.
        ' tampon(0) is cleared once frmcourbe1 closes.
        tampon(0) = BioTab.Item(id_courbe).num_var_ext
        If tampon(0) = 0 Then Exit Sub
        AffichageFrm(frmcourbe1)
        tampon(0) = ""
    End Sub
    Private Sub date_preleve_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_preleve.Enter
        ' Keeps the text the date held when focus arrived.
        date_preleve.Tag = date_preleve.Text
    End Sub
    Private Sub date_preleve_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles date_preleve.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' While the record is protected, every key is dropped. Otherwise date_keypress filters the
        ' key and may change it.
        If protection.value Then
            KeyAscii = 0
        Else
            date_keypress(date_preleve, KeyAscii)
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub date_preleve_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles date_preleve.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If protection.value Then
            message_bio()
        Else
            ' The J key fills in today's date (sDateJour). maj_bouton then updates the buttons,
            ' since several actions depend on a date being present.
            If KeyCode = System.Windows.Forms.Keys.J Then date_preleve.Text = sDateJour
            date_keyup(date_preleve)
            maj_bouton()
        End If
    End Sub
    Private Sub date_preleve_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_preleve.Leave
        If date_lostfocus(date_preleve) Then
            If date_preleve.Text <> "" Then
                ' A sample date before the patient's birth date only raises a warning: the text is
                ' kept as typed.
                If CDate(date_preleve.Text) < CDate(complete_date_nais(tbPatient.Fields("date_nais").Value)) Then
                    MsgBox("Erreur dans la date de prélévement ! " & CrLf & "La date de naissance du Patient est postérieure à la date de prélévement", MsgBoxStyle.Exclamation)
                End If
            End If
        End If
        ' Buttons are refreshed on every exit from the field, even when date_lostfocus rejects the
        ' input.
        maj_bouton()
    End Sub
End Class
