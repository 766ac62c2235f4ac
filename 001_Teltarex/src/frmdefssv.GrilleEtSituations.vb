' Provides the input handling and data display for this part of the settings form: keystroke
' filters on text boxes, button refresh on edits, a grid of card readers, and a viewer and editor
' for reference tables. Four combo boxes work as one exclusive menu. Picking an entry clears the
' other three and passes a table name to AfficheTable. AfficheTable reopens db_com, fills
' GridTable with the table's field names and rows, and stores the table name in GridTable.Tag,
' which the click, double-click and button handlers read afterwards. Option Compare Text makes
' every string comparison here case-insensitive, so sChamp = "acte" also matches "ACTE".
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports DATE_ANSI
Imports VB = Microsoft.VisualBasic
Imports Teleservices
Imports Teleservices.FonctionsDates
Imports ZenveLio
Partial Friend Class frmdefssv
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The key code goes through the shared filter, and whatever value comes back is written back
    ''' into the event. A returned zero marks the keystroke as handled, which discards it.
    ''' </summary>
    Private Sub TCodeDestinataire_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TCodeDestinataire.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        commun_UI.ctrl_texte_keypress(TCodeDestinataire, KeyAscii, 3, "N", 0, 0)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Each edit refreshes the button states through maj_boutons, as the other TextChanged handlers
    ''' in this file also do.
    ''' </summary>
    Private Sub TCodeinformatique_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TCodeinformatique.TextChanged
        maj_boutons()
    End Sub
    ''' <summary>
    ''' Uses the same shared filter call and arguments as the recipient code box.
    ''' </summary>
    Private Sub TCodeinformatique_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TCodeinformatique.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        commun_UI.ctrl_texte_keypress(TCodeinformatique, KeyAscii, 3, "N", 0, 0)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub TCodeRegime_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TCodeRegime.TextChanged
        maj_boutons()
    End Sub
    Private Sub TDateLecteur_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TDateLecteur.TextChanged
        maj_boutons()
    End Sub
    ''' <summary>
    ''' Accepts only digits and backspace (8), with at most eight characters. With "12345678"
    ''' already typed and nothing selected, a ninth digit is dropped. If part of the text is
    ''' selected, the digit is accepted because it replaces the selection.
    ''' </summary>
    Private Sub TDateLecteur_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TDateLecteur.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If Len(TDateLecteur.Text) >= 8 And KeyAscii <> 8 And TDateLecteur.SelectionLength = 0 Then KeyAscii = 0
        If KeyAscii <> 8 Then
            ' Any other control key, such as Enter (13), also becomes 0 here and is swallowed.
            If KeyAscii < Asc("0") Or KeyAscii > Asc("9") Then KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub THeureLecteur_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles THeureLecteur.TextChanged
        maj_boutons()
    End Sub
    Private Sub Tnom_Change()
        maj_boutons()
    End Sub
    Private Sub TNomPrestation_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        maj_boutons()
    End Sub
    Private Sub TNomPrestation_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Every key except backspace is forced to upper case, so 'a' (97) becomes 'A' (65).
        If KeyAscii <> 8 Then KeyAscii = Asc(UCase(Chr(KeyAscii)))
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds GridTla with seven columns. Row 0 is a header of height 0, and column 0 has width 0
    ''' and holds codeTLA as a hidden key. Visible widths are scaled by KEcran.
    ''' </summary>
    Private Sub maj_liste_tla()
        Dim iRow, iCol As Short
        Dim rs As DAO.Recordset
        With GridTla
            .Clear()
            .Cols = 7
            .Rows = 1
            .set_ColWidth(0, 0)
            .set_ColWidth(1, 1700 * KEcran)
            .set_ColWidth(2, 2500 * KEcran)
            .set_ColWidth(3, 1500 * KEcran)
            .set_ColWidth(4, 1500 * KEcran)
            .set_ColWidth(5, 1500 * KEcran)
            .set_ColWidth(6, 500 * KEcran)

            For iCol = 0 To .Cols - 1
                .set_ColAlignment(iCol, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            Next
            .set_RowHeight(0, 0)
        End With

        ' Only readers not flagged as deleted are listed, highest enteteNumeroFse first.
        rs = accesbd32.bdd.OpenRecordset("select * from TLA where supprime = false order by enteteNumeroFse desc")
        ' DAO's RecordCount only counts records already visited, so moving to the end and back
        ' gives the full count used to size the grid. An empty recordset skips this step because
        ' MoveLast would fail.
        If Not rs.EOF Then
            rs.MoveLast()
            rs.MoveFirst()
        End If

        iRow = 1
        ' One grid row per record, plus row 0 as the header.
        GridTla.Rows = rs.RecordCount + 1
        Do While Not rs.EOF
            GridTla.set_TextMatrix(iRow, 0, rs.Fields("codeTLA").Value)
            GridTla.set_TextMatrix(iRow, 1, "Lecteur n°" & rs.Fields("codeTLA").Value)
            GridTla.set_TextMatrix(iRow, 2, fonctionsCommunes.videsinull(rs.Fields("numeroSerie")))
            ' The "000" format pads the number, so 7 is shown as "007".
            GridTla.set_TextMatrix(iRow, 3, VB6.Format(rs.Fields("enteteNumeroFse").Value, "000"))
            GridTla.set_TextMatrix(iRow, 4, fonctionsCommunes.videsinull(rs.Fields("versionLogiciel")))
            GridTla.set_TextMatrix(iRow, 5, fonctionsCommunes.videsinull(rs.Fields("identTLA")))
            GridTla.set_TextMatrix(iRow, 6, "")
            rs.MoveNext()
            iRow += 1
        Loop
        rs.Close()
        rs = Nothing

    End Sub

    ''' <summary>
    ''' The add, cancel-forcing and erase buttons all act on the table whose name AfficheTable left
    ''' in GridTable.Tag.
    ''' </summary>
    Private Sub BAddEnr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAddEnr.Click
        AjouteEnregistrementTable(Me.GridTable)
    End Sub

    ''' <summary>
    ''' The button is only made visible when AffichePart reported true (see AfficheTable).
    ''' </summary>
    Private Sub BAnnuleForcage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAnnuleForcage.Click
        AnnuleForcageTable(CType(Me.GridTable.Tag, String), False)
    End Sub

    Private Sub BEffaceEnr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BEffaceEnr.Click
        EffaceEnregistrementTable(Me.GridTable)
    End Sub

    Private Sub bmajConv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bMajConv.Click
        ' The conventions import dialog is modal, so this handler waits until it closes.
        Dim frmCNV As New ZenveLio.ParamImportConventions
        frmCNV.ShowDialog()
        frmCNV = Nothing
    End Sub

    Private Sub bRegroupe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BRegroupe.Click
        ' Tag, fichier and Timer1 are set before ShowDialog so that the timer runs once the modal
        ' dialog is open.
        Dim Frm_import_tab As New ZenveLio.frmimptab
        Frm_import_tab.Tag = "2"
        Frm_import_tab.fichier = ""
        Frm_import_tab.Timer1.Enabled = True
        Frm_import_tab.ShowDialog()
        Frm_import_tab = Nothing
    End Sub

    Private Sub cAccident_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cAccident.SelectedIndexChanged
        ' The guard is needed because clearing the other three combos raises their own
        ' SelectedIndexChanged with index -1, and there it stops any further work. An ItemData
        ' value with no Case leaves the grid as it was.
        If Me.cAccident.SelectedIndex > -1 Then
            Me.cParcours.SelectedIndex = -1
            Me.cRegimePart.SelectedIndex = -1
            Me.cAutres.SelectedIndex = -1
            Select Case VB6.GetItemData(Me.cAccident, Me.cAccident.SelectedIndex)
                Case 1
                    AfficheTable("ssv_regime_AT", Me.GridTable, Me.FrTable)
                Case 2
                    AfficheTable("ssv_regime_AT_premiers_soins", Me.GridTable, Me.FrTable)
                Case 3
                    AfficheTable("ssv_caisse_AVP", Me.GridTable, Me.FrTable)

            End Select
        End If
    End Sub

    Private Sub cAutres_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cAutres.SelectedIndexChanged
        If Me.cAutres.SelectedIndex > -1 Then
            Me.cAccident.SelectedIndex = -1
            Me.cRegimePart.SelectedIndex = -1
            Me.cParcours.SelectedIndex = -1
            ' Only ItemData 1 is mapped in this combo.
            Select Case VB6.GetItemData(Me.cAutres, Me.cAutres.SelectedIndex)

                Case 1
                    AfficheTable("ssv_taux_majoration_CRPCEN", Me.GridTable, Me.FrTable)

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Entry 4 opens "14.1". That is the table used to edit the acte column of
    ''' ssv_taux_hors_parcours, which GridTable_DblClick refuses to edit directly.
    ''' </summary>
    Private Sub cParcours_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cParcours.SelectedIndexChanged
        If Me.cParcours.SelectedIndex > -1 Then
            Me.cAccident.SelectedIndex = -1
            Me.cRegimePart.SelectedIndex = -1
            Me.cAutres.SelectedIndex = -1
            Select Case VB6.GetItemData(Me.cParcours, Me.cParcours.SelectedIndex)
                Case 1
                    AfficheTable("ssv_prestation_permanence", Me.GridTable, Me.FrTable)
                Case 2
                    AfficheTable("ssv_prestation_urgence", Me.GridTable, Me.FrTable)
                Case 3
                    AfficheTable("ssv_taux_hors_parcours", Me.GridTable, Me.FrTable)
                Case 4
                    AfficheTable("14.1", Me.GridTable, Me.FrTable)
                Case 5
                    AfficheTable("ssv_specialite_exclu_parcours", Me.GridTable, Me.FrTable)
                Case 6
                    AfficheTable("ssv_patient_exclu_parcours", Me.GridTable, Me.FrTable)
                Case 7
                    AfficheTable("ssv_soins_exclu_parcours", Me.GridTable, Me.FrTable)
                Case 8
                    AfficheTable("ssv_specialite_acces_direct", Me.GridTable, Me.FrTable)
                Case 9
                    AfficheTable("ssv_specialite_hors_acces_direct", Me.GridTable, Me.FrTable)
                Case 10
                    AfficheTable("ssv_majoration_contexte_parcours", Me.GridTable, Me.FrTable)
                Case 11
                    AfficheTable("ssv_majoration_patient", Me.GridTable, Me.FrTable)
                Case 12
                    AfficheTable("ssv_duree_options_parcours", Me.GridTable, Me.FrTable)
                Case 13
                    AfficheTable("ssv_acte_ref_hors_parcours", Me.GridTable, Me.FrTable)

            End Select
        End If
    End Sub

    Private Sub cRegimePart_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cRegimePart.SelectedIndexChanged
        If Me.cRegimePart.SelectedIndex > -1 Then
            Me.cAccident.SelectedIndex = -1
            Me.cParcours.SelectedIndex = -1
            Me.cAutres.SelectedIndex = -1
            ' These numbered names are passed as they are. Whether they take the AffichePart path
            ' is decided by IsTableTraitementPart inside AfficheTable.
            Select Case VB6.GetItemData(Me.cRegimePart, Me.cRegimePart.SelectedIndex)

                Case 1
                    AfficheTable("20.1", Me.GridTable, Me.FrTable)
                Case 2
                    AfficheTable("20.2", Me.GridTable, Me.FrTable)
                Case 3
                    AfficheTable("20.3", Me.GridTable, Me.FrTable)
                Case 4
                    AfficheTable("20.5", Me.GridTable, Me.FrTable)
                Case 5
                    AfficheTable("21.1", Me.GridTable, Me.FrTable)
                Case 6
                    AfficheTable("21.2", Me.GridTable, Me.FrTable)
                Case 7
                    AfficheTable("21.3", Me.GridTable, Me.FrTable)
                Case 8
                    AfficheTable("21.4", Me.GridTable, Me.FrTable)
                Case 9
                    AfficheTable("21.7", Me.GridTable, Me.FrTable)
                Case 10
                    AfficheTable("21.8", Me.GridTable, Me.FrTable)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' MouseRow and MouseCol give the cell under the pointer, not the selected cell. Row 0 (field
    ''' names) and column 0 are excluded, and the header text of the clicked column chooses the
    ''' legend.
    ''' </summary>
    Private Sub GridTable_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GridTable.ClickEvent
        Dim sTable As String
        Dim bRetour As Boolean
        Dim iRowSel As Integer
        Dim iColSel As Integer

        If Me.GridTable.Visible And Me.GridTable.Tag <> "" Then
            sTable = CType(Me.GridTable.Tag, String)
            iRowSel = Me.GridTable.MouseRow
            iColSel = Me.GridTable.MouseCol
            If iRowSel > 0 And iColSel > 0 Then
                AfficheLegende(sTable, Me.GridTable.get_TextMatrix(0, iColSel))
            End If
        End If

    End Sub

    Private Sub GridTable_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GridTable.DblClick
        Dim iCol As Short
        Dim iRowSel As Integer
        Dim iColSel As Integer
        Dim iNumSel As Integer
        Dim iNewNum As Integer
        Dim rs, rsTable, rsActe As DAO.Recordset
        Dim db As DAO.Database = Nothing
        Dim sReponse As String
        Dim sChamp As String
        Dim sValeur As String
        Dim sTable As String
        Dim sWhere As String
        ' Every error jumps to the handler below, which closes whatever is still open. The
        ' recordsets and db start as Nothing so the handler can tell which ones were opened.
        On Error GoTo GridTable_DblClick_Error
        rs = Nothing
        rsTable = Nothing
        rsActe = Nothing
        Cursor.Current = Cursors.WaitCursor
        If Me.GridTable.Visible And Me.GridTable.Tag <> "" Then
            sTable = CType(Me.GridTable.Tag, String)
            iRowSel = Me.GridTable.MouseRow
            iColSel = Me.GridTable.MouseCol

            ' Tables on the AffichePart path are not edited here. They are only redisplayed at the
            ' end.
            If Not IsTableTraitementPart(sTable) Then
                If iRowSel > 0 And iColSel > 0 Then
                    ' rsTable is opened on db_com only to check that the table exists and that the
                    ' clicked column is one of its fields.
                    If BaseUtil.OuvertureTable(db_com, rsTable, sTable, 0, False, "") Then
                        sChamp = Me.GridTable.get_TextMatrix(0, iColSel)
                        ' In this table the acte column shows the placeholder "Table 14.1" instead
                        ' of the stored value. Editing it here would save the placeholder, so the
                        ' user is sent to table 14.1 instead.
                        If sTable = "ssv_taux_hors_parcours" And sChamp = "acte" Then
                            MsgBox("Veuillez sélectionner la table 14.1 pour modifier ce champ !", MsgBoxStyle.Exclamation)
                        Else
                            If TestPresenceChamp_Recordset(rsTable, sChamp) Then
                                sValeur = Me.GridTable.get_TextMatrix(iRowSel, iColSel)
                                ' InputBox returns "" on Cancel as well as on empty input, and
                                ' both are treated as "no change".
                                sReponse = InputBox("Veuillez tapper la nouvelle valeur :", "forçage", sValeur)
                                If sReponse <> "" Then
                                    ' Type checks void bad input. Non-numeric text for a Long
                                    ' field or a value IsBool rejects for a Boolean field becomes
                                    ' "". Any other field type is accepted as typed.
                                    If db_com.TableDefs(sTable).Fields(sChamp).Type = DAO.DataTypeEnum.dbLong Then
                                        If Not IsNumeric(sReponse) Then sReponse = ""
                                    ElseIf db_com.TableDefs(sTable).Fields(sChamp).Type = DAO.DataTypeEnum.dbBoolean Then
                                        If Not IsBool(sReponse) Then sReponse = ""
                                    End If
                                    ' Field names containing "prestation", "acte" or "code" take
                                    ' at most four upper-case characters, so "abcdef" becomes
                                    ' "ABCD".
                                    If InStr(1, db_com.TableDefs(sTable).Fields(sChamp).Name, "prestation", vbTextCompare) > 0 Or InStr(1, db_com.TableDefs(sTable).Fields(sChamp).Name, "acte", vbTextCompare) > 0 Or InStr(1, db_com.TableDefs(sTable).Fields(sChamp).Name, "code", vbTextCompare) > 0 Then
                                        sReponse = VB.Left(UCase(sReponse), 4)
                                    End If
                                End If
                                ' The grid row is the source for both the WHERE clause and the
                                ' update below, so the new value must be in the cell first.
                                If sReponse <> "" Then
                                    Me.GridTable.set_TextMatrix(iRowSel, iColSel, sReponse)
                                End If
                                ' Column types are read from basecom.mdb under RepertoireEtalon
                                ' through db. Every header in the grid must be a field of sTable
                                ' there, or the lookup raises an error.
                                If BaseUtil.OuvertureBase(db, RepertoireEtalon & "basecom.mdb", False, False, False, "") Then
                                    sWhere = ""
                                    ' The WHERE clause is built from the row's text, memo and
                                    ' Boolean columns after the edit. Other types, including Long,
                                    ' are skipped. Columns num (Long), code (Text) and actif
                                    ' (Boolean) give "where code = 'ABCD' and actif = True".
                                    For iCol = 0 To Me.GridTable.Cols - 1
                                        If db.TableDefs(sTable).Fields(Me.GridTable.get_TextMatrix(0, iCol)).Type = DAO.DataTypeEnum.dbText Or db.TableDefs(sTable).Fields(Me.GridTable.get_TextMatrix(0, iCol)).Type = DAO.DataTypeEnum.dbMemo Then
                                            If sWhere <> "" Then sWhere = sWhere & " and "
                                            sWhere = sWhere & Me.GridTable.get_TextMatrix(0, iCol) & " = '" & SqlStr(Me.GridTable.get_TextMatrix(iRowSel, iCol)) & "'"
                                        ElseIf db.TableDefs(sTable).Fields(Me.GridTable.get_TextMatrix(0, iCol)).Type = DAO.DataTypeEnum.dbBoolean Then
                                            If sWhere <> "" Then sWhere = sWhere & " and "
                                            sWhere = sWhere & Me.GridTable.get_TextMatrix(0, iCol) & " = " & CType(Me.GridTable.get_TextMatrix(iRowSel, iCol), Boolean)
                                        Else
                                        End If
                                    Next iCol
                                    sWhere = "where " & sWhere
                                    rs = SqlSelect(db, sTable, sWhere, "", "", "", "", 0, False)
                                    ' The record's key comes from the num value in column 0. Val
                                    ' gives 0 for empty or non-numeric text, and a row with key 0
                                    ' is not written.
                                    iNumSel = Val(Me.GridTable.get_TextMatrix(iRowSel, 0))
                                    iNewNum = 0
                                    If iNewNum = 0 Then iNewNum = iNumSel
                                    If iNewNum > 0 Then
                                        Me.GridTable.set_TextMatrix(iRowSel, 0, CType(iNewNum, String))
                                        ' SqlInit is called before each column's header and value
                                        ' are handed to SqlAjout, converted to match the field
                                        ' type. SqlUpdate then writes them through db_com to the
                                        ' record whose num matches, so num 12 gives "where num =
                                        ' 12".
                                        SqlInit()
                                        For iCol = 0 To Me.GridTable.Cols - 1
                                            If db.TableDefs(sTable).Fields(Me.GridTable.get_TextMatrix(0, iCol)).Type = DAO.DataTypeEnum.dbText Or db.TableDefs(sTable).Fields(Me.GridTable.get_TextMatrix(0, iCol)).Type = DAO.DataTypeEnum.dbMemo Then
                                                SqlAjout(Me.GridTable.get_TextMatrix(0, iCol), Me.GridTable.get_TextMatrix(iRowSel, iCol), False)
                                            ElseIf db.TableDefs(sTable).Fields(Me.GridTable.get_TextMatrix(0, iCol)).Type = DAO.DataTypeEnum.dbBoolean Then
                                                ' Text such as "True" or "0" converts, but text that
                                                ' cannot become a Boolean raises an error and jumps
                                                ' to the handler.
                                                SqlAjout(Me.GridTable.get_TextMatrix(0, iCol), CType(Me.GridTable.get_TextMatrix(iRowSel, iCol), Boolean), False)
                                            ElseIf db.TableDefs(sTable).Fields(Me.GridTable.get_TextMatrix(0, iCol)).Type = DAO.DataTypeEnum.dbLong Then
                                                SqlAjout(Me.GridTable.get_TextMatrix(0, iCol), CType(Me.GridTable.get_TextMatrix(iRowSel, iCol), Long), False)
                                            Else
                                                SqlAjout(Me.GridTable.get_TextMatrix(0, iCol), Me.GridTable.get_TextMatrix(iRowSel, iCol), False)
                                            End If
                                        Next iCol
                                        SqlUpdate(db_com, sTable, "where num = " & iNumSel, 0, False)
                                    End If
                                    rs.Close()
                                    rs = Nothing
                                    db.Close()
                                End If
                                db = Nothing
                            Else
                                MsgBox("Impossible de trouver le champ !", MsgBoxStyle.Exclamation)
                            End If
                        End If
                    Else
                        MsgBox("Table inexistante !", MsgBoxStyle.Exclamation)
                    End If
                    If Not rsTable Is Nothing Then rsTable.Close()
                    rsTable = Nothing
                Else
                    MsgBox("Impossible de déterminer le nom de la table à ouvrir !", MsgBoxStyle.Exclamation)
                End If
            End If
            ' The table is always reloaded from the database, so the grid shows what was stored
            ' rather than what was typed.
            AfficheTable(sTable, Me.GridTable, Me.FrTable)
        End If
        Cursor.Current = Cursors.Arrow
        Exit Sub

' Restores the cursor, reports the error number and text, and closes any recordset or database
' still open.
GridTable_DblClick_Error:
        Cursor.Current = Cursors.Arrow
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "GridTable_DblClick")
        If Not rs Is Nothing Then rs.Close()
        rs = Nothing
        If Not rsTable Is Nothing Then rsTable.Close()
        rsTable = Nothing
        If Not db Is Nothing Then db.Close()
        db = Nothing
    End Sub

    ''' <summary>
    ''' db_com is closed and reopened on every call, so the later click and double-click handlers
    ''' work on this connection. Part tables go to AffichePart, whose result sets bIsPart. All other
    ''' tables are loaded whole, with the field names in row 0.
    ''' </summary>
    Public Sub AfficheTable(ByRef sTableName As String, ByRef Grid1 As AxMSFlexGridLib.AxMSFlexGrid, ByRef FrTable As System.Windows.Forms.GroupBox)
        Dim i As Short
        Dim iRow As Integer
        Dim rs As DAO.Recordset
        On Error GoTo AfficheTable_Error
        FrTable.Visible = False
        FrTable.Text = "Contenu de la table ..."
        Grid1.Clear()
        Dim bIsPart As Boolean = False
        If Not db_com Is Nothing Then
            db_com.Close()
            db_com = Nothing
        End If

        If BaseUtil.OuvertureBase(db_com, NomCompletBaseCom, False, False, False, "") Then
            If IsTableTraitementPart(sTableName) Then
                bIsPart = AffichePart(sTableName)
            Else
                rs = SqlSelect(db_com, sTableName, "", "", "", "", "", 0, False)
                Grid1.Cols = rs.Fields.Count
                Grid1.Rows = rs.RecordCount + 1
                iRow = 0
                For i = 0 To Grid1.Cols - 1
                    Grid1.set_TextMatrix(iRow, i, rs.Fields(i).Name)
                    ' The num column is hidden unless flg_sherpa is set. It still holds the key
                    ' that GridTable_DblClick reads from column 0.
                    If rs.Fields(i).Name = "num" And Not flg_sherpa Then
                        Grid1.set_ColWidth(i, 0)
                    End If
                Next i
                iRow = 1
                Do While Not rs.EOF
                    For i = 0 To Grid1.Cols - 1
                        If rs.Fields(i).Name = "num" And Not bIsPart Then
                        End If
                        ' For ssv_taux_hors_parcours, a non-empty acte is shown only as the
                        ' placeholder "Table 14.1", and an empty one stays blank.
                        If sTableName = "ssv_taux_hors_parcours" And rs.Fields(i).Name = "acte" Then
                            If TestPasNull(rs.Fields(i)) AndAlso rs.Fields(i).Value <> "" Then
                                Grid1.set_TextMatrix(iRow, i, "Table 14.1")
                            Else
                                Grid1.set_TextMatrix(iRow, i, "")
                            End If
                        Else
                            ' Null fields leave their cell blank, because the grid was cleared at
                            ' the start.
                            If TestPasNull(rs.Fields(i)) Then Grid1.set_TextMatrix(iRow, i, rs.Fields(i).Value)
                        End If
                    Next i
                    iRow = iRow + 1
                    rs.MoveNext()
                Loop
                ' The table name in Tag is what every other grid handler uses to find the table to
                ' work on.
                Grid1.Tag = sTableName
                FrTable.Visible = True
                FrTable.Text = "Contenu de la table " & sTableName
                FrTable.Refresh()
                ' Columns that IsAfficheField rejects are hidden by width 0 but keep their data,
                ' so the double-click update still includes them.
                For i = 0 To rs.Fields.Count - 1
                    If Not IsAfficheField(sTableName, rs.Fields(i).Name) Then
                        GridTable.set_ColWidth(i, 0)
                    End If
                Next i
                rs.Close()
                rs = Nothing
            End If
        End If
        ' Both paths end here. The cancel-forcing button only shows for tables where AffichePart
        ' returned true.
        BAnnuleForcage.Visible = bIsPart
        AfficheLegende(sTableName, "init")
        Exit Sub

' Any failure is reported, and the frame stays hidden if it happens before FrTable.Visible is set.
AfficheTable_Error:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "AfficheTable")
    End Sub

    ''' <summary>
    ''' Reports whether the value converts to Boolean. Success returns True, and a failed conversion
    ''' jumps to IsBool_Error and returns False. "True", "false" and "0" pass, while "oui" fails.
    ''' </summary>
    Public Function IsBool(ByRef sValue As Object) As Boolean
        Dim varBool As Boolean
        On Error GoTo IsBool_Error

        varBool = CType(sValue, Boolean)

        Return True

IsBool_Error:

        Return False

    End Function
End Class
