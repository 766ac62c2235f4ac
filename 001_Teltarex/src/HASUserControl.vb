' Implements a multi-criteria patient search panel. Each criterion category has a combo box
' CnomHas(i), where typing runs a lookup, and a list LNomHas(i) that holds the chosen values.
' RechercheHas runs the search over every patient record, and RechercheHasNumPatient runs it for a
' single patient number. Both hand each record to affichePatientHAS, which turns the lists into a
' criteria table and filters by pathology, consultation date, age, reason, prescriptions and
' adverse effects, using checkPresc and CompareValeur. The callers' loops depend on
' affichePatientHAS advancing the recordset. Under Option Compare Text, string = and <> ignore
' case.
Option Compare Text
Option Strict Off
Option Explicit On
Imports DAO
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class HASUserControl
	
    ''' <summary>
    ''' Indexes shared by the control arrays CnomHas and LNomHas and by the first dimension of the
    ''' criteria table t built in affichePatientHAS. The Select Case blocks dispatch on these
    ''' values, so each one must match a control's position in the arrays.
    ''' </summary>
    Const iduv As Short = 0
    Const idspecialite As Short = 1
    Const idsubstance As Short = 2
    Const idatc As Short = 3
    Const idMotif As Short = 4
    Const idPatho As Short = 5
    Const idEffetIndesirable As Short = 6
    ''' <summary>
    ''' Cancellation flag that RechercheHas reads after each patient, once Application.DoEvents has
    ''' let other handlers run. When it is True the loop stops and the report is cleared. Nothing in
    ''' this class sets it back to False.
    ''' </summary>
    Public FlgAnnule As Boolean = False

    ''' <summary>
    ''' Sends the report text to the printer in TexteHas's font face at size 8. EndDoc then closes
    ''' the print job.
    ''' </summary>
    Sub imprime()
		
		' The face is copied from the text box so that the columns padded by the search keep the
		' same font on paper as on screen.
		basImprimante.Printer.Font = VB6.FontChangeName(basImprimante.Printer.Font, TexteHas.Font.Name)
		basImprimante.Printer.Font = VB6.FontChangeSize(basImprimante.Printer.Font, 8)
		basImprimante.Printer.Print(TexteHas.Text)
		basImprimante.Printer.EndDoc()
		
	End Sub
	
    ''' <summary>
    ''' Lays out the controls and sets whether the patient filters can be edited. Each result list
    ''' is placed 100 twips below its combo and stretched to 100 twips above the parent's bottom
    ''' edge. TexteHas is placed the same way under FOrdonnance. Positions go from pixels to twips
    ''' and back so that the 100 margin is in twips. When pourPatientDefini is True, the age bounds
    ''' and sex boxes are disabled.
    ''' </summary>
    Public Sub initControle(ByVal pourPatientDefini As Boolean)

        Dim i As Short
        For i = 0 To LNomHas.Count() - 1
            With LNomHas(i)
                .Top = Teleservices.ImprimanteUtil._TwipsToPixelsY(Teleservices.ImprimanteUtil._PixelsToTwipsY(CnomHas(i).Top) + Teleservices.ImprimanteUtil._PixelsToTwipsY(CnomHas(i).Height) + 100)
                .Height = Teleservices.ImprimanteUtil._TwipsToPixelsY(Teleservices.ImprimanteUtil._PixelsToTwipsY(.Parent.Height) - Teleservices.ImprimanteUtil._PixelsToTwipsY(.Top) - 100)
            End With
        Next i
        With TexteHas
            .Top = Teleservices.ImprimanteUtil._TwipsToPixelsY(Teleservices.ImprimanteUtil._PixelsToTwipsY(FOrdonnance.Top) + Teleservices.ImprimanteUtil._PixelsToTwipsY(FOrdonnance.Height) + 100)
            .Height = Teleservices.ImprimanteUtil._TwipsToPixelsY(Teleservices.ImprimanteUtil._PixelsToTwipsY(.Parent.Height) - Teleservices.ImprimanteUtil._PixelsToTwipsY(.Top) - 100)
        End With
        If pourPatientDefini Then
            _TAge_0.Enabled = False
            _TAge_1.Enabled = False
            _osexe_0.Enabled = False
            _osexe_1.Enabled = False
        Else
            _TAge_0.Enabled = True
            _TAge_1.Enabled = True
            _osexe_0.Enabled = True
            _osexe_1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Delete removes the selected item and keeps the selection at the same position, moved back
    ''' onto the last item if the removed one was last. Example: with 3 items and index 2 selected,
    ''' Count becomes 2 after removal, so i becomes 1. Emptying the list gives i = -1, which clears
    ''' the selection. Nothing happens when no item is selected.
    ''' </summary>
    Private Sub lnomHas_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles LNomHas.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = LNomHas.GetIndex(eventSender)
        Dim i As Short
        With LNomHas(Index)
            i = .SelectedIndex
            If i > -1 And KeyCode = Keys.Delete Then
                .Items.RemoveAt(i)
                If i > .Items.Count - 1 Then
                    i = .Items.Count - 1
                End If
                .SelectedIndex = i
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies the matching combo's current choice, text and item data, into the list. Does nothing
    ''' when the combo has no selection. CnomHas_KeyUp also calls this on Return with a synthetic
    ''' left-button event, which reaches the same code.
    ''' </summary>
    Private Sub lnomHas_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles LNomHas.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = Control.ModifierKeys \ &H10000
        Dim x As Single = Teleservices.ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim y As Single = Teleservices.ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        Dim Index As Short = LNomHas.GetIndex(eventSender)
        If CnomHas(Index).SelectedIndex > -1 Then
            Dim i As Short
            Dim u$
            Dim d As Integer

            With LNomHas(Index)
                Try
                    d = CInt(VB6.GetItemData(CnomHas(Index), CnomHas(Index).SelectedIndex))
                    u$ = VB6.GetItemString(CnomHas(Index), CnomHas(Index).SelectedIndex)
                    i = .SelectedIndex
                    ' With no selection in the list, Count is used as the insertion index, so the
                    ' item is appended. Otherwise it goes in front of the selected item.
                    If i = -1 Then
                        i = .Items.Count
                    End If
                    .Items.Insert(i, New VB6.ListBoxItem(u$, d))
                    .SelectedIndex = i
                    ' The new item becomes the selection before the list goes through
                    ' EffaceDoubleDansList. The combo's selection is then cleared, and any
                    ' exception in these steps is swallowed.
                    BasCommun.EffaceDoubleDansList(LNomHas(Index))
                    CnomHas(Index).SelectedIndex = -1
                Catch ex As System.Exception

                End Try
            End With
        End If
    End Sub

    ''' <summary>
    ''' Keyboard handling for the criterion combos. Typing refreshes the combo's items through the
    ''' search routine for its category. Return adds the current choice to the list, and Delete
    ''' empties the items. Key code 39 (Keys.Right) moves focus with a Tab. While
    ''' FlgRechercheEnCours is set, both the search and Return are skipped.
    ''' </summary>
    Private Sub CnomHas_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CnomHas.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = CnomHas.GetIndex(eventSender)
        Dim OldCursor As Cursor
        With CnomHas(Index)
            Select Case KeyCode
                Case Keys.F5
                    'F5

                Case Keys.Delete
                    .Items.Clear()

                Case 39
                    System.Windows.Forms.SendKeys.Send("{tab}")
                Case Keys.Return
                    If Not FlgRechercheEnCours Then
                        ' Passes the list itself as sender so that LNomHas.GetIndex in the mouse
                        ' handler resolves to the same Index. The zero coordinates play no part in
                        ' the copy.
                        LNomHas_MouseUp(LNomHas(Index), New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, 0, 0, 0))
                        CnomHas(Index).Focus()
                    End If
                Case Keys.Delete
                    .Text = ""
                ' Key codes 48 to 98 include the digit and letter keys, and 8 is Backspace.
                ' SRecherche and FlgNewRecherche are updated even when a search is already
                ' running.
                Case 48 To 98, 8
                    SRecherche = .Text
                    FlgNewRecherche = True
                    If Not FlgRechercheEnCours Then
                        OldCursor = Me.Cursor
                        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                        ' Set before dispatching so that any KeyUp handled meanwhile skips the
                        ' lookup. It is cleared only after the colour and cursor are restored.
                        FlgRechercheEnCours = True
                        Select Case Index
                            Case idUv
                                'UV
                                RechercheUv((SRecherche), CnomHas(Index))
                            Case idSpecialite
                                'med
                                RechercheMedicament((SRecherche), CnomHas(Index), 2, False)
                            Case idSubstance
                                'Subst
                                RechercheSubstance((SRecherche), CnomHas(Index))
                            Case idatc
                                'Classe
                                RechercheClasseAtc(SRecherche, CnomHas(Index))
                            Case idMotif
                                'motif de consultation
                                RechercheMotif(SRecherche, CnomHas(Index))
                            Case idPatho
                                'Pathologie
                                RecherchePathologie(SRecherche, CnomHas(Index))
                            Case idEffetIndesirable
                                'Effet indesirable
                                interface_vidal.RechercheEffetsIndesirable(SRecherche, CnomHas(Index))
                            Case Else
                                Call Teleservices.fonctionsCommunes.StopDev("")
                        End Select
                        ' The text turns red (OLE colour &HFF) when the lookup left no items, and
                        ' black (0) otherwise.
                        If .Items.Count = 0 Then
                            .ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                        Else
                            .ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        End If
                        Me.Cursor = OldCursor
                        FlgRechercheEnCours = False
                    End If

            End Select
        End With
    End Sub
    ''' <summary>
    ''' Tells whether Valeur is among the entries in row Index1 of t. Column 0 of that row holds the
    ''' count, and the entries sit in columns 1 to count. Index is both the loop variable and a
    ''' ByRef output: Exit For leaves it on the matching column, and a full loop ends at count + 1.
    ''' So Index &lt;= count means found, and the caller gets the 1-based position. Example: count 3
    ''' with a match at column 2 returns True with Index 2; no match returns False with Index 4. A
    ''' count of 0 gives False.
    ''' </summary>
    Public Function CompareValeur(ByRef t As Object(,), ByRef Index1 As Short, ByRef Valeur As Object, Optional ByRef Index As Short = 0, Optional ByRef FlgSurMemeLongueur As Boolean = False) As Boolean
        Const NbMaxi As Short = 999
        With Index
            CompareValeur = False
            For Index = 1 To CShort(Val(t(Index1, 0)))
                ' With FlgSurMemeLongueur, an entry matches when Valeur begins with it, so entry
                ' "AB" matches "AB12". When Valeur is shorter than the entry, the test falls
                ' through to the accent-free comparison. Both string comparisons ignore case under
                ' Option Compare Text.
                If FlgSurMemeLongueur And Len(Valeur) >= Len(t(Index1, Index)) Then
                    If t(Index1, Index) = Strings.Left(CStr(Valeur), Len(t(Index1, Index))) Then Exit For
                ElseIf VarType(Valeur) = VariantType.String Then
                    'comparaison sans accent
                    If Teleservices.interface_generale.SupprimeTousLesAccents(CStr(t(Index1, Index))) = Teleservices.interface_generale.SupprimeTousLesAccents(CStr(Valeur)) Then Exit For
                Else
                    If t(Index1, Index) = Valeur Then Exit For
                End If
            Next Index
            CompareValeur = CBool(Index <= t(Index1, 0))
        End With
    End Function
    ''' <summary>
    ''' Appends to s1 the prescriptions of patient r1 that meet the drug criteria in t, limited to
    ''' consultation r2 when one is given. Each stored text is decompressed and decoded by
    ''' DecompOrdo into ordo. Each drug is then checked against the Substance, Unité de vente,
    ''' Spécialité and Classe ATC rows of t. ii receives CompareValeur's 1-based match position.
    ''' When list is passed, each prescription written also adds a (nom, date) DictionaryEntry.
    ''' </summary>
    Public Sub checkPresc(ByRef t As Object, ByRef s1 As String, ByRef ii As Short, ByRef r1 As Recordset, Optional ByRef r2 As Recordset = Nothing, Optional ByRef list As ArrayList = Nothing)

        Dim i As Integer
        Dim ordo As TypeOrdonnance = Nothing
        Dim FlgPrescriptioNonTrouve As Boolean

        Dim r As Recordset
        ' With r2, num_consult narrows the query to the prescriptions of that one consultation.
        ' Without it, all of the patient's prescriptions of the Prescription class are read.
        If Not r2 Is Nothing Then
            r = SqlSelect(db_docu, "docu_data", "num_patient = " & CStr(r1.Fields("num").Value) & " and num_consult =" & CStr(r2.Fields("num").Value) & " and classe = " & TypeDocument.Prescription, "", "num,date,nom,texte", "", "", 0, False)
        Else
            r = SqlSelect(db_docu, "docu_data", "num_patient = " & CStr(r1.Fields("num").Value) & " and classe = " & TypeDocument.Prescription, "", "num,date,nom,texte", "", "", 0, False)
        End If

        If r IsNot Nothing Then
            For i = 0 To r.RecordCount - 1
                Dim ch As String = ""
                Dim c As String = DeCompresseChaine(r.Fields("texte").Value)
                ' DecompOrdo receives the same patient variable that affichePatientHAS loads
                ' through InitPatientOrdo.
                DecompOrdo(c, ordo, patient)

                For j As Short = 0 To ordo.NbMedicament - 1
                    interface_vidal.MajUvDansMedicament(ordo.Medicament(j), 0)
                    interface_vidal.MajSpecialiteDansMedicament(ordo.Medicament(j), 0)

                    Dim s As String = ""
                    ' The flag stays True only when all four drug-criteria rows are empty. In that
                    ' case the drug passes with no detail line, and the " " appended below still
                    ' makes ch non-empty, so the prescription header is written. When some row has
                    ' entries but none match, s stays empty and the drug adds nothing.
                    FlgPrescriptioNonTrouve = True
                    With ordo.Medicament(j)

                        If t(idSubstance, 0) > 0 Then
                            FlgPrescriptioNonTrouve = False
                            For k As Short = 0 To .NbSubstanceActive - 1
                                If CompareValeur(t, idSubstance, .SubstanceActive(k).CodeClasse) Then
                                    s = s + Space(9) + ChaineCadreGauche("Substance", 25, ".", 0, 1) + .SubstanceActive(k).LibelleClasse + " ( " + .LibellePublicMed + .Posologie.LibellePosologie + " )" + CrLf
                                End If
                            Next
                        End If
                        If t(idUv, 0) > 0 Then
                            FlgPrescriptioNonTrouve = False
                            If CompareValeur(t, idUv, .NumUv) Then
                                s = s + Space(9) + ChaineCadreGauche("Unité de vente:", 25, ".", 0, 1) + .LibellePublicMed + " ( " + .LibellePublicMed + .Posologie.LibellePosologie + " )" + CrLf
                            End If
                        End If
                        If t(idSpecialite, 0) > 0 Then
                            FlgPrescriptioNonTrouve = False
                            ' CompareValeur leaves ii on the 1-based match position, so ii - 1 is
                            ' the list index used to read the chosen speciality's label.
                            If CompareValeur(t, idSpecialite, .CodeSpecialiteGlobal, ii) Then s = s + Space(9) + ChaineCadreGauche("Spécialité:", 25, ".", 0, 1) + VB6.GetItemString(LNomHas(idSpecialite), ii - 1) + " ( " + .LibellePublicMed + .Posologie.LibellePosologie + " )" + CrLf
                        End If
                        If t(idatc, 0) > 0 Then
                            FlgPrescriptioNonTrouve = False
                            ' The final True turns on prefix matching, so a drug whose ATC code
                            ' begins with a listed code matches. ii - 1 again picks that entry's
                            ' label from the list.
                            If CompareValeur(t, idatc, .CodeClasseATC, ii, True) Then s = s + Space(9) + ChaineCadreGauche("Classe ATC:", 25, ".", 0, 1) + VB6.GetItemString(LNomHas(idatc), ii - 1) + " ( " + .LibellePublicMed + .Posologie.LibellePosologie + " )" + CrLf
                        End If
                        If FlgPrescriptioNonTrouve Or s <> "" Then
                            ch = ch & s & " "
                        End If
                    End With
                Next
                ' A prescription is written only when at least one of its drugs contributed to ch.
                ' FlgDev adds the record number.
                If ch <> "" Then
                    s1 = s1 & Space(6) & "Ordonnance du " & ChaineCadreGauche(CStr(r.Fields("date").Value), 10, " ", 0, 0) & " " + r.Fields("nom").Value
                    If Teleservices.fonctionsCommunes.FlgDev Then
                        s1 = s1 & "   N° " & CStr(r.Fields("num").Value)
                    End If
                    s1 = s1 & vbNewLine
                    s1 = s1 & ch
                    If list IsNot Nothing Then
                        list.Add(New System.Collections.DictionaryEntry(r.Fields("nom").Value, r.Fields("date").Value))
                    End If
                End If
                ' The recordset is moved by hand because the loop runs on RecordCount, not on EOF.
                r.MoveNext()
                FlgPrescriptioNonTrouve = False
            Next
            r.Close()
        End If

    End Sub

    ''' <summary>
    ''' Runs the search over all patient records and writes the report to TexteHas. An empty start
    ''' date becomes DateTime.MinValue and an empty end date DateTime.MaxValue. Missing age bounds
    ''' become 0 and 200, and a sex choice becomes an SQL condition. Errors during the loop show a
    ''' cancellation message in place of a report.
    ''' </summary>
    Public Sub RechercheHas()

        Dim i As Integer
        Dim dateDebut As DateTime
        Dim dateFin As DateTime
        Dim r As Recordset
        Dim OldSexe As Short
        Dim age(1) As Short
        Dim patient As TypePatient = Nothing
        Dim sTitre, st, s, s2 As String
        Dim sCondSQL As String = ""

        TexteHas.Text = ""
        Dim OldCursor As Cursor = Me.Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' Non-empty text that IsDate cannot read is refused. Empty boxes are allowed and mean an
        ' open bound.
        If (_tdate_10.Text <> "" And Not IsDate(_tdate_10.Text)) Or (_tdate_11.Text <> "" And Not IsDate(_tdate_11.Text)) Then
            MsgBox("Veuillez saisir une date valide")
            Me.Cursor = OldCursor
            Exit Sub
        End If
        If _tdate_10.Text <> "" Then
            dateDebut = CDate(_tdate_10.Text)
        Else
            ' Nothing assigned to a DateTime gives DateTime.MinValue. When both bounds are open,
            ' affichePatientHAS adds no date clause.
            dateDebut = Nothing
        End If
        If _tdate_11.Text <> "" Then
            dateFin = CDate(_tdate_11.Text)
        Else
            dateFin = Date.MaxValue
        End If

        sTitre = "TELTAREX" & Space(25) & VB6.Format(Now, "dd/mm/yyyy hh:mm:ss") & vbNewLine
        sTitre = sTitre & "Recherche Multicritère" & vbNewLine
        sTitre = sTitre & "   Date de début : " & VB6.Format(dateDebut, "dd/mm/yyyy") & "   Date de fin: " & VB6.Format(dateFin, "dd/mm/yyyy") & vbNewLine
        If _TAge_0.Text <> "" Then
            age(0) = CShort(Val(_TAge_0.Text))
            sTitre = sTitre & "   Age Min.: " & CStr(age(0)) & " an" & "    "
        End If

        ' 200 is the upper bound used when no maximum is typed. The lower bound keeps the array's
        ' default of 0 when left empty.
        age(1) = 200
        If _TAge_1.Text <> "" Then
            age(1) = CShort(Val(_TAge_1.Text))
            sTitre = sTitre & "   Age Max.: " & CStr(age(1)) & " an"
        End If
        sTitre = sTitre & vbNewLine
        ' -1 means no sex filter. When both boxes are checked, the second assignment wins, so the
        ' filter becomes female.
        OldSexe = -1
        If _osexe_0.CheckState Then
            OldSexe = 0
            sTitre = sTitre & "   Sexe: Masculin" & vbNewLine
        End If
        If _osexe_1.CheckState Then
            OldSexe = 1
            sTitre = sTitre & "   Sexe: Féminin" & vbNewLine
        End If

        ' Codes 1 and 4 are the ones affichePatientHAS prints as M. The condition starts with AND
        ' so it can follow the nom test in the query.
        If OldSexe = 0 Then
            sCondSQL = sCondSQL & "AND (sexe = 1 OR sexe = 4) "
        ElseIf OldSexe = 1 Then
            sCondSQL = sCondSQL & "AND (sexe = 2 OR sexe = 3 OR sexe = 5) "
        End If
        ' The date span is checked only when no sex filter was added. Subtracting the dates gives
        ' a TimeSpan, read late-bound through Object. A negative span is refused. A span over 365
        ' days is also refused unless the end is open: a 400-day span with a typed end date is
        ' refused, while an empty end (MaxValue) passes.
        If sCondSQL = "" Then
            Dim ecart As Object = dateFin - dateDebut
            If ecart.totaldays < 0 Then
                MsgBox("Veuillez saisir une date de fin ultérieure à la date de début")
                Me.Cursor = OldCursor
                Exit Sub
            ElseIf ecart.TotalDays > 365 And dateFin < DateTime.MaxValue Then
                MsgBox("L'écart entre la date de début et la date de fin ne doit pas dépasser 1 an")
                Me.Cursor = OldCursor
                Exit Sub
            ElseIf dateDebut = DateTime.MinValue And dateFin = DateTime.MaxValue And sCondSQL = "" Then

            End If
        End If

        s2 = ""
        Try
            ' Patients whose nom is '-' are left out of the search.
            r = SqlSelect(db_pat, "patient_data", "nom <> '-' " & sCondSQL, "", "nom,prenom,num,sexe,date_nais", "", "", 0, False)
            For i = 0 To r.RecordCount - 1
                If r.EOF Then Exit For
                With TexteHas
                    .Font = VB6.FontChangeName(.Font, BasSysteme.Parametres.Ecran.NamePoliceChasseFixe)
                    .Font = VB6.FontChangeSize(.Font, 8)
                    .Font = VB6.FontChangeBold(.Font, False)
                    ' Progress is i / RecordCount * 100, truncated and padded to two digits.
                    ' Patient 5 of 40 shows 12/100%, and the first patient shows 00/100%.
                    .Text = sTitre & vbCrLf & "RECHERCHE EN COURS : " & Int(i / r.RecordCount * 100).ToString().PadLeft(2, "0"c) & "/100%"
                End With

                st = "" : s = ""
                ' st receives this patient's report lines and s receives the criteria titles.
                ' affichePatientHAS ends with MoveNext, which is what advances r; the EOF test
                ' above stops the loop if the count and the cursor disagree.
                Call affichePatientHAS(r, s, st, dateDebut, dateFin, age)
                If st.Length > 0 Then
                    s2 = s2 & vbCrLf & st
                End If
                ' Lets pending UI messages run so that a cancel can set FlgAnnule between
                ' patients. The loop then exits with an empty report.
                Application.DoEvents()
                If FlgAnnule Then
                    TexteHas.Text = ""
                    Me.Cursor = OldCursor
                    Exit Sub
                End If
            Next
            With TexteHas
                .Font = VB6.FontChangeName(.Font, BasSysteme.Parametres.Ecran.NamePoliceChasseFixe)
                .Font = VB6.FontChangeSize(.Font, 8)
                .Font = VB6.FontChangeBold(.Font, False)
                .Text = sTitre & vbCrLf & "RESULTAT: " & vbCrLf & s2
            End With
        Catch ex As Exception
            MsgBox("La recherche multicritère a été annulée")
        End Try
        Me.Cursor = OldCursor

    End Sub

    ''' <summary>
    ''' Builds the report for a single patient number with no date, age or sex filter. Both dates
    ''' are set to the DateTime extremes, so affichePatientHAS adds no date clause, and the age
    ''' range is 0 to 200. The FlgAnnule parameter hides the class field, so only the caller's
    ''' value, tested once after DoEvents, can cancel. When no record is found, TexteHas stays
    ''' empty.
    ''' </summary>
    Public Sub RechercheHasNumPatient(ByVal FlgAnnule As Boolean, ByVal numPatient As Integer)

        Dim r As Recordset
        Dim age(1) As Short
        Dim s, st, sTitre As String

        sTitre = "TELTAREX" & Space(25) & VB6.Format(Now, "dd/mm/yyyy hh:mm:ss") & vbNewLine
        sTitre = sTitre & "Recherche Multicritère" & vbNewLine

        TexteHas.Text = ""
        Dim OldCursor As Cursor = Me.Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        s = ""
        Try
            r = SqlSelect(db_pat, "patient_data", "WHERE num = " & numPatient, "", "nom,prenom,num,sexe,date_nais", "", "", 0, False)
            If Not r.EOF Then
                With TexteHas
                    .Font = VB6.FontChangeName(.Font, BasSysteme.Parametres.Ecran.NamePoliceChasseFixe)
                    .Font = VB6.FontChangeSize(.Font, 8)
                    .Font = VB6.FontChangeBold(.Font, False)
                End With
                Dim dateDebut, dateFin As DateTime
                Dim tr As String
                dateFin = Date.MaxValue
                dateDebut = Date.MinValue
                st = "" : tr = ""
                age(0) = 0 : age(1) = 200
                ' tr takes the criteria titles, which this report does not show.
                Call affichePatientHAS(r, tr, st, dateDebut, dateFin, age)
                If st.Length > 0 Then
                    s = s & vbCrLf & st
                End If
                Application.DoEvents()
                If FlgAnnule Then
                    TexteHas.Text = ""
                    Me.Cursor = OldCursor
                    Exit Sub
                End If
                With TexteHas
                    .Font = VB6.FontChangeName(.Font, BasSysteme.Parametres.Ecran.NamePoliceChasseFixe)
                    .Font = VB6.FontChangeSize(.Font, 8)
                    .Font = VB6.FontChangeBold(.Font, False)
                    .Text = sTitre & vbCrLf & "RESULTAT: " & vbCrLf & s
                End With
            End If
        Catch ex As Exception
            MsgBox("La recherche multicritère a été annulée")
        End Try
        Me.Cursor = OldCursor

    End Sub

    ''' <summary>
    ''' Decides whether the patient at rPatient's current position meets the criteria lists, and
    ''' appends what matched to texteResultats. titres gets one line per non-empty list. The table t
    ''' is rebuilt from LNomHas on each call. The patient is then filtered by pathology, each
    ''' consultation by date, age, reason and prescriptions, then adverse effects, then
    ''' prescriptions without a consultation. It ends with rPatient.MoveNext.
    ''' </summary>
    Public Sub affichePatientHAS(ByVal rPatient As Recordset, ByRef titres As String, ByRef texteResultats As String, ByVal dateDebut As DateTime, ByVal dateFin As DateTime, ByRef age() As Short)

        Dim ii As Short
        Dim clause, s, s2, s3, s5, sMotif As String
        Dim OldNumPatient, i, j, nbres As Integer
        Dim k As Short
        Dim t(,) As String
        Dim r As Recordset
        Dim FlgAgeOk As Boolean

        ' Both bounds open means no date clause. Otherwise dates are written as #MM/dd/yyyy# with
        ' the invariant culture, so the literal does not depend on regional settings.
        If Not (dateDebut = Date.MinValue And dateFin = Date.MaxValue) Then
            clause = "AND date >= #" & dateDebut.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) + "# AND date <= #" & dateFin.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) + "# "
        End If
        ' j becomes the largest item count among the lists, at least 1, and sizes the second
        ' dimension of t. Example: lists of 2 and 5 items give j = 5, so each row has column 0 for
        ' its count and columns 1 to 5 for entries.
        j = 1
        For i = 0 To LNomHas.Count() - 1
            If j < LNomHas(CShort(i)).Items.Count Then
                j = LNomHas(CShort(i)).Items.Count
            End If
        Next i
        t = New String(0, 0) {}
        s = ""
        ReDim t(LNomHas.Count() - 1, j)
        For i = 0 To LNomHas.Count() - 1
            texteResultats = ""
            t(i, 0) = 0
            For j = 0 To LNomHas(CShort(i)).Items.Count - 1
                ' Blank items are skipped and not counted, so positions in t follow the non-blank
                ' items only.
                If Trim(VB6.GetItemString(LNomHas(CShort(i)), j)) <> "" Then
                    t(i, 0) = t(i, 0) + 1
                    Select Case i
                        Case idUv
                            s = "Unite de Vente: "
                            t(i, CInt(t(i, 0))) = VB6.GetItemData(LNomHas(CShort(i)), j)
                        Case idSpecialite
                            s = "Spécialité: "
                            ' For a speciality or substance item whose item data is 0, the count
                            ' still grows but that slot keeps no value.
                            If VB6.GetItemData(LNomHas(CShort(i)), j) Then
                                t(i, CInt(t(i, 0))) = interface_vidal.getCodeClasseMedicamentPourRecherche(CInt(VB6.GetItemData(LNomHas(CShort(i)), j)), False)
                            End If
                        Case idSubstance
                            s = "Substance: "
                            If VB6.GetItemData(LNomHas(CShort(i)), j) Then
                                t(i, CInt(t(i, 0))) = interface_vidal.getCodeClasseSubstance(VB6.GetItemData(LNomHas(CShort(i)), j), False)
                            End If
                        Case idatc
                            s = "Code ATC: "
                            t(i, CInt(t(i, 0))) = VB6.GetItemString(LNomHas(CShort(i)), j)
                        Case idMotif
                            s = "Motif de la consultation: "
                            t(i, CInt(t(i, 0))) = VB6.GetItemString(LNomHas(CShort(i)), j)
                        Case idPatho
                            s = "Pathologie: "
                            t(i, CInt(t(i, 0))) = VB6.GetItemData(LNomHas(CShort(i)), j) 'passe le code de la pathologie
                        Case idEffetIndesirable
                            'effet indesirable
                            t(i, CInt(t(i, 0))) = VB6.GetItemData(LNomHas(CShort(i)), j)
                    End Select
                    ' texteResultats is borrowed here to join the current list's items with " - "
                    ' for the titles line. It is reset at the start of each list.
                    If texteResultats <> "" Then
                        texteResultats = texteResultats & " - "
                    End If
                    texteResultats = texteResultats & VB6.GetItemString(LNomHas(CShort(i)), j)
                End If
            Next j
            If texteResultats <> "" Then
                titres = titres & "   " & s & texteResultats & vbCrLf
            End If
        Next i
        If texteResultats <> "" Then
            texteResultats = texteResultats & vbNewLine
        End If


        'pour les sans consultation : date de naissance + 1

        'titres
        'sans consult
        'avec consult
        'verifications des critères patients

        'stocker num patient, age, *DateSex avec prescriptions
        'stocker num patient, age, *DateSex sans prescription
        'par les consultations
        'croiser avec les num patients
        'si present je ne liste pas sans consultat


        OldNumPatient = CInt(rPatient.Fields("num").Value)
        ' InitPatientOrdo gets the patient number and the shared patient variable. Its pathology
        ' classes are read below, and DecompOrdo later receives the same variable.
        InitPatientOrdo(OldNumPatient, patient)
        Dim dateNaissance As Date
        FlgAgeOk = True
        OldNumPatient = CInt(rPatient.Fields("num").Value)
        ' When the completed birth date is not a valid date, the last four characters are taken as
        ' the year, and the birth date becomes 1 January of that year.
        Dim tmp As String = complete_date_nais(CStr(rPatient.Fields("date_nais").Value))
        If IsDate(tmp) Then
            dateNaissance = CDate(tmp)
        Else
            dateNaissance = CDate("01/01/" + Microsoft.VisualBasic.Right(tmp, 4))
        End If

        s3 = ""
        ' FlgAgeOk serves as the general still-matching flag. With pathology criteria, the patient
        ' passes only if one of its pathology classes is in the list, and s3 collects the matching
        ' labels.
        If t(idPatho, 0) > 0 And FlgAgeOk Then
            FlgAgeOk = False
            For k = 0 To patient.NbClassePatho - 1
                If CompareValeur(t, idPatho, patient.ClassePatho(k).NumClasse, ii, False) Then

                    s3 = s3 & Space(9) & ChaineCadreGauche("Pathologie: ", 25, ".", 0, 1) & patient.ClassePatho(k).LibelleClasse & vbCrLf
                    FlgAgeOk = True
                End If
            Next k
        End If
        If FlgAgeOk Then
            Dim sConsultations As String = ""
            Dim FlgInfoConsultation As Boolean = False
            Dim numPatient As Integer = CInt(rPatient.Fields("num").Value)

            r = SqlSelect(db_consult, "consult_data", "num_patient = " & CStr(rPatient.Fields("num").Value) & " " & clause, "", "num,nom,date,motif", "", "", 0, False)
            Dim dateEventTemp As DateTime
            Dim ts As TimeSpan
            For j = 0 To r.RecordCount() - 1
                s = ""

                ' The date range is also tested in code on each consultation's date field.
                FlgAgeOk = (r.Fields("date").Value >= dateDebut) And (r.Fields("date").Value <= dateFin)
                dateEventTemp = CType((r.Fields("date").Value), DateTime)
                nbres = CInt(((dateEventTemp.Day - dateNaissance.Day) + (365 / 2)) \ 365L) 'superbe formule 
                ' Age at the consultation is whole days since birth, integer-divided by 365: 7300
                ' days gives 20 and 7299 gives 19. It must lie between age(0) and age(1), both
                ' inclusive.
                ts = CType((r.Fields("date").Value), Date) - dateNaissance
                nbres = ts.Days \ 365
                'la difference doit etre faite en jour et la diviser par 365,25

                FlgAgeOk = FlgAgeOk And (nbres >= age(0)) And (nbres <= age(1))
                s5 = ""

                ' With reason criteria, ExtrNum gives the number of reasons in the motif field,
                ' and Extr is called that many times to take each one. The consultation passes
                ' when any of its reasons matches a listed one. s5 keeps all of them for display.
                If t(idMotif, 0) > 0 And FlgAgeOk Then
                    FlgAgeOk = False
                    Dim lmotifconsult As String = CStr(r.Fields("motif").Value)
                    nbres = Teleservices.StringUtil.ExtrNum(lmotifconsult, 0)
                    For i = 0 To nbres - 1
                        sMotif = Teleservices.StringUtil.Extr(lmotifconsult, 0)
                        If s5 <> "" Then
                            s5 = s5 & " - "
                        End If
                        s5 = s5 & sMotif
                        If CompareValeur(t, idMotif, sMotif, CShort(0)) Then
                            FlgAgeOk = True
                        End If
                    Next i
                End If
                If FlgAgeOk Then
                    'on charge les ordonnances si requises

                    FlgAgeOk = t(idUv, 0) = 0 And t(idSpecialite, 0) = 0 And t(idSubstance, 0) = 0 And t(idatc, 0) = 0
                    checkPresc(t, s, ii, rPatient, r)
                    If s <> "" Or FlgAgeOk Then
                        sConsultations = sConsultations & "   Consultation du " & ChaineCadreGauche(CStr(r.Fields("date").Value), 12, " ", 0, 0) & " " + r.Fields("nom").Value
                        If s5 <> "" Then
                            sConsultations = sConsultations & "Motif: " & s5
                        End If
                        If Teleservices.fonctionsCommunes.FlgDev Then
                            sConsultations = sConsultations & "   N° " & CStr(r.Fields("num").Value)
                        End If
                        sConsultations = sConsultations & vbNewLine
                        sConsultations = sConsultations & s
                        FlgInfoConsultation = True
                    End If
                End If
                r.MoveNext()

            Next j
            r.Close()
            s = ""

            ' Adverse-effect criteria scan every document titled 'Ordonnance' for the patient,
            ' with no date clause and no age test. For each chosen effect code, the prescription's
            ' drug numbers are passed to getEffetsIndesirablesPourProduits.
            If t(idEffetIndesirable, 0) > 0 Then
                r = SqlSelect(db_docu, "docu_data", "num_patient = " & CStr(rPatient.Fields("num").Value) & " " & "AND titre = 'Ordonnance'", "", "", "", "", 0, False)
                Do While Not r.EOF
                    Dim ordonance As New TypeOrdonnance
                    Dim vActuelle As DateTime = Date.Now()
                    sDateJour = vActuelle.ToShortDateString()
                    DecompOrdo(DeCompresseChaine(r.Fields("texte").Value), ordonance, patient)
                    Dim listCodeMedicamenstDebutes As New List(Of Integer)
                    Dim numMed As Integer
                    For i = 0 To ordonance.NbMedicament - 1
                        numMed = CInt(Microsoft.VisualBasic.Right(CStr(ordonance.Medicament(i).NumMed), CStr(ordonance.Medicament(i).NumMed).Length - 1)) 'retire le "m" devant le code medicament
                        listCodeMedicamenstDebutes.Add(numMed)
                    Next
                    For i = 1 To t(idEffetIndesirable, 0)
                        Dim listeEffetsIndesirables As List(Of String) = interface_vidal.getEffetsIndesirablesPourProduits(CInt(t(idEffetIndesirable, i)), listCodeMedicamenstDebutes)
                        ' A non-empty result adds a block with the prescription's date and name,
                        ' the first returned entry as the drug, and the effect's label. It also
                        ' marks the patient as having something to list.
                        If listeEffetsIndesirables.Count > 0 Then
                            sConsultations = sConsultations & "   ordonnance du " & ChaineCadreGauche(CStr(r.Fields("date").Value), 12, " ", 0, 0) & " " + r.Fields("nom").Value & vbNewLine
                            sConsultations = sConsultations & "  Médicament : " + listeEffetsIndesirables.Item(0) & vbNewLine
                            sConsultations = sConsultations & "Effet: " & interface_vidal.getEffetIndesirable(CInt(t(idEffetIndesirable, i))) & vbNewLine
                            If Teleservices.fonctionsCommunes.FlgDev Then
                                sConsultations = sConsultations & "  Ordonnance N° " & CStr(r.Fields("num").Value)
                            End If
                            sConsultations = sConsultations & vbNewLine
                            sConsultations = sConsultations & s
                            FlgInfoConsultation = True
                        End If
                    Next
                    r.MoveNext()

                Loop
                r.Close()

            End If
            'sans consultation au dela d'un certain age
            If Not FlgInfoConsultation And t(idMotif, 0) <= 0 Then
                ' Reached when nothing was listed and there are no reason criteria. checkPresc
                ' then scans all of the patient's prescriptions and collects their (nom, date)
                ' pairs in list.
                Dim list As New ArrayList
                checkPresc(t, s, ii, rPatient, Nothing, list)
                If list.Count > 0 Then
                    If s <> "" Or FlgAgeOk Then
                        Dim elem As DictionaryEntry
                        For Each elem In list
                            ' Age at each prescription date is computed the same way as for
                            ' consultations: whole days divided by 365, compared inclusively with
                            ' age(0) and age(1).
                            nbres = CType(CType(elem.Value, Date) - dateNaissance, TimeSpan).Days \ 365
                            If nbres >= age(0) And nbres <= age(1) Then
                                sConsultations = sConsultations & vbNewLine
                                sConsultations = "   Sans Consultation " & vbNewLine
                                sConsultations = sConsultations & s
                            End If
                        Next
                    End If

                End If

            End If

            ' The patient header is written only when something was found: name, first name and
            ' birth date, each through ChaineCadreGauche at width 20. Then follow the sex, the
            ' joined pathology labels and, with FlgDev, the patient number.
            If sConsultations <> "" Then
                texteResultats = texteResultats & ChaineCadreGauche(CStr(rPatient.Fields("nom").Value), 20, " ", 0, 0) & ChaineCadreGauche(CStr(rPatient.Fields("prenom").Value), 20, " ", 0, 0) & ChaineCadreGauche(CStr(rPatient.Fields("date_nais").Value), 20, " ", 0, 0)
                ' Sex codes 1 and 4 print as M, and any other value prints as F.
                If rPatient.Fields("sexe").Value = 1 Or rPatient.Fields("sexe").Value = 4 Then
                    texteResultats = texteResultats & "sexe: M"
                Else
                    texteResultats = texteResultats & "sexe: F"
                End If

                'pathologie
                s = ""
                For j = 0 To patient.NbClassePatho - 1
                    If s <> "" Then
                        s = s & " - "
                    End If
                    s = s & patient.ClassePatho(j).LibelleClasse
                Next j
                If s <> "" Then
                    texteResultats = texteResultats & "      Pathologies: " & s
                End If
                If Teleservices.fonctionsCommunes.FlgDev Then
                    'si dev on met le code du patient
                    texteResultats = texteResultats & "     N° " & ChaineCadreDroite(rPatient.Fields("num").Value, 5, " ", 0, 0, False)
                End If
                texteResultats = texteResultats & vbCrLf
                If sConsultations <> "" Then texteResultats = texteResultats & sConsultations
                texteResultats = texteResultats & vbCrLf

            End If
        End If

        ' Advances the caller's patient recordset. RechercheHas calls this method once per loop
        ' turn and does not move r itself.
        rPatient.MoveNext()
    End Sub

End Class
