' Lists the batches addressed to the OCT of the current situation and lets the user send the
' waiting ones or process the returns received. Load finds the connection section of fisisv32.ini
' from the CPS billing identifiers and keeps its octAdresseDeDestination in adresseOCT. charger
' fetches the batches of every state and shows only those for that address. Both action buttons
' call charger afterwards so the grid shows the new states.
Option Strict Off
Option Explicit On

Imports Teleservices.declare32
Imports Teleservices.structures_publiques_cps

Namespace ZenveLio
''' <summary>
''' Exchanges with the OCT of the current situation (menu added when the sheet is sent through
''' an OCT): the batches whose recipient is the OCT address (octAdresseDeDestination of the
''' connection section), with their state and processing; the batches waiting can be sent and the
''' returns received processed from here.
''' </summary>
Partial Public Class frmEchangesOCT
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Stays empty when no CPS has been read (situec &lt;= 0) or no address is set, and charger
	''' then shows only a message.
	''' </summary>
	Private adresseOCT As String = ""

	Private Sub frmEchangesOCT_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If situec > 0 Then
			Dim section As String = ""
			Dim fichier As String = Teleservices.structures_publiques_generales.fisisv32ini
			Teleservices.SMTPUtil.retrieveConnectionIniInfos(section, fichier, situcps(situec).Fields(CPS_IDENT_FACTURATION), situcps(situec).Fields(CPS_CLE_IDENT_FACTURATION))
			Dim s As String = New String(" "c, 256)
			Dim n As Integer = GetPrivateProfileString(section, "octAdresseDeDestination", "", s, 255, fichier)
			' n is the count of characters copied, so Left(s, n) drops the NUL and the spaces of
			' the 256-character buffer.
			adresseOCT = Trim(Microsoft.VisualBasic.Left(s, n))
		End If
		charger()
	End Sub

	Private Sub charger()
		Grid1.Rows.Clear()
		If adresseOCT = "" Then
			Label1.Text = "Aucune adresse d'OCT n'est paramétrée pour la situation en cours."
			Exit Sub
		End If
		Label1.Text = "Lots adressés à " & adresseOCT
		Dim etats As New List(Of EtatLot)
		' Every EtatLot value is asked for, so the filter below is by address only.
		For Each e As EtatLot In System.Enum.GetValues(GetType(EtatLot))
			etats.Add(e)
		Next
		Dim rs As DAO.Recordset = Interface_entree_cps.getLots(etats, True, True, "", "", "")
		If Not rs.EOF Then
			' In DAO, RecordCount counts every row only after MoveLast. The step is skipped on an
			' empty recordset, where MoveLast would fail.
			rs.MoveLast()
			rs.MoveFirst()
		End If
		For Each l As Lot In Interface_entree_cps.getListeLots(rs)
			' Case is ignored and destinataire is trimmed, since adresseOCT was trimmed too.
			If StrComp(Trim(l.destinataire), adresseOCT, CompareMethod.Text) <> 0 Then Continue For
			Grid1.Rows.Add(l.nb_lot, l.date_dernier_envoi, l.praticien, l.nb_fse, l.etat, l.description_du_traitement, l.sujet_du_message)
		Next
		rs.Close()
		Grid1.ClearSelection()
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		Transmit.Transmission(True)
		Cursor = System.Windows.Forms.Cursors.Default
		charger()
	End Sub

	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		Transmit.TransTraiterTousARLetRSP_BALin(False)
		Cursor = System.Windows.Forms.Cursors.Default
		charger()
	End Sub

	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		Me.Close()
	End Sub
End Class
End Namespace
