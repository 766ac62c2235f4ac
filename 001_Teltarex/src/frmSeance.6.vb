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

End Class
