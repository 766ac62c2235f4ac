' Keeps two special-case settings, the victimeAttentat flag and the prescription origin, in public
' fields that the controls load when shown and update when changed.
Option Compare Text
Imports Teleservices

Namespace ZenveLio
Public Class CasParticuliers
    Public victimeAttentat As Boolean = False
    Public OriginePrescription As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub victimeAttentatCb_CheckedChanged(sender As Object, e As EventArgs) Handles victimeAttentatCb.CheckedChanged
        victimeAttentat = victimeAttentatCb.Checked
        ' Only checking the box clears data, and only when beneficiary data exists; unchecking
        ' restores nothing.
        If victimeAttentat = True And VITALE.cbenef IsNot Nothing Then
            facfse.ident.tpAmc_b = False
            facfse.ident.en_CMU = False
            facfse.ident.cc.contrat = ""
            VITALE.cbenef(benec).nbpermutuelle = 0
            VITALE.cbenef(benec).nbdonneescomp = 0

            If facfse.ident.nbforcageFACAMO = 1 Then
                ' The single forcing entry is dropped only if it is "N" and the FORCAGEN parameter
                ' is not "1".
                If facfse.ident.forcageFACAMO(1) = "N" And LireParametre(accesbd32.bdd, "FORCAGEN", "") <> "1" Then facfse.ident.nbforcageFACAMO = 0
            End If


        End If
    End Sub

    Private Sub OriginePrescriptionCb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles OriginePrescriptionCb.SelectedIndexChanged
        OriginePrescription = OriginePrescriptionCb.Text
    End Sub

    ''' <summary>
    ''' Setting Checked to True here re-fires CheckedChanged, so the clearing runs again.
    ''' </summary>
    Private Sub CasParticuliers_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        OriginePrescriptionCb.Text = OriginePrescription
        victimeAttentatCb.Checked = victimeAttentat
    End Sub
End Class
End Namespace
