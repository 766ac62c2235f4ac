' Dialog for editing the two entries of BBasProfession.Profession, one at a time through two
' selector buttons. The caller supplies SProfession, which is unpacked on the first activation.
' Each button click stores the controls into the entry being left and loads the chosen one. OK
' packs the array back into SProfession and sets retour to "ok". Cancel sets retour to "annule"
' and leaves SProfession unchanged.
Option Compare Text
Option Strict Off
Option Explicit On
Friend Class frmprofession
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Maps each entry index to its selector button; filled in Load.
    ''' </summary>
    Private bprofession(1) As Object
	
    Public KEcran, KEcranHorizontal As Double
    Public action, SProfession, retour As String
	''' <summary>
	''' Index of the entry shown in the controls; -1 means nothing has been loaded yet.
	''' </summary>
	Private NumProfession As Short
	
	Private Sub bannule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAnnule.Click
		retour = "annule"
		Me.Close()
	End Sub
	
	Private Sub BProfession_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short
        Dim i As Short
		
		Index = bascommun_frm.getindex(eventSender)
		
        ' Stores the edits into the entry being left; this is skipped while the value is still -1.
        If NumProfession >= 0 Then
            With BBasProfession.Profession(NumProfession)
                .Libelle = CProfession.Text
                .Societe = CSociete.Text
                .Adresse = TAdresse.Text
                .Siret = TSiret.Text
            End With
        End If
		
		NumProfession = Index
		
        With BBasProfession.Profession(NumProfession)
            CProfession.Text = .Libelle
            CSociete.Text = .Societe
            TAdresse.Text = .Adresse
            TSiret.Text = .Siret
        End With
		
        ' Buttons whose entry has an empty Libelle turn gray; the selected button is then turned
        ' blue, overriding that colour.
        For i = 0 To UBound(BBasProfession.Profession)
            If BBasProfession.Profession(i).Libelle <> "" Then 'grise si libellé vide
                bprofession(i).ForeColor = System.Drawing.Color.Black
            Else
                bprofession(i).ForeColor = System.Drawing.Color.DarkGray
            End If
        Next i
		
		bprofession(NumProfession).ForeColor = System.Drawing.Color.Blue
		
	End Sub
	
	Public Sub frmprofession_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		Call DebutFormActivate(Me)

        ' Load sets -1 and the click below sets 0, so only the first activation unpacks; later
        ' activations keep the edits.
        If NumProfession < 0 Then
            Call DecompProfession(SProfession, Profession)

            ' Loads entry 0 into the controls and colours the buttons.
            Call BProfession_Click(bprofession(0), New System.EventArgs())
        End If
		
		Call FinFormActivate(Me, False)
	End Sub
	
	Private Sub frmprofession_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData \ &H10000 shifts the modifier flags down, e.g. Shift with Control gives 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		gestion_clavier(KeyCode, Me)
		
	End Sub
	
	Public Sub frmprofession_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Call DebutFormLoad(Me, False)
		
		' Both buttons share one handler, which tells them apart by the sender.
		AddHandler _BProfession_0.Click, AddressOf BProfession_Click
		AddHandler _BProfession_1.Click, AddressOf BProfession_Click
		
		bprofession(0) = _BProfession_0
		bprofession(1) = _BProfession_1
        Call boite_load(CProfession, "pat_b_profession")
		
        Call boite_load(CSociete, "pat_b_societe")
		
		NumProfession = - 1
		
	End Sub
	Public Sub frmprofession_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		'appele sur OK ou Alt-F4 ou Escape du form
		
	End Sub
	
	Private Sub cprofession_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CProfession.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        boite_keydown(KeyCode, Shift, CProfession)
		
	End Sub
	
	Private Sub CSociete_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CSociete.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        boite_keydown(KeyCode, Shift, CSociete)
		
	End Sub
	
	Private Sub brETOUR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BRetour.Click
		' Clicking the current button again copies the controls into its entry before packing, so
		' the last edits are not lost.
		Call BProfession_Click(bprofession(NumProfession), New System.EventArgs())
		retour = "ok"
		SProfession = CompProfession(Profession)
		Me.Close()
	End Sub
	
	Public Sub frmprofession_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
		Call FinFormDeactivate(Me, "")
    End Sub

End Class
