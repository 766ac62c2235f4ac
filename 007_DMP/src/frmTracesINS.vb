''' <summary>
''' Shows in a details ListView the identity updates from FisiINS.log, interleaved with the manual
''' lookups from FisiINS_HISTO.log. On load the columns are set up and rafraichirListe reads both
''' files. For each update it first lists the history lines dated at or before it through
''' addItemHisto, then the update itself. A single history cursor, idHistoLigneActuel, is shared by
''' the merge loop and the final loop, which appends the history lines left over. Button1 closes the
''' form.
''' </summary>
Public Class frmTracesINS
    Inherits System.Windows.Forms.Form
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds one row from a history line already split on "-". Fields 2, 3 and 4 are "label :
    ''' value" pairs, and the text after the first colon is kept. The "PRATICIEN :" prefix is
    ''' stripped from field 1. At least five fields are needed or indexing throws.
    ''' </summary>
    Private Sub addItemHisto(dateHisto As DateTime, splLignHisto As String())

        Dim item As New System.Windows.Forms.ListViewItem
        item.Text = dateHisto.ToString("Le dd/MM/yyyy à HH:mm:ss:ff")
        item.SubItems.Add("Manuel")
        Dim IPP As String = ""
        ' The split on "-" also cuts an identifier that contains a dash, so fields 6 and 7 are
        ' rejoined, e.g. "123" and "45" give "123-45". Seven fields give field 6 alone, and fewer
        ' leave it empty.
        If splLignHisto.Length >= 8 Then
            IPP = splLignHisto(6).Trim & "-" & splLignHisto(7).Trim
        ElseIf splLignHisto.Length >= 7 Then
            IPP = splLignHisto(6).Trim
        End If
        item.SubItems.Add(IPP)
        item.SubItems.Add(splLignHisto(3).Trim.Split(":")(1).Trim)  'Nom
        item.SubItems.Add(splLignHisto(4).Trim.Split(":")(1).Trim) 'Prénom
        item.SubItems.Add(splLignHisto(2).Trim.Split(":")(1).Trim) 'Sexe
        item.SubItems.Add(splLignHisto(1).Replace("PRATICIEN :", "").Trim)
        Me.ListView1.Items.Add(item)
    End Sub

    Private Sub rafraichirListe()

        Me.ListView1.Items.Clear()

        ' FileMode.Open throws if either log is missing, and the exception leaves the Load
        ' handler.
        Dim fs As IO.FileStream = IO.File.Open(Application.StartupPath & "/TLSI/FisiINS.log", IO.FileMode.Open)
        Dim result As String = Teleservices.StreamUtil.getStandardStringFromStream(fs)
        fs.Close()

        Dim fsHisto As IO.FileStream = IO.File.Open(Application.StartupPath & "/TLSI/FisiINS_HISTO.log", IO.FileMode.Open)
        Dim resulHisto As String = Teleservices.StreamUtil.getStandardStringFromStream(fsHisto)
        fsHisto.Close()

        ' The update log is one flat stream of ";" fields. A record starts at a field that parses
        ' as a date, and the rest is read at fixed offsets: i+1 time, i+2 identifier, i+4 "label :
        ' modification", and i+5 a CR-separated block of "label : value" lines.
        Dim splItem As String() = result.Split(";"c)
        Dim splLignHisto As String() = resulHisto.Split(vbCr)
        Dim idHistoLigneActuel As Integer = 0
        Dim i As Integer = 0
        Do
            splItem(i) = splItem(i).Replace(vbLf, "")
            If IsDate(splItem(i)) Then
                splItem(i) = splItem(i).Replace(vbCrLf, "")
                splItem(i) = splItem(i).Trim
                Dim dateMaj As Date = CDate(splItem(i))
                Dim strDateMaj As String = splItem(i + 1)
                Dim dateMajFull As Date
                ' Joining the date with the next field gives hundredths precision. If that fails,
                ' the date-only value from CDate is kept.
                If DateTime.TryParseExact(splItem(i) & ";" & splItem(i + 1), "dd/MM/yyyy;HH:mm:ss:ff", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dateMajFull) Then
                    dateMaj = dateMajFull
                End If
                Dim sexeP As String = ""
                Dim nomP As String = ""
                Dim prenomP As String = ""
                Dim ippP As String = ""
                Dim NomDMP As String = ""

                Dim modif As String = splItem(i + 4).Split(":")(1).Trim
                Dim lignes As String() = splItem(i + 5).Split(vbCr)
                If lignes.Length > 9 Then
                    Dim idPatSplit As String() = lignes(0).Split(":")
                    ippP = idPatSplit(idPatSplit.Length - 1).Trim
                    If Not IsNumeric(ippP) Then
                        ippP = ""
                    End If
                    Dim nomPSplitTest As String() = lignes(5).Split(":")
                    ' The detail lines are read only when the name line holds exactly one colon.
                    If nomPSplitTest.Length = 2 Then
                        nomP = lignes(5).Split(":")(1).Trim
                        prenomP = lignes(6).Split(":")(1).Trim
                        sexeP = lignes(2).Split(":")(1).Trim
                        NomDMP = lignes(9).Split(":")(1).Trim
                        If lignes.Length > 10 Then modif = lignes(10).Split(":")(1).Trim
                    End If
                End If

                Dim LigneHisto As String
                Dim splLignHistoFind As String()
                Dim dateFindHisto As Date = dateMaj
                ' The shared cursor assumes both logs are in ascending date order; lookups
                ' at or before this update are listed first, and the walk stops at the first
                ' later one.
                Do While idHistoLigneActuel < splLignHisto.Length
                    LigneHisto = splLignHisto(idHistoLigneActuel).Replace(vbCr, "").Trim
                    splLignHistoFind = LigneHisto.Split("-")
                    If DateTime.TryParseExact(splLignHistoFind(0).Trim, "dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dateFindHisto) Then
                        Dim Duree As Long = DateDiff(DateInterval.Second, dateMaj, dateFindHisto)
                        If Duree <= 0 Then
                            addItemHisto(dateFindHisto, splLignHistoFind)
                        End If
                    End If
                    idHistoLigneActuel += 1
                    ' The cursor has already moved past the first later line, so that line is
                    ' consumed before the walk stops.
                    If DateDiff(DateInterval.Second, dateMaj, dateFindHisto) > 0 Then Exit Do
                Loop

                Dim histoIPP As String = splItem(i + 2).Trim
                ' Seconds from the update to the line that stopped the walk. Over 10 s, the line
                ' is taken as unrelated and the cursor steps back so it is examined again. From 1
                ' to 10 s, it is treated as the lookup behind this update: its identifier replaces
                ' histoIPP and it gets no row of its own. For example, an update at 10:00:00 with
                ' a lookup at 10:00:04 gives 4. If no later line was found, the value is at most 0
                ' and field i+2 is kept.
                Dim durBaseAppel As Integer = CInt(DateDiff(DateInterval.Second, dateMaj, dateFindHisto))
                If (durBaseAppel > 10) Then
                    idHistoLigneActuel -= 1
                Else
                    If durBaseAppel > 0 Then
                        If splLignHistoFind.Length >= 8 Then
                            histoIPP = splLignHistoFind(6).Trim & "-" & splLignHistoFind(7).Trim
                        ElseIf splLignHistoFind.Length >= 7 Then
                            histoIPP = splLignHistoFind(6).Trim
                        End If
                    End If
                End If


                Dim item As New System.Windows.Forms.ListViewItem
                item.Text = dateMaj.ToString("Le dd/MM/yyyy à HH:mm:ss:ff")
                item.SubItems.Add(NomDMP)
                item.SubItems.Add(histoIPP)
                item.SubItems.Add(nomP)
                item.SubItems.Add(prenomP)
                item.SubItems.Add(sexeP)
                item.SubItems.Add(modif)
                Me.ListView1.Items.Add(item)
            End If
            i += 1

        Loop Until i = splItem.Length

        ' Lists the history lines after the last update. Lines whose first field isn't a timestamp
        ' are skipped.
        For i = idHistoLigneActuel To splLignHisto.Length - 1
            Dim histoLigneDate As Date
            Dim LigneHisto As String = splLignHisto(i).Replace(vbCr, "").Trim
            Dim splLignHistoFind As String() = LigneHisto.Split("-")
            If DateTime.TryParseExact(splLignHistoFind(0).Trim, "dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, histoLigneDate) Then
                addItemHisto(histoLigneDate, splLignHistoFind)
            End If
        Next

        Me.ListView1.Update()
        Me.Refresh()


    End Sub


    Private Sub ListeDerniersPatientsDMP_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Clear also removes columns, so headers don't pile up if the handler runs again.
        Me.ListView1.Clear()
        Me.ListView1.Font = New Drawing.Font("Arial", 12, FontStyle.Regular)
        Me.ListView1.Columns.Add("Date", 120, HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Modalité d'appel", 120, HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Modification", 120, HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Nom Patient", 120, HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Prenom Patient", 120, HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("INS Patient", 120, HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Utilisateur Responsable", 120, HorizontalAlignment.Left)
        Me.ListView1.View = View.Details

        rafraichirListe()

    End Sub

End Class
