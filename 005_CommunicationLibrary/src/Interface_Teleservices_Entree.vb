''' <summary>
''' Provides entry points for the Teleservices side. Closing and logging go to
''' Outils.Communication_librairie, pop-ups are plain message boxes, and getMessageRecu reads one
''' historique row through the shared JalnozoDb database.
''' </summary>
Public Class Interface_Teleservices_Entree
    Public Sub New()

    End Sub

    Public Sub fermerApplication()
        Outils.Communication_librairie.fermerApplication()

    End Sub

    Public Sub ajouteLogApplication(message As String)
        Outils.Communication_librairie.addLog(message)
    End Sub

    ''' <summary>
    ''' Shows only the message text; the type argument has no effect on the box.
    ''' </summary>
    Public Sub afficherPopUp(message As String, Optional type As Teleservices.popupErreurType = Teleservices.popupErreurType.information_ok)
        System.Windows.Forms.MessageBox.Show(message)
    End Sub

    ''' <summary>
    ''' Returns Nothing when JalnozoDb is not set or no historique row has that numero. Otherwise
    ''' remplirMessageRecuCommun fills the common fields, then sujetmessage and Fichier set the
    ''' subject and folder, and the recordset is closed.
    ''' </summary>
    Public Function getMessageRecu(numMess As Integer) As Teleservices.structures_publiques_generales.messageRecuCommun
        Dim requete As String = ""
        If Not JalnozoDb Is Nothing Then
            requete = "SELECT * FROM historique WHERE numero = " & numMess
            Dim rs As DAO.Recordset = JalnozoDb.OpenRecordset(requete)
            If rs.EOF Then
                rs.Close()
                Return Nothing
            Else
                Dim retour As Teleservices.structures_publiques_generales.messageRecuCommun = Teleservices.accesMSSante.remplirMessageRecuCommun(rs)
                retour.sujet = Teleservices.fonctionsCommunes.videsinull(rs.Fields("sujetmessage"))
                retour.repertoire = Teleservices.fonctionsCommunes.videsinull(rs.Fields("Fichier"))
                rs.Close()
                Return retour
            End If
        Else
            Return Nothing
        End If
    End Function

End Class
