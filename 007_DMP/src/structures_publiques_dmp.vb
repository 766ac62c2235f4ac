Option Compare Text

''' <summary>
''' The DMP base and the patient of the DMP calls, as the DMP screens and Teltarex share them.
''' The patient fields are filled by selectionnerPatientDMP from the practice's patient base.
''' </summary>
Public Module structures_publiques_dmp

    ''' <summary>
    ''' State of a practice document in the patient's record (etat_document_dmp of Elements_Dmp).
    ''' </summary>
    Public Enum etat_dmp
        NonPresent = 0
        Accessible = 1
        Archive = 2
        Supprime = 3
        aucunDocumentPrepare = 4
        Erreur = 5
    End Enum

    ''' <summary>
    ''' The practice tables a document comes from (id_table of Elements_Dmp), as typeDocumentDMP.
    ''' </summary>
    Public Enum idTableDocument
        courrier = Teleservices.typeDocumentDMP.Courrier
    End Enum

    Public dbaseDMP As DAO.Database = Nothing
    Public dbaseDMPPath As String = ""
    ''' <summary>
    ''' Section of the INI file that holds the DMP parameters.
    ''' </summary>
    Public appnameiniDMP As String = "DMP"

    Public nom As String = ""
    Public prenom As String = ""
    Public nomNaissance As String = ""
    ''' <summary>
    ''' dd/MM/yyyy; Nothing until a patient with a birth date is selected.
    ''' </summary>
    Public date_naissance As String = Nothing
    ''' <summary>
    ''' NIR without spaces; Nothing until a patient is selected.
    ''' </summary>
    Public nir As String = Nothing
    Public sexe As String = ""
    Public rang_gemellaire As String = ""
    Public email As String = ""
    Public telMobile As String = ""
    Public adresseLigne1 As String = ""
    Public adresseLigne2 As String = ""
    Public codePostal As String = ""
    Public ville As String = ""
    Public pays As String = ""

End Module

''' <summary>
''' A document sent by secure mail (Historique_MsSante): its version (how many times it was sent)
''' and the date of its last sending.
''' </summary>
Public Class infosDocumentMssante
    Public version As Integer
    Public dateDocument As Date
End Class

''' <summary>
''' State of a document sent by secure mail (etat of Historique_MsSante).
''' </summary>
Public Enum DMPetatDocumentEnum
    envoi_en_cours = 0
    envoi_ok = 1
    envoi_en_erreur = 2
End Enum
