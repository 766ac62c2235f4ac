' Edits the records of the rmo_base table and shows a readable summary of the conditions that
' trigger each alert. On load, when flg_sherpa is set, the editing controls are shown and the
' physio and cnom lists are filled, which leaves the shared recordset tb on rmo_base. Picking an
' entry in cnom loads that record into the controls and appends a generated summary to the text
' box, keeping a copy in resume_rmo. Saving strips that suffix again before writing the fields
' back. titre_inter turns interaction codes in the summary into names by reading the table that
' the code's first two digits select.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices.BaseUtil
Imports Teleservices.StringUtil

Friend Class frmrmo
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Shared recordset: Load reopens it on ant_variable and then on rmo_base, and the selection
	''' and save handlers expect it to be left on rmo_base.
	''' </summary>
	Dim tb As DAO.Recordset
	''' <summary>
	''' Summary text last appended to text_Renamed, kept so maj_enr can remove it before storing the
	''' text.
	''' </summary>
	Dim resume_rmo As String
	''' <summary>
	''' Screen scale factor; Load multiplies the base font size of 10 by it, so 1.2 gives 12 points.
	''' </summary>
	Public KEcran As Double
	Public KEcranHorizontal As Double


    ''' <summary>
    ''' Writes the controls back into the current tb record, which only has a meaning after a cnom
    ''' selection has positioned tb on it.
    ''' </summary>
    Private Sub maj_enr()
        Dim num As Integer
        Dim i, j, k As Short
        Dim nb_val_text As Integer

        If cnom.SelectedIndex = -1 Then Exit Sub

        EditEnr(tb, Nothing)

        Dim texte As String = text_Renamed.Text
        ' The check is ordinal, so if the user changed any part of the appended summary it no
        ' longer matches and the whole text is stored unchanged.
        If resume_rmo <> "" AndAlso texte.EndsWith(resume_rmo, StringComparison.Ordinal) Then texte = Microsoft.VisualBasic.Left(texte, Len(texte) - Len(resume_rmo))
        ' An empty text is stored as a single space.
        If texte = "" Then texte = " "
        tb.Fields("texte").Value = texte
        tb.Fields("sexe").Value = t_sexe.Text
        tb.Fields("test").Value = t_test.Text
        tb.Fields("age1").Value = t_age1.Text
        tb.Fields("age2").Value = t_age2.Text
        tb.Fields("inter1").Value = inter1.Text
        tb.Fields("inter2").Value = inter2.Text
        ' Defaults to 0, which is also the item data of the " pas d'état physio" entry.
        tb.Fields("physio").Value = 0
        If physio.SelectedIndex > -1 Then
            tb.Fields("physio").Value = VB6.GetItemData(physio, physio.SelectedIndex)
        Else
            tb.Fields("physio").Value = 0
        End If
        UpdateEnr(tb, False)

    End Sub

    ''' <summary>
    ''' Positions tb on the chosen record, copies its fields into the controls and appends a summary
    ''' built from the stored values rather than the control texts.
    ''' </summary>
    Private Sub CNom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnom.SelectedIndexChanged
        Dim num, i, j, k, nb_val_text As Integer
        Dim s, s1, titre1, titre2, titreinter As String
        Dim nb_inter1, j1, k1 As Short
        Dim s2, s3, ts2(10) As String
        Dim nb_inter2, tt1, tt2, ttaux As Short
        Dim l As Integer

        If cnom.SelectedIndex = -1 Then Exit Sub
        num = VB6.GetItemData(cnom, cnom.SelectedIndex)
        SelEnrTb(num, tb, IdErreurSelEnrTbMessageEtEnr0, "")

        text_Renamed.Text = tb.Fields("texte").Value
        t_sexe.Text = tb.Fields("sexe").Value
        t_test.Text = tb.Fields("test").Value
        t_age1.Text = tb.Fields("age1").Value
        t_age2.Text = tb.Fields("age2").Value
        inter1.Text = Reduc(tb.Fields("inter1"), 0)
        inter2.Text = Reduc(tb.Fields("inter2"), 0)

        SelItem(tb.Fields("physio"), physio, -1)

        s = "Conditions à remplir pour déclenchement alerte rmo" & CrLf
        ' physio.Text is only meaningful here if SelItem has selected the matching item.
        If tb.Fields("physio").Value > 0 Then
            s = s & "Etat physio :" & physio.Text & CrLf
        End If

        With tb.Fields("sexe")
            ' Codes 1 and 4 mean men only; 2, 3 and 5 mean women only.
            Select Case .Value
                Case 0
                    s = s & "  Homme ou Femme "
                Case 1, 4
                    s = s & "  Homme seulement "
                Case 2, 3, 5
                    s = s & "  Femme seulement "
                Case Else
                    s = s & "  ERREUR DANS LE SEXE"
            End Select
        End With

        With tb.Fields("test")
            ' Test 0 adds no age condition. Test 3 is not handled and falls into the error text.
            Select Case .Value
                Case 0
                Case 1
                    s = s & "   - de " & tb.Fields("age1").Value & "ans "
                Case 2
                    s = s & "   entre " & tb.Fields("age1").Value & "ans et " & tb.Fields("age2").Value & "ans "
                Case 4
                    s = s & "   + de " & tb.Fields("age2").Value & "ans "
                Case 5
                    s = s & "   - de " & tb.Fields("age1").Value & "ans et + de " & tb.Fields("age2").Value & "ans "
                Case Else
                    s = s & "   ERREUR DANS L AGE"
            End Select
        End With
        s = s & CrLf

        ' inter1 holds a group count and then groups, each a code count followed by that many
        ' codes; both counts are read with ExtrNum/Extr.
        If inter1.Text <> "" Then
            ' From here on, any runtime error jumps to e_inter, which appends a shorter summary
            ' with an error note.
            On Error GoTo e_inter
            s1 = inter1.Text
            i = ExtrNum(s1, 0)
            For j = 1 To i
                s2 = Extr(s1, 0) : ts2(0) = Extr(s2, 0)
                For j1 = 1 To val(ts2(0))
                    ts2(j1) = Extr(s2, 0)
                Next
                Select Case Val(ts2(0))
                    Case 0
                    Case 1
                        s = s & "   " & titre_inter(ts2(1))
                    Case Else
                        ' Lists every unordered pair once: a group of 3 codes gives the pairs
                        ' (1,2), (1,3) and (2,3).
                        For j1 = 1 To val(ts2(0))
                            For k1 = j1 + 1 To val(ts2(0))
                                s = s & "   interaction entre " & titre_inter(ts2(j1)) & " et " & titre_inter(ts2(k1))
                            Next
                        Next
                End Select
            Next
        End If

        ' Two line breaks separate the user's text from the summary, and maj_enr relies on this
        ' exact suffix.
        resume_rmo = CrLf & CrLf & s
        text_Renamed.Text = text_Renamed.Text & resume_rmo
        Exit Sub

e_inter:
        resume_rmo = CrLf & s & CrLf & " ERREUR DANS LES INTERACTIONS "
        text_Renamed.Text = text_Renamed.Text & resume_rmo


    End Sub


    Private Sub enregistre_frm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre_frm.Click
		maj_enr()
	End Sub
	
	Public Sub frmrmo_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		DebutFormActivate(Me)
		FinFormActivate(Me, False)

    End Sub
	
	''' <summary>
	''' Shift is worked out from the modifier bits of KeyData but is never passed on; only the key
	''' code goes to gestion_clavier.
	''' </summary>
	Private Sub frmrmo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyAscii As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		gestion_clavier(KeyAscii, Me)
	End Sub
	
	Public Sub frmrmo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer
		DebutFormLoad(Me, False)
		
        text_Renamed.Font = VB6.FontChangeName(text_Renamed.Font, Parametres.Ecran.NamePolice)
        text_Renamed.Font = VB6.FontChangeSize(text_Renamed.Font, 10 * KEcran)
        text_Renamed.Font = VB6.FontChangeBold(text_Renamed.Font, False)

        ' The text box starts out with tampon(1), and the editing controls stay hidden unless
        ' flg_sherpa is set.
        text_Renamed.Text = tampon(1)
		
		If flg_sherpa Then
            inter1.Visible = True
            inter2.Visible = True
            t_sexe.Visible = True
            t_test.Visible = True
            t_age1.Visible = True
            t_age2.Visible = True
            physio.Visible = True
            ok.Visible = True
            text_Renamed.ReadOnly = False


            OuvertureTable(db_com, tb, "ant_variable", 0, False, "")
            IndexEnr(tb, "num")
			' The MoveNext after indexing skips the first record that tb is positioned on.
			tb.MoveNext()
			While Not tb.EOF
                physio.Items.Add(New VB6.ListBoxItem(tb.Fields("nom").Value, tb.Fields("num").Value))
                tb.MoveNext()
			End While
            ' Adds an extra entry with item data 0, so maj_enr can store 0 as "no physio state".
            physio.Items.Add(New VB6.ListBoxItem(" pas d'état physio", 0))
            ' Reopening tb here is what leaves it on rmo_base for the selection and save handlers.
            OuvertureTable(db_com, tb, "rmo_base", 0, False, "")
            IndexEnr(tb, "num")
            tb.MoveNext()
            While Not tb.EOF
                cnom.Items.Add(New VB6.ListBoxItem("rmo" & tb.Fields("num").Value, tb.Fields("num").Value))
                tb.MoveNext()
            End While

        End If

    End Sub
	
	Public Sub frmrmo_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		FinFormUnload(Me)
	End Sub
	
	''' <summary>
	''' Decodes a code string in three parts. The first digit is the variable type (5, 4, 3 or 2),
	''' the second is the class level, and the rest is the record number. For example, "51123" opens
	''' clasthe01 and looks up record 123.
	''' </summary>
	Private Function titre_inter(ByRef s As String) As String
		Dim i1, i2 As Integer
		Dim tb_inter As DAO.Recordset = Nothing
		Dim res As Boolean


        On Error GoTo e_inter
        i1 = Val(Mid(s, 3))
        i2 = Val(Mid(s, 2, 1))
        ' Types 5 and 3 read from db_med, and types 4 and 2 read from db_com. Only type 5 has
        ' class levels 2 to 4.
        Select Case Val(Mid(s, 1, 1))
            Case 5
                Select Case i2
                    Case 0
                        OuvertureTable(db_med, tb_inter, "med_base", 0, False, "")
                    Case 1
                        OuvertureTable(db_med, tb_inter, "clasthe01", 0, False, "")
                    Case 2
                        OuvertureTable(db_med, tb_inter, "clasthe02", 0, False, "")
                    Case 3
                        OuvertureTable(db_med, tb_inter, "clasthe03", 0, False, "")
                    Case 4
                        OuvertureTable(db_med, tb_inter, "clasthe04", 0, False, "")
                    Case Else : Return "ERREUR DANS LES CLASSES"
                End Select
            Case 4
                Select Case i2
                    Case 0
                        OuvertureTable(db_com, tb_inter, "bio_base", 0, False, "")
                    Case 1
                        OuvertureTable(db_com, tb_inter, "bio_clasthe01", 0, False, "")
                    Case Else : Return "ERREUR DANS LES CLASSES"
                End Select
            Case 3
                Select Case i2
                    Case 0
                        OuvertureTable(db_med, tb_inter, "image_base", 0, False, "")
                    Case 1
                        OuvertureTable(db_med, tb_inter, "image_clasthe01", 0, False, "")
                    Case Else : Return "ERREUR DANS LES CLASSES"
                End Select
            Case 2
                Select Case i2
                    Case 0
                        OuvertureTable(db_com, tb_inter, "para_base", 0, False, "")
                    Case 1
                        OuvertureTable(db_com, tb_inter, "para_clasthe01", 0, False, "")
                    Case Else : Return "ERREUR DANS LES CLASSES"
                End Select
            Case Else : Return "ERREUR DANS LE TYPE DE VARIABLE"
        End Select

        ' Returns the record's nom field. The recordset is closed on every path that opens one.
        If SelEnrTb(i1, tb_inter, IdErreurSelEnrTbMessageEtEnr0, "") Then
            titre_inter = tb_inter.Fields("nom").Value
        Else
            tb_inter.Close()
            Return "ERREUR DANS LE NUMERO DE LA VARIABLE"
        End If

        tb_inter.Close()
        tb_inter = Nothing

        Exit Function
e_inter:
        ' The recordset is closed only if the error happened after OuvertureTable had assigned it.
        If tb_inter IsNot Nothing Then tb_inter.Close()
        Return "ERREUR DANS l'INTERACTION DES RMO"
    End Function
	
    ''' <summary>
    ''' Hides the form instead of closing it, so tb, resume_rmo and the filled lists stay as they
    ''' are for the next time it is shown.
    ''' </summary>
    Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
        Me.Hide()
    End Sub
	
	Public Sub frmrmo_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
		FinFormDeactivate(Me, "")
	End Sub
	
	
End Class
