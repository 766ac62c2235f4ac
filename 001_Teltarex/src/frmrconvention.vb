' Displays the conventions or regroupements table in a grid, switching on the public action field
' that the caller must set before showing the form. Load rejects any action other than "select",
' "all" or "regroupe", sets the captions, then calls factivate, which runs maj_ecran between the
' shared DebutFormActivate and FinFormActivate helpers. maj_ecran passes the table name and a
' filter flag to affiche_ConvReg, which queries it through SqlSelect. The buttons empty the chosen
' table, open an import dialog or close the form. NumConvention and retour are the results the
' caller reads after the form closes.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Teleservices
Friend Class frmrconvention
	Inherits System.Windows.Forms.Form
	'Modele 2014.01.10
	
    '----------------------------------------------------------------------------------------------------
    '-    Nom programme :   frmrconvention.FRM
    '-    Nom Fonction :    Recherche des conventions
    '-
    '- --------------------------------------------------------------------------------------------------
    '- Description : Permet le choix d'une convention AMC pour l'affectation ou le contrôle après
    '-               saisie
    '-
    '- Paramètres :
    '-  ENTREE :
    '-  SORTIE : NumConvention
    '-********************************************************************************************

	Public KEcran, KEcranHorizontal As Double
	''' <summary>
	''' Chooses the table and filter in maj_ecran, bVidage_Click and ChargerFichier_Click;
	''' brETOUR_Click overwrites it with "Termine" on exit.
	''' </summary>
	Public action As String 'select, all, regroupe

	''' <summary>
	''' Criteria are stored by column: row 0 is the field name, row 1 its type and row 2 its value,
	''' appended by ajout_critere_SQL.
	''' </summary>
	Dim sField(0, 0) As String
	''' <summary>
	''' Holds up to two two-character codes written by Extract_Type_Critere when iType is 1.
	''' </summary>
	Dim sTypeConvention(1) As String
	''' <summary>
	''' Holds up to four three-character codes written by Extract_Type_Critere when iType is 2.
	''' </summary>
	Dim scritere_2(3) As String

    ''' <summary>
    ''' The selected convention returned to the caller; annule, a double click and a refresh in
    ''' "select" mode all reset it to 0.
    ''' </summary>
    Public NumConvention As Integer

	''' <summary>
	''' Set to "ok" only by the return button, so the caller can tell that exit from other ways of
	''' closing.
	''' </summary>
	Public retour As String

    Private Sub init_grid(ByRef Grid1 As AxMSFlexGridLib.AxMSFlexGrid)

    End Sub

	Private Function formate_entete() As String
		Dim sEntete As String
		sEntete = ""

		formate_entete = sEntete
	End Function
    Private Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click

        frmfconvention.Tag = ""
        frmfconvention.ShowDialog()
    End Sub

    Private Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click

        ' Clears the selection before the grid is rebuilt.
        NumConvention = 0
        maj_ecran()
    End Sub

    Private Sub bVidage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bVidage.Click

        ' Any action other than "regroupe" targets the conventions table.
        If action <> "regroupe" Then
            If MsgBox("Attention, vous êtes sur le point de vider toute la table des conventions ! Confirmez-vous cette action irréversible ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                SqlDelete(db_com, "ssv_conventions", "", 0)
            End If
        Else
            If MsgBox("Attention, vous êtes sur le point de vider toute la table des regroupements ! Confirmez-vous cette action irréversible ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                SqlDelete(db_com, "ssv_regroupements", "", 0)
            End If
        End If
        ' The grid is refreshed whether or not the user confirmed.
        maj_ecran()

    End Sub

    Private Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click

    End Sub
    Public Sub frmrconvention_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
    End Sub
    Private Sub maj_ecran()

        init_grid(gridconv)
        ' Only "select" passes bSelect True, which adds the filter "WHERE num < 0". Other values
        ' leave the grid as init_grid left it.
        Select Case action
            Case "select"
                NumConvention = 0
                affiche_ConvReg(gridconv, "ssv_conventions", True)
            Case "all"
                affiche_ConvReg(gridconv, "ssv_conventions", False)
            Case "regroupe"
                affiche_ConvReg(gridconv, "ssv_regroupements", False)
        End Select
    End Sub
    Public Sub frmrconvention_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        DebutFormLoad(Me, False)
        ' An unexpected action calls StopDev, then End, which terminates the whole application
        ' rather than just this form.
        If action <> "select" And action <> "all" And action <> "regroupe" Then
            StopDev("")
            End
        End If

        If action <> "regroupe" Then
            Me.Text = "Module de recherche de convention"
            FrConvReg.Text = "Sélection d'une convention"

        Else
            Me.Text = "Module de recherche de regroupement"
            FrConvReg.Text = "Sélection d'un regroupement"
        End If
        ' This is the first point where the grid is filled.
        factivate()

    End Sub
	
	Private Sub gridconv_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles gridconv.ClickEvent
        grid_click(gridconv)

	End Sub

    Private Sub gridconv_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles gridconv.DblClick


        ' A double click moves the current and selected row back to the header row 0 and clears
        ' the selection.
        gridconv.Row = 0
        gridconv.RowSel = 0
        NumConvention = 0
    End Sub
    Private Sub gridconv_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent) Handles gridconv.MouseDownEvent

        ' Redraw stays off from mouse down to mouse up, so the grid repaints once instead of on
        ' each change in between.
        gridconv.Redraw = False
    End Sub
	Private Sub gridconv_MouseUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_MouseUpEvent) Handles gridconv.MouseUpEvent
		gridconv.Redraw = True
	End Sub
	Private Sub gridconv_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles gridconv.SelChange
        ' Keeps the selection to the single current row.
        gridconv.RowSel = gridconv.Row
	End Sub
    Private Sub modifie_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles modifie.Click

    End Sub

    Private Sub brETOUR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BRetour.Click
        ' In "select" mode an empty choice only triggers a warning; the form still closes with
        ' retour set to "ok".
        If action = "select" Then
            If NumConvention = 0 Then
                MsgBox("Attention, aucune convention n'a été sélectionnée !", MsgBoxStyle.Exclamation)
            End If
        End If

        action = "Termine"
        retour = "ok"
        Me.Close()

    End Sub

    Public Sub affiche_ConvReg(ByRef Grid1 As AxMSFlexGridLib.AxMSFlexGrid, ByRef sNomTable As String, Optional ByRef bSelect As Boolean = False)
        Dim rs1 As DAO.Recordset
        Dim sWhere As String


        sWhere = ""
        ' sWhere is empty here, so InStr returns 0 and the filter depends only on bSelect.
        If InStr(1, sWhere, "WHERE", CompareMethod.Text) > 0 Then
            sWhere = sWhere
        Else
            If bSelect = False Then
                sWhere = sWhere
            Else
                sWhere = "WHERE num < 0"
            End If
        End If
        ' Passes the table and filter, with the remaining sort and option arguments left empty or
        ' zero.
        rs1 = SqlSelect(db_com, sNomTable, sWhere, "", "", "", "", 0, False)
        If rs1.RecordCount > 0 Then
            add_ConvReg_grid(rs1, gridconv)
        End If
        ' The recordset is closed whether or not it had rows.
        rs1.Close()
        
        lmessage.Visible = False
        ' Lets the form repaint after the message label is hidden.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub ajout_critere_SQL(ByRef sFieldName As String, ByRef sFieldType As String, ByRef sFieldValue As String)
        Dim iNB_Critere As Short
        ' The new criterion goes in the column after the current last one. For example, with
        ' columns 0 to 3 in use it is written to column 4.
        iNB_Critere = UBound(sField, 2) + 1
        ReDim Preserve sField(2, iNB_Critere)
        sField(0, iNB_Critere) = sFieldName
        sField(1, iNB_Critere) = sFieldType
        sField(2, iNB_Critere) = sFieldValue
    End Sub

    Private Sub add_ConvReg_grid(ByRef r1 As DAO.Recordset, ByRef Grid1 As AxMSFlexGridLib.AxMSFlexGrid)

        ' Moves through every record until EOF without reading any field.
        While Not r1.EOF
            r1.MoveNext()
        End While
    End Sub

    ''' <summary>
    ''' Returns how many codes were stored. An iType other than 1 or 2 stores nothing and returns 0.
    ''' </summary>
    Private Function Extract_Type_Critere(ByRef iType As Short, ByRef sNumEDI As String) As Short
        Dim iIndice As Short

        iIndice = 0
        Select Case iType
            Case 1 '- Extraction des types de conventions
                ' Clears results from a previous call so that stale codes do not remain.
                Array.Clear(sTypeConvention, 0, sTypeConvention.Length)

                ' The first character selects the layout. For example, "1AB" stores "AB" and
                ' returns 1, while "2ABCD" stores "AB" and "CD" and returns 2. Mid returns "" past
                ' the end of the string, so short inputs skip those slots.
                If VB.Left(sNumEDI, 1) = "1" Then
                    If Mid(sNumEDI, 2, 2) <> "" Then
                        sTypeConvention(iIndice) = Mid(sNumEDI, 2, 2)
                        iIndice = iIndice + 1
                    End If
                ElseIf VB.Left(sNumEDI, 1) = "2" Then
                    If Mid(sNumEDI, 2, 2) <> "" Then
                        sTypeConvention(iIndice) = Mid(sNumEDI, 2, 2)
                        iIndice = iIndice + 1
                    End If
                    If Mid(sNumEDI, 4, 2) <> "" Then
                        sTypeConvention(iIndice) = Mid(sNumEDI, 4, 2)
                        iIndice = iIndice + 1
                    End If
                End If
            Case 2 '- Extraction du second critére

                Array.Clear(scritere_2, 0, scritere_2.Length)

                ' With prefix "1", one group is read from character 4. With prefix "2", up to four
                ' groups are read from characters 6, 9, 12 and 15. For example, "2ABCDEEEFFF"
                ' stores "EEE" and "FFF" and returns 2.
                If VB.Left(sNumEDI, 1) = "1" Then
                    If Mid(sNumEDI, 4, 3) <> "" Then
                        scritere_2(iIndice) = Mid(sNumEDI, 4, 3)
                        iIndice = iIndice + 1
                    End If
                ElseIf VB.Left(sNumEDI, 1) = "2" Then
                    If Mid(sNumEDI, 6, 3) <> "" Then
                        scritere_2(iIndice) = Mid(sNumEDI, 6, 3)
                        iIndice = iIndice + 1
                    End If
                    If Mid(sNumEDI, 9, 3) <> "" Then
                        scritere_2(iIndice) = Mid(sNumEDI, 9, 3)
                        iIndice = iIndice + 1
                    End If
                    If Mid(sNumEDI, 12, 3) <> "" Then
                        scritere_2(iIndice) = Mid(sNumEDI, 12, 3)
                        iIndice = iIndice + 1
                    End If
                    If Mid(sNumEDI, 15, 3) <> "" Then
                        scritere_2(iIndice) = Mid(sNumEDI, 15, 3)
                        iIndice = iIndice + 1
                    End If
                End If
        End Select

        Extract_Type_Critere = iIndice
    End Function

    Private Sub grid_click(ByRef Grid1 As AxMSFlexGridLib.AxMSFlexGrid)

    End Sub

    Public Sub frmrconvention_Deactivate(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Deactivate

        ' The shared helper runs housekeeping each time the form loses focus.
        FinFormDeactivate(Me, "")

    End Sub

    Public Sub frmrconvention_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        FinFormUnload(Me)

    End Sub
    Public Sub factivate()

        ' The begin and end activation helpers wrap the grid refresh in this order.
        DebutFormActivate(Me)

        maj_ecran()

        FinFormActivate(Me, False)
    End Sub

    Private Sub ChargerFichier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChargerFichier.Click
        ' Tag "2" sends the import dialog to regroupements and "1" to conventions. The dialog's
        ' timer is enabled before the modal ShowDialog, and the dialog is disposed once it closes.
        If action = "regroupe" Then

            Dim frmimptab As New ZenveLio.frmimptab
            frmimptab.Tag = "2"
            frmimptab.fichier = ""
            frmimptab.Timer1.Enabled = True
            frmimptab.ShowDialog()
            frmimptab.Dispose()
            frmimptab = Nothing
        Else
            Dim frmimptab As New ZenveLio.frmimptab
            frmimptab.Tag = "1"
            frmimptab.fichier = ""
            frmimptab.Timer1.Enabled = True
            frmimptab.ShowDialog()
            frmimptab.Dispose()
            frmimptab = Nothing
        End If


    End Sub
End Class
