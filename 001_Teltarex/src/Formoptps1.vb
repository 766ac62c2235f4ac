Option Strict Off
Option Explicit On
''' <summary>
''' Options du praticien que la librairie Sesam Vitale demande pour un praticien nouveau
''' (affiche_options_nouveau_praticien) : option de coordination et dates de première installation
''' ou d'installation en zone sous-médicalisée. Elles partent de la fiche du médecin (tbMedecin)
''' et sont écrites dans la librairie comme majOptionsPraticienTransCAM le fait.
''' </summary>
Friend Class Formoptps1

    Private Sub Formoptps1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dateParcours As String
        Coordination.Checked = tbMedecin.Fields("option_coord").Value
        dateParcours = decomp_parcours(tbMedecin.Fields("parcours").Value)
        If iEtatParcours = iEtatNouvelleInstall Then TDateInstall.Text = dateParcours
        If iEtatParcours = iEtatZoneSousMedicalise Then TDateZone.Text = dateParcours
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command1.Click
        Dim infopat As New infoPraticien()
        Dim options As optionsPraticien
        infopat.nomPs = tbMedecin.Fields("nom").Value
        infopat.prenomPs = tbMedecin.Fields("prenom").Value
        infopat.identifiantFacturationPs = tbMedecin.Fields("NumIdFacture").Value
        options = interface_generale_TransCAM.getOptionsPraticienLoc(tbMedecin)
        options.optionCoordination = If(Coordination.Checked, etypeOptionCoordination.Activee, etypeOptionCoordination.Inactive)
        options.dateGeneralisteNouveau = Trim(TDateInstall.Text)
        options.dateZoneSousMedicalisee = Trim(TDateZone.Text)
        ZenveLio.Interface_entree_cps.maj_praticien_complete(ZenveLio.Interface_entree_cps.getIndexPraticien(infopat), options)
        Me.Close()
    End Sub

End Class
