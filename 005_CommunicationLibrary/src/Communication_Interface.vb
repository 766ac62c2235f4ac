' Declares the operations that message handling relies on: logging, closing, showing settings,
' reporting patient import progress, setting the doctor, loading a CDA from a memory stream,
' attaching files to a patient record and recording document history.
Imports System.IO

Public Interface Communication_Interface
    Sub fermerApplication()
    Sub showParam()
    Sub addLog(chaine As String)
    Sub infoTransmission(chaine As String)
    Sub importationPatientDebut(nombreDePatients As Integer)
    Sub importationPatientNum(numeroDuPatient As Integer)
    Sub importationPatientFin()
    Sub majHistoriqueDocument(identifiantDocumentDansBase As String)
    Sub setMedecin(identMedecin As String)
    ''' <summary>
    ''' annule is ByRef so an implementation can report cancellation alongside the returned string.
    ''' </summary>
    Function chargerFichierCDA(ByVal memPJ As MemoryStream, ByVal folderOrigine As String, emetteur As String, ByRef annule As Boolean) As String
    Function ajouterPiecesJointesDossierPatient(avecCDA As Boolean, cheminFichier As String, num_medecin_entete As String, titre As String, nompatient As String, prenomPatient As String, datePatient As String) As Boolean
    Sub ajouteHistoriqueCDAPatientInconnu(cheminDossier As String, splEntete() As String)
End Interface
