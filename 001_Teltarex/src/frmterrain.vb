' Lets the user give each of 36 checkboxes a four-level state and round-trips those states through
' a patient's physio field as a digit string. On load, every box is wired to shared key and mouse
' handlers, the ant_variable table is opened into physio, chargevar shows or hides each box by
' comparing a record's sexe with the patient's, and decomp_physio then applies the stored digits.
' Each box keeps its state in Tag (0 to 3). A space key or left click advances that state, and
' maj_color_var then selects the box's record before maj_color_var_tag repaints the box.
' comp_physio serializes the Tags back, and OK or Cancel only hide the form, leaving tampon(0) set
' to "ok" or empty.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices.StringUtil
Imports Teleservices.BaseUtil
''' <summary>
''' The 36 boxes _var_0 to _var_35 are handled one by one in Select Case blocks. Throughout, box i
''' is paired with index i, and index i is paired with record i + 1 in SelEnrTb. The event handlers
''' recover that index from the box's name suffix.
''' </summary>
Friend Class frmterrain
    Inherits System.Windows.Forms.Form
	''' <summary>
	''' These are the OLE colors for the four Tag states, passed to ColorTranslator.FromOle, which
	''' reads the integer as 0x00BBGGRR. State 0 is black, state 1 (&amp;HFF0000) is blue, state 2
	''' (&amp;HFF00FF) is magenta and state 3 (&amp;HFF) is red.
	''' </summary>
	Const var_color_0 As Integer = 0
	Const var_color_1 As Integer = &HFF0000
	Const var_color_2 As Integer = &HFF00FF
	Const var_color_3 As Integer = &HFF

    ''' <summary>
    ''' This cursor on ant_variable is shared by chargevar, maj_color_var and maj_color_var_tag. Its
    ''' current record is whichever one SelEnrTb last selected, so every field read depends on call
    ''' order.
    ''' </summary>
    Dim physio As DAO.Recordset
    Public KEcranHorizontal As Double, KEcran As Double



    Private Sub maj_enr()

    End Sub

    ''' <summary>
    ''' Cancel clears tampon(0), which sets it apart from the "ok" written by ok_Click. The form is
    ''' then hidden rather than closed, so the boxes keep their Tags.
    ''' </summary>
    Private Sub annule_frm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule_frm.Click

        tampon(0) = ""
        Me.Hide()

    End Sub
    ''' <summary>
    ''' Loads the 36 box states from a stored string. The character at zero-based position i of
    ''' Extr(s, 0) goes through Val into the Tag of _var_i, and any position past the end of that
    ''' text sets Tag to 0. Every box is then repainted, whether or not chargevar left it visible.
    ''' For example, if Extr returns "2013", boxes 0 to 3 get 2, 0, 1 and 3, and boxes 4 to 35 get
    ''' 0.
    ''' </summary>
    Private Sub decomp_physio(ByRef s As String)
        Dim i As Short
        Dim ch As String

        ch = Extr(s, 0)
        For i = 0 To 35
            ' The length test keeps Mid within the text. Val of a non-digit character yields 0. A
            ' digit above 3 is stored as it is, but it matches no case in maj_color_var_tag, so
            ' that box keeps its previous look.
            If Len(ch) > i Then
                Select Case i
                    Case 0
                        _var_0.Tag = Val(Mid(ch, i + 1, 1))
                    Case 1
                        _var_1.Tag = Val(Mid(ch, i + 1, 1))
                    Case 2
                        _var_2.Tag = Val(Mid(ch, i + 1, 1))
                    Case 3
                        _var_3.Tag = Val(Mid(ch, i + 1, 1))
                    Case 4
                        _var_4.Tag = Val(Mid(ch, i + 1, 1))
                    Case 5
                        _var_5.Tag = Val(Mid(ch, i + 1, 1))
                    Case 6
                        _var_6.Tag = Val(Mid(ch, i + 1, 1))
                    Case 7
                        _var_7.Tag = Val(Mid(ch, i + 1, 1))
                    Case 8
                        _var_8.Tag = Val(Mid(ch, i + 1, 1))
                    Case 9
                        _var_9.Tag = Val(Mid(ch, i + 1, 1))
                    Case 10
                        _var_10.Tag = Val(Mid(ch, i + 1, 1))
                    Case 11
                        _var_11.Tag = Val(Mid(ch, i + 1, 1))
                    Case 12
                        _var_12.Tag = Val(Mid(ch, i + 1, 1))
                    Case 13
                        _var_13.Tag = Val(Mid(ch, i + 1, 1))
                    Case 14
                        _var_14.Tag = Val(Mid(ch, i + 1, 1))
                    Case 15
                        _var_15.Tag = Val(Mid(ch, i + 1, 1))
                    Case 16
                        _var_16.Tag = Val(Mid(ch, i + 1, 1))
                    Case 17
                        _var_17.Tag = Val(Mid(ch, i + 1, 1))
                    Case 18
                        _var_18.Tag = Val(Mid(ch, i + 1, 1))
                    Case 19
                        _var_19.Tag = Val(Mid(ch, i + 1, 1))
                    Case 20
                        _var_20.Tag = Val(Mid(ch, i + 1, 1))
                    Case 21
                        _var_21.Tag = Val(Mid(ch, i + 1, 1))
                    Case 22
                        _var_22.Tag = Val(Mid(ch, i + 1, 1))
                    Case 23
                        _var_23.Tag = Val(Mid(ch, i + 1, 1))
                    Case 24
                        _var_24.Tag = Val(Mid(ch, i + 1, 1))
                    Case 25
                        _var_25.Tag = Val(Mid(ch, i + 1, 1))
                    Case 26
                        _var_26.Tag = Val(Mid(ch, i + 1, 1))
                    Case 27
                        _var_27.Tag = Val(Mid(ch, i + 1, 1))
                    Case 28
                        _var_28.Tag = Val(Mid(ch, i + 1, 1))
                    Case 29
                        _var_29.Tag = Val(Mid(ch, i + 1, 1))
                    Case 30
                        _var_30.Tag = Val(Mid(ch, i + 1, 1))
                    Case 31
                        _var_31.Tag = Val(Mid(ch, i + 1, 1))
                    Case 32
                        _var_32.Tag = Val(Mid(ch, i + 1, 1))
                    Case 33
                        _var_33.Tag = Val(Mid(ch, i + 1, 1))
                    Case 34
                        _var_34.Tag = Val(Mid(ch, i + 1, 1))
                    Case 35
                        _var_35.Tag = Val(Mid(ch, i + 1, 1))
                End Select
            Else
                Select Case i
                    Case 0
                        _var_0.Tag = 0
                    Case 1
                        _var_1.Tag = 0
                    Case 2
                        _var_2.Tag = 0
                    Case 3
                        _var_3.Tag = 0
                    Case 4
                        _var_4.Tag = 0
                    Case 5
                        _var_5.Tag = 0
                    Case 6
                        _var_6.Tag = 0
                    Case 7
                        _var_7.Tag = 0
                    Case 8
                        _var_8.Tag = 0
                    Case 9
                        _var_9.Tag = 0
                    Case 10
                        _var_10.Tag = 0
                    Case 11
                        _var_11.Tag = 0
                    Case 12
                        _var_12.Tag = 0
                    Case 13
                        _var_13.Tag = 0
                    Case 14
                        _var_14.Tag = 0
                    Case 15
                        _var_15.Tag = 0
                    Case 16
                        _var_16.Tag = 0
                    Case 17
                        _var_17.Tag = 0
                    Case 18
                        _var_18.Tag = 0
                    Case 19
                        _var_19.Tag = 0
                    Case 20
                        _var_20.Tag = 0
                    Case 21
                        _var_21.Tag = 0
                    Case 22
                        _var_22.Tag = 0
                    Case 23
                        _var_23.Tag = 0
                    Case 24
                        _var_24.Tag = 0
                    Case 25
                        _var_25.Tag = 0
                    Case 26
                        _var_26.Tag = 0
                    Case 27
                        _var_27.Tag = 0
                    Case 28
                        _var_28.Tag = 0
                    Case 29
                        _var_29.Tag = 0
                    Case 30
                        _var_30.Tag = 0
                    Case 31
                        _var_31.Tag = 0
                    Case 32
                        _var_32.Tag = 0
                    Case 33
                        _var_33.Tag = 0
                    Case 34
                        _var_34.Tag = 0
                    Case 35
                        _var_35.Tag = 0
                End Select
            End If
            ' This runs for every index in either branch, so the display always follows the Tag
            ' just written.
            maj_color_var(i)
        Next i
    End Sub
    ''' <summary>
    ''' Repaints one box from its Tag, using whatever physio record is current at call time, so
    ''' callers must select the matching record first (maj_color_var does). Every state clears bold.
    ''' States 0 and 1 uncheck the box, while states 2 and 3 check it only when the record's int
    ''' field is positive. The label comes from nom, n1, n2 or n3 for states 0 to 3. A Tag outside 0
    ''' to 3 changes nothing.
    ''' </summary>
    Public Sub maj_color_var_tag(ByRef var As Object)
        ' Val accepts the Tag whether it holds the 0 set by chargevar, a Val result from
        ' decomp_physio, or the Short written by the key and mouse handlers.
        Select Case Val(var.Tag)
            Case 0
                var.Font = VB6.FontChangeBold(var.Font, False)
                var.checked = False
                var.ForeColor = System.Drawing.ColorTranslator.FromOle(var_color_0)
                var.Text = physio.Fields("nom").Value
            Case 1
                var.Font = VB6.FontChangeBold(var.Font, False)
                var.checked = False
                var.ForeColor = System.Drawing.ColorTranslator.FromOle(var_color_1)
                var.Text = physio.Fields("n1").Value
            Case 2
                var.Font = VB6.FontChangeBold(var.Font, False)
                ' Checked is taken from the record here, so it replaces whatever Checked value the
                ' control held before.
                If physio.Fields("int").Value > 0 Then var.checked = True Else var.checked = False
                var.ForeColor = System.Drawing.ColorTranslator.FromOle(var_color_2)
                var.Text = physio.Fields("n2").Value
            Case 3
                var.Font = VB6.FontChangeBold(var.Font, False)
                If physio.Fields("int").Value > 0 Then var.checked = True Else var.checked = False
                var.ForeColor = System.Drawing.ColorTranslator.FromOle(var_color_3)
                var.Text = physio.Fields("n3").Value
        End Select
    End Sub
    ''' <summary>
    ''' Selects record n + 1 of physio and repaints box n from it, which keeps box and record paired
    ''' by index. For n = 5, record 6 is selected and _var_5 is repainted. It is also called after
    ''' every state change made by the key and mouse handlers.
    ''' </summary>
    Private Sub maj_color_var(ByRef n As Short)

        SelEnrTb(n + 1, physio, IdErreurSelEnrTbMessageEtEnr0, "")
        Select Case n
            Case 0
                maj_color_var_tag(_var_0)
            Case 1
                maj_color_var_tag(_var_1)
            Case 2
                maj_color_var_tag(_var_2)
            Case 3
                maj_color_var_tag(_var_3)
            Case 4
                maj_color_var_tag(_var_4)
            Case 5
                maj_color_var_tag(_var_5)
            Case 6
                maj_color_var_tag(_var_6)
            Case 7
                maj_color_var_tag(_var_7)
            Case 8
                maj_color_var_tag(_var_8)
            Case 9
                maj_color_var_tag(_var_9)
            Case 10
                maj_color_var_tag(_var_10)
            Case 11
                maj_color_var_tag(_var_11)
            Case 12
                maj_color_var_tag(_var_12)
            Case 13
                maj_color_var_tag(_var_13)
            Case 14
                maj_color_var_tag(_var_14)
            Case 15
                maj_color_var_tag(_var_15)
            Case 16
                maj_color_var_tag(_var_16)
            Case 17
                maj_color_var_tag(_var_17)
            Case 18
                maj_color_var_tag(_var_18)
            Case 19
                maj_color_var_tag(_var_19)
            Case 20
                maj_color_var_tag(_var_20)
            Case 21
                maj_color_var_tag(_var_21)
            Case 22
                maj_color_var_tag(_var_22)
            Case 23
                maj_color_var_tag(_var_23)
            Case 24
                maj_color_var_tag(_var_24)
            Case 25
                maj_color_var_tag(_var_25)
            Case 26
                maj_color_var_tag(_var_26)
            Case 27
                maj_color_var_tag(_var_27)
            Case 28
                maj_color_var_tag(_var_28)
            Case 29
                maj_color_var_tag(_var_29)
            Case 30
                maj_color_var_tag(_var_30)
            Case 31
                maj_color_var_tag(_var_31)
            Case 32
                maj_color_var_tag(_var_32)
            Case 33
                maj_color_var_tag(_var_33)
            Case 34
                maj_color_var_tag(_var_34)
            Case 35
                maj_color_var_tag(_var_35)
        End Select
    End Sub
    ''' <summary>
    ''' Serializes the 36 Tags into the shape decomp_physio reads back: sep0, then one digit per box
    ''' in index order, then sep0 again. Hidden boxes still contribute their Tag. For example, with
    ''' box 0 at 2, box 1 at 1 and the rest at 0, the result is sep0 &amp; "21" followed by 34 zeros
    ''' &amp; sep0.
    ''' </summary>
    Public Function comp_physio() As String

        comp_physio = sep0
        comp_physio = comp_physio & Format(_var_0.Tag, "0")
        comp_physio = comp_physio & Format(_var_1.Tag, "0")
        comp_physio = comp_physio & Format(_var_2.Tag, "0")
        comp_physio = comp_physio & Format(_var_3.Tag, "0")
        comp_physio = comp_physio & Format(_var_4.Tag, "0")
        comp_physio = comp_physio & Format(_var_5.Tag, "0")
        comp_physio = comp_physio & Format(_var_6.Tag, "0")
        comp_physio = comp_physio & Format(_var_7.Tag, "0")
        comp_physio = comp_physio & Format(_var_8.Tag, "0")
        comp_physio = comp_physio & Format(_var_9.Tag, "0")
        comp_physio = comp_physio & Format(_var_10.Tag, "0")
        comp_physio = comp_physio & Format(_var_11.Tag, "0")
        comp_physio = comp_physio & Format(_var_12.Tag, "0")
        comp_physio = comp_physio & Format(_var_13.Tag, "0")
        comp_physio = comp_physio & Format(_var_14.Tag, "0")
        comp_physio = comp_physio & Format(_var_15.Tag, "0")
        comp_physio = comp_physio & Format(_var_16.Tag, "0")
        comp_physio = comp_physio & Format(_var_17.Tag, "0")
        comp_physio = comp_physio & Format(_var_18.Tag, "0")
        comp_physio = comp_physio & Format(_var_19.Tag, "0")
        comp_physio = comp_physio & Format(_var_20.Tag, "0")
        comp_physio = comp_physio & Format(_var_21.Tag, "0")
        comp_physio = comp_physio & Format(_var_22.Tag, "0")
        comp_physio = comp_physio & Format(_var_23.Tag, "0")
        comp_physio = comp_physio & Format(_var_24.Tag, "0")
        comp_physio = comp_physio & Format(_var_25.Tag, "0")
        comp_physio = comp_physio & Format(_var_26.Tag, "0")
        comp_physio = comp_physio & Format(_var_27.Tag, "0")
        comp_physio = comp_physio & Format(_var_28.Tag, "0")
        comp_physio = comp_physio & Format(_var_29.Tag, "0")
        comp_physio = comp_physio & Format(_var_30.Tag, "0")
        comp_physio = comp_physio & Format(_var_31.Tag, "0")
        comp_physio = comp_physio & Format(_var_32.Tag, "0")
        comp_physio = comp_physio & Format(_var_33.Tag, "0")
        comp_physio = comp_physio & Format(_var_34.Tag, "0")
        comp_physio = comp_physio & Format(_var_35.Tag, "0")
        comp_physio = comp_physio & sep0

    End Function
    ''' <summary>
    ''' Each activation runs the shared start and end activation steps, in that order.
    ''' </summary>
    Sub frmterrain_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        DebutFormActivate(Me)
        FinFormActivate(Me, False)
    End Sub

    ''' <summary>
    ''' Every key pressed on the form is passed, together with the form, to gestion_clavier.
    ''' </summary>
    Private Sub frmterrain_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        gestion_clavier(KeyCode, Me)
    End Sub

    ''' <summary>
    ''' Prepares box var for record i + 1 at load time. If SelEnrTb reports failure, the box is
    ''' hidden. Otherwise the record's sexe decides visibility: 0 shows the box for every patient, 1
    ''' shows it only when the patient's sexe is 1 or 4, and 2 only when it is 2, 3 or 5. Any other
    ''' record value hides the box. A shown box gets the record's nom as its label and a Tag of 0.
    ''' </summary>
    Public Sub chargevar(ByRef var As System.Windows.Forms.CheckBox, ByVal i As Short)
        If SelEnrTb(i + 1, physio, IdErreurSelEnrTbMessageEtEnr0, "") Then
            ' For example, a record with sexe 1 shows its box for a patient with sexe 4 but hides
            ' it for a patient with sexe 2.
            If physio.Fields("sexe").Value = 0 Or (physio.Fields("sexe").Value = 1 And (tbPatient.Fields("sexe").Value = 1 Or tbPatient.Fields("sexe").Value = 4)) Or (physio.Fields("sexe").Value = 2 And (tbPatient.Fields("sexe").Value = 2 Or tbPatient.Fields("sexe").Value = 3 Or tbPatient.Fields("sexe").Value = 5)) Then
                var.Text = Reduc(physio.Fields("nom"), 0)
                var.Tag = 0
                var.Visible = True
            Else
                var.Visible = False
            End If
        Else
            var.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' The order of steps matters. The handlers are attached first, then the table must be opened
    ''' into physio before chargevar positions it. chargevar must run before decomp_physio, so the
    ''' stored states replace the default Tag of 0 and the nom label that chargevar sets.
    ''' </summary>
    Sub frmterrain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' All boxes share one key handler and one mouse handler, and each handler works out the
        ' box index from the sender's name.
        AddHandler _var_0.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_1.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_2.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_3.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_4.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_5.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_6.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_7.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_8.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_9.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_10.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_11.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_12.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_13.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_14.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_15.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_16.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_17.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_18.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_19.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_20.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_21.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_22.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_23.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_24.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_25.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_26.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_27.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_28.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_29.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_30.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_31.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_32.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_33.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_34.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_35.KeyPress, AddressOf var_KeyPressEvent
        AddHandler _var_0.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_1.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_2.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_3.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_4.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_5.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_6.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_7.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_8.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_9.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_10.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_11.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_12.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_13.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_14.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_15.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_16.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_17.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_18.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_19.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_20.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_21.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_22.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_23.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_24.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_25.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_26.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_27.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_28.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_29.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_30.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_31.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_32.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_33.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_34.MouseUp, AddressOf var_MouseUpEvent
        AddHandler _var_35.MouseUp, AddressOf var_MouseUpEvent
        DebutFormLoad(Me, False)

        ' Opens ant_variable into physio, which every later SelEnrTb call on physio relies on.
        OuvertureTable(db_com, physio, "ant_variable", 4, False, "")

        chargevar(_var_0, 0)
        chargevar(_var_1, 1)
        chargevar(_var_2, 2)
        chargevar(_var_3, 3)
        chargevar(_var_4, 4)
        chargevar(_var_5, 5)
        chargevar(_var_6, 6)
        chargevar(_var_7, 7)
        chargevar(_var_8, 8)
        chargevar(_var_9, 9)
        chargevar(_var_10, 10)
        chargevar(_var_11, 11)
        chargevar(_var_12, 12)
        chargevar(_var_13, 13)
        chargevar(_var_14, 14)
        chargevar(_var_15, 15)
        chargevar(_var_16, 16)
        chargevar(_var_17, 17)
        chargevar(_var_18, 18)
        chargevar(_var_19, 19)
        chargevar(_var_20, 20)
        chargevar(_var_21, 21)
        chargevar(_var_22, 22)
        chargevar(_var_23, 23)
        chargevar(_var_24, 24)
        chargevar(_var_25, 25)
        chargevar(_var_26, 26)
        chargevar(_var_27, 27)
        chargevar(_var_28, 28)
        chargevar(_var_29, 29)
        chargevar(_var_30, 30)
        chargevar(_var_31, 31)
        chargevar(_var_32, 32)
        chargevar(_var_33, 33)
        chargevar(_var_34, 34)
        chargevar(_var_35, 35)

        ' The patient's stored physio text, passed through Reduc, supplies the saved states for
        ' all 36 boxes.
        decomp_physio(Reduc(tbPatient.Fields("physio"), 0))


    End Sub
    ''' <summary>
    ''' Runs the shared unload step only when the form really closes, unlike the Hide used by OK and
    ''' Cancel.
    ''' </summary>
    Sub frmterrain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FinFormUnload(Me)
    End Sub

    ''' <summary>
    ''' Confirm refreshes the pensebete form's text, sets tampon(0) to "ok" and hides the form, so
    ''' the Tags stay available to comp_physio.
    ''' </summary>
    Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click

        maj_enr()
        frmpensebete.maj_texte_pensebete()
        tampon(0) = "ok"

        Me.Hide()

    End Sub
    ''' <summary>
    ''' Asks frmpensebete to run maj_pensebete with -5 unless FlgPensebeteActif is already set. None
    ''' of the parameters are used.
    ''' </summary>
    Private Sub var_DragDrop(ByRef Index As Short, ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
        If Not FlgPensebeteActif Then
            frmpensebete.maj_pensebete(-5)
        End If
    End Sub
    ''' <summary>
    ''' A space advances the box's state by one, wrapping from 3 back to 0, and then repaints the
    ''' box.
    ''' </summary>
    Private Sub var_KeyPressEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim i As Short

        ' Mid from character 6 skips the five-character "_var_" prefix, so "_var_12" gives 12. A
        ' name that does not follow this pattern would make CShort fail.
        i = CShort(Mid(sender.name, 6))

        If e.KeyChar = Chr(System.Windows.Forms.Keys.Space) Then
            Dim k As Short
            k = CDbl(sender.Tag) + 1
            ' For example, Tag 3 gives k = 4, which is reset to 0, while Tag 1 gives 2.
            If k > 3 Then k = 0
            sender.Tag = k
            ' Setting the key to Chr(0) keeps the space from being passed on as a typed character.
            e.KeyChar = Chr(0)
            maj_color_var(i)
        End If

    End Sub
    ''' <summary>
    ''' Releasing the left button advances the state exactly as a space does in var_KeyPressEvent.
    ''' The other cases contain no code, so other buttons change nothing.
    ''' </summary>
    Private Sub var_MouseUpEvent(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Uses the same name parsing as var_KeyPressEvent, so box _var_7 gives index 7.
        Dim i As Short = CShort(Mid(sender.name, 6))

        Select Case e.Button

            Case System.Windows.Forms.MouseButtons.Left

                Dim k As Short
                k = CDbl(sender.Tag) + 1
                If k > 3 Then k = 0
                sender.Tag = k
                maj_color_var(i)
                ' L'utilisateur appuie sur le bouton gauche

            Case 2

            Case 4

        End Select
    End Sub
    ''' <summary>
    ''' Runs the shared deactivation step each time the form loses activation.
    ''' </summary>
    Sub frmterrain_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate

        FinFormDeactivate(Me, "")

    End Sub
End Class
