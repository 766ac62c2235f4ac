' A contract the DMP processing calls for what it needs from the application. It covers parameters
' stored by name, the identity status and INS verification state of a patient, records of
' secure-mail documents, reference tables and the DAO database itself. Patient identifiers are
' passed as String everywhere except estInsQualifiePourPatientADate, which takes an Integer.
' Callers must convert when moving between these methods.
Imports DMPLibrary
Imports System.Security.Cryptography.X509Certificates

'Interface reservée au traitement DMP
Public Interface Teleservice_interface_acces_dmp
    Function getCorrespondanceSecteur(ByVal type As String) As String
    Function getDMPParameter(ByVal parameter As String) As String
    Sub setDMPParameter(ByVal parameter As String, ByVal value As String)
    ''' <summary>
    ''' Records the identity INSservice.ins_assure for the patient; nouvelleVerification False keeps
    ''' the date of the last INSi verification (a new identity document only).
    ''' </summary>
    Sub enregistrePatientINS(ByVal numPatient As String, Optional ByVal nouvelleVerification As Boolean = True)
    ''' <summary>
    ''' Together with getDateVerifINS, retirerVerifINS and verifINS, this handles the stored INS
    ''' verification state of one patient. All four take the patient identifier as a string.
    ''' </summary>
    Sub initVerifPatientINS(ByVal numPatient As String)
    Function getDateVerifINS(ByVal idPatient As String) As Date
    Function retirerVerifINS(ByVal idPatient As String) As Boolean
    Function verifINS(ByVal idPatient As String) As Boolean
    Function getSavoirFaire(certificat As X509Certificate2) As String

    ''' <summary>
    ''' Receives both the old and the new status, so the caller must read the current one first, for
    ''' example through getStatutIdentite.
    ''' </summary>
    Sub logChangementStatut(ByVal old_statut As Structures_publiques_services.statutIdentite, ByVal new_statut As Structures_publiques_services.statutIdentite, ByVal idPatient As String)
    ''' <summary>
    ''' The Tuple pairs the status with a string. Callers use Item1 for the status and Item2 for the
    ''' accompanying text.
    ''' </summary>
    Function getStatutIdentite(ByVal idPatient As String) As Tuple(Of Structures_publiques_services.statutIdentite, String)
    ''' <summary>
    ''' typeDoc is optional and defaults to Nothing. The Boolean result tells the caller whether the
    ''' status was stored.
    ''' </summary>
    Function setStatutIdentite(ByVal statut As Structures_publiques_services.statutIdentite, ByVal idPatient As String, Optional typeDoc As String = Nothing) As Boolean
    Sub setErreurIdentitePatient(ByVal idPatient As String, ByVal erreur As String)
    Function getInfosINSPatient(ByVal idPatient As String) As Structures_publiques_services.INDIVIDU_INS

    Sub ajouterDocumentMsSante(ByVal dtLocal As DateTime, ByVal idTableDocument As String, ByVal idDocumentDansTable As String, ByVal destinataire As String, ByVal objet As String)
    Function chargerTable(ByVal table As String) As DMPLibrary.VIHF.Role()
    Function chargerTableBase_jv(ByVal table As String) As String(,)
    ''' <summary>
    ''' The only method here with an Integer patient identifier. It also takes a reference date, so
    ''' the answer holds for that date and not only for today.
    ''' </summary>
    Function estInsQualifiePourPatientADate(ByVal idPatient As Integer, ByVal dateRef As Date) As Boolean

    Function getLibelleEtatMsSante(ByVal etat As Integer) As String
    Function getLibelleEtat(ByVal etatDmp As Integer) As String
    ''' <summary>
    ''' Returns the DAO.Database directly. Callers share its connection and must not close it on the
    ''' implementation's behalf.
    ''' </summary>
    Function getDataBaseDMP() As DAO.Database
    Function getBaseDirectory() As String
End Interface
