' Plain data holder for one received message: patient identity, sender, recipient, subject,
' content and classification. Its strings default to empty, so callers can compare them without
' testing for Nothing.
Imports System.Reflection.Emit

Public Class infosMessage
    Public numMess As String = ""
    Public traite As Boolean = False
    Public identPatient As Long = 0
    Public nomNaissance As String = ""
    Public prenom As String = ""
    Public dateNaissance As String = ""
    Public nir As String = ""


    Public emetteur As String = ""
    Public destinataire As String = ""
    Public objet As String = ""
    Public uuid As String = ""
    Public contenu As String = ""
    Public id As String = ""
    Public fichier As String = ""
    Public criticite As Integer = 0
    Public typeMessage As String = ""
    Public typeCodeMessage As String = ""
    ''' <summary>
    ''' There is no initializer here, so the field keeps Date's default value until it is set.
    ''' </summary>
    Public dateMessage As Date
    Public date_maj As String = ""
    Public commentaires As String = ""


End Class
