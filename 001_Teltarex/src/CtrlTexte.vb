Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' Report de collage dans le tableau "tout" d'une fenêtre de contrôle : flg_recopy_permis est
''' levé pour une seule désactivation (FinFormDeactivate), pendant laquelle TexteActivateTrt
''' valide le texte en cours de saisie.
''' </summary>
Module CtrlTexte

    Public flg_recopy_permis As Boolean

    ' Valide la saisie en cours du contrôle actif de la fenêtre active.
    Public Sub TexteActivateTrt()
        Dim f As Form = Form.ActiveForm
        If f IsNot Nothing AndAlso f.ActiveControl IsNot Nothing Then f.Validate()
    End Sub

End Module
