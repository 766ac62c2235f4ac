Imports System.Windows.Forms
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nom_env As String = dmp.getDMPParameter("lps_nom")
        Dim lps_version As String = dmp.getDMPParameter("lps_version")
        ' The certification date is fixed text here, not read from the DMP parameters.
        Dim lps_date_homoglation As String = "A Venir"

        Nom_LPS.Text() = nom_env
        version_lps.Text() = lps_version
        Date_Homologation.Text() = lps_date_homoglation

    End Sub

End Class
