' A contract for the patient-file side of the teleservices: reading the professional card with a
' PIN, document metadata, sending files and VSM data to the DMP, patient recordsets and folders,
' and validating received documents. Documents are located by a table identifier plus an
' identifier inside that table, both Integer. Patient identifiers are String here.
Imports DMPLibrary

Public Interface Teleservices_interface_dossier_patient
    Function LireCPS_DossierPatient(ByVal codePin As String) As Boolean
    Function getInfosDocument(ByVal id_table As Integer, ByVal id_dans_table As Integer) As infosDocument
    Sub EnvoyerVSM_DMP_Patient(ByVal idPatient As String)
    Sub Envoyer_FichierCDA_DMP(ByVal nomFichier As String, ByVal titreDocument As String, ByVal typeDocDmp As typeDocumentDMP, ByVal id_doc As Integer, ByVal typeDocument As DMPLibrary.VIHF.Role, ByVal idPatient As String)
    Function getRecordsetPatient(ByVal idPatient As String) As DAO.Recordset
    Function getNomFichierCorrespondance(ByVal idFichier As Integer) As String
    Function getBasePatientSoftwareDirectory() As String
    Sub validerDocumentsRecusPatient(ByVal idPatient As String)
    ''' <summary>
    ''' diffInterval is ByRef. The implementation writes a value back to the caller's variable as
    ''' well as returning the Boolean.
    ''' </summary>
    Function estPatientMajAutoVSM(ByVal idPatient As String, ByRef diffInterval As Integer) As Boolean
    ''' <summary>
    ''' The INI file of the secure health mail settings (return address of each practitioner).
    ''' </summary>
    Function getConfigIniMsSante() As String
End Interface
