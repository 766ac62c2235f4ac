' Computes yearly statistics for the current doctor and shows them as a chart, a grid, or both.
' Choosing an entry in cnom and a year in param leads to maj_ecran, which switches on n_data to
' one routine. Each routine scans database tables into an Integer array indexed by month or by
' age, or, for the RIAP summary, into counters that go straight into the grid. The array routines
' pass it to edit_courbe for series 0 of courbe and, for monthly data, to edit_tableau for the
' grid. pas_graph is the shared display step that both renderers read (1 month, 3 quarter, 5 age
' in years, 7 age in months), and ListeActes holds the act filters that NbActes applies. Export
' and print first copy the chart image to the clipboard, which export_stats then pastes into a
' workbook.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Imports ZenveLio.Strfse

Friend Class frmstat
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each label and code pair becomes one entry of cnom in frmstat_Load. The Short code is the
    ''' same value that maj_ecran's Select Case dispatches on, so adding a statistic needs a pair
    ''' here, an Add in frmstat_Load and a Case in maj_ecran.
    ''' </summary>
    Const sItemPyramidPat As String = "Pyramide des ages des patients vus dans l'année"
    Const iItemPyramidPat As Short = 2
    Const sItemPyramidJeun As String = "Pyramide des ages des jeunes vus dans l'année"
    Const iItemPyramidJeun As Short = 3
    Const sItemCAAnneeMedRempla As String = "Chiffre d'affaire de l'année ( médecin titulaire + remplaçants )"
    Const iItemCAAnneeMedRempla As Short = 4
    Const sItemPrescriptionAnnee As String = "Prescriptions globales de l'année"
    Const iItemPrescriptionAnnee As Short = 5
    Const sItemPyramidConsult As String = "Pyramide des ages par consultations de l'année"
    Const iItemPyramidConsult As Short = 6
    Const sItemPrescriptionMedAnnee As String = "Prescriptions médicaments de l'année"
    Const iItemPrescriptionMedAnnee As Short = 7
    Const sItemPrescriptionBioAnnee As String = "Prescriptions biologie de l'année"
    Const iItemPrescriptionBioAnnee As Short = 8
    Const sItemPrescriptionParaAnnee As String = "Prescriptions paramédical de l'année"
    Const iItemPrescriptionParaAnnee As Short = 9
    Const sItemRIAPAnnee As String = "R.I.A.P. de l'année"
    Const iItemRIAPAnnee As Short = 10
    ''' <summary>
    ''' Code 19 is the only statistic that shows the act filter panel FrParam, and its chart title
    ''' lists the chosen filters.
    ''' </summary>
    Const sItemNbActe As String = "Nb d'actes"
    Const iItemNbActe As Short = 19
    ''' <summary>
    ''' Code 20 totals receipts under Medecin.NumMedecin alone, while code 4 also scans the next 99
    ''' doctor numbers.
    ''' </summary>
    Const sItemCAAnneeMed As String = "Chiffre d'affaire de l'année ( médecin titulaire )"
    Const iItemCAAnneeMed As Short = 20

    ''' <summary>
    ''' Holds the current statistic code. factivate sets it to -1 so that no Case matches until a
    ''' statistic is chosen. courbe_Click, imprime_Click and export_stats also read it to single out
    ''' the act count (19) and RIAP (10).
    ''' </summary>
    Public n_data As Integer
    ' données stats ( voir lancement dans ssv_ecran )
    Public ModeForm As Short
    Const frm_efface As Boolean = True
    '0 : stat en cours
    '1 réouvert depuis les stats periodiques (lancé depuis ssv_ecrans uniquement )

    Dim NumFrmRetour As Short
    ' écran de retour sélectionné

    Dim mem_session As Short

    ''' <summary>
    ''' Holds this form's printer settings. frmstat_Load loads them with InitImprimante, and
    ''' config_impri exchanges them with the shared ImprimanteConfig.
    ''' </summary>
    Private Imprimante As ImprimanteUtil.TypeImprimante

    ''' <summary>
    ''' Scale factor applied to every fixed twip size passed to ajust_screen when the chart area and
    ''' grid are laid out.
    ''' </summary>
    Public KEcran As Double
    Public KEcranHorizontal As Double

    Dim mem_stat As Short
    ''' <summary>
    ''' pyramide_ages also sets 5 (age in years) and 7 (age in months). edit_courbe takes the axis
    ''' length and the labels from this value and edit_tableau takes its column count from it, so it
    ''' must be set before either is called.
    ''' </summary>
    Dim pas_graph As Short ' 1 : mois ; 3 : trimestre

    ' sert a affecter le print sur lequel portera le design
    Dim Printer As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer

    ''' <summary>
    ''' Holds the act filters for the act count. Slot 0 is never filled and real filters start at
    ''' index 1, so UBound = 0 means no filter. Ajouter_acte appends to it and ReDim ListeActes(0)
    ''' clears it.
    ''' </summary>
    Public ListeActes() As TypeListeActe
    ''' <summary>
    ''' Holds one act filter, where an empty field matches anything. For CCAM, NbActes checks only
    ''' code_acte and modif. For NGAP it checks code_acte, complement, qualif and coeff.
    ''' </summary>
    Public Structure TypeListeActe
        Dim bCCAM As Boolean
        Dim code_acte As String
        Dim complement As String
        Dim qualif As String
        Dim modif As String
        Dim coeff As String
    End Structure

    ''' <summary>
    ''' Grid style cycled by the third chart button. frmstat_Deactivate writes it to the INI file as
    ''' a number and factivate reads it back.
    ''' </summary>
    Private currentAxisStyle As axisStyle

    ''' <summary>
    ''' The order matters: type_graph_Click steps None, xAxis, yAxis, Both and then wraps, and the
    ''' value is saved as an integer, so reordering would change what a stored value means.
    ''' </summary>
    Public Enum axisStyle
        None
        xAxis
        yAxis
        Both
    End Enum

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' After designer initialisation the form is attached to FrmMdi as an MDI child, and the
        ' parent is shown so the child has a visible host.
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = FrmMdi
        FrmMdi.Show()
    End Sub

    ''' <summary>
    ''' Writes a two-row grid, with headers (month names or quarter labels, then Total) in row 0 and
    ''' values in row 1. tb needs at least 13 slots because slot 12 is overwritten with the yearly
    ''' total. When flg_prix is set, values are cents: they are divided by 100 and formatted with
    ''' BasChaine.PrixCadre; otherwise they are written as plain counts.
    ''' </summary>
    Private Sub edit_tableau(ByRef Titre As String, ByRef tb() As Integer, ByRef flg_prix As Boolean)

        Dim i As Short

        ' Slot 12 is recomputed here, and anything a caller put there is discarded. For example,
        ' twelve months of 10 give a total of 120.
        tb(12) = 0
        For i = 0 To 11
            tb(12) = tb(12) + tb(i)
        Next

        tableau.Rows = 2

        ' Step 1 gives 12 months plus Total, so 13 columns, and step 3 gives 4 quarters plus
        ' Total, so 5 columns. Any other step leaves Cols as it was.
        If pas_graph = 1 Then
            tableau.Cols = 13
        End If
        If pas_graph = 3 Then
            tableau.Cols = 5
        End If
        tableau.Left = ImprimanteUtil._TwipsToPixelsX(30)
        ' Converts the chart panel's width to twips, takes off 100 twips, and converts back to
        ' pixels for the grid.
        tableau.Width = ImprimanteUtil._TwipsToPixelsX(ImprimanteUtil._PixelsToTwipsX(ssgraph.Width) - 100)

        For i = 0 To tableau.Cols - 1
            ' Every column gets a thirteenth of the grid width even in quarterly mode, so the five
            ' quarterly columns fill only 5/13 of it.
            tableau.ColWidth(i) = ImprimanteUtil._PixelsToTwipsX(tableau.Width) / 13

            If i = 11 Or i = 10 Or i = 8 Then
                tableau.ColWidth(i) = tableau.ColWidth(i)
                If i = 8 Then
                    tableau.ColWidth(i) = tableau.ColWidth(i)
                End If
            End If

            tableau.Col = i

            tableau.Row = 0
            ' The last column always holds the total, whatever the step.
            If i = tableau.Cols - 1 Then
                tableau.Text = "Total"
            Else
                If pas_graph = 1 Then
                    ' With a day-first date locale, as the dd/mm/yy strings elsewhere in this form
                    ' assume, the text 1/(i+1)/1900 is day 1 of month i+1, so column i shows that
                    ' month's full name.
                    tableau.Text = " " & VB6.Format("1/" & i + 1 & "/1900", "mmmm")
                Else
                    If pas_graph = 3 Then
                        tableau.Text = "  " & i + 1 & "°Tr"
                    End If
                End If
            End If
            tableau.Row = 1

            tableau.ColAlignment(i) = 1
            If Not flg_prix Then
                If i = tableau.Cols - 1 Then
                    tableau.Text = tb(12)
                Else
                    If pas_graph = 1 Then
                        tableau.Text = tb(i)
                    Else
                        ' Quarter i sums months 3i to 3i+2. For i = 1 that is tb(3) + tb(4) +
                        ' tb(5), April to June.
                        tableau.Text = tb(3 * i) + tb(3 * i + 1) + tb(3 * i + 2)
                    End If
                End If
            Else
                If i = tableau.Cols - 1 Then
                    ' Cents become currency units before formatting, so 123456 is passed as
                    ' 1234.56. The first day of the selected year is also passed to PrixCadre as a
                    ' date string.
                    tableau.Text = BasChaine.PrixCadre(Int(tb(12)) / 100, True, False, "01/01/" & param.Text, Nothing, "")
                Else
                    If pas_graph = 1 Then
                        tableau.Text = BasChaine.PrixCadre(Int(tb(i)) / 100, True, False, "01/01/" & param.Text, Nothing, "")
                    Else
                        If pas_graph = 3 Then
                            tableau.Text = BasChaine.PrixCadre(Int(tb(3 * i) + tb(3 * i + 1) + tb(3 * i + 2)) / 100, True, False, "01/01/" & param.Text, Nothing, "")
                        End If
                    End If
                End If
            End If
        Next i

        On Error Resume Next
        tableau.Visible = True

    End Sub


    ''' <summary>
    ''' Fills series 0 of courbe with one point per bucket. It adds a bottom title with the
    ''' statistic name and period and a top title with the doctor's name and sDateJour. Titre is
    ''' ByRef and is extended in place. f_100 marks values in cents, and iType 19 adds the act
    ''' filters to the title.
    ''' </summary>
    Private Sub edit_courbe(ByRef Titre As String, ByRef tb() As Integer, Optional ByRef f_100 As Object = Nothing, Optional ByRef iType As Short = 0)

        Dim i As Short
        Dim x_max As Short
        Dim indice As Short
        Dim val As Double
        Dim label As String
        Dim flg_100 As Boolean
        Dim sActes As String

        On Error GoTo gestion_erreur
        ' A missing f_100 means raw counts; any other value is converted with CBool, so callers
        ' pass True for amounts in cents.
        If IsNothing(f_100) = True Then
            flg_100 = False
        Else
            flg_100 = CBool(f_100)
        End If

        If iType = 19 Then
            ' recup_list_actes joins the shown filters with " + ". With no filters the result is
            ' empty and the title stays unchanged.
            sActes = recup_list_actes(ListActes)
            If sActes <> "" Then
                sActes = " ( " & sActes & " ) "
                Titre = Titre & sActes
            End If
        End If

        ' The period suffix follows pas_graph. The age pyramids (5 and 7) get only the year.
        If pas_graph = 1 Then
            Titre = Titre & " par mois - année :" & param.Text
        Else
            If pas_graph = 3 Then
                Titre = Titre & " par trimestre - année :" & param.Text
            Else
                Titre = Titre & " - année :" & param.Text
            End If
        End If

        courbe.Titles.Clear()
        courbe.Titles.Add(New System.Windows.Forms.DataVisualization.Charting.Title(Titre, DataVisualization.Charting.Docking.Bottom))
        courbe.Titles.Add(New System.Windows.Forms.DataVisualization.Charting.Title(Medecin.nom & " " & Medecin.prenom & " - Edition du " & sDateJour, DataVisualization.Charting.Docking.Top))

        ' Months give indices 0 to 11 and quarters 0 to 3.
        If pas_graph = 1 Then x_max = 11
        If pas_graph = 3 Then x_max = 3
        ' For the age pyramids the axis ends at the highest non-zero bucket, found by scanning
        ' down from UBound(tb). If the oldest counted age is 87, then x_max is 87.
        If pas_graph = 5 Or pas_graph = 7 Then
            For i = CShort(UBound(tb)) To 1 Step -1
                If tb(i) <> 0 Then
                    Exit For
                End If
            Next
            ' If every bucket from 1 up is zero, the loop leaves i at 0, and the x_max > 0 test
            ' below then draws no points, even when bucket 0 holds a count.
            x_max = i
        End If

        ' Old points are removed first, so a failed or empty run never shows the previous
        ' statistic's values.
        courbe.Series(0).Points.Clear()
        If x_max > 0 Then
            For indice = 0 To x_max
                label = ""
                If pas_graph = 1 Then
                    label = "   " & VB6.Format("1/" & indice + 1 & "/1900", "mmm")
                End If
                If pas_graph = 3 Then
                    label = "   " & indice + 1 & "°Tr"
                End If
                ' Only the last label carries the unit, giving a scale such as 0, 1, ..., 86, "87
                ' ans".
                If pas_graph = 5 Then
                    If indice < x_max Then
                        label = VB6.Format(indice)
                    Else
                        label = VB6.Format(indice) & " ans"
                    End If
                End If
                If pas_graph = 7 Then
                    If indice < x_max Then
                        label = VB6.Format(indice)
                    Else
                        label = VB6.Format(indice) & " mois"
                    End If
                End If

                If pas_graph = 3 Then
                    ' Quarterly points use the same three-month sums as the grid, so the chart and
                    ' the table agree.
                    val = CDbl(tb(3 * indice) + tb(3 * indice + 1) + tb(3 * indice + 2))
                Else
                    val = CDbl(tb(indice))
                End If

                If flg_100 Then
                    ' Converts cents to currency units, so 150000 becomes 1500.
                    val = val / 100
                End If

                courbe.Series(0).Points.AddXY(label, val)
            Next
        End If
        courbe.Visible = True

        Exit Sub

gestion_erreur:
        ' Any error shows its number and text. The points added before the failure stay in the
        ' series, and courbe.Visible is left as maj_ecran set it.
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "edit_courbe")
        Exit Sub

    End Sub
    ''' <summary>
    ''' Enables or disables the four chart style buttons together. maj_ecran turns them off for the
    ''' length of a computation and back on once it succeeds.
    ''' </summary>
    Private Sub enabled_graph(ByRef f As Boolean)

        _type_graph_0.Enabled = f
        _type_graph_1.Enabled = f
        _type_graph_2.Enabled = f
        _type_graph_3.Enabled = f

    End Sub

    ''' <summary>
    ''' Fills the year combo from 1995 up to the year of sDateJour. Each year is inserted at index
    ''' 0, so for a current year Y the list reads Y, Y-1, ..., 1995. Every computation takes its
    ''' year from param.Text.
    ''' </summary>
    Private Sub init_annee()

        Dim annee As Short
        Dim year_now As Short
        Dim year_jour As Date

        param.Items.Clear()
        year_jour = CDate(sDateJour)
        year_now = Year(year_jour)
        For annee = 1995 To year_now
            ' ajout les annees de 1995 à annee encours a un combo de l'ecran en indice 0
            param.Items.Insert(0, New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(CStr(annee), CInt(annee)))
        Next
        ' Selecting index 0 makes the newest year current. It also raises
        ' param_SelectedIndexChanged, which runs maj_ecran; with no statistic chosen, that only
        ' resets the display.
        param.SelectedIndex = 0 'le SelectedIndex affecte la derniere annne a la variable param.text
        param.Visible = True

    End Sub

    ''' <summary>
    ''' Refreshes the whole screen. It hides the chart, the grid and the filter panel, disables the
    ''' chart buttons, runs the routine chosen by n_data, then places the grid and re-enables the
    ''' buttons. Nothing is computed when cnom has no selection, but the act list and the wait
    ''' message are still restored. bNotRefreshNbActe lets a statistic or year change show the act
    ''' panel for code 19 without rescanning the year; the calculate button passes False.
    ''' </summary>
    Public Sub maj_ecran(Optional ByRef bNotRefreshNbActe As Boolean = False)
        Dim iTypeGraph As Short
        Dim bFalse As Boolean

        bFalse = False
        enabled_graph(bFalse)

        _b_3.Enabled = False

        courbe.Visible = False
        tableau.Visible = False
        FrParam.Visible = False

        ' Repaints now so the hidden chart and grid are gone before the long scan starts.
        Me.Refresh()

        If cnom.SelectedIndex <> -1 Then

            ' Rebuilds the act list box from ListeActes, so the chart title built from that list
            ' later matches the current filters.
            maj_liste_acte(ListActes)

            ' While this flag is set, maj_bouton returns at once. The routines call maj_bouton
            ' themselves, and the buttons are updated only once the flag is cleared at the end.
            flg_maj_ecran = True

            lmessage.Visible = True
            ListActes.Visible = False
            coeff(0).Visible = False
            ' Lets the wait message paint before the scan blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()


            ' aiguillage sur le traitement
            Select Case n_data

                Case 2, 3, 6
                    ' Codes 2, 3 and 6 are passed on unchanged as the pyramid kind.
                    iTypeGraph = n_data
                    pyramide_ages(iTypeGraph)
                Case 4
                    chiffre_affaire()
                Case 20
                    chiffre_affaire_medecin_titulaire()
                Case 5
                    ' Class 0 makes prescription accept every document class.
                    iTypeGraph = 0
                    prescription(iTypeGraph)
                Case 7
                    ' The values 12, 13 and 14 select a single document class. riap reads these
                    ' same class values as pharmacy, biology and paramedical prescriptions.
                    iTypeGraph = &HC
                    prescription(iTypeGraph)
                Case 8
                    iTypeGraph = &HD
                    prescription(iTypeGraph)
                Case 9
                    iTypeGraph = &HE
                    prescription(iTypeGraph)
                Case 10
                    riap()
                Case 19
                    FrParam.Visible = True
                    ' The act count runs only when the caller asks for it, so choosing code 19
                    ' first shows the filter panel and waits for the calculate button.
                    If Not bNotRefreshNbActe Then NbActes()

            End Select

            ' The grid is placed by statistic. The act count keeps the position set by the chart
            ' right-click toggle. RIAP takes the top with a vertical scrollbar for its 33 rows.
            ' The others sit under the chart, placed from the chart itself: a fixed 5250 twips
            ' fits only where the font scales the designed form by 14/13 as on the author's screen.
            tableau.ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarNone

            If n_data = 19 Then

            Else
                If n_data = 10 Then
                    tableau.Top = ajust_screen("h", 0, False)
                    tableau.ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical

                Else

                    tableau.Top = courbe.Bottom
                End If
            End If

            ' The chart buttons and the step button come back only on this branch, so they stay
            ' disabled while no statistic is selected.
            bFalse = True
            enabled_graph(bFalse)
            _b_3.Enabled = True
        End If

        ' Runs even when nothing was selected, to restore the act list and coefficient box hidden
        ' above.
        ListActes.Visible = True
        coeff(0).Visible = True
        lmessage.Visible = False
        System.Windows.Forms.Application.DoEvents()
        flg_maj_ecran = False
        ' Runs after flg_maj_ecran is cleared, so the step button text and the export state
        ' reflect the final pas_graph and visibility.
        maj_bouton()



    End Sub


    ''' <summary>
    ''' Goes through every day of the selected year and adds the Prix_SS of docu records whose
    ''' doctor passes stat_nummedecin and whose classe equals the requested class (0 means all). The
    ''' sum goes into tb by month. Values are cents, so the chart and grid show them as amounts.
    ''' </summary>
    Private Sub prescription(ByRef classe As Short)

        Dim tb(12) As Integer
        Dim i As Integer
        Dim d2 As String
        Dim d3 As String

        Dim df As String

        Dim v As Integer

        Dim curPo As System.Windows.Forms.Cursor


        curPo = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        ' The year bounds are day-first strings turned into OLE serial day numbers, so the loop
        ' below runs once per day, 365 or 366 times, from 1 January to 31 December inclusive.
        d3 = "1/1/" & param.Text
        df = "31/12/" & param.Text

        For i = CDate(d3).ToOADate To CDate(df).ToOADate

            v = 0
            ' Each serial day is formatted back to dd/mm/yy to serve as the seek key on the date
            ' index.
            d2 = VB6.Format(i, "dd/mm/yy")
            IndexEnr(docu, "date")
            SeekEnr(docu, "=", d2, Nothing, Nothing, Nothing, Nothing)

            ' The seek lands on the first record of that date, and the loop stops at the first
            ' record of another date, so only that day's records are read.
            Do While Not (docu.EOF Or docu.NoMatch)
                If docu.Fields("date").Value <> CDate(d2) Then
                    Exit Do
                End If
                If stat_nummedecin(docu.Fields("num_medecin").Value, Medecin.NumMedecin) And (docu.Fields("classe").Value = classe Or classe = 0) Then
                    v = v + (docu.Fields("Prix_SS").Value)
                End If
                docu.MoveNext()
            Loop
            If v > 0 Then
                ' Month minus 1 maps the day to slots 0 to 11, leaving slot 12 for edit_tableau's
                ' total. A day whose sum is zero adds nothing.
                tb(Month(CDate(d2)) - 1) = tb(Month(CDate(d2)) - 1) + v
            End If
        Next

        ' Any step other than 1 or 3, such as 5 or 7 left by an age pyramid, becomes 3. So a money
        ' chart drawn right after a pyramid comes out quarterly.
        If (pas_graph = 3) = False Then
            If pas_graph <> 1 Then pas_graph = 3
        End If
        maj_bouton()

        edit_courbe("Prescriptions", tb, True)
        edit_tableau("Prescriptions", tb, True)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Counts, month by month, the current doctor's consultations in the selected year. With no
    ''' filter, each consultation that has acts counts once. Otherwise every filter in ListeActes
    ''' must find a matching decoded act, so the filters combine as AND, and the first failing
    ''' filter ends the check.
    ''' </summary>
    Private Sub NbActes()

        Dim tb(13) As Integer
        Dim i As Short
        Dim df As String
        Dim d3 As String
        Dim d2 As Integer
        Dim bTrouve As Boolean
        Dim k As Short
        Dim m As Short
        Dim iMod As Short
        Dim rstSqlExec As DAO.Recordset

        Dim nActesExec As Boolean

        Dim curPo As System.Windows.Forms.Cursor


        curPo = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        d3 = "1/1/" & param.Text
        df = "31/12/" & param.Text

        ' 06/01/2010 pour l'essai en mode sql
        rstSqlExec = SqlSelect(db_consult, "consult_data", "where num > 100 and num_medecin = " & Medecin.NumMedecin & " and Num_Patient > 100 and year([date]) = " & Trim(param.Text), "", "", "", "", 0, False)
        ' The whole-year query only decides whether any month is worth scanning. Each month is
        ' then fetched again with its own query, after the previous recordset is closed.
        If rstSqlExec.RecordCount > 0 Then
            m = 1
            Do
                rstSqlExec.Close()
                ' The month number is formatted as two digits, for example 01 for January, to
                ' match the month([date]) condition.
                rstSqlExec = SqlSelect(db_consult, "consult_data", "where num > 100 and num_medecin = " & Medecin.NumMedecin & " and Num_Patient > 100 and year([date]) = " & Trim(param.Text) & " and month([date]) = " & VB6.Format(m, "00"), "", "", "", "", 0, False)

                d2 = 0
                Do While Not (rstSqlExec.EOF)

                    ' Exit Do abandons the rest of the month at the first row whose doctor fails
                    ' stat_nummedecin.
                    If Not stat_nummedecin(rstSqlExec.Fields("num_medecin").Value, Medecin.NumMedecin) Then
                        Exit Do
                    End If

                    ' A row counts only with a real date and a patient number above tbPatient's
                    ' sep_demo property.
                    If IsDate(rstSqlExec.Fields("date").Value) And rstSqlExec.Fields("num_patient").Value > tbPatient.Properties("sep_demo").Value Then


                        If rstSqlExec.Fields("detail_nomenclature").Value <> "" Then
                            ' UBound 0 means only the unused slot exists, so no filter applies.
                            If UBound(ListeActes) = 0 Then
                                d2 = d2 + 1
                            Else

                                ' The consultation's own acts are decoded into facfse.prest, which
                                ' both branches below read.
                                DecompNomenFse(rstSqlExec.Fields("detail_nomenclature").Value, CBool(rstSqlExec.Fields("ccam").Value), True, False, True)
                                bTrouve = False
                                ' bTrouve is cleared for each filter and then set by that filter's
                                ' scan of the decoded acts.
                                For i = 1 To UBound(ListeActes)

                                    bTrouve = False

                                    If ListeActes(i).bCCAM Then

                                        ' facfse.prest holds up to 100 acts, and the scan stops
                                        ' early where ctrl_dernier_acte(k) returns True.
                                        For k = 0 To 99
                                            If facfse.prest(k).num_prestation > 0 And facfse.prest(k).prestaCCAM Then
                                                nActesExec = True

                                                If ListeActes(i).code_acte <> "" And nActesExec Then
                                                    ' A code of "*" matches any CCAM act. bTrouve is
                                                    ' set, then the exact comparison fails and clears
                                                    ' nActesExec, so no modifier is checked for a
                                                    ' wildcard.
                                                    If ListeActes(i).code_acte = "*" Then
                                                        bTrouve = True
                                                    End If
                                                    ' bTrouve carries over from act to act: once an
                                                    ' earlier act matches, a later non-matching act
                                                    ' leaves it set. Only a later act that matches the
                                                    ' code can reset it, through the modifier check.
                                                    If ListeActes(i).code_acte = facfse.prest(k).presta_Renamed Then
                                                        bTrouve = True
                                                    Else
                                                        nActesExec = False
                                                    End If
                                                End If
                                                ' When a modifier is required, the match is tried
                                                ' again from False, so the code alone is not enough.
                                                If ListeActes(i).modif <> "" And nActesExec Then
                                                    bTrouve = False
                                                    For iMod = 1 To 4
                                                        ' Only the first character of each of modAMO(1) to
                                                        ' modAMO(4) is compared with the one-letter modifier
                                                        ' that Ajouter_acte stored.
                                                        If ListeActes(i).modif = Microsoft.VisualBasic.Left(facfse.prest(k).modCCAM.modAMO(iMod), 1) Then
                                                            bTrouve = True
                                                            Exit For
                                                        End If
                                                    Next iMod
                                                End If
                                            End If
                                            If ctrl_dernier_acte(k) Then
                                                Exit For
                                            End If
                                        Next

                                        If bTrouve = False Then
                                            Exit For
                                        End If


                                    Else

                                        ' The NGAP scan reads all 100 slots without the
                                        ' ctrl_dernier_acte stop and skips slots whose
                                        ' num_prestation is 0.
                                        For k = 0 To 99
                                            With facfse.prest(k)
                                                If .num_prestation > 0 Then
                                                    nActesExec = True

                                                    If ListeActes(i).code_acte <> "" And nActesExec Then
                                                        If ListeActes(i).code_acte = .presta_Renamed Then
                                                            bTrouve = True
                                                        Else
                                                            nActesExec = False
                                                        End If
                                                    End If
                                                    If ListeActes(i).complement <> "" And nActesExec Then
                                                        bTrouve = False
                                                        ' Each field given on the filter must match in turn.
                                                        ' A mismatch clears nActesExec, so later fields of
                                                        ' this filter are not tested against this act.
                                                        If ListeActes(i).complement = .complementp Then
                                                            bTrouve = True
                                                        Else
                                                            nActesExec = False
                                                        End If
                                                    End If
                                                    If ListeActes(i).qualif <> "" And nActesExec Then
                                                        bTrouve = False
                                                        ' The qualifier is compared on its first character
                                                        ' only, matching what Ajouter_acte stored.
                                                        If Microsoft.VisualBasic.Left(ListeActes(i).qualif, 1) = .qualifdep Then
                                                            bTrouve = True
                                                        Else
                                                            nActesExec = False
                                                        End If
                                                    End If
                                                    If ListeActes(i).coeff <> "" And nActesExec Then
                                                        bTrouve = False
                                                        ' Act coefficients are stored times 100, so a filter
                                                        ' of "1.5" matches a coefficient of 150. Val always
                                                        ' reads a dot as the decimal separator.
                                                        If Val(ListeActes(i).coeff) * 100 = .coefficient Then
                                                            bTrouve = True
                                                        Else
                                                            nActesExec = False
                                                        End If
                                                    End If

                                                End If
                                            End With
                                        Next
                                        If bTrouve = False Then
                                            Exit For
                                        End If
                                    End If

                                Next i
                                If bTrouve Then
                                    d2 = d2 + 1
                                End If
                            End If
                        End If
                    End If

                    rstSqlExec.MoveNext()

                Loop

                ' Here d2 is the month's count, not a date, and it goes into slot m-1.
                tb(m - 1) = tb(m - 1) + d2

                m = m + 1

            Loop While m <= 12
        End If

        ' Errors on close are ignored, and Resume Next stays in force for the rest of the method.
        On Error Resume Next
        rstSqlExec.Close()


        ' Same step normalisation as in prescription: anything other than 1 or 3 becomes
        ' quarterly.
        If (pas_graph = 3) = False Then
            If pas_graph <> 1 Then pas_graph = 3
        End If
        maj_bouton()
        ' Counts are drawn raw, without f_100. iType 19 puts the filter list in the title.
        edit_courbe("Nombre de consultations", tb, , 19)
        edit_tableau("Nombre de consultations", tb, False)
        System.Windows.Forms.Cursor.Current = curPo


    End Sub
    ''' <summary>
    ''' Adds up the payment amounts (cents) of receipts for doctor numbers NumMedecin to NumMedecin
    ''' + 99 and for every day of the year, into tb by month. Doctor number is the outer loop and
    ''' day the inner one, so a leap year takes 100 × 366 receipt seeks.
    ''' </summary>
    Private Sub chiffre_affaire()

        Dim tb(12) As Integer
        Dim i As Integer
        Dim d2 As String
        Dim df As String
        Dim d3 As String

        Dim v As Integer
        Dim ea As Short

        Dim curPo As System.Windows.Forms.Cursor


        curPo = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        d3 = "1/1/" & param.Text
        df = "31/12/" & param.Text

        ' commentaire parti au lancement de la fonction , jusqu'a 99, on a
        ' la même recette par medecin ( remplaçants )
        For ea = Medecin.NumMedecin To Medecin.NumMedecin + 99
            ' v and tb are Integer cents, so a single month can hold at most 2,147,483,647 cents.
            For i = CDate(d3).ToOADate To CDate(df).ToOADate
                v = 0
                d2 = VB6.Format(i, "dd/mm/yy")

                IndexEnr(paiement, "num_recette")
                IndexEnr(recette, "num_medecin-date-num")
                ' The composite index is sought on doctor ea, the day and num 1, giving the first
                ' receipt of that doctor on that day. The loop stops at the first receipt of
                ' another date or doctor.
                SeekEnr(recette, ">=", ea, CDate(d2), 1, Nothing, Nothing)

                Do While Not (recette.EOF Or recette.NoMatch)
                    If recette.Fields("date").Value <> CDate(d2) Or (recette.Fields("num_medecin").Value <> ea) Then
                        Exit Do
                    End If

                    ' For each receipt, every payment with that num_recette is summed. The text
                    ' that Reduc returns goes through Val, so text with no leading number adds 0.
                    SeekEnr(paiement, "=", recette.Fields("num").Value, Nothing, Nothing, Nothing, Nothing)
                    Do While Not (paiement.EOF Or paiement.NoMatch)
                        If paiement.Fields("num_recette").Value <> recette.Fields("num").Value Then
                            Exit Do
                        End If
                        v = v + Val(Reduc(paiement.Fields("montant").Value, 0))
                        paiement.MoveNext()
                    Loop

                    recette.MoveNext()

                Loop

                ' Doctor numbers without receipts add nothing, and each non-zero day adds to its
                ' month slot.
                If v > 0 Then
                    tb(Month(CDate(d2)) - 1) = tb(Month(CDate(d2)) - 1) + v
                End If
            Next
        Next

        If (pas_graph = 3) = False Then
            If pas_graph <> 1 Then pas_graph = 3
        End If
        maj_bouton()
        edit_courbe("Chiffre d'affaire", tb, True)
        edit_tableau("Chiffre d'affaire", tb, True)
        System.Windows.Forms.Cursor.Current = curPo


    End Sub
    ''' <summary>
    ''' Works like chiffre_affaire but for Medecin.NumMedecin only, so it makes one receipt seek per
    ''' day instead of one per day for each of a hundred doctor numbers.
    ''' </summary>
    Private Sub chiffre_affaire_medecin_titulaire()

        Dim tb(12) As Integer
        Dim i As Integer
        Dim d2 As String
        Dim df As String
        Dim d3 As String

        Dim v As Integer

        Dim curPo As System.Windows.Forms.Cursor


        curPo = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        d3 = "1/1/" & param.Text
        df = "31/12/" & param.Text

        For i = CDate(d3).ToOADate To CDate(df).ToOADate

            v = 0
            d2 = VB6.Format(i, "dd/mm/yy")

            IndexEnr(paiement, "num_recette")

            IndexEnr(recette, "num_medecin-date-num")
            ' Seeks the first receipt of the titular doctor on that day, starting from num 1.
            SeekEnr(recette, ">=", Medecin.NumMedecin, CDate(d2), 1, Nothing, Nothing)

            Do While Not (recette.EOF Or recette.NoMatch)
                If recette.Fields("date").Value <> CDate(d2) Or recette.Fields("num_medecin").Value <> Medecin.NumMedecin Then
                    Exit Do
                End If

                SeekEnr(paiement, "=", recette.Fields("num").Value, Nothing, Nothing, Nothing, Nothing)
                Do While Not (paiement.EOF Or paiement.NoMatch)
                    If paiement.Fields("num_recette").Value <> recette.Fields("num").Value Then
                        Exit Do
                    End If
                    ' Payment amounts are cents and pass through Reduc and Val, as in
                    ' chiffre_affaire.
                    v = v + Val(Reduc(paiement.Fields("montant").Value, 0))
                    paiement.MoveNext()
                Loop

                recette.MoveNext()

            Loop

            If v > 0 Then
                tb(Month(CDate(d2)) - 1) = tb(Month(CDate(d2)) - 1) + v
            End If
        Next

        If (pas_graph = 3) = False Then
            If pas_graph <> 1 Then pas_graph = 3
        End If
        maj_bouton()
        edit_courbe("Chiffre d'affaire", tb, True)
        edit_tableau("Chiffre d'affaire", tb, True)
        System.Windows.Forms.Cursor.Current = curPo


    End Sub

    ''' <summary>
    ''' Visits every patient numbered after tbPatient's sep_demo property, finds their consultations
    ''' from 1 January of the selected year, and counts ages from age_calcul into buckets. Kinds 2
    ''' and 3 count a patient once, at the first consultation of the year kept by stat_nummedecin.
    ''' Kind 6 counts each such consultation. Only the chart is drawn.
    ''' </summary>
    Private Sub pyramide_ages(ByRef id As Short)

        Dim tb() As Integer
        Dim coefficient As Integer
        Dim df As String
        Dim titre As String = ""

        Dim nCurPoPyramideAges As System.Windows.Forms.Cursor

        nCurPoPyramideAges = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Gives 151 slots for ages 0 to 150. Ages outside that range, and the -1 left when id is
        ' not 2, 3 or 6, are dropped by the bounds check below.
        ReDim tb(150)
        df = "1/1/" & param.Text

        IndexEnr(consult, "num_patient-date-num")

        IndexEnr(tbPatient, "num")
        SeekEnr(tbPatient, ">=", tbPatient.Properties("sep_demo").Value + 1, Nothing, Nothing, Nothing, Nothing)

        Do While Not (tbPatient.EOF Or tbPatient.NoMatch)
            ' The seek key is the patient, 1 January of the year and num 0, so it lands on the
            ' patient's first consultation on or after that day.
            SeekEnr(consult, ">=", tbPatient.Fields("num").Value, df, 0, Nothing, Nothing)

            ' Errors inside the consultation scan are skipped. On Error GoTo 0 after the loop
            ' restores normal error handling before the next patient.
            On Error Resume Next
            Do While Not (consult.EOF Or consult.NoMatch)
                If consult.Fields("num_patient").Value <> tbPatient.Fields("num").Value Then
                    Exit Do
                End If
                If IsDate(consult.Fields("date").Value) And stat_nummedecin(consult.Fields("num_medecin").Value, Medecin.NumMedecin) Then
                    ' The consultations are ordered by date within the patient, so the first one
                    ' from a later year ends this patient's scan.
                    If Year(consult.Fields("date").Value) <> Year(df) Then Exit Do

                    coefficient = -1
                    Select Case id
                        ' <36 mois
                        Case 3
                            ' Uses age_calcul mode 2, which feeds the months-scaled chart
                            ' (pas_graph 7).
                            coefficient = Val(age_calcul(CStr(tbPatient.Fields("date_nais").Value), 2, 1, Nothing))
                        Case 2, 6
                            ' Int truncates the age returned by mode 1 to whole years.
                            coefficient = Int(Val(age_calcul(CStr(tbPatient.Fields("date_nais").Value), 1, 1, Nothing)))
                    End Select

                    If coefficient >= 0 And coefficient <= UBound(tb) Then
                        tb(coefficient) = tb(coefficient) + 1
                    End If
                    ' For id 6 every consultation of the year adds one to the age bucket; for 2
                    ' and 3 the loop stops at the first matching consultation, so each patient
                    ' adds exactly one.
                    If id = 6 Then
                        consult.MoveNext()
                    Else
                        Exit Do
                    End If
                Else
                    consult.MoveNext()
                End If
            Loop
            On Error GoTo 0
            tbPatient.MoveNext()
        Loop


        ' Sets pas_graph to 5 or 7, and the next money or act chart then turns that into
        ' quarterly.
        Select Case id
            Case 2
                titre = "Pyramide des ages / patients"
                pas_graph = 5
            Case 3
                titre = "Pyramide des ages < 36 mois "
                pas_graph = 7
            Case 6
                titre = "Pyramide des ages / consultations"
                pas_graph = 5
        End Select

        ' No grid is drawn here, though maj_ecran still positions the hidden grid under the chart.
        edit_courbe(titre, tb)

        System.Windows.Forms.Cursor.Current = nCurPoPyramideAges

    End Sub

    ''' <summary>
    ''' Builds a 33-row, 3-column activity summary for the year from the current doctor's
    ''' consultations. It covers patients by age band, act coefficients by code family, biology and
    ''' paramedical coefficients from prescription records, pharmacy amounts, and reimbursement sums
    ''' from the decoded acts. Column 1 holds totals and column 2 per-patient ratios.
    ''' </summary>
    Private Sub riap()

        Dim age As Integer
        Dim i As Short
        Dim patient As Integer
        Dim nb_acte_remb As Integer
        Dim nb_patient As Integer
        Dim nb_consultations As Integer
        Dim acte_gratuit As Integer
        Dim nb_autres_remb As Integer
        Dim coeff_visites As Integer
        Dim coeff_consult As Integer
        Dim coeff_k As Integer
        Dim nb_actes_k As Integer
        Dim montant As Double
        Dim coeff_bio As Integer
        Dim coeff_para_inf As Integer
        Dim coeff_para_kine As Integer
        Dim montant_fournitures As Integer
        Dim montant_pharmacie As Integer
        Dim montant_autres As Integer
        Dim age_a As Integer
        Dim age_m As Integer
        Dim exonerant As Integer
        Dim affection_1 As Integer
        Dim age_am As Integer
        Dim age_e As Integer
        Dim montant5 As Double
        Dim montant6 As Double
        Dim montant7 As Double
        Dim montant8 As Double
        Dim montant_b As Integer
        Dim nom_prest As String
        Dim num_prestation As Short
        Dim num_prestation2 As Integer
        Dim nom_prest2 As String
        Dim lp As String
        Dim num_prest3 As Integer

        Dim lig_total As Short


        Dim rs_exclu As DAO.Recordset = Nothing
        Dim rs_para As DAO.Recordset = Nothing
        Dim rstSqlExec As DAO.Recordset

        Dim curPo As System.Windows.Forms.Cursor


        curPo = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        ' para_base and bio_base are opened on db_com as lookup tables. SelEnrTb positions them by
        ' prescription number to read their coefficients.
        OuvertureTable(db_com, rs_para, "para_base", 0, False, "")
        OuvertureTable(db_com, rs_exclu, "bio_base", 0, False, "")

        rstSqlExec = SqlSelect(db_consult, "consult_data", "num > 100 and num_medecin = " & Medecin.NumMedecin & " and Num_Patient > 100  and year([date]) = " & Trim(param.Text), "", "", "", "", 0, False)

        If rstSqlExec.RecordCount > 0 Then
            rstSqlExec.MoveFirst()

            Do While Not (rstSqlExec.EOF)

                If Not stat_nummedecin(rstSqlExec.Fields("num_medecin").Value, Medecin.NumMedecin) Then
                    Exit Do
                End If

                If IsDate(rstSqlExec.Fields("date").Value) Then
                    ' A new patient is counted each time num_patient differs from the previous
                    ' row's, so nb_patient counts runs of consecutive rows for the same patient.
                    If patient <> rstSqlExec.Fields("num_patient").Value Then
                        patient = rstSqlExec.Fields("num_patient").Value
                        nb_patient = nb_patient + 1
                        ' Loads the patient's row into tbPatient so its birth date can be read.
                        SelEnrTb(patient, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")

                        age = Val(age_calcul(CStr(tbPatient.Fields("date_nais").Value), 1, 1, Nothing))
                        ' The bands are under 16, 16 to 59, 60 to 69, and 70 and over, so each
                        ' counted patient falls into exactly one band.
                        If age < 16 Then
                            age_m = age_m + 1
                        End If
                        If age >= 16 And age <= 59 Then
                            age_am = age_am + 1
                        End If
                        If age >= 60 And age <= 69 Then
                            age_a = age_a + 1
                        End If
                        If age >= 70 Then
                            age_e = age_e + 1
                        End If

                    End If
                End If
                ' Every row of the year counts as a consultation, even one without a valid date.
                nb_consultations = nb_consultations + 1

                ' The act figures and the prescription records are read only for consultations
                ' that have a nomenclature.
                If rstSqlExec.Fields("detail_nomenclature").Value <> "" Then
                    ' The consultation's own acts are decoded into facfse.prest before they are read.
                    DecompNomenFse(rstSqlExec.Fields("detail_nomenclature").Value, CBool(rstSqlExec.Fields("ccam").Value), True, False, True)
                    For i = 0 To 99
                        If facfse.prest(i).num_prestation > 0 Then

                            nb_acte_remb = nb_acte_remb + 1
                            ' Acts qualified "G" count as free and add no coefficient.
                            If facfse.prest(i).qualifdep = "G" Then
                                acte_gratuit = acte_gratuit + 1
                            Else
                                ' A zero coefficient counts as 1, otherwise the stored value is
                                ' divided by 100. The sums are Integer, so every addition is
                                ' rounded: a coefficient of 150 gives 1.5, and 0 + 1.5 is stored
                                ' as 2.
                                If facfse.prest(i).coefficient = 0 Then
                                    montant = 1
                                Else
                                    montant = facfse.prest(i).coefficient / 100
                                End If

                                Select Case facfse.prest(i).presta_Renamed
                                    Case "C", "CS"
                                        coeff_consult = coeff_consult + montant
                                    Case "V", "VS"
                                        coeff_visites = coeff_visites + montant
                                    ' The K family keeps both the number of acts and the summed
                                    ' coefficient, so the grid can show the mean coefficient.
                                    Case "K", "KC", "KCC", "KE"
                                        nb_actes_k = nb_actes_k + 1
                                        coeff_k = coeff_k + montant
                                    Case Else
                                        nb_autres_remb = nb_autres_remb + montant
                                End Select
                            End If
                        End If
                        If ctrl_dernier_acte(i) Then Exit For
                    Next
                    ' Each docu record linked to this consultation through num_consult is then
                    ' read, and its classe decides which total it feeds.
                    IndexEnr(docu, "num_consult")
                    SeekEnr(docu, "=", rstSqlExec.Fields("num").Value, Nothing, Nothing, Nothing, Nothing)
                    Do While Not (docu.EOF Or docu.NoMatch)
                        If docu.Fields("num_consult").Value <> rstSqlExec.Fields("num").Value Then
                            Exit Do
                        End If
                        Select Case docu.Fields("classe").Value
                            Case CShort(12)
                                ' Pharmacy adds Prix_SS in cents, and the grid divides by 100 when
                                ' displaying.
                                montant_pharmacie = montant_pharmacie + docu.Fields("Prix_SS").Value
                            Case CShort(13)
                                'nombre de coefficient de biologie
                                nom_prest = DeCompresseChaine(docu.Fields("texte").Value)
                                ' The first number read from the decompressed text is taken as the
                                ' count of entries in the loop below.
                                num_prestation = ExtrNum(nom_prest, 0)
                                For i = 1 To num_prestation
                                    num_prestation2 = ExtrNum(nom_prest, 0)
                                    ' Entries whose number is not found in bio_base add nothing.
                                    If SelEnrTb(num_prestation2, rs_exclu, IdErreurSelEnrTbEnr0, "") Then
                                        coeff_bio = coeff_bio + rs_exclu.Fields("coeff").Value
                                    End If
                                    nom_prest2 = Extr(nom_prest, 6)
                                Next
                            Case CShort(14)
                                'coefficients paramédicaux
                                nom_prest = DeCompresseChaine(docu.Fields("texte").Value)
                                num_prestation = ExtrNum(nom_prest, 0)
                                For i = 1 To num_prestation
                                    num_prestation2 = ExtrNum(nom_prest, 0)
                                    nom_prest2 = Extr(nom_prest, 0)
                                    nom_prest2 = Extr(nom_prest, 0)
                                    nom_prest2 = Extr(nom_prest, 0)
                                    lp = Extr(nom_prest2, 9)
                                    num_prest3 = ExtrNum(lp, 0)
                                    ' Adds quantity × coeff to the nursing total when clasthe01 is
                                    ' 5 and to the physiotherapy total when it is 2. Other classes
                                    ' and unknown numbers add nothing.
                                    If SelEnrTb(num_prestation2, rs_para, IdErreurSelEnrTbEnr0, "") Then
                                        If rs_para.Fields("clasthe01").Value = 5 Then
                                            coeff_para_inf = coeff_para_inf + num_prest3 * rs_para.Fields("coeff").Value
                                        ElseIf rs_para.Fields("clasthe01").Value = 2 Then
                                            coeff_para_kine = coeff_para_kine + num_prest3 * rs_para.Fields("coeff").Value
                                        End If
                                    End If
                                    nom_prest2 = Extr(nom_prest, 3)
                                Next

                        End Select
                        docu.MoveNext()
                    Loop
                    ' Reads fixed slots 0 to 3 of facfse.prest as decoded for this consultation.
                    ' Slots 0 and 1 feed montant5 and montant6, slot 2 feeds montant7, and slot 3
                    ' feeds montant8, all in cents.
                    montant5 = montant5 + facfse.prest(0).rembamo + facfse.prest(1).rembamo
                    montant6 = montant6 + facfse.prest(0).baseremb + facfse.prest(1).baseremb
                    montant7 = montant7 + facfse.prest(2).baseremb
                    montant8 = montant8 + facfse.prest(3).montantpaye
                End If

                rstSqlExec.MoveNext()

            Loop

        End If

        ' The recordsets are closed only after the scan, because SelEnrTb used rs_para and
        ' rs_exclu for the whole loop.
        rstSqlExec.Close()
        rs_para.Close()
        rs_exclu.Close()

        IndexEnr(PrestationNgap, "nom")
        SeekEnr(PrestationNgap, "=", "B", Nothing, Nothing, Nothing, Nothing)
        montant_b = PrestationNgap.Fields("montant_ss_ap").Value


        ' The grid takes the chart panel's height minus 100 twips. maj_ecran then moves it to the
        ' top with a vertical scrollbar.
        tableau.Height = ImprimanteUtil._TwipsToPixelsY(ImprimanteUtil._PixelsToTwipsY(ssgraph.Height) - 100)


        ' Row 0 holds the header, so the 33 rows run from 0 to 32.
        tableau.Cols = 3
        tableau.Rows = 33

        ' Column widths are 4000, 1000 and 1000 twips, scaled by KEcran and passed through
        ' ajust_screen.
        tableau.ColWidth(0) = ajust_screen("w", 4000 * KEcran, False)
        tableau.ColAlignment(0) = 0

        tableau.ColWidth(1) = ajust_screen("w", 1000 * KEcran, False)
        tableau.ColAlignment(1) = 1

        tableau.ColWidth(2) = ajust_screen("w", 1000 * KEcran, False)
        tableau.ColAlignment(2) = 1

        ' Column 0 labels are written by stepping tableau.Row. Their order has to match the
        ' lig_total steps in columns 1 and 2 row for row, or values end up beside the wrong label.
        tableau.Col = 0

        tableau.Row = 0
        tableau.Text = "VOTRE ACTIVITE"

        tableau.Row = tableau.Row + 1
        tableau.Text = ""

        tableau.Row = tableau.Row + 1
        tableau.Text = " NB CONSULTATIONS"

        tableau.Row = tableau.Row + 1
        tableau.Text = " NB VISITES"

        tableau.Row = tableau.Row + 1
        tableau.Text = " COEFFICIENTS K, KC, KCC, KE"

        tableau.Row = tableau.Row + 1
        tableau.Text = "   COEFF. MOYEN"

        tableau.Row = tableau.Row + 1
        tableau.Text = " NB AUTRES ACTES REMBOURSES"

        tableau.Row = tableau.Row + 1
        tableau.Text = " NB ACTES GRATUITS"

        tableau.Row = tableau.Row + 1
        tableau.Text = " NB TOTAL ACTES REMBOURSES"

        tableau.Row = tableau.Row + 1
        tableau.Text = ""


        tableau.Row = tableau.Row + 1
        tableau.Text = " VOS PRESTATIONS"

        tableau.Row = tableau.Row + 1
        tableau.Text = " COEFF SOINS INFIRMIERS"

        tableau.Row = tableau.Row + 1
        tableau.Text = " COEFF KINESITHERAPHIE"

        tableau.Row = tableau.Row + 1
        tableau.Text = " COEFF BIOLOGIE"

        tableau.Row = tableau.Row + 1
        tableau.Text = " NOMBRE IJ"

        tableau.Row = tableau.Row + 1
        tableau.Text = " MT REMBOURSABLE PHARMACIE"

        tableau.Row = tableau.Row + 1
        tableau.Text = " MT REMBOURSABLE FOURNITURES"

        tableau.Row = tableau.Row + 1
        tableau.Text = " MT REMB. AUTRES PRESTATIONS"

        tableau.Row = tableau.Row + 1
        tableau.Text = ""

        tableau.Row = tableau.Row + 1
        tableau.Text = " VOS PATIENTS"

        tableau.Row = tableau.Row + 1
        tableau.Text = " % PATIENTS EXONERES"

        tableau.Row = tableau.Row + 1
        tableau.Text = " % ACTIFS AYANT EU DES IJ"


        tableau.Row = tableau.Row + 1
        tableau.Text = " % MOINS DE 16 ANS"

        tableau.Row = tableau.Row + 1
        tableau.Text = " % 16 A 59 ANS"

        tableau.Row = tableau.Row + 1
        tableau.Text = " % 60 A 69 ANS"

        tableau.Row = tableau.Row + 1
        tableau.Text = " % 70 ANS ET PLUS"

        tableau.Row = tableau.Row + 1
        tableau.Text = " "

        tableau.Row = tableau.Row + 1
        tableau.Text = " COUT TOTAL"

        tableau.Row = tableau.Row + 1
        tableau.Text = " MONTANTS REMBOURSABLES ACTES"

        tableau.Row = tableau.Row + 1
        tableau.Text = " MONTANTS REMBOURSES ACTES"

        tableau.Row = tableau.Row + 1
        tableau.Text = " MTS REMBOURSABLES FRAIS DEPLACEMT"


        tableau.Row = tableau.Row + 1
        tableau.Text = " MT RBSABLE PRESCRIPT./MT ACTES"

        tableau.Row = tableau.Row + 1
        tableau.Text = " COUT TOTAL"

        ' Column 1 starts again from row 0, and lig_total must move on once per label row so that
        ' value k sits beside label k.
        tableau.Col = 1
        lig_total = 0

        tableau.Row = lig_total
        tableau.Text = "        VOTRE"

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = "en volume"

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = VB6.Format(coeff_consult, "#,##0")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = VB6.Format(coeff_visites, "#,##0")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = VB6.Format(coeff_k, "#,##0")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        ' Shows the mean K coefficient: 10 K acts with coefficients totalling 25 give 2.50. The
        ' cell stays empty when there are no K acts.
        If nb_actes_k > 0 Then tableau.Text = VB6.Format(coeff_k / nb_actes_k, "#,##0.00") Else tableau.Text = ""

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = VB6.Format(nb_autres_remb, "#,##0")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = VB6.Format(acte_gratuit, "#,##0")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        ' The total adds the C and V coefficient sums, the number of K-family acts, and the sum
        ' for other acts.
        tableau.Text = VB6.Format(coeff_consult + coeff_visites + nb_actes_k + nb_autres_remb, "#,##0")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = ""

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = ""

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = VB6.Format(coeff_para_inf, "#,##0")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = VB6.Format(coeff_para_kine, "#,##0")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = VB6.Format(coeff_bio, "#,##0")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = ""

        lig_total = lig_total + 1
        tableau.Row = lig_total
        ' Cents to units rounded to whole units, so 123456 shows as 1,235 with the locale's
        ' separators.
        tableau.Text = VB6.Format(montant_pharmacie / 100, "#,##0")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = VB6.Format(montant_fournitures / 100, "#,##0")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = VB6.Format(montant_autres / 100, "#,##0")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = ""

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = ""


        lig_total = lig_total + 1
        tableau.Row = lig_total
        ' #0% multiplies by 100, so 12 exempt patients out of 48 show as 25%. The cell stays empty
        ' when there is no patient.
        If nb_patient > 0 Then tableau.Text = VB6.Format(exonerant / nb_patient, "#0%")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        If nb_patient > 0 Then tableau.Text = VB6.Format(affection_1 / nb_patient, "#0%")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        ' Age shares use the band counters set when each new patient was counted.
        If nb_patient > 0 Then tableau.Text = VB6.Format(age_m / nb_patient, "#0%")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        If nb_patient > 0 Then tableau.Text = VB6.Format(age_am / nb_patient, "#0%")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        If nb_patient > 0 Then tableau.Text = VB6.Format(age_a / nb_patient, "#0%")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        If nb_patient > 0 Then tableau.Text = VB6.Format(age_e / nb_patient, "#0%")


        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = ""

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = ""

        lig_total = lig_total + 1
        tableau.Row = lig_total
        ' Int truncates after dividing by 100, so 123499 cents show as 1,234.
        tableau.Text = VB6.Format(Int(montant5 / 100), "#,##0")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = VB6.Format(Int(montant6 / 100), "#,##0")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = VB6.Format(Int(montant7 / 100), "#,##0")

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = "?"

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = VB6.Format(Int(montant8 / 100), "#,##0")


        ' 2° partie

        tableau.Col = 2
        ' The per-patient column starts again from row 0, following the same row order as the
        ' labels.
        lig_total = 0

        tableau.Row = lig_total
        tableau.Text = "SITUATION"

        lig_total = lig_total + 1
        tableau.Row = lig_total
        tableau.Text = "par patient"

        ' Ratios are written only when at least one patient was counted. For example, 300 for the
        ' consultation coefficients over 120 patients shows 2.50.
        If nb_patient > 0 Then

            lig_total = lig_total + 1
            tableau.Row = lig_total
            If nb_patient > 0 Then tableau.Text = VB6.Format(coeff_consult / nb_patient, "#,##0.00")
            lig_total = lig_total + 1
            tableau.Row = lig_total
            If nb_patient > 0 Then tableau.Text = VB6.Format(coeff_visites / nb_patient, "#,##0.00")
            lig_total = lig_total + 1
            tableau.Row = lig_total
            If nb_patient > 0 Then tableau.Text = VB6.Format(coeff_k / nb_patient, "#,##0.00")
            lig_total = lig_total + 1
            tableau.Row = lig_total
            tableau.Text = ""
            lig_total = lig_total + 1
            tableau.Row = lig_total
            tableau.Text = ""
            lig_total = lig_total + 1
            tableau.Row = lig_total
            tableau.Text = ""
            lig_total = lig_total + 1
            tableau.Row = lig_total
            If nb_patient > 0 Then tableau.Text = VB6.Format((coeff_consult + coeff_visites + nb_actes_k + nb_autres_remb) / nb_patient, "#,##0.00")
            lig_total = lig_total + 1
            tableau.Row = lig_total
            tableau.Text = ""
            lig_total = lig_total + 1
            tableau.Row = lig_total
            tableau.Text = ""

            lig_total = lig_total + 1
            tableau.Row = lig_total
            If nb_patient > 0 Then tableau.Text = VB6.Format(coeff_para_inf / nb_patient, "#,##0.00")
            lig_total = lig_total + 1
            tableau.Row = lig_total
            If nb_patient > 0 Then tableau.Text = VB6.Format(coeff_para_kine / nb_patient, "#,##0.00")
            lig_total = lig_total + 1
            tableau.Row = lig_total
            If nb_patient > 0 Then tableau.Text = VB6.Format(coeff_bio / nb_patient, "#,##0.00")
            lig_total = lig_total + 1
            tableau.Row = lig_total
            tableau.Text = ""
            lig_total = lig_total + 1
            tableau.Row = lig_total
            ' Pharmacy per patient is divided twice, first by 100 for cents and then by the
            ' patient count.
            If nb_patient > 0 Then tableau.Text = VB6.Format(montant_pharmacie / 100 / nb_patient, "#,##0.00")
            lig_total = lig_total + 1
            tableau.Row = lig_total
            If nb_patient > 0 Then tableau.Text = VB6.Format(montant_fournitures / 100 / nb_patient, "#,##0.00")
            lig_total = lig_total + 1
            tableau.Row = lig_total
            If nb_patient > 0 Then tableau.Text = VB6.Format(montant_autres / 100 / nb_patient, "#,##0.00")

        End If


        ' Only the grid is shown here. The chart stays hidden from maj_ecran, and export and print
        ' see courbe as not visible.
        tableau.Visible = True
        System.Windows.Forms.Cursor.Current = curPo

    End Sub
    ' on fait une boucle sur tous les medecins titulaires ( ex: 1,101 )
    ' ie medecin titulaire + médécins remplaçants
    Private Function stat_nummedecin(ByVal n1 As Integer, ByVal n2 As Integer) As Boolean

        ' Returns True when the doctor number computed by CalculNumMedecinTitulaire from n1 equals
        ' n2. Callers pass the record's doctor first and Medecin.NumMedecin second, so rows from
        ' any doctor number that maps to the current one are kept.
        stat_nummedecin = (CalculNumMedecinTitulaire(n1) = n2)

    End Function

#Region "Appel de la prochaine fiche"
    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click

        ' Recomputes with the act count included, as the calculate button does.
        maj_ecran(False)

    End Sub


#End Region


    Private Sub baddacte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles baddacte.Click

        ' Tab 0 is the NGAP input and any other tab is CCAM. The boxes are cleared after adding,
        ' and the new filter takes effect on the next calculation.
        If SSTab1.SelectedIndex = 0 Then
            'NGAP
            Ajouter_acte(False, CActeNgap.Text, Ccomp.Text, Cqualif.Text, "", coeff(0).Text)

            CActeNgap.SelectedIndex = -1
            coeff(0).Text = ""
            Ccomp.SelectedIndex = -1
            Cqualif.SelectedIndex = -1

        Else
            'CCAM
            Ajouter_acte(True, CActeCCAM.Text, "", "", CModif(1).Text, "")
            CActeCCAM.Text = ""
            CModif(1).Text = ""
        End If

        ' Redraws the list box from ListeActes, which now includes the new entry.
        maj_liste_acte(ListActes)

    End Sub

    Private Sub bEraselist_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bEraselist.Click
        ' With an empty list there is nothing to erase and no question is asked.
        If ListActes.Items.Count <= 0 Then
            Exit Sub
        End If

        If MsgBox("Voulez-vous effacer la liste des actes sélectionnés pour la recherche ?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Shrinks the array back to the unused slot 0, so NbActes counts every consultation again.
        ReDim ListeActes(0)
        maj_liste_acte(ListActes)

    End Sub

#Region "Affichage du calcul"
    Private Sub bcalculer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bcalculer.Click

        ' Passes False so that the act count is actually computed.
        maj_ecran(False)

    End Sub
#End Region

    Private Sub CActeCCAM_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CActeCCAM.SelectedIndexChanged
        maj_bouton()
    End Sub
    Private Sub CActeCCAM_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CActeCCAM.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Upper-cases each typed character. Only a null character gives 0, and it is then marked
        ' as handled.
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub CActeCCAM_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CActeCCAM.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        maj_bouton()
    End Sub
    Private Sub CActeNgap_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CActeNgap.SelectedIndexChanged
        maj_bouton()
    End Sub
    Private Sub CActeNgap_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CActeNgap.KeyDown

        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Delete or Backspace clears the whole selection instead of editing the text.
        If KeyCode = System.Windows.Forms.Keys.Delete Or KeyCode = System.Windows.Forms.Keys.Back Then
            CActeNgap.SelectedIndex = -1
        End If
    End Sub
    Private Sub CActeNgap_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CActeNgap.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        maj_bouton()
    End Sub
    Private Sub CModif_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CModif.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = CModif.GetIndex(eventSender)


        ' Modifier input is upper-cased in the same way as the CCAM code.
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub coeff_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles coeff.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = coeff.GetIndex(eventSender)

        ' Key filtering is delegated to maj_coeff_KeyPress, which can rewrite KeyAscii. A result
        ' of 0 swallows the key.
        maj_coeff_KeyPress(Index, KeyAscii, Me)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub courbe_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles courbe.MouseClick

        ' Only for the act count, a right click toggles between a short chart (3550-twip area,
        ' grid at 3000) and a tall chart (5800-twip area, grid at 5250). The current panel height
        ' minus 50 twips is compared with the short height, all scaled by KEcran, to tell which
        ' layout is on.
        If e.Button = Windows.Forms.MouseButtons.Right And n_data = 19 Then

            If ImprimanteUtil._PixelsToTwipsY(ssgraph.Height) - 50 > ajust_screen("h", 3550 * KEcran, False) Then
                ssgraph.Height = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 3550 * KEcran, False))
                ssgraph.Top = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 2640 * KEcran, False))

                courbe.Height = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 2940 * KEcran, False))

                tableau.Top = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 3000 * KEcran, False))
            Else
                ssgraph.Height = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 5800 * KEcran, False))
                ssgraph.Top = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 860 * KEcran, False))

                courbe.Height = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 5250 * KEcran, False))

                tableau.Top = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 5250 * KEcran, False))
            End If
        End If

    End Sub
    Public Sub enregistre_Click()
    End Sub
    Private Sub exporte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles exporte.Click

        On Error GoTo gestion_erreur


        ' Nothing happens if the dialog is cancelled or returns an empty name.
        If DialExportSave.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        If DialExportSave.FileName <> "" Then


            ' SaveImage writes BMP bytes into memory, and the Bitmap is built and handed on inside
            ' the Using block while the stream is still open.
            Using ctxmem As New IO.MemoryStream()
                Call courbe.SaveImage(ctxmem, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Bmp)
                Dim bmp As New Drawing.Bitmap(ctxmem)
                Call CopieCourbe(bmp)
            End Using

            ' Must run after the clipboard copy, because export_stats pastes the chart from the
            ' clipboard.
            export_stats(DialExportSave.FileName, tableau)

        End If

        Exit Sub

gestion_erreur:

        ' This error number returns silently, and any other error is shown with its text.
        If Err.Number = 32755 Then Exit Sub
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation)


    End Sub

    ' The chart goes to the clipboard as a bitmap and as a PNG stream, a picture Excel pastes too and
    ' the one Print_Graph reads where Mono's clipboard keeps no bitmap.
    Private Sub CopieCourbe(ByVal bmp As Drawing.Bitmap)
        Dim donnees As New DataObject(DataFormats.Bitmap, bmp)
        Dim png As New IO.MemoryStream()
        bmp.Save(png, Drawing.Imaging.ImageFormat.Png)
        donnees.SetData("PNG", png)
        ' Passing True keeps the data on the clipboard after the application closes.
        Call Clipboard.SetDataObject(donnees, True)
    End Sub

#Region "Appel de la prochaine fiche"
    Private Sub imprime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imprime.Click

        ' Printing is abandoned when the printer cannot be initialised.
        If InitPrinter(Printer, Imprimante) = False Then
            Exit Sub
        End If

        If n_data <> 10 Then
        End If

        ' The chart is copied to the clipboard before printing, in the same way as for export.
        Using ctxmem As New IO.MemoryStream()
            Call courbe.SaveImage(ctxmem, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Bmp)
            Dim bmp As New Drawing.Bitmap(ctxmem)
            Call CopieCourbe(bmp)
        End Using

        ' Print_Graph receives whether the chart is shown, along with the grid. For RIAP the chart
        ' is hidden.
        Print_Graph(courbe.Visible, tableau)

        If n_data = 19 Then

        End If

    End Sub
#End Region
    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)


        ' Forwards the key code to commun_aide_keydown.
        commun_aide_keydown(KeyCode)


    End Sub

    Private Sub bouton_doc_suivant_Click()

        ' Moves one entry up the list. From index 0 this sets -1, which clears the selection.
        cnom.SelectedIndex = cnom.SelectedIndex - 1

    End Sub

    Private Sub bouton_doc_precedent_Click()
        ' Moves one entry down the list. Past the last entry, the assignment raises an
        ' out-of-range error.
        cnom.SelectedIndex = cnom.SelectedIndex + 1
    End Sub
    Private Sub bouton_doc_fin_Click()
        cnom.SelectedIndex = 0

    End Sub
    Private Sub maj_bouton()

        ' Does nothing while maj_ecran is computing, and the final call from maj_ecran brings the
        ' buttons up to date.
        If flg_maj_ecran Then Exit Sub

        CommunMajBoutonsFrm(Me)
        ' The button names the other step, so it reads "Par mois" while quarterly is shown.
        If pas_graph = 3 Then
            _b_3.Text = "Par mois"
        Else
            _b_3.Text = "Par trimestre"
        End If
        ' Export is possible once either the chart or the grid is visible.
        exporte.Enabled = tableau.Visible Or courbe.Visible

    End Sub

    Private Sub bouton_doc_debut_Click()

        ' Selects the last entry of the list.
        cnom.SelectedIndex = cnom.Items.Count - 1

    End Sub

    Public Sub CNom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnom.SelectedIndexChanged

        commun_cnom_click(Me)
        ' Any new statistic starts with no act filter.
        ReDim ListeActes(0)

        ' Passes True, so choosing the act count shows its filter panel without scanning, while
        ' the other statistics are computed at once.
        maj_ecran(True)


    End Sub
    Public Sub frmstat_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

    End Sub
    Public Sub frmstat_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        Dim rep As Short


        ' The chart type and grid style are written to section stat as numbers. factivate reads
        ' both from stat, while frmstat_Load reads the type from section graphe.
        rep = EcritureFichierIni(courbe.Series.Item(0).ChartType, "stat", "GraphType", Nothing)
        rep = EcritureFichierIni(currentAxisStyle, "stat", "GridStyle", Nothing)

        FinFormDeactivate(Me, FrmMdi.menu_vide.Name)

    End Sub
    Private Sub frmstat_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Keys are passed to the shared gestion_clavier together with this form.
        gestion_clavier(KeyCode, Me)

    End Sub
    Public Sub config_impri()

        ' Shares this form's settings with frmconfig through ImprimanteConfig, takes back what
        ' frmconfig leaves there, and reinitialises Printer with it.
        ImprimanteConfig = Imprimante
        AffichageFrm(frmconfig, Nothing, False)
        Imprimante = ImprimanteConfig

        InitPrinter(Printer, Imprimante)

    End Sub

    Public Sub frmstat_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            ' The four style buttons share one handler, which reads the button number from the
            ' control's name.
            AddHandler _type_graph_0.Click, AddressOf type_graph_Click
            AddHandler _type_graph_1.Click, AddressOf type_graph_Click
            AddHandler _type_graph_2.Click, AddressOf type_graph_Click
            AddHandler _type_graph_3.Click, AddressOf type_graph_Click

            DebutFormLoad(Me, False)

            InitImprimante(Imprimante, Me.Name)
            ' The entries are added in a fixed order. Each one carries its statistic code as the
            ' item data.
            cnom.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sItemPyramidPat, iItemPyramidPat))
            cnom.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sItemPyramidJeun, iItemPyramidJeun))
            cnom.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sItemCAAnneeMedRempla, iItemCAAnneeMedRempla))
            cnom.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sItemPrescriptionAnnee, iItemPrescriptionAnnee))
            cnom.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sItemPyramidConsult, iItemPyramidConsult))
            cnom.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sItemPrescriptionMedAnnee, iItemPrescriptionMedAnnee))
            cnom.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sItemPrescriptionBioAnnee, iItemPrescriptionBioAnnee))
            cnom.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sItemPrescriptionParaAnnee, iItemPrescriptionParaAnnee))
            cnom.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sItemRIAPAnnee, iItemRIAPAnnee))
            cnom.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sItemNbActe, iItemNbActe))
            cnom.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sItemCAAnneeMed, iItemCAAnneeMed))

            ' Set before init_annee, because selecting the year raises param_SelectedIndexChanged
            ' and maj_ecran.
            pas_graph = 1

            ' lancement des initialisations 
            init_annee()

            mem_session = 0

            ModeForm = 0

            n_data = 0

            ' initialisation des combos NGAP ( prestation )
            init_combo_prestation(CActeNgap)
            init_complement(Ccomp, True)
            init_qualificatif(Cqualif, Nothing)
            ' initialisation des combos CCAM ( prestation et modif )
            init_combo_ccam(CActeCCAM)
            Affiche_Modificateurs(Me, 0, "", "")

            ' Series 0 and ChartArea 0 are created only here, and edit_courbe, type_graph_Click,
            ' frmstat_Deactivate and factivate all index them as item 0.
            courbe.Series.Add("graph")
            courbe.Series.Item(0).SetDefault(True)
            courbe.Series.Item(0).Enabled = True
            ' The INI value replaces Bar at once. It is read as a number and cast to the chart
            ' type, so the stored integer must be a valid SeriesChartType value.
            courbe.Series.Item(0).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Bar
            ' attention modifie la classe et la valeur du type dans le fichier teltarex.ini
            courbe.Series.Item(0).ChartType = CInt(LecIniVal("graphe", "GraphType", Nothing, Nothing))
            courbe.Series.Item(0).MarkerStyle = System.Windows.Forms.DataVisualization.Charting.MarkerStyle.Triangle
            courbe.Series.Item(0).ShadowColor = Drawing.Color.Black
            courbe.Series.Item(0).ShadowOffset = 0
            courbe.Series.Item(0).XValueType = DataVisualization.Charting.ChartValueType.String

            courbe.ChartAreas.Add(New System.Windows.Forms.DataVisualization.Charting.ChartArea)
            ' Décalage du graphe :
            courbe.ChartAreas.Item(0).AxisX.IsMarginVisible = False
            ' la valeur laisse libre la gestion des intervalles sur les abscisses
            courbe.ChartAreas.Item(0).AxisX.IntervalAutoMode = DataVisualization.Charting.IntervalAutoMode.VariableCount
            ' désactivate 3D
            courbe.ChartAreas.Item(0).Area3DStyle.Enable3D = False
            ' la valeur laisse libre la gestion des intervalles sur les ordonnées
            courbe.ChartAreas.Item(0).AxisY.IntervalAutoMode = DataVisualization.Charting.IntervalAutoMode.VariableCount

        Catch ex As Exception
            ' Errors are written to the journal, and the form stays only partly initialised.
            AjouteJournal(ex.Message + vbNewLine + ex.StackTrace, False)
        End Try

    End Sub

#Region "Sélection d'une nouvelle courbe"
    Private Sub param_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles param.SelectedIndexChanged
        ' Passes True: a year change recomputes every statistic except the act count.
        maj_ecran(True)
    End Sub



    Private Sub t_aide_LostFocus()
        ' Hides the help control when it loses focus.
        t_aide.Visible = False
    End Sub
#End Region
#Region "Appel de la prochaine fiche"
    Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        ' Returns to the form recorded by factivate through FrmMdi.maj_frm.
        appel_frm_menu(NumFrmRetour, False)
    End Sub

#End Region

    Private Function courbeNonValide(ByVal courbeId As System.Windows.Forms.DataVisualization.Charting.SeriesChartType) As Boolean

        ' Returns True for the chart types that the type cycler in type_graph_Click steps over.
        Return (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastPoint) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Spline) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StackedBar) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StackedBar100) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StackedColumn) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StackedColumn100) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.SplineArea) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StackedArea) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StackedArea100) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Stock) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Candlestick) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Range) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.SplineRange) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.RangeBar) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.RangeColumn) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.ErrorBar) Or _
               (courbeId = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.BoxPlot)

    End Function
    Private Sub type_graph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' The button number is the last character of the sender's name, so _type_graph_2 gives 2.
        ' The number must therefore be a single trailing digit.
        Dim Index As Integer = CInt(Mid(eventSender.name, Len(eventSender.name), 1))

        ' Errors are skipped, so a chart type the chart rejects does not stop the cycling.
        On Error Resume Next

        Select Case Index

            Case 0

                ' selection du type de sous-graphe
                ' attention modifie la classe et la valeur du type dans le fichier teltarex.ini
                Do While courbeNonValide(CInt(courbe.Series.Item(0).ChartType) + 1)
                    courbe.Series.Item(0).ChartType = CInt(courbe.Series.Item(0).ChartType) + 1
                Loop

                If courbe.Series.Item(0).ChartType < System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pyramid Then
                    courbe.Series.Item(0).ChartType = CInt(courbe.Series.Item(0).ChartType) + 1
                End If
                ' Reaching Pyramid wraps round to Point, so Pyramid itself is never kept.
                If courbe.Series.Item(0).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pyramid Then
                    courbe.Series.Item(0).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point
                End If

            Case 1

                ' afficher dans un cube
                If courbe.Series.Item(0).ShadowOffset = 10 Then
                    courbe.Series.Item(0).ShadowOffset = 0
                Else
                    If courbe.ChartAreas.Item(0).Area3DStyle.Enable3D = False Then
                        courbe.ChartAreas.Item(0).Area3DStyle.Enable3D = True ' par défaut
                    Else
                        courbe.ChartAreas.Item(0).Area3DStyle.Enable3D = False
                        courbe.Series.Item(0).ShadowOffset = 10
                    End If
                End If

            Case 2
                ' changement type de la grille
                ' 3° bouton
                If currentAxisStyle < axisStyle.Both Then
                    currentAxisStyle = currentAxisStyle + 1
                Else
                    currentAxisStyle = axisStyle.None
                End If

                Select Case currentAxisStyle
                    Case axisStyle.None
                        courbe.ChartAreas.Item(0).AxisX.MajorGrid.Enabled = False
                        courbe.ChartAreas.Item(0).AxisY.MajorGrid.Enabled = False
                    ' Under xAxis only the Y axis major grid is drawn, and under yAxis only the X
                    ' axis grid.
                    Case axisStyle.xAxis
                        courbe.ChartAreas.Item(0).AxisX.MajorGrid.Enabled = False
                        courbe.ChartAreas.Item(0).AxisY.MajorGrid.Enabled = True
                    Case axisStyle.yAxis
                        courbe.ChartAreas.Item(0).AxisX.MajorGrid.Enabled = True
                        courbe.ChartAreas.Item(0).AxisY.MajorGrid.Enabled = False
                    Case axisStyle.Both
                        courbe.ChartAreas.Item(0).AxisX.MajorGrid.Enabled = True
                        courbe.ChartAreas.Item(0).AxisY.MajorGrid.Enabled = True
                End Select
        End Select


    End Sub


    ''' <summary>
    ''' Appends one filter at UBound + 1, so the first one after ReDim ListeActes(0) lands at index
    ''' 1. ListeActes must already be dimensioned, as factivate and CNom_SelectedIndexChanged do, or
    ''' UBound fails.
    ''' </summary>
    Private Sub Ajouter_acte(ByRef bCCAM As Boolean, ByRef sCodeActe As String, Optional ByRef sComplement As String = "", Optional ByRef sQualif As String = "", Optional ByRef sModif As String = "", Optional ByRef sCoeff As String = "")

        Dim nIndexArray As Short

        nIndexArray = UBound(ListeActes) + 1
        ReDim Preserve ListeActes(nIndexArray)

        With ListeActes(nIndexArray)

            .bCCAM = bCCAM
            .code_acte = sCodeActe
            .complement = Trim(sComplement)
            ' Only the first character of the modifier and the trimmed first character of the
            ' qualifier are kept, which is what NbActes compares.
            .modif = Microsoft.VisualBasic.Left(sModif, 1)
            .qualif = Trim(Microsoft.VisualBasic.Left(sQualif, 1))
            .coeff = sCoeff

        End With

    End Sub

    ''' <summary>
    ''' Rebuilds the list box from slot 1 on. NGAP entries show code, coefficient and complement
    ''' followed by the qualifier in brackets, for example "C2 (N)". CCAM entries show the code
    ''' followed by the modifier.
    ''' </summary>
    Private Sub maj_liste_acte(ByRef lActes As System.Windows.Forms.ListBox)

        Dim i As Short

        lActes.Items.Clear()

        For i = 1 To UBound(ListeActes)
            If ListeActes(i).bCCAM Then

                If ListeActes(i).modif <> "" Then
                    lActes.Items.Add(ListeActes(i).code_acte & " (" & ListeActes(i).modif & ")")
                Else
                    lActes.Items.Add(ListeActes(i).code_acte)
                End If

            Else
                If ListeActes(i).qualif <> "" Then
                    lActes.Items.Add(ListeActes(i).code_acte & ListeActes(i).coeff & ListeActes(i).complement & " (" & Microsoft.VisualBasic.Left(ListeActes(i).qualif, 1) & ")")
                Else
                    lActes.Items.Add(ListeActes(i).code_acte & ListeActes(i).coeff & ListeActes(i).complement)

                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Joins the shown entries with " + ", for example "C2 + V". An empty list gives an empty
    ''' string, and errors are skipped.
    ''' </summary>
    Private Function recup_list_actes(ByRef lActes As System.Windows.Forms.ListBox) As String

        On Error Resume Next

        Dim i As Short
        Dim sRecup As String = ""

        If lActes.Items.Count > 0 Then
            For i = 0 To lActes.Items.Count - 1
                If sRecup <> "" Then sRecup = sRecup & " + "
                sRecup = sRecup & VB6.GetItemString(lActes, i)
            Next i
        End If

        Return sRecup

    End Function


#Region " Export stats"
    ''' <summary>
    ''' Starts Excel through COM and adds a workbook. When the chart is visible, it applies the tall
    ''' layout, pastes the clipboard picture at A1, restores the short layout for the act count,
    ''' enlarges the picture, and writes the grid from row 31. Otherwise the grid starts at row 1.
    ''' It then saves to sFileName and quits. On failure it closes Excel and shows a message.
    ''' </summary>
    Private Sub export_stats(ByRef sFileName As String, ByRef tabval As AxMSFlexGridLib.AxMSFlexGrid)

        Dim j As Short
        Dim i As Short
        Dim indice As Integer

        Dim ClasseExcel As Excel.Application = Nothing

        Try

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ClasseExcel = New Excel.Application
            ClasseExcel.Workbooks.Add()

            Dim feuille As Excel.Worksheet = ClasseExcel.ActiveWorkbook.ActiveSheet

            If courbe.Visible Then
                ssgraph.Height = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 5800 * KEcran, False))
                ssgraph.Top = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 860 * KEcran, False))

                courbe.Height = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 5250 * KEcran, False))

                tableau.Top = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 5250 * KEcran, False))

                ' select cell before pasting
                feuille.Cells(1, 1).Select()
                ' Pastes whatever is on the clipboard, which the caller has just filled with the
                ' chart.
                feuille.Paste()

                If n_data = 19 Then
                    ssgraph.Height = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 3550 * KEcran, False))
                    ssgraph.Top = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 2640 * KEcran, False))

                    courbe.Height = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 2940 * KEcran, False))

                    tableau.Top = ImprimanteUtil._TwipsToPixelsY(ajust_screen("h", 3000 * KEcran, False))

                End If
                ' scale courbe picture
                feuille.Shapes("Picture 1").Select()
                ClasseExcel.Selection.ShapeRange.ScaleHeight(1.2, False)
                ClasseExcel.Selection.ShapeRange.ScaleWidth(1.5, False)

                ' Row 31 leaves room below the scaled picture.
                indice = 31

            Else
                indice = 1

            End If
            If tableau.Visible Then

                For i = 0 To tabval.Rows - 1
                    For j = 0 To tabval.Cols - 1
                        ' Copies the grid cell by cell, with grid row i going to sheet row indice
                        ' and grid column j to sheet column j + 1.
                        feuille.Cells(indice, j + 1) = tabval.TextMatrix(i, j)
                    Next
                    ' The grid's header row is set in bold, and its columns are given a width of
                    ' 9.71.
                    If i = 0 Then
                        feuille.Range(feuille.Cells(indice, 1), feuille.Cells(indice, tabval.Cols)).Font.Bold = True
                        feuille.Range(feuille.Cells(indice, 1), feuille.Cells(indice, tabval.Cols)).ColumnWidth = 9.71
                    End If
                    indice = indice + 1

                Next i
            End If

            ClasseExcel.ActiveWorkbook.SaveAs(sFileName)


            Try

                ' Closes the workbook without saving again and quits Excel. Errors during the
                ' shutdown are ignored.
                feuille = Nothing
                ClasseExcel.ActiveWorkbook.Close(False)
                ClasseExcel.Quit()
            Catch ex As Exception
            End Try

            ClasseExcel = Nothing

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch exc As System.Exception

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' Shuts down the Excel instance if it was started, ignoring further errors, before
            ' telling the user.
            If ClasseExcel IsNot Nothing Then
                Try
                    If ClasseExcel.ActiveWorkbook IsNot Nothing Then ClasseExcel.ActiveWorkbook.Close(False)
                    ClasseExcel.Quit()
                Catch ex As Exception
                End Try
                ClasseExcel = Nothing
            End If

            MsgBox("Cett fonction permet d'exporter vos résultats au format Excel, veuillez vérifier que cette application est bien installée sur votre poste !" + vbNewLine + exc.Message, MsgBoxStyle.Exclamation)

        End Try

    End Sub
#End Region
    Public Sub frmstat_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        FinFormUnload(Me)
    End Sub


    Private Sub _b_3_Click(sender As Object, e As EventArgs) Handles _b_3.Click

        ' Toggles between monthly and quarterly. Any other step, such as 5 or 7, becomes monthly,
        ' although pyramide_ages sets its own step again.
        If pas_graph = 1 Then
            pas_graph = 3
        Else
            pas_graph = 1
        End If
        ' Recomputes in full, including the act count, so the new step is applied.
        maj_ecran()

    End Sub

    ''' <summary>
    ''' Resets the form each time it is activated. It reloads the chart type and grid style from the
    ''' INI file, clears the statistic choice and act filters, selects the newest year, hides the
    ''' outputs, sets n_data to -1, and records the return form. Errors are written to the journal.
    ''' </summary>
    Public Sub factivate()
        AjouteJournal("stat activate", True)

        Try

            DebutFormActivate(Me)

            courbe.Series.Item(0).ChartType = CInt(LecIniVal("stat", "GraphType", Nothing, Nothing))
            currentAxisStyle = CInt(LecIniVal("stat", "GridStyle", Nothing, Nothing))

            mem_stat = -1
            cnom.SelectedIndex = -1
            ' Made while no statistic is selected, so a resulting maj_ecran call computes nothing.
            param.SelectedIndex = 0
            courbe.Visible = False
            tableau.Visible = False
            n_data = -1

            ' Stores the form that retour_Click returns to.
            NumFrmRetour = FrmMdi.maj_frm(Me, -1, FrmMdi.menu_vide.Name, True)

            ReDim ListeActes(0)

            FinFormActivate(Me, False)


        Catch ex As Exception
            AjouteJournal(ex.Message + vbNewLine + ex.StackTrace, True)
        End Try

    End Sub


End Class
