''' <summary>
''' A dialog for choosing a pharmacy by name. Loading it fills the combo box's autocomplete from the
''' shared pharmacy dictionary, loading that dictionary first if it is absent. OK turns the typed
''' text into the matching dictionary entry, or into a new record holding only that name. Cancel
''' sets the result to Nothing. Callers set pourTSO before the dialog is shown and read
''' pharmacieHabilitee after it closes.
''' </summary>
Public Class pharmacieOrdonnanceTSO

   Public pharmacieHabilitee As CDAReader.annuaireSante
   Public pourTSO As Boolean = False

   Private Sub btOK_Click(sender As System.Object, e As System.EventArgs) Handles btOK.Click
      ' Unknown names and a missing dictionary both give a record that holds just the typed name,
      ' so OK never leaves the result Nothing.
      If Teleservices.ePrescription.listeAdressesPharmacies Is Nothing Then
         pharmacieHabilitee = New CDAReader.annuaireSante()
         pharmacieHabilitee.raisonSociale = Me.ComboBox1.Text
      Else
         If Teleservices.ePrescription.listeAdressesPharmacies.ContainsKey(Me.ComboBox1.Text) Then
            pharmacieHabilitee = Teleservices.ePrescription.listeAdressesPharmacies(Me.ComboBox1.Text)
         Else
            pharmacieHabilitee = New CDAReader.annuaireSante()
            pharmacieHabilitee.raisonSociale = Me.ComboBox1.Text
         End If
      End If

      Me.Close()
   End Sub

   Private Sub pharmacieOrdonnanceTSO_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
      Me.CenterToParent()
      Me.ComboBox1.AutoCompleteCustomSource = New AutoCompleteStringCollection()
      If Teleservices.ePrescription.listeAdressesPharmacies Is Nothing Then
         Teleservices.ePrescription.listeAdressesPharmacies = Teleservices.ePrescription.chargerPharmacies()
      End If
      ' The loader's result may itself be Nothing, so this check is needed before reading Keys.
      If Teleservices.ePrescription.listeAdressesPharmacies IsNot Nothing Then
         Me.ComboBox1.AutoCompleteCustomSource.AddRange(Teleservices.ePrescription.listeAdressesPharmacies.Keys.ToArray)
      End If

      Me.tb1.Visible = pourTSO
      Me.tbObligatoire.Visible = pourTSO
      ' When the TSO-only fields are hidden, tb2 moves up to 13 to take their place.
      If pourTSO = False Then
         Me.tb2.Top = 13
      Else
         Me.tb2.Top = 79
      End If

   End Sub

   Private Sub btCancel_Click(sender As System.Object, e As System.EventArgs) Handles btCancel.Click
      Me.pharmacieHabilitee = Nothing
      Me.Close()
   End Sub
End Class
