' Shows a history of patient identity changes in one list, merged from two logs in the TLSI folder
' under the patient software directory. One log is automatic and parsed by field position; the
' other is a manual history parsed line by line. Load builds the seven columns, then calls
' rafraichirListe, which clears the list, adds one row per change recognised in either log and
' sorts the rows newest first. Both parsers write the date cell with the "Le dd/MM/yyyy à
' HH:mm:ss:ff" pattern that ListViewItemComparer parses back, so the two must stay in step. Option
' Compare Text makes the = and <> string tests below case-insensitive, including the REQUETE check
' and the RPPS prefix match.
Option Compare Text
Imports System.IO
Imports Structures_publiques_services

Public Class frmTracesINS

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds one row from a manual log line already split on ';'. Cells are added in this order:
    ''' date, the fixed mode "Manuel", the change, the identifier from field 2, the name from field
    ''' 3, the first name from field 4 when present, then the practitioner. When field 4 has no ':'
    ''' its cell is skipped, and the practitioner lands one column earlier.
    ''' </summary>
    Private Sub addItemHisto(ByVal dateHisto As DateTime, ByVal splLignHisto As String())
        Dim newItem As New ListViewItem()
        newItem.Text = dateHisto.ToString("Le dd/MM/yyyy à HH:mm:ss:ff")
        newItem.SubItems.Add("Manuel")

        Dim ilModifHistoLigne As String = ""
        ' Eight or more fields give "type-value" from fields 6 and 7, exactly seven give the type
        ' alone, and fewer leave the cell empty.
        If splLignHisto.Length >= 8 Then
            'splLignHisto(6) : type d'identité
            'splLignHisto(7) : valeur
            ilModifHistoLigne = splLignHisto(6).Trim() + "-" + splLignHisto(7).Trim()
        ElseIf splLignHisto.Length >= 7 Then
            ilModifHistoLigne = splLignHisto(6).Trim()
        End If
        newItem.SubItems.Add(ilModifHistoLigne)
        ' Keeps the text between the first and second ':' of field 2, so the field must contain a
        ' ':' or indexing the split throws.
        Dim ilNIR As String = splLignHisto(2).Trim().Split(":")(1).Trim
        Dim pos As Short = 3

        newItem.SubItems.Add(ilNIR.Trim)
        Dim nom As String = splLignHisto(pos).Trim
        ' The name is accepted with or without a "label :" prefix.
        If nom.Contains(":") Then
            newItem.SubItems.Add(splLignHisto(pos).Trim().Split(":")(1).Trim())
        Else
            newItem.SubItems.Add(nom)
        End If
        ' A length of at least 5 guarantees that field 4 exists.
        If splLignHisto.Length >= (2 + pos) Then
            If splLignHisto(pos + 1).Contains(":") Then

                newItem.SubItems.Add(splLignHisto(pos + 1).Trim().Split(":")(1).Trim())
            End If
        End If
        ' Strips the label to leave the RPPS for the lookup; the caller sees this change too,
        ' since the array itself is shared with it.
        splLignHisto(1) = splLignHisto(1).Replace("PRATICIEN :", "").Trim
        newItem.SubItems.Add(getNomPraticien(splLignHisto(1)))
        ListView1.Items.Add(newItem)

    End Sub

    ''' <summary>
    ''' Turns an RPPS into "nom prenom" by scanning the practitioner list in order and taking the
    ''' first whose rppsPs begins with the given text, so "123" matches "12345". An empty RPPS, or
    ''' one with no match, is returned unchanged as the display value.
    ''' </summary>
    Function getNomPraticien(rpps As String) As String
        Dim listeTotalePraticiens As List(Of structures_publiques_generales.infoPraticien) = Structures_publiques_services.teleservices_librairie.getListePraticiens()
        Dim infosPraticens As New structures_publiques_generales.infoPraticien
        Dim praticienTrouve As Boolean = False
        If rpps.Length > 0 Then
            For p As Integer = 0 To listeTotalePraticiens.Count - 1
                If Strings.Left(listeTotalePraticiens(p).rppsPs, rpps.Length) = rpps Then
                    infosPraticens = listeTotalePraticiens(p)
                    praticienTrouve = True
                    Exit For
                End If
            Next
        End If
        If Not praticienTrouve Then
            Return rpps
        End If
        Return infosPraticens.nomPs + " " + infosPraticens.prenomPs
    End Function

    Private Sub rafraichirListe()
        ListView1.Items.Clear()
        Dim contenuFichier As String = ""
        ' Each log is read whole when it exists; a missing file leaves its content empty.
        If System.IO.File.Exists(teleservices_dossier_patient.getBasePatientSoftwareDirectory() + "/TLSI/FisiINS.log") Then
            Dim fs As FileStream = File.Open(teleservices_dossier_patient.getBasePatientSoftwareDirectory() + "/TLSI/FisiINS.log", FileMode.Open)
            contenuFichier = StreamUtil.getStandardStringFromStream(fs)
            fs.Close()
        End If
        Dim contenuFichierHIsto As String = ""
        If System.IO.File.Exists(teleservices_dossier_patient.getBasePatientSoftwareDirectory() + "/TLSI/FisiINS_HISTO.log") Then
            Dim fs As FileStream = File.Open(teleservices_dossier_patient.getBasePatientSoftwareDirectory() + "/TLSI/FisiINS_HISTO.log", FileMode.Open)
            contenuFichierHIsto = StreamUtil.getStandardStringFromStream(fs)
            fs.Close()
        End If
        ' The automatic log is one ';'-separated stream read by position. From a date field at i:
        ' i+1 is the time, i+3 and i+4 are the change, i+5 is the practitioner, i+6 is the patient
        ' identifier, i+7 is the call mode and i+8 is a block. The requests the service logs in the
        ' same file (date;time;REQUETE;..., then their result's lines) are no changes: skipped.
        Dim lignesFichier As String() = contenuFichier.Split(";")
        Dim lignesFichierHisto As String() = contenuFichierHIsto.Split(vbNewLine)
        Dim i As Integer = 0
        ' Drops line feeds in the first field so that a leading newline does not hide the date
        ' from IsDate.
        lignesFichier(0) = lignesFichier(0).Replace(vbLf, "")
        Dim ligne As String = lignesFichier(0)
        While True
            ' A field is a record start only if it reads as a date and the field two places on is
            ' not REQUETE; anything else falls to the one-step advance below.
            If IsDate(ligne) AndAlso lignesFichier(i + 2) <> "REQUETE" Then
                Dim dateHisto As Date = ligne ' datee et heure traces fichier
                Dim datPeration As String = lignesFichier(i + 1)
                Dim newDate As DateTime = Nothing
                ' Date and time are re-joined with the ';' the split removed and parsed together
                ' as dd/MM/yyyy;HH:mm:ss:ff. If that fails, the row keeps the date alone, at
                ' midnight, from the implicit conversion above.
                If DateTime.TryParseExact(ligne + ";" + lignesFichier(i + 1), "dd/MM/yyyy;HH:mm:ss:ff", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, newDate) Then
                    dateHisto = newDate
                End If

                Dim nom As String = ""
                Dim prenom As String = ""
                Dim matricule As String = ""
                ' A record needs fields up to i+7, so a truncated last record ends the scan
                ' without adding a row.
                If (i + 7) >= lignesFichier.Length Then
                    Exit While
                End If
                ' Fields i+7 and i+5 have the form "label : value"; the text between the first and
                ' second ':' is kept.
                Dim ilModif As String = lignesFichier(i + 7).Split(":")(1).Trim 'type d'opération
                Dim ilRPPS As String = lignesFichier(i + 5).Split(":")(1).Trim 'praticien

                Dim modifLbl = lignesFichier(i + 3).Trim + ";" + lignesFichier(i + 4).Trim

                ' Field i+8 is split into lines. With more than seven lines it is the block
                ' holding the original identity, and the next record starts at i+9. Otherwise it
                ' is taken to be the next record's date, so the scan resumes on it at i+8 and the
                ' identity comes from the patient base instead.
                If (i + 8) < lignesFichier.Length Then
                    Dim ligneFichier As String = lignesFichier(i + 8)
                    Dim lignfichFormatte As String() = ligneFichier.Split(vbNewLine)
                    If lignfichFormatte.Length > 7 Then
                        Dim parnt1 As String() = lignfichFormatte(1).Split(":")
                        Dim firstParnt As String = parnt1(parnt1.Length - 1).Trim()
                        If (IsNumeric(firstParnt)) Then

                        End If
                        If lignfichFormatte(4).Split(":").Length = 2 Then
                            nom = lignfichFormatte(4).Split(":")(1).Trim
                            prenom = lignfichFormatte(5).Split(":")(1).Trim
                            matricule = lignfichFormatte(3).Split(":")(1).Trim 'nom,prénom,matricule originel


                        End If
                        If (i + 9) < lignesFichier.Length Then
                            ligne = lignesFichier(i + 9).Replace(vbLf, "").Replace(vbCr, "")
                        End If
                        i = (i + 9)
                    Else
                        Dim lastIdent As String = lignesFichier(i + 6).Split(":")(1).Trim
                        ' CInt requires the identifier after the ':' in field i+6 to be numeric.
                        ' The birth name is preferred, falling back to the usual name when it is
                        ' empty; the matricule stays empty in this branch.
                        Dim infosPat As structures_publiques_cartevitale.donnpatass = teleservices_librairie.getInfosPatientBaseIdent(CInt(lastIdent))
                        'set  l'identité originelle du patient
                        If Not infosPat Is Nothing Then
                            nom = infosPat.nomNaissance
                            If nom.Length = 0 Then
                                nom = infosPat.nom
                            End If
                            prenom = infosPat.prenom
                        End If

                        ligne = lignesFichier(i + 8).Replace(vbLf, "").Replace(vbCr, "")
                        i = (i + 8)
                    End If
                Else
                    ' There is no field after i+7, so the row is still added and then i past the
                    ' end stops the loop.
                    i = lignesFichier.Length
                End If

                Dim newItem As New ListViewItem()
                newItem.Text = dateHisto.ToString("Le dd/MM/yyyy à HH:mm:ss:ff")
                newItem.SubItems.Add(ilModif)
                newItem.SubItems.Add(modifLbl)
                newItem.SubItems.Add(nom)
                newItem.SubItems.Add(prenom)
                newItem.SubItems.Add(matricule)
                newItem.SubItems.Add(getNomPraticien(ilRPPS))
                ListView1.Items.Add(newItem)

            Else
                ' Not a record start, so the scan steps one field. A field can end with the last
                ' lines of a block followed by the next date, so only the text after its last line
                ' feed is tested.
                i = i + 1
                If (i >= (lignesFichier.Length - 5)) Then
                    Exit While
                End If
                ligne = lignesFichier(i).Split(ControlChars.Lf).Last().Replace(vbCr, "")
            End If
            ' Stops once fewer than six fields remain from i, since a record start reads i+2
            ' before the i+7 check.
            If i >= (lignesFichier.Length - 5) Then
                Exit While
            End If
        End While

        ' Manual log: one entry per line, kept only when its first ';' field parses exactly as
        ' dd/MM/yyyy HH:mm:ss, so headers and blank lines are skipped. Removing CR and trimming
        ' clears any line-break residue left by the split.
        For j As Integer = 0 To lignesFichierHisto.Length - 1
            Dim ligneLog As String = lignesFichierHisto(j).Replace(vbCr, "").Trim
            Dim laLigneSplt As String() = ligneLog.Split(";")
            Dim elbDate As DateTime
            If DateTime.TryParseExact(laLigneSplt(0).Trim, "dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, elbDate) Then
                addItemHisto(elbDate, laLigneSplt)
            End If
        Next


        ListView1.Update()
        ' Sorts on the date cell through the comparer below, newest first.
        ListView1.ListViewItemSorter = New ListViewItemComparer(0)
        ListView1.Sort()

        Me.Refresh()
    End Sub

    Private Sub ListeDerniersPatientsDMP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clear removes columns as well as items, so the seven columns are rebuilt before any rows
        ' are added.
        ListView1.Clear()

        ListView1.Font = New Font("Arial", 12, FontStyle.Regular)

        ListView1.Columns.Add("Date", 120, HorizontalAlignment.Left)
        ListView1.Columns.Add("Modalité d'appel", 120, HorizontalAlignment.Left)
        ListView1.Columns.Add("Modification", 120, HorizontalAlignment.Left)
        ListView1.Columns.Add("Nom de Naissance", 120, HorizontalAlignment.Left)
        ListView1.Columns.Add("1er Prenom de Naissance", 120, HorizontalAlignment.Left)
        ListView1.Columns.Add("Matricule INS", 120, HorizontalAlignment.Left)
        ListView1.Columns.Add("Utilisateur Responsable", 120, HorizontalAlignment.Left)
        ListView1.View = View.Details

        ' Disable automatic sorting.
        ListView1.Sorting = Windows.Forms.SortOrder.None
        ' Rows are loaded only after the columns exist.
        rafraichirListe()
    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick

    End Sub

    ''' <summary>
    ''' Orders ListView rows by parsing the date text of one column back into a DateTime.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        Private col As Integer
        Public Sub New()
            col = 0
        End Sub
        Public Sub New(ByVal column As Integer)
            col = column
        End Sub

        ''' <summary>
        ''' Removing "Le " and "à " turns "Le dd/MM/yyyy à HH:mm:ss:ff" into "dd/MM/yyyy
        ''' HH:mm:ss:ff" for an exact invariant parse. Unparseable text yields Nothing, that is
        ''' DateTime.MinValue.
        ''' </summary>
        Public Function getDateFromText(ByVal d As String) As DateTime
            d = d.Replace("Le ", "")
            d = d.Replace("à ", "")

            Dim newDate As DateTime = Nothing
            If Not DateTime.TryParseExact(d, "dd/MM/yyyy HH:mm:ss:ff", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, newDate) Then
                Return Nothing
            End If
            Return newDate
        End Function

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            ' Returns 1 when x is earlier and -1 otherwise, giving newest first. Equal dates also
            ' yield -1, never 0, and rows with unreadable dates sort last as MinValue.
            Return IIf(DateTime.Compare(getDateFromText(CType(x, ListViewItem).SubItems(col).Text), getDateFromText(CType(y, ListViewItem).SubItems(col).Text)) < 0, 1, -1)
        End Function
    End Class
End Class
