' Builds the old-prescriptions part of the prescription form. It lays out the option groups for
' drug classes, result type and search mode, and restores their saved choices. It then fills the
' COrdoAnc combo with the patient's earlier prescriptions and merges in the patient's current
' electronic prescriptions. Each layout method, given a Top in twips, stacks its controls, sizes
' and places their container, and hands back through the same ByRef argument the position for the
' next group, so groups can be chained. Without a Top, a layout method only restores the choices
' saved in the ini file. The COrdoAnc items, its couleurs list and itemDataOrdoAnc are parallel
' lists kept index-aligned: InitOrdoAnc clears and refills all three, and
' ajouterEPrescriptionOrdoAnc inserts into them.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility
Imports Teltarex.bascommun.bascommun_frm
Imports DAO
Imports Teltarex.BasSysteme
Imports Teleservices.ImprimanteUtil
Imports Teleservices.BasMedicament
Imports Teleservices
Imports Teltarex.beobidctrl
Imports BasPrintRTF
Imports vidal

Partial Friend Class FrmOrdonnance
    Inherits System.Windows.Forms.Form
    Public WithEvents _SSClasseSemp_0 As System.Windows.Forms.CheckBox
    Public WithEvents _SSClasseSemp_1 As System.Windows.Forms.CheckBox
    Public WithEvents _SSClasseSemp_2 As System.Windows.Forms.CheckBox
    Public WithEvents _SSClasseSemp_3 As System.Windows.Forms.CheckBox
    Public WithEvents _SSClasseSemp_4 As System.Windows.Forms.CheckBox
    Public WithEvents _SSClasseSemp_5 As System.Windows.Forms.CheckBox
    Public WithEvents _SSClasseSemp_6 As System.Windows.Forms.CheckBox
    Public WithEvents FClasseSemp As System.Windows.Forms.GroupBox
    Public WithEvents COrdoAnc As ColoredCombobox

    ''' <summary>
    ''' Top_Renamed, when given, is the twip position for the group box and comes back as the
    ''' position just below it plus two IdInter gaps; when omitted, only the saved check states are
    ''' restored.
    ''' </summary>
    Public Sub InitSSClasseSemp(Optional ByRef Top_Renamed As Object = Nothing)
        Dim i As Short
        If Not IsNothing(Top_Renamed) Then
            'init visibility, position
            Dim maListe As List(Of String) = interface_vidal.getListeLibelleClasseSemp()
            For i = 0 To FClasseSemp.Controls.Count - 1
                With FClasseSemp.Controls(i)
                    ' Labels are matched to controls by position, so the list needs an entry for
                    ' every control in the group; an empty label hides that checkbox.
                    Dim s As String = maListe.Item(i)
                    .Visible = (s.Length > 0)
                    FlgClasseSemp(i) = False
                    If s.Length > 0 Then
                        .Text = s
                        .Enabled = True
                        CType(FClasseSemp.Controls(i), CheckBox).Font = New System.Drawing.Font(CType(FClasseSemp.Controls(i), CheckBox).Font.FontFamily, CSng(10 * KEcran), FontStyle.Regular)
                        ' Height is 25 twips per point of font size: a 10 pt font with KEcran at 1
                        ' gives 250 twips.
                        .Height = _TwipsToPixelsY(.Font.Size * 25)
                        If i = 0 Then
                            .Top = _TwipsToPixelsY(IdTop)
                        Else
                            ' Each checkbox sits one IdInter gap below the bottom of the control
                            ' before it, computed in twips and converted back to pixels.
                            .Top = _TwipsToPixelsY(_PixelsToTwipsY(FClasseSemp.Controls(i - 1).Top) + _PixelsToTwipsY(FClasseSemp.Controls(i - 1).Height) + IdInter)
                        End If
                        .Left = _TwipsToPixelsX(IdLeft)
                        CType(FClasseSemp.Controls(i), CheckBox).Checked = False
                        FlgClasseSemp(i) = False

                    End If
                End With
            Next i
            With _SSClasseSemp_0.Parent
                ' The group height is taken from the bottom of _SSClasseSemp_6 plus two gaps.
                .Height = _TwipsToPixelsY(_PixelsToTwipsY(_SSClasseSemp_6.Top) + _PixelsToTwipsY(_SSClasseSemp_6.Height) + IdInter + IdInter)
                .ForeColor = ColorTranslator.FromOle(&H80)
                .Font = VB6.FontChangeSize(.Font, (10 * KEcran))
                .Top = _TwipsToPixelsY(Top_Renamed)
                ' Passes back the next free Top for the caller's following group.
                Top_Renamed = _PixelsToTwipsY(.Top) + _PixelsToTwipsY(.Height) + IdInter + IdInter
            End With
        End If 'IsNothing(Top) Then

        ' read preference
        FlgClasseSemp(0) = LecIniBool("init", "FlgClasseSemp(" & 0 & ")")
        _SSClasseSemp_0.Checked = FlgClasseSemp(0)
        FlgClasseSemp(1) = LecIniBool("init", "FlgClasseSemp(" & 1 & ")")
        _SSClasseSemp_1.Checked = FlgClasseSemp(1)
        FlgClasseSemp(2) = LecIniBool("init", "FlgClasseSemp(" & 2 & ")")
        _SSClasseSemp_2.Checked = FlgClasseSemp(2)
        FlgClasseSemp(3) = LecIniBool("init", "FlgClasseSemp(" & 3 & ")")
        _SSClasseSemp_3.Checked = FlgClasseSemp(3)
        FlgClasseSemp(4) = LecIniBool("init", "FlgClasseSemp(" & 4 & ")")
        _SSClasseSemp_4.Checked = FlgClasseSemp(4)
        FlgClasseSemp(5) = LecIniBool("init", "FlgClasseSemp(" & 5 & ")")
        _SSClasseSemp_5.Checked = FlgClasseSemp(5)
        FlgClasseSemp(6) = LecIniBool("init", "FlgClasseSemp(" & 6 & ")")
        _SSClasseSemp_6.Checked = FlgClasseSemp(6)
        ' After this loop, i equals maxCB + 1 only when no flag is set; in that case a click on
        ' the first checkbox is raised so the click handler runs as if the user had picked it.
        Dim maxCB As Short = UBound(FlgClasseSemp)
        For i = 0 To maxCB
            If FlgClasseSemp(i) Then Exit For
        Next
        If i > UBound(FlgClasseSemp) Then
            SSClasseSemp_ClickEvent(_SSClasseSemp_0, New EventArgs)
        End If
    End Sub
    Public Sub InitSSResultat(Optional ByRef Top_Renamed As Object = Nothing)
        Dim i, max As Short
        Dim tempo
        If Not IsNothing(Top_Renamed) Then
            ' Only entries 0 to UBound - 1 are laid out, and IdTypeMed is a 1-based index into
            ' them; with UBound 0 nothing is positioned or checked.
            max = UBound(tssresultat) - 1
            For i = 0 To max
                tempo = tssresultat(i)
                tempo.Visible = True
                tempo.Enabled = True
                tempo.Height = _TwipsToPixelsY(tempo.Font.Size * 25)
                If i = 0 Then
                    tempo.Top = _TwipsToPixelsY(IdTop)
                Else
                    tempo.Top = _TwipsToPixelsY(_PixelsToTwipsY(tssresultat(i - 1).Top) + _PixelsToTwipsY(tssresultat(i - 1).Height) + IdInter)
                End If
                tempo.Left = _TwipsToPixelsX(IdLeft)
                tempo.checked = False
            Next i
            If UBound(tssresultat) > 0 Then
                With tssresultat(0).Parent
                    ' After the loop i equals UBound, so i - 1 is the last laid-out entry.
                    .Height = _TwipsToPixelsY(_PixelsToTwipsY(tssresultat(i - 1).Top) + _PixelsToTwipsY(tssresultat(i - 1).Height) + IdInter + IdInter)
                    .ForeColor = ColorTranslator.FromOle(&H80)
                    .Font = VB6.FontChangeSize(.Font, (10 * KEcran))
                    .Top = _TwipsToPixelsY(Top_Renamed)
                    Top_Renamed = _PixelsToTwipsY(.Top) + _PixelsToTwipsY(.Height) + IdInter + IdInter
                End With
            End If
        End If
        IdTypeMed = LecIniVal("init", "IdTypeMed")
        If IdTypeMed <= 0 Then IdTypeMed = 1
        ' Clamps the saved value to 1..UBound: with UBound 3, a stored 0 or 5 becomes 1 and checks
        ' entry 0.
        If IdTypeMed > UBound(tssresultat) Then IdTypeMed = 1
        If UBound(tssresultat) > 0 Then tssresultat(IdTypeMed - 1).checked = True

    End Sub
    Public Sub InitSSRecherche(Optional ByRef Top_Renamed As Object = Nothing)
        Dim i, max As Short
        Dim tempo
        If Not IsNothing(Top_Renamed) Then
            ' A layout call first saves search mode 1, so the read below returns 1 and the first
            ' mode is checked whenever the group is laid out.
            IndexRecherche = 1
            EcritureFichierIni(IndexRecherche, "init", "IndexRecherche")
            max = UBound(tssrecherche) - 1
            For i = 0 To max
                tempo = tssrecherche(i)
                tempo.Visible = True
                tempo.Enabled = True
                tempo.Height = _TwipsToPixelsY(tempo.Font.Size * 25)
                If i = 0 Then
                    tempo.Top = _TwipsToPixelsY(IdTop)
                Else
                    tempo.Top = _TwipsToPixelsY(_PixelsToTwipsY(tssrecherche(i - 1).Top) + _PixelsToTwipsY(tssrecherche(i - 1).Height) + IdInter)
                End If
                tempo.Left = _TwipsToPixelsX(IdLeft)
                tempo.checked = False
            Next i
            If UBound(tssrecherche) > 0 Then
                With tssrecherche(0).Parent
                    .Height = _TwipsToPixelsY(_PixelsToTwipsY(tssrecherche(i - 1).Top) + _PixelsToTwipsY(tssrecherche(i - 1).Height) + IdInter + IdInter)
                    .ForeColor = ColorTranslator.FromOle(&H80)
                    .Font = VB6.FontChangeSize(.Font, (10 * KEcran))
                    .Top = _TwipsToPixelsY(Top_Renamed)
                    Top_Renamed = _PixelsToTwipsY(.Top) + _PixelsToTwipsY(.Height) + IdInter + IdInter
                End With
            End If
        End If
        'default value
        IndexRecherche = LecIniVal("init", "IndexRecherche")
        If IndexRecherche <= 0 Then IndexRecherche = 1
        If IndexRecherche > UBound(tssrecherche) Then IndexRecherche = 1
        ' The clamped value is written back so the ini file keeps an in-range mode.
        EcritureFichierIni(IndexRecherche, "init", "IndexRecherche")
        If UBound(tssrecherche) > 0 Then tssrecherche(IndexRecherche - 1).checked = True
    End Sub

    Public Sub ajouterEPrescriptionOrdoAnc()
        Dim i As Integer
        ' For each of the patient's current e-prescriptions, a docu_data row that already
        ' references it turns the matching combo entries green; otherwise a light-blue entry is
        ' inserted at its date position.
        For i = 0 To ePrescription.ePrescriptionsPatientEnCours.Length - 1
            'La prescription existe t'elle dans la liste de docu_data ?
            Dim rs As DAO.Recordset = basSQL.SqlSelect(db_docu, "docu_data", "where ePrescription = '" + Replace(ePrescription.ePrescriptionsPatientEnCours(i).PRESCRIPTION.Numero, "'", "''") + "'", "", "", "", "", 0, False)
            If rs IsNot Nothing Then
                If Not rs.EOF Then
                    Dim j As Integer
                    For j = 0 To Me.COrdoAnc.Items.Count - 1
                        Dim valorig As String = itemDataOrdoAnc.Item(j)
                        Dim val As String = rs.Fields("num").Value
                        ' An entry matches when its key is the row's num or the e-prescription
                        ' number itself, which is the key this method gives to the entries it
                        ' inserts.
                        If (valorig = val) Or (valorig = ePrescription.ePrescriptionsPatientEnCours(i).PRESCRIPTION.Numero) Then
                            Me.COrdoAnc.couleurs(j) = Color.LightGreen
                        End If
                    Next
                    ' Only the first returned row's num is compared before moving to the next
                    ' prescription.
                    Continue For
                End If
                rs.Close()
            End If
            'Il n'existe pas dans docu_data, on l'ajoute
            Dim datePresc As Date = ePrescription.getDateDeIdentifiantEPrescription(ePrescription.ePrescriptionsPatientEnCours(i).PRESCRIPTION.Numero)
            Dim k As Integer = 0
            For k = 0 To Me.COrdoAnc.Items.Count - 1
                Dim str As String = Me.COrdoAnc.Items.Item(k).ToString
                ' Characters 4 to 11 hold the dd/MM/yy date in entries prefixed with three spaces,
                ' such as those inserted here and the non-chronic rows from InitOrdoAnc.
                Dim mid As String = Strings.Mid(str, 4, 8)
                If IsDate(mid) Then
                    ' The scan stops at the first dated entry older than the prescription, so the
                    ' new entry lands just before it; if none is older, k ends at Items.Count and
                    ' the entry is appended.
                    If datePresc > mid Then
                        Exit For
                    End If
                End If
            Next
            ' Items, couleurs and itemDataOrdoAnc are inserted at the same index to stay aligned.
            Me.COrdoAnc.Items.Insert(k, "   " + datePresc.ToString("dd/MM/yy") + " ePrescription")
            Me.COrdoAnc.couleurs.Insert(k, Color.LightBlue)
            itemDataOrdoAnc.Insert(k, ePrescription.ePrescriptionsPatientEnCours(i).PRESCRIPTION.Numero)
        Next
    End Sub

    Private Sub InitOrdoAnc()

        Dim i As Short
        Dim rs As DAO.Recordset
        Dim numItem As Long ' tempo quand la prescription à laquelle se refère l'ordo n'ouvre plus de prescription dans le bon schéma/modèle
        Dim Index As Integer

        ' Window in months for non-chronic prescriptions, default 60: with 60, datedebut is five
        ' years before now; a non-numeric value gives 0 and keeps only rows dated after now.
        Dim temMois As String = LectureFichierIni("Ordonnance", "chargerseulementenmois", "60")
        Dim datedebut As Date = DateAdd("m", -1 * Val(temMois), Now)

        'Empty it
        With COrdoAnc
            .Items.Clear()
            .couleurs.Clear()
            itemDataOrdoAnc.Clear()
            numItem = 0
            ' Selects the patient's class 12 documents from docu_data, with Date passed as the
            ' ordering argument.
            rs = basSQL.SqlSelect(db_docu, "docu_data", "Classe = " & CType(12, String) & " And num_patient = " & CType(patient.NumPatient, String), "Date", "", "", "", 0, False)
            For i = 0 To rs.RecordCount - 1
                ' When bpref(30) is set, only rows whose titular doctor is the current one are
                ' kept; rows with num_medecin 999 are always kept.
                If Not (bpref(30) And CalculNumMedecinTitulaire(rs.Fields("num_medecin").Value) <> Medecin.NumMedecinTitulaire) Or rs.Fields("num_medecin").Value = 999 Then
                    If rs.Fields("chronique").Value Then
                        ' Chronic rows are each inserted at the top, so they form a block at the
                        ' start of the list, and numItem counts them.
                        .Items.Insert(0, ItemCombo(rs))
                        ' Rows also linked to an e-prescription are coloured light cyan, other
                        ' rows white.
                        If fonctionsCommunes.videsinull(rs.Fields("ePrescription")).Length > 0 Then
                            'La prescription est aussi presente dans docu_data
                            'L'electronique doit etre prioritaire
                            .couleurs.Insert(0, Color.LightCyan)
                        Else
                            .couleurs.Insert(0, Color.White)
                        End If
                        Index = 0
                        numItem = numItem + 1
                        VB6.SetItemData(COrdoAnc, Index, CInt(rs.Fields("num").Value))
                        itemDataOrdoAnc.Insert(0, rs.Fields("num").Value)
                    ElseIf rs.Fields("Date").Value > datedebut Then
                        ' Recent non-chronic rows go at numItem, just after the chronic block,
                        ' each ahead of the previous one, so rows read in ascending date order
                        ' come out newest first; the three-space prefix sets them apart from
                        ' chronic rows.
                        .Items.Insert(numItem, "   " & ItemCombo(rs))
                        If fonctionsCommunes.videsinull(rs.Fields("ePrescription")).Length > 0 Then
                            'La prescription est aussi presente dans docu_data
                            'L'electronique doit etre prioritaire
                            .couleurs.Insert(numItem, Color.LightCyan)
                        Else
                            .couleurs.Insert(numItem, Color.White)
                        End If
                        Index = numItem
                        VB6.SetItemData(COrdoAnc, Index, CInt(rs.Fields("num").Value))
                        itemDataOrdoAnc.Insert(numItem, rs.Fields("num").Value)
                    End If
                End If
                rs.MoveNext()
            Next
            .Text = "Anciennes prescriptions"
            ' Caps the combo font at 10 points.
            If .Font.SizeInPoints > 10 Then .Font = VB6.FontChangeSize(.Font, 10)
        End With

    End Sub

End Class
