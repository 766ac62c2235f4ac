' Shows one patient's recorded values for one variable as a two-row grid, with dates in row 0 and
' values in row 1, and charts that grid. Load takes the form title from the LOINC table or from
' the variable's record, then walks the Variable recordset twice: once to count and size the
' columns, once to fill them. It then lays out the grid and chart and restores the chart type and
' grid style from the ini file. Each activation redraws the chart through courbe_Click. The chart
' buttons, ok and closing all write both settings back to the ini file.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Windows.Forms.DataVisualization.Charting
Imports Teleservices
Friend Class frmcourbe1
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Variable number read from tampon(0) in Load; it is the seek key into Variable and, for
	''' protocols, the source of the LOINC code.
	''' </summary>
	Dim num_var As Integer
	
	Dim Imprimante As ImprimanteUtil.TypeImprimante
	''' <summary>
	''' Scale factor applied to twip sizes before they become pixels; it is not assigned in this
	''' file, and a zero value would give zero-sized rows and columns.
	''' </summary>
	Public KEcran As Double
	Public KEcranHorizontal As Double
    Dim printer As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
	
	''' <summary>
	''' The button index is the last character of the sender's name, so _courbe_1 gives 1; a name
	''' not ending in a digit makes CShort throw. Only index 1 draws anything.
	''' </summary>
	Sub courbe_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim index As Short = CShort(Mid(Sender.name, Len(Sender.name), 1))
		Dim I As Short
		Dim strX As String
		Dim nSeries As Short
		
		' With a single column the chart is not redrawn and keeps its current visibility.
		If grille.ColumnCount = 1 Then
			Exit Sub
		End If
		' Points are cleared first so that repeated activations do not stack duplicate points.
		graph.Series(0).Points.Clear()
		graph.Visible = True
		
		Select Case index
			Case 0
			Case 1
				nSeries = grille.ColumnCount
				' Column I-1 gives one point: the date text in row 0 is the X label and the value
				' in row 1 is Y.
				For I = 1 To nSeries
					strX = grille.Item(I - 1, 0).Value
					' An empty value is written back as "0", so it plots as zero and the grid also
					' shows 0.
					If (grille.Item(I - 1, 1).Value = "") Then
						grille.Item(I - 1, 1).Value = CStr(0)
					End If
					
					' A value that still fails the CDbl conversion throws, and that point is
					' silently left out of the chart.
					Try 
                        graph.Series(0).Points.AddXY(strX, CDbl(StringUtil.VerifSepDeci((grille.Item(I - 1, 1).Value))))
					Catch e As Exception
					End Try
				Next I
		End Select
	End Sub
    Public Sub frmcourbe1_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        bascommun_frm.DebutFormActivate(Me)
        courbe_Click(_courbe_1, New System.EventArgs())
        bascommun_frm.FinFormActivate(Me, False)
    End Sub
    Public Sub frmcourbe1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The button arrays have no Handles clause, so their handlers are wired here once per
        ' load.
        AddHandler _type_graph_0.Click, AddressOf type_graph_Click
        AddHandler _type_graph_1.Click, AddressOf type_graph_Click
        AddHandler _type_graph_2.Click, AddressOf type_graph_Click
        AddHandler _courbe_0.Click, AddressOf courbe_Click
        AddHandler _courbe_1.Click, AddressOf courbe_Click

        Dim i As Short
        Dim numcol As Short
        Dim rs As DAO.Recordset = Nothing


        bascommun_frm.DebutFormLoad(Me, False)
        Me.BackColor = SystemColors.Control

        basImprimante.InitImprimante(Imprimante, Me.Name)

        num_var = tampon(0)
        ' The protocol name comes from the LOINC database, which is opened only the first time it
        ' is needed.
        If calcul_classe_var(num_var) = 6 Then 'il s'agit d'un protocole
            If structures_publiques_generales.db_Loinc Is Nothing Then
                BaseUtil.OuvertureBase(structures_publiques_generales.db_Loinc, structures_publiques_generales.NomCompletBaseLoinc, False, False, False, "")
            End If
            ' Drops the first digit and puts a dash before the last one; for example, num_var
            ' 123456 gives "2345-6".
            Dim num_loinc As String = Mid(num_var, 2, CStr(num_var).Length - 2) & "-" & Strings.Right(num_var, 1)
            ' This recordset is closed at once, so the cleanup at the end of Load only concerns
            ' the other branch.
            rs = SqlRecordset(structures_publiques_generales.db_Loinc, "select * from TableLoinc where CodeLOINC = '" & num_loinc & "'", 0, False)
            Me.Text = rs.Fields("Composant_francais").Value
            rs.Close()
            rs = Nothing
        Else
            selenr_var_ext(num_var, rs)
            Me.Text = rs.Fields("nom").Value
        End If
        'A partir des données de la variable, il faut remplir la feuille
        grille.RowHeadersVisible = False
        grille.ColumnHeadersVisible = False
        ' Row 0 holds the dates and row 1 holds the values.
        grille.RowCount = 2
        For i = 0 To grille.RowCount - 1
            grille.Rows(i).Height = CInt(ImprimanteUtil._TwipsToPixelsY(250 * KEcran)) 'hauteur=250 pour arial 8 mais on agrandit à cause du dxf
            grille.Rows(i).Visible = True
        Next i
        numcol = 0
        ' Type 1 seeks with ">=" on the three-field index including date, which lands on the
        ' pair's first record in date order. Other types seek an exact match on the two-field
        ' index.
        If Variable.Type = 1 Then
            BaseUtil.IndexEnr(Variable, "num_patient-num_var-date")
            BaseUtil.SeekEnr(Variable, ">=", patient.NumPatient, num_var, "", Nothing, Nothing)
        Else
            BaseUtil.IndexEnr(Variable, "num_patient-num_var")
            BaseUtil.SeekEnr(Variable, "=", patient.NumPatient, num_var, Nothing, Nothing, Nothing)
        End If
        ' First pass: only counts the records of this patient and variable, adding one 1000-twip
        ' column each time. It stops at EOF, at a failed seek, or at the first record of another
        ' pair, since the index keeps a pair's records together.
        Do Until Variable.EOF = True Or Variable.NoMatch = True
            If (Variable.Fields("num_patient").Value <> patient.NumPatient) Or (Variable.Fields("num_var").Value <> num_var) Then Exit Do
            numcol = numcol + 1
            grille.ColumnCount = numcol
            grille.Columns(numcol - 1).Width = CInt(ImprimanteUtil._TwipsToPixelsX(1000 * KEcran))

            Variable.MoveNext()
        Loop
        ' The same seek is repeated to put the recordset back on the first match, so the second
        ' pass fills exactly the columns counted by the first.
        numcol = 0
        If Variable.Type = 1 Then
            BaseUtil.IndexEnr(Variable, "num_patient-num_var-date")
            BaseUtil.SeekEnr(Variable, ">=", patient.NumPatient, num_var, "", Nothing, Nothing)
        Else
            BaseUtil.IndexEnr(Variable, "num_patient-num_var")
            BaseUtil.SeekEnr(Variable, "=", patient.NumPatient, num_var, Nothing, Nothing, Nothing)
        End If
        Do Until Variable.EOF = True Or Variable.NoMatch = True
            If (Variable.Fields("num_patient").Value <> patient.NumPatient) Or (Variable.Fields("num_var").Value <> num_var) Then Exit Do
            ' Dates go on white cells and values on light yellow cells.
            grille.Item(numcol, 0).Value = CStr(Variable.Fields("Date").Value)
            grille.Item(numcol, 0).Style.BackColor = System.Drawing.Color.White
            grille.Item(numcol, 1).Value = Reduc(Variable.Fields("valeur").Value, 0)
            grille.Item(numcol, 1).Style.BackColor = System.Drawing.Color.LightYellow

            grille.RowsDefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft

            numcol = numcol + 1

            Variable.MoveNext()
        Loop

        ' Below 10 columns the grid is sized to fit its cells, e.g. 3 columns gives a width of 3
        ' column widths. From 10 columns up, the width is capped at 10 columns and 250 scaled
        ' twips are added to the height for the scroll bar.
        If grille.ColumnCount < 10 Then
            grille.ScrollBars = ScrollBars.None
            grille.Height = grille.RowCount * grille.Rows.Item(0).Height
            grille.Width = grille.ColumnCount * grille.Columns.Item(0).Width
        Else
            grille.ScrollBars = ScrollBars.Horizontal
            grille.Height = CInt(grille.RowCount * grille.Rows.Item(0).Height + ImprimanteUtil._TwipsToPixelsY(250 * KEcran))
            grille.Width = 10 * grille.Columns.Item(0).Width
        End If

        grille.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)

        ' The chart stays hidden until courbe_Click draws it. It sits 50 px below the grid, ends
        ' 10 px left of the ok button and takes the remaining height minus 100.
        graph.Visible = False
        graph.Top = grille.Location.Y + grille.Size.Height + 50
        graph.Size = New System.Drawing.Size(CInt(ok.Location.X - graph.Location.X - 10), CInt(Me.Size.Height - (grille.Location.Y + grille.Size.Height) - 100))

        ' Only one series is created; all other code addresses it as Series(0).
        graph.Series.Add("grille")
        graph.Series(0).SetDefault(True)
        graph.Series(0).Enabled = True
        graph.Series(0).ChartType = SeriesChartType.Bar
        ' The ini value replaces the Bar type set just above and is cast directly to the enum.
        graph.Series(0).ChartType = CType(LecIniVal("graphe", "GraphType", Nothing, Nothing), SeriesChartType)
        graph.Series(0).MarkerStyle = MarkerStyle.Triangle
        graph.Series(0).ShadowColor = System.Drawing.Color.Black
        graph.Series(0).ShadowOffset = 0
        graph.Series(0).XValueType = ChartValueType.String

        graph.ChartAreas.Add(New System.Windows.Forms.DataVisualization.Charting.ChartArea())
        graph.ChartAreas(0).AxisX.IsMarginVisible = False
        graph.ChartAreas(0).Area3DStyle.Enable3D = False
        graph.ChartAreas(0).AxisY.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount

        ' xAxis turns on the Y-axis major grid and yAxis turns on the X-axis grid, the same
        ' mapping that type_graph_Click case 2 uses.
        currentAxisStyle = CType(LecIniVal("graphe", "GridStyle", Nothing, Nothing), axisStyle)
        graph.ChartAreas(0).AxisX.MajorGrid.Enabled = (currentAxisStyle = axisStyle.yAxis OrElse currentAxisStyle = axisStyle.Both)
        graph.ChartAreas(0).AxisY.MajorGrid.Enabled = (currentAxisStyle = axisStyle.xAxis OrElse currentAxisStyle = axisStyle.Both)

        grille.Refresh()

        Titre.Text = ""
        Titre.Text = Titre.Text & "Patient : " + tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value
        Titre.Text = Titre.Text & "       Variable: " & Me.Text
        Titre.Text = Titre.Text & "       Edition du " & sDateJour

        ' Closes the recordset left open by the non-protocol branch; the LOINC branch has already
        ' set rs to Nothing.
        If Not rs Is Nothing Then
            rs.Close()
            rs = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Saves both chart settings, as ok_Click does, before the common unload handling.
    ''' </summary>
    Public Sub frmcourbe1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim j As Short

        j = EcritureFichierIni(graph.Series(0).ChartType, "graphe", "GraphType", Nothing)
        j = EcritureFichierIni(currentAxisStyle, "graphe", "GridStyle", Nothing)

        bascommun_frm.FinFormUnload(Me)
    End Sub

    Private Sub imprime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imprime.Click
        ' Nothing prints unless InitPrinter succeeds; after that, errors while setting margins or
        ' printing are ignored by On Error Resume Next.
        If InitPrinter(printer, Imprimante) = True Then
            On Error Resume Next
            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Left = 0
            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Right = 0
            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Top = 0
            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Bottom = 0
            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = True

            Me.PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
        End If
    End Sub

    'Action quand on quitte un formulaire et qu'on revient sur un autre formulaire
    Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
        Dim j As Short

        ' The form is hidden, not closed, so FormClosed does not run here and the settings must be
        ' saved in this handler too.
        j = EcritureFichierIni(graph.Series(0).ChartType, "graphe", "GraphType", Nothing)
        j = EcritureFichierIni(currentAxisStyle, "graphe", "GridStyle", Nothing)

        Me.Hide()
    End Sub

    ''' <summary>
    ''' Returns True for the chart types that the chart-type button skips.
    ''' </summary>
    Private Function courbeNonValide(ByVal courbeId As SeriesChartType) As Boolean

        Return ((courbeId = SeriesChartType.FastPoint) Or (courbeId = SeriesChartType.Spline) Or (courbeId = SeriesChartType.FastLine) Or (courbeId = SeriesChartType.StackedBar) Or (courbeId = SeriesChartType.StackedBar100) Or (courbeId = SeriesChartType.StackedColumn) Or (courbeId = SeriesChartType.StackedColumn100) Or _
                (courbeId = SeriesChartType.SplineArea) Or (courbeId = SeriesChartType.StackedArea) Or (courbeId = SeriesChartType.StackedArea100) Or (courbeId = SeriesChartType.Stock) Or (courbeId = SeriesChartType.Candlestick) Or (courbeId = SeriesChartType.Range) Or (courbeId = SeriesChartType.SplineRange) Or (courbeId = SeriesChartType.RangeBar) Or (courbeId = SeriesChartType.RangeColumn) Or _
                (courbeId = SeriesChartType.ErrorBar) Or (courbeId = SeriesChartType.BoxPlot))

    End Function
    ''' <summary>
    ''' Values 0 to 3, cycled in this order by type_graph_Click and stored as a number in the ini
    ''' file.
    ''' </summary>
    Public Enum axisStyle
        None
        xAxis
        yAxis
        Both
    End Enum
    Private currentAxisStyle As axisStyle
    ''' <summary>
    ''' Index 0 moves to the next chart type, 1 cycles the presentation and 2 cycles the grid lines.
    ''' </summary>
    Sub type_graph_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim index As Short = CShort(Mid(Sender.name, Len(Sender.name), 1))
        Select Case index
            Case 0

                ' Steps onto each skipped type that follows, so the single step below lands past
                ' the whole run. From Bar, it passes StackedBar and StackedBar100 and ends on
                ' Column.
                Do While courbeNonValide(graph.Series(0).ChartType + 1)
                    graph.Series(0).ChartType += 1
                Loop
                If graph.Series(0).ChartType < SeriesChartType.Pyramid Then graph.Series(0).ChartType += 1
                ' Reaching Pyramid wraps to Point, so Pyramid never stays selected.
                If graph.Series(0).ChartType = SeriesChartType.Pyramid Then graph.Series(0).ChartType = SeriesChartType.Point

            Case 1 'Présentation
                ' Cycles through three states: flat without shadow, then 3D, then flat with a
                ' 10-pixel shadow, then back to the start.
                If graph.Series(0).ShadowOffset = 10 Then
                    graph.Series(0).ShadowOffset = 0
                ElseIf graph.ChartAreas(0).Area3DStyle.Enable3D = False Then
                    graph.ChartAreas(0).Area3DStyle.Enable3D = True
                Else
                    graph.ChartAreas(0).Area3DStyle.Enable3D = False
                    graph.Series(0).ShadowOffset = 10
                End If
            Case 2 'Axes
                ' Steps None, xAxis, yAxis, Both, then wraps back to None.
                If currentAxisStyle < axisStyle.Both Then
                    currentAxisStyle += 1
                Else
                    currentAxisStyle = axisStyle.None
                End If
                Select Case currentAxisStyle
                    Case axisStyle.None
                        graph.ChartAreas(0).AxisX.MajorGrid.Enabled = False
                        graph.ChartAreas(0).AxisY.MajorGrid.Enabled = False
                    Case axisStyle.xAxis
                        graph.ChartAreas(0).AxisX.MajorGrid.Enabled = False
                        graph.ChartAreas(0).AxisY.MajorGrid.Enabled = True
                    Case axisStyle.yAxis
                        graph.ChartAreas(0).AxisX.MajorGrid.Enabled = True
                        graph.ChartAreas(0).AxisY.MajorGrid.Enabled = False
                    Case axisStyle.Both
                        graph.ChartAreas(0).AxisX.MajorGrid.Enabled = True
                        graph.ChartAreas(0).AxisY.MajorGrid.Enabled = True
                End Select
        End Select
        Dim j As Short

        ' Each click saves both settings right away, so a change survives even if the form is
        ' never closed.
        j = EcritureFichierIni(graph.Series(0).ChartType, "graphe", "GraphType", Nothing)
        j = EcritureFichierIni(currentAxisStyle, "graphe", "GridStyle", Nothing)
    End Sub


    ''' <summary>
    ''' Deactivation is left entirely to the shared form handling.
    ''' </summary>
    Public Sub frmcourbe1_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        bascommun_frm.FinFormDeactivate(Me, "")
    End Sub
End Class
