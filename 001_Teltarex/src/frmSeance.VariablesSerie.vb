Option Compare Text
Option Strict Off
Option Explicit On

Partial Class frmSeance

    ' Acte appliqué à la série (numéro nomen_base) et garde contre la réentrée des jours.
    Private ck As Integer
    Private cn As Boolean
    Private FlgAjoutSerie As Boolean
    Private FlgReLectureCV As Boolean
    Private ModeFacturationSerie As Boolean
    Private num_prescripteur_courant As Integer
    Private sDescriptionSerie As String

    ' Prescripteur de la série saisi à l'écran : date de prescription, numéro et clé, spécialité
    ' d'un prescripteur salarié.
    Private Structure TypePrescripteurSerie
        Dim date_prescription As String
        Dim num_identification_prescripteur As String
        Dim cle_identification_prescripteur As String
        Dim code_specialite_salarie As String
    End Structure
    Private prescripteur As TypePrescripteurSerie

End Class
