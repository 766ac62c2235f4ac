Option Strict Off
Option Explicit On

Imports System.ServiceModel

''' <summary>
''' The declaration of the doctor (médecin traitant) before it is sent: the insured, the
''' beneficiary and the doctor, and the two statements the practitioner must tick. Transmettre
''' closes with OK once both are ticked.
''' </summary>
Partial Public Class DMTinterface

    Public Sub New(ByVal nom_med As String, ByVal prenom_med As String)
        InitializeComponent()
        T_Nom_Medecin.Text = nom_med
        T_Prenom_Medecin.Text = prenom_med
        T_NIR_Medecin.Text = ServiceCommon.identifiant_Type & ServiceCommon.cle_Identifiant_Type
        T_Nom.Text = If(ServiceCommon.nom_Patronymique <> "", ServiceCommon.nom_Patronymique, ServiceCommon.nom_Usuel)
        T_Prenom.Text = ServiceCommon.prenom_Beneficiaire
        T_NIR.Text = ServiceCommon.NIR_Assure & " " & ServiceCommon.cle_NIR_Assure
        T_Beneficiaire.Text = If(ServiceCommon.NIR_Beneficiaire <> "", ServiceCommon.NIR_Beneficiaire & " " & ServiceCommon.cle_NIR_Beneficiaire, ServiceCommon.nom_Usuel & " " & ServiceCommon.prenom_Beneficiaire)
    End Sub

    Private Sub RunDMT_Click(sender As Object, e As EventArgs) Handles RunDMT.Click
        If Not (Check_Info.Checked And Check_Confirm.Checked) Then
            MsgBox("Cochez les deux déclarations avant de transmettre.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub QuitterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitterToolStripMenuItem.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
