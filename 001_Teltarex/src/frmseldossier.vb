' Lets the user pick a name for a new dossier, or for a new protocol when flg_creation_maquette is
' set. Load fills a combo from maquette_base and, outside creation mode, lists the current
' patient's existing dossiers. maj_bouton_frm enables OK only for a name that is not already
' taken. The choice goes back through the shared tampon array, and the form hides instead of
' closing so the caller can read tampon afterwards.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Friend Class frmseldossier
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Opened in Load and kept open, because maj_bouton_frm seeks in it by name on every name
    ''' change in creation mode.
    ''' </summary>
    Private maquette As DAO.Recordset
	Public KEcran As Double
	Public KEcranHorizontal As Double
	
	
	
	
	Private Sub annule_frm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule_frm.Click
        ' An empty tampon(0) tells the caller the dialog was cancelled.
        tampon(0) = ""
		Me.Hide()
	End Sub
	
	Private Sub cdossier_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cdossier.SelectedIndexChanged
        Dim i As Short
        If cdossier.SelectedIndex > -1 Then
            ' Each new text raises TextChanged, which reruns maj_bouton_frm. The loop stops at the
            ' first free suffix: if "ECG-1" is already listed, it tries ECG-1, then settles on
            ' ECG-2.
            i = 1
            Do 
                nom_dossier.Text = cdossier.Text & "-" & VB6.Format(i, "#")
                If ok.Enabled Then
                    Exit Do
                End If
                i = i + 1
            Loop
        End If
        maj_bouton_frm()
	End Sub
	
	
	Private Function cntl() As Short
		
		Dim i As Short
	End Function

    Public Sub frmseldossier_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub frmseldossier_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Key handling is delegated to gestion_clavier with this form.
        Call gestion_clavier(KeyCode, Me)
    End Sub

    Public Sub frmseldossier_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim rs As DAO.Recordset
        'UPGRADE_WARNING: L'objet rs a déclaré une nouvelle position pour régler la valeur Nothing.
        rs = Nothing
        Call bascommun_frm.debutformload(Me)
        Call BaseUtil.OuvertureTable(db_com, maquette, "maquette_base")
        nom_dossier.Text = ""
        ' In creation mode the list shows the existing protocols and the protocol combo is hidden.
        If flg_creation_maquette Then
            Call bascombo.inicombo1(ldossier, maquette, "nom", "nom")
            sldossier.Text = "Protocole existant"
            cdossier.Visible = False
        Else
            Call bascombo.inicombo1(cdossier, maquette, "nom", "nom")
            ldossier.Items.Clear()
            If Not (Dossier.EOF And Dossier.BOF) Then
                Call BasBase.OuvertureTableClone(rs, Dossier)
                ' The indexed seek puts the cursor on the patient's first record, and the loop
                ' reads forward until the patient number changes.
                Call BaseUtil.IndexEnr(rs, "num_patient")
                Call BaseUtil.SeekEnr(rs, "=", patient.NumPatient)
                ' The count test caps the list, which can hold up to 101 entries.
                Do Until rs.EOF Or ldossier.Items.Count > 100 Or rs.NoMatch
                    If rs.Fields("num_patient").Value <> patient.NumPatient Then
                        Exit Do
                    End If
                    ' Shows the reduced name and keeps the record's num as item data.
                    ldossier.Items.Add(New VB6.ListBoxItem(BasChaine.Reduc(rs.Fields("nom")), rs.Fields("num").Value))
                    rs.MoveNext()
                Loop
                rs.Close()
            End If
            sldossier.Text = "Dossier existant"
        End If
	End Sub
	
	Public Sub frmseldossier_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call bascommun_frm.finformunload(Me)
	End Sub
	
	Private Sub maj_bouton_frm()

        ' While the screen is being refreshed, OK is left exactly as it is.
        If flg_maj_ecran Then Exit Sub
		ok.Enabled = True
		If flg_creation_maquette Then
            Call BaseUtil.IndexEnr(maquette, "nom")
			Call BaseUtil.SeekEnr(maquette, "=", nom_dossier.Text)
            If BasBase.NoMatch(maquette) Then
                nom_dossier.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
            Else
                ok.Enabled = False
                ' OLE colours are BGR, so &HFF0000 shows an existing protocol name in blue.
                nom_dossier.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
            End If
		Else
			Dim i As Short
            ' A protocol must be selected and the name must not be blank after Reduc. Because of
            ' Option Compare Text, the name must also differ, ignoring case, from every listed
            ' dossier.
            If cdossier.SelectedIndex = -1 Or BasChaine.Reduc(nom_dossier.Text) = "" Then
                ok.Enabled = False
            Else
                For i = 0 To ldossier.Items.Count - 1
                    If nom_dossier.Text = VB6.GetItemString(ldossier, i) Then
                        ok.Enabled = False
                        Exit For
                    End If
                Next
            End If
		End If
		
	End Sub
	
	Private Sub nom_dossier_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles nom_dossier.TextChanged
        Call maj_bouton_frm()
	End Sub
	
	Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
		If flg_creation_maquette Then
            tampon(0) = "ok"
            tampon(1) = nom_dossier.Text
        Else
            tampon(0) = "ok"
            tampon(1) = nom_dossier.Text
            ' Outside creation mode the caller also receives the selected protocol's item data.
            tampon(2) = VB6.GetItemData(cdossier, cdossier.SelectedIndex)
        End If
        Me.Hide()
	End Sub

    Public Sub frmseldossier_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        Call bascommun_frm.finformdeactivate(Me, "")
    End Sub

    Public Sub factivate()
        Call bascommun_frm.debutformactivate(Me)
        ' OK is recomputed between the shared begin and end activation steps.
        Call Me.maj_bouton_frm()
        Call bascommun_frm.finformactivate(Me, False)
    End Sub
End Class
